' Fixed-size dialog, centred on its owner, that shows on two lines the closing date and reason of
' the patient's DMP. Its Fermer button returns OK and answers Enter.
Option Compare Text

''' <summary>
''' Why and when the patient's record was closed; the caller sets infosdmp before showing it.
''' </summary>
Public Class frmCloseInfos
    Inherits Form

    Public infosdmp As DMPLibrary.ServicesDMP.CreationPatient.tInfosDMP
    Private lblInfos As New Label With {.Location = New Point(12, 12), .AutoSize = True}

    Public Sub New()
        Text = "DMP fermé"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(400, 110)
        Controls.Add(lblInfos)
        Dim ok As New Button With {.Text = "Fermer", .DialogResult = DialogResult.OK, .Location = New Point(310, 76)}
        Controls.Add(ok)
        AcceptButton = ok
    End Sub

    Private Sub frmCloseInfos_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' This is read at Load, so infosdmp must be set before showing. Both values are joined as
        ' they come, with the date unformatted.
        lblInfos.Text = "Date de fermeture : " & infosdmp.dateFermeture & vbCrLf & "Motif : " & infosdmp.motifFermeture
    End Sub
End Class
