Option Strict Off

''' <summary>
''' Le démarrage et l'accueil de Teltarex que le Pilote mène jusqu'à l'accueil, avec le Teltarex.ini
''' du modèle. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class AccueilTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Le contrôle de version du framework que fait le démarrage (clé Release de .NET 4.x) passe :
    ' pas d'avertissement « version du framework .NET < à la version 4.6.2 ».
    <Test>
    Public Sub FrameworkReconnu()
        Assert.That(p.FrameworkReconnu(), [Is].True, p.Journal())
    End Sub

    ' Chaque bouton de l'accueil, la troisième colonne comprise, tient dans la fenêtre principale.
    <Test>
    Public Sub BoutonsDeLAccueilDansLaFenetre()
        Assert.That(p.BoutonsHorsDeLaFenetre(), [Is].Empty, p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    Public Function FrameworkReconnu() As Boolean
        Return SurLeFil("framework", Function() ZenveLio.interface_entree_generale_librairie.TesterVersionFramework())
    End Function

    ' Rend les textes des boutons visibles de l'accueil dont le bord droit passe celui de la zone
    ' des fenêtres.
    Public Function BoutonsHorsDeLaFenetre() As String
        Return SurLeFil("boutons", Function()
                                       Dim mdi As Form = Fenetre("FrmMdi")
                                       Dim zone As Control = mdi.Controls.OfType(Of MdiClient)().First()
                                       Dim boutons As New List(Of Control)
                                       TousLesBoutons(Fenetre("frmmenu"), boutons)
                                       Return String.Join(", ", boutons.Where(Function(b) zone.RectangleToClient(b.RectangleToScreen(b.ClientRectangle)).Right > zone.ClientSize.Width).Select(Function(b) b.Text))
                                   End Function)
    End Function

End Class
