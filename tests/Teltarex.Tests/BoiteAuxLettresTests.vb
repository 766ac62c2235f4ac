Option Strict Off

''' <summary>
''' La boîte aux lettres (frmtransfert, écran 700), ouverte depuis l'accueil de Teltarex que le
''' Pilote mène jusqu'à l'accueil. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class BoiteAuxLettresTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Retour : l'accueil revient, avec son contenu.
    <Test>
    Public Sub RetourRendLAccueil()
        Assert.That(p.RetourDeLaBoiteAuxLettres(), [Is].EqualTo("frmmenu|True"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « fenêtre active|contenu de l'accueil visible ».
    Public Function RetourDeLaBoiteAuxLettres() As String
        RepondreAuxMessages()
        Dim f As frmtransfert = Ecran(700, "frmtransfert")
        ClicJusquAuBout(f.retour)
        Dim accueil As Func(Of Boolean) = Function() FenetreActive() = "frmmenu" AndAlso Fenetre("frmmenu").Controls.Find("tout", False).All(Function(t) t.Visible)
        Dim limite As Date = Now.AddSeconds(15)
        Do Until CBool(SurLeFil("accueil", Function() accueil())) Or Now > limite
            Thread.Sleep(200)
        Loop
        Return SurLeFil("accueil", Function() FenetreActive() & "|" & accueil())
    End Function

End Class
