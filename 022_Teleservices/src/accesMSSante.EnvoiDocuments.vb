Option Compare Text
Option Strict Off

Imports System.IO
Imports System.IO.Compression
Imports System.Net.Mail
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml

''' <summary>
''' Sending documents by the secure health mail: the certificate of the practice, the boxes of the
''' practitioners (health directory), the CDA document packed for the mail (IHE XDM) and the
''' message itself, sent to the SMTP server of the sender's operator.
''' </summary>
Partial Public Module accesMSSante

    ''' <summary>
    ''' The practitioner a certificate was issued to (its CN, SN and G).
    ''' </summary>
    Public Class infosMedecin
        Public identifiant As String = ""
        Public nom As String = ""
        Public prenom As String = ""
    End Class

    Private infosMedecinCertificat As New infosMedecin

    ''' <summary>
    ''' Loads the certificate that authenticates the practice: the one given, else the one of the
    ''' store named nomCertificat, else the one named by [MsSante] certificat of fichierIni.
    ''' repertoire, when given, is the folder of Kermyse.ini.
    ''' </summary>
    Public Sub initialiserService(ByVal fichierIni As String, ByVal certificat As X509Certificate2, ByVal nomCertificat As String, ByVal repertoire As String)
        If Not String.IsNullOrEmpty(repertoire) Then RepertoireKermyse = repertoire
        If String.IsNullOrEmpty(nomCertificat) Then nomCertificat = lireChaineIni("MsSante", "certificat", fichierIni)
        If certificat Is Nothing AndAlso nomCertificat.Length > 0 Then certificat = CertificateUtil.GetCertificateFromStore(StoreName.My, nomCertificat)
        If certificat IsNot Nothing Then authCertificate = certificat
    End Sub

    Public Function chargerInformationsMedecinDeCertificat(ByVal certificat As X509Certificate2) As infosMedecin
        infosMedecinCertificat = New infosMedecin
        If certificat Is Nothing Then Return infosMedecinCertificat
        For Each partie As String In certificat.Subject.Split(","c)
            Dim cleValeur() As String = partie.Split("="c)
            If cleValeur.Length <> 2 Then Continue For
            Select Case Trim(cleValeur(0))
                Case "CN" : infosMedecinCertificat.identifiant = Trim(cleValeur(1)).Split("/"c)(0)
                Case "SN" : infosMedecinCertificat.nom = Trim(cleValeur(1))
                Case "G", "GivenName" : infosMedecinCertificat.prenom = Trim(cleValeur(1))
            End Select
        Next
        Return infosMedecinCertificat
    End Function

    ''' <summary>
    ''' The MSSanté boxes of a practitioner (RPPS or national identifier) in the directory.
    ''' </summary>
    Public Function rechercherMailsMedecinParId(ByVal ident As String) As List(Of CDAReader.annuaireSante)
        Dim liste As New List(Of CDAReader.annuaireSante)
        ident = Trim(ident)
        If ident.Length = 0 Then Return liste
        For Each r In ePrescription.lireAnnuaire("Extraction_Correspondance_MSSante", "|" & ident & "|")
            If ePrescription.estPraticien(r, ident) Then liste.Add(ePrescription.versAnnuaireSante(r))
        Next
        Return liste
    End Function

    ''' <summary>
    ''' The boxes of the practitioner of the certificate last read (chargerInformationsMedecinDeCertificat).
    ''' </summary>
    Public Function rechercherMailsMedecin() As List(Of CDAReader.annuaireSante)
        Return rechercherMailsMedecinParId(infosMedecinCertificat.identifiant)
    End Function

    ''' <summary>
    ''' The CDA document packed as the mail carries it (IHE XDM: IHE_XDM.ZIP holding the document,
    ''' its metadata, INDEX.HTM and README.TXT); Nothing when it cannot be made.
    ''' </summary>
    Public Function creerPjDeCDA(ByVal cda As XmlDocument, ByVal alim As DMPLibrary.ServicesDMP.Alimentation, ByVal dateDocument As Date) As pieceJointe
        If cda Is Nothing OrElse alim Is Nothing Then Return Nothing
        Try
            Dim metadonnees As XElement =
                <SubmitObjectsRequest xmlns="urn:oasis:names:tc:ebxml-regrep:xsd:lcm:3.0"><RegistryObjectList xmlns="urn:oasis:names:tc:ebxml-regrep:xsd:rim:3.0">
                    <ExtrinsicObject id="Document01" mimeType="text/xml" objectType="urn:uuid:7edca82f-054d-47f2-a032-9b2a5b5186c1">
                        <Slot name="creationTime"><ValueList><Value><%= dateDocument.ToUniversalTime().ToString("yyyyMMddHHmmss") %></Value></ValueList></Slot>
                        <Slot name="URI"><ValueList><Value>DOC0001.XML</Value></ValueList></Slot>
                        <Slot name="formatCode"><ValueList><Value><%= alim.xdsTypeDocumentForce %></Value></ValueList></Slot>
                        <Slot name="typeCode"><ValueList><Value><%= alim.codeTypeDocument %></Value></ValueList></Slot>
                        <Name><LocalizedString value=<%= alim.titreDocument %>/></Name>
                    </ExtrinsicObject>
                </RegistryObjectList></SubmitObjectsRequest>
            Dim zip As New MemoryStream()
            Using archive As New ZipArchive(zip, ZipArchiveMode.Create, True)
                For Each fichier In {Tuple.Create("IHE_XDM/SUBSET01/DOC0001.XML", Text.Encoding.UTF8.GetBytes(cda.OuterXml)),
                                     Tuple.Create("IHE_XDM/SUBSET01/METADATA.XML", Text.Encoding.UTF8.GetBytes(metadonnees.ToString())),
                                     Tuple.Create("INDEX.HTM", Text.Encoding.UTF8.GetBytes("<html><body><a href=""IHE_XDM/SUBSET01/DOC0001.XML"">" & alim.titreDocument & "</a></body></html>")),
                                     Tuple.Create("README.TXT", Text.Encoding.UTF8.GetBytes(alim.titreDocument & " (" & dateDocument.ToString("dd/MM/yyyy") & ")"))}
                    Using flux = archive.CreateEntry(fichier.Item1).Open()
                        flux.Write(fichier.Item2, 0, fichier.Item2.Length)
                    End Using
                Next
            End Using
            Return New pieceJointe With {.nomPiece = "IHE_XDM.ZIP", .type = "application/zip", .contenu = zip.ToArray()}
        Catch ex As Exception
            interneTeleservice.Log("creerPjDeCDA : " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The MSSanté address a practitioner sends from: [general] adresseRetourMsSante&lt;num&gt; of
    ''' Kermyse.ini, else his first active box of [MsSante] emails ("adresse:1:num,...").
    ''' </summary>
    Public Function adresseMsSante(ByVal numMedecin As Integer) As String
        Dim adresse As String = lireChaineIni("general", "adresseRetourMsSante" & numMedecin, getConfigIniMsSante())
        If adresse.Length > 0 Then Return adresse
        For Each boite As String In lireChaineIni("MsSante", "emails", getConfigIniMsSante()).Split(","c)
            Dim parties() As String = Trim(boite).Split(":"c)
            If parties.Length > 1 AndAlso parties(1) = "1" AndAlso (parties.Length = 2 OrElse parties(2) = CStr(numMedecin)) Then Return parties(0)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Sends the attachments to the addresses (separated by commas) from the practitioner's box,
    ''' through the SMTP server of his operator with the practice certificate. A read receipt is
    ''' asked for with accuseReception. False (and a message unless silencieux) when it failed.
    ''' </summary>
    Public Function envoyerPJVersMsSante(ByVal numMedecin As Integer, ByVal typeDocument As String, ByVal destinataires As String, ByVal sujet As String, ByVal piecesJointes As List(Of pieceJointe), ByVal accuseReception As Boolean, ByVal corps As String, ByVal copie As String, ByVal silencieux As Boolean) As Boolean
        Try
            Dim expediteur As String = adresseMsSante(numMedecin)
            If expediteur.Length = 0 Then Throw New ApplicationException("aucune adresse MSSanté n'est paramétrée pour ce praticien")
            If authCertificate Is Nothing Then initialiserService(getConfigIniMsSante(), Nothing, Nothing, Nothing)
            If authCertificate Is Nothing Then Throw New ApplicationException("le certificat de la structure n'est pas chargé")
            Dim serveur As PopUtil.autoConfigInfos = PopUtil.getAutoconfigInfosFromMail(expediteur, False)
            Using message As New MailMessage()
                message.From = New MailAddress(expediteur)
                For Each adresse As String In destinataires.Split(","c, ";"c)
                    If Trim(adresse).Length > 0 Then message.To.Add(Trim(adresse))
                Next
                For Each adresse As String In If(copie, "").Split(","c, ";"c)
                    If Trim(adresse).Length > 0 Then message.CC.Add(Trim(adresse))
                Next
                message.Subject = sujet
                message.Body = If(corps, "")
                If accuseReception Then message.Headers.Add("Disposition-Notification-To", expediteur)
                For Each pj As pieceJointe In piecesJointes
                    message.Attachments.Add(New Attachment(New MemoryStream(pj.contenu), pj.nomPiece, pj.type))
                Next
                Using client As New SmtpClient(ServiceCommon.adresseService(serveur.out_hostname), If(serveur.out_port > 0, serveur.out_port, 587))
                    client.EnableSsl = True
                    client.ClientCertificates.Add(authCertificate)
                    client.Send(message)
                End Using
            End Using
            interneTeleservice.Log("MSSanté : " & typeDocument & " envoyé à " & destinataires)
            Return True
        Catch ex As Exception
            interneTeleservice.Log("envoyerPJVersMsSante : " & ex.Message)
            If Not silencieux Then MsgBox("Envoi MSSanté impossible : " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A new message of the practitioner: addressees and type, subject, attached files, text.
    ''' </summary>
    Public Sub nouveauMail(ByVal numMedecin As Integer)
        Dim destinataire As destinataireMsSante = destinataireMsSante.recupererDestinataireMsSante("", True, "")
        If destinataire Is Nothing Then Exit Sub
        Dim sujet As String = InputBox("Objet du message", "MSSanté")
        If sujet.Length = 0 Then Exit Sub
        Dim pjs As New List(Of pieceJointe)
        Using choix As New OpenFileDialog With {.Multiselect = True, .Title = "Pièces jointes"}
            If choix.ShowDialog() = DialogResult.OK Then
                For Each fichier As String In choix.FileNames
                    pjs.Add(New pieceJointe With {.nomPiece = Path.GetFileName(fichier), .type = "application/octet-stream", .contenu = File.ReadAllBytes(fichier)})
                Next
            End If
        End Using
        Dim corps As String = InputBox("Message", "MSSanté")
        If envoyerPJVersMsSante(numMedecin, destinataire.typeDocRole.code, destinataire.destinataire, sujet, pjs, destinataire.accuseReception, corps, "", False) Then MsgBox("Message Envoyé")
    End Sub

End Module
