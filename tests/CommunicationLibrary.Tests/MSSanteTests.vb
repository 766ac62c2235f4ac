''' <summary>
''' La réception MSSanté comme l'hôte la lance, sur le serveur de messagerie de ce poste
''' (stubs/mail/setup-mail.sh, lancé par test.sh) et les bases d'exemple que ReceptionTests prépare.
''' </summary>
<TestFixture>
Public Class MSSanteTests

    Private Const Boite As String = "sophie.martin@medecin.mssante.fr"
    Private Const Expediteur As String = "jean.martin@medecin.mssante.fr"
    ''' <summary>
    ''' Reuses the reception fixture's per-test folders, sample bases and recording host. Its
    ''' Preparer and Fermer are called from this fixture's own SetUp and TearDown, because NUnit
    ''' does not run the setup methods of an object held in a field.
    ''' </summary>
    Private ReadOnly reception As New ReceptionTests

    <SetUp>
    Public Sub Preparer()
        reception.Preparer()
        ' Set first, so the module works from this test's folder; the ini path is asked for only
        ' afterwards, in the loop below.
        accesMSSante.RepertoireKermyse = reception.racine
        For Each cle In {"active=1", "emails=" & Boite & ":1", "certificat=810000000017", "motdepasse=demo"}
            ' Each entry is split at '=' into a key and a value, written into the MsSante section;
            ' none of these values contains a further '='.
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
        ' The local server's Maildir for the test mailbox. Files are searched in all of its
        ' subfolders, because a message may still sit in tmp.
        Dim dossier As String = "/var/mail/teltarex/medecin.mssante.fr/sophie.martin"
        If Not Directory.Exists(dossier) Then Return Nothing
        Return Directory.GetFiles(dossier, "*", SearchOption.AllDirectories).FirstOrDefault(Function(f) File.ReadAllText(f).Contains(marque))
    End Function

    <Test>
    Public Sub Un_message_depose_dans_la_boite_est_recu_range_et_traite()
        ' A hyphen-free GUID names the attachment, so this run's message and its stored file
        ' cannot be confused with ones left by other runs.
        Dim marque As String = Guid.NewGuid().ToString("N")
        Using message As New Net.Mail.MailMessage(Expediteur, Boite, "Document De DUPONT Jean 19600201", "Compte rendu")
            message.Attachments.Add(New Net.Mail.Attachment(New MemoryStream(Text.Encoding.ASCII.GetBytes("%PDF-1.4")), marque & ".pdf", "application/pdf"))
            Using smtp As New Net.Mail.SmtpClient("127.0.0.1", 25)
                smtp.Send(message)
            End Using
        End Using
        ' Waits up to 100 × 200 ms = 20 s for the server to deliver the message, before the module
        ' reads the box.
        For i As Integer = 1 To 100
            If DansLaBoite(marque) IsNot Nothing Then Exit For
            Threading.Thread.Sleep(200)
        Next

        ReceptionMSSante()

        ' Single picks the one history row whose folder holds the marked attachment; it throws if
        ' none or several rows match.
        Dim ligne = ReceptionTests.Historique().Single(Function(l) File.Exists(Path.Combine(l("fichier"), marque & ".pdf")))
        Assert.AreEqual("Message MSSanté", ligne("Type"))
        Assert.AreEqual(Expediteur, ligne("emetteur"))
        Assert.AreEqual(Boite, ligne("ldest"))
        Assert.AreEqual("Document De DUPONT Jean 19600201", ligne("sujetmessage"))
        ' entete.txt must begin with recipient, sender and subject, each ending in CRLF.
        StringAssert.StartsWith(Boite & vbCrLf & Expediteur & vbCrLf & "Document De DUPONT Jean 19600201" & vbCrLf, File.ReadAllText(Path.Combine(ligne("fichier"), "entete.txt")))
        CollectionAssert.Contains(reception.hote.Journal, "Ajout des pieces jointes dans le dossier patient pour : DUPONT jean (01/02/1960)")
        ' Once received, the message must no longer be found in the Maildir.
        Assert.IsNull(DansLaBoite(marque))
    End Sub

    ''' <summary>
    ''' Un message XDM dont le CDA est lu puis refusé par l'hôte, puis un message ordinaire : la pièce jointe
    ''' du second va quand même au dossier du patient.
    ''' </summary>
    <Test>
    Public Sub Une_piece_jointe_qui_suit_un_message_XDM_va_au_dossier_du_patient()
        Dim marque As String = Guid.NewGuid().ToString("N")
        ' A minimal CDA whose observationMedia value carries a base64 PDF; it is zipped under
        ' IHE_XDM/SUBSET01 to form the XDM attachment.
        Dim cda As String = "<ClinicalDocument><component><structuredBody><component><section><entry><organizer><component><observationMedia>" &
                            "<value mediaType=""application/pdf"">" & Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("%PDF-1.4")) & "</value>" &
                            "</observationMedia></component></organizer></entry></section></component></structuredBody></component></ClinicalDocument>"
        Dim xdm As New MemoryStream()
        ' leaveOpen = True keeps the MemoryStream usable after the archive is disposed. Disposing
        ' the archive is what writes the zip's central directory, so ToArray has to come after End
        ' Using.
        Using archive As New Compression.ZipArchive(xdm, Compression.ZipArchiveMode.Create, True)
            Using ecrit As New StreamWriter(archive.CreateEntry("IHE_XDM/SUBSET01/DOC0001.XML").Open())
                ecrit.Write(cda)
            End Using
        End Using
        Using smtp As New Net.Mail.SmtpClient("127.0.0.1", 25)
            Using message As New Net.Mail.MailMessage(Expediteur, Boite, "XDM/1.0/DDM " & marque, "Document XDM")
                message.Attachments.Add(New Net.Mail.Attachment(New MemoryStream(xdm.ToArray()), "IHE_XDM.ZIP", "application/zip"))
                smtp.Send(message)
            End Using
            Using message As New Net.Mail.MailMessage(Expediteur, Boite, "Document De DUPONT Jean 19600201", "Compte rendu")
                message.Attachments.Add(New Net.Mail.Attachment(New MemoryStream(Text.Encoding.ASCII.GetBytes("Compte rendu")), marque & ".txt", "text/plain"))
                smtp.Send(message)
            End Using
        End Using
        ' Waits for each message in turn: the XDM one by the mark in its subject, the ordinary one
        ' by its attachment name.
        For Each attendu As String In {"XDM/1.0/DDM " & marque, marque & ".txt"}
            For i As Integer = 1 To 100
                Try
                    If DansLaBoite(attendu) IsNot Nothing Then Exit For
                Catch ex As IOException
                    ' Le serveur range le message (de tmp à new) pendant qu'on le lit.
                End Try
                Threading.Thread.Sleep(200)
            Next
        Next

        ReceptionMSSante()

        ' The test host's chargerFichierCDA sets annule to True, so the XDM's CDA is refused. The
        ' ordinary message that follows must still have its attachment logged as added for the
        ' patient.
        CollectionAssert.Contains(reception.hote.Journal, "Ajout des pieces jointes dans le dossier patient pour : DUPONT jean (01/02/1960)")
    End Sub

End Class
