Option Strict Off

''' <summary>
''' Le règlement d'une consultation (frmrecette) et la vérification des impayés des recettes
''' (frmcompta), dans Teltarex que le Pilote mène jusqu'à l'accueil. Chaque attente a sa limite et
''' échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ReglementsTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' La consultation cotée C, réglée par chèque ; « Vérification des impayés » : sa facture reste
    ' reliée à la recette (payée).
    <Test>
    Public Sub PayeeParChequeResteReglee()
        p.ConsultationEnregistree("CHEQUE", "Luc", "Toux", "Angine", "C")
        Assert.That(p.RecetteApresVerification(), [Is].GreaterThan(0), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend le numéro de recette de la facture de la consultation après la vérification.
    Public Function RecetteApresVerification() As Integer
        RepondreAuxMessages()
        Dim c As frmconsult = Fenetre("frmconsult")
        Dim num As Integer = SurLeFil("consultation", Function() c.n_data)
        Dim r As frmrecette = Ecran(208, "frmrecette")
        SurLeFil("chèque", Function()
                               r._mode_3.Checked = True
                               GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(r._mode_3, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                               Return Nothing
                           End Function)
        ClicJusquAuBout(r.enregistre)
        Dim compta As frmcompta = Ecran(400, "frmcompta")
        ClicJusquAuBout(compta._bouton_9)
        Return SurLeFil("relecture", Function()
                                         Dim impaye As Integer = basSQL.SqlSelect(BasCommun.db_consult, "consult_data", "num = " & num).Fields("num_impaye").Value
                                         Return basSQL.SqlSelect(BasCommun.db_pat, "impaye_data", "num = " & impaye).Fields("num_recette").Value
                                     End Function)
    End Function

End Class
