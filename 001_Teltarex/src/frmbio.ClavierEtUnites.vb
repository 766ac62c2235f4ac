' Handles keyboard and mouse input for the biology entry form: the indexed saisie fields, the
' cvariable and cvariableLoc search combos, and the unit labels with their context menu. Every
' saisie and unit handler maps the control index through calcul_index to an entry of the shared
' BioTab list, then reads or changes that entry's colour, selected item, value or current unit.
' Unit clicks store the clicked control in contextMenuSender, and the menu handlers read it back,
' so it must be set before any of them runs.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmbio
	Inherits System.Windows.Forms.Form

	Private Sub saisie_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles saisie.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the modifier flags down to Shift=1, Control=2, Alt=4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short = saisie.GetIndex(eventSender)
		Dim i_tab_BioTab As Short

		Dim var_BioTab As Short
		i_tab_BioTab = calcul_index(Index)
		
		' Pads BioTab up to the computed index, giving each new entry one unit, so the
		' uniteVariable(indexParcoursLie) lookups below find an element.
		Do While i_tab_BioTab >= BioTab.Count
			Dim temp_BioTab As New Teleservices.CommunBiologie.type_biologie
			With temp_BioTab
				.Initialize()
				.variable.uniteVariable.Add(New CDAReader.uneUniteVariable)
			End With
			BioTab.Add(temp_BioTab)
		Loop
		
		Select Case KeyCode
			Case System.Windows.Forms.Keys.F1 To System.Windows.Forms.Keys.F8
				' Keys.F1 is 112, so F1 stores colour "0" and F8 stores "7"; the same digit then
				' picks the fore colour from color8.
				BioTab(i_tab_BioTab).couleur = VB6.Format(KeyCode - 112, "0").ToCharArray
				saisie(Index).ForeColor = ColorTranslator.FromOle(color8(CInt(Val(New String(BioTab(i_tab_BioTab).couleur)))))
				KeyCode = 0
			Case Keys.Down
				var_BioTab = BioTab(i_tab_BioTab).iIndex + 1
				' Down steps to the next item only while it stays within nbitem and the current
				' unit's numForme is 4, and the item's first character becomes the colour; Up does
				' the same down to item 1.
				If var_BioTab <= BioTab(i_tab_BioTab).nbitem And BioTab(i_tab_BioTab).variable.uniteVariable(BioTab(i_tab_BioTab).indexParcoursLie).numForme = 4 Then
					BioTab(i_tab_BioTab).iIndex = var_BioTab
					BioTab(i_tab_BioTab).couleur = VB.Left(BioTab(i_tab_BioTab).Item(var_BioTab), 1).ToCharArray
				End If
				KeyCode = 0
			Case Keys.Up
				var_BioTab = BioTab(i_tab_BioTab).iIndex - 1
				If var_BioTab >= 1 And BioTab(i_tab_BioTab).variable.uniteVariable(BioTab(i_tab_BioTab).indexParcoursLie).numForme = 4 Then
					BioTab(i_tab_BioTab).iIndex = var_BioTab
					BioTab(i_tab_BioTab).couleur = VB.Left(BioTab(i_tab_BioTab).Item(var_BioTab), 1).ToCharArray
				End If
				KeyCode = 0
			Case Keys.Delete
				' Delete clears the value of the current unit only and resets colour and selected
				' item to zero.
				BioTab(i_tab_BioTab).variable.uniteVariable(BioTab(i_tab_BioTab).indexParcoursLie).valeurVariable = ""
				BioTab(i_tab_BioTab).couleur = "0".ToCharArray
				BioTab(i_tab_BioTab).iIndex = 0
				KeyCode = 0
			Case Keys.Return
				SendKeys.Send("{tab}")
				KeyCode = 0
			Case Keys.Back
				If BioTab(i_tab_BioTab).iIndex > 0 Then
					BioTab(i_tab_BioTab).iIndex = 0
					BioTab(i_tab_BioTab).variable.uniteVariable(BioTab(i_tab_BioTab).indexParcoursLie).valeurVariable = ""
				End If
			' Any other key leaves list mode (iIndex 0) and drops colour "9" back to "0".
			Case Else
				BioTab(i_tab_BioTab).iIndex = 0
				If New String(BioTab(i_tab_BioTab).couleur) = "9" Then
					BioTab(i_tab_BioTab).couleur = "0".ToCharArray
				End If
		End Select
		
		' The field is refreshed only for entries with an IdExType and at most one unit;
		' multi-unit entries are redrawn through the unit menu instead.
		If BioTab(i_tab_BioTab).IdExType > 0 And BioTab(i_tab_BioTab).variable.uniteVariable.Count <= 1 Then
			setSaisie(Index, BioTab(i_tab_BioTab))
		End If
		
		' Etat is set to "E" after every key, whichever branch ran.
		BioTab(i_tab_BioTab).Etat = "E"
		
	End Sub
	
	Private Sub saisie_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles saisie.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = saisie.GetIndex(eventSender)
		' No character is accepted while protection is on or no sampling date is entered.
		If protection.value Or date_preleve.Text = "" Then
			KeyAscii = 0
		Else
			Select Case BioTab(calcul_index(Index)).variable.uniteVariable(BioTab(calcul_index(Index)).indexParcoursLie).numForme
				Case 2
					num_keypress(saisie(Index), KeyAscii)
				Case 3
					' In date fields (numForme 3), "j" or "J" fills in sDateJour; KeyAscii becomes
					' 0 so the digit filter below also rejects it.
					If KeyAscii = Asc("j") Or KeyAscii = Asc("J") Then
						saisie(Index).Text = sDateJour
						KeyAscii = 0
					End If
					' Keys.D0 to Keys.D9 have the same codes as the characters "0" to "9", so only
					' digits, "/" and backspace (8) get through.
					If Not ((KeyAscii >= Keys.D0 And KeyAscii <= Keys.D9) Or KeyAscii = Asc("/") Or KeyAscii = 8) Then
						KeyAscii = 0
					End If
			End Select
			'Fond gris du controle : ne rien saisir
			If ColorTranslator.ToOle(saisie(Index).BackColor) = 12632256 Then
				KeyAscii = 0
			End If
		End If
		' A zeroed KeyAscii is written back and marked Handled, which swallows the keystroke.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	Private Sub t_aide_LostFocus()
		t_aide.Visible = False
	End Sub
	
	Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
		appel_frm_menu(NumFrmRetour, False)
	End Sub

	''' <summary>
	''' Parameterless entry point for code that saves without an event, routed through the Click
	''' handler.
	''' </summary>
	Sub enregistre_Click()
		enregistre_Click1(enregistre, New System.EventArgs())
	End Sub
	Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
		commun_enregistre_click(Me)
	End Sub

	Private Sub cvariable_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cvariable.Enter
		'Si le num de bio n'a pas été saisie.
		If protection.value Or date_preleve.Text = "" Then message_bio()
	End Sub

	Private Sub cvariable_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cvariable.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Autocompletes on the text left of the caret: the list is refilled from that prefix, and
        ' the first match is selected in black if it starts with the prefix ignoring accents (Like
        ' is case-insensitive under Option Compare Text), otherwise the typed prefix is kept in
        ' red (OLE 255).
        Dim selectionStart As Short = cvariable.SelectionStart
		Dim txt As String = VB.Left(cvariable.Text, selectionStart)
		If selectionStart > 0 Then
			rbionom(txt, cvariable)
			If cvariable.Items.Count = 0 Then
				cvariable.ForeColor = ColorTranslator.FromOle(255)
				cvariable.Text = txt
			Else
				If EffaceAccent(VB6.GetItemString(cvariable, 0)) Like SqlCtrlLike(txt) & "*" Then
					cvariable.ForeColor = ColorTranslator.FromOle(0)
					cvariable.SelectedIndex = 0
				Else
					cvariable.ForeColor = ColorTranslator.FromOle(255)
					cvariable.Text = txt
				End If
			End If
			' Selecting an item or resetting Text moves the caret, so it is put back where the
			' user was typing.
			cvariable.SelectionStart = selectionStart
		Else
			cvariable.ForeColor = ColorTranslator.FromOle(0)
		End If
	End Sub

	Private Sub cvariableLoc_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cvariableLoc.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim i As Short

		Select Case KeyCode
			Case Keys.Insert
				' Alt+Insert opens frmdefvar1 with tampon(0)="bio" and a number computed from the
				' selected item, or from 1 with no selection; a returned "ok" means tampon(1)
				' holds text to search the list again.
				If Shift And 4 Then 'IDD_0154
					tampon(0) = "bio"
					If cvariableLoc.SelectedIndex > -1 Then
						tampon(1) = calcul_num_var_ext(4, VB6.GetItemData(cvariableLoc, cvariableLoc.SelectedIndex))
					Else
						tampon(1) = calcul_num_var_ext(4, 1)
					End If
					AffichageFrm(frmdefvar1)
					If tampon(0) = "ok" Then
						rbionom(CStr(tampon(1)), cvariableLoc)
						cvariableLoc.ForeColor = ColorTranslator.FromOle(0)
						If cvariableLoc.SelectedIndex > -1 Then
							cvariableLoc.SelectedIndex = 0
						End If
					End If
				Else
					' Plain Insert finds the first entry with IdExType 0; if none exists, i ends
					' at BioTab.Count (e.g. 3 entries give i=3), and libelleClick runs only while
					' i is below nb_var_total.
					Dim numBio As Short = BioTab.Count() - 1
					For i = 0 To numBio
						If BioTab.Item(i).IdExType = 0 Then
							Exit For
						End If
					Next 
					If i < nb_var_total Then
						libelleClick(i)
					End If
				End If
				KeyCode = 0
			Case Keys.Delete
				cvariableLoc.SelectedIndex = -1
				KeyCode = 0
			Case Keys.Right
				SendKeys.Send("{tab}")
				KeyCode = 0
			Case Keys.Return
				KeyCode = 0
				' Return hides the list and adds the selected item's data at indexCVariableLoc;
				' with nothing selected it does nothing.
				If cvariableLoc.SelectedIndex > -1 Then
					cvariableLoc.Visible = False
					addVariable(VB6.GetItemData(cvariableLoc, cvariableLoc.SelectedIndex), indexCVariableLoc)
				End If
		End Select
	End Sub

	Private Sub cvariableLoc_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cvariableLoc.Enter
	End Sub

	''' <summary>
	''' Same prefix autocomplete as cvariable_KeyUp, applied to cvariableLoc.
	''' </summary>
	Private Sub cvariableLoc_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cvariableLoc.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim selectionStart As Short = cvariableLoc.SelectionStart
		Dim txt As String = VB.Left(cvariableLoc.Text, selectionStart)
		If selectionStart > 0 Then
			rbionom(txt, cvariableLoc)
			If cvariableLoc.Items.Count = 0 Then
				cvariableLoc.ForeColor = ColorTranslator.FromOle(255)
				cvariableLoc.Text = txt
			Else
				If EffaceAccent(VB6.GetItemString(cvariableLoc, 0)) Like SqlCtrlLike(txt) & "*" Then
					cvariableLoc.ForeColor = ColorTranslator.FromOle(0)
					cvariableLoc.SelectedIndex = 0
				Else
					cvariableLoc.ForeColor = ColorTranslator.FromOle(255)
					cvariableLoc.Text = txt
				End If
			End If
			cvariableLoc.SelectionStart = selectionStart
		Else
			cvariableLoc.ForeColor = ColorTranslator.FromOle(0)
		End If
	End Sub

	Public Sub frmbio_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		FinFormUnload(Me)
	End Sub

	Private Sub x_resultats_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles x_resultats.Click
		cvariableLoc.Visible = False
	End Sub

	Private Sub _unite_Click(sender As Object, e As EventArgs)
		' The field index is the text after the last underscore in the control name, e.g.
		' "_unite_12" gives 12.
		Dim nom As String = sender.name
		Dim tmp = nom.Split("_")
		Dim Index = CShort(tmp(tmp.Length - 1))
		Dim i_tab_BioTab As Integer = calcul_index(Index)
		If i_tab_BioTab >= BioTab.Count() Then Exit Sub

		' The cast assumes the event carries mouse data, as a mouse click does.
		Dim args = CType(e, System.Windows.Forms.MouseEventArgs)

		' Stored before either branch because the menu handlers, including the left-click call
		' below, read the control from contextMenuSender.
		contextMenuSender = sender
		If args.Button = MouseButtons.Right Then
			ContextMenuStrip1.Show(sender, 0, 0)
		Else
			'unité suivante
			UnitéSuivanteToolStripMenuItem_Click(sender, e)
		End If

	End Sub

	Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
		Dim nom As String = contextMenuSender.name
		Dim tmp = nom.Split("_")
		Dim Index = CShort(tmp(tmp.Length - 1))
		Dim i_tab_BioTab As Integer = calcul_index(Index)

		If i_tab_BioTab >= BioTab.Count Then
			e.Cancel = True
			Exit Sub
		End If

		' The menu is cancelled when neither action applies: only one unit and no variable code.
		UnitéSuivanteToolStripMenuItem.Enabled = BioTab(i_tab_BioTab).variable.uniteVariable.Count > 1

		DefinirCommeUnitePrefereeToolStripMenuItem.Enabled = BioTab(i_tab_BioTab).variable.codeVariable.Length > 0
		If Not UnitéSuivanteToolStripMenuItem.Enabled And
		   Not DefinirCommeUnitePrefereeToolStripMenuItem.Enabled Then
			e.Cancel = True
			Exit Sub
		End If

	End Sub

	Private Sub UnitéSuivanteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitéSuivanteToolStripMenuItem.Click
		Dim nom As String = contextMenuSender.name
		Dim tmp = nom.Split("_")
		Dim Index = CShort(tmp(tmp.Length - 1))
		Dim i_tab_BioTab As Integer = calcul_index(Index)
		If i_tab_BioTab >= BioTab.Count() Then Exit Sub

		If BioTab(i_tab_BioTab).variable.uniteVariable.Count > 1 Then
			BioTab(i_tab_BioTab).indexParcoursLie += 1
			' Wraps around the units: with 3 units, index 2 becomes 3 Mod 3 = 0.
			BioTab(i_tab_BioTab).indexParcoursLie = BioTab(i_tab_BioTab).indexParcoursLie Mod BioTab(i_tab_BioTab).variable.uniteVariable.Count
			setSaisie(Index, BioTab(i_tab_BioTab))
		End If
	End Sub

	Private Sub DefinirCommeUnitePrefereeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefinirCommeUnitePrefereeToolStripMenuItem.Click
		Dim nom As String = contextMenuSender.name
		Dim tmp = nom.Split("_")
		Dim Index = CShort(tmp(tmp.Length - 1))
		Dim i_tab_BioTab As Integer = calcul_index(Index)
		If i_tab_BioTab >= BioTab.Count() Then Exit Sub
		' The unit currently shown for the field is saved in db_pat as the preferred unit for the
		' variable's code.
		Dim parc As CDAReader.uneUniteVariable = BioTab.Item(i_tab_BioTab).variable.uniteVariable(BioTab.Item(i_tab_BioTab).indexParcoursLie)
		Teleservices.CommunBiologie.setUnitePreferee(db_pat, BioTab(i_tab_BioTab).variable.codeVariable, parc.uniteVariable)
	End Sub
End Class
