' Drives a screen listing rubriques from cour_rubrique, correspondents from repertoire_base and
' templates from cour_base. The user picks one entry across the three lists, opens its editor,
' adds an entry or flips its "annule" flag. factivate reopens the three recordsets on db_com and
' calls maj_ecran, which refills every list and clears the selection. Each list's
' SelectedIndexChanged stores the chosen list in nom_liste and the record id in num_liste,
' positions the matching recordset, and lets maj_boutons_frm derive the button states from that
' pair. The add, modify and mask actions all dispatch on nom_liste, so they act on the latest
' selection or refresh.
Option Compare Text

Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmdefcour
	Inherits System.Windows.Forms.Form

	'---------------------------------------------------------------------------------------
	' Module    : frmdefcour
	' DateTime  : 29/08/2005 10:03
	'---------------------------------------------------------------------------------------
	'
	'** Ecran de definition des modeles de courriers standard
	'
	'---------------------------------------------------------------------------------------
    '
	Public n_data As Integer ' DB ???
	Public ModeForm As Short
	Private Const frm_efface As Boolean = True
	''' <summary>
	''' Window number that retour_Click returns to; factivate sets it from FrmMdi.maj_frm unless
	''' flg_retour_edit is set.
	''' </summary>
	Private NumFrmRetour As Short
	Private mem_session As Short ' numero de la session
	Public KEcran As Double
	Public KEcranHorizontal As Double
	' Variable liées à la gestion de l'ecran
	Private num_rub As Short ' numero de la rubrique lue
	Private num_dest As Short
	Private num_mod As Short
	Private flg_maj_courrier As Short
	''' <summary>
	''' Name of the list holding the current selection ("lrubrique", "ldesti" or "lmodele"), or ""
	''' after maj_ecran; every action dispatches on it.
	''' </summary>
	Private nom_liste As String
	''' <summary>
	''' Copy of the selected record's "annule" field, read by maj_boutons_frm to caption the mask
	''' button.
	''' </summary>
	Private flg_masque As Short
	''' <summary>
	''' ItemData id of the selected record, 0 when nothing is selected.
	''' </summary>
	Private num_liste As Integer
	''' <summary>
	''' Index of the last selected item in whichever list was clicked; written only while num_liste
	''' is nonzero.
	''' </summary>
	Private dernier_click As Short
	''' <summary>
	''' Recordsets opened by factivate and closed by FormClosing; each list's selection handler
	''' positions one of them on the chosen record before maj_masque edits it.
	''' </summary>
	Private rub As DAO.Recordset = Nothing
	Private desti As DAO.Recordset = Nothing
	Private modele As DAO.Recordset = Nothing
	Private relation As DAO.Recordset = Nothing
	' Variables liées à la table des modèles
	'
	' FIN VARIABLES LIEES A LA GESTION DES TABLES
	Private Sub maj_masque(ByRef c As Object, ByRef t As DAO.Recordset, ByRef Shift As Short)
		Dim bool_null As Boolean
		Dim icur As Short
		Dim n_session As Integer
		Dim SaveCursor As System.Windows.Forms.Cursor
		' Fonction : maj le champs malade ou annulé d'une table (ici "t")
		'            à partir d'un controle (ici "c")
		'            Le parametre 'shift' permet de definir le changement à effectuer
		If num_liste <= 1 Then
			Exit Sub
		End If
		SaveCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' num_liste is copied because maj_ecran resets it to 0, and the id is still needed to
		' reselect the record. ShiftKeyDown arrives as a Boolean turned into Short, so True is -1
		' and (-1 And &H4) is 4; the comparison also yields -1 or 0. Example: Shift held, id 5,
		' sep_demo 100 gives 4 And -1 = 4, the bulk branch; id 150 gives 4 And 0 = 0, the single
		' toggle.
		n_session = num_liste
		'UPGRADE_WARNING: Couldn't resolve default property of object c.ItemData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If (Shift And &H4) And c.ItemData(c.ListIndex) < t.Properties("sep_demo").Value Then
			'***************************
			'* ELEMENT HORS DEMONSTRATION
			'***************************
			'*
			If MsgBox("Vous allez " & LCase(masque.Text) & " tous les enregistrements livrés avec la démonstration" & crlf & "Confirmez vous cette modification ?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Modification des modèles") = MsgBoxResult.Yes Then
				' Option Compare Text makes this comparison case-insensitive, so the lowered
				' caption still matches; "Var. Annulée" sets annule True on every demonstration
				' record, any other caption sets it False.
				If LCase(masque.Text) = "Var. Annulée" Then
					bool_null = True
				Else
					bool_null = False
				End If
				' Walks every item of the list, not just the selected one, positioning t on each
				' id; ids at or above sep_demo and rubrique 2 keep their flag.
				For icur = 0 To c.ListCount - 1
					'UPGRADE_WARNING: Couldn't resolve default property of object c.ItemData(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					If SelEnrTb(CInt(c.ItemData(icur)), t, 0, "") And c.ItemData(icur) < t.Properties("sep_demo").Value And Not (nom_liste = "lrubrique" And c.ItemData(icur) = 2) Then
						BaseUtil.EditEnr(t, Nothing)
						t.Fields("annule").Value = bool_null
						BaseUtil.UpdateEnr(t, False)
					End If
				Next icur
			End If
		Else
			'****************
			'* ELEMENT VALIDE
			'****************
			'*
			'Cas normal: on inverse
			BaseUtil.EditEnr(t, n_session)
			' Without Shift, or for an id at or above sep_demo, only the record that the list
			' selection positioned t on is inverted.
			t.Fields("annule").Value = Not (t.Fields("annule").Value)
			BaseUtil.UpdateEnr(t, False)
		End If
        ' Refilling the lists clears the selection, so SelItem then reselects the item whose id
        ' was kept in n_session.
        maj_ecran()
        ' selection du dernier element pointant sur le meme modele que parent
        bascombo.SelItem(n_session, c, -1)
        System.Windows.Forms.Cursor.Current = SaveCursor
    End Sub

    Private Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        ' The editor forms get 1 in tampon(1) here; modifie_Click puts the selected id there
        ' instead.
        tampon(1) = 1
        Select Case nom_liste
            Case "lrubrique"
                ' The screen is hidden while the editor for the current list is displayed, then
                ' shown and refilled; with nom_liste empty no editor opens but the refresh still
                ' runs.
                Me.Hide()
                bascommun_frm.AffichageFrm(frmdefrub, Nothing, False)
            Case "lmodele"
                Me.Hide()
                ' frmdefmod is closed before being displayed again, and unlike the other two
                ' editors it is shown with True as last argument.
                frmdefmod.Close()
                bascommun_frm.AffichageFrm(frmdefmod, Nothing, True)
            Case "ldesti"
                Me.Hide()
                bascommun_frm.AffichageFrm(frmdefdesti, Nothing, False)
        End Select
        Me.Show()
        maj_ecran()
    End Sub

    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
		maj_ecran()
	End Sub

	Private Sub b_masque_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)
		' getindex gives the clicked button's position among _b_masque_0 to _b_masque_2. Its Tag
		' holds "True" or "False" as that list's show-cancelled switch; each click inverts it and
		' the caption names the next action.
		Dim index As Short
		'
		index = bascommun_frm.getindex(Sender)
		'
		'UPGRADE_WARNING: Couldn't resolve default property of object Sender.Tag. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Sender.Tag = CStr(Not CBool(Sender.Tag))
		'UPGRADE_WARNING: Couldn't resolve default property of object Sender.Tag. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If Sender.Tag Then
			'UPGRADE_WARNING: Couldn't resolve default property of object Sender.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Sender.Text = "Ne pas afficher les Var. Annulées"
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object Sender.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			Sender.Text = "Afficher les Var. Annulées"
		End If
        ' Only the list tied to the clicked button is refilled: 0 is lrubrique, 1 is ldesti, 2 is
        ' lmodele, each receiving the new Tag value.
        Select Case index
			Case 0
                bascombo.inicombo3(lrubrique, rub, "nom", "nom", CBool(_b_masque_0.Tag), False, Nothing, Nothing, Nothing, Nothing)
            Case 1
				bascombo.inicombo32(ldesti, desti, "nom", "titre", "nom", CBool(_b_masque_1.Tag), Nothing, Nothing, Nothing, Nothing)
			Case 2
                bascombo.inicombo3(lmodele, modele, "nom", "nom", CBool(_b_masque_2.Tag), False, Nothing, Nothing, Nothing, Nothing)
        End Select
    End Sub

    Public Sub frmdefcour_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
    End Sub

    Public Sub frmdefcour_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        ' Delegates to the shared deactivate routine, passing the empty menu's name.
        bascommun_frm.FinFormDeactivate(Me, FrmMdi.menu_vide.Name)
    End Sub

    Public Sub frmdefcour_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' After the shared load step, the three mask buttons are wired by hand to b_masque_Click,
        ' which tells them apart by index.
        bascommun_frm.DebutFormLoad(Me, False)
        ' Modif pour XP
        ' Assignations des evènements lies aux boutons de masquage
        AddHandler _b_masque_0.Click, AddressOf b_masque_Click
        AddHandler _b_masque_1.Click, AddressOf b_masque_Click
        AddHandler _b_masque_2.Click, AddressOf b_masque_Click

		flg_maj_courrier = True
        frmglossaire.maj_glossaire(-5, 0)
        frmpensebete.maj_pensebete(-5)
		' Logs the form's name, position and size at load time.
		AjouteJournal("Load " & Me.Name & " " & CStr(Me.Left) & " " & CStr(Me.Top) & " " & CStr(Me.Height) & " " & CStr(Me.Width), True)
        frmglossaire.maj_glossaire(-5, 0)
        frmpensebete.maj_pensebete(-5)
    End Sub

	Private Sub ldesti_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ldesti.SelectedIndexChanged
		' Picking the item that is already selected deselects it: the list goes to -1 and
		' num_liste to 0. Example: clicking correspondent id 7 sets "ldesti" and 7; clicking it
		' again clears the selection while nom_liste stays "ldesti".
		If ldesti.SelectedIndex > -1 Then
			If nom_liste <> "ldesti" Or num_liste <> VB6.GetItemData(ldesti, ldesti.SelectedIndex) Then
				nom_liste = "ldesti"
				num_liste = VB6.GetItemData(ldesti, ldesti.SelectedIndex)
                ' Positions desti on the chosen record so that maj_masque and the mask caption act
                ' on it.
                BasBase.SelEnrTb(VB6.GetItemData(ldesti, ldesti.SelectedIndex), desti, IdErreurSelEnrTbMessageEtEnr0, "")
                flg_masque = desti.Fields("annule").Value
			Else
				' Setting -1 raises this handler again; that inner call skips the first block and
				' only refreshes the buttons.
				ldesti.SelectedIndex = -1
				num_liste = 0
			End If
		End If

		If num_liste Then
			dernier_click = ldesti.SelectedIndex
		End If
		maj_boutons_frm()
    End Sub

    Private Sub ldesti_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ldesti.MouseUp
        ' The WinForms flag values are divided down to small numbers: Left (&H100000) gives 1,
        ' Right (&H200000) gives 2; Shift, Control and Alt give 1, 2 and 4.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        '
        lmodele.SelectedIndex = -1
        lrubrique.SelectedIndex = -1

        ' A right click opens the editor for the current selection, as the modify button does.
        If Button = 2 Then
            Me.modifie_Click(modifie, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Same select-or-deselect logic as ldesti, positioning modele on the chosen template.
    ''' </summary>
    Private Sub lmodele_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lmodele.SelectedIndexChanged
		If lmodele.SelectedIndex > -1 Then
			If nom_liste <> "lmodele" Or num_liste <> VB6.GetItemData(lmodele, lmodele.SelectedIndex) Then
				nom_liste = "lmodele"
				num_liste = VB6.GetItemData(lmodele, lmodele.SelectedIndex)
                BasBase.SelEnrTb(VB6.GetItemData(lmodele, lmodele.SelectedIndex), modele, IdErreurSelEnrTbMessageEtEnr0, "")
                flg_masque = modele.Fields("annule").Value
			Else
				lmodele.SelectedIndex = -1
				num_liste = 0
			End If
		End If

		If num_liste Then
			dernier_click = lmodele.SelectedIndex
		End If

		maj_boutons_frm()
    End Sub

    Private Sub lmodele_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lmodele.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        '
        ldesti.SelectedIndex = -1
        lrubrique.SelectedIndex = -1

        If Button = 2 Then
            Me.modifie_Click(modifie, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Same select-or-deselect logic as ldesti, positioning rub on the chosen rubrique.
    ''' </summary>
    Public Sub lrubrique_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lrubrique.SelectedIndexChanged
        If lrubrique.SelectedIndex > -1 Then
            If nom_liste <> "lrubrique" Or num_liste <> VB6.GetItemData(lrubrique, lrubrique.SelectedIndex) Then
                nom_liste = "lrubrique"
                num_liste = VB6.GetItemData(lrubrique, lrubrique.SelectedIndex)
                BasBase.SelEnrTb(VB6.GetItemData(lrubrique, lrubrique.SelectedIndex), rub, IdErreurSelEnrTbMessageEtEnr0, "")
                flg_masque = rub.Fields("annule").Value
            Else
                lrubrique.SelectedIndex = -1
                num_liste = 0
            End If
        End If

        If num_liste Then
            dernier_click = lrubrique.SelectedIndex
        End If
        maj_boutons_frm()
    End Sub

    Private Sub lrubrique_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lrubrique.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        '
        lmodele.SelectedIndex = -1
        ldesti.SelectedIndex = -1

        If Button = 2 Then
            Me.modifie_Click(modifie, New System.EventArgs())
        End If
    End Sub

    Private Sub masque_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles masque.MouseUp
        ' Only left clicks act; the Shift state at release decides between single toggle and bulk
        ' change in maj_masque.
        If Not (eventArgs.Button = System.Windows.Forms.MouseButtons.Left) Then
            Exit Sub
        End If
        Select Case nom_liste
            Case "lrubrique"
                maj_masque(lrubrique, rub, My.Computer.Keyboard.ShiftKeyDown)
            Case "ldesti"
                maj_masque(ldesti, desti, My.Computer.Keyboard.ShiftKeyDown)
            Case "lmodele"
                maj_masque(lmodele, modele, My.Computer.Keyboard.ShiftKeyDown)
            Case Else
                ' Any other nom_liste, including "" after a refresh, goes to sp_arret with the
                ' list name.
                sp_arret(id_arreTMessage, "nom_liste: " & nom_liste)
        End Select
    End Sub

    Private Sub modifie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modifie.Click
        ' tampon(1) stays 1 when no item is selected; otherwise it carries the selected record id
        ' to the editor.
        tampon(1) = 1
        Select Case nom_liste
            Case "lrubrique"
                ' en cas d'existance d'un item selectionné
                If Me.lrubrique.SelectedIndex > -1 Then
                    tampon(1) = VB6.GetItemData(Me.lrubrique, Me.lrubrique.SelectedIndex)
                End If
                bascommun_frm.AffichageFrm(frmdefrub, Nothing, False)
                maj_ecran()
            Case "lmodele"
                ' en cas d'existance d'un item selectionné
                If Me.lmodele.SelectedIndex > -1 Then
                    ' calcul du N° du modele selectionné=modele choisi
                    tampon(1) = VB6.GetItemData(Me.lmodele, Me.lmodele.SelectedIndex)
                End If
                ' Unlike the other two branches, no refresh follows the template editor.
                bascommun_frm.AffichageFrm(frmdefmod, Nothing, True)
            ' Unless flg_demo is set, correspondents with id 100 or below cannot be edited.
            ' Example: id 42 with flg_demo False shows the warning; id 101 opens frmdefdesti.
            ' Without a selection nothing opens.
            Case "ldesti"
                ' en cas d'existance d'un item selectionné
                If Me.ldesti.SelectedIndex > -1 Then
                    ' calcul du N° du type  selectionné=type choisi
                    tampon(1) = VB6.GetItemData(Me.ldesti, Me.ldesti.SelectedIndex)
                    '*
                    '* UNIQUEMENT SI NON DEMO
                    '*
                    If Not (flg_demo) And (tampon(1) <= 100) Then
                        MsgBox("Vous ne pouvez pas modifier un correspondant de démonstration !" & crlf & crlf & " Veuillez cliquer sur 'Ajouter' pour créer un nouveau correspondant", MsgBoxStyle.Exclamation)
                    Else
                        bascommun_frm.AffichageFrm(frmdefdesti, Nothing, False)
                        maj_ecran()
                    End If
                End If
        End Select
    End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
		' Forwards the key to the shared help handler.
		bascommun_frm.commun_aide_keydown(KeyCode)
	End Sub

	Private Sub maj_boutons_frm()
		' While maj_ecran refills the lists, the selection events it raises return here without
		' touching the buttons.
		If flg_maj_ecran Then
			Exit Sub
		End If

		If nom_liste = "" Then
			modifie.Enabled = False
			ajoute.Enabled = False
			masque.Enabled = False
		Else

			' en modif si une liste est choisie et un icone de la liste selectionnée
            If ((Me.lrubrique.SelectedIndex = -1) And (Me.lmodele.SelectedIndex = -1) And (Me.ldesti.SelectedIndex = -1)) Then
                modifie.Enabled = False
            Else
                modifie.Enabled = True
            End If
            ' . . . sauf si rubrique zero
            If num_liste = 0 Then
                modifie.Enabled = False
            End If

            ' en ajout si une liste est choisie
            ajoute.Enabled = True
            ' en masque si une liste est choisie avec un icone de la liste selectionné

            masque.Enabled = modifie.Enabled

            ' titre du bouton masque suivant l'état
            If flg_masque Then
				' The caption names the action: a record whose annule is set shows "Var. Validée",
				' any other "Var. Annulée", and maj_masque reads this caption for the bulk value.
				masque.Text = "Var. Validée"
			Else
				masque.Text = "Var. Annulée"
			End If
			'*
            '* NE PAS MASQUER LA RUBRIQUE N° 2 "AUTRES"
            If nom_liste = "lrubrique" And (num_liste = 2) Then
				' Rubrique 2 cannot be masked, matching its exclusion from the bulk change in
				' maj_masque.
				masque.Enabled = False
			End If
		End If

		' effacer is blanked and disabled on every call.
		effacer.Text = ""

		effacer.Enabled = False

	End Sub

	Public Sub maj_ecran()
		' Attention !!!! l'ordre d'initialisation des differents ecran est important :
		'   une liste initialisée efface le contenu d'une liste dependante
		' donc ,les initialisations des listes doivent alles de la moins a la plus dependante

		' init des drapeaux de gestion
		flg_maj_ecran = True

		' flg_maj_ecran blocks button updates and tout stays hidden while the lists refill. Each
		' list takes its show-cancelled flag from its button's Tag: _b_masque_0 for rubriques,
		' _b_masque_2 for templates, _b_masque_1 for correspondents.
		tout.Visible = False

		' remplissage des listes (de la moins a la plus dependante)
        bascombo.inicombo3(lrubrique, rub, "nom", "nom", CBool(_b_masque_0.Tag), False, Nothing, Nothing, Nothing, Nothing)
        '*
        bascombo.inicombo3(lmodele, modele, "nom", "nom", CBool(_b_masque_2.Tag), False, Nothing, Nothing, Nothing, Nothing)
        '*
        bascombo.inicombo32(ldesti, desti, "nom", "titre", "nom", CBool(_b_masque_1.Tag), Nothing, Nothing, Nothing, Nothing)
        ' Clearing nom_liste and num_liste leaves no selection, so all three action buttons are
        ' disabled until the user picks an item.
        nom_liste = ""
		num_liste = 0

        flg_maj_ecran = False

        tout.Visible = True

        maj_boutons_frm()
	End Sub

	Private Sub t_aide_LostFocus()
		t_aide.Visible = False
	End Sub

    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
		' Returns to the window number that factivate saved.
		basaltyse.appel_frm_menu(NumFrmRetour, False)
	End Sub

    Public Sub frmdefcour_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		bascommun_frm.FinFormUnload(Me)
    End Sub

    ''' <summary>
    ''' Maximizes the form, then closes any recordsets left from an earlier activation, ignoring
    ''' close errors, and reopens them so the lists read current table contents. The recordsets must
    ''' be open before maj_ecran fills the lists.
    ''' </summary>
    Public Sub factivate()
        '
        Dim num_nouv_fen As Integer
        '
        WindowState = System.Windows.Forms.FormWindowState.Maximized
        '
        If Not rub Is Nothing Then
            Try
                rub.Close()
            Catch ex As Exception
            End Try
            rub = Nothing
        End If
        If Not desti Is Nothing Then
            Try
                desti.Close()
            Catch ex As Exception
            End Try
            desti = Nothing
        End If
        If Not modele Is Nothing Then
            Try
                modele.Close()
            Catch ex As Exception
            End Try
            modele = Nothing
        End If

		BaseUtil.OuvertureTable(db_com, rub, "cour_rubrique", 0, False, "")
		BaseUtil.OuvertureTable(db_com, desti, "repertoire_base", 0, False, "")
		BaseUtil.OuvertureTable(db_com, modele, "cour_base", 0, False, "")
        '
		bascommun_frm.DebutFormActivate(Me)
        '
		maj_ecran()
        '
        num_nouv_fen = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)
        ' FrmMdi.maj_frm returns a window number, kept as the return target only when
        ' flg_retour_edit is not set.
        If Not (flg_retour_edit) Then
            NumFrmRetour = num_nouv_fen
        End If
        AjouteJournal("factivate " & Me.Name & " (" & CStr(NumFrmRetour) & ") " & CStr(Me.Visible) & " " & CStr(TopMost) & " " & CStr(Me.Left) & " " & CStr(Me.Top) & " " & CStr(Me.Height) & " " & CStr(Me.Width), True)
        '
        bascommun_frm.FinFormActivate(Me, False)
    End Sub

	Private Sub frmdefcour_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Each Close has its own Try, so a failure, including a recordset still Nothing, does not
        ' stop the others; every field ends as Nothing.
        Try
            rub.Close()
            rub = Nothing
        Catch ex As Exception
            rub = Nothing
        End Try
        Try
            desti.Close()
            desti = Nothing
        Catch ex As Exception
            desti = Nothing
        End Try
        Try
            modele.Close()
            modele = Nothing
        Catch ex As Exception
            modele = Nothing
        End Try
    End Sub
End Class
