' Moves files between disk and System.IO.Compression ZipArchive objects. It adds files or wildcard
' matches, extracts or deletes one entry, copies every entry of another archive, and lists entry
' paths or dates. Entry names are paths relative to a reference directory, and extraction,
' deletion and listing rebuild full paths by putting that directory in front of the entry name.
' The directory is given a trailing backslash, and the current directory is used instead when only
' a backslash remains. Public wrappers show the wait cursor, call the zzz helpers and restore the
' saved cursor. Option Compare Text makes every string comparison here, including path matching,
' case-insensitive.
Option Compare Text
Imports System.IO.Compression

Module BasZip
    Public Const LevelZip As Int16 = 9
    ''' <summary>
    ''' Expands the path or wildcard pattern into a file list through BasFichier.ListeFichiers,
    ''' recursing into subdirectories when FlgSousRepertoire is set, then adds the list under one
    ''' reference directory.
    ''' </summary>
    Public Sub AjouteFichiersDansZipZip(ByRef NomCompletRepertoireouFichierAvecStar As String, ByRef zip As IO.Compression.ZipArchive, ByRef FlgSousRepertoire As Boolean, ByRef RepertoireReferenceZip As String)
        Dim Pointeur As System.Windows.Forms.Cursor
        Dim ListeFichiers() As String

        Pointeur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        BasFichier.ListeFichiers(NomCompletRepertoireouFichierAvecStar, ListeFichiers, FlgSousRepertoire)
        AjouteListeFichiersDansZipZip(ListeFichiers, zip, RepertoireReferenceZip)
        System.Windows.Forms.Cursor.Current = Pointeur
    End Sub
    Public Sub AjouteFichierDansZipZip(ByRef NomCompletFichier As String, ByRef zip As IO.Compression.ZipArchive, ByRef RepertoireReferenceZip As String)
        Dim Pointeur As System.Windows.Forms.Cursor
        Pointeur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        BasFichier.TestPresenceFichierObligatoire(NomCompletFichier)
        zzzAjouteFichierDansZipZip(NomCompletFichier, zip, RepertoireReferenceZip)

        System.Windows.Forms.Cursor.Current = Pointeur
    End Sub
    ''' <summary>
    ''' Returns True only when a matching entry was extracted and the file is then on disk. On
    ''' failure LibelleErreur gets the path, the reference directory and the helper's detail, and is
    ''' passed to MssgErreur with FlgMessageErreur. It is reset first, so a successful call leaves
    ''' no stale text.
    ''' </summary>
    Public Function ExtraitFichierDansZipZip(ByRef NomCompletFichier As String, ByRef zip As IO.Compression.ZipArchive, ByRef RepertoireReferenceZip As String, Optional ByRef LibelleErreur As String = "", Optional ByRef FlgMessageErreur As Boolean = False) As Boolean
        Dim LibelleErr As String
        Dim Pointeur As System.Windows.Forms.Cursor
        Dim rc As Boolean
        LibelleErr = ""
        Pointeur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        rc = False
        LibelleErreur = ""
        rc = zzzExtraitFichierDansZipZip(NomCompletFichier, zip, RepertoireReferenceZip, LibelleErr)

        If Not rc Then
            LibelleErreur = "ExtraitFichierDansZip: " & NomCompletFichier & " , " & RepertoireReferenceZip & BasChaine.CrLf & Teleservices.BaseUtil.AjouteCrLf(LibelleErr)
            Teleservices.BaseUtil.MssgErreur(LibelleErreur, FlgMessageErreur)
        End If
        System.Windows.Forms.Cursor.Current = Pointeur
        ExtraitFichierDansZipZip = rc
    End Function
    ''' <summary>
    ''' Strips the reference directory from the path to get the entry name. For example, reference
    ''' C:\Data becomes C:\Data\ (8 characters), and Mid from position 9 turns C:\Data\sub\a.txt
    ''' into sub\a.txt. When the reference text is not found, the full path serves as both source
    ''' and entry name.
    ''' </summary>
    Public Sub zzzAjouteFichierDansZipZip(ByRef NomCompletFichier As String, ByRef zip As IO.Compression.ZipArchive, ByRef RepertoireReferenceZip As String)
        Dim RepertoireCourant As String
        Dim Repertoire As String
        Dim NomFichier As String
        Dim zzRepertoireReferenceZip As String

        zzRepertoireReferenceZip = BasFichier.AjouteSlashRepertoire(RepertoireReferenceZip)
        If zzRepertoireReferenceZip = "\" Then zzRepertoireReferenceZip = BasFichier.AjouteSlashRepertoire(CurDir())
        ' Ensures the directory exists so the ChDir below has a target.
        BasFichier.CreeRepertoire(zzRepertoireReferenceZip)

        If InStr(NomCompletFichier, zzRepertoireReferenceZip, CompareMethod.Text) > 0 Then
            NomFichier = Mid(NomCompletFichier, Len(zzRepertoireReferenceZip) + 1)
            RepertoireCourant = CurDir()
            Repertoire = zzRepertoireReferenceZip
            ' CreateEntryFromFile resolves the relative NomFichier against the process current
            ' directory, so directory and drive are switched first and the directory is restored
            ' afterwards.
            ChDir(Repertoire)
            ChDrive(Repertoire)
            zip.CreateEntryFromFile(NomFichier, NomFichier)
            ChDir(RepertoireCourant)
        Else
            zip.CreateEntryFromFile(NomCompletFichier, NomCompletFichier)
        End If
    End Sub
    ''' <summary>
    ''' Skips blank elements. The Int16 counter caps the usable indices at 32767, and a longer array
    ''' overflows it.
    ''' </summary>
    Public Sub AjouteListeFichiersDansZipZip(ByRef ListeFichier() As String, ByRef zip As IO.Compression.ZipArchive, ByRef RepertoireReferenceZip As String)
        Dim i As Int16
        Dim Pointeur As System.Windows.Forms.Cursor
        Pointeur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        For i = 0 To UBound(ListeFichier)
            If ListeFichier(i) <> "" Then
                BasFichier.TestPresenceFichierObligatoire(ListeFichier(i))
                zzzAjouteFichierDansZipZip(ListeFichier(i), zip, RepertoireReferenceZip)
            End If
        Next i
        System.Windows.Forms.Cursor.Current = Pointeur
    End Sub
    ''' <summary>
    ''' Deletes the first entry whose reference-prefixed name matches the path. Exit For matters
    ''' because Delete removes the entry from zip.Entries, so Count and later indices would no
    ''' longer line up.
    ''' </summary>
    Public Sub zzzEffaceFichierDansZipZip(ByRef NomCompletFicher As String, ByRef zip As IO.Compression.ZipArchive, ByRef RepertoireReferenceZip As String)
        Dim i As Integer
        Dim Count As Integer
        Dim zzRepertoireReferenceZip As String
        zzRepertoireReferenceZip = BasFichier.AjouteSlashRepertoire(RepertoireReferenceZip)
        If zzRepertoireReferenceZip = "\" Then zzRepertoireReferenceZip = BasFichier.AjouteSlashRepertoire(CurDir())
        Count = zip.Entries.Count
        For i = 0 To Count - 1
            If zzRepertoireReferenceZip & zip.Entries(i).FullName = NomCompletFicher Then
                zip.Entries(i).Delete()
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Streams each entry of the read-only source into a new entry with the same full name in
    ''' zipTo. zipTo must be open in a mode that allows creating entries.
    ''' </summary>
    Public Sub CopieZip(zipOrigine As String, ByRef zipTo As IO.Compression.ZipArchive)
        Using archive = IO.Compression.ZipFile.Open(zipOrigine, IO.Compression.ZipArchiveMode.Read)
            For Each zipArchiveEntry In archive.Entries
                Dim currentEntry = zipTo.CreateEntry(zipArchiveEntry.FullName)
                Using s1 As IO.Stream = zipArchiveEntry.Open()
                    Using s2 As IO.Stream = currentEntry.Open()
                        s1.CopyTo(s2)
                    End Using
                End Using
            Next
        End Using
    End Sub
    Public Sub zzzListeFichiersDansZipZip(ByRef zip As IO.Compression.ZipArchive, ByRef ListeFichiers() As String, ByRef RepertoireReferenceZip As String)
        Dim i As Int16
        Dim src As String
        Try

            Dim zzRepertoireReferenceZip As String

            zzRepertoireReferenceZip = BasFichier.AjouteSlashRepertoire(RepertoireReferenceZip)
            If zzRepertoireReferenceZip = "\" Then zzRepertoireReferenceZip = BasFichier.AjouteSlashRepertoire(CurDir())
            ReDim ListeFichiers(0)
            ' With zero entries the upper bound is -1, which gives an empty array rather than one
            ' blank element.
            ReDim Preserve ListeFichiers(zip.Entries.Count - 1)

            For i = 0 To zip.Entries.Count - 1
                ListeFichiers(i) = zzRepertoireReferenceZip & zip.Entries(i).FullName
            Next


        Catch ex As Exception
            src = CStr(Err.Number) & " - " & Err.Description
            src = BasChaine.TraductionString("Erreur n° ") & src
            src = "zzzListeFichiersDansZip: " & BasChaine.CrLf & Teleservices.BaseUtil.AjouteCrLf(src)
            Teleservices.BaseUtil.MssgErreur(src, True, True, True)
        End Try

    End Sub

    ''' <summary>
    ''' Dates are in entry order, so indices line up with zzzListeFichiersDansZipZip for the same
    ''' archive. Each LastWriteTime is converted to UTC.
    ''' </summary>
    Public Sub zzzListeDatesDansZipZip(ByRef zip As IO.Compression.ZipArchive, ByRef ListeDates() As Date)
        Dim i As Int16
        Dim src As String
        On Error GoTo Trap
        ReDim ListeDates(0)
        ReDim Preserve ListeDates(zip.Entries.Count - 1)
        For i = 0 To zip.Entries.Count - 1
            ListeDates(i) = zip.Entries(i).LastWriteTime.UtcDateTime
        Next
        GoTo TerminerFin
