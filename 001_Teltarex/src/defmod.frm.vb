' Edits document templates stored in the cour_base table: their name, document type, RTF text and
' the recipients from repertoire_base linked to them through type-2 rows of cour_relation, where
' num1 is the recipient and num2 the template. frmdefmod_Load opens the three tables and fills the
' cnom template list. factivate fills the document-type combo, picks the template numbered in
' tampon(1) and calls maj_ecran. maj_ecran copies that record into the controls and sets the
' rights flags that maj_boutons_frm reads, and maj_enr writes the controls back and brings the
' relation rows in line with the selected recipients. The shared n_data holds the current record
' number, and flg_maj_ecran and flg_selitem_click mute the change handlers while code fills the
' lists.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices
Friend Class frmdefmod
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Number of the current template: 1 is the blank row used to create a new record, values above
	''' 1 are saved records, and -1 means nothing is selected yet; maj_enr stops on 0 or less.
	''' </summary>
	Public n_data As Integer
    ''' <summary>
    ''' Numbers of templates created while the form is open, appended by ajout_n after a new record
    ''' is saved; maj_ecran reads mem_n(0) as the count of entries stored from slot 1 on.
    ''' </summary>
    Dim mem_n() As Integer
    ''' <summary>
    ''' Set just before the form closes to open the RTF editor, so the next factivate keeps
    ''' frm_retour and writes n_data into tampon(1).
    ''' </summary>
    Dim flg_defmod As Boolean
    ''' <summary>
    ''' Value of the sep_demo table property; maj_ecran gives templates numbered up to it the demo
    ''' rights, and tmodele_DoubleClick copies them before editing.
    ''' </summary>
    Dim num_sep_demo As Integer
    ''' <summary>
    ''' Button rights as VB truth values (-1 on, 0 off), set by maj_ecran and read by
    ''' maj_boutons_frm.
    ''' </summary>
    Dim flg_valide, flg_delete As Short
    Dim flg_nouveau As Short
    ''' <summary>
    ''' Form that was the active MDI child when this one was activated normally; retour_Click calls
    ''' its factivate through late binding.
    ''' </summary>
    Dim frm_retour As Object
	Public KEcran As Double
	Public KEcranHorizontal As Double

    ''' <summary>
    ''' Recipients (repertoire_base), template-recipient links (cour_relation) and templates
    ''' (cour_base), opened in frmdefmod_Load.
    ''' </summary>
    Dim desti As DAO.Recordset
	Dim relation As DAO.Recordset
	Dim modele As DAO.Recordset
	
	''' <summary>
	''' Returns False for any argument.
	''' </summary>
	Function ctrl_eff_enr(ByRef n As Integer) As Boolean
		ctrl_eff_enr = False
	End Function
	
	''' <summary>
	''' Builds a label for the current modele record: masked templates get a marker prefix, those
	''' numbered below sep_demo a three-space indent, then the reduced name, plus the record number
	''' in debug mode.
	''' </summary>
	Function item_combo(ByRef c As System.Windows.Forms.ComboBox) As String
		If modele.Fields("annule").Value Then
			item_combo = " == masque ==> "
		ElseIf modele.Fields("num").Value < modele.Properties("sep_demo").Value Then 
			item_combo = "   "
		Else
			item_combo = ""
		End If
		item_combo = item_combo & BasChaine.Reduc(modele.Fields("nom").Value, 0)
		If BasSysteme.flg_debug Then item_combo = item_combo & modele.Fields("num").Value
	End Function
	
	
	Function eff_enr(ByRef n As Integer) As Boolean
		eff_enr = False
	End Function
	
    ''' <summary>
    ''' Reloads every control from template n_data and recomputes the rights; on error it restores
    ''' the list and flags and shows the error number and text instead of passing the error on.
    ''' </summary>
    Sub maj_ecran()
        Dim i As Short
        Dim j As Integer
        Dim s As String

        On Error GoTo erreur

        ' Makes maj_boutons_frm return at once until the refresh ends, so the buttons are computed
        ' once, from the finished state, at the end.
        flg_maj_ecran = True
        ldesti.Visible = False

        ' Refills the recipient list from repertoire_base, passing the Tag of _b_masque_0 as a
        ' Boolean; _b_masque_0_Click toggles that Tag.
        bascombo.inicombo32(ldesti, desti, "nom", "titre", "nom", CBool(_b_masque_0.Tag), Nothing, Nothing, Nothing, Nothing)

        RTF.init_rtf(Me, tmodele, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False)

        ' With no selection (negative n_data) record 0 is loaded for its text and the name box is
        ' left empty.
        If n_data >= 0 Then
            BasBase.SelEnrTb(n_data, modele, IdErreurSelEnrTbMessageEtEnr0, "")
            tnom.Text = BasChaine.Reduc(modele.Fields("nom").Value, 0)
        Else
            BasBase.SelEnrTb(0, modele, IdErreurSelEnrTbMessageEtEnr0, "")
            tnom.Text = ""
        End If

        s = BasChaine.Reduc(modele.Fields("texte").Value, 0)

        Dim r As Integer
        ' Only a non-empty typeDoc moves the combo; otherwise it keeps its current selection.
        If Teleservices.fonctionsCommunes.videsinull(modele.Fields("typeDoc")).Length > 0 Then
            For r = 0 To Teleservices.structures_publiques_generales.typesDoc.Length - 1
                If Teleservices.structures_publiques_generales.typesDoc(r) IsNot Nothing AndAlso modele.Fields("typeDoc").Value = Teleservices.structures_publiques_generales.typesDoc(r).code Then
                    ' The combo lists only non-Nothing entries, so the index is the count of
                    ' non-Nothing entries before r: with typesDoc = {A, Nothing, B} and a match on
                    ' B at r = 2, Take(2) yields A and Nothing, one counts, and index 1 is B in
                    ' the combo.
                    cbTypeDoc.SelectedIndex = Teleservices.structures_publiques_generales.typesDoc.Take(r).Count(Function(t) t IsNot Nothing)
                End If
            Next
        End If

        'Partie pour le choix du type de document

        EDITRTF.lec_texteRTF(s, tmodele)


        ' Mutes ldesti_SelectedIndexChanged while the loop selects items. The seek on the num2
        ' index lands on the first link of this template, and the loop stops at the first row with
        ' another num2.
        flg_selitem_click = True
        BaseUtil.IndexEnr(relation, "num2")
        BaseUtil.SeekEnr(relation, "=", n_data, Nothing, Nothing, Nothing, Nothing)
        Do While Not (relation.EOF Or relation.NoMatch)
            If relation.Fields("num2").Value <> n_data Then Exit Do
            If relation.Fields("type").Value = 2 Then
                ' Each recipient linked with type 2 is found in the list, moved to the top with
                ' its record number kept as item data, and selected; later links end up above
                ' earlier ones.
                j = bascombo.SelItemNew(relation.Fields("num1").Value, ldesti, -1)
                If j > -1 Then
                    s = GetItemString(ldesti, j)
                    ldesti.Items.RemoveAt(j)
                    ldesti.Items.Insert(0, (s))
                    SetItemData(ldesti, 0, relation.Fields("num1").Value)
                    ldesti.SetSelected(0, True)
                End If
            End If

            relation.MoveNext()
        Loop
        flg_selitem_click = False

        ' The new-record row can be saved but not deleted. Saved templates take their delete and
        ' write rights from table properties, using the demo variants when the number is at most
        ' num_sep_demo.
        If n_data <= 1 Then
            flg_nouveau = 0
            flg_delete = 0
            flg_valide = -1
        Else
            If n_data > num_sep_demo Then
                flg_delete = Val(modele.Properties("delete").Value)
            Else
                flg_delete = Val(modele.Properties("delete_demo").Value)
            End If

            If n_data > num_sep_demo Then
                flg_valide = Val(modele.Properties("rw").Value)
            Else
                flg_valide = Val(modele.Properties("rw_demo").Value)
            End If
            flg_nouveau = 0
            ' A template created in this session can be deleted whatever the table rights say.
            For i = 1 To mem_n(0)
                If mem_n(i) = n_data Then
                    flg_delete = -1
                    flg_nouveau = -1
                    Exit For
                End If
            Next i
        End If

        ' flg_sherpa grants all three rights and overrides the values set above.
        If flg_sherpa Then
            flg_delete = -1
            flg_nouveau = -1
            flg_valide = -1
        End If

        flg_maj_ecran = False
        ldesti.Visible = True
        maj_boutons_frm()
        Exit Sub

