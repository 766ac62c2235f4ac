Option Strict Off

Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Le démarrage de Teltarex par son Sub Main, sur un lecteur C: neuf garni comme start.sh le fait
''' (le programme et les données livrées dans C:\teltarex). Le programme tourne dans un domaine
''' d'application dont c'est le dossier : il y prend son nom (Teltarex) et son Teltarex.ini.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class DemarrageTests

    <Test>
    Public Sub MainCommunPuisConnexionDemoJusquAuxMenusDeLAccueil()
        Dim p As Pilote = Pilote.JusquALAccueil()
        Dim journal As String = p.Journal()
        Dim install As String = Pilote.Dossier()

        ' MainCommun a créé les dossiers de Teltarex.ini et sauvé celui-ci.
        For Each d As String In {"AltySauve", "temp", "altybase/basedoc", "altybase/basecour", "boutons", "Documentation", "etalon/import", "Modeles", "sesam"}
            Assert.That(Directory.Exists(Path.Combine(install, d)), [Is].True, d)
        Next
        Assert.That(File.Exists(Path.Combine(install, "Controles.ini")), [Is].True)
        Assert.That(File.Exists(Path.Combine(install, "AltySauve", "Teltarex.ini")), [Is].True)
        ' La connexion : le médecin 100 en démonstration, sa base faite du modèle.
        Assert.That(File.Exists(Path.Combine(install, "altybase", "baseloc1.mdb")), [Is].True)
        Assert.That(p.Valeur("BasCommun", "Medecin.NumMedecin"), [Is].EqualTo("100"), journal)
        Assert.That(p.Valeur("BasSysteme", "flg_demo"), [Is].EqualTo("True"), journal)
        ' L'accueil : niveau 0 des menus.
        Assert.That(p.Valeur("bascommun_frm", "NumMenu"), [Is].EqualTo("0"), journal)
        Assert.That(p.FenetreActive(), [Is].EqualTo("frmmenu"), journal)
        Assert.That(p.MenusVisibles(), [Is].EqualTo(MenusAccueil), journal)
    End Sub

    <Test>
    Public Sub UnPatientCreeALEcranSeRetrouveParSonNom()
        Dim p As Pilote = Pilote.JusquALAccueil()
        p.CreerPuisRetrouverPatient("MARTINEZ", "Lucie", "14/07/1981")
        Dim limite As Date = Now.AddMinutes(2)
        Do Until p.PatientFait() Or p.Arrete() Or Now > limite
            Thread.Sleep(250)
        Loop
        Dim journal As String = p.Journal()
        Assert.That(p.PatientFait(), [Is].True, journal)
        Assert.That(p.Erreurs(), [Is].EqualTo(0), journal)
        Dim r() As String = p.PatientResultat().Split("|"c)
        ' Le premier dossier créé suit les dossiers réservés (0, 1 et le séparateur 100).
        Assert.That(CInt(r(0)), [Is].GreaterThan(100), journal)
        Assert.That(r(1), [Is].EqualTo(r(0)), journal)
        Assert.That(r(2), [Does].StartWith("MARTINEZ Lucie"), journal)
        Assert.That(r(3), [Is].EqualTo("MARTINEZ Lucie 14/07/1981"), journal)
        Assert.That(p.Valeur("BasCommun", "patient.NumPatient"), [Is].EqualTo(r(0)), journal)
    End Sub

    ' À la connexion, un code fixe tapé au lieu du code du médecin n'active pas OK ; le code
    ' « Démo » du médecin ouvre ensuite la session.
    <Test>
    Public Sub UnCodeFixeNOuvrePasLaSession()
        Dim install As String = Pilote.Dossier()
        Pilote.Installer(install)
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install, .ConfigurationFile = Path.Combine(install, "Teltarex.exe.config")})
        Dim p As Pilote = CType(domaine.CreateInstanceFromAndUnwrap(GetType(Pilote).Assembly.Location, GetType(Pilote).FullName), Pilote)
        p.LancerAuxCodesFixes()
        Pilote.Lances.Add(p)
        Dim limite As Date = Now.AddMinutes(4)
        Do Until p.Termine() Or p.Arrete() Or Now > limite
            Thread.Sleep(250)
        Loop
        Assert.That(p.CodesFixes(), [Is].EqualTo("Sherpa:False Sherpa_démo:False teltarex:False"), p.Journal())
        Assert.That(p.Termine(), [Is].True, p.Journal())
    End Sub

    ' Les menus de l'accueil d'un médecin en démonstration (maj_menu, niveau 0).
    Private Const MenusAccueil As String = "mnuMaj mnuAssistance menu_aide menu_vide"

End Class

Partial Public Class Pilote

    ' « code:OK actif » de chaque code fixe tapé à l'écran de connexion.
    Private codesTapes As String

    ' Lancer, dont la minuterie tape d'abord les codes fixes à la connexion, puis efface le code.
    Public Sub LancerAuxCodesFixes()
        Lancer(Function()
                   Dim f As Form = Ouverte("frmInfofond")
                   If f Is Nothing OrElse codesTapes IsNot Nothing OrElse Not Champ(f, "T_code").Visible Then Return False
                   Dim l As New List(Of String)
                   For Each code As String In {"Sherpa", "Sherpa_démo", "teltarex"}
                       Champ(f, "T_code").Text = code
                       l.Add(code & ":" & Champ(f, "okay1").Enabled)
                   Next
                   Champ(f, "T_code").Text = ""
                   codesTapes = String.Join(" ", l)
                   Return False
               End Function)
    End Sub

    Public Function CodesFixes() As String
        Return codesTapes
    End Function

End Class
