Option Strict Off

''' <summary>
''' Les statistiques (frmstat), dans Teltarex que le Pilote mène jusqu'à l'accueil, après une
''' consultation cotée. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class StatistiquesTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Une consultation cotée C enregistrée ; « Nb d'actes » de l'année, Calculer : le total en
    ' compte une.
    <Test>
    Public Sub NombreDActesCompteLaConsultation()
        p.ConsultationEnregistree("ACTES", "Luc", "Toux", "Angine", "C")
        Assert.That(p.NombreDActes(), [Is].EqualTo("1"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend le total de l'année du tableau de « Nb d'actes ».
    Public Function NombreDActes() As String
        RepondreAuxMessages()
        Dim f As frmstat = Ecran(109, "frmstat")
        SurLeFil("Nb d'actes", Function()
                                   For i As Integer = 0 To f.cnom.Items.Count - 1
                                       If f.cnom.GetItemText(f.cnom.Items(i)) = "Nb d'actes" Then f.cnom.SelectedIndex = i
                                   Next
                                   Return Nothing
                               End Function)
        ClicJusquAuBout(f.bcalculer)
        Return SurLeFil("total", Function() f.tableau.get_TextMatrix(1, f.tableau.Cols - 1))
    End Function

End Class
