Option Strict Off

''' <summary>
''' Le bouton Retour d'un écran ouvert depuis l'accueil rend la main à l'accueil, dans Teltarex que
''' le Pilote mène jusqu'à l'accueil.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class RetourTests

    ' La réparation des bases (écran 102) ouverte depuis l'accueil, puis Retour.
    <Test>
    Public Sub RetourRendLAccueil()
        Dim p As Pilote = Pilote.JusquALAccueil()
        Assert.That(p.RetourDepuisReparation(), [Is].EqualTo("frmmenu"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend la fenêtre active après le clic sur Retour de l'écran 102.
    Public Function RetourDepuisReparation() As String
        RepondreAuxMessages()
        Dim f As frmreparation = Ecran(102, "frmreparation")
        ClicJusquAuBout(f.retour)
        AttendreQue("l'accueil", Function() FenetreActive() <> "frmreparation", 15)
        Return SurLeFil("fenêtre active", Function() FenetreActive())
    End Function

End Class
