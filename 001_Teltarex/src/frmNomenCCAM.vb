' Displays and edits the sets of CCAM acts kept as records in the Nomen recordset, each holding a
' name, a packed detail string, two amounts and a ccam flag. The handlers share n_data as the
' current record number: 0 means none, 1 a new unsaved set, -2 is set at load, and values above 1
' are saved sets. The flag protect makes handlers return early while the code changes controls
' itself, and flg_ajout and flg_modif mark add and rename modes. Choosing an entry in Cnom loads
' its number from the item data and redraws through maj_ecran_nomen. Acts are edited in memory
' through the grid and frmfacte, written by maj_enr from enregistre_Click1, and the chosen number
' goes back to the caller in tampon.
Option Compare Text
Partial Class frmNomenCCAM
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '------------------------------------------------------------------
    ' fiche de visualisation / modification de nomenclature CCAM
    '------------------------------------------------------------------
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private FlgmodifTnom As Boolean
    ''' <summary>
    ''' Set True at the end of Load so the first factivate call skips its redraw, since
    ''' init_ecran_nomen has just drawn the screen; factivate clears it so later activations redraw.
    ''' </summary>
    Private FlgInit As Boolean
    ''' <summary>
    ''' Demo mode refuses a new set once Cnom holds this many entries; the test is &gt;=, so with 7
    ''' entries the eighth is refused.
    ''' </summary>
    Const iNbNomenMaxDemo As Short = 7
    '2.60f
    Public KEcran As Double
    Public KEcranHorizontal As Double

    ''' <summary>
    ''' Filled by InitImprimante in Load using the form name, then passed to imprime_nomenclature by
    ''' the print button.
    ''' </summary>
    Dim Imprimante As Teleservices.ImprimanteUtil.TypeImprimante

    Private Sub ajoute_acte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute_acte.Click
        AffichageFrm(frmractes, Nothing, False)
        maj_ecran_nomen(Me)
    End Sub

    Private Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        Dim sNomNomen As String
        Dim flg_nomen As Boolean
        Dim SDefaut As String
        ' A name of 51 characters or more is rejected and offered again cut to this length.
        Const iSizeMax As Short = 50 'Taille maximum du nom d'une nomenclature
        Dim iSize As Short

        iSize = iSizeMax

        If protect Then Exit Sub

        If flg_demo Then
            If Cnom.Items.Count >= iNbNomenMaxDemo Then
                MsgBox("Vous avez atteint le nombre maximum de nomenclature CCAM en mode démonstration !", MsgBoxStyle.Critical, "Mode démo")
                Exit Sub
            End If
        End If
        FlgmodifTnom = False
        check_modifs()
        init_ecran_nomen(Me)

        'mémorisation du nouvel enregistrement à créer
        'initialisation des données
        ReDim fse_prestation(100)
        ' All 101 entries (0 to 100) of the new array are cleared so no act from the set shown
        ' before carries into the new one.
        Dim il As Short
        For il = 0 To 100
            fse_prestation(il).Initialize()
        Next il
        flg_ajout = True
        ' The value 1 tells maj_enr to add a new record rather than edit an existing one.
        n_data = 1
        SDefaut = ""
        ' Repeats the prompt until it gets an acceptable name or an empty answer; InputBox returns
        ' "" on Cancel, which also leaves the loop. For example, a 60-character name shows the
        ' warning and reopens with its first 50 characters as the default.
        Do
            sNomNomen = InputBox("Veuillez taper l'intitulé de la nomenclature à créer :", "Création d'une nomenclature CCAM", SDefaut)
            flg_nomen = False
            If sNomNomen = "" Then
                'on quitte
                Exit Do
            ElseIf Len(sNomNomen) <= iSize Then
                ' A name already in use leaves the loop with flg_nomen still False, so the reset
                ' after the loop runs.
                If Not ExistNomenCCAM(sNomNomen) Then
                    Cnom.Items.Add(sNomNomen)
                    ' Raised while Cnom.Text is set so CNom_SelectedIndexChanged returns at once
                    ' and does not reload n_data from the item data.
                    protect = True
                    Cnom.Text = sNomNomen
                    maj_bouton_nomen(Me)
                    ajoute_acte_Click(ajoute_acte, New System.EventArgs())
                    ' Set to 1 again after the acts window returns, so maj_enr still treats the
                    ' set as new whatever that window left in n_data.
                    n_data = 1
                    protect = False
                    flg_nomen = True
                End If
                Exit Do
            Else
                MsgBox("Le nom de votre nomenclature a dépassé la taille maximum de " & iSize & " caractères !", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                SDefaut = Microsoft.VisualBasic.Left(sNomNomen, iSize)
            End If
        Loop
        ' On cancel or a duplicate name, add mode ends and the first entry is selected; when this
        ' changes the index, CNom_SelectedIndexChanged runs with protect False and loads that set.
        If Not flg_nomen Then
            flg_ajout = False
            n_data = 0
            Cnom.SelectedIndex = 0
        End If
    End Sub

    Private Sub check_modifs()
    End Sub

    Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
    End Sub

    Private Sub bNomenDef_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bNomenDef.Click
        Dim Rs As DAO.Recordset = Nothing
        Dim iLigne As Integer
        Dim Cnum As Integer
        Dim Csel As Integer
        check_modifs()
        OuvertureTableClone(Rs, Nomen)
        ' The record numbered 1 receives the current set's number, as text, in its nom field.
        iLigne = 1
        SelEnrTb(iLigne, Rs, 0, "")
        Teleservices.BaseUtil.EditEnr(Rs, CShort(1))
        Rs.Fields("nom").Value = Microsoft.VisualBasic.Compatibility.VB6.Format(Nomen.Fields("num").Value)
        Teleservices.BaseUtil.UpdateEnr(Rs, False)
        Rs.Close()
        ' Read before init_ecran_nomen refills Cnom, so the same set can be found again by its
        ' number.
        Cnum = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(Cnom, Cnom.SelectedIndex) 'num de la deuxieme nomen
        init_ecran_nomen(Me)
        ' SelItemNew gives the index of the reselected entry or -1, and -1 leaves no current set.
        Csel = SelItemNew(Cnum, Cnom, 0)  'on reselectionne le 1er num de nomenclature
        If Csel > -1 Then
            n_data = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(Cnom, Csel)
        Else
            n_data = 0
        End If
    End Sub

    Private Sub btn_print_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_print.Click
        imprime_nomenclature(Cnom, "LISTE DES NOMENCLATURES CCAM", Imprimante)
    End Sub

    Private Sub cexo_tmCCAM_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cexo_tmCCAM.SelectedIndexChanged
        frmcexo_tmCCAM_Click(Me)
    End Sub

    Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cnom.SelectedIndexChanged
        If protect Then Exit Sub
        check_modifs()
        If Cnom.SelectedIndex > -1 Then
            ' Each Cnom entry carries a Nomen record number as its item data.
            n_data = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(Cnom, Cnom.SelectedIndex)
            maj_ecran_nomen(Me)
        End If
    End Sub

    Private Sub cnomenclature_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnomenclature.SelectedIndexChanged
        Dim index As Integer
        Dim detail As String
        If protect Then Exit Sub
        If cnomenclature.SelectedIndex > -1 Then
            ' Entries whose text contains "+ ID" or "+ IK" are refused. The comparison ignores
            ' case, so "+ ik" is refused too.
            If InStr(1, cnomenclature.Text, "+ ID", CompareMethod.Text) = 0 And InStr(1, cnomenclature.Text, "+ IK", CompareMethod.Text) = 0 Then
                ' n_data is read from Cnom only while Cnom is shown; during a rename Tnom replaces
                ' it and n_data is kept.
                If (Cnom.SelectedIndex > -1) And (Cnom.Visible) Then
                    n_data = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(Cnom, Cnom.SelectedIndex)
                End If
                index = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(cnomenclature, cnomenclature.SelectedIndex)
                ' The chosen record's detail string is unpacked into the working act structures,
                ' and the set being edited stays in n_data.
                SelEnrTb(index, Nomen, 0, "")
                detail = CType(Nomen.Fields("detail").Value, String)
                DecompNomenFse(detail, False, True, True, False, False, False)
                maj_ecran_nomen(Me)
            Else
                MsgBox("Veuillez sélectionner une nomenclature NGAP sans indemnités de transport", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                ' Clearing the selection raises this handler again, but the SelectedIndex > -1
                ' test stops it.
                cnomenclature.SelectedIndex = -1
            End If
        End If
    End Sub

	Private Sub cnomenclature_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cnomenclature.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim index As Short
		' Backspace clears the choice in cnomenclature and redraws the set currently chosen in
		' Cnom.
		If KeyAscii = 8 Then
			If Me.Cnom.SelectedIndex > - 1 Then
				n_data = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(Me.Cnom, Me.Cnom.SelectedIndex)
			End If
			Me.cnomenclature.SelectedIndex = -1
			For index = 0 To 99
			Next index
			maj_ecran_nomen(Me)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub efface_acte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface_acte.Click
		'réordonne la facture de départ en supprimant la ligne de l'acte efface
		Dim flg As Boolean
		Dim i, j, nb_prest_cotees As Short

		If protect Then Exit Sub
		' Row 0 is the header and iTotalRow the totals row; neither can be removed.
		If (Me.GridCCAM.RowSel <= 0) Or (Me.GridCCAM.RowSel = iTotalRow) Then Exit Sub

		If MsgBox("Voulez-vous retirer l'acte " & Me.GridCCAM.get_TextMatrix(Me.GridCCAM.RowSel, 0) & " de la nomenclature", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

		flg = True
		i = Me.GridCCAM.RowSel
		nb_prest_cotees = ZenveLio.Interface_entree_librairie.getNbPrestationsLigne(0)
		' Removing the only act deletes the whole set record and resets the screen.
		If ((i = 1) And (Val(nb_prest_cotees) = 1)) Then
			EffEnrNomen(n_data)
			init_ecran_nomen(Me)
			maj_ecran_nomen(Me)
		Else
			' Shifts every following act up one place. prest is indexed from 1 like the grid rows,
			' while prestfac and DecSP1 are indexed from 0. For example, with 3 acts and row 2
			' removed, prest(2) takes prest(3) and prest(3) takes prest(4). The changes stay in
			' memory until the set is saved.
			For j = i To nb_prest_cotees
				ZenveLio.Strfse.saisiefse(0).prestfac(j - 1) = CType(IIf(ZenveLio.Strfse.saisiefse(0).prestfac(j) - 1 >= 0, ZenveLio.Strfse.saisiefse(0).prestfac(j) - 1, 0), Short)
				ZenveLio.Strfse.facfse.prest(j) = ZenveLio.Strfse.facfse.prest(j + 1)
				ZenveLio.structures_publiques_librairie.DecSP1(j - 1) = ZenveLio.structures_publiques_librairie.DecSP1(j)
			Next j
			maj_ecran_nomen(Me)
			index_prestation = -1
		End If
	End Sub

	Private Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
		Dim sNomDefaut As String = ""
		Dim num, num_def As Boolean
        ''1.60
        If protect Then Exit Sub
		check_modifs()
		If MsgBox("Confirmez-vous la suppression de la nomenclature '" & Me.Cnom.Text & "'", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
		num = True
		' NumDefNomen gives the default set's number; when it equals n_data the deletion is
		' refused.
		num_def = (NumDefNomen(num, sNomDefaut) = n_data)
        If Not num_def Then
            EffEnrNomen(n_data)
        Else
            MsgBox("Impossible de supprimer la nomenclature par défaut", MsgBoxStyle.Critical)
        End If

		' Runs after a deletion and after a refusal alike, then both frmconsult's list and Cnom
		' are refilled.
		annule_Click(annule, New System.EventArgs())
		InitCNomen(frmconsult.cnomenCCAM, True, True, False)

		Cnom.Items.Clear()
		InitCNomen(Cnom, True, True, False)
	End Sub

	Public Sub enregistre_Click()
		' Lets other code save without event arguments.
		enregistre_Click1(enregistre, New System.EventArgs())
	End Sub
	Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
		Dim sauve, maj As Boolean
		Dim car As String
		If protect Then Exit Sub
		' Nothing is saved when no set is chosen, including the -2 set at load.
		If n_data <= 0 Then Exit Sub
		sauve = flg_ajout
		maj = maj_enr()
		If Not maj Then Exit Sub
		' Tnom holds the name during a rename, and Cnom holds it otherwise. It is read before
		' init_ecran_nomen refills Cnom so the saved set can be selected again by name.
		If Tnom.Visible Then
			car = Tnom.Text
		Else
			car = Cnom.Text
		End If
		init_ecran_nomen(Me)
		SelCombo(car, Cnom, -1)
		' bBloc is held True only while frmconsult's list is refilled.
		frmconsult.bBloc = True
		InitCNomen(frmconsult.cnomenCCAM, True, True, False)
		frmconsult.bBloc = False
	End Sub

	Public Sub frmNomenCCAM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Me.Name)

		n_data = -2
		flg_forcage = False
		init_ecran_nomen(Me)
		protect = False
        ' Selects the set whose number the caller left in tampon(1).
        SelItem(Val(tampon(1)), Cnom, 0)
        ''2.60
        FlgInit = True

        factivate()

    End Sub
''''2.60
Public Sub frmNomenCCAM_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    FinFormUnload(Me)
    End Sub

    Private Sub GridCCAM_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GridCCAM.ClickEvent
        frmGridCCAM_Click(Me)
    End Sub

    Private Sub GridCCAM_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GridCCAM.DblClick
        modifie_acte_Click(modifie_acte, New System.EventArgs())
    End Sub

    Private Sub modifie_acte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modifie_acte.Click
		Dim oldRowValide As Boolean
        If protect Then Exit Sub
		oldRowValide = False
        If (Me.GridCCAM.RowSel <= 0) Then GoTo acte_non_choisi
        ' Column 21 holding "1" marks an NGAP act, which cannot be edited here. This test comes
        ' before the totals-row test.
        If Me.GridCCAM.get_TextMatrix(Me.GridCCAM.RowSel, 21) = "1" Then
            MsgBox("Impossible de modifier un acte NGAP dans cet écran !", MsgBoxStyle.Exclamation)
            GoTo acte_non_choisi
        End If
        If (Me.GridCCAM.RowSel = iTotalRow) Then GoTo acte_non_choisi

        oldRowValide = True

        ' frmfacte is shown modally. Init_Details_structure prepares the row's details first, and
        ' tampon carries this form's name, the act code from column 0 and the row.
        ' Sauve_details_Presta stores the edited details afterwards, before the redraw.
        With New frmfacte
            Init_Details_structure(Me.GridCCAM.Row, True)
            tampon(0) = Me.Name
            tampon(1) = Me.GridCCAM.get_TextMatrix(Me.GridCCAM.RowSel, 0)
            tampon(2) = Me.GridCCAM.RowSel

            .ShowDialog()
            Me.Refresh()
            Sauve_details_Presta(Me.GridCCAM.Row, True, 1)
            maj_ecran_nomen(Me)
            .Dispose()
        End With

' Every path reaches this label, and the warning appears only when no valid row was opened.
acte_non_choisi:
        If Not oldRowValide Then MsgBox("Veuillez sélectionner un acte !", MsgBoxStyle.Exclamation)
    End Sub

    Private Sub modifie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modifie.Click
        If protect Then Exit Sub
        check_modifs()
        ' Record numbers 0 and 1 cannot be renamed.
        If n_data <= 1 Then Exit Sub
        ' Tnom replaces Cnom with all of its text selected. FlgmodifTnom is cleared, so maj_enr
        ' checks for a duplicate name only after the user types.
        Tnom.Text = Cnom.Text
        Tnom.Visible = True
        Cnom.Visible = False
        Tnom.SelectionStart = 0
        Tnom.SelectionLength = Len(Tnom.Text)
        Tnom.Focus()
        flg_modif = True
        FlgmodifTnom = False
        maj_ecran_nomen(Me)
    End Sub

    Function maj_enr() As Boolean

        Dim sauve As String
        Dim ok As Boolean
        Dim detail As String '1.51

        maj_enr = False
        ' Returns False without writing while forcing is on, while protect is set, or when no set
        ' is chosen.
        If (n_data = 0) Or (flg_forcage) Or protect Then Exit Function

        If Tnom.Text = "" Then
            MsgBox("Veuillez indiquer un nom de nomenclature !", MsgBoxStyle.Critical)
            Exit Function
        End If

        ok = True
        ''2.57
        'dès lors que ce n'est pas le champ nom seul qui est modifié, il faut vérifier que le nom choisi n'est pas déjà pris
        If FlgmodifTnom Then
            If ExistNomenCCAM(Me.Tnom.Text) Then ok = False
        End If

        If ok Then
            If n_data = 1 Then 'ajout
                Teleservices.BaseUtil.AddNewEnr(Nomen, 0)
                sauve = Cnom.Text
            Else
                SelEnrTb(n_data, Nomen, 0, "")
                Teleservices.BaseUtil.EditEnr(Nomen, n_data)
                sauve = Teleservices.fonctionsCommunes.videsinull(Nomen.Fields("nom"))
            End If

            ' sauve_details runs only when the set is neither new nor being renamed.
            If (Not flg_ajout) And (Not flg_modif) Then
                sauve_details(Me, 0)
            End If

            nom_nomenclature = Me.Tnom.Text
            ' Packs the in-memory acts into the detail string that DecompNomenFse unpacks
            ' elsewhere.
            detail = CompNomenFse(ZenveLio.Strfse.facfse.prest, True, False, "")
            ' The name is cut to the field's declared size, so a longer name is stored shortened.
            Nomen.Fields("nom").Value = Microsoft.VisualBasic.Left(nom_nomenclature, CType(Nomen.Fields("nom").Size, Integer))
            Nomen.Fields("detail").Value = detail
            Nomen.Fields("montant").Value = ZenveLio.Strfse.facfse.ident.montanttotalregle
            Nomen.Fields("montant_ss").Value = ZenveLio.Interface_entree_librairie.getBaseRembTotale()
            Nomen.Fields("ccam").Value = True
            ' UpdateEnr returns the record's number, so a new set leaves add mode with its real
            ' number.
            n_data = Teleservices.BaseUtil.UpdateEnr(Nomen, False)
            'test pour les structures sans stax, si la structure sélectionnée correpond à l'un des actes, on met à jour la recherche
            If (flg_protection = False) And (frmconsult.SSccam.Checked) Then
                SelItem(n_data, frmconsult.cnomenCCAM, -1)
            End If
            flg_modif = False
            FlgmodifTnom = False
            flg_ajout = False
            maj_enr = True
        End If

	End Function
	
	
	Public Sub cqualificatif_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cqualificatif.SelectedIndexChanged
	End Sub

	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        check_modifs() '1.56
        ' The chosen set goes back to the caller as frmnomenclature's OK does: its number in
        ' tampon(1), "ok" in tampon(0) for a saved set.
        tampon(1) = n_data
        tampon(0) = If(n_data > 1, "ok", "")
        ' DialogResult is set only when the form was opened as a dialog, and this closes that
        ' dialog; Hide covers the non-modal case.
        If Modal Then DialogResult = DialogResult.OK
		Me.Hide()
	End Sub

	Private Sub FrExo_DblClick()
		frmFrExo_DblClick(Me)
	End Sub

	Private Sub idf_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles idf.MouseUp
		' Only the control-array index is passed on to frmidf_MouseUp.
		Dim Index As Short = idf.GetIndex(eventSender)
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = Teleservices.ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
		Dim y As Single = Teleservices.ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
		frmidf_MouseUp(Me, Index)
	End Sub

	Private Sub Tnom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tnom.TextChanged
	End Sub

	Private Sub Tnom_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tnom.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		''2.57
		FlgmodifTnom = True
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Public Sub frmNomenCCAM_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		FinFormDeactivate(Me, "")
	End Sub

	''' <summary>
	''' Called at the end of Load, where FlgInit makes it skip the redraw; when FlgInit is False it
	''' redraws the set.
	''' </summary>
	Public Sub factivate()
		DebutFormActivate(Me)
		FinFormActivate(Me, False)
        If Not FlgInit Then
            maj_ecran_nomen(Me)
        End If
        FlgInit = False
    End Sub
End Class
