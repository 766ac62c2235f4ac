Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' Fund of the practitioner: chargementcaissepraticien proposes one in caisse and reads back the
''' number typed, which ControleCaissePraticien must accept before the window closes.
''' </summary>
Partial Public Class frmChoixCaisse
	Inherits System.Windows.Forms.Form

	Public Property caisse() As String
		Get
			Return Text1.Text
		End Get
		Set(ByVal value As String)
			Text1.Text = value
		End Set
	End Property

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If Not ControleCaissePraticien(Trim(Text1.Text)) Then
			MsgBox("Le numéro de caisse doit comporter trois chiffres.", MsgBoxStyle.Exclamation)
			Text1.Focus()
			Exit Sub
		End If
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
End Class
End Namespace
