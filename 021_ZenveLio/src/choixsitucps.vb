Option Strict Off
Option Explicit On

Imports Teleservices.structures_publiques_cps

Namespace ZenveLio
''' <summary>
''' Choice of the situation of the CPS card read (situcps 1 to indbcps - 1): OK loads it with
''' chargerSituationCps, which sets situec. When the library refuses the card or situation outright
''' (it raises an error), erreurCritique is set and the caller stops the program. Cancel keeps the
''' current situation.
''' </summary>
Partial Public Class choixsitucps
	Inherits System.Windows.Forms.Form

	Public erreurCritique As Boolean

	Private Sub choixsitucps_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' At most ten situations are kept (situcps(1 To 10)).
		If indbcps > 11 Then indbcps = 11
		List1.Items.Clear()
		For i As Integer = 1 To indbcps - 1
			List1.Items.Add(situcps(i).Fields(CPS_IDENT_STRUCTURE) & " " & situcps(i).Fields(CPS_CODE_CONVENTION) & " " & situcps(i).Fields(CPS_IDENT_FACTURATION) & " " & bloc1cps.Fields(CPS_NOM) & " " & situcps(i).Fields(CPS_ZONE_IK))
		Next
		If situec >= 1 And situec <= List1.Items.Count Then
			List1.SelectedIndex = situec - 1
		ElseIf List1.Items.Count > 0 Then
			List1.SelectedIndex = 0
		End If
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If List1.SelectedIndex < 0 Then Exit Sub
		Dim fse_valide As Boolean
		Dim nouveau_praticien As Boolean
		Try
			If Not Interface_entree_cps.chargerSituationCps(CShort(List1.SelectedIndex + 1), fse_valide, nouveau_praticien) Then
				' The library has told why; another situation may be chosen.
				Exit Sub
			End If
		Catch ex As Exception
			erreurCritique = True
		End Try
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
		Command1_Click(Command1, New System.EventArgs())
	End Sub
End Class
End Namespace
