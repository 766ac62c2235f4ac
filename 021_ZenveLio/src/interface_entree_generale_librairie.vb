' Module holding the library's public entry points and shared helpers: startup and shutdown of the
' library and its databases, reading and writing the parametres table and ini keys, converting
' amounts and dates between entry, SSV and display formats, and the common processing run after
' card data is loaded. Initialisation stores the publisher and application names in shared
' structures, then delegates to Mmain. Shutdown closes databases and native contexts that other
' parts of the program opened. The helpers keep no state of their own and rely on module-level
' globals such as bdd, situec, situcps and tcecini, so those must be set up before the helpers
' that read them are called. Errors are mostly absorbed locally and reported through Log. Option
' Compare Text makes every string comparison in this module case-insensitive.
Option Compare Text

Imports System.Linq
Imports System.Drawing
Imports System.Windows.Forms
Imports Teleservices

Namespace ZenveLio
Public Module interface_entree_generale_librairie

    ''' <summary>
    ''' Version description returned by getInfosLibrairie; its three fields are filled from
    ''' constants, never from the database or ini files.
    ''' </summary>
    Public Structure infosLibrairie
        Public versionSTR As String
        Public VerCDC As String
        Public sujet_message As String   ' debut du sujet des messages (SV140800/Ax.Ry...)
    End Structure

    ' point d'entree publique dans la librairie Teleservices
    Public Function initialiser_librairie(ByVal interfaceParente As Formsoin_interface, ByVal nomEditeur As String, ByVal nomApplication As String) As Boolean
        ' The names are stored in the shared structures first, so they are already in place when
        ' Mmain.initialiser_librairie runs. The returned Boolean is whatever Mmain reports.
        structures_publiques_generales.nomEditeur = nomEditeur
        structures_publiques_generales.nomApplication = nomApplication
        Return Mmain.initialiser_librairie(interfaceParente)
    End Function

    ''' <summary>
    ''' Closes the program's shared DAO databases. bdd, base_envoi and base_brouillon are closed
    ''' unconditionally, so they must be open when this is called. CCAM_db is closed only when it
    ''' has been assigned.
    ''' </summary>
    Public Sub fermerBasesTransCAM()
        bdd.Close()
        ' Clearing the global lets later code test bdd for Nothing, rather than use a closed
        ' database.
        bdd = Nothing
        base_envoi.Close()
        base_brouillon.Close() ' 12/12/2007 

        If Not CCAM_db Is Nothing Then CCAM_db.Close()
    End Sub

    Public Sub fermerLibrairie()
        ' The current APCV context is destroyed before the native resources are released.
        ApcvService.DetruireContexteAPCVCourant()
        Fisisv32.LibererResourcesAvantFermeture()
    End Sub

    Public Sub initialiser_surface_parent(ByVal parentFormRect As Rectangle)
        ' The rectangle is only stored; other code in Mmain reads parentRect to place its windows
        ' relative to the parent form.
        Mmain.parentRect = parentFormRect
    End Sub

    Public Function getInfosLibrairie() As infosLibrairie
        Dim result As infosLibrairie

        ' The three values are constants. Changing the version means editing these literals.
        result.versionSTR = "1.40.14.10"    ' 364130 (nouvelle feuille de soins) - interface librairie revue
        result.VerCDC = " - CdC 1.40.14"
        result.sujet_message = "SV140800/"

        Return result
    End Function

    ''' <summary>
    ''' Returns the system temporary folder, always ending with a backslash. When GetTempPath
    ''' returns 0 the result is just "\".
    ''' </summary>
    Public Function GetWindowsTempDir() As String
        Dim wTempDir As String
        Dim tmpdir As String
        Dim Pathlen As Integer

        wTempDir = ""
        ' The API writes into a preallocated buffer of 1000 spaces; the value returned is the
        ' length written, and zero means failure.
        tmpdir = Space$(1000)
        Pathlen = GetTempPath(1000, tmpdir)
        If Pathlen Then wTempDir = StringFromBuffer(tmpdir)
        If Right(wTempDir, 1) <> "\" Then wTempDir += "\"
        GetWindowsTempDir = wTempDir
    End Function

    ''' <summary>
    ''' Builds "&lt;application folder&gt;\Log\", creating the Log folder when Dir finds no
    ''' directory of that name. The backslash is checked twice: once before "Log" is appended, and
    ''' once so the result can be concatenated directly with a file name.
    ''' </summary>
    Public Function GetTCLogDir() As String
        GetTCLogDir = My.Application.Info.DirectoryPath
        If Right(GetTCLogDir, 1) <> "\" Then
            GetTCLogDir = GetTCLogDir + "\"
        End If
        GetTCLogDir = GetTCLogDir + "Log"
        If Dir(GetTCLogDir, vbDirectory) = "" Then Call MkDir(GetTCLogDir)
        If Right(GetTCLogDir, 1) <> "\" Then
            GetTCLogDir = GetTCLogDir + "\"
        End If
    End Function

    ''' <summary>
    ''' True only when the v4 Full key exists under HKLM in the 32-bit registry view and its Release
    ''' value is at least 393295.
    ''' </summary>
    Public Function TesterVersionFramework() As Boolean
        ' permet de tester la version du framework installée

        Dim subkey As String = "SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\"

        Using baseKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry32)
        Using ndpKey As Microsoft.Win32.RegistryKey = baseKey.OpenSubKey(subkey)
        ' A missing key or a missing Release value both give False, rather than an exception.
        If ndpKey IsNot Nothing AndAlso ndpKey.GetValue("Release") IsNot Nothing Then
            Dim nrelease As Integer = CType(ndpKey.GetValue("Release"), Integer)
            ' 393295 is the same threshold that CheckFor45PlusVersion labels "4.6", so True means
            ' that release or a later one.
            If nrelease >= 393295 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
        End Using
        End Using

    End Function

    ''' <summary>
    ''' Maps a Release number to a label. The thresholds are tested from highest to lowest, so the
    ''' first match is the newest version covered. For example, 394802 fails the three higher tests
    ''' and returns "4.6.2". Anything below 378389 falls through to the final message.
    ''' </summary>
    Private Function CheckFor45PlusVersion(ByVal releaseKey As Integer) As String
        If (releaseKey >= 528040) Then
            Return "4.8 Or later"
        End If
        If (releaseKey >= 461808) Then
            Return "4.7.2"
        End If
        If (releaseKey >= 461308) Then
            Return "4.7.1"
        End If
        If (releaseKey >= 460798) Then
            Return "4.7"
        End If
        If (releaseKey >= 394802) Then
            Return "4.6.2"
        End If
        If (releaseKey >= 394254) Then
            Return "4.6.1"
        End If
        If (releaseKey >= 393295) Then
            Return "4.6"
        End If
        If (releaseKey >= 379893) Then
            Return "4.5.2"
        End If
        If (releaseKey >= 378675) Then
            Return "4.5.1"
        End If
        If (releaseKey >= 378389) Then
            Return "4.5"
        End If
        ' This code should never execute. A non-null release key should mean
        ' that 4.5 or later is installed.
        Return "No 4.5 Or later version detected"
    End Function


    ' --------------------------------------------------------------------------------------------------
    ' Lecture et ecriture dans la table parametres
    ' --------------------------------------------------------------------------------------------------
    Public Function LireParametre(ByRef db As DAO.Database, ByRef nom As String, Optional ByRef ValeurDefaut As String = "") As String
        '   renvoie un parametre trouve dans la table parametre dans la bdd passee en parametre
        '   renvoie valeurdefaut si le parametre n'est pas trouve
        On Error GoTo L0
        ' Looks up one row of the parametres table by name. If no row matches, ValeurDefaut is
        ' returned. Any error, including a Null valeur field, jumps to L0 and yields an empty
        ' string instead of ValeurDefaut.
        Dim rs As DAO.Recordset
        ' 16/08/2006
        Dim qu$
        ' nom is passed ByRef, so the caller's variable is left trimmed and upper-cased as well.
        ' Lookups by "abc " and "ABC" therefore hit the same row.
        nom = Trim$(UCase(nom))
        ' Single quotes are doubled so the name stays inside the SQL literal. For example, O'K
        ' becomes 'O''K'.
        qu = "select * from parametres where nom = '" & Replace(nom, "'", "''") & "'"
        rs = db.OpenRecordset(qu, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Dim resultat As String
        If rs.EOF Then
            resultat = ValeurDefaut
        Else
            resultat = rs!valeur
        End If
        rs.Close()
        Return resultat
L0:
        ' Resume clears the pending error before the cleanup code at L1 runs under Resume Next.
        Resume L1
L1:
        On Error Resume Next
        If Not rs Is Nothing Then rs.Close()
        Return ""
    End Function

    ''' <summary>
    ''' Upsert into parametres. A new row is added when the name is absent; otherwise the existing
    ''' row's valeur is edited. Returns True on success and False on any error, after closing the
    ''' recordset.
    ''' </summary>
    Public Function EcrireParametre(ByRef db As DAO.Database, ByRef nom As String, ByRef valeur As Object) As Boolean
        '   ecrit le parametre dans la table parametre
        '   cree le parametre s'il n'est pas trouve

        On Error GoTo L0
        Dim recc As DAO.Recordset
        ' The same normalisation as in LireParametre, so a value written here is found by
        ' LireParametre. The caller's nom is modified too.
        nom = Trim$(UCase(nom))
        recc = db.OpenRecordset("select * from parametres where nom = '" & Replace(nom, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If recc.EOF Then
            ' The value is converted with CStr and cut to its first 255 characters before storage.
            recc.AddNew() : recc!nom = nom : recc!valeur = Left$(CStr(valeur), 255) : recc.Update()
        Else
            recc.Edit() : recc!valeur = Left$(CStr(valeur), 255) : recc.Update()
        End If
        recc.Close()
        Return True
L0:
        Resume L1
L1:
        On Error Resume Next
        If Not recc Is Nothing Then recc.Close()
        Return False
    End Function

    '   recopie d'un parametre d'un fichier ini dans un autre
    Public Sub TransfererParametre(ByRef section As String, ByRef nomparam As String, ByRef ini_origine As String, ByRef ini_destination As String)
        Dim nbc As Integer
        Dim valeurdefaut As String
        Dim parametre As String
        Dim mon_param As String

        parametre = Space$(1024)
        ' "#NULL#" is a sentinel default. Reading it back means the key was absent, which an empty
        ' default could not tell apart from a key set to "".
        valeurdefaut = "#NULL#"
        nbc = GetPrivateProfileString(section, nomparam, valeurdefaut, parametre, 1024, ini_origine)
        mon_param = Left$(parametre, nbc)
        If mon_param = "#NULL#" Then
            ' Passing Nothing as the value makes WritePrivateProfileString delete the key.
            nbc = WritePrivateProfileString(section, nomparam, Nothing, ini_destination)
        Else
            nbc = WritePrivateProfileString(section, nomparam, mon_param, ini_destination)
        End If
    End Sub

    ' --------------------------------------------------------------------------------------------------
    ' -  E/S montants (tjs en franc) et va/vert automatique pour saisie
    ' --------------------------------------------------------------------------------------------------
    Public Function MontantPoint2Virgule(ByVal mt As String) As String

        ' With a point, the point is swapped for a comma when the result is numeric under the
        ' current locale; "12.50" becomes "12,50" there. With only a comma, the comma is swapped
        ' for a point only when the string is not numeric as typed but becomes numeric with a
        ' point. Otherwise the text comes back unchanged.
        If InStr(1, mt, ".", vbTextCompare) Then
            If IsNumeric(Replace(mt, ".", ",", , , vbTextCompare)) Then
                MontantPoint2Virgule = Replace(mt, ".", ",", , , vbTextCompare)
            Else
                MontantPoint2Virgule = mt
            End If
        Else
            If InStr(1, mt, ",", vbTextCompare) Then
                If IsNumeric(Replace(mt, ",", ".", , , vbTextCompare)) And IsNumeric(mt) = False Then
                    MontantPoint2Virgule = Replace(mt, ",", ".", , , vbTextCompare)
                Else
                    MontantPoint2Virgule = mt
                End If
            Else
                MontantPoint2Virgule = mt
            End If
        End If
    End Function

    ''' <summary>
    ''' Replaces every comma by a point, character by character, with no numeric check. For example,
    ''' "1,5" becomes "1.5" and "a,b,c" becomes "a.b.c".
    ''' </summary>
    Public Function MontantVirgule2Point(ByVal mt As String) As String
        ' remplacements des "," par des "." pour pouvoir importer
        ' les montants a destination d'outils comme Excel qui lui utilise le "." pour les montants

        Dim i As Int16, j As String

        j = ""
        For i = 1 To Len(mt)
            If Mid(mt, i, 1) = "," Then
                j = j + "."
            Else
                j = j + Mid(mt, i, 1)
            End If
        Next i
        MontantVirgule2Point = j
    End Function

    ''' <summary>
    ''' SSV amounts are integers in hundredths. "1250" gives 12.5. Val stops at the first
    ''' non-numeric character and gives 0 for an empty string.
    ''' </summary>
    Public Function MontantSSV2Double(ByVal mt As String) As Double
        ' 351438 - 13/03/2007 - conversion montant format décimal SSV
        MontantSSV2Double = Val(mt) / 100
    End Function
    '   supprime les quotes
    Public Function enlevequotes(ByVal entree) As String
        ' Removes every double-quote character and keeps everything else, so ab"c" becomes abc.
        ' Single quotes are kept.
        Dim i As Integer
        Dim Result As String
        Dim c As String

        Result = ""
        For i = 1 To Len(entree)
            c = Mid$(CStr(entree), i, 1)
            If c = Chr(34) Then
            Else
                Result += c
            End If
        Next i
        enlevequotes = Result
    End Function

    '   gestion NullDonneVide
    Public Function NullDonneVide(ByVal p As DAO.Field) As String
        ' A DBNull field value becomes ""; any other value is converted to String by the
        ' assignment.
        Dim Result As String
        Result = ""
        If IsDBNull(p.Value) Then
            Result = ""
        Else
            Result = p.Value
        End If
        NullDonneVide = Result
    End Function

    '   gestion NullDonneZero
    Public Function NullDonneZero(ByVal p As DAO.Field) As Object
        Dim Resultat As Object
        ' A missing field and a DBNull value both give 0. Other values are returned as Object,
        ' keeping their original type.
        If p Is Nothing Then Return 0
        If IsDBNull(p.Value) Then
            Resultat = 0
        Else
            Resultat = p.Value
        End If
        Return Resultat
    End Function

    '   preparation des strings a requeter (remplace ' et " par des espaces).
    Public Function PrepareForSQL(ByRef p As String) As String
        '   supprime les quottes dans les indications sur les prestations (probleme requete sql)
        ' 24/10/2006 - 292603
        Dim l, i As Int16, Res As String
        ' p is ByRef, so the caller's string is changed in place. Each ' and " is replaced by a
        ' single space, which keeps the length constant, so l and i stay valid while p is rebuilt.
        ' For example, l'eau becomes "l eau". On error, the string as processed so far is
        ' returned.
        On Error GoTo L0
        l = Len(p)
        For i = 1 To l
            Res = Mid$(p, i, 1)
            Select Case Res
                Case "'"
                    p = Left$(p, i - 1) + " " + Mid$(p, i + 1)
                Case Chr(Asc(""""))
                    p = Left$(p, i - 1) + " " + Mid$(p, i + 1)
            End Select
        Next i
L0:
        Return p
    End Function
    ''' <summary>
    ''' décodage du format des champs de saisie date
    ''' </summary>
    ''' <param name="textedate">numéro de control dans le masque de saisie</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' - format date
    ''' </remarks>
    Public Function trtdatechange(ByVal textedate) As String
        '   traitement des dates
        ' 27  27 366138 SagesFemmes
        '             correction erreur 09/01/2013
        ' 28  27 366200 correction affichage

        Dim zreg As String
        ' zreg starts as the raw text, so input that matches neither pattern below is returned as
        ' typed. textedate is late-bound and must expose Text and ForeColor.
        zreg = CStr(textedate.text)
        If (Len(textedate.text) = 8) And IsNumeric(textedate.text) Then
            If InStr(1, textedate.text, "/") = 0 Then
                ' Eight digits are read as JJMMAAAA and slashes are inserted, but only when the
                ' resulting string is a valid date.
                If IsDate(Mid(textedate.text, 1, 2) & "/" & Mid(textedate.text, 3, 2) & "/" & Mid(textedate.text, 5, 4)) Then
                    zreg = Mid(textedate.text, 1, 2) & "/" & Mid(textedate.text, 3, 2) & "/" & Mid(textedate.text, 5, 4)
                End If
            End If
        End If

        '====
        If (Len(textedate.text) = 6) And IsNumeric(textedate.text) Then
            If InStr(1, textedate.text, "/") = 0 Then
                ' Six digits are read as JJMMAA, unless the first pair is 19 or the last pair is
                ' 20. Those inputs are left alone and are not expanded to a four-digit year.
                If Val(Mid(textedate.text, 1, 2)) <> 19 And Val(Mid(textedate.text, 5, 2)) <> 20 Then
                    If IsDate(Mid(textedate.text, 1, 2) & "/" & Mid(textedate.text, 3, 2) & "/" & Mid(textedate.text, 5, 2)) Then
                        ' A valid six-digit entry is parsed and reformatted as dd/MM/yyyy, so the
                        ' two-digit year is expanded by CDate's own rules.
                        zreg = Format(CDate(Mid(textedate.text, 1, 2) & "/" & Mid(textedate.text, 3, 2) & "/" & Mid(textedate.text, 5, 2)), "dd/MM/yyyy")
                    End If
                End If
            End If
        End If
        '====

        If IsDate(textedate.Text) Then
            ' The colour is judged on the control's current text, not on zreg. Red marks text that
            ' is not a date or that falls outside the range above the lower literal, up to and
            ' including the upper one.
            If (CDate(textedate.Text) > #1/1/2001#) And (CDate(textedate.Text) <= #12/31/3999#) Then
                textedate.ForeColor = Color.Black
            Else
                textedate.ForeColor = Color.Red
            End If
        Else
            textedate.ForeColor = Color.Red
        End If
        trtdatechange = zreg
    End Function

    '   affichage des dates SV (AAAAMMJJHHMM) -> (JJ/MM/AAAA)
    Public Function affichedatesv(ByRef entree As String) As String
        ' Only all-digit strings of length 8 or 12 are accepted; anything else gives "". An
        ' AAAAMMJJ prefix becomes JJ/MM/AAAA, and any HHMM part is dropped.
        Dim Result As String
        Result = ""
        If Len(entree) = 8 Or Len(entree) = 12 Then
            If IsNumeric(entree) Then        ' 0131 AAAAMMJJHHMM
                Result = Mid$(entree, 7, 2) + "/" + Mid$(entree, 5, 2) + "/" + Left$(entree, 4)
            End If
        End If
        affichedatesv = Result
    End Function

    ''' <summary>
    ''' Reorders AAAAMMJJHHMM into "JJ/MM/AAAA HH:MM" without checking length. With only 8
    ''' characters the time pieces are empty, giving a trailing " :".
    ''' </summary>
    Public Function DateSSVToDateDB(ByRef pDateSSV As String) As String
        DateSSVToDateDB = Mid$(pDateSSV, 7, 2) + "/" + Mid$(pDateSSV, 5, 2) + "/" + Mid$(pDateSSV, 1, 4) + " " + Mid$(pDateSSV, 9, 2) + ":" + Mid$(pDateSSV, 11, 2)
    End Function

    '   chargement des donnees complementaires a la BDD
    Public Sub charger_donnees_complementaires()
        ' Six calls to majmutuelle on bdd's mutuelles4 table: each of the three codes is passed
        ' once with "M" and once with "D", paired with 91, 92 and 93 respectively.
        Call majmutuelle(bdd, "mutuelles4", "11111119", "M", "    ", 91, "")
        Call majmutuelle(bdd, "mutuelles4", "22222228", "M", "    ", 92, "")
        Call majmutuelle(bdd, "mutuelles4", "33333337", "M", "    ", 93, "")
        Call majmutuelle(bdd, "mutuelles4", "11111119", "D", "    ", 91, "")
        Call majmutuelle(bdd, "mutuelles4", "22222228", "D", "    ", 92, "")
        Call majmutuelle(bdd, "mutuelles4", "33333337", "D", "    ", 93, "")
    End Sub

    '   location du programme de simulation
    '   nom de la branche dans le fichier : ini
    '   contenu de la variable program de la branche simulateur

    '   variable de retour de la fonction : chemin programme simulation
    Public Sub demarrersimulateur()
        ' Reads the program path from key "program" in section "simulateur" of tcecini, falling
        ' back to the built-in default path, and launches it minimised with focus.
        Dim nbc As Integer, vtamp As String, chemin_pgm As String
        Dim ret As Integer
        Dim valeurDefaut As String

        chemin_pgm = ""
        vtamp = Space$(200)
        valeurDefaut = "s:\projet\projet.v1\simul\TC_Simul.exe"
        nbc = GetPrivateProfileString("simulateur", "program", valeurDefaut, vtamp, 200, tcecini)
        ' If nothing is read, chemin_pgm stays empty and that empty path is passed to Shell.
        If nbc > 0 Then chemin_pgm = Left$(vtamp, nbc)

        ' Wait is False, so the simulator runs alongside the caller. The returned process id is
        ' not used.
        ret = Shell(chemin_pgm, AppWinStyle.MinimizedFocus, False, -1)
    End Sub

    ''' <summary>
    ''' Returns True only when a current card slot is selected (situec &gt; 0) and the key useOct
    ''' equals 1 in the section and ini file that retrieveConnectionIniInfos provides for that
    ''' slot's billing identifier and key. A missing key reads as 0, which gives False.
    ''' </summary>
    Public Function useOct() As Boolean

        If situec > 0 Then
            Dim teleserviceEct As String = ""
            Dim fichier_ini As String = ""
            ' teleserviceEct and fichier_ini start empty and are passed ByRef. The lookup below
            ' uses whatever values this call leaves in them.
            retrieveConnectionIniInfos(teleserviceEct, fichier_ini, situcps(situec).Fields(CPS_IDENT_FACTURATION), situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION))

            Dim res As Integer = 0
            res = GetPrivateProfileint(teleserviceEct, "useOct", 0, fichier_ini)

            If res = 1 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    '   Traitements generaux apres chargement de la feuille de soins
    '   regroupe les traitements generaux qui sont faits selon que l'on lise la ASV deja presente du poste 
    '   ou une carte nigend2 fournie par l'utilisateur.
    Public Sub commonLectureCPS()

        ' - 25/09/2008 - correction table CCAM non chargée en multi-wks - 362075
        ' - 361440 traduction explicite
        ' 14390 - 24/11/2009 - 373340 - pour gérer les différents types de structure de carte CPS
        ' 06/06/2013 - 0151 - carte CPF
        trtccammultiples()

        ' These selection steps run outside any Try, so an exception from them propagates to the
        ' caller and the resource loading below is skipped.
        trtpremierchoixACS()

        ' 09/07/2012 - Règlement arbitraire
        trtPremierChoixTiersPayantAMO()

        ' 01/01/2013 - Activation auto T.P. automatique (Specs CSI41272_V1.1)
        trtActivationAutoTiersPayantAMO()

        trtPremierChoixRegion()

        activationAutoAPCV()

        ' Two nested levels of handling: each inner Try protects one optional resource. The outer
        ' Try catches failures from the CCAM load, which has no inner handler.
        Try
            '   chargement des codes d'exonération ticket modérateur
            ' 325986
            Try
                ' A missing or undefined annex file is ignored silently, with nothing logged.
                mResources.chargerListeCodesAnnexe10RSP()
            Catch ex As Exception
                'blank, file not defined or do not exist
            End Try
            ' --- Chargement LPP ou plafond LPP (si point TARMED autorise)
            Try
                ' types de prestations concernees
                If situcps(situec).Fields(CPS_CODE_SPECIALITE) = "27" Then
                    ' The LPP list is loaded only for speciality code 27 of the current card.
                    ' situec must index a loaded entry of situcps.
                    mResources.chargerListeLpp()
                End If

                ' The table of ceilings is loaded for any of the seven listed speciality codes.
                ' Code 27 does not appear in this list, so one card never triggers both loads.
                If situcps(situec).Fields(CPS_CODE_SPECIALITE) = "18" Or
                    situcps(situec).Fields(CPS_CODE_SPECIALITE) = "19" Or
                    situcps(situec).Fields(CPS_CODE_SPECIALITE) = "44" Or
                    situcps(situec).Fields(CPS_CODE_SPECIALITE) = "45" Or
                    situcps(situec).Fields(CPS_CODE_SPECIALITE) = "53" Or
                    situcps(situec).Fields(CPS_CODE_SPECIALITE) = "54" Or
                    situcps(situec).Fields(CPS_CODE_SPECIALITE) = "69" Then
                    mResources.chargerTableDesPlafonds()
                End If

            Catch ex As Exception
                'blank, file not defined or do not exist
                Dim ligneerr As String
                ' ligneAnalysee is added to the log so the message shows which resource line was
                ' being parsed when the load failed.
                ligneerr = mResources.ligneAnalysee
                Log(ex.Message + " ligneAnalysee =" + ligneerr)
            End Try
            ' 04/08/2011 - 09155 - Chargement de la Table CCAM si elle n'est pas déjà chargée
            mResources.chargerListeCCAM()
        Catch ex As Exception
            ' Reached when the CCAM load fails. The same logging format is used as in the inner
            ' handler.
            Dim ligneerr As String
            ligneerr = mResources.ligneAnalysee
            Log(ex.Message + " ligneAnalysee =" + ligneerr)
        End Try
    End Sub


    '   decoupage du nom de fichier
    Public Sub DecomposerChemin(ByRef filepath As String, ByRef path As String, ByRef FileName As String, ByRef ext As String)
        ' Splits a path into folder (with its trailing backslash), file name without extension,
        ' and extension without the dot. For example, "C:\dir\file.txt" gives "C:\dir\", "file"
        ' and "txt". Any error clears all three outputs.
        Dim Posch As Int16
        Dim Pospt As Int16
        On Error GoTo L0
        ' InStrRev finds the last backslash, so nested folders stay in path.
        Posch = InStrRev(filepath, "\")
        If Posch <> 0 Then
            path = Left$(filepath, Posch)
        Else
            path = ""
        End If
        Pospt = InStrRev(filepath, ".")
        If Pospt <> 0 Then
            ' A dot that lies inside the folder part is not an extension. For "C:\a.b\file", ext
            ' is "" and FileName is "file".
            If Pospt < Posch Then
                Pospt = 0 : ext = ""
            Else
                ext = Right$(filepath, Len(filepath) - Pospt)
            End If
        Else
            ext = ""
        End If
        ' With neither a backslash nor a dot, the whole input is the file name.
        If Posch = 0 And Pospt = 0 Then
            FileName = filepath
        Else
            If Posch = 0 Then
                FileName = Left$(filepath, Pospt - 1)
            Else
                If Pospt = 0 Then
                    FileName = Mid$(filepath, Posch + 1)
                Else
                    FileName = Mid$(filepath, Posch + 1, Pospt - Posch - 1)
                End If
            End If
        End If
        Exit Sub
L0:     path = ""
        FileName = ""
        ext = ""
    End Sub

    ''' <summary>
    ''' Opens vdoc with its associated program, or runs vexe with vdoc as its argument. The working
    ''' folder is c:\ and the show mode is 1. On failure, a message box reports the code.
    ''' </summary>
    Public Sub executefichier(ByRef vexe As String, ByRef vdoc As String, ByRef vhwnd As Int32)
        Dim ErrShell As Object
        Dim hShell As Object
        ' exécution du fichier (programme ou document associé)
        If vexe = "" Then
            ' When no executable is given, the default verb is used on the document itself.
            hShell = ShellExecute(vhwnd, vbNullString, vdoc, vbNullString, "c:\", 1)
        Else
            ' The explicit null terminators are appended to each string passed to the native call.
            hShell = ShellExecute(vhwnd, "Open", vexe & vbNullChar, vdoc & vbNullChar, "c:\" & vbNullChar, 1)
        End If
        ErrShell = False
        ' on traite les erreurs
        If hShell > 31 Then
            ' ShellExecute returns a value above 31 on success, so only codes 0 to 31 reach the
            ' Select.
            Exit Sub
        End If
        ' Only the listed codes produce a message. Any other value of 31 or less returns silently.
        Select Case hShell
            Case 0
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Mémoire saturée.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 2
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Fichier exécutable non trouvé.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 3
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Chemin invalide", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 5
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 6
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 8
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Le fichier exécutable est inconnu.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 10
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Mauvaise version de windows ", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 11
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Le fichier exécutable est invalide.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 12
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 13
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 14
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Le fichier exécutable est inconnu.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 15
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Mauvaise version de windows (Real-mode).", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 16
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Le fichier exécutable est déjà ouvert.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 19
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Le fichier exécutable est compressé.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 20
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "DLL invalide.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 21
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Cette application fonctionne sous MS.Windows 32 bit.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
            Case 31
                MsgBox("Erreur lors du shell de " & vexe & " " & vdoc & " !" & vbCrLf & "Ces deux fichiers ne sont pas associés.", vbCritical, "Attention  Erreur n° " & hShell)
                ErrShell = True
        End Select
    End Sub

    '   attente
    Public Sub Wait(ByRef nsec As Integer)

        ' Pauses for nsec seconds while still pumping window messages, so the UI stays responsive.
        ' nsec = 0 returns immediately, and a negative value makes the loop run exactly once.
        Dim Until_ As Date
        ' The cursor is captured on entry and reapplied on every pass, since DoEvents can let
        ' other code change it.
        Dim vcurs As Cursor = Cursor.Current

        If nsec = 0 Then Exit Sub
        Try
            ' The deadline is computed once from the clock. The loop is a busy wait that compares
            ' Now against it.
            Until_ = DateAdd(DateInterval.Second, nsec, Now)
            Do
                Application.DoEvents()
                Cursor.Current = vcurs
            Loop While Now < Until_
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appends a line made of date, time and the message to TransCAM.log in the application folder.
    ''' When the ini option logfenetre is 1 and logfenoption is set, the line is also shown through
    ''' the library interface.
    ''' </summary>
    Public Sub Log(ByVal msg As String)
        Dim nomfic As String
        On Error GoTo L0
        nomfic = My.Application.Info.DirectoryPath
        If Right$(nomfic, 1) <> "\" Then
            nomfic = nomfic + "\"
        End If
        nomfic = nomfic + "TransCAM.log"
        ' The log is opened and closed on each call, using file number 1.
        FileOpen(1, nomfic, OpenMode.Append)
        PrintLine(1, CStr(Today) & " " & CStr(TimeOfDay) & " : " & msg)
        FileClose(1)
        Dim abited As Integer
        abited = GetPrivateProfileint("options", "logfenetre", 0, tcecini)
        ' Both conditions are needed: the ini switch and the runtime flag.
        If (abited = 1) And (logfenoption = True) Then
            structures_publiques_librairie.interface_librairie.montrerLogTransmission(CStr(Today) & " " & CStr(TimeOfDay) & " : " & msg, logfenoption)
        End If
        Exit Sub
' Any failure, including a locked log file, is ignored, so calling Log never raises.
L0:
    End Sub
    ''' <summary>
    ''' Reports the pending Err both in the log and in a message box. p, if not empty, replaces the
    ''' "ERREUR" prefix.
    ''' </summary>
    Public Sub erreur(ByRef p As String)

        ' The number and text are captured before Log and MsgBox run, so both outputs show the
        ' error as it stood on entry.
        Dim numeroErreur As String = CStr(Err.Number)
        Dim texteErreur As String = ErrorToString()
        If Len(p) > 0 Then
            Log(p + " : " + numeroErreur + " (" + texteErreur + ")")
            MsgBox(p + " : " + numeroErreur + " (" + texteErreur + ")", MsgBoxStyle.Critical, "TransCAM")
        Else
            Log("ERREUR : " + numeroErreur + " (" + texteErreur + ")")
            MsgBox("ERREUR : " + numeroErreur + " (" + texteErreur + ")", MsgBoxStyle.Critical, "TransCAM")
        End If
    End Sub

End Module
End Namespace
