' Shows the reader's answer lines in List1 when the window opens and again on each click of
' Command1, with a wait cursor while the reader is queried.
Option Strict Off
Option Explicit On

Namespace ZenveLio
''' <summary>
''' What the SESAM-Vitale reader tells of itself (mInfos.getInfosLecteur: date, versions,
''' maker, software); empty when no reader answers.
''' </summary>
Partial Public Class lecteur
	Inherits System.Windows.Forms.Form

	Private Sub lecteur_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Load runs the same query as the button, so the list is filled without a click.
		Command1_Click(Command1, New System.EventArgs())
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		List1.Items.Clear()
		Dim dateHeure As String = ""
		Dim constructeur As String = ""
		Try
			For Each l As String In mInfos.getInfosLecteur(Teleservices.Fisisv32.FISISV_VersionNumber(), dateHeure, constructeur)
				List1.Items.Add(l)
			Next
		Catch ex As Exception
			' A failing reader call becomes one list line instead of an error, so the cursor is
			' still reset below.
			List1.Items.Add("Lecteur injoignable : " & ex.Message)
		End Try
		' Only when the call returned no lines and raised nothing does the list get this single
		' message.
		If List1.Items.Count = 0 Then List1.Items.Add("Le lecteur ne répond pas.")
		Cursor = System.Windows.Forms.Cursors.Default
	End Sub
End Class
End Namespace
