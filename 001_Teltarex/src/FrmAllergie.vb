' Lets the user edit four lists of a patient's allergies: UV entries, medications, substances and
' classes. Each category has a search combo (cnom) and a list of chosen entries (lnom), and both
' are indexed 0 to 3 by the last digit of the control name. Load wires the handlers, fills both
' arrays and then calls factivate, which loads the patient's allergies from the base into memory
' and then onto the lists. Typing in a combo runs a vidal search for that category, and Enter or a
' mouse-up copies the chosen result into the list. Retour writes the lists back to the patient and
' the base and sets tampon(0) to "ok", while Annuler sets it to "".
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices
Friend Class FrmAllergie
	Inherits System.Windows.Forms.Form
	Dim TNumAllergie(3) As Integer
	''' <summary>
	''' Set while a search runs, so that keys arriving during the search start no new search and add
	''' no item.
	''' </summary>
	Dim FlgRechercheEnCours As Boolean
	''' <summary>
	''' Lists of chosen allergies, indexed like the _LNom_N suffix. They are filled only in Load, so
	''' any use before Load fails.
	''' </summary>
	Dim lnom(3) As Object
	''' <summary>
	''' Search combos, indexed like the _CNom_N suffix and filled in Load.
	''' </summary>
	Dim cnom(3) As Object
	Dim cnom0i As Integer
	Dim cnom1i As Integer
	Dim cnom2i As Integer
	Public KEcran As Double
	Public KEcranHorizontal As Double
	
	
	''' <summary>
	''' Rebuilds the four lists from the patient's screen arrays. Each label is stored as the item
	''' text and NumClasse as item data, so TransfertAllergieEcranMemoire can read both back. A zero
	''' count leaves a list empty.
	''' </summary>
	Private Sub TransfertAllergieMemoireEcran(ByRef patient As BasCommun.TypePatient)
		
		Dim i As Short
		lnom(0).Items.Clear()
		For i = 0 To patient.NbUvAllergieEcran - 1
			lnom(0).Items.Add(New VB6.ListBoxItem(patient.UvAllergieEcran(i).LibelleClasse, patient.UvAllergieEcran(i).NumClasse))
		Next 
		
		lnom(1).Items.Clear()
		For i = 0 To patient.NbMedicamentAllergieEcran - 1
			' Medications with no label are skipped, so the list can hold fewer items than
			' NbMedicamentAllergieEcran. Saving rewrites the count from the list.
			If Not patient.MedicamentAllergieEcran(i).LibelleClasse Is Nothing Then
				lnom(1).Items.Add(New VB6.ListBoxItem(patient.MedicamentAllergieEcran(i).LibelleClasse, patient.MedicamentAllergieEcran(i).NumClasse))
			End If
		Next 
		
		lnom(2).Items.Clear()
		For i = 0 To patient.NbSubstanceAllergieEcran - 1
			lnom(2).Items.Add(New VB6.ListBoxItem(patient.SubstanceAllergieEcran(i).LibelleClasse, patient.SubstanceAllergieEcran(i).NumClasse))
		Next 
		
		lnom(3).Items.Clear()
		For i = 0 To patient.NbClasseAllergieEcran - 1
			lnom(3).Items.Add(New VB6.ListBoxItem(patient.ClasseAllergieEcran(i).LibelleClasse, patient.ClasseAllergieEcran(i).NumClasse))
		Next 
		
	End Sub
	
	
	''' <summary>
	''' Annuler
	''' </summary>
	Private Sub bannule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAnnule.Click
		' An empty tampon(0) tells the caller the edit was cancelled. Nothing is copied back to
		' the patient.
		BasCommun.tampon(0) = ""
		Me.Hide()
	End Sub
	
	''' <summary>
	''' Shared KeyUp handler for all four search combos.
	''' </summary>
	Private Sub cnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim i As Short
		
		
		' Takes the category from the last character of the control name: "_CNom_2" gives 2. Only
		' single-digit suffixes work, and lnom_MouseUp relies on the same rule.
		i = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
		Select Case KeyCode
			Case System.Windows.Forms.Keys.F5
				'raz
			Case System.Windows.Forms.Keys.Delete
				cnom(i).Items.Clear()
			Case System.Windows.Forms.Keys.Right
				SendKeys.Send("{tab}")
			Case System.Windows.Forms.Keys.Return
				' Enter adds the combo's selected result to the matching list by reusing the
				' mouse-up handler with the combo as sender. This works because the combo's name
				' ends in the same digit as its list.
				If FlgRechercheEnCours = False Then
					lnom_MouseUp(eventSender, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))
					cnom(i).Focus()
				End If
				Exit Sub
			Case System.Windows.Forms.Keys.Delete
				eventSender.Text = ""
			' Key codes 48 to 95, which include the digit and letter keys, plus Backspace, trigger
			' a new search on the current text.
			Case 48 To 95, System.Windows.Forms.Keys.Back
				If FlgRechercheEnCours = False Then
					FlgNewRecherche = False
					Dim curcur As System.Windows.Forms.Cursor
					'UPGRADE_WARNING: La résolution de Screen a été modifiée. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					curcur = Me.Cursor
					'UPGRADE_WARNING: La résolution de Screen a été modifiée. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
					Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
					FlgRechercheEnCours = True
					Dim SelStart As Short
					Dim SelLength As Short
					Dim texte As String
					
					' Clearing Items resets the typed text and the caret, so the text and
					' selection are saved here and restored before the search fills the combo.
					SelStart = eventSender.SelectionStart
					SelLength = eventSender.SelectionLength
					texte = eventSender.Text
					eventSender.Items.Clear()
					eventSender.Text = texte
					eventSender.SelectionLength = SelLength
					eventSender.SelectionStart = SelStart
					' With empty text no search runs, so the combo stays empty and turns red
					' below.
					If texte.Length > 0 Then
						' Each category queries a different vidal search, and the results are
						' written into cnom(i).
						Select Case i
							Case 0
								vidal.interface_vidal.RechercheUVParLibelle(texte, cnom(i), 0, False, True, 0, False)
							Case 1
								vidal.interface_vidal.RechercheProduitParLibelle(texte, cnom(i), 0, 0, False, True, 0, False)
							Case 2
								FlgNewRecherche = False
								vidal.interface_vidal.RechercheSubstancePourAllergie(texte, cnom(i))
							Case 3
								vidal.interface_vidal.RechercheClassePourAllergie(texte, cnom(i))
							Case Else
								fonctionsCommunes.StopDev("")
						End Select
					End If
					
					If cnom(i).Items.Count = 0 Then
                        ' OLE colour &HFF is pure red and 0 is black. Red text marks a search that
                        ' found nothing.
                        cnom(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    Else
                        cnom(i).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                    End If
					' Restores the saved cursor and releases the search guard.
					Me.Cursor = curcur
					FlgRechercheEnCours = False
					If cnom(i).Text <> texte Then
						cnom_KeyUp(eventSender, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Shift))
					End If
				End If
			Case Else
				'Touche sans efet
		End Select
		
	End Sub
	
	Sub FrmAllergie_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		
	End Sub
	''' <summary>
	''' Disables Retour and Annuler while loading so the user cannot confirm or cancel half-filled
	''' lists. It then clears the combos, loads base to memory and memory to screen, in that order.
	''' </summary>
	Public Sub factivate()
		Dim i As Short
		
		DebutFormActivate(Me)
		BRetour.Enabled = False
		BAnnule.Enabled = False
		' UBound(cnom) is 3, so all four combos are cleared.
		For i = 0 To UBound(cnom)
			cnom(i).Items.Clear()
		Next 
		
		TransfertAllergieBaseMemoire(patient)
		TransfertAllergieMemoireEcran(patient)
		
		FlgRechercheEnCours = False
		
		Call FinFormActivate(Me, False)
		BRetour.Enabled = True
		BAnnule.Enabled = True
		
	End Sub
	''' <summary>
	''' The handlers for the four list/combo pairs are attached in code. lnom and cnom must be
	''' filled before factivate, which reads them.
	''' </summary>
	Public Sub FrmAllergie_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		DebutFormLoad(Me, False)
		
		AddHandler _LNom_0.KeyUp, AddressOf lnom_KeyUp
		AddHandler _LNom_1.KeyUp, AddressOf lnom_KeyUp
		AddHandler _LNom_2.KeyUp, AddressOf lnom_KeyUp
		AddHandler _LNom_3.KeyUp, AddressOf lnom_KeyUp
		AddHandler _LNom_0.KeyDown, AddressOf Lnom_KeyDown
		AddHandler _LNom_1.KeyDown, AddressOf Lnom_KeyDown
		AddHandler _LNom_2.KeyDown, AddressOf Lnom_KeyDown
		AddHandler _LNom_3.KeyDown, AddressOf Lnom_KeyDown
		AddHandler _LNom_0.MouseUp, AddressOf lnom_MouseUp
		AddHandler _LNom_1.MouseUp, AddressOf lnom_MouseUp
		AddHandler _LNom_2.MouseUp, AddressOf lnom_MouseUp
		AddHandler _LNom_3.MouseUp, AddressOf lnom_MouseUp
		AddHandler _CNom_0.KeyUp, AddressOf cnom_KeyUp
		AddHandler _CNom_1.KeyUp, AddressOf cnom_KeyUp
		AddHandler _CNom_2.KeyUp, AddressOf cnom_KeyUp
		AddHandler _CNom_3.KeyUp, AddressOf cnom_KeyUp
		
		lnom(0) = _LNom_0
		lnom(1) = _LNom_1
		lnom(2) = _LNom_2
		lnom(3) = _LNom_3
		
		cnom(0) = _CNom_0
		cnom(1) = _CNom_1
		cnom(2) = _CNom_2
		cnom(3) = _CNom_3
		
		factivate()
	End Sub
	
	Public Sub FrmAllergie_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
	End Sub
	
	''' <summary>
	''' Passes the key to GestionFontSize for the list that has focus.
	''' </summary>
	Private Sub Lnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim i As Short
		i = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
		GestionFontSize(lnom(i), KeyCode, 2)
	End Sub
	
	''' <summary>
	''' Delete removes the selected item and keeps the selection in range. With 3 items, deleting
	''' index 2 leaves 2 items, so the selection moves to 1. Deleting the only item gives -1, which
	''' clears the selection.
	''' </summary>
	Private Sub lnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim i As Short
		Dim index As Short
		i = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
		index = lnom(i).SelectedIndex
		If index > -1 And KeyCode = System.Windows.Forms.Keys.Delete Then
			lnom(i).Items.RemoveAt(index)
			If index > lnom(i).Items.Count - 1 Then
				index = lnom(i).Items.Count - 1
			End If
			lnom(i).SelectedIndex = index
		End If
	End Sub
	
	''' <summary>
	''' Runs on a list mouse-up, or from cnom_KeyUp on Enter. It copies the selected combo result,
	''' with its label and its NumClasse as item data, into the list at the list's selected
	''' position. If no list item is selected it appends: with 2 items and none selected, the result
	''' is inserted at index 2. Nothing happens when the combo has no selection.
	''' </summary>
	Private Sub lnom_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
		Dim y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
		Dim i As Short
		Dim libelle As String
		Dim nombrelibelle As Integer
		Dim index As Short
		i = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
		If cnom(i).SelectedIndex > -1 Then
			'récup classe/spécialité/uv
			With lnom(i)
				
				nombrelibelle = VB6.GetItemData(cnom(i), cnom(i).SelectedIndex)
				libelle = VB6.GetItemString(cnom(i), cnom(i).SelectedIndex)
				' In dev mode the number is appended to the label, and that text is what later
				' gets saved as LibelleClasse.
				If fonctionsCommunes.FlgDev = True Then
					libelle = libelle & " ( " & nombrelibelle & " )"
				End If
				
				index = .SelectedIndex
				If index = -1 Then
					index = .Items.Count
				End If
				.Items.Insert(index, New VB6.ListBoxItem(libelle, nombrelibelle))
				.SelectedIndex = index
				
			End With
			EffaceDoubleDansList(lnom(i))
			' Clears the combo selection so another Enter or click does not add the same result
			' again.
			cnom(i).SelectedIndex = -1
		End If
	End Sub
	
	''' <summary>
	''' Copies the lists into patient memory and then into the base before reporting "ok".
	''' </summary>
	Private Sub brETOUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRetour.Click
		TransfertAllergieEcranMemoire(patient)
		TransfertAllergieMemoireBase(patient)
		tampon(0) = "ok"
		
		Me.Hide()
	End Sub
	''' <summary>
	''' Rebuilds each patient array from its list and takes each count from the list's item count.
	''' An array is redimensioned only when its count is above zero, so with an empty list the old
	''' array stays but its count of 0 bounds any reader.
	''' </summary>
	Private Sub TransfertAllergieEcranMemoire(ByRef patient As BasCommun.TypePatient)
		
		Dim i As Short
		
		patient.NbUvAllergieEcran = 0
		patient.NbMedicamentAllergieEcran = 0
		patient.NbSubstanceAllergieEcran = 0
		patient.NbClasseAllergieEcran = 0
		
		patient.NbUvAllergieEcran = lnom(0).Items.Count
		If patient.NbUvAllergieEcran > 0 Then
			ReDim patient.UvAllergieEcran(patient.NbUvAllergieEcran - 1)
			For i = 0 To patient.NbUvAllergieEcran - 1
				With patient.UvAllergieEcran(i)
					.NumClasse = VB6.GetItemData(lnom(0), CInt(i))
					' CodeClasse is looked up from NumClasse for UV, medication and substance
					' entries.
					.CodeClasse = vidal.interface_vidal.getCodeClasseUVAllergie(.NumClasse, False)
					.LibelleClasse = VB6.GetItemString(lnom(0), CInt(i))
				End With
			Next 
		End If
		patient.NbMedicamentAllergieEcran = lnom(1).Items.Count
		If patient.NbMedicamentAllergieEcran > 0 Then
			ReDim patient.MedicamentAllergieEcran(patient.NbMedicamentAllergieEcran - 1)
			For i = 0 To patient.NbMedicamentAllergieEcran - 1
				With patient.MedicamentAllergieEcran(i)
					.NumClasse = VB6.GetItemData(lnom(1), CInt(i))
					.CodeClasse = vidal.interface_vidal.getCodeClasseMedicament(.NumClasse, False)
					.LibelleClasse = VB6.GetItemString(lnom(1), CInt(i))
				End With
			Next 
		End If
		patient.NbSubstanceAllergieEcran = lnom(2).Items.Count
		If patient.NbSubstanceAllergieEcran > 0 Then
			ReDim patient.SubstanceAllergieEcran(patient.NbSubstanceAllergieEcran - 1)
			For i = 0 To patient.NbSubstanceAllergieEcran - 1
				With patient.SubstanceAllergieEcran(i)
					.NumClasse = VB6.GetItemData(lnom(2), CInt(i))
					.CodeClasse = vidal.interface_vidal.getCodeClasseSubstance(.NumClasse, False)
					.LibelleClasse = VB6.GetItemString(lnom(2), CInt(i))
				End With
			Next 
		End If
		patient.NbClasseAllergieEcran = lnom(3).Items.Count
		If patient.NbClasseAllergieEcran > 0 Then
			ReDim patient.ClasseAllergieEcran(patient.NbClasseAllergieEcran - 1)
			For i = 0 To patient.NbClasseAllergieEcran - 1
				' Class entries keep only their number and label, and no CodeClasse is set here.
				patient.ClasseAllergieEcran(i).NumClasse = VB6.GetItemData(lnom(3), CInt(i))
				patient.ClasseAllergieEcran(i).LibelleClasse = VB6.GetItemString(lnom(3), CInt(i))
			Next 
		End If
		
	End Sub
	
	''' <summary>
	''' Hands deactivation to FinFormDeactivate with an empty argument.
	''' </summary>
	Public Sub FrmAllergie_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		FinFormDeactivate(Me, "")
	End Sub
	
	Private Sub _LNom_0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _LNom_0.SelectedIndexChanged
		
	End Sub
End Class
