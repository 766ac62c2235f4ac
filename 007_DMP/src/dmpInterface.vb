' Connects the host program to the DMP services. InitialiserDMP must run first: it opens the main
' and DMP databases named in the ini file, makes sure a CCM process runs, loads the practitioner
' card's situations, and picks the NIR identifier and service domain from the debug flag.
' selectionnerPatientDMP then sets the module-wide patient state (patient, nir, patientInvalide,
' connection_secrete). Every patient-level entry point checks that state before opening its
' window. Document sends and status updates go through preparerDocumentDMP. The MsSante history
' table is read and updated by direct SQL, including when receipt folders are processed.
Option Compare Text
Imports System.Runtime.InteropServices
Imports Teleservices
Imports Teleservices.Vitale_declaration
Imports Teleservices.Vitale_function
Imports Teleservices.structures_publiques_generales
Imports Teleservices.Structures_publiques_services
Imports Teleservices.BaseUtil
Imports DMPLibrary
Imports DMPLibrary.ServicesDMP
Imports DMPLibrary.Tools.CDAReader
Imports System.IO

Public Module dmpInterface
    ''' <summary>
    ''' Set True when InitialiserDMP finds a CCM process running or starts one; nothing in this
    ''' module sets it back to False.
    ''' </summary>
    Public ccmLance As Boolean = False
    ''' <summary>
    ''' Set True by selectionnerPatientDMP when the FM patient selection fails, and back to False
    ''' once a selection gets past that step. Each action sub refuses to call the DMP while it is
    ''' True.
    ''' </summary>
    Public patientInvalide As Boolean = False
    ''' <summary>
    ''' Reads UseSQL from the [path] section. A nonzero value switches to ODBC through the connect
    ''' string in connectmdb; otherwise the Access file in dbase is opened. g_SQL and g_WS are set
    ''' here and reused by ouvrirBaseDMP.
    ''' </summary>
    Public Function ouvrirBaseIxraNix() As DAO.Database
        If GetPrivateProfileint("path", "UseSQL", 0, Filenameini) Then
            g_SQL = True
            Dim my_retourstring_ As String = ""
            ' The buffer must be preallocated: GetPrivateProfileString returns the count of
            ' characters copied, and Left keeps only those.
            my_retourstring_ = New String(" "c, 2048)
            Dim x As Integer
            x = GetPrivateProfileString("path", "connectmdb", "", my_retourstring_, 2048, Filenameini)
            g_SQL_path = Left(my_retourstring_, x)
            ' The seconds of the current time (00 to 59) are appended to the registry path, so
            ' runs started in different seconds use different keys.
            UpgradeSupport.getEngine().IniPath = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\Microsoft Visual Basic AddIns\Ixranix" & Now().ToString("ss")
            UpgradeSupport.getEngine().DefaultUser = "admin"
            UpgradeSupport.getEngine().DefaultPassword = Nothing
            g_WS = UpgradeSupport.getEngine().CreateWorkspace("MainWS", "admin", Nothing)


            ' Set on the workspace before any database is opened, so ODBC transactions on
            ' databases opened through g_WS are kept apart.
            g_WS.IsolateODBCTrans = True

            ' With an empty name, the connect string alone selects the ODBC source.
            Return g_WS.OpenDatabase("", False, False, g_SQL_path)
        Else
            g_SQL = False
            ' dbase must already hold the Access path; InitialiserDMP fills it before calling this
            ' function.
            Return UpgradeSupport.getEngine().OpenDatabase(dbase, False, False)

        End If
    End Function

    ''' <summary>
    ''' Takes the path from the argument, or else from [dmp] mdb. When g_SQL is True it opens
    ''' through g_WS, so ouvrirBaseIxraNix must have run before. With no path it only shows a
    ''' message and leaves dbaseDMP as it was.
    ''' </summary>
    Public Sub ouvrirBaseDMP(Optional dbDmpPath As String = "")
        If dbDmpPath.Length = 0 Then
            Dim tempstr As String
            tempstr = Space(255)
            x = GetPrivateProfileString("dmp", "mdb", "", tempstr, 255, Filenameini)
            dbaseDMPPath = Left(tempstr, x)
        Else
            dbaseDMPPath = dbDmpPath
        End If
        Log("dmp cheminIni = " & Filenameini)
        Log("dmp cheminBase = " & dbaseDMPPath)
        If videsinothing(dbaseDMPPath).Length = 0 Then

            MsgBox("chemin Base Dmp non défini, définissez le dans les options")

        Else

            If g_SQL = True Then
                ' In ODBC mode the DMP base shares the workspace, and with it the transaction
                ' isolation, of the main base.
                dbaseDMP = g_WS.OpenDatabase(dbaseDMPPath, False, False)

            Else
                dbaseDMP = UpgradeSupport.getEngine().OpenDatabase(dbaseDMPPath, False, False)
            End If
            dmp.CheckTableINS()

            ' Only when [dmp] lien is nonzero: the version (byte) and objet (text, 100) columns
            ' are checked on the MsSante history table. A missing table only produces a warning.
            If GetPrivateProfileint("dmp", "lien", 0, Filenameini) Then
                If checkExistTable(dbaseDMP, "Historique_MsSante", False) Then
                    CheckChamp(dbaseDMP, "Historique_MsSante", "version", DAO.DataTypeEnum.dbByte, 255)
                    CheckChamp(dbaseDMP, "Historique_MsSante", "objet", DAO.DataTypeEnum.dbText, 100)
                Else
                    MsgBox("table Historique_MsSante inexistante dans " & dbaseDMPPath & vbCrLf & "remplacez votre table par la table de référence")
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Order matters: ini name, main base, DMP base, debug flag, CCM, card situations,
    ''' dmp.Initialize, software instance, then domain choice. The last step reads the lps_nom
    ''' parameter, which needs dmp initialised.
    ''' </summary>
    Public Sub InitialiserDMP(Optional l_fileIni As String = "", Optional debugMode As Boolean = False, Optional my_db As DAO.Database = Nothing, Optional dbDmpPath As String = "")
        appnameiniDMP = "DMP"
        ' The tele-services reach the DMP base (identity statuses, parameters) through this part.
        If teleservices_lib_dmp Is Nothing Then interface_entree_TLSI.initialiser_acces_dmp(New interfaceAccesDmp())

        ' The default name applies only when no ini was set before. Further down, a non-empty
        ' l_fileIni overrides any earlier value. So "" keeps the current file, and "x.ini" always
        ' becomes the current file.
        If Filenameini = "" Then
            If l_fileIni = "" Then
                Filenameini = "fisim32.ini"
            Else
                Filenameini = l_fileIni
            End If
        End If

        indicec = 1
        If Not l_fileIni = "" Then
            Filenameini = l_fileIni
        End If
        Dim tempstr As String
        tempstr = Space(255)
        ' tempstr still holds 255 spaces here; the same buffer is reused further down for
        ' instanceLogiciel.
        x = GetPrivateProfileString("path", "mdb", "", tempstr, 255, Filenameini)
        vartemp = Trim(tempstr)
        ' Trim removes the padding spaces but not the null terminator written after the value, so
        ' the last character is dropped. Example: "C:\x\a.mdb" + Chr(0) + spaces becomes
        ' "C:\x\a.mdb". An absent key leaves Chr(0) alone, which gives "".
        dbase = Left(vartemp, Len(vartemp) - 1)
        ' When a database is passed in, ouvrirBaseIxraNix is not called, so g_SQL and g_WS keep
        ' whatever values they already had.
        If my_db Is Nothing Then
            mydb1 = ouvrirBaseIxraNix()
        Else
            mydb1 = my_db
        End If

        ' The DMP base is opened only once. On later calls the existing dbaseDMP is kept and
        ' dbDmpPath is ignored.
        If dbaseDMP Is Nothing Then ouvrirBaseDMP(dbDmpPath)


        ' Must be set before the domain and OID choice at the end, which reads it back.
        BaseService.debugMode = debugMode

        'ouverture de CCM
        Dim processesCCM As Process() = System.Diagnostics.Process.GetProcessesByName("CCM")
        ' Any running process named CCM counts, and no second one is started.
        If (processesCCM.Length > 0) Then
            ccmLance = True
        Else

            Dim monProcess As New Process()
            ' Two install paths are tried in order. If neither exists, StartInfo.FileName stays at
            ' its empty default, the message is shown and ccmLance is left unchanged.
            Dim ccmPath = "C:\Program Files\santesocial\CPS\CCM.exe"
            If System.IO.File.Exists(ccmPath) Then
                monProcess.StartInfo.FileName = ccmPath
            Else
                ccmPath = "C:\Program Files (x86)\santesocial\CPS\CCM.exe"
                If System.IO.File.Exists(ccmPath) Then
                    monProcess.StartInfo.FileName = ccmPath
                End If
            End If
            If monProcess.StartInfo.FileName.Length > 0 Then
                monProcess.Start()
                ccmLance = True

            Else
                MessageBox.Show("Impossible de lancer CCM")
            End If
        End If
        ' Loads the card situations into cps_values through setCps, unless a non-empty list is
        ' already there.
        initialiserLectureCartes()
        If cps_values Is Nothing Then
            cps_values = New cps
            cps_values.situcps = New List(Of SSVBloc)
        End If

        ' Runs after both databases are open and after the card situations are loaded.
        dmp.Initialize()

        ' The ini value is used only when dmp has no instance yet; it is then also stored as the
        ' INSTANCE_LOGICIEL parameter. Left(tempstr, x) keeps only this read's characters, not
        ' leftovers from the earlier mdb read in the same buffer.
        If dmp.instanceLogiciel.Length = 0 Then
            x = GetPrivateProfileString("dmp", "instanceLogiciel", "", tempstr, 255, Filenameini)
            vartemp = Trim(Left(tempstr, x))
            If vartemp.Length > 0 Then
                dmp.instanceLogiciel = vartemp
                dmp.setValeurParametreDMP("INSTANCE_LOGICIEL", vartemp)
            End If
        End If

        ' Debug mode switches to the test NIR OID and a test domain. The "IXRANIX" software name
        ' gets its own test domain.
        If BaseService.debugMode = True Then
            BaseService.oidNIR = BaseService.oidNIR_Test
            Dim nomLogiciel = dmp.getDMPParameter("lps_nom")
            If nomLogiciel = "IXRANIX" Then
                SoapService.SoapServiceBase.DMP_Domain = SoapService.SoapServiceBase.DMP_Domain_Debug_IxraNix

            Else
                SoapService.SoapServiceBase.DMP_Domain = SoapService.SoapServiceBase.DMP_Domain_Debug
            End If
        Else
            ' Both values are rewritten on every call, so calling InitialiserDMP again with
            ' another debugMode switches modes.
            BaseService.oidNIR = BaseService.oidNIR_Prod
            SoapService.SoapServiceBase.DMP_Domain = SoapService.SoapServiceBase.DMP_Domain_Release
        End If
    End Sub

    ''' <summary>
    ''' Replaces the card situations with those in the late-bound array, keeping only entries whose
    ''' type is above 0. Example: types {0, 3, 5, 0} give a list of two blocks, 3 then 5, at list
    ''' indexes 0 and 1.
    ''' </summary>
    Public Sub setCps(ByVal situcps As Object, ByVal numSituation As Integer)
        If cps_values Is Nothing Then
            cps_values = New cps
            cps_values.situcps = New List(Of SSVBloc)
        End If
        cps_values.situcps.Clear()
        ' situcps is typed Object, so length, type, FieldsCount and fields are resolved at run
        ' time on whatever array the host passes.
        For i = 0 To situcps.length - 1
            If situcps(i).type > 0 Then
                Dim newSsvBloc = New SSVBloc
                newSsvBloc.Type = situcps(i).type
                newSsvBloc.FieldsCount = situcps(i).FieldsCount
                newSsvBloc.Fields = situcps(i).fields


                cps_values.situcps.Add(newSsvBloc)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when a patient with a non-empty nir is selected. The early exit for the
    ''' already-selected patient skips both the selection and the minor check below.
    ''' </summary>
    Function selectionnerPatientDMP(ByVal identPatient As String, Optional ByVal setPatientFm As Boolean = True) As Boolean
        Try
            ' Break-glass mode is cleared on every selection; it is never carried over from the
            ' previous patient.
            dmp.mode_bris_de_glace = False
            If initialiserSituCPS() = False Then
                patient = 0
                Return False
            End If

            ' When encoursagrement is 1 or a test card is in use, the test certificates are
            ' reloaded on every call. Otherwise the production ones are loaded only while still
            ' unset.
            If encoursagrement = 1 Or carte_de_test Then
                SoapService.SoapServiceBase.certificatACElementaire = dmp.getCertificate("AC RACINE IGC-SANTE ELEMENTAIRE", "ACR-EL-TEST")
                SoapService.SoapServiceBase.certificatACElementaireOrganisation = dmp.getCertificate("AC IGC-SANTE ELEMENTAIRE ORGANISATIONS", "ACI-EL-ORG-TEST")
            Else
                If SoapService.SoapServiceBase.certificatACElementaire Is Nothing Then SoapService.SoapServiceBase.certificatACElementaire = dmp.getCertificate("AC RACINE IGC-SANTE ELEMENTAIRE", "ACR-EL")
                If SoapService.SoapServiceBase.certificatACElementaireOrganisation Is Nothing Then SoapService.SoapServiceBase.certificatACElementaireOrganisation = dmp.getCertificate("AC IGC-SANTE ELEMENTAIRE ORGANISATIONS", "ACI-EL-ORG")
            End If
        Catch ex As Exception
            ' Errors from the situation choice or the certificate lookup are only logged;
            ' selection carries on.
            Log("selectionnerPatientDMP : " & identPatient & vbCrLf & "Erreur : " & ex.Message)
        End Try

        If identPatient.Length > 0 Then
            If IsNumeric(identPatient) Then
                ' Compared by numeric value, so "0042" matches patient 42 and returns True at
                ' once.
                If Val(identPatient) = patient Then
                    Return True
                End If
            End If
        End If
        If setPatientFm = True Then
            ' On FM failure the patient is marked invalid and nir and patient are cleared, so
            ' every action sub stops at its first check.
            If dmp.selectionnerPatientDeBaseFM_TC(identPatient) = False Then
                patientInvalide = True
                nir = ""
                patient = 0
                Return False
            End If
        Else
            ' The Teltarex path's result is not checked, and patientInvalide is left as it was.
            dmp.selectionnerPatientDeBaseTeltarex(identPatient)
        End If

        Dim erreur As Boolean = False
        If nir Is Nothing Then
            erreur = True
        ElseIf nir.Length = 0 Then
            erreur = True
        End If

        ' patient takes the new number before the nir test, so a False return for an empty nir
        ' still records it.
        patientInvalide = False
        patient = Val(identPatient)
        If erreur = True Then
            Return False
        End If

        dmp.connection_secrete = False
        If IsDate(date_naissance) = True Then
            ' The age is whole months since birth, floored to years. Example: 215 months gives
            ' Floor(17.9) = 17, which is a minor if age_majorite is 18.
            Dim l_age_mois As Long = DateDiff(DateInterval.Month, CDate(date_naissance), Date.Now)
            Dim l_age_majorite As Long = Math.Floor(l_age_mois / 12)
            If l_age_majorite < dmp.age_majorite And dmp.gestion_mineurs Then
                ' Without DMP messages a minor always goes to secret connection. Otherwise
                ' connectionSecreteParDefaut (default 1) decides: 1 means secret without asking,
                ' and any other value asks the user.
                If dmp.afficherMessagesDMP = False Then
                    dmp.connection_secrete = True
                Else
                    Dim tempstr As String
                    tempstr = "DMP"
                    If GetPrivateProfileint(tempstr, "connectionSecreteParDefaut", 1, Filenameini) = 1 Then
                        dmp.connection_secrete = True
                    Else
                        If MessageBox.Show("Patient mineur, voulez vous passer en connection secrète ?", "", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                            dmp.connection_secrete = True
                        End If

                    End If
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Applies the same three patient checks, then asks for an optional individual NIR. Cancel
    ''' returns "", and spaces are removed, e.g. "1 23 45" becomes "12345". The result is
    ''' dmp.verifierPatientCourantFunc's.
    ''' </summary>
    Public Function verifierPatientDMP() As Boolean
        If patientInvalide = True Then
            MessageBox.Show("Impossible d'appeler le DMP : Ce patient n'a pas pu être vérifié!")
            Return False
        End If

        If nir Is Nothing Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Return False
        End If

        If nir = "" Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Return False
        End If
        Dim nirIndividu = InputBox("Nir Individu (facultatif)")
        nirIndividu = nirIndividu.Replace(" ", "")


        If dmp.verifierPatientCourantFunc(nirIndividu) = False Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' After the patient checks, the INS must be retrieved. The status window opens only when
    ''' getInfosPatient returns the code "DMPOk"; any other code shows its label, with the code as
    ''' the caption, and stops.
    ''' </summary>
    Public Sub AfficheAutorisationsDmpPatient()
        If patientInvalide = True Then
            MessageBox.Show("Impossible d'appeler le DMP : Ce patient n'a pas pu être vérifié!")
            Exit Sub
        End If

        If nir Is Nothing Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If

        If nir = "" Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If

        Dim okinsc = dmp.recupererINSC()
        If okinsc = False Then Exit Sub

        ' Stops only when both insc and nir are empty.
        If dmp.insc.Length = 0 And nir.Length = 0 Then
            MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
            Exit Sub
        End If


        Dim creationPatientObj = New CreationPatient
        dmp.fillStandardFields(creationPatientObj)
        Using frm = New frmStatutDMP()
            frm.infosdmp = creationPatientObj.getInfosPatient(True)
            If Not (frm.infosdmp.erreur.CodeErreur = "DMPOk") Then
                MessageBox.Show(frm.infosdmp.erreur.LibelleErreur, frm.infosdmp.erreur.CodeErreur, MessageBoxButtons.OK)
                Exit Sub
            End If

            frm.ShowDialog()
        End Using

    End Sub
    ''' <summary>
    ''' Fills the form's list with the patients that have documents since three months before now,
    ''' passed as a 14-digit yyyyMMddHHmmss string. The window is not shown when the retrieval
    ''' returns False.
    ''' </summary>
    Public Sub afficheListeDerniersPatientsDMP()
        Dim creationPatientObj = New CreationPatient
        dmp.fillStandardFields(creationPatientObj)
        Dim frm = New ListeDerniersPatientsDMP()
        If creationPatientObj.getListePatientDocDeposeDepuisDateDate(True, DateTime.Now.AddMonths(-3).ToString("yyyyMMddHHmmss"), frm.listePatients) = False Then Exit Sub
        frm.ShowDialog()

    End Sub
    ''' <summary>
    ''' Same gate as the other actions: a valid patient, a non-empty nir, and a successful INS
    ''' retrieval before the window opens.
    ''' </summary>
    Public Sub CreerAccesPatientDMP()
        If patientInvalide = True Then
            MessageBox.Show("Impossible d'appeler le DMP : Ce patient n'a pas pu être vérifié!")
            Exit Sub
        End If

        If nir Is Nothing Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If

        If nir = "" Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If
        Dim okinsc = dmp.recupererINSC()
        If okinsc = False Then Exit Sub
        Dim frm = New frmCreerAccesDMP()

        frm.ShowDialog()

    End Sub

    Public Sub MajAutorisationDAccesAuDmp()
        If patientInvalide = True Then
            MessageBox.Show("Impossible d'appeler le DMP : Ce patient n'a pas pu être vérifié!")
            Exit Sub
        End If

        If nir Is Nothing Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If

        If nir = "" Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If

        Dim okinsc = dmp.recupererINSC()
        If okinsc = False Then Exit Sub

        Using frm = New frmMajAutorisation()

            frm.ShowDialog()
        End Using
    End Sub
    ''' <summary>
    ''' Unlike the other actions, the INS result does not stop the call. It is handed to the form as
    ''' okNir, and the form opens either way.
    ''' </summary>
    Public Sub accesDirectWebPs()
        If patientInvalide = True Then
            MessageBox.Show("Impossible d'appeler le DMP : Ce patient n'a pas pu être vérifié!")
            Exit Sub
        End If
        If nir Is Nothing Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If

        If nir = "" Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If

        Dim frm = New AccesDirect()

        frm.okNir = dmp.recupererINSC()

        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Checks the patient and the name first, and retrieves the INS before the nir tests.
    ''' estNouveauPatient is set even when the INS retrieval then stops the send. The send itself
    ''' goes without break-glass.
    ''' </summary>
    Public Sub envoyerDocumentDMP(titreDocument As String, documentPath As String, idTableDocument As String, idDocumentDansTable As String, typeDocument As String)

        If patientInvalide = True Then
            MessageBox.Show("Impossible d'appeler le DMP : Ce patient n'a pas pu être vérifié!")
            Exit Sub
        End If
        If nom.Length = 0 Then
            MessageBox.Show("Impossible d'appeler le DMP : patient invalide ou carte CPS absente!")
            Exit Sub
        End If
        ' The NIR read when the file was opened is refreshed with the INS found since.
        Dim okinsc = dmp.recupererINSC()

        If nir Is Nothing Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If

        If nir = "" Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If
        ' The new-patient flag is recomputed on each send, never kept from an earlier patient.
        If dmp.estNouveauPatientDansDMP() Then
            dmp.estNouveauPatient = True
        Else
            dmp.estNouveauPatient = False
        End If

        If okinsc = False Then Exit Sub
        envoyerDocumentDMP_Interne(titreDocument, documentPath, idTableDocument, idDocumentDansTable, False, "", typeDocument)

    End Sub

    ''' <summary>
    ''' Same gate as the send. The status window opens with no parent form.
    ''' </summary>
    Public Sub majStatutDocumentDmp(documentPath As String, idTableDocument As String, idDocumentDansTable As String)
        If patientInvalide = True Then
            MessageBox.Show("Impossible d'appeler le DMP : Ce patient n'a pas pu être vérifié!")
            Exit Sub
        End If


        If nir Is Nothing Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If

        If nir = "" Then
            MessageBox.Show("Impossible d'appeler le DMP : Numero de sécurité sociale non défini pour ce patient!")
            Exit Sub
        End If
        Dim okinsc = dmp.recupererINSC()
        If okinsc = False Then Exit Sub

        majStatutDocumentDmp_Interne(documentPath, idTableDocument, idDocumentDansTable, False, "", Nothing)
    End Sub
    ''' <summary>
    ''' CInt throws on a non-numeric table id. verifierDocumentBdd leaves its result in dmp.etatDmp,
    ''' which is returned.
    ''' </summary>
    Public Function getEtatDocumentDmp(idTableDocument As String, idDocumentDansTable As String) As etat_dmp
        dmp.verifierDocumentBdd(CInt(idTableDocument), idDocumentDansTable)
        Return dmp.etatDmp
    End Function
    ''' <summary>
    ''' Returns an empty CDAFile when the download gives Nothing. Otherwise the bytes are written to
    ''' temp/testCDA.xml, replacing any earlier file, and are parsed from memory, not from that
    ''' file.
    ''' </summary>
    Public Function getCDAFile(id As String, repositoryId As String) As CDAFile
        Dim retourstring = dmp.getDocumentDmpPatient(id, repositoryId)
        If retourstring Is Nothing Then Return New CDAFile()
        If Not Directory.Exists(My.Application.Info.DirectoryPath + "/temp") Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath + "/temp")
        End If

        Dim pathFileCda = My.Application.Info.DirectoryPath + "/temp/testCDA.xml"

        If File.Exists(pathFileCda) Then File.Delete(pathFileCda)

        Dim retourstring_ = System.Text.Encoding.ASCII.GetString(retourstring)

        Dim fileStream = New FileStream(pathFileCda, FileMode.Create)
        fileStream.Write(retourstring, 0, retourstring.Length)
        fileStream.Close()
        Dim byteStream As MemoryStream = New MemoryStream
        ' After writing, Position is reset to 0 so the reader starts at the first byte.
        byteStream.SetLength(retourstring.Length)
        byteStream.Write(retourstring, 0, retourstring.Length)
        byteStream.Position = 0
        Return Teleservices.CDAReader.getBinaryFileFromCDA(byteStream)


    End Function

    ''' <summary>
    ''' Str on the ids adds a leading space for non-negative numbers, which Trim removes, so "12"
    ''' goes into the unquoted SQL as 12; non-numeric ids throw. With no row, version is 0 and the
    ''' date is Date.MinValue. With several rows, the first one the dynaset returns is used.
    ''' </summary>
    Public Function getInfosDocumentMssante(idTableDocument As String, idDocumentDansTable As String) As infosDocumentMssante
        Dim infos = New infosDocumentMssante
        rsql = "select * from Historique_MsSante where id_table=" & Trim(Str(idTableDocument)) & " AND index_dans_table=" & Trim(Str(idDocumentDansTable))
        mydyna1 = dbaseDMP.OpenRecordset(rsql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If mydyna1.EOF Then
            infos.version = 0
            infos.dateDocument = Date.MinValue
        Else

            infos.version = mydyna1.Fields("version").Value
            infos.dateDocument = mydyna1.Fields("date_envoi").Value

        End If
        mydyna1.Close()
        Return infos
    End Function

    ''' <summary>
    ''' Quotes in the recipient are doubled for the SQL literal. Ordering by Id DESC makes only the
    ''' most recent row for that recipient get envoi_en_erreur. With no match, nothing changes.
    ''' </summary>
    Public Sub erreurDestDernierEnvoi(dest As String)
        rsql = "Select * from Historique_MsSante where destinataire='" & Replace(dest, "'", "''") & "' order by Id DESC"
        mydyna1 = dbaseDMP.OpenRecordset(rsql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If Not (mydyna1.EOF) Then
            mydyna1.Edit()
            mydyna1.Fields("etat").Value = DMPetatDocumentEnum.envoi_en_erreur
            mydyna1.Update()
        End If
        mydyna1.Close()
    End Sub

    ''' <summary>
    ''' Handles one received folder whose name parses exactly as the 18-character yyyyMMddmmssffffff
    ''' pattern, using entete.txt. The folder is deleted only when its content was handled: an
    ''' urgent message, a rejected recipient found, or a receipt matched to a sent row. Otherwise it
    ''' is left in place.
    ''' </summary>
    Public Sub gereAccuseDeReception(fol As String)
        Dim folderName = Path.GetFileName(fol)
        Dim datedossier As DateTime
        If DateTime.TryParseExact(folderName, "yyyyMMddmmssffffff", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, datedossier) Then
            If File.Exists(fol & "/entete.txt") Then
                Dim sr As FileStream = New FileStream(fol & "/entete.txt", FileMode.Open)
                Dim txt = StreamUtil.getStandardStringFromStream(sr)
                sr.Close()

                ' The split is on CR only, so every line after the first keeps the LF of its CRLF
                ' at the start. That is why txts(2) is trimmed before being compared.
                Dim txts = txt.Split(New Char() {vbCr})
                If txts.Length > 2 Then
                    If txts(1).ToUpper.Contains("DGS-URGENT") Then
                        Dim first = txt.IndexOf(vbCrLf)
                        Dim second = txt.IndexOf(vbCrLf, first + 1)
                        Dim third = txt.IndexOf(vbCrLf, second + 1)
                        ' The urgent text starts at the third CRLF, that is, just before the
                        ' fourth line.
                        Dim txtUrgent = txt.Substring(third, txt.Length - third)
                        MessageUrgent._MessageUrgent(txtUrgent)
                        Directory.Delete(fol, True)
                    Else
                        Dim cstr_sent_at As String = "Read-Receipt: "
                        If txts(2).Trim() = "Undelivered Mail Returned to Sender" Then
                            Dim iCh = txts.Length - 1
                            For i = 4 To iCh
                                Dim idx = txts(i).IndexOf(": Recipient address rejected")
                                If idx >= 0 Then
                                    Dim idx2 = txts(i).IndexOf("<")
                                    ' Takes the address between "<" and the ">" just before the
                                    ' rejection text. Example: "<x>: Recipient address rejected"
                                    ' gives idx2 = 0 and idx = 3, so Substring(1, 1) = "x".
                                    Dim dest = txts(i).Substring(idx2 + 1, idx - idx2 - 2)
                                    erreurDestDernierEnvoi(dest)
                                    Directory.Delete(fol, True)
                                    Exit For
                                End If

                            Next

                        ElseIf txts(2).Contains(cstr_sent_at) Then
                            Dim start = txts(2).IndexOf(cstr_sent_at) + cstr_sent_at.Length
                            Dim date1 = txts(2).Substring(start, txts(2).Length - start)
                            Dim start2 = 0
                            For i = 0 To 3
                                start2 += (txts(i).Length + 1)
                            Next
                            Dim txt2 = txt.Substring(start2 + 1)
                            Dim cstrEnvoi = "mail envoyé le "
                            Dim startDateEnvoi = txt2.IndexOf(cstrEnvoi) + cstrEnvoi.Length
                            Dim endDateEnvoi = txt2.IndexOf("GMT", startDateEnvoi)
                            ' The -1 drops the space before "GMT". " à " is then replaced by a
                            ' space so the fr-FR culture can parse the date and time; a parse
                            ' failure leaves the folder untouched.
                            Dim subStr = txt2.Substring(startDateEnvoi, endDateEnvoi - startDateEnvoi - 1)
                            subStr = subStr.Replace(" à ", " ")
                            Dim culture = New System.Globalization.CultureInfo("fr-FR")
                            Dim mailDate As DateTime
                            Try
                                mailDate = Convert.ToDateTime(subStr, culture)
                            Catch ex As Exception
                                Exit Sub
                            End Try

                            Dim cstrDest = "destinataire "
                            Dim startDest = txt2.IndexOf(cstrDest) + cstrDest.Length
                            Dim endDst = txt2.IndexOf(" ", startDest)
                            Dim dest = txt2.Substring(startDest, endDst - startDest)
                            ' The sent row is searched in a 60-second window centred on the mail
                            ' date. Month-first # literals are the form the Access SQL date syntax
                            ' reads.
                            Dim dateDeb = mailDate.AddSeconds(30)
                            mailDate = mailDate.AddSeconds(-30)
                            Dim myTimeDeb = mailDate.ToString("MM/dd/yyyy HH:mm:ss")
                            Dim MytimeFin = dateDeb.ToString("MM/dd/yyyy HH:mm:ss")
                            rsql = "select * from Historique_MsSante where date_envoi > #" & myTimeDeb & "# and date_envoi < #" & MytimeFin & "# and destinataire='" & Replace(dest, "'", "''") & "' order by Id DESC"
                            mydyna1 = dbaseDMP.OpenRecordset(rsql, DAO.RecordsetTypeEnum.dbOpenDynaset)

                            If Not (mydyna1.EOF) Then
                                If Not (Directory.Exists(teleservices_lib_dmp.getBaseDirectory() & "/recus/")) Then
                                    Directory.CreateDirectory(teleservices_lib_dmp.getBaseDirectory() & "/recus/")
                                End If

                                ' The receipt text is saved as UTF-8 under recus/, named after the
                                ' matched row's id, before the row is marked envoi_ok.
                                exporterDataDansFichier(System.Text.Encoding.UTF8.GetBytes(txt2), teleservices_lib_dmp.getBaseDirectory() & "/recus/" & mydyna1.Fields("id").Value & ".txt")
                                mydyna1.Edit()
                                mydyna1.Fields("etat").Value = DMPetatDocumentEnum.envoi_ok
                                mydyna1.Update()
                                Directory.Delete(fol, True)
                            End If
                            mydyna1.Close()

                        End If

                    End If
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' The situations of the practitioner's card for the DMP calls: those the host read
    ''' (structures_publiques_cps.situcps), unless setCps already handed some over.
    ''' </summary>
    Public Sub initialiserLectureCartes()
        If cps_values IsNot Nothing AndAlso cps_values.situcps.Count > 0 Then Exit Sub
        ' situec is passed as the situation number, and the host array is read late-bound.
        setCps(structures_publiques_cps.situcps, structures_publiques_cps.situec)
    End Sub

    ''' <summary>
    ''' The practitioner's situation for the DMP calls (structures_publiques_cps.situec, numbered
    ''' from 1 as the card's situations in structures_publiques_cps.situcps): kept when valid, else
    ''' picked among his card's situations; left as the program set it without a card (the calls
    ''' then go without the CPS). False when none is picked.
    ''' </summary>
    Public Function initialiserSituCPS() As Boolean
        ' An empty situation list means no card, and the function returns True without touching
        ' situec.
        If cps_values Is Nothing OrElse cps_values.situcps.Count = 0 Then Return True
        ' The host array is 1-based, so list item i goes to slot i + 1, bounded by the array's
        ' last index. Example: 3 situations and an array of Length 3 copy only two.
        For i As Integer = 0 To Math.Min(cps_values.situcps.Count, structures_publiques_cps.situcps.Length - 1) - 1
            structures_publiques_cps.situcps(i + 1) = cps_values.situcps(i)
        Next
        ' situec is kept when it lies in 1..Count; otherwise the user picks one. The dialog's
        ' numSituation is 0-based, with -1 meaning no choice, so picking the second situation
        ' gives situec = 2.
        If structures_publiques_cps.situec < 1 OrElse structures_publiques_cps.situec > cps_values.situcps.Count Then
            Dim choix As New choixsitucps2
            choix.situcps = cps_values.situcps
            choix.numSituation = -1
            choix.ShowDialog()
            If choix.numSituation < 0 Then Return False
            structures_publiques_cps.situec = choix.numSituation + 1
        End If
        Return True
    End Function

    ''' <summary>
    ''' Keeps the document's parameters for the DMP calls, reads its state in the DMP base (an
    ''' update when it was sent already), then opens the sending window.
    ''' </summary>
    Public Sub envoyerDocumentDMP_Interne(titreDocument As String, documentPath As String, idTableDocument As String, idDocumentDansTable As String, brisDeGlace As Boolean, raisonBrisDeGlace As String, typeDocument As String)
        ' Must run before the form is built, because it sets the values the form types carry and
        ' reads the document's state in the DMP base.
        preparerDocumentDMP(documentPath, idTableDocument, idDocumentDansTable, brisDeGlace, raisonBrisDeGlace)
        Using frm As New frmNouveauDocumentDmp
            frm.titreDocument = titreDocument
            frm.typeDocument = typeDocument
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Keeps the document's parameters for the DMP calls, reads its state in the DMP base, then
    ''' opens the window that changes its status in the DMP (parentFrm shows the new state).
    ''' </summary>
    Public Sub majStatutDocumentDmp_Interne(documentPath As String, idTableDocument As String, idDocumentDansTable As String, brisDeGlace As Boolean, raisonBrisDeGlace As String, parentFrm As frmDocument)
        preparerDocumentDMP(documentPath, idTableDocument, idDocumentDansTable, brisDeGlace, raisonBrisDeGlace)
        Using frm As New frmMajStatutDocument(parentFrm)
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Stores the document path and ids as DMP parameters, then reads the document's state; CInt
    ''' throws on a non-numeric table id. Break-glass maps to EMERGENCY and anything else to
    ''' UC1_SimpleConsultation. Both form types get the same purpose and reason, whichever of them
    ''' opens next.
    ''' </summary>
    Private Sub preparerDocumentDMP(documentPath As String, idTableDocument As String, idDocumentDansTable As String, brisDeGlace As Boolean, raisonBrisDeGlace As String)
        dmp.setDMPParameter("document", documentPath)
        dmp.setDMPParameter("idTableDocument", idTableDocument)
        dmp.setDMPParameter("idDocumentDansTable", idDocumentDansTable)
        dmp.verifierDocumentBdd(CInt(idTableDocument), idDocumentDansTable)
        Dim raison As VIHF.tPurposeOfUse = If(brisDeGlace, VIHF.tPurposeOfUse.EMERGENCY, VIHF.tPurposeOfUse.UC1_SimpleConsultation)
        frmNouveauDocumentDmp.purposeOfUse = raison
        frmNouveauDocumentDmp.raisonBrisDeGlace = raisonBrisDeGlace
        frmMajStatutDocument.purposeOfUse = raison
        frmMajStatutDocument.raisonBrisDeGlace = raisonBrisDeGlace
    End Sub

End Module
