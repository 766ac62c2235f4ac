' Edits two text fields of the current tbPatient record: load fills the boxes through videsinull,
' OK writes them back, and cancel discards the edits.
Imports Teleservices.fonctionsCommunes

Public Class frmFacteursDeRisques


    Private Sub frmFacteursDeRisques_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me._ant_0.Text = videsinull(tbPatient("fact_famil"))
        Me._ant_1.Text = videsinull(tbPatient("fact_pro"))

    End Sub

    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        ' Edit must come before the field writes, and Update commits them before the form closes.
        tbPatient.Edit()
        tbPatient("fact_famil").Value = Me._ant_0.Text
        tbPatient("fact_pro").Value = Me._ant_1.Text
        tbPatient.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        Me.Close()
    End Sub

    Private Sub btAnnuler_Click(sender As Object, e As EventArgs) Handles btAnnuler.Click
        Me.Close()
    End Sub
End Class
