Option Strict Off
Option Explicit On
''' <summary>
''' Code porteur de la CPS que la librairie Sesam Vitale demande pour la TLA (demandeCodePinTLA) :
''' codepin2 reçoit le code tapé et codepin2OK dit s'il a été donné (faux à l'annulation).
''' </summary>
Friend Class fcodepin2

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Click
        If Trim(Text1.Text) = "" Then
            Text1.Focus()
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub fcodepin2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        codepin2OK = (Me.DialogResult = System.Windows.Forms.DialogResult.OK)
        If codepin2OK Then codepin2 = Trim(Text1.Text)
    End Sub

End Class
