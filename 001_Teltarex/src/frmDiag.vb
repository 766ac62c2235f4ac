' Dialog form whose load, activate, deactivate and close events are each handed to a matching
' shared routine in bascommun_frm, with the form itself as argument. The OK button is the only
' shown way out: it hides the form, then closes it.
Option Strict Off
Option Explicit On
Partial Friend Class frmDiag
    Inherits System.Windows.Forms.Form

    Public KEcran As Double
    Public KEcranHorizontal As Double
    Public Sub frmDiag_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Activated
        bascommun_frm.DebutFormActivate(Me)
        System.Windows.Forms.Cursor.Current = Cursors.Arrow 'remet le curseur par defaut 
    End Sub
    Public Sub frmDiag_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Load
        bascommun_frm.DebutFormLoad(Me, False)
    End Sub
    Private Sub ok_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ok.Click
        ' Close after Hide raises FormClosed, so FinFormUnload still runs for this form when the
        ' user clicks OK.
        Me.Hide()
        Me.Close()
    End Sub
    Public Sub frmDiag_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Deactivate
        bascommun_frm.FinFormDeactivate(Me, "")
    End Sub
    Public Sub frmDiag_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        bascommun_frm.FinFormUnload(Me)
    End Sub
End Class
