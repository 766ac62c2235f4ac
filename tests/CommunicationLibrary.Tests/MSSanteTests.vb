''' <summary>
''' La réception MSSanté comme l'hôte la lance, sur le serveur de messagerie de ce poste
''' (stubs/mail/setup-mail.sh, lancé par test.sh) et les bases d'exemple que ReceptionTests prépare.
''' </summary>
<TestFixture>
Public Class MSSanteTests

    Private Const Boite As String = "sophie.martin@medecin.mssante.fr"
    Private Const Expediteur As String = "jean.martin@medecin.mssante.fr"
    Private ReadOnly reception As New ReceptionTests

    <SetUp>
    Public Sub Preparer()
        reception.Preparer()
        accesMSSante.RepertoireKermyse = reception.racine
        For Each cle In {"active=1", "emails=" & Boite & ":1", "certificat=810000000017", "motdepasse=demo"}
            Outils.WritePrivateProfileString("MsSante", cle.Split("="c)(0), cle.Split("="c)(1), accesMSSante.getConfigIniMsSante())
        Next
    End Sub

    <TearDown>
    Public Sub Fermer()
        reception.Fermer()
    End Sub

    ''' <summary>
    ''' Le message de la boîte (Maildir du serveur) qui porte cette marque, Nothing sans lui.
    ''' </summary>
    Private Shared Function DansLaBoite(ByVal marque As String) As String
        Dim dossier As String = "/var/mail/teltarex/medecin.mssante.fr/sophie.martin"
        If Not Directory.Exists(dossier) Then Return Nothing
        Return Directory.GetFiles(dossier, "*", SearchOption.AllDirectories).FirstOrDefault(Function(f) File.ReadAllText(f).Contains(marque))
    End Function

    <Test>
    Public Sub Un_message_depose_dans_la_boite_est_recu_range_et_traite()
        Dim marque As String = Guid.NewGuid().ToString("N")
        Using message As New Net.Mail.MailMessage(Expediteur, Boite, "Document De DUPONT Jean 19600201", "Compte rendu")
            message.Attachments.Add(New Net.Mail.Attachment(New MemoryStream(Text.Encoding.ASCII.GetBytes("%PDF-1.4")), marque & ".pdf", "application/pdf"))
            Using smtp As New Net.Mail.SmtpClient("127.0.0.1", 25)
                smtp.Send(message)
            End Using
        End Using
        For i As Integer = 1 To 100
            If DansLaBoite(marque) IsNot Nothing Then Exit For
            Threading.Thread.Sleep(200)
        Next

        ReceptionMSSante()

        Dim ligne = ReceptionTests.Historique().Single(Function(l) File.Exists(Path.Combine(l("fichier"), marque & ".pdf")))
        Assert.AreEqual("Message MSSanté", ligne("Type"))
        Assert.AreEqual(Expediteur, ligne("emetteur"))
        Assert.AreEqual(Boite, ligne("ldest"))
        Assert.AreEqual("Document De DUPONT Jean 19600201", ligne("sujetmessage"))
        StringAssert.StartsWith(Boite & vbCrLf & Expediteur & vbCrLf & "Document De DUPONT Jean 19600201" & vbCrLf, File.ReadAllText(Path.Combine(ligne("fichier"), "entete.txt")))
        CollectionAssert.Contains(reception.hote.Journal, "Ajout des pieces jointes dans le dossier patient pour : DUPONT jean (01/02/1960)")
        Assert.IsNull(DansLaBoite(marque))
    End Sub

End Class
