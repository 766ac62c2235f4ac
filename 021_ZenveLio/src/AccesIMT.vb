' Launches an IMT query on a background thread. appel_imt reads insured and beneficiary fields
' from the Vitale card into an appelAdrStructure. AppelerIMT checks that structure, then copies it
' into shared fields of ServiceCommon and IMTservice, together with health-professional card data
' and INI settings, and starts IMTservice.interrogerMedecin. Module fields carry state between
' calls: the running thread, the callback to run when it ends, the form used to marshal that
' callback, and a flag that silences the exit handler while a thread is aborted. Any earlier
' thread is aborted before a new one starts, and statutIMT_exec records the running, error or
' not-launched state.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZenveLio

Public Module accesIMT

    Private Const DELAI_VALIDITE_ASSERTION_PS As Integer = 3600

    Private Const DELAI_VALIDITE_ASSERTION_VITALE As Integer = 1200

    Dim WithEvents imtTimeOutTimer As New Timer


    Private assertionPsValide As Boolean = False

    Private assertionVitaleValide As Boolean = False

    Dim killingProcess As Boolean = False

    ''' <summary>
    ''' Form whose Invoke runs the completion callback on its UI thread. It is set to Nothing in the
    ''' synchronous branch, where the callback runs on the calling thread instead.
    ''' </summary>
    Public synchronizingObject As Form = Nothing

    Private methode As BasicCallbackMethode
    Private imt_thread_exited_on_form_thread_callback As BasicCallbackMethode
    Public imt_thread As Threading.Thread = Nothing

    ''' <summary>
    ''' While Abort is in progress, killingProcess makes imt_thread_exited return early, so an
    ''' aborted query never triggers the completion callback. The 200 ms sleep gives the aborted
    ''' thread time to unwind before the flag is cleared.
    ''' </summary>
    Public Sub killImtProcess()

        If imt_thread IsNot Nothing Then
            killingProcess = True
            imt_thread.Abort()
            Threading.Thread.Sleep(200)
            killingProcess = False
        End If

    End Sub

    Public Function AppelerIMT(ByRef parametresIMT As appelAdrStructure, Optional ByVal retour_imt As BasicCallbackMethode = Nothing, Optional frmSync As Form = Nothing) As Boolean
        IMTservice.initOK = False
        If frmSync IsNot Nothing Then
            parametresIMT.synchronizingObject = frmSync
        End If

        ' With Option Compare Text, a Nothing string also equals "", so a missing NIR counts as
        ' empty. At least one NIR is needed to build a query.
        If parametresIMT.nirAssure = "" And parametresIMT.nir_beneficiaire = "" Then
            Return False
        End If

        ' Pour éviter les appels inutiles.
        If IMTservice.medecinIMT IsNot Nothing Then
            If parametresIMT.nir_beneficiaire = "" Then

                ' A repeated request for the NIR already queried is skipped unless the last run
                ' ended in error. The False return then leads appel_imt to set the status to
                ' NonLancé.
                If parametresIMT.nirAssure = IMTservice.medecinIMT.nirBeneficiaire And statutIMT_exec <> statutIMTType.EnErreur Then
                    Return False
                End If
            Else

            End If
        End If

        ' Each accepted call replaces the previous result object. The beneficiary NIR wins when
        ' present, otherwise the insured NIR is used, and that value is what the duplicate check
        ' above compares against next time.
        IMTservice.medecinIMT = New MTstructure

        If parametresIMT.nir_beneficiaire = "" Then
            IMTservice.medecinIMT.nirBeneficiaire = parametresIMT.nirAssure
        Else
            IMTservice.medecinIMT.nirBeneficiaire = parametresIMT.nir_beneficiaire
        End If


        parametresIMT.synchrone = False
        ' methode is kept at module level because the completion paths run it later, after this
        ' function has returned.
        methode = parametresIMT.callbackSpecifique

        ' Si un tread est existant, il doit être avorté.
        killImtProcess()

        statutIMT_exec = statutIMTType.EnCoursDExecution

        Dim keyValue As String
        Dim ret As Integer
        Dim instanceTransCAM As String
        Dim versionTransCAM As String
        Dim datereference8car As String

        ' GetPrivateProfileString fills a 255-space buffer and returns the number of characters
        ' copied. Zero means the key is absent or empty, so a new GUID is generated and written
        ' back, and later calls reuse the same instance identifier. Left trims the buffer padding.
        keyValue = Space(255)
        ret = GetPrivateProfileString("general", "instanceTranscam", "", keyValue, 255, tcecini)

        If ret = 0 Then
            instanceTransCAM = Guid.NewGuid().ToString()
            WritePrivateProfileString("general", "instanceTranscam", instanceTransCAM, tcecini)

        Else
            instanceTransCAM = Left(keyValue, ret)
        End If


        ' Major and minor are each padded to two digits, so version 3.7 becomes "03.07".
        versionTransCAM = My.Application.Info.Version.Major.ToString("00") & "." & My.Application.Info.Version.Minor.ToString("00")


        ' The zeros are not DateTime format specifiers and are copied literally. The result is
        ' eight date digits followed by "0000", twelve characters in all.
        datereference8car = parametresIMT.dateReference.ToString("yyyyMMdd0000")


        ' An identifier starting with "99" marks a test card. carte_de_test is only ever set to
        ' True here, never cleared.
        If Left(bloc1cps.Fields(CPS_NUMERO_IDENT), 2) = "99" Then
            carte_de_test = True
        End If

        ' When response recovery is enabled in the INI file (value 1), an agreement in progress or
        ' a test card stops the service call from being forced.
        If (GetPrivateProfileint("general", "recuperationResponsesIMT", 0, tcecini) = 1) Then

            If encoursagrement = 1 Or carte_de_test = True Then
                parametresIMT.forcerAppelDuService = False
            End If

        End If


        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\TLSI\") Then

            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\TLSI\")

        End If

        ' These shared fields are all filled before the thread starts, so the worker sees this
        ' call's values. Only IOException is caught here; any other exception reaches the caller.
        Try

            IMTservice.useVitale = parametresIMT.useVitale

            ServiceCommon.compteur = CInt(VB6.Format(CVcompteur, "####0"))

            ServiceCommon.versiontc = versionTransCAM

            IMTservice.directCall = True

            ServiceCommon.numerodinstancelps = instanceTransCAM
            IMTservice.forcerAppelDuService = parametresIMT.forcerAppelDuService
            IMTservice.frmSync = parametresIMT.synchronizingObject


            ServiceCommon.numserie = parametresIMT.numserie_vitale
            ServiceCommon.NIR_Assure = parametresIMT.nirAssure
            ServiceCommon.cle_NIR_Assure = parametresIMT.cle_nir_assure
            ServiceCommon.code_Regime = parametresIMT.regime
            ServiceCommon.code_Caisse = parametresIMT.code_caisse
            ServiceCommon.code_Centre = parametresIMT.code_centre
            ServiceCommon.NIR_Beneficiaire = parametresIMT.nir_beneficiaire
            ServiceCommon.cle_NIR_Beneficiaire = parametresIMT.cle_nir_beneficiaire
            ServiceCommon.date_Certification_NIR = parametresIMT.date_certification
            ServiceCommon.date_Naissance = parametresIMT.dateNaissance
            ServiceCommon.rang = parametresIMT.rang


            IMTservice.datereference = getDateText_DD_MM_YYYY_FromXMLDate(datereference8car)

            ServiceCommon.type_Carte = bloc1cps.Fields(CPS_TYPE_CARTE)
            ServiceCommon.type_Id_National = bloc1cps.Fields(CPS_TYPE_IDENT)
            ServiceCommon.id_National = bloc1cps.Fields(CPS_NUMERO_IDENT)

            If Left(ServiceCommon.id_National, 2) = "99" Then
                carte_de_test = True
            End If

            ServiceCommon.cle_Id_National = bloc1cps.Fields(CPS_CLE_IDENT)
            ServiceCommon.nom_Patronymique = bloc1cps.Fields(CPS_NOM)
            ServiceCommon.prenom_Usuel = bloc1cps.Fields(CPS_PRENOM)
            ' Billing identifier and specialty come from the current situation of the professional
            ' card, indexed by situec.
            ServiceCommon.identifiant_Type = situcps(situec).Fields(CPS_IDENT_FACTURATION)
            ServiceCommon.cle_Identifiant_Type = situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION)
            ServiceCommon.code_specialite = situcps(situec).Fields(CPS_CODE_SPECIALITE)

        Catch ioe As IO.IOException

            Dim message As String

            If ioe.InnerException Is Nothing Then
                message = "exception dans appeler IMT  : " & ioe.Message & " " & ioe.StackTrace
            Else
                message = "exception dans appeler IMT  : " & ioe.Message & " " & ioe.InnerException.Message & " " & ioe.StackTrace
            End If

            interface_entree_generale_librairie.Log(message)

            Return False

        End Try

        ' The ADR call is active by default (1) when the key is missing from the INI file.
        Dim activer_Adr As Integer = GetPrivateProfileint("general", "activer_Adr", 1, tcecini)

        Dim racine As String

        racine = My.Application.Info.DirectoryPath

        Dim fichier As String

        fichier = racine & "\TLSi_AssertionLibrary2.dll"

        ' The thread is started only when the assertion library is present and ADR is active.
        ' Otherwise nothing is launched, yet the function still returns True with the status left
        ' at EnCoursDExecution.
        If Dir(fichier) <> "" And activer_Adr = 1 Then

            ' A response file left from a previous query is removed before the new one starts.
            If Dir(racine & "\TLSI\" & "IMTResponse.xml") <> "" Then
                System.IO.File.Delete(racine & "\TLSI\" & "IMTResponse.xml")
            End If

            imt_thread = New Threading.Thread(AddressOf IMTservice.interrogerMedecin)
            ' As a background thread, it will not keep the process alive at exit.
            imt_thread.IsBackground = True

            If parametresIMT.synchrone Then
                synchronizingObject = Nothing
                ' Start is called without an argument here, so a parameterized thread method
                ' receives Nothing.
                imt_thread.Start()

                Try
                    ' The query gets 15 seconds. If it is still running after that, it is aborted
                    ' and given a further 100 ms to finish before the callback runs on this
                    ' thread.
                    If Not imt_thread.Join(15000) Then
                        killImtProcess()
                        imt_thread.Join(100)
                    End If
                Catch ex As Exception
                    Dim message As String

                    If ex.InnerException Is Nothing Then
                        message = "exception dans appeler IMT : " & ex.Message & " " & ex.StackTrace
                    Else
                        message = "exception dans appeler IMT  : " & ex.Message & " " & ex.InnerException.Message & " " & ex.StackTrace
                    End If

                    interface_entree_generale_librairie.Log(message)
                End Try

                If methode IsNot Nothing Then
                    methode()
                End If
                imt_thread = Nothing

            Else
                ' The professional assertion is checked with the identifier type followed by the
                ' identifier number. The 4000 ms timer is started only when that assertion is
                ' still valid.
                assertionPsValide = ServiceCommon.isAssertionPsValide(bloc1cps.Fields(CPS_TYPE_IDENT) & bloc1cps.Fields(CPS_NUMERO_IDENT))
                synchronizingObject = parametresIMT.synchronizingObject
                ' The caller's callback is passed to the thread method as its start parameter.
                imt_thread.Start(retour_imt)

                If assertionPsValide Then
                    imtTimeOutTimer.Interval = 4000
                    imtTimeOutTimer.Start()
                End If
            End If


        End If

        Return True
    End Function

    ''' <summary>
    ''' Does nothing when no thread is tracked or an abort is in progress. Otherwise it marshals
    ''' completion to the form's thread. If Invoke throws, the failure is recorded as a
    ''' communication error and no callback runs. The thread reference is cleared in every path that
    ''' reaches the end.
    ''' </summary>
    Private Sub imt_thread_exited()

        If imt_thread Is Nothing Then
            Exit Sub
        End If

        If killingProcess Then
            Return
        End If

        If Not synchronizingObject Is Nothing Then
            Try
                ' The delegate is kept in a field rather than created inline for the call.
                imt_thread_exited_on_form_thread_callback = AddressOf imt_thread_exited_on_form_thread
                synchronizingObject.Invoke(imt_thread_exited_on_form_thread_callback)
            Catch ex As Exception
                statutIMT_exec = statutIMTType.EnErreur
                structures_publiques_librairie.erreurIMT = imtErreurType.ErreurDeCommunication
                structures_publiques_librairie.texteErreurIMT = "Erreur lors de la synchronisation du thread : " + ex.Message
            End Try
        End If

        imt_thread = Nothing
    End Sub

    Public Sub imt_thread_exited_on_form_thread()
        ' The callback is skipped after an error, so callers only get notified of runs that did
        ' not fail.
        If Not methode Is Nothing And statutIMT_exec <> statutIMTType.EnErreur Then
            methode()
        End If
    End Sub

    ''' <summary>
    ''' Builds the query parameters from the Vitale card, taking beneficiary fields from entry
    ''' benec. The call is always asynchronous and never forced.
    ''' </summary>
    Public Function appel_imt(ByRef parentForm As form, ByRef retour_imt As BasicCallbackMethode, ByVal benec As Integer, dateReference As Date, ByVal Optional useVitale As Boolean = True, Optional ByVal frmMajSynchronizingObject As form = Nothing) As Boolean
        Dim parametresIMT As New appelAdrStructure

        parametresIMT.nirAssure = structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
        parametresIMT.cle_nir_assure = structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CLE_MATRICULE)
        parametresIMT.dateNaissance = structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)

        parametresIMT.dateReference = dateReference
        parametresIMT.regime = structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CODE_REGIME)
        parametresIMT.code_caisse = structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
        parametresIMT.code_centre = structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
        parametresIMT.rang = structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_RANG_GEMELLAIRE)
        parametresIMT.useVitale = useVitale
        parametresIMT.numserie_vitale = structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_NUMERO_SERIE)

        parametresIMT.nir_beneficiaire = structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_NIR_CERTIFIE)
        ' Nothing becomes "" so that AppelerIMT's empty tests fall back to the insured NIR.
        If parametresIMT.nir_beneficiaire Is Nothing Then
            parametresIMT.nir_beneficiaire = ""
        End If
        parametresIMT.cle_nir_beneficiaire = structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_CLE_NIR_CERTIFIE)

        ' With Vitale, no certification date is sent. Otherwise a numeric all-zero date such as
        ' "00000000" gives 0 and is blanked. A value that IsNumeric accepts but Convert.ToInt64
        ' rejects, such as "1.5", throws and is blanked as well.
        If useVitale Then
            parametresIMT.date_certification = ""
        Else
            parametresIMT.date_certification = structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_DATE_NIR_CERTIFIE)

            If IsNumeric(parametresIMT.date_certification) Then
                Try

                    If Convert.ToInt64(parametresIMT.date_certification) = 0 Then
                        parametresIMT.date_certification = ""
                    End If

                Catch exc As Exception

                    parametresIMT.date_certification = ""

                End Try
            End If

        End If

        parametresIMT.synchronizingObject = parentForm
        parametresIMT.callbackSpecifique = retour_imt
        parametresIMT.synchrone = False
        parametresIMT.forcerAppelDuService = False

        ' retour_imt is passed both as callbackSpecifique and as the thread argument. Because
        ' frmSync is omitted, parentForm remains the synchronizing form.
        If Not AppelerIMT(parametresIMT, retour_imt) Then
            ' A refused call becomes NonLancé unless an error status was already recorded, which
            ' is kept.
            If statutIMT_exec <> statutIMTType.EnErreur Then
                statutIMT_exec = statutIMTType.NonLancé
            End If

            Return False
        End If
        Return True
    End Function

End Module

End Namespace
