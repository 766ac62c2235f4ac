Option Strict Off
Option Explicit On

Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
''' <summary>
''' Automatic update of the conventions: the mailbox folder where the convention and grouping
''' files arrive ([inbox] balconvpath, under [general] balpath, read by
''' TransTraiterTousFichiersConvention_BALconv) and [general] afficheconventionunique (the AMC
''' directory's choice is shown even for one result). "Importer maintenant" processes the files
''' waiting there, each through frmimptab.
''' </summary>
Partial Public Class ParamImportConventions
	Inherits System.Windows.Forms.Form

	Private Sub ParamImportConventions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim s As String = New String(" "c, 256)
		Dim n As Integer = GetPrivateProfileString("inbox", "balconvpath", "Conv\", s, 255, tcecini)
		Text1.Text = Microsoft.VisualBasic.Left(s, n)
		Check1.Checked = GetPrivateProfileint("general", "afficheconventionunique", 0, tcecini) = 1
	End Sub

	Private Sub enregistrer()
		Dim dossier As String = Trim(Text1.Text)
		If dossier <> "" And Microsoft.VisualBasic.Right(dossier, 1) <> "\" Then dossier = dossier & "\"
		WritePrivateProfileString("inbox", "balconvpath", dossier, tcecini)
		WritePrivateProfileString("general", "afficheconventionunique", If(Check1.Checked, "1", "0"), tcecini)
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If Trim(Text1.Text) = "" Then
			MsgBox("Indiquez le dossier des fichiers reçus.", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		enregistrer()
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		If Trim(Text1.Text) = "" Then Exit Sub
		enregistrer()
		Transmit.TransTraiterTousFichiersConvention_BALconv()
	End Sub
End Class
End Namespace
