Option Compare Text
Option Strict Off

Imports System.ServiceModel
Imports System.Threading
Imports Teleservices.Structures_publiques_services

''' <summary>
''' The rights acquisition (ADR) asked from the patient screen: the request runs in the
''' background, its answer is kept in TLSI/ADRResponse.xml for the care-sheet engine, and the
''' caller's callback then runs on the thread of synchronizingObject.
''' </summary>
Partial Public Module accesAdr

    ''' <summary>
    ''' The form that asked for the last rights acquisition (its callback runs on its thread).
    ''' </summary>
    Public synchronizingObject As Form = Nothing

    ''' <summary>
    ''' True when cle is the key of the 13-character NIR.
    ''' </summary>
    Public Function isNirEtCleValide(ByVal nir As String, ByVal cle As String) As Boolean
        Dim attendue As String = getCleNir(nir)
        Return attendue.Length = 2 AndAlso attendue = Trim(cle)
    End Function

    ''' <summary>
    ''' Asks the rights of beneficiary benec at the date dateReference (from his card when
    ''' useVitale, else from the card data the host filled), then runs retour on the thread of
    ''' parentForm with statutAdr valeurs_recuperees_adr (answer kept and read) or Erreur. False
    ''' when the request could not be started.
    ''' </summary>
    Public Function appel_adr(ByVal parentForm As Form, ByVal retour As BasicCallbackMethode, ByVal benec As Integer, ByVal dateReference As Date, ByVal useVitale As Boolean) As Boolean
        Try
            initialiserServiceDeStructure(initialiserStructureTeleservice(benec, useVitale))
        Catch ex As Exception
            interneTeleservice.Log("appel_adr : " & ex.Message)
            Return False
        End Try
        synchronizingObject = parentForm
        statutAdr = statutAdrType.derouleADR
        Dim t As New Thread(Sub()
                                statutAdr = If(interrogerADR(dateReference, useVitale), statutAdrType.valeurs_recuperees_adr, statutAdrType.Erreur)
                                Try
                                    If synchronizingObject Is Nothing Then
                                        retour()
                                    Else
                                        synchronizingObject.Invoke(retour)
                                    End If
                                Catch ex As Exception
                                    interneTeleservice.Log("appel_adr : " & ex.Message)
                                End Try
                            End Sub)
        t.IsBackground = True
        t.Start()
        Return True
    End Function

    ''' <summary>
    ''' One ADR request with the patient fields of ServiceCommon; the answer is written to
    ''' TLSI/ADRResponse.xml and read into the rights of the engine (ADR_*). False (logged in
    ''' FisiADR.log) when it failed.
    ''' </summary>
    Private Function interrogerADR(ByVal dateReference As Date, ByVal useVitale As Boolean) As Boolean
        Dim journal As String = My.Application.Info.DirectoryPath & "/TLSI/FisiADR.log"
        Try
            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "/TLSI")
            Dim adresse As String = ClientsWeb.adresseLPS()
            Dim fabrique As New ChannelFactory(Of ADRServicePortType)(ClientsWeb.liaison(adresse), New EndpointAddress(adresse))
            If Not common_service_initialization(fabrique.Endpoint, useVitale, identifiant_Type & cle_Identifiant_Type, code_specialite, type_Id_National & id_National, numserie.PadLeft(12, "0"c), compteur, G_resCPS, G_resVitale, "", False) Then Return False
            Dim ns As XNamespace = "urn:adr"
            Dim beneficiaire As New XElement(ns + "BeneficiaireDeSoins",
                New XElement(ns + "DatedeNaissance", getDateText_YYYY_MM_DD_FromXMLDate(date_Naissance)),
                New XElement(ns + "SituationAdministrativeAMO", New XElement(ns + "RangdeNaissance", rang)))
            If NIR_Beneficiaire.Length > 0 Then beneficiaire.Add(New XElement(ns + "NIRcertifie", New XElement(ns + "Num", NIR_Beneficiaire), New XElement(ns + "Cle", cle_NIR_Beneficiaire)))
            beneficiaire.Add(New XElement(ns + "Assure", New XElement(ns + "NIRassure", New XElement(ns + "Num", NIR_Assure), New XElement(ns + "Cle", cle_NIR_Assure))))
            Dim requete As New Xml.XmlDocument()
            requete.LoadXml(New XElement(ns + "Requete", New XElement(ns + "DatedeReference", dateReference.ToString("yyyy-MM-dd")), beneficiaire).ToString())
            Dim contexte As ContexteLPS
            If encoursagrement = 1 Or carte_de_test Then
                contexte = createContexteLPS(type_Id_National & id_National, "TELTAREX", "LTS07NF19AW0", "9.02")
            Else
                contexte = createContexteLPS(type_Id_National & id_National, "TELTAREX", "LTS07NF19EW1", "9.04")
            End If
            My.Computer.FileSystem.WriteAllText(journal, Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;DEB;" & vbNewLine, True)
            Dim reponse As acquerirLesDroitsResponse = fabrique.CreateChannel().acquerirLesDroits(New acquerirLesDroitsRequest With {.ContexteLPS = contexte, .ContexteBAM = Create_Bam(type_Id_National & id_National), .MessageID = createMessageID(), .Requete = requete.DocumentElement})
            If reponse.Reponse Is Nothing Then Return False
            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "/TLSI/ADRResponse.xml", "<ADRResponse>" & reponse.Reponse.OuterXml & "</ADRResponse>", False)
            lireReponseAdr(XElement.Parse(reponse.Reponse.OuterXml), dateReference)
            Return True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(journal, Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex.Message & vbNewLine, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The answer as the engine compares and takes it: the beneficiary asked (benec) with the
    ''' identity and office of the answer (ADR_beneficiaire, ADR_assure, ADR_infos) and his periods
    ''' of AMO rights, beside the card's own data (ADR_VITALE_*; its fields left unset become ""). Dates
    ''' in the card's aaaammjj.
    ''' </summary>
    Private Sub lireReponseAdr(ByVal reponse As XElement, ByVal dateReference As Date)
        Dim ns As XNamespace = reponse.Name.Namespace
        Dim benef As XElement = reponse.Element(ns + "BeneficiaireDeSoins")
        Dim assure As XElement = benef.Element(ns + "Assure")
        Dim amo As XElement = assure.Element(ns + "OrganismeAMO")
        Dim aaaammjj = Function(d As String) Replace(d, "-", "")
        structures_publiques_cartevitale.currentAdrBeneficiaire = structures_publiques_cartevitale.benec
        initializeADRMutuelleFromVitale(False)
        ADR_infos = New structures_publiques_cartevitale.infosGeneralesPatient With {
            .nomFamille = benef.Element(ns + "NomFamille").Value, .nomUsuel = benef.Element(ns + "NomUsuel").Value, .prenom = benef.Element(ns + "Prenom").Value,
            .dateDeNaissance = benef.Element(ns + "DatedeNaissance").Value, .rang = benef.Element(ns + "RangdeNaissance").Value, .qualite = benef.Element(ns + "Qualite").Value,
            .regime = amo.Element(ns + "CodeRegime").Value, .caisse = amo.Element(ns + "CodeCaisseGestionnaire").Value, .centre = amo.Element(ns + "CodeCentreGestionnaire").Value}
        ADR_beneficiaire = ADR_VITALE_beneficiaire
        ADR_beneficiaire.Fields = Array.ConvertAll(ADR_VITALE_beneficiaire.Fields, Function(f) If(f, ""))
        ADR_beneficiaire.Fields(VITALE_NOM_PATRO) = ADR_infos.nomFamille
        ADR_beneficiaire.Fields(VITALE_NOM_USUEL) = ADR_infos.nomUsuel
        ADR_beneficiaire.Fields(VITALE_PRENOM) = ADR_infos.prenom
        ADR_beneficiaire.Fields(VITALE_QUALITE) = ADR_infos.qualite
        ADR_beneficiaire.Fields(VITALE_DATE_NAISSANCE) = aaaammjj(ADR_infos.dateDeNaissance)
        ADR_beneficiaire.Fields(VITALE_RANG_GEMELLAIRE) = ADR_infos.rang
        ADR_beneficiaire.Fields(VITALE_NIR_CERTIFIE) = benef.Element(ns + "NIRcertifie").Element(ns + "Num").Value
        ADR_beneficiaire.Fields(VITALE_CLE_NIR_CERTIFIE) = benef.Element(ns + "NIRcertifie").Element(ns + "Cle").Value
        ADR_assure = ADR_VITALE_assure
        ADR_assure.Fields = Array.ConvertAll(ADR_VITALE_assure.Fields, Function(f) If(f, ""))
        ADR_assure.Fields(VITALE_NUMERO_IMMAT) = assure.Element(ns + "NIRassure").Element(ns + "Num").Value
        ADR_assure.Fields(VITALE_CLE_MATRICULE) = assure.Element(ns + "NIRassure").Element(ns + "Cle").Value
        ADR_assure.Fields(VITALE_CODE_REGIME) = ADR_infos.regime
        ADR_assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = ADR_infos.caisse
        ADR_assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = ADR_infos.centre
        ADR_amoFamille = ADR_VITALE_amoFamille
        ' The periods of AMO rights the answer holds, from 1 as on the card.
        Dim periodes As List(Of XElement) = benef.Elements(ns + "AMO").ToList()
        ADR_nbPerAmo = CShort(periodes.Count)
        ReDim ADR_perdAmo(periodes.Count)
        For i As Integer = 1 To periodes.Count
            ADR_perdAmo(i).Fields = {aaaammjj(periodes(i - 1).Element(ns + "DateDebut").Value), aaaammjj(periodes(i - 1).Element(ns + "DateFin").Value), periodes(i - 1).Element(ns + "Code").Value}
            ADR_perdAmo(i).FieldsCount = 3
            ADR_infos.DroitsAMO = True
            ADR_infos.dateFinDroitsAMO = ADR_perdAmo(i).Fields(1)
        Next
        ADR_nbPerCc = 0
        ADR_infosComplementaires = New structures_publiques_cartevitale.infosComplementairesBase
        ADR_refDate = dateReference.ToString("dd/MM/yyyy")
    End Sub

End Module
