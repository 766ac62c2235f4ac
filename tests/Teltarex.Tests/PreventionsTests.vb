Option Strict Off

''' <summary>
''' Les préventions du patient (Frmblocnote, grille des vaccins), dans Teltarex que le Pilote mène
''' jusqu'à l'accueil, pour un patient fait à l'écran. Chaque attente a sa limite et échoue avec le
''' journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class PreventionsTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Dans la grille des vaccins, Tab relâché ne demande rien ; Suppr demande la suppression du
    ' vaccin (Non y répond).
    <Test>
    Public Sub SeuleSupprDemandeLaSuppression()
        Assert.That(p.SuppressionDemandee("VACCIN", "Paul", Keys.Tab) & "|" & p.SuppressionDemandee("", "", Keys.Delete), [Is].EqualTo("False|True"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend si la demande de suppression s'est ouverte au relâché de la touche (elle est fermée par
    ' Non) ; sans nom, sur l'écran déjà ouvert.
    Public Function SuppressionDemandee(ByVal nom As String, ByVal prenom As String, ByVal touche As Keys) As Boolean
        If nom <> "" Then
            CreerPuisRetrouverPatient(nom, prenom, "01/02/1970")
            AttendreQue("le dossier du patient", Function() PatientFait(), 120)
        End If
        Dim f As Frmblocnote = Ecran(202, "frmblocnote")
        SurLeFil("touche", Function()
                               f.GridParamGauche.CurrentCell = f.GridParamGauche(0, 0)
                               Return f.BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.GridParamGauche, New Object() {New KeyEventArgs(touche)})))
                           End Function)
        Thread.Sleep(2000)
        Dim demande As Form = Ouverte("messageSupressionLigneVaccin")
        If demande IsNot Nothing Then ClicJusquAuBout(demande.Controls.Find("Button2", True)(0))
        Return demande IsNot Nothing
    End Function

End Class
