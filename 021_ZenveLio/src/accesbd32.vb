' Helpers for the DAO database layer: converting raw card strings and field values to and from
' database values (Null, zero, dates, 0/1 flags), opening a database from a file or through ODBC,
' finding a practitioner at login, and registering or syncing the practitioner and executant rows
' read from a CPS card. The query methods all run through the shared bdd handle, which starts as
' Nothing, and through dbOptions, which only ouvrirBase sets, so a database must be opened and
' assigned to bdd before they run. State passes through globals: sqlstr, snappass, g_WS,
' g_SQL_path, the card blocks bloc1cps/situcps and many practitioner settings. Option Compare Text
' makes plain =, <> and InStr comparisons here case-insensitive, so typps = "R" also matches "r"
' and the card-versus-row checks ignore case.
Option Compare Text
Option Strict Off
Imports Teleservices.structures_publiques_generales
Imports Teleservices
Imports Teleservices.declare32
Imports Teleservices.Vitale_declaration
Imports Teleservices.Structures_publiques_services
Imports Teleservices.UpgradeSupport
Imports Fisi_Lib_User
Imports TLSi_AssertionLibrary2
Imports System.Web.Services
Imports TLSi_AssertionLibrary

Namespace ZenveLio
Public Module accesbd32

    Public basepatient As String
    Public basefactu As String
    Public baseenvoi As String
    Public basemedic As String
    Public basetnb As String
    Public basebrouillon As String

    ''' <summary>
    ''' Every query in this module runs against bdd, so it must already hold an open Database before
    ''' recherche_ps_manuel, createsnap, enregcps or enregcps2 is called.
    ''' </summary>
    Public bdd As DAO.Database = Nothing
    Public base_medic As DAO.Database
    Public base_tnbio As DAO.Database
    Public base_envoi As DAO.Database
    Public base_brouillon As DAO.Database

    Public snap_orgadest As DAO.Recordset
    Public snap_jc As DAO.Recordset
    Public dynaapp As DAO.Recordset

    ''' <summary>
    ''' Rebuilds the string one character at a time with 1-based Mid and keeps every character
    ''' except NUL. For example, "AB" &amp; vbNullChar &amp; "C" gives "ABC". An empty input skips
    ''' the loop and returns "". The ByRef argument is read but never changed.
    ''' </summary>
    Public Function videsichrz(ByRef Champ As String) As String
        Dim idx As Integer
        Dim phrtmp As String = ""
        For idx = 1 To Len(Champ)
            If Mid(Champ, idx, 1) <> vbNullChar Then
                phrtmp = phrtmp & Mid(Champ, idx, 1)
            End If
        Next idx
        Return phrtmp
    End Function

    ''' <summary>
    ''' Takes a string whose first eight characters are year (1-4), month (5-6) and day (7-8) and
    ''' returns "DD/MM/YYYY" as a String. The return type is Object so that it can also carry
    ''' DBNull.
    ''' </summary>
    Public Function DateSSV2Date(ByRef d As String) As Object
        ' A blank string and the exact twelve-zero string both give DBNull. Other all-zero lengths
        ' do not match, so "00000000" falls through and gives "00/00/0000".
        If Len(Trim(d)) = 0 Then
            DateSSV2Date = System.DBNull.Value
        ElseIf Trim(d) = "000000000000" Then
            DateSSV2Date = System.DBNull.Value
        Else
            DateSSV2Date = Mid(d, 7, 2) & "/" & Mid(d, 5, 2) & "/" & Mid(d, 1, 4)
        End If
    End Function

    ''' <summary>
    ''' Turns an empty string into DBNull so the column stores Null instead of "". Nothing also has
    ''' length 0 and gives DBNull. A string of spaces is not trimmed, so it is kept as it is.
    ''' </summary>
    Public Function nullsivide(ByVal champbdd As String) As Object
        If Len(champbdd) = 0 Then nullsivide = DBNull.Value Else nullsivide = champbdd
    End Function

    ''' <summary>
    ''' Reads a DAO field as a Double. Null gives 0 and numeric values pass through. A string that
    ''' is not numeric as it stands is retried with every comma turned into a dot. If it is still
    ''' not numeric, the result is 0. Any other type is left to the runtime's implicit conversion.
    ''' </summary>
    Public Function zerorsinull(champbdd As DAO.Field) As Double
        If IsDBNull(champbdd.Value) Then
            zerorsinull = 0
        ElseIf IsNumeric(champbdd.Value) Then
            zerorsinull = champbdd.Value
        ElseIf TypeOf champbdd.Value Is String Then
            If IsNumeric(Replace(champbdd.Value, ",", ".")) Then
                zerorsinull = Replace(champbdd.Value, ",", ".")
            Else zerorsinull = 0
            End If
        Else zerorsinull = champbdd.Value
        End If
    End Function
    ''' <summary>
    ''' The parameter is untyped. "" gives 0, and because Nothing = "" is True in VB, Nothing also
    ''' gives 0. Anything else is converted to Double implicitly.
    ''' </summary>
    Public Function zerorsivide(ByVal champbdd) As Double
        If champbdd = "" Then zerorsivide = 0 Else zerorsivide = champbdd
    End Function

    ''' <summary>
    ''' Maps a Boolean to 1 or 0 as a Short, for integer-typed flag columns.
    ''' </summary>
    Public Function unsitrueb(ByRef champbdd As Boolean) As Short
        If champbdd = True Then unsitrueb = 1 Else unsitrueb = 0
    End Function
    ''' <summary>
    ''' Same 1/0 mapping for a DAO field. A Null field gives 0 rather than failing in the boolean
    ''' test.
    ''' </summary>
    Public Function unsitrue(ByRef champbdd As DAO.Field) As Short
        If IsDBNull(champbdd.Value) Then
            unsitrue = 0
        ElseIf champbdd.Value Then
            unsitrue = 1
        Else unsitrue = 0
        End If
    End Function

    ''' <summary>
    ''' Opens a database in one of two ways. If the ini file tcecini has general/UseSQL = 1, it
    ''' builds an ODBC connect string from general/connectmdb followed by the file name of base
    ''' without extension, and opens it through a workspace that is created once and cached.
    ''' Otherwise it opens the file directly with the default engine. Any exception shows a critical
    ''' popup and returns Nothing, so callers must check the result before assigning it to bdd.
    ''' </summary>
    Public Function ouvrirBase(ByVal base As String) As DAO.Database
        Dim objterminal As String
        Dim compH1 As Integer
        'travail en mode SQL
        Try
            ' dbOptions is passed to every later OpenRecordset in the module. DAO requires
            ' dbSeeChanges when opening editable recordsets on ODBC tables that have identity
            ' columns.
            dbOptions = DAO.RecordsetOptionEnum.dbSeeChanges
            If GetPrivateProfileint("general", "UseSQL", 0, tcecini) = &H1 Then
                g_SQL = True
                ' GetPrivateProfileString writes into a preallocated buffer, so 2048 spaces are
                ' reserved and compH1 receives the number of characters copied. Left then strips
                ' the padding. A missing key copies the default "", which leaves only the base
                ' name.
                objterminal = New String(" "c, 2048)
                compH1 = Declare32.GetPrivateProfileString("general", "connectmdb", "", objterminal, 2048, tcecini)
                g_SQL_path = Left(objterminal, compH1)

                ' Example: base "C:\data\patients.mdb" appends "patients" to the connectmdb
                ' prefix. g_SQL_path is global and is overwritten on each call, so it holds the
                ' connect string of the last database opened.
                Dim baseActive = System.IO.Path.GetFileNameWithoutExtension(base)
                g_SQL_path += baseActive

                ' The workspace is built only on the first SQL-mode call and reused afterwards.
                ' The engine's IniPath, user and password must be set before CreateWorkspace for
                ' them to apply.
                If g_WS Is Nothing Then
                    ' The current seconds (00-59) are appended to the registry path, so the
                    ' settings key can differ from one run to the next.
                    DAODBEngine_definst.IniPath = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\Microsoft Visual Basic AddIns\Ixranix" & Now.ToString("ss")
                    DAODBEngine_definst.DefaultUser = "admin"
                    DAODBEngine_definst.DefaultPassword = Nothing
                    g_WS = DAODBEngine_definst.CreateWorkspace("MainWS", "admin", Nothing)
                    ' IsolateODBCTrans True makes DAO give separate transactions in this workspace
                    ' their own ODBC connections.
                    g_WS.IsolateODBCTrans = True
                End If
                ' An empty database name together with a connect string as the fourth argument
                ' makes DAO open the ODBC source in shared, read-write mode.
                ouvrirBase = g_WS.OpenDatabase("", False, False, g_SQL_path)
            Else
                ouvrirBase = DAODBEngine_definst.OpenDatabase(base)
            End If
        Catch ex As Exception
            teleservices_librairie.afficherPopUp(ex.Message, popupErreurType.Critique)
            ouvrirBase = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up practitioner rows by name and password, and optionally by billing number. Returns
    ''' -1 when none matches. Otherwise it returns the IdPS of the first row whose situation is not
    ''' flagged as "&lt;noidentfac&gt;desactivee" = 1 in the ini general section. Single quotes in
    ''' the inputs are doubled to keep them inside the SQL literals.
    ''' </summary>
    Public Function recherche_ps_manuel(ByRef mnom As Object, ByRef mpassword As Object,
                                        Optional ByVal idFacture As String = "") As Integer
        Dim objterminal As String

        ' An empty password, which includes Nothing, matches rows whose password is Null or empty.
        ' This is the case created when a user cancels both prompts in enregcps.
        If mpassword = "" Then
            sqlstr = "select * from praticien where nomps='" & Replace(Trim(mnom), "'", "''") & "' and (password is null or password = '')"
        Else
            sqlstr = "select * from praticien where nomps='" & Replace(Trim(mnom), "'", "''") & "' and password='" & Replace(Trim(mpassword), "'", "''") & "'"
        End If

        If idFacture.Length > 0 Then
            ' Only the first eight characters of idFacture are compared with noidentfac.
            sqlstr += " and noidentfac='" & Replace(Left(idFacture, 8), "'", "''") & "'" 'Compléter la selection exclusive de la situation avec le n° facturant
        End If

        ' snappass is a shared global. It is left open when the function returns, positioned on
        ' the row whose IdPS was returned.
        snappass = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' EOF and BOF both True means the snapshot returned no rows.
        If snappass.EOF And snappass.BOF Then
            recherche_ps_manuel = -1
        Else
            ' Each row's IdPS is taken before its situation flag is checked. Example: row A is
            ' flagged 1 and row B is flagged 0, so A is skipped and B's IdPS is returned. After
            ' MoveNext passes the last row, EOF ends the loop.
            Do
                recherche_ps_manuel = snappass.Fields("IdPS").Value
                objterminal = "general"
                If GetPrivateProfileint(objterminal, videsinull(snappass.Fields("noidentfac")) & "desactivee", 0, tcecini) = &H1 Then
                    snappass.MoveNext()
                Else
                    Exit Function
                End If
            Loop Until snappass.EOF Or snappass.BOF
            ' This point is reached only when every matching row is flagged. The function rewinds
            ' to the first row and returns its IdPS anyway, with a warning instead of a refusal.
            snappass.MoveFirst()
            ' message pour desactiver des situations dans le cas des maisons médicales
            ' avec un modèle autre que 2035
            recherche_ps_manuel = snappass.Fields("IdPS").Value
            objterminal = "general"
            'verifier si la situation est désactivée
            If GetPrivateProfileint(objterminal, videsinull(snappass.Fields("noidentfac")) & "desactivee", 0, tcecini) = &H1 Then
                teleservices_librairie.afficherPopUp("Attention cette situation est désactivée" & vbCrLf & "Vous ne devriez pas facturer !!", popupErreurType.Critique)
            End If
        End If
    End Function
    ''' <summary>
    ''' Opens a read-only snapshot of the SQL text or table name in clesnap on bdd and returns it
    ''' through the ByRef snapsnap.
    ''' </summary>
    Public Sub createsnap(ByRef clesnap As String, ByRef snapsnap As DAO.Recordset, ByRef basesnap As DAO.Database)
        snapsnap = bdd.OpenRecordset(clesnap, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
    End Sub
    ''' <summary>
    ''' Syncs the praticien table with the CPS card situation at index situ, matched by card name
    ''' and billing number. With no match, it creates the row, asks for a password and runs the
    ''' new-practitioner options. With a match, it rewrites the row if any card field has changed
    ''' and loads the practitioner's settings into globals. nouveau_praticien reports which path
    ''' ran, and snappass is closed before returning.
    ''' </summary>
    Public Sub enregcps(ByRef situ As Integer, ByRef nouveau_praticien As Boolean)
        Dim seule_situ As Boolean
        sqlstr = "select * from praticien where nomps='" & Trim(Replace(structures_publiques_cps.bloc1cps.Fields(CPS_NOM), "'", "''")) & "' and noidentfac='" & Trim(Replace(structures_publiques_cps.situcps(situ).Fields(CPS_IDENT_FACTURATION), "'", "''")) & "'"
        Vitale_declaration.snappass = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' seule_situ is True when no row matched the name and billing number.
        seule_situ = Vitale_declaration.snappass.EOF And Vitale_declaration.snappass.BOF
        If seule_situ Then
            Dim passassai As String, verifass As String
            nouveau_praticien = True 'creation du praticien
            'Message au centre périnatal
            If GetPrivateProfileint("options", "empechernouvellecps", 0, tcecini) = 1 Or structures_publiques_cps.modecentredesante Then
                teleservices_librairie.afficherPopUp("Cette CPS ou cette situation n'est pas autorisée : " & vbCr & "Transcam va être arreté...", popupErreurType.Fatale)
                Fisisv32.LibererResourcesAvantFermeture()
                Throw New Exception("CPS ou situation non autorisée")
            End If
            passassai = ""
            verifass = "X"
            ' The loop runs at least once because the two values start out different. It repeats
            ' until both entries are identical. Cancelling both prompts returns "" twice, which
            ' exits with an empty password.
            Do While passassai <> verifass
                passassai = InputBox("Entrez votre mot de passe pour les futures utilisations")
                verifass = InputBox("Réentrez votre mot de passe pour confirmation")
            Loop
            'nouveau medecin cree
            DAODBEngine_definst.BeginTrans()
            Vitale_declaration.snappass.AddNew()
            Vitale_declaration.snappass.Fields("Password").Value = passassai
            Vitale_declaration.snappass.Fields("nomps").Value = structures_publiques_cps.bloc1cps.Fields(CPS_NOM)
            Vitale_declaration.snappass.Fields("codecivilite").Value = structures_publiques_cps.bloc1cps.Fields(CPS_CIVILITE)
            Vitale_declaration.snappass.Fields("noidentnat").Value = structures_publiques_cps.bloc1cps.Fields(CPS_NUMERO_IDENT)
            Vitale_declaration.snappass.Fields("typidentnat").Value = structures_publiques_cps.bloc1cps.Fields(CPS_TYPE_IDENT)
            Vitale_declaration.snappass.Fields("prenomps").Value = structures_publiques_cps.bloc1cps.Fields(CPS_PRENOM)
            Vitale_declaration.snappass.Fields("typcarteps").Value = structures_publiques_cps.bloc1cps.Fields(CPS_TYPE_CARTE)
            Vitale_declaration.snappass.Fields("cleidentnat").Value = structures_publiques_cps.bloc1cps.Fields(CPS_CLE_IDENT)
            Vitale_declaration.snappass.Fields("modeexercice").Value = structures_publiques_cps.situcps(situ).Fields(CPS_MODE_EXERCICE)
            Vitale_declaration.snappass.Fields("secteuractivite").Value = structures_publiques_cps.situcps(situ).Fields(CPS_SECTEUR_ACTIVITE)
            'convertir string en byte
            Vitale_declaration.snappass.Fields("numerosituation").Value = Asc(structures_publiques_cps.situcps(situ).Fields(CPS_NUMERO_SITUATION))
            Vitale_declaration.snappass.Fields("statutexercice").Value = structures_publiques_cps.situcps(situ).Fields(CPS_STATUT_EXERCICE)
            Vitale_declaration.snappass.Fields("typidentstruc").Value = structures_publiques_cps.situcps(situ).Fields(CPS_TYPE_IDENT_STRUCTURE)
            Vitale_declaration.snappass.Fields("noidentstruc").Value = structures_publiques_cps.situcps(situ).Fields(CPS_IDENT_STRUCTURE)
            Vitale_declaration.snappass.Fields("cleidentstruc").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CLE_IDENT_STRUCTURE)
            Vitale_declaration.snappass.Fields("raisonsocstruc").Value = structures_publiques_cps.situcps(situ).Fields(CPS_RAISON_SOCIALE_STRUCTURE)
            'definition du type de numero facturant
            Vitale_declaration.snappass.Fields("typidentfacps").Value = 0
            Vitale_declaration.snappass.Fields("noidentfac").Value = structures_publiques_cps.situcps(situ).Fields(CPS_IDENT_FACTURATION)
            Vitale_declaration.snappass.Fields("cleidentfac").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CLE_IDENT_FACTURATION)
            Vitale_declaration.snappass.Fields("noidentremplace").Value = structures_publiques_cps.situcps(situ).Fields(CPS_IDENT_REMPLACE)
            Vitale_declaration.snappass.Fields("cleidentremplace").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CLE_IDENT_REMPLACE)
            Vitale_declaration.snappass.Fields("codconventionnel").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CODE_CONVENTION)
            Vitale_declaration.snappass.Fields("specialite").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CODE_SPECIALITE)
            Vitale_declaration.snappass.Fields("zonetarifaire").Value = structures_publiques_cps.situcps(situ).Fields(CPS_ZONE_TARIFAIRE)
            Vitale_declaration.snappass.Fields("zoneik").Value = structures_publiques_cps.situcps(situ).Fields(CPS_ZONE_IK)
            Vitale_declaration.snappass.Fields("agrement1").Value = structures_publiques_cps.situcps(situ).Fields(CPS_AGREMENT1)
            Vitale_declaration.snappass.Fields("agrement2").Value = structures_publiques_cps.situcps(situ).Fields(CPS_AGREMENT2)
            Vitale_declaration.snappass.Fields("agrement3").Value = structures_publiques_cps.situcps(situ).Fields(CPS_AGREMENT3)
            Vitale_declaration.snappass.Fields("habfse").Value = structures_publiques_cps.situcps(situ).Fields(CPS_HABILITATION_FSE)
            Vitale_declaration.snappass.Fields("hablot").Value = structures_publiques_cps.situcps(situ).Fields(CPS_HABILITATION_LOT)
            Vitale_declaration.snappass.Update()
            DAODBEngine_definst.CommitTrans()
            ' After Update on an added row, DAO leaves the current record where it was before
            ' AddNew. Since this recordset was empty, MoveFirst is needed to land on the new row
            ' and read its generated IdPS.
            Vitale_declaration.snappass.MoveFirst()
            structures_publiques_cps.identtableprat = Vitale_declaration.snappass.Fields("IdPS").Value
            ' For typps "R", depcmu is forced to False before the options are saved, and no
            ' settings are read back. For other types, the options are saved and then the
            ' coordination option and both install dates are loaded.
            If typps = "R" Then
                structures_publiques_librairie.interface_librairie.affiche_options_nouveau_praticien()
                Vitale_declaration.snappass.Edit()
                Vitale_declaration.snappass.Fields("depcmu").Value = False
                Interface_entree_cps.maj_praticien_base(Vitale_declaration.snappass)
                Vitale_declaration.snappass.Update()

            Else
                structures_publiques_librairie.interface_librairie.affiche_options_nouveau_praticien()
                Vitale_declaration.snappass.Edit()
                Interface_entree_cps.maj_praticien_base(Vitale_declaration.snappass)
                Vitale_declaration.snappass.Update()
                optioncoordination = videsinull(Vitale_declaration.snappass.Fields("optioncoordination"))
                ' Both Null and the DAO zero date 30/12/1899 become "", so callers only ever see a
                ' real date or an empty string.
                If IsDBNull(Vitale_declaration.snappass.Fields("datepreminstall").Value) Then
                    datepreminstall = ""
                ElseIf Vitale_declaration.snappass.Fields("datepreminstall").Value = #12/30/1899# Then
                    datepreminstall = ""
                Else datepreminstall = Vitale_declaration.snappass.Fields("datepreminstall").Value
                End If

                If IsDBNull(Vitale_declaration.snappass.Fields("dateinstallsm").Value) Then
                    dateinstallsm = ""
                ElseIf Vitale_declaration.snappass.Fields("dateinstallsm").Value = #12/30/1899# Then
                    dateinstallsm = ""
                Else dateinstallsm = Vitale_declaration.snappass.Fields("dateinstallsm").Value
                End If
            End If
        Else
            Dim lecture_base_seule_situ As Boolean = False
            nouveau_praticien = False
            'est que les informations sont identiques
            If Vitale_declaration.snappass.Fields("noidentnat").Value <> structures_publiques_cps.bloc1cps.Fields(CPS_NUMERO_IDENT) Or
                Vitale_declaration.snappass.Fields("typidentnat").Value <> structures_publiques_cps.bloc1cps.Fields(CPS_TYPE_IDENT) Or
                Vitale_declaration.snappass.Fields("prenomps").Value <> structures_publiques_cps.bloc1cps.Fields(CPS_PRENOM) Or
                Vitale_declaration.snappass.Fields("typcarteps").Value <> structures_publiques_cps.bloc1cps.Fields(CPS_TYPE_CARTE) Or
                Vitale_declaration.snappass.Fields("cleidentnat").Value <> structures_publiques_cps.bloc1cps.Fields(CPS_CLE_IDENT) Or
                videsinull(Vitale_declaration.snappass.Fields("modeexercice")) <> structures_publiques_cps.situcps(situ).Fields(CPS_MODE_EXERCICE) Or
                    Not zerosinull(Vitale_declaration.snappass.Fields("numerosituation")) = Asc(structures_publiques_cps.situcps(situ).Fields(CPS_NUMERO_SITUATION)) Or
                Vitale_declaration.snappass.Fields("cleidentfac").Value <> structures_publiques_cps.situcps(situ).Fields(CPS_CLE_IDENT_FACTURATION) Or
                videsinull(Vitale_declaration.snappass.Fields("noidentremplace")) <> structures_publiques_cps.situcps(situ).Fields(CPS_IDENT_REMPLACE) Or
                videsinull(Vitale_declaration.snappass.Fields("cleidentremplace")) <> structures_publiques_cps.situcps(situ).Fields(CPS_CLE_IDENT_REMPLACE) Or
                videsinull(Vitale_declaration.snappass.Fields("codconventionnel")) <> structures_publiques_cps.situcps(situ).Fields(CPS_CODE_CONVENTION) Or
                Vitale_declaration.snappass.Fields("specialite").Value <> structures_publiques_cps.situcps(situ).Fields(CPS_CODE_SPECIALITE) Or
                Vitale_declaration.snappass.Fields("zonetarifaire").Value <> structures_publiques_cps.situcps(situ).Fields(CPS_ZONE_TARIFAIRE) Or
                Vitale_declaration.snappass.Fields("zoneik").Value <> structures_publiques_cps.situcps(situ).Fields(CPS_ZONE_IK) Or
                videsinull(Vitale_declaration.snappass.Fields("agrement1")) <> structures_publiques_cps.situcps(situ).Fields(CPS_AGREMENT1) Or
                videsinull(Vitale_declaration.snappass.Fields("agrement2")) <> structures_publiques_cps.situcps(situ).Fields(CPS_AGREMENT2) Or
                videsinull(Vitale_declaration.snappass.Fields("agrement3")) <> structures_publiques_cps.situcps(situ).Fields(CPS_AGREMENT3) Or
                videsinull(Vitale_declaration.snappass.Fields("habfse")) <> structures_publiques_cps.situcps(situ).Fields(CPS_HABILITATION_FSE) Or
                videsinull(Vitale_declaration.snappass.Fields("hablot")) <> structures_publiques_cps.situcps(situ).Fields(CPS_HABILITATION_LOT) Then

                lecture_base_seule_situ = True

            End If


            ' Structure and sector fields are checked separately, but a difference has the same
            ' effect: the row is marked for rewrite.
            If videsinull(Vitale_declaration.snappass.Fields("statutexercice")) <> structures_publiques_cps.situcps(situ).Fields(CPS_STATUT_EXERCICE) Or
                videsinull(Vitale_declaration.snappass.Fields("typidentstruc")) <> structures_publiques_cps.situcps(situ).Fields(CPS_TYPE_IDENT_STRUCTURE) Or
                videsinull(Vitale_declaration.snappass.Fields("noidentstruc")) <> structures_publiques_cps.situcps(situ).Fields(CPS_IDENT_STRUCTURE) Or
                videsinull(Vitale_declaration.snappass.Fields("cleidentstruc")) <> structures_publiques_cps.situcps(situ).Fields(CPS_CLE_IDENT_STRUCTURE) Or
                videsinull(Vitale_declaration.snappass.Fields("raisonsocstruc")) <> structures_publiques_cps.situcps(situ).Fields(CPS_RAISON_SOCIALE_STRUCTURE) Or
                videsinull(Vitale_declaration.snappass.Fields("secteuractivite")) <> structures_publiques_cps.situcps(situ).Fields(CPS_SECTEUR_ACTIVITE) Then

                lecture_base_seule_situ = True
            End If
            If lecture_base_seule_situ Then
                Dim iswin2000 As Boolean
                ' True when the platform is Win32NT and the OS version string starts with "5".
                ' Only then is RSS.majspecialrss given the stored and card national identifiers,
                ' before the row is overwritten.
                iswin2000 = (UCase(My.Computer.Info.OSPlatform) = "WIN32NT" And Mid(My.Computer.Info.OSVersion, 1, 1) = "5")
                'savoir si la plateforme est 2000
                If iswin2000 Then
                    'appel du nouvelle fonction qui va trouve la nouvelle valeur a mettre a la place de l'ancienne via MSi_API_DLL
                    RSS.majspecialrss(Vitale_declaration.snappass.Fields("noidentnat"), structures_publiques_cps.bloc1cps.Fields(CPS_NUMERO_IDENT), structures_publiques_cps.bloc1cps.Fields(CPS_TYPE_IDENT))
                End If
                ' In replacement mode the update still happens, but without the notice.
                If Not structures_publiques_cps.moderemplacement Then

                    teleservices_librairie.afficherPopUp("Certaines caractéristiques de votre carte CPS ont changé ou de nouvelles données sont prises en compte. Mise à jour des données", popupErreurType.Critique)
                End If

                ' Copies every compared card field back into the row in one Edit/Update. The keys
                ' nomps and noidentfac stay unchanged.
                Vitale_declaration.snappass.Edit()
                Vitale_declaration.snappass.Fields("noidentnat").Value = structures_publiques_cps.bloc1cps.Fields(CPS_NUMERO_IDENT)
                Vitale_declaration.snappass.Fields("typidentnat").Value = structures_publiques_cps.bloc1cps.Fields(CPS_TYPE_IDENT)
                Vitale_declaration.snappass.Fields("prenomps").Value = structures_publiques_cps.bloc1cps.Fields(CPS_PRENOM)
                Vitale_declaration.snappass.Fields("typcarteps").Value = structures_publiques_cps.bloc1cps.Fields(CPS_TYPE_CARTE)
                Vitale_declaration.snappass.Fields("cleidentnat").Value = structures_publiques_cps.bloc1cps.Fields(CPS_CLE_IDENT)
                Vitale_declaration.snappass.Fields("modeexercice").Value = structures_publiques_cps.situcps(situ).Fields(CPS_MODE_EXERCICE)
                Vitale_declaration.snappass.Fields("numerosituation").Value = Asc(structures_publiques_cps.situcps(situ).Fields(CPS_NUMERO_SITUATION))
                Vitale_declaration.snappass.Fields("secteuractivite").Value = structures_publiques_cps.situcps(situ).Fields(CPS_SECTEUR_ACTIVITE)

                Vitale_declaration.snappass.Fields("cleidentfac").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CLE_IDENT_FACTURATION)
                Vitale_declaration.snappass.Fields("noidentremplace").Value = structures_publiques_cps.situcps(situ).Fields(CPS_IDENT_REMPLACE)
                Vitale_declaration.snappass.Fields("cleidentremplace").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CLE_IDENT_REMPLACE)
                Vitale_declaration.snappass.Fields("codconventionnel").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CODE_CONVENTION)
                Vitale_declaration.snappass.Fields("specialite").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CODE_SPECIALITE)
                Vitale_declaration.snappass.Fields("zonetarifaire").Value = structures_publiques_cps.situcps(situ).Fields(CPS_ZONE_TARIFAIRE)
                Vitale_declaration.snappass.Fields("zoneik").Value = structures_publiques_cps.situcps(situ).Fields(CPS_ZONE_IK)
                Vitale_declaration.snappass.Fields("agrement1").Value = structures_publiques_cps.situcps(situ).Fields(CPS_AGREMENT1)
                Vitale_declaration.snappass.Fields("agrement2").Value = structures_publiques_cps.situcps(situ).Fields(CPS_AGREMENT2)
                Vitale_declaration.snappass.Fields("agrement3").Value = structures_publiques_cps.situcps(situ).Fields(CPS_AGREMENT3)
                Vitale_declaration.snappass.Fields("habfse").Value = structures_publiques_cps.situcps(situ).Fields(CPS_HABILITATION_FSE)
                Vitale_declaration.snappass.Fields("hablot").Value = structures_publiques_cps.situcps(situ).Fields(CPS_HABILITATION_LOT)

                Vitale_declaration.snappass.Fields("numerosituation").Value = Asc(structures_publiques_cps.situcps(situ).Fields(CPS_NUMERO_SITUATION))
                Vitale_declaration.snappass.Fields("statutexercice").Value = structures_publiques_cps.situcps(situ).Fields(CPS_STATUT_EXERCICE)
                Vitale_declaration.snappass.Fields("typidentstruc").Value = structures_publiques_cps.situcps(situ).Fields(CPS_TYPE_IDENT_STRUCTURE)
                Vitale_declaration.snappass.Fields("noidentstruc").Value = structures_publiques_cps.situcps(situ).Fields(CPS_IDENT_STRUCTURE)
                Vitale_declaration.snappass.Fields("cleidentstruc").Value = structures_publiques_cps.situcps(situ).Fields(CPS_CLE_IDENT_STRUCTURE)
                Vitale_declaration.snappass.Fields("raisonsocstruc").Value = structures_publiques_cps.situcps(situ).Fields(CPS_RAISON_SOCIALE_STRUCTURE)
                Vitale_declaration.snappass.Update()
            End If
            'pas en nouveau praticien
            structures_publiques_cps.identtableprat = Vitale_declaration.snappass.Fields("IdPS").Value
            varag2035b = videsinull(Vitale_declaration.snappass.Fields("chelien"))
            varag2035c = videsinull(Vitale_declaration.snappass.Fields("cherecettes"))
            varag2035n = videsinull(Vitale_declaration.snappass.Fields("chenoemie"))
            ag_comptee2035 = videsinull(Vitale_declaration.snappass.Fields("cpterecettese"))
            ag_tiers2035 = videsinull(Vitale_declaration.snappass.Fields("cptetiersamo"))
            ag_mut2035 = videsinull(Vitale_declaration.snappass.Fields("cptetiersmut"))
            ag_prf2035 = videsinull(Vitale_declaration.snappass.Fields("prefixe"))
            ag_optccam2035 = zerosinull(Vitale_declaration.snappass.Fields("agoptccam"))
            Declarat.medecinavecdepassementpourCMU = Vitale_declaration.snappass.Fields("depcmu").Value
            Declarat.medecinreferent = Vitale_declaration.snappass.Fields("referent").Value

            ' For typps "R", a Null in any of the three option columns means the options were
            ' never saved, so the dialog runs again and its values are written back. Otherwise the
            ' stored values are loaded. Other types load none of these three columns on this path.
            If typps = "R" Then
                'le probleme vient du remplacant car il a la base actif
                If IsDBNull(Vitale_declaration.snappass.Fields("optioncoordination").Value) Or
                    IsDBNull(Vitale_declaration.snappass.Fields("datepreminstall").Value) Or
                    IsDBNull(Vitale_declaration.snappass.Fields("dateinstallsm").Value) Then

                    structures_publiques_librairie.interface_librairie.affiche_options_nouveau_praticien()
                    'probleme avec le remplacant
                    Vitale_declaration.snappass.Edit()
                    Interface_entree_cps.maj_praticien_base(Vitale_declaration.snappass)
                    Vitale_declaration.snappass.Update()
                Else
                    optioncoordination = Vitale_declaration.snappass.Fields("optioncoordination").Value
                    ' The zero date 30/12/1899 is treated as no date and becomes "".
                    If Vitale_declaration.snappass.Fields("datepreminstall").Value = #12/30/1899# Then
                        datepreminstall = ""
                    Else
                        datepreminstall = Vitale_declaration.snappass.Fields("datepreminstall").Value
                    End If

                    If Vitale_declaration.snappass.Fields("dateinstallsm").Value = #12/30/1899# Then
                        dateinstallsm = ""
                    Else
                        dateinstallsm = Vitale_declaration.snappass.Fields("dateinstallsm").Value
                    End If
                End If
            Else
            End If
        End If
        ' The shared snappass is closed and cleared on every path that does not throw, so callers
        ' cannot rely on it after this Sub.
        Vitale_declaration.snappass.Close()
        Vitale_declaration.snappass = Nothing
    End Sub
    ''' <summary>
    ''' Makes sure an executants row exists for the billing number in field 8 of the second card's
    ''' situation situ. A missing row is inserted from the card. An existing row is left untouched.
    ''' nomcps2 is set from the second card's field 5 in both cases.
    ''' </summary>
    Public Sub enregcps2(ByVal situ As Integer)
        Dim exec_snap As DAO.Recordset

        nomcps2 = structures_publiques_cps.bloc1cps2.Fields(5)
        sqlstr = "select * from executants where identfac='" & Trim(Replace(structures_publiques_cps.situcps2(situ).Fields(8), "'", "''") & "'")
        exec_snap = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If exec_snap.EOF And exec_snap.BOF Then
            exec_snap.AddNew()
            exec_snap.Fields("nomexecutant").Value = structures_publiques_cps.bloc1cps2.Fields(5)
            ' Val reads the leading digits as a number, which is then zero-padded. "123" gives
            ' "00000123", and "12A" gives "00000012". Specialty and tariff zone are padded the
            ' same way to two digits, so "7" gives "07".
            exec_snap.Fields("identfac").Value = Val(structures_publiques_cps.situcps2(situ).Fields(8)).ToString("00000000")
            exec_snap.Fields("cleidentfac").Value = zerosivide(structures_publiques_cps.situcps2(situ).Fields(9))
            exec_snap.Fields("specialite").Value = Val(structures_publiques_cps.situcps2(situ).Fields(13)).ToString("00")
            exec_snap.Fields("zonetarif").Value = Val(structures_publiques_cps.situcps2(situ).Fields(14)).ToString("00")
            exec_snap.Fields("modeexercice").Value = structures_publiques_cps.situcps2(situ).Fields(1)
            exec_snap.Fields("codeconvention").Value = zerosivide(structures_publiques_cps.situcps2(situ).Fields(12))
            exec_snap.Update()
        End If
        exec_snap.Close()
        exec_snap = Nothing
    End Sub

    ''' <summary>
    ''' Builds a LIKE pattern in which e, c and o, in either case, match their accented forms. For
    ''' example, "Cote" gives "[cç][oôö]t[eéèêë]". Nothing gives "".
    ''' </summary>
    Public Function trtaccentforlike(ByVal entree As String) As String
        If entree Is Nothing Then
            Return ""

        End If

        ' Input that already contains "[" is returned as it is, so a pattern is never expanded
        ' twice and the caller's own character classes are kept.
        If InStr(1, entree, "[", vbTextCompare) <> 0 Then
            Return entree

        End If

        ' String.Replace is case-sensitive even under Option Compare Text, so each letter needs
        ' two calls. The inserted classes contain no letter that a later call replaces, so the
        ' order of the calls does not change the result.
        Dim retour = entree.Replace("e", "[eéèêë]")
        retour = retour.Replace("E", "[eéèêë]")
        retour = retour.Replace("c", "[cç]")
        retour = retour.Replace("C", "[cç]")
        retour = retour.Replace("o", "[oôö]")
        retour = retour.Replace("O", "[oôö]")
        Return retour
    End Function
End Module
End Namespace
