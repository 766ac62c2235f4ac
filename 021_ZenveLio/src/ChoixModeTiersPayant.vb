Option Strict Off
Option Explicit On

Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
''' <summary>
''' First choice of the AMO third-party payment: the answer is written to [options]
''' tiersPayantAMO (1 yes, 0 no). Closing the window answers nothing, and the question comes back
''' at the next start (the key stays absent).
''' </summary>
Partial Public Class ChoixModeTiersPayant
	Inherits System.Windows.Forms.Form

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		WritePrivateProfileString("options", "tiersPayantAMO", "1", tcecini)
		Me.DialogResult = System.Windows.Forms.DialogResult.Yes
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		WritePrivateProfileString("options", "tiersPayantAMO", "0", tcecini)
		Me.DialogResult = System.Windows.Forms.DialogResult.No
	End Sub
End Class
End Namespace
