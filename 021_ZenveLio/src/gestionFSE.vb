' The search fields are copied into an optionsSelectionFseStr and handed to getFeuillesDeSoins.
' Each returned record becomes a grid row through chargerLigneGrilleDeFse, while its SDES_CODE
' goes into codesFSE at the same position, so a row's Index gives the sheet to delete. LoadFS
' rebuilds both lists together on load, on search and after each deletion. Deletion needs exactly
' one selected row.
Option Strict Off
Option Explicit On

Imports Teleservices.declare32
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
''' <summary>
''' Every billing sheet of the base, searched by practitioner, patient, number or date and by the
''' nine kinds of paramSelections ([gestionfse] Check1Def to Check9Def give the default ticks).
''' The grid is laid out and filled by mGestionGrille (selection column first); a sheet can be
''' deleted (a cancelled one is restored or set to manual processing, as in SignFSE) and the list
''' printed. The column widths are kept in [gestionfse].
''' </summary>
Partial Public Class gestionFSE
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Same order as the combo entries, shifted by one for "(Tous)" at index 0.
	''' </summary>
	Private praticiens As List(Of Interface_entree_cps.Praticien)
	Private codesFSE As New List(Of Integer)

	''' <summary>
	''' The array order matches the keys Check1Def to Check9Def and the fields LoadFS fills.
	''' </summary>
	Private Function cases() As System.Windows.Forms.CheckBox()
		Return New System.Windows.Forms.CheckBox() {ckFS1, ckFS2, ckFS3, ckFS4, ckFS5, ckFS6, ckFS7, ckFS8, ckFS9}
	End Function

	Private Sub gestionFSE_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Used when a key is absent: boxes 2 to 6 start ticked and the others do not. Any non-zero
		' stored value ticks a box.
		Dim defauts() As Integer = {0, 1, 1, 1, 1, 1, 0, 0, 0}
		Dim c() As System.Windows.Forms.CheckBox = cases()
		For i As Integer = 0 To 8
			c(i).Checked = GetPrivateProfileint("gestionfse", "Check" & (i + 1) & "Def", defauts(i), tcecini) <> 0
		Next
		comboPrat.Items.Clear()
		comboPrat.Items.Add("(Tous)")
		comboPrat.SelectedIndex = 0
		praticiens = Interface_entree_cps.getPraticiens()
		For Each p As Interface_entree_cps.Praticien In praticiens
			comboPrat.Items.Add(p.Nom & " " & p.Prenom & " (" & p.NoIdFac & ")")
			' Preselects the current practitioner; when none matches identtableprat, the combo
			' stays on "(Tous)".
			If p.Idps = identtableprat Then comboPrat.SelectedIndex = comboPrat.Items.Count - 1
		Next
		' The grid layout must exist before LoadFS adds rows.
		InitGridIris(ListeFS, True)
		LoadFS()
	End Sub

	Private Sub LoadFS()
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		ListeFS.Rows.Clear()
		codesFSE.Clear()
		Dim p As New optionsSelectionFseStr
		' Index 0 sends -1 for every practitioner; index k picks praticiens(k-1), so combo index 2
		' is the second practitioner.
		p.pour_praticien = If(comboPrat.SelectedIndex > 0, praticiens(comboPrat.SelectedIndex - 1).Idps, -1)
		p.nomPatient = cPatient.Text
		p.numSecSoc = cNoSS.Text
		p.numFse = cNoFSE.Text
		p.dateFse = cDateFSE.Text
		p.selectionToutesFse = ckFS1.Checked
		p.selectionSecuriseOuSsVitale = ckFS2.Checked
		p.selectionNonSecuriseOuDegrades = ckFS3.Checked
		p.selectionDesynchronisees = ckFS4.Checked
		p.selectionNonSignees = ckFS5.Checked
		p.selectionSignees = ckFS6.Checked
		p.selectionTransEnCours = ckFS7.Checked
		p.selectionTraitees = ckFS8.Checked
		p.selectionRefusees = ckFS9.Checked
		Dim rs As DAO.Recordset = Interface_entree_cps.getFeuillesDeSoins(p)
		Do While Not rs.EOF
			chargerLigneGrilleDeFse(ListeFS.Rows(ListeFS.Rows.Add()), rs)
			' Kept parallel to the grid rows; bDelete reads it by row Index.
			codesFSE.Add(CInt(rs.Fields("SDES_CODE").Value))
			rs.MoveNext()
		Loop
		rs.Close()
		Me.Text = "Gestion des feuilles de soins [" & codesFSE.Count & " facture(s)]"
		ListeFS.ClearSelection()
		' The selection was just cleared, so deletion waits for a new single-row selection.
		bDelete.Enabled = False
		Cursor = System.Windows.Forms.Cursors.Default
	End Sub

	Private Sub bRecherche_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bRecherche.Click
		LoadFS()
	End Sub

	''' <summary>"Toutes" stands for the kinds of sheet below it.</summary>
	Private Sub ckFS1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS1.CheckedChanged
		' When "Toutes" is ticked, the three boxes are greyed out but keep their ticks, and LoadFS
		' still sends those ticks.
		ckFS2.Enabled = Not ckFS1.Checked
		ckFS3.Enabled = Not ckFS1.Checked
		ckFS4.Enabled = Not ckFS1.Checked
	End Sub

	Private Sub ListeFS_SelectionChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListeFS.SelectionChanged
		bDelete.Enabled = ListeFS.SelectedRows.Count = 1
	End Sub

	Private Sub bDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bDelete.Click
		If ListeFS.SelectedRows.Count <> 1 Then Exit Sub
		Dim noFse As Integer = codesFSE(ListeFS.SelectedRows(0).Index)
		If MsgBox("Supprimer la facture " & noFse & " ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
		Dim ceder As Boolean = False
		' A cancelled sheet goes through restaurerOuTraitementManuelFSE instead of being removed
		' with supprimerFSE.
		If fseAnnulee(noFse) Then
			restaurerOuTraitementManuelFSE(noFse, ceder)
		Else
			mGestionFse.supprimerFSE(noFse)
		End If
		LoadFS()
	End Sub

	Private Sub bImprimer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bImprimer.Click
		ListeFS.imprimergrille(New String() {"Gestion des feuilles de soins", comboPrat.Text}, 60, 45, "Arial", 10, Fisigrille.Fisigrille.typeselectionexport.exportertout, Nothing)
	End Sub

	Private Sub btok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btok.Click
		Me.Close()
	End Sub

	Private Sub gestionFSE_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Each width is stored under its column index as col<i>widthn, so the keys follow the
		' column order InitGridIris sets.
		For i As Integer = 0 To ListeFS.Columns.Count - 1
			WritePrivateProfileString("gestionfse", "col" & i & "widthn", CStr(ListeFS.Columns(i).Width), tcecini)
		Next
	End Sub
End Class
End Namespace
