Option Strict Off

''' <summary>
''' Le volet de synthèse médicale (VSM) envoyé à l'adresse MSSanté d'un correspondant dans Teltarex
''' que le Pilote mène jusqu'à l'accueil, avec la carte CPS de démonstration (stubs/CpsPkcs11, code
''' 1234), une patiente dont la plateforme remplaçante (stubs/ServeurLPS) donne l'INS, et le serveur
''' de messagerie de ce poste (stubs/mail/setup-mail.sh, que test.sh lance).
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class VsmMSSanteTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = TeleservicesLpsTests.AccueilAvecLaCarte()
    End Sub

    <OneTimeTearDown>
    Public Sub RetirerLaCarte()
        TeleservicesLpsTests.RetirerLaCarte()
    End Sub

    ' Administratif > Volet de Synthèse Médicale > Vers adresse MSSanté pour la patiente : le message
    ' arrive dans la boîte du correspondant, et son IHE_XDM.ZIP porte le document CDA de son INS.
    <Test>
    Public Sub VsmArriveDansLaBoiteDuCorrespondant()
        Dim depuis As Date = Now.AddSeconds(-1)
        p.EnvoyerVsmMSSante("MARTIN", "JEANNE", "12/03/1975", "jean.martin@medecin.mssante.fr")
        Dim message As String = ""
        For i As Integer = 1 To 100
            For Each f As String In Directory.GetFiles("/var/mail/teltarex/medecin.mssante.fr/jean.martin", "*", SearchOption.AllDirectories)
                If File.GetLastWriteTime(f) >= depuis AndAlso File.ReadAllText(f).Contains("filename=IHE_XDM.ZIP") Then message = File.ReadAllText(f)
            Next
            If message <> "" Then Exit For
            Thread.Sleep(200)
        Next
        StringAssert.Contains("XDM/1.0/DDM+Synth=C3=A8se=20MARTIN=20JEANNE=2019750312", message, p.Journal())
        Dim zip As String = Text.RegularExpressions.Regex.Match(message, "filename=IHE_XDM\.ZIP\r?\n\r?\n([A-Za-z0-9+/=\r\n]+)").Groups(1).Value
        Using archive As New Compression.ZipArchive(New MemoryStream(Convert.FromBase64String(zip)))
            Using cda As New StreamReader(archive.GetEntry("IHE_XDM/SUBSET01/DOC0001.XML").Open())
                StringAssert.Contains("extension=""275037505612311""", cda.ReadToEnd())
            End Using
        End Using
    End Sub

End Class

Partial Public Class Pilote

    ' Le DMP activé et la simulation Sesam Vitale (menu ?) en marche, une patiente faite à l'écran et
    ' son INS trouvé, le praticien du modèle tel qu'il est livré, puis Administratif > Volet de
    ' Synthèse Médicale > Vers adresse MSSanté : le destinataire donné, et le téléphone du cabinet
    ' quand il est demandé, jusqu'à « Message Envoyé » (ou une exception, dans le journal).
    Public Sub EnvoyerVsmMSSante(ByVal nom As String, ByVal prenom As String, ByVal naissance As String, ByVal destinataire As String)
        PatienteAvecSonINS(nom, prenom, naissance)
        Dim avant As Integer = Journal().Length
        MenuINS("VersAdresseMSSantéToolStripMenuItem")
        Dim d As Form = Dialogue("Envoi MSSanté")
        SurLeFil("destinataire", Function()
                                     CType(d, Teleservices.destinataireMsSante).tbDestinataire.Text = destinataire
                                     Return Nothing
                                 End Function)
        Bouton(d, "Envoyer")
        AttendreQue("le message envoyé", Function()
                                             DonnerLeTelephone()
                                             Return Journal().IndexOf("Message Envoyé", avant) >= 0 OrElse Journal().IndexOf("Exception", avant) >= 0
                                         End Function, 180)
    End Sub

End Class
