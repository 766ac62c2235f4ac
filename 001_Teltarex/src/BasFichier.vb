' Wraps file, folder and drive operations on Windows paths, mostly through one shared
' Scripting.FileSystemObject plus a few kernel32 calls that stamp file times. Public entry points
' usually run a presence check first, through zzzTestPresenceFichierObligatoire or
' zzzTestPresenceRepertoire, and then hand off to a private zzz counterpart that does the work and
' reports failures through MssgErreur. Path handling runs through zzzNomCompletFichier, which
' turns relative, rooted, drive or UNC names into a full name that ends in a file part, possibly
' "*.*"; ExtraitRepertoire, ExtraitDisque and the listing and copy routines all build on it. In a
' pattern, only a trailing "*" in the base name or in the extension acts as a wildcard, and
' CompareNomFichiers matches it as a prefix. A copy goes through a ".$$$" file in the destination
' folder, which is renamed to the final name and then compared with the source.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices.BaseUtil
Imports Teleservices.fonctionsCommunes

Module BasFichier

  ''' <summary>
  ''' Single FileSystemObject shared by every routine in the module; all folder, drive and file
  ''' lookups below go through it.
  ''' </summary>
  Public fso As New Scripting.FileSystemObject

  ''' <summary>
  ''' Bit flags for zzzCompareFichiers, tested with And so they combine: 1 compares sizes, 2
  ''' compares last-write dates, 4 compares bytes; 1 + 2 = 3 checks size and date only.
  ''' </summary>
  Public Const IdCompareFichierTaille As Short = 1
  Public Const IdCompareFichierDate As Short = 2
  Public Const IdCompareFichierBytes As Short = 4
  ''' <summary>
  ''' 7 is 1 + 2 + 4 and turns on all three checks; it is the default of CompareFichiers, whose
  ''' Short parameter receives it through the implicit conversion that Option Strict Off allows.
  ''' </summary>
  Public Const IdCompareFichierComplet As Decimal = 7

  Private Const FILE_SHARE_READ = 1
  Private Const FILE_SHARE_WRITE = 2
  Private Const OPEN_EXISTING As Short = 3
  ''' <summary>
  ''' Access right passed to CreateFile in zzzEcritureParametresFichier; SetFileTime needs a handle
  ''' opened with write access.
  ''' </summary>
  Private Const GENERIC_WRITE = &H40000000

  ''' <summary>
  ''' These kernel32 declarations form the chain used to stamp file times: SystemTimeToFileTime
  ''' packs date fields into a FILETIME, LocalFileTimeToFileTime shifts local time to UTC, and
  ''' SetFileTime applies creation, access and write times on a handle from CreateFile, which
  ''' CloseHandle then releases.
  ''' </summary>
  Public Declare Function SystemTimeToFileTime Lib "kernel32" (ByRef lpSystemTime As SYSTEMTIME, ByRef lpFileTime As FileTime) As Integer
  Public Declare Function LocalFileTimeToFileTime Lib "kernel32" (ByRef lpLocalFileTime As FileTime, ByRef lpFileTime As FileTime) As Integer
  Public Declare Function SetFileTime Lib "kernel32" (ByVal hFile As Integer, ByRef lpcreation As FileTime, ByRef lpLecture As FileTime, ByRef lpLastWriteTime As FileTime) As Integer
  ''' <summary>
  ''' The A alias is the ANSI entry point, so the path string is marshalled as ANSI text.
  ''' </summary>
  Public Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
  Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

  ''' <summary>
  ''' The two 32-bit halves of the Win32 64-bit FILETIME count; field order and size must match the
  ''' native layout for the ByRef marshalling.
  ''' </summary>
  Structure FileTime
    Dim dwLowDate As Integer
    Dim dwHighDate As Integer
  End Structure
  ''' <summary>
  ''' Mirrors the Win32 SYSTEMTIME layout, eight 16-bit fields in native order; CVDateFileTime
  ''' leaves wMillisecs at zero.
  ''' </summary>
  Structure SYSTEMTIME
    Dim wYear As Short
    Dim wMonth As Short
    Dim wDayOfWeek As Short
    Dim wDay As Short
    Dim wHour As Short
    Dim wMinute As Short
    Dim wSecond As Short
    Dim wMillisecs As Short
  End Structure
  ''' <summary>
  ''' Snapshot of a file's three timestamps, size and type text, filled by
  ''' zzzLectureParametresFichier; zzzEcritureParametresFichier writes back only the three dates.
  ''' </summary>
  Structure TypeParametresFichier
    Dim DateCreation As Date
    Dim DateEcriture As Date
    Dim DateLecture As Date
    Dim taille As Decimal
    Dim Type As String
  End Structure

  Structure TypeParametresDisque
    Dim AvailableSpace As Decimal
    Dim DriveLetter As String
    Dim Type As String
    Dim FreeSpace As Decimal
    Dim IsReady As Boolean
    Dim Path As String
    Dim SerialNumber As String
    Dim TotalSize As String
  End Structure

  ''' <summary>
  ''' Sets the file's last-write time and keeps its creation and access times. When the file is
  ''' missing, the presence check reports it through MssgErreur, and zzzEcritureDateFichier runs
  ''' after that check.
  ''' </summary>
  Public Sub EcritureDateFichier(ByRef NomCompletFichier As String, ByRef dateFichier As Date)
    zzzTestPresenceFichierObligatoire(NomCompletFichier)
    zzzEcritureDateFichier(NomCompletFichier, dateFichier)
  End Sub

  ''' <summary>
  ''' Returns True for an existing file; otherwise the check reports through MssgErreur and the
  ''' result stays at the Boolean default False.
  ''' </summary>
  Public Function TestPresenceFichierObligatoire(ByRef NomCompletFichier As String) As Boolean
    Return zzzTestPresenceFichierObligatoire(NomCompletFichier)
  End Function

  '*******************************************************************************
  Public Function CompareNomFichiers(ByRef NomCompletFichier As String, ByRef NomCompletFichierAvecStar As String,
                                     ByRef FlgCompareRepertoire As Boolean, Optional ByRef LibelleErreur As String = "", Optional ByRef FlgMessageErreur As Boolean = False) As Boolean
    ' Matches a concrete file name against a pattern in which only a trailing "*" in the base name
    ' or in the extension is a wildcard, turning that part into a prefix test; any other "*" is
    ' compared literally. Example: "C:\Data\rap2024.txt" against "C:\Data\rap*.t*" trims the
    ' patterns to "rap" and "t", both found at position 1, so the result is True. On a mismatch it
    ' returns False and leaves the reason in LibelleErreur.
    Dim NomRepertoireF As String
    Dim NomRepertoireAvecstarF As String

    Dim nomF As String
    Dim extensionF As String
    Dim nomAvecstarF As String
    Dim extensionAvecstarF As String

    Dim LibelleTemp As String = ""
    Dim FlgStarNom As Boolean
    Dim FlgStarExtension As Boolean

    CompareNomFichiers = False
    LibelleErreur = ""

    ' With FlgCompareRepertoire set, both folders must exist and be equal; when either is missing,
    ' LibelleTemp keeps the reason set by zzzTestPresenceRepertoire instead of the difference
    ' message.
    If FlgCompareRepertoire Then
      NomRepertoireF = ExtraitRepertoire(NomCompletFichier)
      NomRepertoireAvecstarF = ExtraitRepertoire(NomCompletFichierAvecStar)
      If zzzTestPresenceRepertoire(NomRepertoireF, LibelleTemp) Then
        If zzzTestPresenceRepertoire(NomRepertoireAvecstarF, LibelleTemp) Then
          LibelleTemp = "Les Répertoires des fichiers sont différents :" & NomRepertoireF & " , " &
                    NomRepertoireAvecstarF
          If NomRepertoireF <> NomRepertoireAvecstarF Then GoTo Erreur
        Else
          GoTo Erreur
        End If
      Else
        GoTo Erreur
      End If
    End If

    nomF = System.IO.Path.GetFileNameWithoutExtension(Replace(NomCompletFichier, "\", "/"))
    extensionF = ExtraitExtension(NomCompletFichier)

    nomAvecstarF = System.IO.Path.GetFileNameWithoutExtension(Replace(NomCompletFichierAvecStar, "\", "/"))
    extensionAvecstarF = ExtraitExtension(NomCompletFichierAvecStar)

    ' The first "*" must also be the last character, so "rap*" is a pattern while "r*p" and "**"
    ' are not; an empty part never counts as a pattern.
    FlgStarNom = (InStr(nomAvecstarF, "*", CompareMethod.Text) = Len(nomAvecstarF) _
                 And Len(nomAvecstarF) > 0)
    If FlgStarNom Then nomAvecstarF = Left(nomAvecstarF, Len(nomAvecstarF) - 1)

    FlgStarExtension = (InStr(extensionAvecstarF, "*", CompareMethod.Text) = Len(extensionAvecstarF) _
                       And Len(extensionAvecstarF) > 0)
    If FlgStarExtension Then extensionAvecstarF = Left(extensionAvecstarF, Len(extensionAvecstarF) - 1)

    LibelleTemp = "Différence dans le nom : " & nomF & " , " & nomAvecstarF
    If FlgStarNom Then
      ' Prefix test: nomF must start with the trimmed pattern. A lone "*" trims to "", and InStr
      ' finds an empty string at position 1, so any non-empty name matches; an empty base name (a
      ' file such as ".profile") makes InStr return 0 and fails.
      If InStr(nomF, nomAvecstarF, CompareMethod.Text) <> 1 Then GoTo Erreur
    Else
      ' Under Option Compare Text this <> ignores case, so "Rapport" and "RAPPORT" count as the
      ' same name.
      If nomF <> nomAvecstarF Then GoTo Erreur
    End If

    LibelleTemp = "Différence dans l'extension : " & extensionF & " , " & extensionAvecstarF
    If FlgStarExtension Then
      ' Same prefix rule for the extension; a file with no extension has extensionF = "", for
      ' which InStr returns 0, so "*.*" does not match it.
      If InStr(extensionF, extensionAvecstarF, CompareMethod.Text) <> 1 Then GoTo Erreur
    Else
      If extensionF <> extensionAvecstarF Then GoTo Erreur
    End If

    CompareNomFichiers = True
    Exit Function

' Every mismatch lands here, with LibelleTemp naming the step that failed; the function keeps its
' initial False.
Erreur:
    LibelleErreur = _
      "CompareNomFichiers: " &
      NomCompletFichier & " , " & NomCompletFichierAvecStar & CrLf & AjouteCrLf(LibelleTemp)
    MssgErreur(LibelleErreur, FlgMessageErreur, False, False)
  End Function

  '*******************************************************************************
  Public Function AjouteSlashRepertoire(NomRepertoire As String) As String
    ' Guarantees exactly one trailing "\" for concatenation: "C:\Temp" gives "C:\Temp\",
    ' "C:\Temp\" is unchanged, and an empty name becomes "\", the root of the current drive.
    If NomRepertoire.Length = 0 Then
      AjouteSlashRepertoire = "\"
    ElseIf Right(NomRepertoire, 1) <> "\" Then
      AjouteSlashRepertoire = NomRepertoire & "\"
    Else
      AjouteSlashRepertoire = NomRepertoire
    End If
  End Function

  '*******************************************************************************
  Sub ListeFichiers(ByRef NomCompletRepertoireouFichierAvecStar As String, ByRef ListeFichier() As String, ByRef FlgSousRepertoire As Boolean)
    ' Lists into ListeFichier the files matching a pattern such as "C:\Data\*.txt", optionally
    ' through subfolders, resetting the list before filling it; a missing source folder is
    ' reported and the list is left untouched.
    Dim LibelleErreur As String = ""
    If Not zzzTestPresenceRepertoire(ExtraitRepertoire(NomCompletRepertoireouFichierAvecStar), LibelleErreur) Then GoTo Erreur

    zzzListeFichiers(NomCompletRepertoireouFichierAvecStar, ListeFichier, FlgSousRepertoire, True)
    Exit Sub

Erreur:
    LibelleErreur = "zzzTestPresenceRepertoireObligatoire: " & NomCompletRepertoireouFichierAvecStar & CrLf &
                    AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)
  End Sub

  '*******************************************************************************
  Private Sub zzzListeFichiers(ByRef NomCompletRepertoireouFichierAvecStar As String, ByRef ListeFichiers() As String, ByRef FlgSousRepertoire As Boolean, ByRef FlgRazListe As Boolean)
    Dim NomCompletFichierF As String
    Dim NomCompletRepertoireF As String
    Dim LibelleErreur As String = ""

    ' Attention aux COM de fréquece dans la boucle SubFolders.Item.SubFolders etc... 
    ' Scripting.IFolder Tf, Sf;    Tf = Scripting.Folder(KK) et SF = Tf.SubFolders ...

    On Error Resume Next
    ' Probe under Resume Next: when reading the first slot raises an error, or when FlgRazListe is
    ' set, the array is replaced by one slot holding an empty string. Recursive calls pass False,
    ' so matches keep accumulating in the caller's array.
    If (Not (ListeFichiers) Is Nothing) Then NomCompletFichierF = ListeFichiers(0)

    If Err.Number <> 0 Or FlgRazListe Then
      ReDim ListeFichiers(0)
    End If

    On Error GoTo Erreur
    ' Normalisation turns a folder name such as "C:\Data\" into "C:\Data\*.*", so the folder and
    ' the file pattern can be split apart below.
    NomCompletFichierF = zzzNomCompletFichier(NomCompletRepertoireouFichierAvecStar)
    NomCompletRepertoireF = AjouteSlashRepertoire(ExtraitRepertoire(NomCompletFichierF))
    Dim Tf As Scripting.Folder = fso.GetFolder(NomCompletRepertoireF)
    Dim Sf As Scripting.Folder
    For Each FiltheTf In Tf.Files
      Dim nomfichier As String = NomCompletRepertoireF + FiltheTf.name
      ' Keeps a file only if its name matches and no attribute other than Archive is set.
      ' Attributes 32 (Archive) or 0 give 0 and pass; 33 (Archive plus ReadOnly) leaves 1 and is
      ' skipped, so read-only, hidden and system files are not listed.
      If CompareNomFichiers(nomfichier, NomCompletFichierF, True, LibelleErreur, False) And
          (FiltheTf.Attributes And Not Scripting.__MIDL___MIDL_itf_scrrun_0000_0000_0001.Archive) = 0 Then
        ' The list keeps no gaps: an empty last slot is filled in place, otherwise the array grows
        ' by one; a search with no match leaves a single "" entry, which callers skip.
        If ListeFichiers(UBound(ListeFichiers)) <> "" Then ReDim Preserve ListeFichiers(UBound(ListeFichiers) + 1)
        ListeFichiers(UBound(ListeFichiers)) = NomCompletRepertoireF + FiltheTf.name
      End If
    Next

    If FlgSousRepertoire Then
      For Each Sf In Tf.SubFolders
        ' Rebuilds the pattern inside each subfolder, so "C:\Data\*.txt" with subfolder "2024"
        ' becomes "C:\Data\2024\*.txt", and recurses with FlgRazListe False so results append to
        ' the same array.
        zzzListeFichiers(NomCompletRepertoireF & AjouteSlashRepertoire(Sf.Name) & System.IO.Path.GetFileName(Replace(NomCompletFichierF, "\", "/")), ListeFichiers, True, False)
      Next
    End If
    Exit Sub

Erreur:
    ' A failure, such as a folder that cannot be opened, is reported through MssgErreur; entries
    ' gathered before the failure stay in the list.
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzListeFichiers: " & NomCompletRepertoireouFichierAvecStar & CrLf & AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)
  End Sub

  '*******************************************************************************
  Public Sub zzzListeSousRepertoires(NomCompletRepertoire As String, ByRef ListeSousRepertoires() As String, ByRef FlgSousRepertoire As Boolean, ByRef FlgRazListe As Boolean)
    ' Collects full subfolder paths, each ending with "\". A folder's direct children are appended
    ' before descending, so A with children B (which contains D) and C yields A\B\, A\C\, A\B\D\.
    Dim LibelleErreur As String
    Dim RepertoireF As Object
    Dim NomCompletRepertoireF As String

    ' The array is recreated with a single empty slot when it is absent or when FlgRazListe asks
    ' for a reset; recursive calls pass False so they keep appending.
    If (ListeSousRepertoires Is Nothing) Or FlgRazListe Then ReDim ListeSousRepertoires(0)
    Try
      NomCompletRepertoireF = ListeSousRepertoires(0)
    Catch ex As Exception
    End Try

    Try
      NomCompletRepertoireF = AjouteSlashRepertoire(NomCompletRepertoire)

      Dim Tf As Object
      Dim RepertoiresF As Object
      Tf = fso.GetFolder(NomCompletRepertoireF)
      RepertoiresF = Tf.SubFolders
      For Each RepertoireF In RepertoiresF
        ' Same no-gap rule as in zzzListeFichiers: an empty last slot is reused, otherwise the
        ' array grows by one.
        If (ListeSousRepertoires(UBound(ListeSousRepertoires))) <> "" Then
          ReDim Preserve ListeSousRepertoires(UBound(ListeSousRepertoires) + 1)
        End If
        ListeSousRepertoires(UBound(ListeSousRepertoires)) =
            AjouteSlashRepertoire(NomCompletRepertoire) & RepertoireF.name & "\"
      Next

      If FlgSousRepertoire Then
        ' This second pass over the same collection recurses only after all direct children are
        ' listed, which gives the level-by-level order.
        For Each RepertoireF In RepertoiresF
          Call zzzListeSousRepertoires(
            AjouteSlashRepertoire(NomCompletRepertoire) & RepertoireF.name,
            ListeSousRepertoires, FlgSousRepertoire, False)
        Next
      End If

    Catch ex As Exception
      ' Exceptions from FileSystemObject, such as a missing or inaccessible folder, end the
      ' listing at that point and are reported; earlier entries remain.
      LibelleErreur = ex.Message & " - " & Err.Description
      LibelleErreur = "Erreur n° " & LibelleErreur
      LibelleErreur = "zzzListeSousRepertoires: " & NomCompletRepertoire & " , " &
                      FlgSousRepertoire & CrLf & AjouteCrLf(LibelleErreur)
      Call MssgErreur(LibelleErreur, True, True, True)
    End Try
  End Sub

  '*******************************************************************************
  Public Function SupprimeSlashRepertoire(ByRef NomRepertoire As String) As String
    ' Removes a single trailing "\": "C:\Temp\" gives "C:\Temp" and "C:\" gives "C:"; other names
    ' come back unchanged.
    If Len(NomRepertoire) = 0 Then
      SupprimeSlashRepertoire = ""
    ElseIf Right(NomRepertoire, 1) = "\" Then
      SupprimeSlashRepertoire = Left(NomRepertoire, Len(NomRepertoire) - 1)
    Else
      SupprimeSlashRepertoire = NomRepertoire
    End If
  End Function

  ''' <summary>
  ''' Deletes the folder only when it exists. zzzEffaceRepertoireOuFichiers takes its folder branch
  ''' only for names ending in "\", so pass "C:\Tmp\" rather than "C:\Tmp".
  ''' </summary>
  Public Sub EffaceRepertoire(ByRef NomCompletRepertoire As String)
    If zzzTestPresenceRepertoire(NomCompletRepertoire) Then zzzEffaceRepertoireOuFichiers(NomCompletRepertoire)
  End Sub

  ''' <summary>
  ''' Deletes a single file; nothing happens when TestPresenceFichier returns False.
  ''' </summary>
  Public Sub EffaceFichier(ByRef NomCompletFichier As String)
    If TestPresenceFichier(NomCompletFichier, "", Nothing) Then zzzEffaceRepertoireOuFichiers(NomCompletFichier)
  End Sub

  ''' <summary>
  ''' Passes the wildcard pattern straight to FileSystemObject.DeleteFile with force False, so
  ''' read-only files stay; every error, including a pattern that matches nothing, is swallowed.
  ''' </summary>
  Public Sub EffaceFichiers(ByVal NomCompletFichierAvecStar As String)
    Try
      Call fso.DeleteFile(NomCompletFichierAvecStar, False)
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Deletes each non-empty entry of a list such as the one ListeFichiers produces, skipping names
  ''' that no longer exist.
  ''' </summary>
  Public Sub EffaceListeFichiers(ByRef ListeFichiers() As String)
    Dim I As Short
    For I = 0 To UBound(ListeFichiers)
      If ListeFichiers(I) <> "" Then
        If TestPresenceFichier(ListeFichiers(I), "", Nothing) Then zzzEffaceRepertoireOuFichiers(ListeFichiers(I))
      End If
    Next
  End Sub

  ''' <summary>
  ''' Dispatches on the shape of the name: a trailing "\" deletes that folder, a "*" deletes the
  ''' matching files of that one folder, and anything else deletes one file. Missing targets are
  ''' skipped, and an empty name does nothing.
  ''' </summary>
  Private Sub zzzEffaceRepertoireOuFichiers(ByRef NomCompletRepertoireouFichierAvecStar As String)
    Dim MessageF As String
    Dim I As Short
    Dim NomCompletFichierF As String
    Dim ListeNomCompletFichierF() As String

    On Error GoTo Erreur

    If NomCompletRepertoireouFichierAvecStar = "" Then Exit Sub
    If Right(NomCompletRepertoireouFichierAvecStar, 1) = "\" Then
      NomCompletFichierF = SupprimeSlashRepertoire(NomCompletRepertoireouFichierAvecStar)
      If zzzTestPresenceRepertoire(NomCompletFichierF) Then
        ' DeleteFolder receives the name without its trailing "\" and force False, so read-only
        ' items are not forced; a failure goes to Erreur.
        Call fso.DeleteFolder(NomCompletFichierF, False)
      End If
    Else
      If InStr(NomCompletRepertoireouFichierAvecStar, "*", CompareMethod.Text) Then
        ' The wildcard branch lists through zzzListeFichiers without subfolders, so it deletes
        ' only the files that pass that listing's attribute filter; read-only, hidden and system
        ' files are left.
        zzzListeFichiers(NomCompletRepertoireouFichierAvecStar, ListeNomCompletFichierF, False, True)
        For I = 0 To UBound(ListeNomCompletFichierF)
          NomCompletFichierF = ListeNomCompletFichierF(I)
          If NomCompletFichierF <> "" Then
            Call fso.DeleteFile(NomCompletFichierF, False)
          End If
        Next
      Else
        NomCompletFichierF = NomCompletRepertoireouFichierAvecStar
        If TestPresenceFichier(NomCompletFichierF, "", Nothing) Then
          Call fso.DeleteFile(NomCompletFichierF, False)
        End If
      End If
    End If
    Exit Sub

Erreur:
    ' The report names NomCompletFichierF, the item being handled when the failure occurred.
    MessageF = CStr(Err.Number) & " - " & Err.Description
    MessageF = "Erreur n° " & MessageF
    MessageF = "zzzEffaceRepertoireOuFichiers: " & NomCompletFichierF & CrLf & AjouteCrLf(MessageF)
    Call MssgErreur(MessageF, True, True, True)
  End Sub

  '*******************************************************************************
  Public Function CompareFichiers(ByRef NomCompletFichier1 As String, ByRef NomCompletFichier2 As String, Optional ByRef OptionCompareFichier As Short = IdCompareFichierComplet,
                                  Optional ByRef LibelleErreur As String = "", Optional ByRef FlgMessageErreur As Boolean = False) As Boolean
    ' Returns True only when both files exist and every check selected by OptionCompareFichier
    ' passes; otherwise the reason, from the presence test or from the comparison, goes into
    ' LibelleErreur and is reported according to FlgMessageErreur.
    Dim LibelleTemp As String = ""

    CompareFichiers = False
    LibelleErreur = ""

    If TestPresenceFichier(NomCompletFichier1, LibelleTemp, Nothing) Then
      If TestPresenceFichier(NomCompletFichier2, LibelleTemp, Nothing) Then
        CompareFichiers = zzzCompareFichiers(NomCompletFichier1, NomCompletFichier2, OptionCompareFichier, LibelleTemp)
        If CompareFichiers Then Exit Function
      End If
    End If

    LibelleErreur = "CompareFichiers:" &
                    NomCompletFichier1 & "   " & NomCompletFichier2 & "   " & OptionCompareFichier &
                    CrLf & AjouteCrLf(LibelleTemp)
    MssgErreur(LibelleErreur, FlgMessageErreur, True, False)
  End Function

  '*******************************************************************************
  Private Function zzzLectureDateFichier(ByRef NomCompletFichier As String) As Date
    Dim LibelleErreur As String

    On Error GoTo Erreur

    ' The OLE Automation zero date is returned when the file cannot be read; the failure is also
    ' reported through MssgErreur.
    zzzLectureDateFichier = Date.FromOADate(0)
    Dim FichierF As Object
    FichierF = fso.GetFile(NomCompletFichier)
    zzzLectureDateFichier = FichierF.DateLastModified
    Exit Function

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzLectureDateFichier: " & NomCompletFichier & CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
  End Function

  '*******************************************************************************
  Private Sub zzzEcritureDateFichier(ByRef NomCompletFichier As String, ByRef dateFichier As Date)
    ' Read-modify-write: all three times are read, only DateEcriture is replaced, and all three
    ' are written back, so creation and access times survive.
    Dim ParametresFichierF As TypeParametresFichier
    ParametresFichierF = zzzLectureParametresFichier(NomCompletFichier)
    ParametresFichierF.DateEcriture = dateFichier
    zzzEcritureParametresFichier(ParametresFichierF, NomCompletFichier)
  End Sub

  '*******************************************************************************
  Private Function zzzLectureDateRepertoire(ByRef NomCompletRepertoire As String) As Date
    Dim LibelleErreur As String

    On Error GoTo Erreur

    ' Same zero-date fallback as zzzLectureDateFichier, applied to a folder.
    zzzLectureDateRepertoire = Date.FromOADate(0)
    Dim RepertoireF As Object
    RepertoireF = fso.GetFolder(AjouteSlashRepertoire(NomCompletRepertoire))
    zzzLectureDateRepertoire = RepertoireF.DateLastModified
    Exit Function

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzLectureDateRepertoire: " & NomCompletRepertoire & CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
  End Function

  '*******************************************************************************
  Private Function zzzTailleMaxDisque(ByRef NomCompletDisque As String) As Decimal
    Dim LibelleErreur As String

    On Error GoTo Erreur

    ' TotalSize is the drive capacity in bytes; 0 is returned when the drive cannot be read.
    zzzTailleMaxDisque = CDec(0)
    Dim DisqueF As Object
    DisqueF = fso.GetDrive(NomCompletDisque)
    zzzTailleMaxDisque = DisqueF.TotalSize
    Exit Function

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzTailleMaxDisque   " & NomCompletDisque & CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
  End Function

  '*******************************************************************************
  Private Function zzzTailleLibreDisque(ByRef NomCompletDisque As String) As Decimal
    Dim LibelleErreur As String

    On Error GoTo Erreur

    ' FreeSpace is the free space of the whole drive, unlike AvailableSpace, which is what the
    ' current user may use; 0 is returned when the drive cannot be read.
    zzzTailleLibreDisque = CDec(0)
    Dim DisqueF As Object
    DisqueF = fso.GetDrive(NomCompletDisque)
    zzzTailleLibreDisque = DisqueF.FreeSpace
    Exit Function

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzTailleLibreDisque: " & NomCompletDisque & CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
  End Function

  '*******************************************************************************
  Private Function zzzCompareFichiers(ByRef NomCompletFichier1 As String, ByRef NomCompletFichier2 As String, ByRef OptionCompareFichier As Short, ByRef LibelleErreur As String) As Boolean
    ' Runs the checks in the order size, date, bytes and stops at the first one that fails,
    ' leaving its reason in LibelleErreur; when the earlier flags are set, the byte scan runs only
    ' on files already equal in size and date.
    Dim TailleFichier1F As Decimal
    Dim TailleFichier2F As Decimal
    Dim DateFichier1F As Date
    Dim DateFichier2F As Date
    Dim NumFichier1F As Short
    Dim NumFichier2F As Short
    Dim OctetFichier1F() As Byte
    Dim OctetFichier2F() As Byte
    Dim NbOcteAcomparerF As Integer
    Dim NumOctet1F As Integer
    Dim LibelleTemp As String

    Try
      zzzCompareFichiers = False
      LibelleErreur = ""

      If OptionCompareFichier And IdCompareFichierTaille Then
        ' FileInfo.Length gives sizes in bytes; any exception, such as a missing file or denied
        ' access, lands in the Catch and the result stays False.
        TailleFichier1F = New IO.FileInfo(NomCompletFichier1).Length
        TailleFichier2F = New IO.FileInfo(NomCompletFichier2).Length
        LibelleTemp = "Différence de taille   -   Taille Fichier1: " & TailleFichier1F & "  Taille Fichier2: " & TailleFichier2F
        If TailleFichier1F <> TailleFichier2F Then
          LibelleErreur = LibelleTemp
          zzzCompareFichiers = False
          Exit Function
        End If
      End If

      If OptionCompareFichier And IdCompareFichierDate Then
        DateFichier1F = zzzLectureDateFichier(NomCompletFichier1)
        DateFichier2F = zzzLectureDateFichier(NomCompletFichier2)
        LibelleTemp = "Différence de date   -   Date Fichier1: " & DateFichier1F & "  Date Fichier2: " & DateFichier2F
        ' Dates are compared as OLE days with a tolerance of 5 / 86399 days, about 5.00006
        ' seconds, so write times a few seconds apart still count as equal.
        If Math.Abs(DateFichier1F.ToOADate - DateFichier2F.ToOADate) > (5 / (24 * 60 * 60 - 1)) Then
          LibelleErreur = LibelleTemp
          zzzCompareFichiers = False
          Exit Function
        End If
      End If

      If OptionCompareFichier And IdCompareFichierBytes Then
        ' FreeFile is called again after the first FileOpen, so the two files get distinct file
        ' numbers.
        NumFichier1F = FreeFile()
        FileOpen(NumFichier1F, NomCompletFichier1, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        NumFichier2F = FreeFile()
        FileOpen(NumFichier2F, NomCompletFichier2, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        ' Only the first min(length) bytes are compared, so when the size flag is off, a file that
        ' is a prefix of the other passes this step.
        NbOcteAcomparerF = LOF(NumFichier1F)
        If NbOcteAcomparerF > LOF(NumFichier2F) Then NbOcteAcomparerF = LOF(NumFichier2F)
        While (NbOcteAcomparerF <> 0)
          ' Chunks hold at most 10001 bytes (upper bound 10000). For 25000 bytes: a first chunk of
          ' 10001 leaves 14999, a second leaves 4998, and the last chunk is sized to 4998,
          ' bringing the count to 0 and ending the loop.
          If NbOcteAcomparerF <= 10001 Then
            ReDim OctetFichier1F(NbOcteAcomparerF - 1)
          Else
            ReDim OctetFichier1F(10000)
          End If
          ReDim OctetFichier2F(UBound(OctetFichier1F))
          NbOcteAcomparerF = NbOcteAcomparerF - UBound(OctetFichier1F) - 1
          ' FileGet on a Byte array reads exactly its length from the current position, so
          ' successive calls walk both files in step.
          FileGet(NumFichier1F, OctetFichier1F)
          FileGet(NumFichier2F, OctetFichier2F)
          For NumOctet1F = 0 To UBound(OctetFichier1F)
            ' Leaving the For at the first differing byte keeps NumOctet1F on that byte; a full
            ' pass leaves NumOctet1F one past the upper bound, which the next test reads as no
            ' difference.
            If OctetFichier1F(NumOctet1F) <> OctetFichier2F(NumOctet1F) Then Exit For
          Next
          If NumOctet1F <= UBound(OctetFichier1F) Then
            ' The reported position is the index inside the current chunk, not the offset in the
            ' file: a difference at file offset 10005 is reported as 4.
            LibelleTemp = "Difference à l'octet n° " & NumOctet1F & " : " &
                    OctetFichier1F(NumOctet1F) & " - " & OctetFichier2F(NumOctet1F)
            LibelleErreur = LibelleTemp
            zzzCompareFichiers = False
            ' Exit Try rather than Exit Function, so the FileClose block after the Try still
            ' releases both file numbers.
            Exit Try
          End If
        End While

        If NbOcteAcomparerF <> 0 Then
          LibelleTemp = "Différence à la fin du fichier: EOF(n1): " & EOF(NumFichier1F) & "   EOF(n2): " & EOF(NumFichier2F) & "   n: " & NbOcteAcomparerF
          LibelleErreur = LibelleTemp
          zzzCompareFichiers = False
          Exit Try
        End If
      End If

      zzzCompareFichiers = True

    Catch ex As Exception
      ' On an exception the function reports through MssgErreur and keeps its initial False.
      LibelleTemp = CStr(Err.Number) & " - " & Err.Description
      LibelleTemp = "Erreur n° " & LibelleTemp
      LibelleTemp = "zzzCompareFichiers: " & NomCompletFichier1 & " , " & NomCompletFichier2 & " , " & OptionCompareFichier & CrLf & AjouteCrLf(LibelleTemp)
      Call MssgErreur(LibelleTemp, True, True, True)
    End Try

    Try
      ' Closes both file numbers whatever happened; errors from closing, for example when the byte
      ' check never opened anything, are swallowed.
      FileClose(NumFichier1F, NumFichier2F)
    Catch ex As Exception
    End Try
  End Function

  '*******************************************************************************
  Private Sub zzzCopieParametresFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)
    ' Copies the three timestamps of the origin onto the destination through the same read and
    ' write helpers.
    Dim ParametresFichierF As TypeParametresFichier
    ParametresFichierF = zzzLectureParametresFichier(NomCompletOrigine)
    zzzEcritureParametresFichier(ParametresFichierF, NomCompletDestination)
  End Sub

  ''' <summary>
  ''' Converts a local date into a UTC FILETIME for SetFileTime: the date fields fill a SYSTEMTIME,
  ''' SystemTimeToFileTime packs it, and LocalFileTimeToFileTime shifts it from local time to UTC.
  ''' Milliseconds are dropped, so 14:30:15.750 is written as 14:30:15.
  ''' </summary>
  Public Function CVDateFileTime(ByRef Sdate As Object) As FileTime
    Dim MaDate As FileTime
    Dim SysTime As SYSTEMTIME
    SysTime.wYear = CShort(Year(Sdate))
    SysTime.wMonth = CShort(Month(Sdate))
    SysTime.wDay = CShort(Microsoft.VisualBasic.DateAndTime.Day(Sdate))

    ' Weekday gives 1 for Sunday while SYSTEMTIME counts from 0, hence the -1;
    ' SystemTimeToFileTime does not use this field.
    SysTime.wDayOfWeek = CShort(Microsoft.VisualBasic.DateAndTime.Weekday(Sdate) - 1)
    SysTime.wHour = CShort(Microsoft.VisualBasic.DateAndTime.Hour(Sdate))
    SysTime.wMinute = CShort(Microsoft.VisualBasic.DateAndTime.Minute(Sdate))
    SysTime.wSecond = CShort(Microsoft.VisualBasic.DateAndTime.Second(Sdate))
    Dim FichierDateF As FileTime
    Dim RetourF As Integer
    RetourF = SystemTimeToFileTime(SysTime, FichierDateF)
    RetourF = LocalFileTimeToFileTime(FichierDateF, MaDate)
    CVDateFileTime = MaDate
  End Function

  ''' <summary>
  ''' Last-write time of an existing file; for a missing one the check reports it, and
  ''' zzzLectureDateFichier then returns the zero date.
  ''' </summary>
  Public Function LectureDateFichier(ByRef NomCompletFichier As String) As Date
    zzzTestPresenceFichierObligatoire(NomCompletFichier)
    LectureDateFichier = zzzLectureDateFichier(NomCompletFichier)
  End Function

  ''' <summary>
  ''' Returns the folder's last-modified time, or the zero date when it cannot be read.
  ''' </summary>
  Public Function LectureDateRepertoire(ByRef NomCompletRepertoire As String, Optional ByRef LibelleErreur As String = "", Optional ByRef FlgMessageErreur As Boolean = True) As Date
    zzzTestPresenceFichierObligatoire(NomCompletRepertoire)
    LectureDateRepertoire = zzzLectureDateRepertoire(NomCompletRepertoire)
  End Function

  ''' <summary>
  ''' Reads timestamps, size and type after the presence check has reported any missing file.
  ''' </summary>
  Public Function LectureParametresFichier(ByRef NomCompletFichier As String) As TypeParametresFichier
    zzzTestPresenceFichierObligatoire(NomCompletFichier)
    LectureParametresFichier = zzzLectureParametresFichier(NomCompletFichier)
  End Function

  ''' <summary>
  ''' Writes the three timestamps of ParametresFichier onto the file after the presence check.
  ''' </summary>
  Public Sub EcritureParametresFichier(ByRef ParametresFichier As TypeParametresFichier, ByRef NomCompletFichier As String)
    zzzTestPresenceFichierObligatoire(NomCompletFichier)
    zzzEcritureParametresFichier(ParametresFichier, NomCompletFichier)
  End Sub

  Private Function zzzLectureParametresFichier(ByRef NomCompletFichier As String) As TypeParametresFichier
    Dim LibelleErreur As String

    On Error GoTo Erreur

    ' Starting from a fresh record means a failure returns default dates, size 0 and no type text.
    zzzLectureParametresFichier = New TypeParametresFichier

    Dim FichierF As Object
    ' Late-bound FileSystemObject File (Option Strict Off): DateCreated, DateLastModified,
    ' DateLastAccessed, Type (the shell's type description) and Size fill the record.
    FichierF = fso.GetFile(NomCompletFichier)
    zzzLectureParametresFichier.DateCreation = FichierF.DateCreated
    zzzLectureParametresFichier.DateEcriture = FichierF.DateLastModified
    zzzLectureParametresFichier.DateLecture = FichierF.DateLastAccessed
    zzzLectureParametresFichier.Type = FichierF.Type
    zzzLectureParametresFichier.taille = FichierF.size
    Exit Function

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzLectureParametresFichier: " & NomCompletFichier & CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
  End Function

  '*******************************************************************************
  Private Function zzzLectureParametresDisque(ByRef NomCompletDisque As String) As TypeParametresDisque
    Dim LibelleErreur As String

    On Error GoTo Erreur

    ' A default record is returned after reporting when the drive cannot be read.
    zzzLectureParametresDisque = New TypeParametresDisque

    Dim DisqueF As Scripting.Drive = fso.GetDrive(NomCompletDisque)
    zzzLectureParametresDisque.AvailableSpace = DisqueF.AvailableSpace
    zzzLectureParametresDisque.DriveLetter = DisqueF.AvailableSpace
    zzzLectureParametresDisque.FreeSpace = DisqueF.AvailableSpace
    zzzLectureParametresDisque.IsReady = DisqueF.AvailableSpace
    zzzLectureParametresDisque.Path = DisqueF.AvailableSpace
    zzzLectureParametresDisque.IsReady = DisqueF.AvailableSpace
    zzzLectureParametresDisque.IsReady = DisqueF.AvailableSpace
    zzzLectureParametresDisque.IsReady = DisqueF.AvailableSpace
    zzzLectureParametresDisque.IsReady = DisqueF.AvailableSpace
    Exit Function

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzLectureParametresDisque: " & NomCompletDisque & CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
  End Function

  '*******************************************************************************
  Private Sub zzzEcritureParametresFichier(ByRef ParametresFichier As TypeParametresFichier, ByRef NomCompletFichier As String)
    Dim LibelleErreur As String

    On Error GoTo Erreur

    Dim FichierF As Object
    Dim RetourF As Integer
    ' The File object is not used further, but GetFile raises for a missing file, which sends
    ' control to Erreur before any handle is opened.
    FichierF = fso.GetFile(NomCompletFichier)
    Dim HandleF As Integer = CreateFile(NomCompletFichier, GENERIC_WRITE, OPEN_EXISTING, 0, OPEN_EXISTING, 0, 0)
    Dim CreationF, LectureF, EcritureF As FileTime
    ' SetFileTime takes creation, last-access and last-write times in that order, each converted
    ' from local time to UTC by CVDateFileTime; the handle is closed right after.
    RetourF = SetFileTime(HandleF, CVDateFileTime(ParametresFichier.DateCreation), CVDateFileTime(ParametresFichier.DateLecture),
                          CVDateFileTime(ParametresFichier.DateEcriture))
    Call CloseHandle(HandleF)
    Exit Sub

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzEcritureParametresFichier: " & NomCompletFichier & CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
  End Sub

  '*******************************************************************************
  Private Sub zzzCopieFichierBytes(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)
    Dim LibelleErreur As String
    Dim NumFichierOrigineF As Short
    Dim NumFichierDestinationF As Short

    On Error GoTo Erreur

    ' File.Copy without overwrite raises when the destination exists; zzzCopieFichier deletes its
    ' temporary target beforehand.
    IO.File.Copy(NomCompletOrigine, NomCompletDestination)
    ' On success, control skips the error report and goes straight to the closing steps.
    GoTo Suite
Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzCopieFichierBytes: " & NomCompletOrigine & " , " & NomCompletDestination & CrLf &
                    AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)

Suite:
    On Error Resume Next
    Call FileClose(NumFichierOrigineF)
    Call FileClose(NumFichierDestinationF)
  End Sub

  '*******************************************************************************
  Private Sub zzzCopieFichierFso(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)
    Dim LibelleErreur As String
    On Error GoTo Erreur

    ' CopyFile with overwrite True replaces an existing destination.
    fso.CopyFile(NomCompletOrigine, NomCompletDestination, True)

    Exit Sub

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzCopieFichierFso: " & NomCompletOrigine & " , " & NomCompletDestination & CrLf &
                    AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)
  End Sub

  '*******************************************************************************
  Private Sub zzzEffaceFichier(ByRef NomCompletFichier As String)
    Dim LibelleErreur As String
    On Error GoTo Erreur

    ' Names for which TestPresenceFichier returns False are skipped; a failed deletion (force
    ' False, so a read-only file fails) is reported.
    If TestPresenceFichier(NomCompletFichier, "", Nothing) Then
      Call fso.DeleteFile(NomCompletFichier, False)
    End If

    Exit Sub

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzEffaceFichier: " & NomCompletFichier & CrLf &
                    AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)
  End Sub

  '*****************************************************************************************************************
  Public Function ExtraitDisque(ByRef NomCompletRepertoireouFichierAvecStar As String) As String
    ' Returns the drive or server root of a name after normalising it: "C:\a\b.txt" gives "C:\",
    ' "\\srv\share\f.txt" gives "\\srv\" (up to the first "\" from position 3 on), and a relative
    ' name gives the current drive. Any other shape is reported and yields "".
    Dim LibelleErreur As String = ""
    Dim PositionF As Short
    Dim nomCompletFichierF As String

    ExtraitDisque = ""
    nomCompletFichierF = zzzNomCompletFichier(NomCompletRepertoireouFichierAvecStar)

    If Mid(nomCompletFichierF, 2, 1) = ":" Then
      ExtraitDisque = Left(nomCompletFichierF, 2) & "\"
    ElseIf Left(nomCompletFichierF, 2) = "\\" Then
      PositionF = InStr(3, nomCompletFichierF, "\", CompareMethod.Text)
      If PositionF = 0 Then GoTo Erreur
      ExtraitDisque = Left(nomCompletFichierF, PositionF)
    Else
      LibelleErreur = "Impossible d'extraire Disque"
      GoTo Erreur
    End If
    Exit Function
Erreur:
    LibelleErreur = "ExtraitDisque: " & NomCompletRepertoireouFichierAvecStar & CrLf & AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)
  End Function

  Public Function ExtraitNomRepertoire(ByRef NomCompletFichier As String) As String
    ' Returns the last folder name of the path: "C:\Data\Rapports\f.txt" gives "Rapports"; a file
    ' at a drive root gives "", since "C:" holds no "\".
    Dim PositionF As Short
    Dim PositionPrecedenteF As Short
    Dim RepertoireF As String

    RepertoireF = SupprimeSlashRepertoire(ExtraitRepertoire(NomCompletFichier))
    ExtraitNomRepertoire = ""
    PositionPrecedenteF = 0

    While True
      PositionF = InStr(PositionPrecedenteF + 1, RepertoireF, "\", CompareMethod.Text)
      If PositionF = 0 Then Exit While
      PositionPrecedenteF = PositionF
      ExtraitNomRepertoire = Mid(RepertoireF, PositionPrecedenteF + 1)
    End While
  End Function

  '*****************************************************************************************************************
  Private Function xxxTestExtraitRepertoire(ByRef nom As String) As String
    Return ""
  End Function
  Private Function xxxTestExtraitRepertoireParent(ByRef nom As String) As String
    Return ""
  End Function
  Private Function xxxTestExtraitDisque(ByRef nom As String) As String
    Return ""
  End Function

  Public Sub xxxTestFichier()
    ' Sets the current drive and folder so relative names in the calls below resolve against them;
    ' Stop breaks into an attached debugger and End terminates the whole application.
    ChDrive("c")
    ChDir("\temp")

    Stop

    ' The calls below run through drive paths, bare drive letters, UNC names, rooted names and
    ' empty names.
    xxxTestExtraitRepertoire("D:\Repertoire\NomCompletFichier.Ext")
    xxxTestExtraitRepertoire("D:\NomCompletFichier.Ext")
    xxxTestExtraitRepertoire("D:\Repertoire\NomCompletFichier")
    xxxTestExtraitRepertoire("D:\Repertoire\")
    xxxTestExtraitRepertoire("D:\")
    xxxTestExtraitRepertoire("D\")
    xxxTestExtraitRepertoire("D:\")
    xxxTestExtraitRepertoire("D")

    xxxTestExtraitRepertoireParent("D:\Repertoire\NomCompletFichier.Ext")
    xxxTestExtraitRepertoireParent("D:\NomCompletFichier.Ext")
    xxxTestExtraitRepertoireParent("D:\Repertoire\NomCompletFichier")
    xxxTestExtraitRepertoireParent("D:\Repertoire\")
    xxxTestExtraitRepertoireParent("D:\")
    xxxTestExtraitRepertoireParent("D\")
    xxxTestExtraitRepertoireParent("D:\")
    xxxTestExtraitRepertoireParent("D")

    xxxTestExtraitRepertoire("\\NomOrdinateur\Repertoire\NomCompletFichier.Ext")
    xxxTestExtraitRepertoire("\\NomOrdinateur\NomCompletFichier*")
    xxxTestExtraitRepertoire("\\NomOrdinateur\Repertoire\NomCompletFichier*")
    xxxTestExtraitRepertoire("\\a\")
    xxxTestExtraitRepertoire("\Repertoire\NomCompletFichier.Ext")
    xxxTestExtraitRepertoire("\")
    xxxTestExtraitRepertoire("")

    xxxTestExtraitRepertoireParent("\\NomOrdinateur\Repertoire\NomCompletFichier.Ext")
    xxxTestExtraitRepertoireParent("\\NomOrdinateur\NomCompletFichier*")
    xxxTestExtraitRepertoireParent("\\NomOrdinateur\Repertoire\NomCompletFichier*")
    xxxTestExtraitRepertoireParent("\\a\")
    xxxTestExtraitRepertoireParent("\Repertoire\NomCompletFichier.Ext")
    xxxTestExtraitRepertoireParent("\")
    xxxTestExtraitRepertoireParent("")

    xxxTestExtraitDisque("D:\Repertoire\NomCompletFichier.Ext")
    xxxTestExtraitDisque("D:\Repertoire\NomCompletFichier")
    xxxTestExtraitDisque("D:\Repertoire\")
    xxxTestExtraitDisque("D:\")
    xxxTestExtraitDisque("D")
    xxxTestExtraitDisque("\\NomOrdinateur\Repertoire\NomCompletFichier.Ext")
    xxxTestExtraitDisque("\\NomOrdinateur\Repertoire\NomCompletFichier*")
    xxxTestExtraitDisque("\NomOrdinateur\Repertoire\NomCompletFichier*")
    xxxTestExtraitDisque("\NomOrdinateur\Repertoire\NomCompletFichier*")
    xxxTestExtraitDisque("\Repertoire\NomCompletFichier.Ext")
    xxxTestExtraitDisque("D")
    xxxTestExtraitDisque("")
    xxxTestExtraitDisque("\")

    End
  End Sub


  Private Function xxxTestNomCompletFichier(ByRef nom As String) As String
    Return ""
  End Function
  ''' <summary>
  ''' Public wrapper around the normalisation done by zzzNomCompletFichier.
  ''' </summary>
  Public Function NomCompletFichier(ByRef NomCompletRepertoireouFichierAvecStar As String) As String
    NomCompletFichier = zzzNomCompletFichier(NomCompletRepertoireouFichierAvecStar)
  End Function

  '*****************************************************************************************************************
  Private Function zzzNomCompletFichier(ByVal NomCompletRepertoireouFichierAvecStar As String) As String
    ' Normalises a path into a full name whose last part is a file or a pattern. Drive paths and
    ' UNC names are checked and kept, a rooted "\x" gets the current drive, a relative name gets
    ' the current folder, and a name ending with ":" or "\" gets "*.*". With current folder
    ' "D:\Work": "x.txt" gives "D:\Work\x.txt", "\Temp\" gives "D:\Temp\*.*", and "C:" gives
    ' "C:\*.*".
    Dim LibelleErreur As String
    Dim PositionLecteurF As Short
    Dim PositionOrdinateurF As Short

    On Error GoTo Erreur

    zzzNomCompletFichier = NomCompletRepertoireouFichierAvecStar

    PositionLecteurF = InStr(zzzNomCompletFichier, ":", CompareMethod.Text)
    PositionOrdinateurF = InStr(zzzNomCompletFichier, "\\", CompareMethod.Text)
    ' The ":" and "\\" tests search the whole string, so either one anywhere in the name decides
    ' the branch; a name holding both is refused.
    If (PositionLecteurF <> 0) And (PositionOrdinateurF <> 0) Then
      LibelleErreur = "Erreur : et \\ incompatible"
      GoTo Suite

    ElseIf (PositionLecteurF <> 0) Then
      If PositionLecteurF <> 2 Then
        LibelleErreur = "Erreur position :"
        GoTo Suite
      End If
      ' PositionLecteurF is reused to hold the character code of the drive letter, which must lie
      ' between a and z once lowered.
      PositionLecteurF = Asc(LCase(Left(zzzNomCompletFichier, 1)))
      If PositionLecteurF < Asc("a") Or PositionLecteurF > Asc("z") Then
        LibelleErreur = "Erreur lettre drive"
        GoTo Suite
      End If

    ElseIf (PositionOrdinateurF <> 0) Then
      If PositionOrdinateurF <> 1 Then
        LibelleErreur = "Erreur position \\"
        GoTo Suite
      End If
      If Len(zzzNomCompletFichier) < 3 Then 'Soit \\a\
        LibelleErreur = "Erreur NomOrdinateur"
        GoTo Suite
      End If
      'Pas de test sur le nom d'ordinateur

      PositionOrdinateurF = InStr(3, zzzNomCompletFichier, "\", CompareMethod.Text)
      ' The first "\" from position 3 on ends the server name: "\\srv" has none and gets "\"
      ' appended (then "*.*" below), while a "\" at position 3 means an empty server name and is
      ' refused.
      If PositionOrdinateurF = 0 Then
        zzzNomCompletFichier = zzzNomCompletFichier & "\" 'cas d'un \\NomOrdinateur
      ElseIf PositionOrdinateurF < 4 Then
        LibelleErreur = "Erreur NomOrdinateur"
        GoTo Suite
      End If

    Else
      If Left(zzzNomCompletFichier, 1) = "/" Then
        ' A name given by the system here (the program's folder, CurDir) is already complete.
      ElseIf Left(zzzNomCompletFichier, 1) = "\" Then
        ' Rooted name without a drive: ExtraitDisque on CurDir gives, for example, "D:\", and the
        ' leading "\" of the name is dropped before joining.
        zzzNomCompletFichier = ExtraitDisque(CurDir()) & Mid(zzzNomCompletFichier, 2)
      Else
        zzzNomCompletFichier = AjouteSlashRepertoire(CurDir()) & zzzNomCompletFichier
      End If
    End If

    ' A name that ends in a drive or a folder is completed with "*.*", so later splitting always
    ' finds a file part.
    If Right(zzzNomCompletFichier, 1) = ":" Then
      Return zzzNomCompletFichier & "\*.*"
    ElseIf Right(zzzNomCompletFichier, 1) = "\" Then
      Return zzzNomCompletFichier & "*.*"
    End If

    Return zzzNomCompletFichier

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
' Validation errors jump here, past the Err text; after reporting, the function returns the name
' as it stood when the error was found.
Suite:
    LibelleErreur = "zzzNomCompletFichier: " & NomCompletRepertoireouFichierAvecStar & CrLf &
                    AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)
  End Function

  '*****************************************************************************************************************
  Public Function ExtraitRepertoire(ByRef NomCompletRepertoireouFichierAvecStar As String) As String
    Dim PositionF As Short
    Dim PositionPrecedenteF As Short
    Dim MessageErreurF As String = ""
    Dim NomCompletFichierF As String

    ' Splits off the folder part of the normalised name, up to and including its last "\":
    ' "C:\Data\f.txt" gives "C:\Data\", and "C:\Data\" (normalised to "C:\Data\*.*") gives
    ' "C:\Data\", but "C:\Data" gives "C:\" because "Data" is read as the file part.
    ExtraitRepertoire = ""
    NomCompletFichierF = zzzNomCompletFichier(NomCompletRepertoireouFichierAvecStar)

    ' The scan starts after the ":" when there is one; PositionPrecedenteF ends on the last "\",
    ' or stays at the ":" position, or at 0 when neither is present.
    PositionF = InStr(NomCompletFichierF, ":", CompareMethod.Text)
    While True
      PositionPrecedenteF = PositionF
      PositionF = InStr(PositionPrecedenteF + 1, NomCompletFichierF, "\", CompareMethod.Text)
      If PositionF = 0 Then Exit While
    End While

    ' Only a name with neither ":" nor "\" reaches this error; the function then returns "" after
    ' reporting.
    If PositionPrecedenteF = 0 Then
      MessageErreurF = "Impossible d'extraire le repertoire"
      GoTo Erreur
    Else
      ExtraitRepertoire = AjouteSlashRepertoire(Left(NomCompletFichierF, PositionPrecedenteF))
    End If
    Exit Function
Erreur:
    MessageErreurF = "ExtraitRepertoire: " & NomCompletRepertoireouFichierAvecStar & CrLf & AjouteCrLf(MessageErreurF)
    Call MssgErreur(MessageErreurF, True, True, True)
  End Function

  '*****************************************************************************************************************
  'Retourne le repertoire parent lorsque 
  '  NomCompletRepertoireouFichierAvecStar contient le nom du repertoire, sinon retourne l'appel a ExtraitRepertoire (...)

  Public Function ExtraitRepertoireParent(ByRef NomCompletRepertoireouFichierAvecStar As String) As String
    ' Drops the trailing "\" and extracts again, so "C:\Data\Sub\" gives "C:\Data\"; a root such
    ' as "C:\" gives "C:\" again, which zzzCreeRepertoire relies on to stop climbing.
    Dim NomCompletRepertoireF As String

    NomCompletRepertoireF = ExtraitRepertoire(NomCompletRepertoireouFichierAvecStar)
    NomCompletRepertoireF = Left(NomCompletRepertoireF, Len(NomCompletRepertoireF) - 1)
    ExtraitRepertoireParent = ExtraitRepertoire(NomCompletRepertoireF)
  End Function
  '-------------------------------------
  ' NomCompletOrigine : nom complet du répertoire ou du fichier avec éventuellement des "*" comme 
  '   raccourci de c:\destination\*.* ou c:\destination\*.doc ou c:\destination\topro*
  ' NomCompletDestination : nom complet du répertoire ou d'un fichier
  '-------------------------------------
  Public Sub CopieFichiers(ByRef NomCompletRepertoireouFichierAvecStar As String, ByRef NomCompletRepertoire As String, Optional ByRef FlgSousRepertoire As Boolean = False, Optional ByRef FlgCopieBytes As Boolean = True)
    ' Copies every file matching the pattern (and, with FlgSousRepertoire, those in subfolders)
    ' into NomCompletRepertoire, keeping each file's path relative to the source folder;
    ' NomCompletRepertoire is concatenated as given, so it must end with "\".
    Dim CpteurF As Short
    Dim ListeOrigineF() As String
    Dim RepertoirePositionF As Short
    Dim NomCompletRepertoireOrigineF As String
    Dim CursorF As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

    ' Shows the wait cursor for the whole operation; the saved cursor is put back at the end.
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    NomCompletRepertoireOrigineF = ExtraitRepertoire(NomCompletRepertoireouFichierAvecStar)
    zzzListeFichiers(NomCompletRepertoireouFichierAvecStar, ListeOrigineF, FlgSousRepertoire, True)
    For CpteurF = 0 To UBound(ListeOrigineF)
      If ListeOrigineF(CpteurF) <> "" Then
        ' Relative part: for source folder "C:\Src\" (7 characters) and file "C:\Src\sub\a.txt",
        ' Mid from position 8 gives "sub\a.txt", so the copy goes to NomCompletRepertoire &
        ' "sub\a.txt", and zzzCopieFichier creates the missing "sub" folder.
        RepertoirePositionF = InStr(ListeOrigineF(CpteurF), NomCompletRepertoireOrigineF, CompareMethod.Text)
        zzzCopieFichier(ListeOrigineF(CpteurF), NomCompletRepertoire & Mid(ListeOrigineF(CpteurF), RepertoirePositionF + Len(NomCompletRepertoireOrigineF)), FlgCopieBytes)
      End If
    Next

    System.Windows.Forms.Cursor.Current = CursorF
  End Sub

  '-------------------------------------
  ' NomCompletOrigine : nom complet du répertoire ou du fichier avec éventuellement des "*" comme 
  '   raccourci de c:\destination\*.* ou c:\destination\*.doc ou c:\destination\topro*
  ' NomCompletDestination : nom complet du répertoire ou d'un fichier
  '-------------------------------------
  Public Sub CopieFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String, Optional ByRef FlgCopieBytes As Boolean = True)
    ' Copies one existing file to an exact destination name, deleting any current destination
    ' first; the copying and checking happen in zzzCopieFichier.
    Dim CursorF As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    zzzTestPresenceFichierObligatoire((NomCompletOrigine))
    If TestPresenceFichier(NomCompletDestination, "", Nothing) Then zzzEffaceFichier(NomCompletDestination)
    zzzCopieFichier(NomCompletOrigine, NomCompletDestination, FlgCopieBytes)

    System.Windows.Forms.Cursor.Current = CursorF
  End Sub

  ''' <summary>
  ''' Copies through a temporary file: the origin is copied under its own base name with ".$$$" in
  ''' the destination folder, the final destination is deleted, the temporary file is renamed to it,
  ''' and size and date are then compared with the origin. Example: "C:\a\rapport.doc" to
  ''' "D:\b\final.doc" goes through "D:\b\rapport.$$$".
  ''' </summary>
  Private Sub zzzCopieFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String, Optional ByRef FlgCopieBytes As Boolean = True)
    Dim NomRepertoireOrigineF As String
    Dim NomRepertoireDestinationF As String
    Dim NomFichierOrigine As String
    Dim NomFichierDestination As String
    Dim NomFichierF As String

    Dim ExtensionF As String
    Dim LibelleErreur As String

    NomRepertoireOrigineF = ExtraitRepertoire(NomCompletOrigine)
    NomRepertoireDestinationF = ExtraitRepertoire(NomCompletDestination)
    ' Windows names: the file name follows the last \ (Path splits at / only on Linux).
    NomFichierOrigine = System.IO.Path.GetFileName(Replace(NomCompletOrigine, "\", "/"))
    NomFichierDestination = System.IO.Path.GetFileName(Replace(NomCompletDestination, "\", "/"))

    NomFichierF = System.IO.Path.GetFileNameWithoutExtension(NomFichierDestination)
    LibelleErreur = "Erreur dans le nom Destination: " & NomFichierDestination
    ' Both names need a non-empty base name; a name such as "D:\b\" or ".doc" fails here and
    ' nothing is copied.
    If NomFichierF = "" Then GoTo Erreur

    NomFichierF = System.IO.Path.GetFileNameWithoutExtension(NomFichierOrigine)
    LibelleErreur = "Erreur dans le nom Origine: " & NomFichierOrigine
    If NomFichierF = "" Then GoTo Erreur
    ExtensionF = ExtraitExtension(NomFichierOrigine)
    LibelleErreur = "Erreur dans l'extension du nom Origine: " & NomFichierOrigine
    If NomFichierF = "$$$" Then GoTo Erreur

    ExtensionF = ExtraitExtension(NomFichierDestination)
    LibelleErreur = "Erreur dans l'extension du nom Destination: " & NomFichierDestination
    If NomFichierF = "$$$" Then GoTo Erreur

    '-- FichierBidon
    NomFichierF = System.IO.Path.GetFileNameWithoutExtension(NomFichierOrigine) & ".$$$"
    '-- FichierBidon

    zzzCreeRepertoire(NomRepertoireDestinationF)
    ' With the destination folder now created, a temporary file left over from an earlier run is
    ' removed so the copy starts clean.
    zzzEffaceRepertoireOuFichiers(NomRepertoireDestinationF & NomFichierF)
    If FlgCopieBytes Then
      ' Byte mode: File.Copy, then the origin's timestamps are stamped on the copy, then a full
      ' size, date and byte comparison; any difference stops the process before the final name is
      ' touched.
      zzzCopieFichierBytes(NomRepertoireOrigineF & NomFichierOrigine, NomRepertoireDestinationF & NomFichierF)
      zzzCopieParametresFichier(NomRepertoireOrigineF & NomFichierOrigine, NomRepertoireDestinationF & NomFichierF)
      If Not zzzCompareFichiers(NomRepertoireOrigineF & NomFichierOrigine, NomRepertoireDestinationF & NomFichierF, 1 + 2 + 4, LibelleErreur) Then GoTo Erreur
    Else
      ' Without byte mode, the copy is not compared at this stage.
      zzzCopieFichierFso(NomRepertoireOrigineF & NomFichierOrigine, NomRepertoireDestinationF & NomFichierF)
    End If

    ' The final name is replaced only once the temporary copy exists; the rename then moves the
    ' copy into place.
    zzzEffaceRepertoireOuFichiers(NomCompletDestination)
    zzzRenommeFichier(NomRepertoireDestinationF & NomFichierF, NomRepertoireDestinationF & NomFichierDestination)

    ' Final check of size and date (1 + 2) between the origin and the final name; a failure is
    ' reported and the copied file stays.
    If Not zzzCompareFichiers(NomCompletOrigine, NomCompletDestination, 1 + 2, LibelleErreur) Then GoTo Erreur
    Exit Sub

Erreur:
    LibelleErreur = "zzzCopieFichier: " & NomCompletOrigine & " , " & NomCompletDestination & " , " & FlgCopieBytes &
                    CrLf & AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)

  End Sub

  '*******************************************************************************
  Public Sub CreeRepertoire(ByRef NomCompletRepertoire As String)
    zzzCreeRepertoire(NomCompletRepertoire)
  End Sub

  Private Sub zzzCreeRepertoire(ByRef NomCompletRepertoire As String)
    Dim NomCompletRepertoireF As String
    Dim NomRepertoireParentF As String
    Dim LibelleErreur As String

    On Error GoTo Erreur

    ' Creates the folder and any missing ancestors recursively: for "C:\a\b\c" with only "C:\a"
    ' present, the parent "C:\a\b\" is created first, then "C:\a\b\c\".
    NomCompletRepertoireF = AjouteSlashRepertoire(NomCompletRepertoire)
    If Not zzzTestPresenceRepertoire(NomCompletRepertoireF) Then
      NomRepertoireParentF = ExtraitRepertoireParent(NomCompletRepertoireF)
      ' A root is its own parent, so a missing root, such as an absent drive, is reported instead
      ' of recursing forever.
      If NomRepertoireParentF = NomCompletRepertoireF Then
        LibelleErreur = "Impossible de créer le repertoire " & NomCompletRepertoireF
        GoTo Suite
      End If

      If Not zzzTestPresenceRepertoire(NomRepertoireParentF) Then zzzCreeRepertoire(NomRepertoireParentF)
      Call fso.CreateFolder(NomCompletRepertoireF)
    End If
    Exit Sub

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
Suite:
    LibelleErreur = "zzzCreeRepertoire: " & NomCompletRepertoire & CrLf & AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)
  End Sub

  '*******************************************************************************
  Public Function TestPresenceRepertoire(NomCompletRepertoire As String, Optional ByVal LibelleErreur As String = "", Optional ByVal FlgMessageErreur As Boolean = False, Optional ByRef TailleRepertoire As Object = Nothing) As Boolean
    ' Reports a missing folder according to FlgMessageErreur; LibelleErreur is ByVal, so the
    ' message built here does not reach the caller.
    Dim FlgResultatF As Boolean

    FlgResultatF = zzzTestPresenceRepertoire(NomCompletRepertoire, LibelleErreur, TailleRepertoire)
    If Not FlgResultatF Then
      LibelleErreur = "TestPresenceRepertoire: " & NomCompletRepertoire & CrLf & AjouteCrLf(LibelleErreur)
      MssgErreur(LibelleErreur, FlgMessageErreur, True, False)
    End If
    Return FlgResultatF
  End Function

  ''' <summary>
  ''' Folder existence test in which TailleRepertoire doubles as a switch: Nothing skips the size,
  ''' while any other value (for example a Decimal 0 passed ByRef, as TailleRepertoire does) is
  ''' replaced by Folder.Size, the total of all files below. A missing folder sets it to 0.
  ''' </summary>
  Public Function zzzTestPresenceRepertoire(ByVal NomCompletRepertoire As String, Optional ByRef libelle As String = "", Optional ByRef TailleRepertoire As Object = Nothing) As Boolean
    Dim FlgResultatF As Boolean
    Dim LibelleErreur As String

    On Error GoTo Erreur

    FlgResultatF = False
    libelle = ""
    Dim NomCompletRepertoireAvecAntiSlashF As String = AjouteSlashRepertoire(NomCompletRepertoire)
    FlgResultatF = fso.FolderExists(NomCompletRepertoireAvecAntiSlashF)
    If Not FlgResultatF Then
      libelle = "le répertoire n'existe pas"
      TailleRepertoire = 0
    Else
      libelle = "le répertoire existe"
      If Not IsNothing(TailleRepertoire) Then
        ' Folder.Size walks the whole tree, so it can take time on large folders and can raise on
        ' unreadable content, which goes to Erreur.
        Dim objF = fso.GetFolder(NomCompletRepertoire)
        TailleRepertoire = CDec(objF.Size)
      End If
    End If

    Return FlgResultatF

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzTestPresenceRepertoire   " & NomCompletRepertoire & CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
    ' After reporting, FlgResultatF still holds True when the failure came after FolderExists
    ' succeeded, as in the size computation.
    Return FlgResultatF
  End Function

  '*******************************************************************************
  Public Function TestPresenceDisque(ByRef NomDisque As String, Optional ByRef TailleMaxDisque As Object = Nothing, Optional ByRef TailleLibreDisque As Object = Nothing) As Boolean
    ' Drive existence test; capacity and free space are filled only for the arguments that are not
    ' Nothing.
    TestPresenceDisque = zzzTestPresenceDisque(NomDisque, "", TailleMaxDisque, TailleLibreDisque)
  End Function
  Private Function zzzTestPresenceDisque(ByRef NomDisque As String, Optional ByRef libelle As String = "", Optional ByRef TailleMaxDisque As Object = Nothing, Optional ByRef TailleLibreDisque As Object = Nothing) As Boolean
    Dim NomCompletDisqueAvecAntiSlashF As String
    Dim LibelleErreur As String
    Dim FlgResultatF As Boolean

    On Error GoTo Erreur
    FlgResultatF = False
    libelle = ""
    ' AjouteSlashRepertoire turns "C:" into "C:\" before DriveExists is called.
    NomCompletDisqueAvecAntiSlashF = AjouteSlashRepertoire(NomDisque)
    FlgResultatF = fso.DriveExists(NomCompletDisqueAvecAntiSlashF)
    If Not FlgResultatF Then
      libelle = "le disque n'existe pas"
      TailleMaxDisque = 0
      TailleLibreDisque = 0
    Else
      libelle = "le disque existe"
      If Not IsNothing(TailleMaxDisque) Then
        TailleMaxDisque = zzzTailleMaxDisque(NomDisque)
      End If

      If Not IsNothing(TailleLibreDisque) Then
        TailleLibreDisque = zzzTailleLibreDisque(NomDisque)
      End If
    End If

    Return FlgResultatF

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
    LibelleErreur = "zzzTestPresenceDisque   " & NomDisque & CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
    Return FlgResultatF
  End Function

  '*******************************************************************************
  Public Sub RenommeFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)
    Dim NomCompletRepertoireF As String

    ' Under Option Compare Text, names that differ only in case are equal, so such a rename does
    ' nothing. Otherwise the destination folder is created and an existing destination is deleted
    ' before MoveFile, which does not overwrite.
    If NomCompletOrigine <> NomCompletDestination Then
      NomCompletRepertoireF = ExtraitRepertoire(NomCompletDestination)
      zzzCreeRepertoire(NomCompletRepertoireF)
      zzzEffaceFichier(NomCompletDestination)
      zzzRenommeFichier(NomCompletOrigine, NomCompletDestination)
    End If
  End Sub

  Private Sub zzzRenommeFichier(ByRef NomCompletOrigine As String, ByRef NomCompletDestination As String)
    Dim LibelleErreur As String = ""

    On Error GoTo Erreur

    ' A missing origin goes to Suite and is reported with the presence test's message.
    If TestPresenceFichier(NomCompletOrigine, LibelleErreur, Nothing) Then
      Call fso.MoveFile(NomCompletOrigine, NomCompletDestination)
    Else
      GoTo Suite
    End If
    Exit Sub
Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur
Suite:
    LibelleErreur = "zzzRenommeFichier: " & NomCompletOrigine & " , " & NomCompletDestination & CrLf & AjouteCrLf(LibelleErreur)
    Call MssgErreur(LibelleErreur, True, True, True)
  End Sub

  ''' <summary>
  ''' True when the file appears locked by another process.
  ''' </summary>
  Public Function TestVerrouFichier(ByRef NomCompletFichier As String) As Boolean
    Return zzzTestVerrouFichier(NomCompletFichier)
  End Function


  Private Function zzzTestVerrouFichier(ByRef NomCompletFichier As String, Optional ByRef LibelleRetour As String = "",
                                        Optional ByRef TailleFichier As Object = Nothing) As Boolean
    Dim LibelleErreur As String = ""

    On Error GoTo Erreur

    zzzTestVerrouFichier = False
    LibelleRetour = ""
    ' A missing file is reported and counts as not locked.
    If Not TestPresenceFichier(NomCompletFichier, LibelleErreur, Nothing) Then GoTo Suite

    ' Test de locked deplacement de fichier
    On Error Resume Next
    ' First probe: a move that fails with runtime error 70 (permission denied) counts as locked.
    Call fso.MoveFile(NomCompletFichier, NomCompletFichier & " ")
    zzzTestVerrouFichier = (Err.Number = 70)
    If zzzTestVerrouFichier Then Exit Function

    ' Test de lock ouverture de fichier
    Dim FichierF As Object = fso.OpenTextFile(NomCompletFichier, Scripting.IOMode.ForAppending, False, Scripting.Tristate.TristateFalse)
    ' Second probe: opening for append without creating either fails with error 70 or yields no
    ' object, and both count as locked; a stream that did open is closed at once.
    zzzTestVerrouFichier = Err.Number = 70 Or FichierF Is Nothing
    If FichierF IsNot Nothing Then FichierF.close()

    Exit Function

Erreur:
    LibelleErreur = CStr(Err.Number) & " - " & Err.Description
    LibelleErreur = "Erreur n° " & LibelleErreur

Suite:
    LibelleErreur = "zzzTestVerrouFichier   " & NomCompletFichier &
                    CrLf & AjouteCrLf(LibelleErreur)
    MssgErreur(LibelleErreur, True, True, True)
  End Function

  ''' <summary>
  ''' Returns True for an existing file; otherwise it reports through MssgErreur and returns the
  ''' default False. TailleFichier is passed on to TestPresenceFichier.
  ''' </summary>
  Private Function zzzTestPresenceFichierObligatoire(ByRef NomCompletFichier As String, Optional ByRef TailleFichier As Object = Nothing) As Boolean
    Dim libelle As String = ""

    If TestPresenceFichier(NomCompletFichier, libelle, TailleFichier) Then Return True

    libelle = "zzzTestPresenceFichier   " & NomCompletFichier & CrLf &
              AjouteCrLf(libelle)
    MssgErreur(libelle, True, True, True)
  End Function

  Public Function TailleFichier(ByRef NomCompletFichier As String) As Decimal
    ' TailleF starts at 0 and receives the size through TestPresenceFichier's third argument.
    Dim TailleF As Decimal
    TestPresenceFichier(NomCompletFichier, "", TailleF)
    Return TailleF
  End Function

  '*******************************************************************************
  Public Function TailleLibreDisque(ByRef NomCompletRepertoireouFichierAvecStar As String) As Decimal
    Dim LibelleErreur As String = ""
    Dim NomDisqueF As String
    Dim TailleF As Decimal = 0

    ' The drive root comes from ExtraitDisque, for example "C:\" for "C:\Data\*.txt"; only the
    ' free-space argument is passed, so the capacity is not read, and 0 comes back for a missing
    ' drive.
    NomDisqueF = ExtraitDisque(NomCompletRepertoireouFichierAvecStar)
    zzzTestPresenceDisque(NomDisqueF, LibelleErreur, Nothing, TailleF)
    Return TailleF
  End Function

  Public Function TailleRepertoire(ByRef NomCompletRepertoire As String) As Decimal
    ' Passing a Decimal makes zzzTestPresenceRepertoire compute the size; the result is 0 for a
    ' missing folder.
    Dim TailleF As Decimal
    zzzTestPresenceRepertoire(NomCompletRepertoire, "", TailleF)
    Return TailleF
  End Function

  '*******************************************************************************
  Public Function ExtraitExtension(ByRef nomFichier As String) As String
    ' Returns the text after the last dot of the whole string: "archive.tar.gz" gives "gz" and a
    ' name without a dot gives "". A dot in a folder name counts too, so "C:\v1.2\lisez" gives
    ' "2\lisez".
    Dim PositionF As Short
    Dim PositionPrecedenteF As Short

    ExtraitExtension = ""
    PositionPrecedenteF = 0

    While True
      PositionF = InStr(PositionPrecedenteF + 1, nomFichier, ".", CompareMethod.Text)
      If PositionF = 0 Then Exit While
      PositionPrecedenteF = PositionF
      ExtraitExtension = Mid(nomFichier, PositionPrecedenteF + 1)
    End While
  End Function

  '*******************************************************************************
  Function MajRepertoire(ByRef NomRepertoire As String, ByRef Si As String) As String
    ' Replaces the first "¤" in a folder name with Si and keeps one trailing "\": "C:\Data\¤\Logs"
    ' with Si "2024" becomes "C:\Data\2024\Logs\". When "¤" is the last character before that
    ' slash, the slash is not added back, so "C:\¤" with "X" gives "C:\X". Without a marker, the
    ' name is returned with a trailing "\".
    Dim PositionF As Short
    Dim NomRepertoireF As String

    MajRepertoire = ""
    NomRepertoireF = AjouteSlashRepertoire(NomRepertoire)
    PositionF = InStr(NomRepertoireF, "¤", CompareMethod.Text)
    If PositionF > 0 Then
      If PositionF > 1 Then MajRepertoire = Left(NomRepertoireF, PositionF - 1)
      MajRepertoire = MajRepertoire & Si
      If PositionF < Len(NomRepertoireF) - 1 Then MajRepertoire = MajRepertoire & Mid(NomRepertoireF, PositionF + 1)
    Else
      MajRepertoire = NomRepertoireF
    End If
  End Function

End Module