' Flags are reset here as well, since an error leaves them set and would keep muting the list
' handler and maj_boutons_frm.
erreur:
        flg_selitem_click = False
        flg_maj_ecran = False
        ldesti.Visible = True
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "maj_ecran")

    End Sub

    ''' <summary>
    ''' Writes the controls into template n_data, creating it when n_data is 1, then makes the
    ''' cour_relation links match the selected recipients; afterwards n_data holds the saved
    ''' record's number.
    ''' </summary>
    Sub maj_enr()
        Dim n As Integer
        Dim i As Short

        Dim s As String


        ldesti.Visible = False

        ' Stops when there is no selection, or when modele is not positioned on record n_data, so
        ' the edit does not land on another template.
        If n_data <= 0 Then sp_arret(id_arret, "maj_enr")
        If n_data > 1 And modele.Fields("num").Value <> n_data Then _
            sp_arret(id_arret, "maj_enr : modele(""num"") = " & modele.Fields("num").Value & " <> n_data = " & n_data)

        ' Only a new record takes its text from tmodele here; an existing record keeps its stored
        ' texte.
        If n_data = 1 Then
            BaseUtil.AddNewEnr(modele, 0)
            modele.Fields("texte").Value = EDITRTF.ecr_texteRTF(tmodele)
        Else
            BaseUtil.EditEnr(modele, n_data)
        End If

        BasBase.CtrlChampText(modele, "nom", tnom.Text)

        ' The combo lists the non-Nothing entries of typesDoc in their order, so its index counts
        ' those entries only.
        If cbTypeDoc.SelectedIndex >= 0 Then
            modele.Fields("typeDoc").Value = Teleservices.structures_publiques_generales.typesDoc.Where(Function(t) t IsNot Nothing).ElementAt(cbTypeDoc.SelectedIndex).code
        End If

        ' UpdateEnr returns the saved record number, which replaces 1 for a new record. ajout_n
        ' then records a new record in mem_n.
        n = n_data
        n_data = BaseUtil.UpdateEnr(modele, False)
        SelEnrTb(n_data, modele)

        If n = 1 Then ajout_n(n_data, mem_n)

        ' For each list row, a seek on (recipient, template, 2) shows whether the link exists: a
        ' selected row without a link gets one, and an unselected row with a link loses it.
        BaseUtil.IndexEnr(relation, "num1-num2-type")
        For i = 0 To ldesti.Items.Count - 1
            n = GetItemData(ldesti, i)
            BaseUtil.SeekEnr(relation, "=", n, n_data, 2S, Nothing, Nothing)
            If ldesti.GetSelected(i) Then
                If NoMatch(relation) Then
                    BaseUtil.AddNewEnr(relation, 0)
                    relation.Fields("num1").Value = n
                    relation.Fields("num2").Value = n_data
                    relation.Fields("type").Value = 2S
                    BaseUtil.UpdateEnr(relation, False)
                End If
            Else
                If Not NoMatch(relation) Then DeleteEnr(relation, Nothing, Nothing)
            End If
        Next i

        ' Second pass over this template's links: SelItem selects each linked recipient in the
        ' list, and a link whose recipient is not found (err_selitem above 0) is deleted.
        flg_selitem_click = True
        BaseUtil.IndexEnr(relation, "num2")
        BaseUtil.SeekEnr(relation, "=", n_data, Nothing, Nothing, Nothing, Nothing)
        Do While Not (relation.EOF Or relation.NoMatch)
            If relation.Fields("num2").Value <> n_data Then Exit Do
            If relation.Fields("type").Value = 2 Then
                bascombo.SelItem(relation.Fields("num1").Value, ldesti, -1)
                If err_selitem > 0 Then DeleteEnr(relation, Nothing, Nothing)
            End If
            relation.MoveNext()
        Loop
        ldesti.Visible = True
        flg_selitem_click = False


    End Sub
	
	''' <summary>
	''' cnom is walked in reverse: the first template is the last item and the last template is item
	''' 0, so previous adds 1 and next subtracts 1; maj_boutons_frm disables the buttons at each
	''' end.
	''' </summary>
	Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
		cnom.SelectedIndex = cnom.Items.Count - 1
	End Sub
	
	Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click
		cnom.SelectedIndex = 0
	End Sub
	
	Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click
		cnom.SelectedIndex = cnom.SelectedIndex + 1
	End Sub
	
	Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click
		cnom.SelectedIndex = cnom.SelectedIndex - 1
	End Sub

    ''' <summary>
    ''' Runs the shared selection handler before maj_ecran reloads the controls for n_data.
    ''' </summary>
    Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
        commun_cnom_click(Me)
        maj_ecran()
    End Sub


    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the Shift, Ctrl and Alt bits down to 1, 2 and 4, the
        ' VB6 Shift values.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

    End Sub

    ''' <summary>
    ''' Saves what is on screen as a new template by setting n_data to 1 before maj_enr, so the copy
    ''' gets the shown name, type, RTF text and selected recipients. It then appends " dupliqué" to
    ''' the name and reselects the copy in the rebuilt cnom list.
    ''' </summary>
    Private Sub duplique_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles duplique.Click
        Dim n As Integer

        n_data = 1
        maj_enr()
        BasBase.SelEnrTb(n_data, modele, IdErreurSelEnrTbMessageEtEnr0, "")
        BaseUtil.EditEnr(modele, n_data)
        ' An error on the next line is ignored, and the record is then saved with its name
        ' unchanged.
        On Error Resume Next
        modele.Fields("nom").Value = modele.Fields("nom").Value + " dupliqué"
        On Error GoTo 0
        BaseUtil.UpdateEnr(modele, False)
        n = n_data
        ' n keeps the new number; n_data is -1 while the list is rebuilt and the selection is
        ' moved to it.
        n_data = -1
        bascombo.inicombo3(cnom, modele, "nom", "num", True, True, Nothing, Nothing, Nothing, Nothing)
        bascombo.SelItem(n, cnom, -1)

    End Sub

    Sub frmdefmod_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

    End Sub

    Sub frmdefmod_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate

    End Sub




    Private Sub frmdefmod_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)


    End Sub


    Private Sub ldesti_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ldesti.SelectedIndexChanged
        If flg_selitem_click Then Exit Sub
        maj_boutons_frm()
    End Sub


    Private Sub ldesti_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ldesti.MouseUp

    End Sub

    ''' <summary>
    ''' Toggles the masked (annule) flag of the current template; with Alt held on a template below
    ''' sep_demo it instead sets the flag on all demonstration templates in cnom after a
    ''' confirmation.
    ''' </summary>
    Private Sub masque_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles masque.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)

        Dim rep As Integer
        Dim i, n As Integer
        Dim m As Boolean
        Dim h As Integer
        Dim Pointer As System.Windows.Forms.Cursor
        Pointer = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Shift uses VB6 values (Shift 1, Ctrl 2, Alt 4). The Alt test ANDs the mask with a
        ' Boolean (True = -1): Alt on a demo template gives 4 And -1 = 4, non-zero, so the branch
        ' runs; on a user template 4 And 0 = 0 and control falls to the single toggle.
        If (Shift And VB6.ShiftConstants.CtrlMask) Then

        ElseIf (Shift And VB6.ShiftConstants.AltMask) And (n_data < modele.Properties("sep_demo").Value) Then 
            ' Style 48 + 4 + 256 is the exclamation icon, Yes/No buttons and No as the default.
            rep = MsgBox("Vous allez " & LCase(masque.Text) & " tous les modèles livrés avec la démonstration" & crlf & "Confirmez vous cette modification ?", 48 + 4 + 256, "Modification des modèles")

            If rep = MsgBoxResult.Yes Then

                ' Option Compare Text makes this comparison ignore case, so the lowered text still
                ' matches. The button reads "Var. Annulée" when the current template is not
                ' masked, so the bulk action then masks; otherwise it unmasks.
                If LCase(masque.Text) = "Var. Annulée" Then
                    m = True
                Else
                    m = False
                End If

                ' A template is changed only when its number is below sep_demo and SelEnrTb
                ' returns True.
                For i = 0 To cnom.Items.Count - 1
                    n = GetItemData(cnom, i)
                    If BasBase.SelEnrTb(n, modele, 0, "") And (GetItemData(cnom, i) < modele.Properties("sep_demo").Value) Then

                        BaseUtil.EditEnr(modele, Nothing)
                        modele.Fields("annule").Value = m
                        BaseUtil.UpdateEnr(modele, False)
                    End If
                Next i

                bascombo.inicombo3(cnom, modele, "nom", "num", True, True, Nothing, Nothing, Nothing, Nothing)

                ' After the rebuild the previous template is reselected; if it is no longer
                ' listed, n_data becomes 0.
                h = n_data
                n_data = -1
                i = bascombo.SelItemNew(h, cnom, -1)
                If i > -1 Then
                    n_data = GetItemData(cnom, i)
                Else
                    n_data = 0
                End If
            End If
        Else


            BaseUtil.EditEnr(modele, n_data)
            ' A plain click, or Alt on a user template, flips the flag of n_data alone.
            modele.Fields("annule").Value = Not modele.Fields("annule").Value
            BaseUtil.UpdateEnr(modele, False)
            commun_maj_combo_cnom(Me, Nothing)
        End If
        maj_boutons_frm()
        System.Windows.Forms.Cursor.Current = Pointer
    End Sub
	
	''' <summary>
	''' Forces the control's value back to 0 on each click.
	''' </summary>
	Public Sub Protection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protection.Click
		protection.value = 0
	End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)
    End Sub

    ''' <summary>
    ''' Sets each button's enabled state from the list position, the rights flags, the name and the
    ''' recipient selection; it does nothing while maj_ecran is filling the controls.
    ''' </summary>
    Private Sub maj_boutons_frm()

        If flg_maj_ecran Then Exit Sub

        If cnom.SelectedIndex < cnom.Items.Count - 1 Then
            bouton_doc_debut.Enabled = True
            bouton_doc_precedent.Enabled = True
        Else
            bouton_doc_debut.Enabled = False
            bouton_doc_precedent.Enabled = False
        End If

        If cnom.SelectedIndex > 0 Then
            bouton_doc_fin.Enabled = True
            bouton_doc_suivant.Enabled = True
        Else
            bouton_doc_fin.Enabled = False
            bouton_doc_suivant.Enabled = False
        End If

        ' The button shows the action it will apply: "Var. Validée" unmasks a masked template, and
        ' "Var. Annulée" masks it. It stays disabled on the new-record row.
        masque.Text = " "
        masque.Enabled = False
        If n_data > 1 Then
            If modele.Fields("annule").Value Then
                masque.Text = "Var. Validée"
            Else
                masque.Text = "Var. Annulée"
            End If
            masque.Enabled = True
        End If

        If flg_delete <> 0 Then
            efface.Enabled = True
        Else
            efface.Enabled = False
        End If

        If flg_valide <> 0 Then
            enregistre.Enabled = True
        Else
            enregistre.Enabled = False
        End If

        ' Saving also needs a name and at least one selected recipient: with three items and none
        ' selected, the loop ends with i = 3 = Count and Enregistrer is disabled.
        Dim i As Short
        If tnom.Text = "" Then enregistre.Enabled = False
        For i = 0 To ldesti.Items.Count - 1
            If ldesti.GetSelected(i) Then Exit For
        Next i
        If i = ldesti.Items.Count Then enregistre.Enabled = False

        ' Adding and duplicating need a saved template (n_data above 1).
        If n_data > 1 Then
            ajoute.Enabled = True
        Else
            ajoute.Enabled = False
        End If
        duplique.Enabled = ajoute.Enabled
    End Sub

    ''' <summary>
    ''' Discards edits by reloading the controls from the stored record.
    ''' </summary>
    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub

    Private Sub cnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000


    End Sub

    ''' <summary>
    ''' Opens the three tables and reads sep_demo once into num_sep_demo; mem_n starts with a zero
    ''' count. The title moves to l_caption and the form's own title is blanked.
    ''' </summary>
    Public Sub frmdefmod_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        DebutFormLoad(Me, False)
        ReDim mem_n(0)

        BaseUtil.OuvertureTable(db_com, modele, "cour_base", 0, False, "")
        num_sep_demo = modele.Properties("sep_demo").Value

        BaseUtil.OuvertureTable(db_com, desti, "repertoire_base", 0, False, "")
        BaseUtil.OuvertureTable(db_com, relation, "cour_relation", 0, False, "")

        bascombo.inicombo3(cnom, modele, "nom", "num", True, True, Nothing, Nothing, Nothing, Nothing)

        l_caption.Text = FrmMdi.Text & " - " & Me.Text
        Me.Text = " "


    End Sub

    Public Sub frmdefmod_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        FinFormUnload(Me)
    End Sub

    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        commun_ajoute_click(Me)
    End Sub

    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        commun_efface_click(Me)
    End Sub

    Private Sub t_aide_LostFocus()
        t_aide.Visible = False
    End Sub

    ''' <summary>
    ''' Saves first when allowed and stores n_data in tampon(1), which factivate reads to reselect
    ''' it. It then closes and reactivates the form in frm_retour, ignoring errors from the close
    ''' onward.
    ''' </summary>
    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        If enregistre.Enabled Then
            enregistre_Click()
        End If
        tampon(1) = n_data
        tout.Visible = False
        tout.Refresh()
        On Error Resume Next
        Me.Close()
        FrmMdi.outils.Refresh()

        If Not IsNothing(frm_retour) Then
            frm_retour.factivate()
        End If

    End Sub

    ''' <summary>
    ''' Opens the RTF editor for this template after saving it; editing needs Enregistrer enabled
    ''' (name and recipients) and NumMenu not 0. A template above num_sep_demo, or any template with
    ''' flg_sherpa, is edited in place. A demonstration template is copied first: the copy is
    ''' unmasked and becomes current, and the original is renamed with " (original)" and masked.
    ''' </summary>
    Private Sub tmodele_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmodele.DoubleClick
        Dim n, m As Integer
        Dim db_tampon As DAO.Recordset

        db_tampon = Nothing

        If Not enregistre.Enabled Then
            MsgBox("Avant de modifier ce document type, vous devez renseigner son nom" & crlf & "ainsi que le(s) destinataire(s) en relation avec ce document type", MsgBoxStyle.Exclamation, "Description du modèle incomplète")
        Else

            If NumMenu = 0 Then
                MsgBox("Pour modifier ce document, passer par l'ecran d'orientation puis bouton personnalisation puis bouton création courrier", MsgBoxStyle.Exclamation, "Pas de modification du modèle")
            Else

                enregistre_Click()
                If n_data > num_sep_demo Or flg_sherpa Then 'cas où on edite un document type de l'utilisateur
                    tampon(0) = "modele"
                Else       'cas où on edite un document type de ceDMP
                    tampon(0) = "modele_edit"  ' Demande de modification d'un modèle original
                    ' on cree d'abord une sauvegarde du document de base

                    ' on copie n_data dans m
                    m = n_data

                    '  on crée une copie du modele original
                    BaseUtil.AddNewEnr(modele, m)
                    modele.Fields("annule").Value = False
                    BaseUtil.UpdateEnr(modele, False)

                    ' n takes the copy's record number after its save.
                    n = modele.Fields("num").Value
                    BasBase.SelEnrTb(m, modele, IdErreurSelEnrTbMessageEtEnr0, "")
                    BaseUtil.EditEnr(modele, m)

                    BasBase.CtrlChampText(modele, "nom", modele.Fields("nom").Value + " (original)")
                    modele.Fields("annule").Value = True
                    BaseUtil.UpdateEnr(modele, False)

                    ' on selectionne la copie
                    n_data = n
                    BasBase.SelEnrTb(n_data, modele, IdErreurSelEnrTbMessageEtEnr0, "")

                    '   Copy en duplicant les enrégistrements
                    ' ouvrir la table copier de destinataire doc type pour le document type original

                    BasBase.OuvertureTableClone(db_tampon, relation)

                    ' A clone of cour_relation receives the new rows, so adding them leaves
                    ' relation's position on the original's links alone. Each link of template m
                    ' is added again with num2 set to n, and the copy keeps the same recipients.
                    BaseUtil.IndexEnr(relation, "num2")
                    BaseUtil.SeekEnr(relation, "=", m, Nothing, Nothing, Nothing, Nothing)
                    Do While Not (relation.EOF Or relation.NoMatch)
                        If relation.Fields("num2").Value <> m Then Exit Do
                        BaseUtil.AddNewEnr(db_tampon, relation.Fields("num").Value)

                        db_tampon.Fields("num2").Value = n
                        BaseUtil.UpdateEnr(db_tampon, False)
                        relation.MoveNext()
                    Loop
                    db_tampon.Close()
                    db_tampon = Nothing

                    tampon(0) = "modele"
                End If


                ' on sauvegarde le type de doc
                tampon(1) = n_data
                ' tampon passes the record number and name on; flg_defmod tells the next factivate
                ' that this form is coming back from the editor.
                tampon(2) = tnom.Text
                flg_defmod = True
                Me.Close()
                AffichageFrmChild(calcul_num_frmedit())
            End If
        End If
    End Sub

    Private Sub Tnom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tnom.TextChanged
        maj_boutons_frm()
    End Sub


    Sub enregistre_Click()
        enregistre_Click1(enregistre, New System.EventArgs())
    End Sub

    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        commun_enregistre_click(Me, True, Nothing)
    End Sub

    ''' <summary>
    ''' Tag holds "True" or "False" as text and is flipped here; the caption names the next action,
    ''' and maj_ecran refills the recipient list with the new setting.
    ''' </summary>
    Private Sub _b_masque_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _b_masque_0.Click
        _b_masque_0.Tag = CStr(Not CBool(_b_masque_0.Tag))

        If _b_masque_0.Tag Then
            _b_masque_0.Text = "Ne pas afficher les Var. Annulées"
        Else
            _b_masque_0.Text = "Afficher les Var. Annulées"
        End If
        maj_ecran()
    End Sub

    ''' <summary>
    ''' Runs on each activation. It maximises the form and remembers the return form unless coming
    ''' back from the editor, then loads the type codes from the XML table the first time, refills
    ''' cbTypeDoc and selects the template numbered in tampon(1).
    ''' </summary>
    Public Sub factivate()

        Dim i As Integer

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        DebutFormActivate(Me)


        If flg_defmod = False Then
            frm_retour = FrmMdi.ActiveMdiChild
        Else
            tampon(1) = n_data
        End If

        ' The type table is loaded once and kept in a shared structure; maj_ecran and maj_enr read
        ' its Length and entries, so it must be set before they run.
        If structures_publiques_generales.typesDoc Is Nothing Then _
            structures_publiques_generales.typesDoc = Structures_publiques_services.teleservices_lib_dmp.chargerTable("JDV_J66-TypeCode-DMP.xml")

        LblTypeDoc.Visible = True : cbTypeDoc.Visible = True
        cbTypeDoc.Items.Clear()
        ' Only non-Nothing entries get a combo row, shown as "name (code)"; maj_ecran and maj_enr
        ' map between the two indexes by counting such entries.
        For DMP.Mobjet.i = 0 To structures_publiques_generales.typesDoc.Length - 1
            If structures_publiques_generales.typesDoc(DMP.Mobjet.i) IsNot Nothing Then _
            cbTypeDoc.Items.Add(structures_publiques_generales.typesDoc(DMP.Mobjet.i).displayName & " (" & structures_publiques_generales.typesDoc(DMP.Mobjet.i).code & ")")
        Next

        flg_defmod = False
        tampon(0) = ""

        n_data = -1
        ' n_data is set to -1 before the search. A number not found in cnom gives 1, the new
        ' record (row 1, with an empty name), which Enregistrer creates.
        i = bascombo.SelItemNew(Val(tampon(1)), cnom, -1)
        If i > -1 Then
            n_data = GetItemData(cnom, i)
        Else
            n_data = 1
        End If
        maj_ecran()

        FinFormActivate(Me, False)

    End Sub
End Class
