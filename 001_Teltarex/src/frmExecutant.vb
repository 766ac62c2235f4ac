' Lets the user edit the performing practitioner's details held in infosExecutant. When the form
' is shown, the controls are filled from that record; they can also be refilled from a CPS card
' read. Edits are written back only through maj_enr, and only when the library's
' controles_executant check returns 1. Every edit event calls maj_bouton, which checks the
' identifier's 9th-digit key and the required choices before enabling retour. Choosing a
' convention reloads the tariff zone list from ssv_zone_tarif_base.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices
Imports ZenveLio
Friend Class frmExecutant
	Inherits System.Windows.Forms.Form
	Public KEcran As Double
	Public KEcranHorizontal As Double
	''' <summary>
	''' Discards edits by reloading the controls from infosExecutant, since nothing is stored until
	''' maj_enr succeeds.
	''' </summary>
	Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
		
		maj_ecran()
	End Sub
	
	Private Sub bCPS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bCPS.Click
		
		'Lecture de la carte CPS
		On Error GoTo L0
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		labLecture.Visible = True
		labLecture.Refresh()
		
		Call interface_generale_TransCAM.demande_lire_cps2(False)
        
		labLecture.Visible = False
		labLecture.Refresh()
		
		' A numeric card number is padded to 8 digits and its key appended, e.g. "1234" with key 7
		' gives "000012347", the 9-character form maj_bouton and maj_enr expect; a non-numeric
		' number is kept as read.
		If IsNumeric(structures_publiques_cps.situcps2(situec2).Fields(8)) Then
            TNumIdentification.Text = VB6.Format(Val(structures_publiques_cps.situcps2(situec2).Fields(8)), "00000000") & Format(Val(structures_publiques_cps.situcps2(situec2).Fields(9)), "0")
        Else
            TNumIdentification.Text = structures_publiques_cps.situcps2(situec2).Fields(8) & Format(Val(structures_publiques_cps.situcps2(situec2).Fields(9)), "0")
        End If
		
		Call bascombo.SelItem(Val(structures_publiques_cps.situcps2(situec2).Fields(13)), Cspecialite, 0)
		' The tariff is picked after the convention because a convention change clears and refills
		' ctarif in its handler.
		Call bascombo.SelItem(Val(structures_publiques_cps.situcps2(situec2).Fields(12)), Cconvention, -1)
		Call bascombo.SelItem(Val(structures_publiques_cps.situcps2(situec2).Fields(14)), ctarif, -1)
		
		CExercice.Text = structures_publiques_cps.situcps2(situec2).Fields(1)
        ' RPPS takes only the first 11 characters of field 5, while the structure box keeps the
        ' whole field.
        RPPSTxt.Text = Microsoft.VisualBasic.Left(structures_publiques_cps.situcps2(situec2).Fields(5), 11)
        StructureTxt.Text = structures_publiques_cps.situcps2(situec2).Fields(5)
		
		Me.Cursor = System.Windows.Forms.Cursors.Arrow
		Exit Sub
