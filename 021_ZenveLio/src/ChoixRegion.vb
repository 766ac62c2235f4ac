Option Strict Off
Option Explicit On

Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
''' <summary>
''' Region of the practice, written to [reclamation] codeRegion on two digits; "00" (the default)
''' means not chosen yet, so trtPremierChoixRegion asks again at the next start.
''' </summary>
Partial Public Class ChoixRegion
	Inherits System.Windows.Forms.Form

	Private Sub ChoixRegion_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim lu As String = New String(" "c, 256)
		Dim n As Integer = GetPrivateProfileString("reclamation", "codeRegion", "00", lu, 255, tcecini)
		If Microsoft.VisualBasic.Left(lu, n) <> "00" Then Text1.Text = Microsoft.VisualBasic.Left(lu, n)
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If Not IsNumeric(Text1.Text) OrElse Val(Text1.Text) < 1 OrElse Val(Text1.Text) > 99 OrElse InStr(Text1.Text, ".") + InStr(Text1.Text, ",") > 0 Then
			MsgBox("Indiquez le code de la région sur deux chiffres.", MsgBoxStyle.Exclamation)
			Text1.Focus()
			Exit Sub
		End If
		WritePrivateProfileString("reclamation", "codeRegion", CInt(Val(Text1.Text)).ToString("00"), tcecini)
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
End Class
End Namespace
