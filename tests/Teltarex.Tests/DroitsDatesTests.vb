Option Strict Off

''' <summary>
''' Les dates des ALD dans l'écran des droits du patient (frmiris, onglet AMO - ALD), dans Teltarex
''' que le Pilote mène jusqu'à l'accueil. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class DroitsDatesTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' « Début ALD 1 » : une date fausse tapée, la case quittée, puis quittée à nouveau : un seul
    ' « Saisir à nouveau la date », la case a repris son texte d'avant (vide).
    <Test, Order(1)>
    Public Sub DateFausseRefuseeUneFois()
        Assert.That(p.DateAldRefusee("DATES", "Marc", "32/13/2025"), [Is].EqualTo("1|"), p.Journal())
    End Sub

    ' Début puis fin de l'ALD 1, dans l'ordre : les deux dates restent visibles (couleur opaque).
    <Test, Order(2)>
    Public Sub DatesDeLAldVisibles()
        Assert.That(p.OpaciteDesDatesAld("01/01/2025", "31/12/2030"), [Is].EqualTo("255|255"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' La case quittée comme par un clic ailleurs : le commentaire de l'ALD prend le focus.
    ' Le message d'une date refusée a sa réponse (Regarder) pendant la sortie.
    Private Sub QuitterLaCase(ByVal f As Object, ByVal c As Control)
        SurLeFil("entrée", Function() c.Focus())
        SurLeFil("sortie", Function() f.commentaire.Focus())
    End Sub

    ' Rend « messages 'Saisir à nouveau' | texte de la case ».
    Public Function DateAldRefusee(ByVal nom As String, ByVal prenom As String, ByVal dateFausse As String) As String
        Dim f As Object = EcranDesDroits(nom, prenom)
        Dim debut As Control = SurLeFil("onglet ALD", Function()
                                                          f.tabSesam.SelectedIndex = 1
                                                          Return f.debald(0)
                                                      End Function)
        Dim avant As Integer = Journal().Split({"Saisir à nouveau"}, StringSplitOptions.None).Length
        SurLeFil("entrée", Function() debut.Focus())
        SurLeFil("date fausse", Function()
                                    debut.Text = dateFausse
                                    Return Nothing
                                End Function)
        QuitterLaCase(f, debut)
        QuitterLaCase(f, debut)
        Return (Journal().Split({"Saisir à nouveau"}, StringSplitOptions.None).Length - avant) & "|" & SurLeFil("texte", Function() debut.Text)
    End Function

    ' Rend « alpha de la couleur du début | alpha de celle de la fin ».
    Public Function OpaciteDesDatesAld(ByVal debut As String, ByVal fin As String) As String
        Dim f As Object = Fenetre("frmiris")
        Dim d As Control = SurLeFil("début", Function() f.debald(0))
        Dim e As Control = SurLeFil("fin", Function() f.finald(0))
        SurLeFil("entrée", Function() d.Focus())
        SurLeFil("début", Function()
                              d.Text = debut
                              Return Nothing
                          End Function)
        QuitterLaCase(f, d)
        SurLeFil("entrée", Function() e.Focus())
        SurLeFil("fin", Function()
                            e.Text = fin
                            Return Nothing
                        End Function)
        QuitterLaCase(f, e)
        Return SurLeFil("couleurs", Function() d.ForeColor.A & "|" & e.ForeColor.A)
    End Function

End Class
