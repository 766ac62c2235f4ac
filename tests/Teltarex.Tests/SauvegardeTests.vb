Option Strict Off

''' <summary>
''' La sauvegarde des données (écran 500, frmsauve) dans Teltarex que le Pilote mène jusqu'à
''' l'accueil, vers la destination que Teltarex.ini nomme ([sauvegarde] : D:\sauvegarde, un dossier
''' que start.sh fait). Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class SauvegardeTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
        Directory.CreateDirectory(Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "d", "sauvegarde"))
    End Sub

    ' « Sauvegarde des données », confirmée : le zip est sur D:\sauvegarde avec les bases.
    <Test, Order(1)>
    Public Sub SauvegardeEcriteSurLaDestination()
        Dim zip As String = p.Sauvegarde(False)
        Assert.That(File.Exists(zip), [Is].True, p.Journal())
        ' Les noms des fichiers sont en clair dans le répertoire du zip.
        Assert.That(Text.Encoding.ASCII.GetString(File.ReadAllBytes(zip)), Does.Contain("altybase\basecom.mdb"))
    End Sub

    ' Sans accueil ouvert (comme dans Sauve Recup), la sauvegarde ne crée pas l'accueil : l'écran
    ' de sauvegarde reste devant, sans message. Une sauvegarde par lancement : celle-ci dans un
    ' Teltarex relancé.
    <Test, Order(2)>
    Public Sub SauvegardeSansAccueilGardeSonEcran()
        p = Pilote.JusquALAccueil()
        p.Sauvegarde(True)
        Assert.That(p.FenetreActive(), [Is].EqualTo("frmsauve"), p.Journal())
        Assert.That(p.Journal(), Does.Not.Contain("introuvable"))
    End Sub

    ' Une base changée après la sauvegarde : « Restauration des données » dans Teltarex la rend
    ' telle que la sauvegarde l'a prise, écrit la date de version dans la base locale rouverte, et
    ' l'écran reste devant.
    <Test, Order(3)>
    Public Sub RestaurationRendLaBaseSauvegardee()
        Dim basecom As String = Path.Combine(Pilote.Dossier(), "altybase", "basecom.mdb")
        Assert.That(NomDuMedecin(basecom, "CHANGE"), [Is].EqualTo("DEMONSTRATION"))
        p.Restauration()
        Assert.That(NomDuMedecin(basecom), [Is].EqualTo("DEMONSTRATION"), p.Journal())
        Assert.That(p.FenetreActive(), [Is].EqualTo("frmsauve"), p.Journal())
    End Sub

    ' Retour de Sauve Recup : FinPgm ferme les bases puis les fenêtres. L'écran de sauvegarde fermé
    ' avec elles ne rouvre pas les bases (Sauve Recup, qui ne les a jamais ouvertes, en montrait
    ' six messages avant de finir).
    <Test, Order(4)>
    Public Sub FinDuProgrammeNeRouvrePasLesBases()
        Assert.That(p.FinDepuisLaSauvegarde(), [Is].True, p.Journal())
    End Sub

    ' Une entrée d'un zip extraite avec un dossier de référence donné sans « \ » final : le
    ' fichier demandé est écrit à sa place.
    <Test, Order(5)>
    Public Sub ExtractionSansBarreFinaleEcritLeFichierDemande()
        Dim c As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c")
        File.Delete(Path.Combine(c, "zipessai.zip"))
        Using z As New IO.Compression.ZipArchive(File.Create(Path.Combine(c, "zipessai.zip")), IO.Compression.ZipArchiveMode.Create)
            Using w As New StreamWriter(z.CreateEntry("a.txt").Open())
                w.Write("essai")
            End Using
        End Using
        Assert.That(p.ExtraitDuZip("C:\zipessai.zip", "C:\zipessai\a.txt", "C:\zipessai"), [Is].True, p.Journal())
        Assert.That(File.ReadAllText(Path.Combine(c, "zipessai", "a.txt")), [Is].EqualTo("essai"))
    End Sub

    ' Un zip copié dans un autre : le zip copié est rendu, il peut être ouvert en écriture ensuite.
    <Test, Order(6)>
    Public Sub ZipCopieRendLeZipDOrigine()
        Dim c As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c")
        Dim origine As String = Path.Combine(c, "zipcopie.zip")
        File.Delete(origine)
        Using z As New IO.Compression.ZipArchive(File.Create(origine), IO.Compression.ZipArchiveMode.Create)
            z.CreateEntry("a.txt")
        End Using
        Using cible As New IO.Compression.ZipArchive(New MemoryStream(), IO.Compression.ZipArchiveMode.Update)
            BasZip.CopieZip(origine, cible)
            Assert.That(cible.Entries.Single().FullName, [Is].EqualTo("a.txt"))
        End Using
        Assert.DoesNotThrow(Sub() File.Open(origine, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose())
    End Sub

    ' Le nom du médecin 100 de la base, remplacé par nouveau s'il est donné.
    Private Shared Function NomDuMedecin(ByVal base As String, Optional ByVal nouveau As String = "") As String
        Dim db As DAO.Database = Nothing
        Teleservices.BaseUtil.OuvertureBase(db, base)
        Dim rs As DAO.Recordset = Teltarex.basSQL.SqlSelect(db, "medecin_base", "num = 100")
        Dim nom As String = rs.Fields("nom").Value
        rs.Close()
        If nouveau <> "" Then
            Teltarex.basSQL.SqlInit()
            Teltarex.basSQL.SqlAjout("nom", nouveau)
            Teltarex.basSQL.SqlUpdate(db, "medecin_base", "where num = 100")
        End If
        db.Close()
        Return nom
    End Function

End Class

Partial Public Class Pilote

    ' L'écran de sauvegarde (l'accueil d'abord fermé si sansAccueil), « Sauvegarde des données » et
    ' ses messages confirmés ; rend le chemin de ce système du zip sur D:\sauvegarde.
    Public Function Sauvegarde(ByVal sansAccueil As Boolean) As String
        RepondreAuxMessages()
        If sansAccueil Then SurLeFil("accueil fermé", Function()
                                                          Fenetre("frmmenu").Close()
                                                          Return Nothing
                                                      End Function)
        Dim f As Form = Ecran(500, "frmsauve")
        ClicJusquAuBout(f.Controls.Find("sauve", True)(0), 300)
        Return Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "d", "sauvegarde", SurLeFil("machine", Function() BasSysteme.NomMachine) & "_teltarex.zip")
    End Function

    ' L'écran de sauvegarde seul ouvert, comme dans Sauve Recup, puis ce que FinPgm fait avant son
    ' End (qui finirait aussi les tests) ; la fenêtre principale reste. Rend vrai si les bases sont
    ' restées fermées.
    Public Function FinDepuisLaSauvegarde() As Boolean
        RepondreAuxMessages()
        Return SurLeFil("fin", Function()
                                   For Each g As Form In Fenetre("FrmMdi").MdiChildren
                                       If g.Name <> "frmsauve" Then g.Close()
                                   Next
                                   Teleservices.Fisisv32.fermeForms = True
                                   BasBase.FermerBases()
                                   BasCommun.FermerForms("FrmMdi")
                                   Return BasCommun.db_com Is Nothing
                               End Function)
    End Function

    ' ExtraitFichierDansZipZip sur le fil du programme, ses messages confirmés.
    Public Function ExtraitDuZip(ByVal zip As String, ByVal fichier As String, ByVal reference As String) As Boolean
        RepondreAuxMessages()
        Return SurLeFil("extraction", Function()
                                          Using z As New IO.Compression.ZipArchive(File.OpenRead(zip))
                                              Return BasZip.ExtraitFichierDansZipZip(fichier, z, reference)
                                          End Using
                                      End Function)
    End Function

    ' « Restauration des données » de l'écran de sauvegarde, ses messages confirmés.
    Public Sub Restauration()
        RepondreAuxMessages()
        ClicJusquAuBout(Fenetre("frmsauve").Controls.Find("restaure", True)(0), 300)
    End Sub

End Class
