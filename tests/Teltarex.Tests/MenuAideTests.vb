Option Strict Off

''' <summary>
''' Le menu « ? » de Teltarex que le Pilote mène jusqu'à l'accueil.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class MenuAideTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' « Mode d'emploi » ouvre le dossier de la documentation dans l'explorateur de Windows (sa
    ' doublure, près des programmes, note le dossier reçu dans explorer.txt).
    <Test>
    Public Sub ModeDEmploiOuvreLaDocumentation()
        Dim note As String = Path.Combine(Pilote.Dossier(), "explorer.txt")
        File.Delete(note)
        p.ModeDEmploi()
        Dim limite As Date = Now.AddSeconds(30)
        Do Until File.Exists(note) OrElse Now > limite
            Thread.Sleep(200)
        Loop
        Assert.That(File.Exists(note), [Is].True, p.Journal())
        Assert.That(File.ReadAllText(note).Trim(), [Is].EqualTo("C:\teltarex\Documentation\"))
    End Sub

End Class

Partial Public Class Pilote

    Public Sub ModeDEmploi()
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        SurLeFil("Mode d'emploi", Function()
                                      mdi.menu_aide_modeemploi.PerformClick()
                                      Return Nothing
                                  End Function)
    End Sub

End Class
