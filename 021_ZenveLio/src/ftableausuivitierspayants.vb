' The form turns the records returned by getReglement into grid rows and keeps their payment
' identifiers in identsPaiement in the same order. A grid row's Index therefore finds the payment
' to settle. Every reload (load, a selection box, the refresh button, after settling) clears and
' rebuilds both together and recomputes the total still owed.
Option Strict Off
Option Explicit On

Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
''' <summary>
''' Third-party payments still expected (paiements with a payer type, read by getReglement): by
''' default those of the current practitioner since [tableausuivitierspayants] moisChargement
''' months. "Paiement reçu" settles the selected lines (validerRetourPaiement). enchargement holds
''' from the start until the window is loaded; the selection boxes reload the list once it is shown.
''' </summary>
Partial Public Class ftableausuivitierspayants
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' True from construction, so box changes made before Load ends do not trigger a load before
	''' the start date is filled.
	''' </summary>
	Public enchargement As Boolean = True
	Private identsPaiement As New List(Of Integer)

	Private Sub ftableausuivitierspayants_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		enchargement = True
		' Defaults to one month back; with 3 on 15/05, the start date becomes 15/02.
		Dim mois As Integer = GetPrivateProfileint("tableausuivitierspayants", "moisChargement", 1, tcecini)
		Text1.Text = Today.AddMonths(-mois).ToString("dd/MM/yyyy")
		Text2.Text = ""
		charger()
		enchargement = False
	End Sub

	Private Sub charger()
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		Grid1.Rows.Clear()
		identsPaiement.Clear()
		Dim trop As Boolean
		Dim reste As Double = 0
		Dim liste As List(Of infosReglement) = interface_entree_reglement.getReglement(Check1.Checked, Check2.Checked, Check3.Checked, Text4.Text, Text1.Text, Text2.Text, Text3.Text, trop)
		For Each p As infosReglement In liste
			' Amounts arrive as text that may use a comma, and Val reads only a point, so "12,50"
			' becomes 12.5 instead of 12.
			Dim du As Double = Val(Replace(p.montantDu, ",", "."))
			Dim paye As Double = Val(Replace(p.montantpaye, ",", "."))
			Grid1.Rows.Add(p.nofse, p.dateActes, p.patient, p.typeTiersPayant, p.montantTotal & " " & p.devise, p.montantDu, p.montantpaye, (du - paye).ToString("0.00"))
			' Kept parallel to the grid rows; Command2 reads it by row Index.
			identsPaiement.Add(CInt(Val(p.identPaiement)))
			reste += du - paye
		Next
		' trop comes back from getReglement and marks the list as limited.
		Label5.Text = liste.Count & " paiement(s) attendu(s), reste dû : " & reste.ToString("0.00") & If(trop, " (liste limitée)", "")
		Grid1.ClearSelection()
		Cursor = System.Windows.Forms.Cursors.Default
	End Sub

	Private Sub selection_Changed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckedChanged, Check2.CheckedChanged, Check3.CheckedChanged
		If enchargement Then Exit Sub
		charger()
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		charger()
	End Sub

	Private Sub Grid1_SelectionChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Grid1.SelectionChanged
		Command2.Enabled = Grid1.SelectedRows.Count > 0
	End Sub

	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		If Grid1.SelectedRows.Count = 0 Then Exit Sub
		If MsgBox("Marquer comme payée(s) les " & Grid1.SelectedRows.Count & " ligne(s) sélectionnée(s) ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
		' The grid is not touched inside the loop, so each row Index still matches identsPaiement
		' until the single reload afterwards.
		For Each r As System.Windows.Forms.DataGridViewRow In Grid1.SelectedRows
			interface_entree_reglement.validerRetourPaiement(identsPaiement(r.Index))
		Next
		charger()
	End Sub

	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Grid1.imprimergrille(New String() {"Tableau de suivi des tiers payants", Label5.Text}, 60, 45, "Arial", 10, Fisigrille.Fisigrille.typeselectionexport.exportertout, Nothing)
	End Sub

	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		Me.Close()
	End Sub
End Class
End Namespace
