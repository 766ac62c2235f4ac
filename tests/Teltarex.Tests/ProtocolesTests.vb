Option Strict Off

''' <summary>
''' La création des protocoles (frmmaquette ouvert comme écran 105, « Création des protocoles »),
''' dans Teltarex que le Pilote mène jusqu'à l'accueil. Chaque attente a sa limite et échoue avec le
''' journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ProtocolesTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Création des protocoles : le protocole vierge (fiche 1) à l'écran, Enregistrer, le nom du
    ' nouveau protocole donné : le protocole est dans la base.
    <Test>
    Public Sub ProtocoleCree()
        Assert.That(p.ProtocoleCree("Suivi tension"), [Is].EqualTo(1), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend le nombre de protocoles de ce nom dans maquette_base.
    Public Function ProtocoleCree(ByVal nom As String) As Integer
        RepondreAuxMessages()
        Dim f As frmmaquette = Ecran(105, "frmmaquette")
        SurLeFil("clic sur enregistre", Function() Cliquer({f.enregistre}))
        Dim saisie As Form = Nothing
        AttendreQue("le nom du protocole", Function()
                                               saisie = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(g) g.GetType() Is GetType(Form) AndAlso g.Visible)
                                               Return saisie IsNot Nothing Or Not enCours.Contains(f.enregistre)
                                           End Function)
        If saisie IsNot Nothing Then
            SurLeFil("nom", Function()
                                saisie.Controls.OfType(Of TextBox).First().Text = nom
                                Return Cliquer({saisie.AcceptButton})
                            End Function)
        End If
        AttendreQue("la fin de l'enregistrement", Function() Not enCours.Contains(f.enregistre))
        Return SurLeFil("relecture", Function() basSQL.SqlSelect(BasCommun.db_com, "maquette_base", "nom = '" & nom & "'").RecordCount)
    End Function

End Class
