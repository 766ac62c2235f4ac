Imports Teleservices

''' <summary>
''' La messagerie sécurisée de santé (MSSanté) et l'annuaire santé avec les serveurs de ce poste
''' (stubs/mail/setup-mail.sh, lancé par test.sh), les réglages du modèle (kermyse\Kermyse.ini) et
''' les adresses du programme (l'App.config de Teltarex, repris par ce projet).
''' </summary>
<TestFixture>
Public Class MessagerieTests

    Private Shared ReadOnly Depot As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
    Private dossier As String

    <SetUp>
    Public Sub Preparer()
        accesMSSante.RepertoireKermyse = Path.Combine(Depot, "001_Teltarex", "data", "kermyse")
        accesMSSante.authCertificate = Nothing
        dossier = Path.Combine(Path.GetTempPath(), "teleservices-mss-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
    End Sub

    <TearDown>
    Public Sub Nettoyer()
        Directory.Delete(dossier, True)
    End Sub

    ' Le message de la boîte (Maildir du serveur) qui porte cette marque, arrivé dans les 20 s.
    Private Shared Function Recu(ByVal adresse As String, ByVal marque As String) As String
        Dim boite As String = "/var/mail/teltarex/" & adresse.Split("@"c)(1) & "/" & adresse.Split("@"c)(0)
        For i As Integer = 1 To 100
            If Directory.Exists(boite) Then
                For Each f As String In Directory.GetFiles(boite, "*", SearchOption.AllDirectories)
                    ' Dovecot moves a message from tmp/ to new/ to cur/ as it is delivered and read.
                    Dim texte As String
                    Try
                        texte = File.ReadAllText(f)
                    Catch ex As IOException
                        Continue For
                    End Try
                    If texte.Contains(marque) Then Return texte
                Next
            End If
            Threading.Thread.Sleep(200)
        Next
        Return ""
    End Function

    ' Le volet de synthèse emballé en IHE_XDM.ZIP part de la boîte du praticien (Kermyse.ini), son
    ' certificat pris dans le magasin, par le serveur que donne l'autoconfiguration.
    <Test>
    Public Sub Un_document_CDA_envoye_arrive_dans_la_boite_MSSante_du_correspondant()
        Dim cda As New Xml.XmlDocument()
        cda.LoadXml("<ClinicalDocument xmlns=""urn:hl7-org:v3""><title>Synthèse</title></ClinicalDocument>")
        Dim alim As New DMPLibrary.ServicesDMP.Alimentation With {.titreDocument = "Synthèse", .xdsTypeDocumentForce = "urn:asip:ci-sis:vsm:2012"}
        Dim marque As String = Guid.NewGuid().ToString("N")
        Dim pjs As New List(Of accesMSSante.pieceJointe) From {accesMSSante.creerPjDeCDA(cda, alim, Now)}

        Assert.IsTrue(accesMSSante.envoyerPJVersMsSante(100, "60591-5", "jean.martin@medecin.mssante.fr", "XDM/1.0/DDM+Synthèse", pjs, False, marque, "", True))

        Dim message As String = Recu("jean.martin@medecin.mssante.fr", marque)
        StringAssert.Contains("From: docteur.demonstration@medecin.mssante.fr", message)
        StringAssert.Contains("filename=IHE_XDM.ZIP", message)
    End Sub

    ' Un message déposé dans la boîte du praticien est compté par le client IMAP, sur le serveur
    ' que l'autoconfiguration donne pour sa boîte, avec le certificat de la structure.
    <Test>
    Public Sub Un_message_depose_dans_la_boite_du_praticien_est_lu_par_IMAP()
        accesMSSante.initialiserService(accesMSSante.getConfigIniMsSante(), Nothing, Nothing, Nothing)
        Dim adresse As String = accesMSSante.adresseMsSante(100)
        Dim serveur As PopUtil.autoConfigInfos = PopUtil.getAutoconfigInfosFromMail(adresse, False)
        Dim compter = Function() As Integer
                          Dim p As New PopUtil()
                          p.initialiserClientIMAP(serveur.in_hostname, serveur.in_port, True, adresse, "demo", OpenPop.Pop3.AuthenticationMethod.Auto)
                          Dim n As Integer = p.imap_recevoir()
                          p.disposeClient()
                          Return n
                      End Function
        Dim avant As Integer = compter()
        Dim marque As String = Guid.NewGuid().ToString("N")
        Using smtp As New Net.Mail.SmtpClient("127.0.0.1", 25)
            smtp.Send("jean.martin@medecin.mssante.fr", adresse, "Résultat", marque)
        End Using
        StringAssert.Contains(marque, Recu(adresse, marque))

        Assert.AreEqual(avant + 1, compter())
    End Sub

    ' La mise à jour de l'annuaire rapporte du serveur les extractions (ZIP) de l'exemple : la
    ' recherche y trouve le praticien, et sa boîte MSSanté.
    <Test>
    Public Sub L_annuaire_mis_a_jour_trouve_le_praticien_et_sa_boite_MSSante()
        ePrescription.basePath = dossier

        Assert.IsTrue(ePrescription.chargerFichierAnnuaire(False))

        Dim trouves As List(Of CDAReader.annuaireSante) = ePrescription.rechercherAnnuaire("MARTIN", "Jean")
        Assert.AreEqual(1, trouves.Count)
        Assert.AreEqual("810000000025", trouves(0).IdentificationNationalePP)
        Assert.AreEqual("jean.martin@medecin.mssante.fr", ePrescription.getInfosPSIdent(trouves(0).IdentificationNationalePP).mailMsSante)
    End Sub

End Class
