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
    ''' parentForm with statutAdr derouleADR (answer kept) or Erreur. False when the request
    ''' could not be started.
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
                                statutAdr = If(interrogerADR(dateReference, useVitale), statutAdrType.derouleADR, statutAdrType.Erreur)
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
    ''' TLSI/ADRResponse.xml. False (logged in FisiADR.log) when it failed.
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
            Return True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(journal, Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";REQUETE;ERR;" & ex.Message & vbNewLine, True)
            Return False
        End Try
    End Function

End Module
