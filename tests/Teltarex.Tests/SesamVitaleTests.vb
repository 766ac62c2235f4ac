Option Strict Off

''' <summary>
''' L'écran Sesam Vitale et la cotation, dans Teltarex que le Pilote mène jusqu'à l'accueil, sans
''' lecteur de cartes. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class SesamVitaleTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' « Etats des LOTS » s'ouvre à sa taille par défaut (629 × 404 pixels, gardés en twips dans
    ' tcsoin.ini [inbox]), non sur une ligne de quelques pixels.
    <Test, Order(1)>
    Public Sub FenetreDesLotsASaTaille()
        Assert.That(p.SesamVitaleDepuisLAccueil(), [Is].EqualTo("frmcompta_fse|True"), p.Journal())
        Assert.That(p.TailleDesLots(), [Is].EqualTo("629x404"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « largeur x hauteur » de la fenêtre des lots ouverte de l'écran Sesam Vitale, puis la ferme.
    Public Function TailleDesLots() As String
        Dim bouton As Control = Fenetre("frmcompta_fse").Controls.Find("_bouton_1", True)(0)
        SurLeFil("clic sur _bouton_1", Function() Cliquer({bouton}))
        Dim f As Form = Nothing
        AttendreQue("OutBox", Function()
                                  f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(g) g.GetType().Name = "OutBox" AndAlso g.Visible)
                                  Return f IsNot Nothing
                              End Function)
        Dim lu As String = SurLeFil("taille", Function() f.Width & "x" & f.Height)
        ClicJusquAuBout(ControlesDe(f).First(Function(c) TypeOf c Is Button And c.Text = "&Fermer"))
        AttendreQue("la fin du clic sur _bouton_1", Function() Not enCours.Contains(bouton))
        Return lu
    End Function

End Class