Trap:
        src = CStr(Err.Number) & " - " & Err.Description
        src = BasChaine.TraductionString("Erreur n° ") & src
        src = "zzzListeDatesDansZip: " & BasChaine.CrLf & Teleservices.BaseUtil.AjouteCrLf(src)
        Teleservices.BaseUtil.MssgErreur(src, True, True, True)
TerminerFin:
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Creates the directory of the first matching entry, erases any existing file, extracts the
    ''' entry and checks that the file is present. No match sets a not-found LibelleErreur. An
    ''' exception goes through Trap, which adds the error number and text, then falls into
    ''' TerminerErreur's report.
    ''' </summary>
    Private Function zzzExtraitFichierDansZipZip(ByRef NomCompletFichier As String, ByRef zip As IO.Compression.ZipArchive, ByRef RepertoireReferenceZip As String, Optional ByRef LibelleErreur As Object = Nothing) As Boolean
        Dim i As Int16
        Dim Count As Integer
        Dim Repertoire As String
        Dim src As String
        Dim zzRepertoireReferenceZip As String

        src = ""
        On Error GoTo Trap
        zzzExtraitFichierDansZipZip = False

        zzRepertoireReferenceZip = BasFichier.AjouteSlashRepertoire(RepertoireReferenceZip)
        If zzRepertoireReferenceZip = "\" Then zzRepertoireReferenceZip = BasFichier.AjouteSlashRepertoire(CurDir())

        Count = zip.Entries.Count
        For i = 0 To Count - 1
            If zzRepertoireReferenceZip & zip.Entries(i).FullName = NomCompletFichier Then
                Repertoire = BasFichier.ExtraitRepertoire(NomCompletFichier)
                BasFichier.CreeRepertoire(Repertoire)
                ' The two-argument ExtractToFile throws if the destination exists, so the old copy
                ' is erased first.
                BasFichier.EffaceFichier(NomCompletFichier)
                zip.Entries(i).ExtractToFile(zzRepertoireReferenceZip & zip.Entries(i).FullName)
                ' Jumping past Trap means the report carries only the path and reference
                ' directory, and LibelleErreur is left unset.
                If Not Teleservices.BaseUtil.TestPresenceFichier(NomCompletFichier) Then GoTo TerminerErreur
                zzzExtraitFichierDansZipZip = True
                Exit For
            End If
        Next
        If Not zzzExtraitFichierDansZipZip Then LibelleErreur = "Le fichier n'existe pas dans l'archive"
        GoTo TerminerFin
Trap:
        src = CStr(Err.Number) & " - " & Err.Description
        src = BasChaine.TraductionString("Erreur n° ") & src
TerminerErreur:
        src = "zzzExtraitFichierDansZip: " & NomCompletFichier & " , " & RepertoireReferenceZip & BasChaine.CrLf & Teleservices.BaseUtil.AjouteCrLf(src)
        Teleservices.BaseUtil.MssgErreur(src, True, True, True)
TerminerFin:
        On Error Resume Next
    End Function


End Module
