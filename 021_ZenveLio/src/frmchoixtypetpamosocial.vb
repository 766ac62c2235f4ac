Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' ACS third-party payment of the current situation: OK means coordinated by the AMO
''' (optionTPACS 0), No the other way (1). The caller asks again while the answer is Cancel.
''' </summary>
Partial Public Class frmchoixtypetpamosocial
	Inherits System.Windows.Forms.Form

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.No
	End Sub
End Class
End Namespace
