Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' Days (and period) of a regular replacement, in the form remplacementautoriseunjour reads from
''' remplacant.datesremplacement: seven O/N flags from Monday to Sunday, then optionally the first
''' and last day as yyyyMMdd (23 characters). affiche shows rcritremp; OK puts the new value back
''' in rcritremp and the caller stores it.
''' </summary>
Partial Public Class definitionremplacementregulier
	Inherits System.Windows.Forms.Form

	Public rcritremp As String = ""

	Private Function jours() As System.Windows.Forms.CheckBox()
		Return New System.Windows.Forms.CheckBox() {Check1, Check2, Check3, Check4, Check5, Check6, Check7}
	End Function

	Public Sub affiche()
		Dim j() As System.Windows.Forms.CheckBox = jours()
		' Fewer than seven characters means every day.
		For i As Integer = 0 To 6
			j(i).Checked = Len(rcritremp) < 7 OrElse Mid(rcritremp, i + 1, 1) = "O"
		Next
		Check8.Checked = Len(rcritremp) = 23
		If Check8.Checked Then
			Text1.Text = Mid(rcritremp, 14, 2) & "/" & Mid(rcritremp, 12, 2) & "/" & Mid(rcritremp, 8, 4)
			Text2.Text = Mid(rcritremp, 22, 2) & "/" & Mid(rcritremp, 20, 2) & "/" & Mid(rcritremp, 16, 4)
		Else
			Text1.Text = ""
			Text2.Text = ""
		End If
		Check8_CheckedChanged(Check8, New System.EventArgs())
	End Sub

	Private Sub Check8_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check8.CheckedChanged
		Text1.Enabled = Check8.Checked
		Text2.Enabled = Check8.Checked
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim r As String = ""
		For Each c As System.Windows.Forms.CheckBox In jours()
			r = r & If(c.Checked, "O", "N")
		Next
		If Check8.Checked Then
			If Not IsDate(Text1.Text) Or Not IsDate(Text2.Text) Then
				MsgBox("Indiquez les dates de début et de fin (jj/mm/aaaa).", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
			If CDate(Text2.Text) < CDate(Text1.Text) Then
				MsgBox("La fin de la période précède son début.", MsgBoxStyle.Exclamation)
				Exit Sub
			End If
			r = r & CDate(Text1.Text).ToString("yyyyMMdd") & CDate(Text2.Text).ToString("yyyyMMdd")
		End If
		rcritremp = r
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
End Class
End Namespace
