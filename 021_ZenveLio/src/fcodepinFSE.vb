Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' PIN of the CPS for signing the batch: Declarat.codepinFSE gets the code typed, or Chr(0) when
''' the window is cancelled or closed (the sending then stops, SignFSE.BoutonsEnvoi).
''' </summary>
Partial Public Class fcodepinFSE
	Inherits System.Windows.Forms.Form

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If Trim(Text1.Text) = "" Then
			Text1.Focus()
			Exit Sub
		End If
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub fcodepinFSE_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
			codepinFSE = Trim(Text1.Text)
		Else
			codepinFSE = Chr(0)
		End If
	End Sub
End Class
End Namespace
