Option Strict Off

''' <summary>
''' Le rapport d'un test du diagnostic de la transmission ouvert dans le bloc-notes (stubs/notepad,
''' qui note le fichier dans notepad.txt à la racine des lecteurs), et l'écran des prescriptions
''' ouvert du menu après la saisie du code de la carte CPS ; dans Teltarex que le Pilote mène
''' jusqu'à l'accueil.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class RapportEtCodeCpsTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' « Tester la Boite aux lettres (POP3) », puis son voyant : le bloc-notes montre son rapport.
    <Test, Order(1)>
    Public Sub RapportDuDiagnosticDansLeBlocNotes()
        Dim rapport As String = p.RapportDuDiagnostic()
        Assert.That(rapport, Does.EndWith("POP.log"), p.Journal())
        Assert.That(File.Exists(rapport), [Is].True, rapport)
    End Sub

    ' frmcodecps laisse le code de la carte dans tampon(0) : Prescriptions > Médicaments ouvre
    ' pourtant l'écran des prescriptions, son contenu affiché.
    <Test, Order(2)>
    Public Sub PrescriptionsApresLeCodeCps()
        Assert.That(p.PrescriptionsApresLeCodeCps("1234"), [Is].EqualTo("FrmOrdonnance"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend le fichier que le bloc-notes a reçu du voyant de la boîte aux lettres, son test fait.
    Public Function RapportDuDiagnostic() As String
        RepondreAuxMessages()
        Dim notes As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "notepad.txt")
        File.Delete(notes)
        MenuINS("DiagnosticTransmissionToolStripMenuItem")
        AttendreQue("le diagnostic", Function() Ouverte("FormDiag") IsNot Nothing)
        Dim f As Form = Fenetre("FormDiag")
        ClicJusquAuBout(f.Controls.Find("_btnTest_0", True)(0), 120)
        ClicJusquAuBout(f.Controls.Find("_vert_0", True)(0))
        AttendreQue("le bloc-notes", Function() File.Exists(notes))
        SurLeFil("fermer", Function()
                               f.Close()
                               Return Nothing
                           End Function)
        Return Split(File.ReadAllLines(notes)(0), " ", 3)(2)
    End Function

    ' Un patient fait à l'écran, le code de la carte resté dans tampon(0), puis Prescriptions >
    ' Médicaments : rend l'écran actif une fois son message d'attente ôté.
    Public Function PrescriptionsApresLeCodeCps(ByVal code As String) As String
        RepondreAuxMessages()
        CreerPuisRetrouverPatient("CODECPS", "PAUL", "01/02/1960")
        AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        SurLeFil("le code", Function()
                                BasCommun.tampon(0) = code
                                Return Nothing
                            End Function)
        MenuINS("menu_prescription_ordo")
        AttendreQue("l'écran des prescriptions", Function() Ouverte("FrmOrdonnance") IsNot Nothing AndAlso Not Fenetre("FrmOrdonnance").Controls.Find("LMessage", True)(0).Visible)
        Return FenetreActive()
    End Function

End Class

Partial Public Class TeleservicesLpsTests

    ' « Droits (ADR) » d'un second patient, après celui de DroitsADR dans le même programme : ses
    ' droits à lui (la réponse de la première demande empêchait toute autre).
    <Test, Order(6)>
    Public Sub DroitsADRDUnSecondPatient()
        Assert.That(p.DroitsADR("DURAND", "PIERRE", "05/11/1948", "1 48 11 69 123 045", "33"), Does.Contain("droits du 01/01/2024 au 31/12/2028"), p.Journal())
    End Sub

End Class
