' Sends a medical-declaration teleservice request (TeledeclarerMT) for the patient whose card data
' sits in ServiceCommon, records each successful declaration in the HistoriqueDMT table of the
' sesam32 database, and offers to print an acknowledgement. AppelerDMT drives the flow: optional
' ApCV renewal, history check through checkTableHisto, dialog, context building, the SOAP call,
' then handle_DMT_response, which reads back the response file the call just wrote. The
' module-level declarationMT is shared state: AppelerDMT resets it, the response handler or the
' CERFA path fills it, and the acknowledgement, printing and callback read it. Option Compare Text
' makes every string comparison here case-insensitive.
Option Compare Text
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Reflection
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Xml
Imports System.Xml.Serialization
Imports Teleservices.ServiceDMT
Imports TLSi_AssertionLibrary
Imports Teleservices.Structures_publiques_services

Public Module DMTiService
    Dim commandlineargs() As String
    Dim messagecompletude As String = ""
    Dim noreq As Long = 0
    Dim messageerreur As String = ""
    Dim messagelog As String = ""
    Public datereference As String
    Public initOK As Boolean = False
    Dim PrintDialogrRecap As New PrintDialog
    ''' <summary>
    ''' WithEvents binds this document's PrintPage event to PrintDocument1_PrintPage, which draws
    ''' the acknowledgement page each time Print is called.
    ''' </summary>
    Dim WithEvents PrintDocRecap As New PrintDocument
    ''' <summary>
    ''' Holds the current declaration for the whole module. It is recreated at each AppelerDMT call
    ''' and then filled either from the service response or by initDeclarationCERFA before it goes
    ''' to the callback.
    ''' </summary>
    Public declarationMT As Structures_publiques_services.DeclarationMT
    ''' <summary>
    ''' Creates HistoriqueDMT on first use, then checks the history for the current patient: True
    ''' lets the declaration go ahead, and False stops it. It stops after a refusal, a CERFA already
    ''' recorded, or any error, which is only logged to FisiDMT.log.
    ''' </summary>
    Function checkTableHisto() As Boolean
        Try
            If (Not BaseUtil.checkExistTable(teleservices_librairie.getSesam32, "HistoriqueDMT", False)) Then
                Dim fldIdDecl As New DAO.Field
                Dim fldNumDeclaration As New DAO.Field
                Dim fldDate As New DAO.Field
                Dim fldNIR As New DAO.Field
                Dim fldDateNaissance As New DAO.Field
                Dim fldNomBeneficiaire As New DAO.Field
                Dim fldPrenomBeneficiaire As New DAO.Field
                Dim fldCodeOrganismeDeclaration As New DAO.Field
                Dim fldTeleDeclaration As New DAO.Field
                Dim idxPrimary As DAO.Index
                ' The table definition must be appended to TableDefs before an index can be added,
                ' so the index is built afterwards on the definition read back from the
                ' collection.
                Dim tdfHisto As DAO.TableDef = teleservices_librairie.getSesam32.CreateTableDef("HistoriqueDMT")
                With tdfHisto

                    fldIdDecl = .CreateField("IdDeclarationInterne", DAO.DataTypeEnum.dbLong)
                    fldIdDecl.Attributes = fldIdDecl.Attributes + 16
                    .Fields.Append(fldIdDecl)

                    fldNumDeclaration = .CreateField("NumDeclaration", DAO.DataTypeEnum.dbText, 30)
                    fldNumDeclaration.AllowZeroLength = False
                    .Fields.Append(fldNumDeclaration)

                    fldDate = .CreateField("Date", DAO.DataTypeEnum.dbDate)
                    .Fields.Append(fldDate)

                    fldNIR = .CreateField("NIR", DAO.DataTypeEnum.dbText, 13)
                    .Fields.Append(fldNIR)

                    fldDateNaissance = .CreateField("DateNaissance", DAO.DataTypeEnum.dbDate)
                    .Fields.Append(fldDateNaissance)

                    fldNomBeneficiaire = .CreateField("NomBeneficiaire", DAO.DataTypeEnum.dbText, 50)
                    .Fields.Append(fldNomBeneficiaire)

                    fldPrenomBeneficiaire = .CreateField("PrenomBeneficiaire", DAO.DataTypeEnum.dbText, 50)
                    .Fields.Append(fldPrenomBeneficiaire)

                    fldCodeOrganismeDeclaration = .CreateField("CodeOrganismeDeclaration", DAO.DataTypeEnum.dbText, 20)
                    .Fields.Append(fldCodeOrganismeDeclaration)

                    fldCodeOrganismeDeclaration = .CreateField("NomOrganismeDeclaration", DAO.DataTypeEnum.dbText, 50)
                    .Fields.Append(fldCodeOrganismeDeclaration)

                    fldCodeOrganismeDeclaration = .CreateField("GrandRegime", DAO.DataTypeEnum.dbText, 9)
                    .Fields.Append(fldCodeOrganismeDeclaration)

                    fldCodeOrganismeDeclaration = .CreateField("Teledeclaration", DAO.DataTypeEnum.dbBoolean)
                    .Fields.Append(fldCodeOrganismeDeclaration)
                End With

                teleservices_librairie.getSesam32.TableDefs.Append(tdfHisto)
                tdfHisto = teleservices_librairie.getSesam32.TableDefs("HistoriqueDMT")
                idxPrimary = tdfHisto.CreateIndex("IdDeclarationInterne")
                idxPrimary.Primary = True
                idxPrimary.Fields = "IdDeclarationInterne"
                tdfHisto.Indexes.Append(idxPrimary)
                Application.DoEvents()
            End If
            ' checkDeclarationFaite returns 1 for an earlier teledeclaration, so the user may
            ' still confirm and send again.
            If checkDeclarationFaite() = 1 Then
                If MsgBox("Vous avez déjà effectué une demande pour ce patient, êtes-vous sûr de vouloir pousuivre ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            ElseIf checkDeclarationFaite() = -1 Then
                teleservices_librairie.afficherPopUp("Vous avez déjà effectué une demande pour ce patient via un CERFA, impossible d'effectuer la télédéclaration.", popupErreurType.erreur)
                Return False
            Else
                Return True
            End If
        Catch
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiDMT.log", "ERR : TABLE HistoriqueDMT Inexistante ou erreur de lecture de la base sesam32", True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks up history rows by NIR and first name and judges only the first row found. It returns
    ''' 1 if that row is a teledeclaration, -1 if it is not, and 0 when nothing matches or the query
    ''' fails.
    ''' </summary>
    Private Function checkDeclarationFaite() As Integer
        Dim nirCheck As Object = ServiceCommon.NIR_Beneficiaire

        ' With no beneficiary NIR, the insured's NIR is used instead. handle_DMT_response applies
        ' the same fallback when it stores a row, so later lookups match.
        If nirCheck = "" Then
            nirCheck = ServiceCommon.NIR_Assure
        End If
        Try
            Dim rt As DAO.Recordset
            Dim requete As Object

            ' A parameterised query keeps the NIR and first name out of the SQL text. Both values
            ' are trimmed before they are bound.
            requete = "PARAMETERS pNIR Text(255), pPrenom Text(255); select * from HistoriqueDMT where NIR=[pNIR] AND PrenomBeneficiaire=[pPrenom]"
            Dim qdCheck As DAO.QueryDef = teleservices_librairie.getSesam32.CreateQueryDef("", requete)
            qdCheck.Parameters("pNIR").Value = Trim(nirCheck)
            qdCheck.Parameters("pPrenom").Value = Trim(prenom_beneficiaire)
            rt = qdCheck.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset, Structures_Publiques_generales.dbOptions)

            Dim resultat As Integer = 0
            ' When both EOF and BOF are false the recordset holds at least one row, and it is
            ' positioned on the first.
            If Not rt.EOF And Not rt.BOF Then
                If rt.Fields("Teledeclaration").Value = True Then
                    resultat = 1
                Else
                    resultat = -1
                End If
            End If
            rt.Close()
            qdCheck.Close()
            Return resultat
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Entry point for one declaration. methode is the callback that receives declarationMT if the
    ''' user turns to a CERFA after a failure. With avecAPCV the ApCV authentication context must
    ''' still be valid, or the user is offered a fresh authentication.
    ''' </summary>
    Sub AppelerDMT(nom_med As String, prenom_med As String, methode As Structures_Publiques_Services.DMTPrintCallBack, avecAPCV As Boolean)
        If avecAPCV Then
            Dim renouvelerToken As Boolean = False
            ' A positive number of seconds from now (UTC) to DateFinValidite means the stored ApCV
            ' context has not yet expired.
            If ApcvService.lastContextAPCV IsNot Nothing AndAlso DateDiff(DateInterval.Second, DateTime.UtcNow, ApcvService.lastContextAPCV.DateFinValidite) > 0 Then
                'Auth APCV toujours présent et valide
            Else
                If (MsgBox("Données de l'ApCV périmées, voulez vous recommencer l'authentification ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                    renouvelerToken = True
                End If
            End If
            ' If the user declines renewal, renouvelerToken stays False and the call goes on with
            ' the expired context.
            If (renouvelerToken) Then
                Dim frmAuth As New FrmAuthentificationAppliCarteVitale()
                frmAuth.ShowDialog()
                If frmAuth.succes Then
                    accesAPCV.appelAUTH_APCV(accesAPCV._tokenVitale, Nothing, Nothing, True, False)
                    ' After a successful authentication the whole call starts over, so the new
                    ' context is checked again. A cancelled form ends the call with nothing sent.
                    AppelerDMT(nom_med, prenom_med, methode, avecAPCV)
                End If
                Exit Sub
            End If
        End If
        Dim appel_teleservice As New Structures_Publiques_Services.appelTeleserviceStructure
        If vitale_presente Then
            ServiceCommon.compteur = Microsoft.VisualBasic.Compatibility.VB6.Support.Format(CVcompteur, "####0")
            appel_teleservice = ServiceCommon.initialiserStructureTeleservice(benec, True)
        End If
        ServiceCommon.initialiserServiceDeStructure(appel_teleservice)
        ' Reset here so that fields from an earlier call never leak into this declaration or into
        ' a CERFA callback.
        declarationMT = New Structures_Publiques_services.DeclarationMT
        If (Not checkTableHisto()) Then
            Exit Sub
        End If
        Try
            If (Not vitale_presente) Then
                gereErreur(methode, "Carte vitale absente, télédéclaration impossible. ", "err")
                Exit Sub
            End If
            interneTeleservice.Log("Debut service DMT")
            ' Makes sure the Reponses_IMT folder exists under the application folder.
            Dim path_reponses As String = My.Application.Info.DirectoryPath() & "\TLSI\Reponses_IMT\"
            If Not Directory.Exists(path_reponses) Then
                Directory.CreateDirectory(path_reponses)
            End If
            Dim datered As Date
            datered = ServiceCommon.getDateText_YYYY_MM_DD_From_DD_MM_YYYY(Date.Now)

            Dim starr As String

            starr = Format(Year(datered), "0000") & Format(Month(datered), "00") & Format(datered.Day, "00")
            Dim client As New ServiceDMT.DMTServiceClient
            Dim header As New SecurityHeaderType
            Dim id_nat_noZeros = ServiceCommon.numserie.ToString().TrimStart("0").PadLeft(12, "0")
            ' The billing identifier is its value followed by its key. When moderemplacement is 1,
            ' the replacement identifier and key are used instead.
            Dim customIdent As String = ServiceCommon.identifiant_Type & ServiceCommon.cle_Identifiant_Type
            If moderemplacement = 1 Then
                customIdent = identremplace & cleidentremplace
            End If
            Dim interfaceDMT As New DMTinterface(nom_med, prenom_med)
            ' Only an OK from the DMT dialog proceeds. Any other result ends the call without a
            ' message.
            If (interfaceDMT.ShowDialog() = DialogResult.OK) Then
                ' The second argument is the inverse of avecAPCV, so the card-based path and the
                ' ApCV path are set up in opposite ways. A failed initialisation is only logged.
                Dim initialisation_ok As Boolean = ServiceCommon.common_service_initialization(client.Endpoint, Not avecAPCV,
                                                                                    customIdent, ServiceCommon.code_specialite, ServiceCommon.type_Id_National & ServiceCommon.id_National, ServiceCommon.numserie.PadLeft(12, "0"),
                                                                                    ServiceCommon.compteur, G_resCPS, G_resVitale,
                                                                                    "", avecAPCV)
                If Not initialisation_ok Then
                    interneTeleservice.Log("Fin service DMT-INIT NOK")
                    Exit Sub
                End If
                Dim ctx As ContexteLPS
                ' The software context depends on the application name and on whether the
                ' agreement mode or a test card is active. Because of Option Compare Text, the
                ' name check ignores case.
                If nomApplication = "TELTAREX" Then
                    Dim version = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")
                    If encoursagrement = 1 Or carte_de_test Then
                        ctx = ServiceCommon.createContexteLPS(ServiceCommon.type_Id_National & ServiceCommon.id_National, "TELTAREX", "LTS07NF19AW0", "9.02", version)
                    Else
                        ctx = ServiceCommon.createContexteLPS(ServiceCommon.type_Id_National & ServiceCommon.id_National, "TELTAREX", "LTS07NF19EW1", "9.04", version)
                    End If


                Else
                    If encoursagrement = 1 Or carte_de_test Then
                        ctx = ServiceCommon.createContexteLPS(ServiceCommon.type_Id_National & ServiceCommon.id_National, "TRANSCAM", "TRN00NF12AW0", "2.07", versiontc)
                    Else
                        ctx = ServiceCommon.createContexteLPS(ServiceCommon.type_Id_National & ServiceCommon.id_National, "TRANSCAM", "TRN00NF12CW1", "2.15", versiontc)
                    End If

                End If

                ' Only FaultException is handled in this inner block. Any other exception here,
                ' including one raised while parsing or recording the response, falls through to
                ' the outer handlers.
                Try
                    Dim ctba As ContexteBAM = ServiceCommon.Create_Bam(ServiceCommon.type_Id_National & ServiceCommon.id_National, True)
                    Dim param = initTypeMT(nom_med, prenom_med)
                    ' The request is written to testDMT.xml before sending, so a copy exists even
                    ' when the call fails.
                    ServiceCommon.serializeToFile(Application.StartupPath & "/TLSI/testDMT.xml", param, "https://qualiflps.services-ps.ameli.fr/lps")
                    Dim resp As type_teledeclarerMTResponse = client.TeledeclarerMT(ctx, ctba, header, ServiceCommon.createMessageID, param)
                    ' handle_DMT_response reads DMTResponse.xml by default, so this file must be
                    ' written before that call.
                    ServiceCommon.serializeToFile(Application.StartupPath & "/TLSI/DMTResponse.xml", resp, "https://qualiflps.services-ps.ameli.fr/lps")
                    ' The acknowledgement is offered only when the response was parsed and stored
                    ' in HistoriqueDMT.
                    If handle_DMT_response() Then
                        printAccuseReception()
                    Else
                        gereErreur(methode, "Une erreur est survenue lors de l'enregistrement de la déclaration ")
                    End If
                    interneTeleservice.Log("Fin service DMT-OK")
                Catch ex As FaultException
                    Dim errorCode As String = ""
                    ' GetMessageFault fills errorCode, which gereErreur uses to decide whether to
                    ' offer a CERFA.
                    Dim msg As String = ServiceCommon.GetMessageFault(ex, errorCode)
                    messagelog = DateTime.Now.ToLongDateString & ": message id = " & ctx.Id & ": cps = " & ServiceCommon.id_National & ": lpsInst = " & ctx.LPS.Instance & " : erreur = " & msg
                    My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiDMT.log", messagelog, True)
                    gereErreur(methode, msg, errorCode)
                    Exit Sub
                End Try
            End If
        Catch ex As CommunicationObjectAbortedException
            ' CommunicationObjectAbortedException derives from CommunicationException, so it must
            ' be caught first to get its own log line.
            Dim chainelog As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex.Message & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiDMT.log", chainelog, True)
            gereErreur(methode, "Une erreur est servenue lors de l'envoi de la déclaration")
            Exit Sub
        Catch ex As CommunicationException
            Dim msgerr As String = ex.Message
            ' The ping, with a 500 ms timeout, tells a network failure from a service failure. A
            ' failed or throwing ping replaces the service message with a connection hint, while a
            ' successful one keeps ex.Message.
            Dim pingSender As New System.Net.NetworkInformation.Ping()
            Try
                Dim reply As System.Net.NetworkInformation.PingReply = pingSender.Send("google.fr", 500)
                If reply.Status = IPStatus.Success Then
                Else
                    msgerr = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
                End If
            Catch
                msgerr = "Votre connexion Internet semble ne pas fonctionner. Veuillez verifier vos branchements"
            End Try

            Dim chainelog As String = DateTime.Now.ToLongDateString & ": cps = " & ServiceCommon.id_National & " : erreur = " & msgerr
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiDMT.log", chainelog, True)
            gereErreur(methode, msgerr)
            Exit Sub
        Catch ex As AssertionException
            ' Assertion failures are logged with the practitioner's national identifier, and the
            ' full exception text is shown to the user.
            Dim chaineXML As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";" & "REQUETE" &
                ";" & "ERR" & ";" & ex.Message & "PRATICIEN:" & ServiceCommon.id_National & ";" & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiDMT.log", chaineXML, True)
            gereErreur(methode, ex.ToString)
            Exit Sub
        Catch ex As Exception
            ' This catch-all shows the same generic send-error message as the aborted case.
            Dim chainelog As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex.Message & vbNewLine
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiDMT.log", chainelog, True)
            gereErreur(methode, "Une erreur est servenue lors de l'envoi de la déclaration")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Builds the request body from ServiceCommon card data and the doctor's name passed in. It
    ''' fills the card nature, the beneficiary's identity, the AMO contract, the organisation and
    ''' the CPS holder's billing identifier.
    ''' </summary>
    Private Function initTypeMT(nom_med As String, prenom_med As String) As type_teledeclarerMT
        Dim param_teleDMT As New ServiceDMT.type_teledeclarerMT

        '-------------------Donnees vitale---------------------
        param_teleDMT.donneesVitale = New ServiceDMT.type_donnees_vitale
        param_teleDMT.donneesVitale.carte = New ServiceDMT.type_support_carte
        ' The card nature is T in agreement mode or with a test card, and R otherwise. The same
        ' condition also chooses the context in AppelerDMT.
        If encoursagrement = 1 Or carte_de_test Then
            param_teleDMT.donneesVitale.carte.nature = ServiceDMT.type_nature.T
        Else
            param_teleDMT.donneesVitale.carte.nature = ServiceDMT.type_nature.R
        End If

        param_teleDMT.donneesVitale.beneficiaire = New ServiceDMT.type_beneficiaire
        param_teleDMT.donneesVitale.beneficiaire.identite = New ServiceDMT.type_identite
        param_teleDMT.donneesVitale.beneficiaire.identite.dateNaissance = New ServiceDMT.type_naissance
        param_teleDMT.donneesVitale.beneficiaire.identite.dateNaissance.rang = ServiceCommon.rang
        param_teleDMT.donneesVitale.beneficiaire.identite.dateNaissance.Value = getDateDMT(ServiceCommon.date_Naissance)

        ' The certified NIR block is sent only when a beneficiary NIR exists and either differs
        ' from the insured's NIR or carries a certification date.
        If NIR_Beneficiaire.Length > 0 And NIR_Beneficiaire <> "" And ((NIR_Assure <> NIR_Beneficiaire) Or videsinull(date_Certification_NIR).Length > 0) Then
            param_teleDMT.donneesVitale.beneficiaire.identite.NIRcertifie = New ServiceDMT.type_NIRcertifie
            param_teleDMT.donneesVitale.beneficiaire.identite.NIRcertifie.Value = NIR_Beneficiaire
            param_teleDMT.donneesVitale.beneficiaire.identite.NIRcertifie.cle = cle_NIR_Beneficiaire
            If (Not ServiceCommon.date_Certification_NIR.Length < 8) Then
                ' date_Certification_NIR is read as YYYYMMDD and rearranged to DD/MM/YYYY before
                ' conversion. For example, 20190315 becomes 15/03/2019. Shorter strings leave the
                ' date out entirely.
                param_teleDMT.donneesVitale.beneficiaire.identite.NIRcertifie.dateCertification = CType(Mid(date_Certification_NIR, 7, 2) & "/" & Mid(date_Certification_NIR, 5, 2) & "/" & Mid(date_Certification_NIR, 1, 4), Date)
                param_teleDMT.donneesVitale.beneficiaire.identite.NIRcertifie.dateCertificationSpecified = True
            End If
        End If

        param_teleDMT.donneesVitale.beneficiaire.identite.nomDetaille = New ServiceDMT.type_nomDetaille
        ' The family name falls back to the usual name when no patronymic name is known.
        param_teleDMT.donneesVitale.beneficiaire.identite.nomDetaille.nomFamille = IIf(nom_patronymique.Length = 0, nom_usuel, nom_patronymique)
        param_teleDMT.donneesVitale.beneficiaire.identite.nomDetaille.nomUsuel = nom_usuel
        param_teleDMT.donneesVitale.beneficiaire.identite.nomDetaille.prenom = prenom_beneficiaire

        param_teleDMT.donneesVitale.beneficiaire.identite.nomDetaille.nomUsage = Nothing
        param_teleDMT.donneesVitale.beneficiaire.identite.nomDetaille.civilite = Teleservices.ServiceDMT.long_civilite.Item1
        ' porteur is "1" only when benec equals 1, and "0" in every other case.
        If benec = 1 Then
            param_teleDMT.donneesVitale.beneficiaire.porteur = "1"
        Else
            param_teleDMT.donneesVitale.beneficiaire.porteur = "0"
        End If

        param_teleDMT.donneesVitale.contratAMO = New ServiceDMT.type_contratAMO

        param_teleDMT.donneesVitale.contratAMO.matriculeAssure = New ServiceDMT.type_NIR_cle_required
        param_teleDMT.donneesVitale.contratAMO.matriculeAssure.Value = NIR_Assure
        param_teleDMT.donneesVitale.contratAMO.matriculeAssure.cle = cle_NIR_Assure

        param_teleDMT.donneesVitale.contratAMO.organismeAMO = New ServiceDMT.type_organisme
        param_teleDMT.donneesVitale.contratAMO.organismeAMO.codeCaisse = code_Caisse
        param_teleDMT.donneesVitale.contratAMO.organismeAMO.codeCentre = code_Centre
        param_teleDMT.donneesVitale.contratAMO.organismeAMO.codeRegime = code_Regime

        param_teleDMT.donneesCPS = New ServiceDMT.type_donnees_CPS
        param_teleDMT.donneesCPS.porteur = New ServiceDMT.type_porteur
        param_teleDMT.donneesCPS.porteur.nomPatronymique = nom_med
        param_teleDMT.donneesCPS.porteur.prenomUsuel = prenom_med
        param_teleDMT.donneesCPS.porteur.situationExercice = New ServiceDMT.type_situationExercice
        param_teleDMT.donneesCPS.porteur.situationExercice.situationFacturation = New ServiceDMT.type_situationFacturation
        param_teleDMT.donneesCPS.porteur.situationExercice.situationFacturation.identifiantFacturation = New ServiceDMT.type_identifiantType
        param_teleDMT.donneesCPS.porteur.situationExercice.situationFacturation.identifiantFacturation.Value = ServiceCommon.identifiant_Type
        param_teleDMT.donneesCPS.porteur.situationExercice.situationFacturation.identifiantFacturation.cle = ServiceCommon.cle_Identifiant_Type

        Return param_teleDMT
    End Function


    ''' <summary>
    ''' Takes the first eight characters, expected as YYYYMMDD, and inserts dashes. For example,
    ''' 19800512 becomes 1980-0512 and then 1980-05-12. Input shorter than eight characters makes
    ''' Substring throw.
    ''' </summary>
    Private Function getDateDMT(dateNaissance) As String
        Return dateNaissance.Substring(0, 8).insert(4, "-").insert(7, "-")
    End Function


    ''' <summary>
    ''' Parses a TeledeclarerMT response from XML and copies the organisation, declaration number
    ''' and time into declarationMT. It then adds the patient's identity and stores the row,
    ''' returning the result of enregistreDeclarationMT.
    ''' </summary>
    Function handle_DMT_response(Optional path_reponse As String = Nothing) As Boolean
        Dim doc As New XmlDocument

        ' Nothing compared to a string equals an empty string, so both an omitted and an empty
        ' path load the default DMTResponse.xml.
        If (path_reponse <> Nothing) Then
            doc.Load(path_reponse)
        Else
            doc.Load(My.Application.Info.DirectoryPath() & "\TLSI\DMTResponse.xml")
        End If
        ' Only the first REPMTRAIT element is read. If there is none, repmtrait is Nothing and the
        ' loop below throws.
        Dim liste_r = doc.DocumentElement.GetElementsByTagName("REPMTRAIT")
        Dim repmtrait As XmlNode = liste_r(0)
        For Each child As XmlNode In repmtrait.ChildNodes
            ' Matching on LocalName in upper case ignores namespace prefixes and the case of the
            ' element names. Elements not listed are skipped.
            Select Case child.LocalName.ToUpper
                Case "DECLARATION"
                    For Each child2 As XmlNode In child.ChildNodes
                        Select Case child2.LocalName.ToUpper
                            Case "ORGANISME"
                                For Each child3 As XmlNode In child2.ChildNodes
                                    Select Case child3.LocalName.ToUpper
                                        Case "GRANDREGIME"
                                            declarationMT.grandRegime = child3.InnerText
                                        Case "ORGANISME"
                                            declarationMT.codeOrganisme = child3.InnerText
                                        Case "NOM"
                                            declarationMT.nomOrganisme = child3.InnerText
                                    End Select
                                Next
                            Case "NUMERO"
                                declarationMT.numDeclaration = child2.InnerText
                        End Select
                    Next
                Case "TEMPS"
                    ' TEMPS is parsed as UTC, and printed dates come from this value.
                    declarationMT.temps = Xml.XmlConvert.ToDateTime(child.InnerText, XmlDateTimeSerializationMode.Utc)
            End Select
        Next
        declarationMT.nom = ServiceCommon.nom_usuel
        declarationMT.prenom = ServiceCommon.prenom_beneficiaire
        If NIR_Beneficiaire <> "" Then
            declarationMT.NIR = NIR_Beneficiaire
        Else
            declarationMT.NIR = ServiceCommon.NIR_Assure
        End If
        declarationMT.dateNaissance = getDateText_YYYY_MM_DD_FromXMLDate(ServiceCommon.date_Naissance)
        declarationMT.typeDeclaration = Structures_publiques_services.DeclarationMT.DeclarationType.TELESERVICE
        ' The declaration is marked TELESERVICE, so enregistreDeclarationMT stores Teledeclaration
        ' = True.
        Return enregistreDeclarationMT(declarationMT)
    End Function
    ''' <summary>
    ''' Appends one row to HistoriqueDMT from the given declaration and returns False on any error.
    ''' </summary>
    Function enregistreDeclarationMT(declarationMT As Structures_publiques_services.DeclarationMT) As Boolean
        Dim rt As DAO.Recordset
        Dim requete As Object

        requete = "select * from HistoriqueDMT"
        Try
            ' The dynaset over the whole table is opened only to add a new record.
            rt = teleservices_librairie.getSesam32.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenDynaset, Structures_Publiques_generales.dbOptions)
            rt.AddNew()
            rt.Fields("NumDeclaration").Value = declarationMT.numDeclaration
            rt.Fields("Date").Value = declarationMT.temps
            rt.Fields("NIR").Value = declarationMT.NIR
            rt.Fields("PrenomBeneficiaire").Value = declarationMT.prenom
            rt.Fields("NomBeneficiaire").Value = declarationMT.nom
            rt.Fields("DateNaissance").Value = declarationMT.dateNaissance
            rt.Fields("CodeOrganismeDeclaration").Value = declarationMT.codeOrganisme
            rt.Fields("NomOrganismeDeclaration").Value = declarationMT.nomOrganisme
            rt.Fields("GrandRegime").Value = declarationMT.grandRegime
            ' This flag is what checkDeclarationFaite later reads to return 1 or -1.
            If (declarationMT.typeDeclaration = Structures_publiques_services.DeclarationMT.DeclarationType.CERFA) Then
                rt.Fields("Teledeclaration").Value = False
            Else
                rt.Fields("Teledeclaration").Value = True
            End If

            rt.Update(1, False)
            rt.Close()
        Catch ex As Exception
            ' rt stays Nothing when the error comes from OpenRecordset itself, so it is closed
            ' only if it was opened.
            If IsNothing(rt) = False Then
                rt.Close()
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Always shows the message as a critical popup. With a callback, it may then offer a CERFA
    ''' declaration and pass declarationMT to the callback.
    ''' </summary>
    Sub gereErreur(methode As DMTPrintCallBack, message As String, Optional errorCode As String = "err")
        teleservices_librairie.afficherPopUp(message, popupErreurType.erreurCritique)
        If (methode IsNot Nothing) Then
            ' No CERFA is offered for error code dmt_ps_115. Option Compare Text makes this
            ' comparison ignore case.
            If (errorCode <> "dmt_ps_115") Then
                If (MsgBox("La télédéclaration ayant échouée souhaitez-vous générer une déclaration CERFA ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                    ' Identity fields are filled just before the callback, because after a failure
                    ' the response handler never ran.
                    initDeclarationCERFA()
                    methode.Invoke(declarationMT)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prepares declarationMT for a paper declaration using the patient identity from
    ''' ServiceCommon. Any error is silently ignored.
    ''' </summary>
    Private Sub initDeclarationCERFA()
        Try
            declarationMT.nom = ServiceCommon.nom_usuel
            declarationMT.prenom = ServiceCommon.prenom_beneficiaire
            declarationMT.dateNaissance = getDateText_YYYY_MM_DD_FromXMLDate(ServiceCommon.date_Naissance)
            declarationMT.typeDeclaration = Structures_publiques_services.DeclarationMT.DeclarationType.CERFA
            ' No service time exists for a CERFA, so temps is set to the default Date value.
            declarationMT.temps = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the declaration summary and, on Yes and a confirmed printer choice, prints it through
    ''' PrintDocRecap. Print errors are shown to the user and their message is logged.
    ''' </summary>
    Private Sub printAccuseReception()
        Dim texte = "Télédéclaration envoyée avec succès : " & vbNewLine & "Date : " & declarationMT.temps.ToShortDateString &
            vbNewLine & "Numéro : " & declarationMT.numDeclaration &
            vbNewLine & "Organisme : " & declarationMT.nomOrganisme &
            vbNewLine & "CodeOrganisme : " & declarationMT.codeOrganisme &
            vbNewLine & vbNewLine & "Souhaitez-vous imprimer ce récapitulatif ?"

        If (MsgBox(texte, MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
            Try
                ' The chosen printer settings are copied onto the shared document before each
                ' print.
                If PrintDialogrRecap.ShowDialog() = DialogResult.OK Then
                    PrintDocRecap.PrinterSettings = PrintDialogrRecap.PrinterSettings
                    PrintDocRecap.Print()

                End If
            Catch ex As Exception
                teleservices_librairie.afficherPopUp("Une erreur est survenue lors de l'impression", popupErreurType.erreurCritique)
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiDMT.log", ex.Message, True)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Draws a single page: the header image, the patient's name, a title and the four declaration
    ''' details. HasMorePages is left unset, so only one page is printed.
    ''' </summary>
    Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocRecap.PrintPage
        e.Graphics.DrawImage(My.Resources.DMTi_libelle_01, New PointF(10, 10))
        ' The fonts are created for each page and released when the Using block ends.
        Using fontGras As New Font("Arial", 14, FontStyle.Bold), fontSouligne As New Font("Arial", 14, FontStyle.Underline), fontNormal As New Font("Arial", 14, FontStyle.Regular)
            e.Graphics.DrawString("Patient : " & declarationMT.nom.ToUpper & " " & declarationMT.prenom, fontGras, Brushes.Black, 350, 60)
            e.Graphics.DrawString("Accusé de réception de la télédéclaration réussie : ", fontSouligne, Brushes.Black, 150, 140)
            e.Graphics.DrawString("Date  : " & declarationMT.temps.ToShortDateString &
                                  vbNewLine & "Numéro  : " & declarationMT.numDeclaration &
                                  vbNewLine & "Organisme  : " & declarationMT.nomOrganisme &
                                  vbNewLine & "CodeOrganisme  : " & declarationMT.codeOrganisme, fontNormal, Brushes.Black, 150, 180)
        End Using

    End Sub
End Module