L0: 
		labLecture.Visible = False
		Me.Cursor = System.Windows.Forms.Cursors.Arrow
		MsgBox(Err.Number & " : " & Err.Description)
	End Sub
	
	''' <summary>
	''' Rebuilds the tariff zone list for the chosen convention, so the zones always belong to it.
	''' </summary>
	Private Sub cconvention_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cconvention.SelectedIndexChanged
		
		Dim numconv As Short
		Dim rs As DAO.Recordset
		
		rs = Nothing
		If Cconvention.SelectedIndex > -1 Then
			numconv = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(Cconvention, Cconvention.SelectedIndex)
			
			ctarif.Items.Clear()
			
            Call BaseUtil.OuvertureTable(db_com, rs, "ssv_zone_tarif_base", 0, False, "")
			Call BaseUtil.IndexEnr(rs, "code_convention-code_zone")
			' Seeks the first row whose convention code is at least numconv on the
			' code_convention-code_zone index, so zones come out grouped by convention and ordered
			' by zone code.
			Call BaseUtil.SeekEnr(rs, ">=", numconv, 0, Nothing, Nothing, Nothing)
			
			' Stops at end of table, when the seek finds no row, or, through the test below, at
			' the first row of another convention.
			Do Until rs.EOF Or rs.NoMatch
				If rs.Fields("code_convention").Value <> numconv Then Exit Do
				ctarif.Items.Add(New VB6.ListBoxItem(rs.Fields("nom").Value, rs.Fields("code_zone").Value))
				rs.MoveNext()
			Loop 
			
			' The first zone is preselected; with no zones ctarif stays empty, and maj_bouton then
			' keeps retour disabled once an identifier is typed.
			If ctarif.Items.Count > 0 Then ctarif.SelectedIndex = 0
			rs.Close()
			rs = Nothing
		End If
		
		Call maj_bouton()
	End Sub
	
	Private Sub CExercice_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CExercice.TextChanged
		
		Call maj_bouton()
	End Sub
	
	Private Sub CExercice_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CExercice.SelectedIndexChanged
		
		Call maj_bouton()
	End Sub
	
	Private Sub Cspecialite_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cspecialite.SelectedIndexChanged
		
		Call maj_bouton()
	End Sub
	
	Private Sub ctarif_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ctarif.SelectedIndexChanged
		
		Call maj_bouton()
	End Sub
	
	Public Sub frmExecutant_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
	End Sub
	
	Public Sub frmExecutant_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		
		Dim rs As DAO.Recordset
		
		Call DebutFormLoad(CObj(Me), False)
		
		rs = Nothing
		
        Call BaseUtil.OuvertureTable(db_com, rs, "ssv_specialite_base", 0, False, "")
        ' Specialities show the nom column, with num kept as each item's data.
        Call inicombo(Cspecialite, rs, "nom", "num", Nothing, Nothing, Nothing, Nothing, False, False)
		
		rs.Close()
		rs = Nothing
		
        Call ini_combo_convention(Cconvention)

        ' With Option Compare Text this comparison ignores case; two empty identifiers also count
        ' as equal.
        If infosExecutant.numident & infosExecutant.cleident = Medecin.num_identification_ps & Medecin.cle_num_identification_ps Then
            Call InitExecutant(infosExecutant, Medecin)
        End If
	End Sub
	
	''' <summary>
	''' Used when the form is shown and by annule, so both start from the stored record.
	''' </summary>
	Private Sub maj_ecran()
		TNumIdentification.Text = infosExecutant.numident & infosExecutant.cleident
		Call SelItem(Val(infosExecutant.specia), Cspecialite, 0)
		Call SelItem(Val(infosExecutant.codeconv), Cconvention, -1)
		Call bascombo.SelItem(Val(infosExecutant.zonetarif), ctarif, -1)
		CExercice.Text = infosExecutant.condexer
		TNumIdentification.Focus()
	End Sub
	
	Private Function maj_enr() As Boolean
		
		If TNumIdentification.Text <> "" Then
			' The identifier is split by position, e.g. "123456782" gives number "12345678" and
			' key "2"; shorter text leaves the key empty.
			infosExecutant.numident = VB.Left(TNumIdentification.Text, 8)
			infosExecutant.cleident = Mid(TNumIdentification.Text, 9, 1)
		Else
			infosExecutant.numident = ""
			infosExecutant.cleident = ""
		End If
		
		' Fields whose combo has no selection keep their previous value; the speciality is stored
		' as two digits, e.g. 3 becomes "03".
		If Cspecialite.SelectedIndex > -1 Then infosExecutant.specia = VB6.Format(Microsoft.VisualBasic.Compatibility.VB6.GetItemData(Cspecialite, Cspecialite.SelectedIndex), "00")
		If Cconvention.SelectedIndex > -1 Then infosExecutant.codeconv = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(Cconvention, Cconvention.SelectedIndex)
		If ctarif.SelectedIndex > -1 Then infosExecutant.zonetarif = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(ctarif, ctarif.SelectedIndex)
		infosExecutant.condexer = CExercice.Text

        infosExecutant.RPPS = RPPSTxt.Text
        infosExecutant.structure_Renamed = StructureTxt.Text
		
		' Only a result of 1 copies the record into the current line saisiefse(indc); otherwise it
		' returns False and retour_Click leaves the form open.
		If Interface_entree_librairie.controles_executant(infosExecutant) = 1 Then
			saisiefse(indc).executantligne = infosExecutant
			maj_enr = True
		Else
			maj_enr = False
		End If
	End Function
	
	Private Sub maj_bouton()
		Dim maj As Boolean
		
		' An empty identifier leaves retour enabled whatever the other controls hold.
		retour.Enabled = True
		TNumIdentification.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(0))
		If TNumIdentification.Text <> "" Then
			If Len(TNumIdentification.Text) < 9 Then
				TNumIdentification.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(12))
			Else
                ' The 9th character must equal the key CalculClexDigits computes from the first 8;
                ' a mismatch turns the text red.
                If CalculClexDigits(Microsoft.VisualBasic.Left(TNumIdentification.Text, 8)) <> Mid(TNumIdentification.Text, 9, 1) Then TNumIdentification.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(12))
            End If
			maj = True
			' The red colour doubles as the validity flag; speciality index 0 counts as no choice,
			' and the tariff and exercise condition must be filled.
			If System.Drawing.ColorTranslator.ToOle(TNumIdentification.ForeColor) = QBColor(12) Or Cspecialite.SelectedIndex <= 0 Or ctarif.SelectedIndex = -1 Or CExercice.Text = "" Then maj = False
			retour.Enabled = maj
		End If
	End Sub
	
	Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
		
		If maj_enr() Then Me.Hide()
	End Sub
	
	Private Sub TNumIdentification_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TNumIdentification.TextChanged
		
		Call maj_bouton()
	End Sub

    Private Sub TNumIdentification_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TNumIdentification.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Select Case KeyAscii
            Case 8
            Case 48 To 57
                ' Digits are refused once 9 characters are present, even when text is selected;
                ' backspace always passes.
                If Len(TNumIdentification.Text) >= 9 Then KeyAscii = 0
            Case Else
                KeyAscii = 0
        End Select
        ' Rejected keys become Chr(0) and are marked handled, so the textbox drops them.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub
	
	Public Sub frmExecutant_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		Call FinFormDeactivate(CObj(Me), "")
	End Sub
	
	Public Sub frmExecutant_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Call FinFormUnload(Me)
	End Sub
	
	Private Sub frmExecutant_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		Call DebutFormActivate(Me)
		' The controls are refreshed between the shared activate helpers on each Shown event.
		Call maj_ecran()
		Call FinFormActivate(CObj(Me), False)
	End Sub
End Class
