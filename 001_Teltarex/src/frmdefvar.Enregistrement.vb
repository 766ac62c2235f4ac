' Saves, checks and deletes the variable definitions edited in this form, and keeps its buttons,
' fields and name combo in step with the record held in var_ext. maj_enr validates the name and
' fills var_ext from the controls. It encodes type-specific settings into param1 and param2,
' writes the record, then updates cnom. n_data is shared state: 1 marks a new record, a larger
' value is the current record number, and new numbers are added to mem_n so that eff_enr can later
' allow their deletion. Option Compare Text makes all string comparisons here case-insensitive.
Option Compare Text
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Class frmdefvar
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Operator symbols for the odd choix boxes, chosen by the index 0 to 4 kept in each box's Tag.
    ''' </summary>
    Private Const operande As String = " +-*/"

    ''' <summary>
    ''' Returns True only when record n is found and appears in mem_n, and only then deletes it. A
    ''' missing record leaves the result False and nothing is deleted.
    ''' </summary>
    Public Function eff_enr(ByRef n As Integer) As Boolean
        Dim var_def As DAO.Recordset = Nothing

        ' Works on a separate recordset opened from var_ext, so the record current in var_ext does
        ' not move.
        Call OuvertureTableClone(var_def, var_ext)
        If SelEnrTb(n, var_def, 0, "") Then eff_enr = ctrl_eff_enr(n)

        If eff_enr Then DeleteEnr(var_def, n, Nothing)

        var_def.Close()
        var_def = Nothing
    End Function

    ''' <summary>
    ''' Recomputes which buttons are enabled and which label is visible from the form flags and
    ''' control states. It returns at once while flg_maj_ecran is set.
    ''' </summary>
    Private Sub maj_boutons_frm()
        If flg_maj_ecran Then Exit Sub

        masque.Text = " "
        masque.Enabled = False
        If n_data > 1 Then
            If var_ext.Fields("annule").Value Then
                masque.Text = "Var. Validée"
            Else
                masque.Text = "Var. Annulée"
            End If
            masque.Enabled = True
        End If

        If Not (flg_delete = 0) Then
            efface.Enabled = True
        Else
            efface.Enabled = False
        End If

        ' Bitwise And: with flags of -1 and -1 the result is -1 and the button is enabled, but
        ' flags of 1 and 2 give 0 and it stays disabled.
        If ((flg_valide And flg_nouveau) <> 0) Then
            enregistre.Enabled = True
        Else
            enregistre.Enabled = False
        End If

        If (cclasse.Visible And cclasse.SelectedIndex = -1) Then enregistre.Enabled = False
        If (cforme.Visible And cforme.SelectedIndex = -1) Then enregistre.Enabled = False
        If nom.Text = "" Then enregistre.Enabled = False
        If num_type_var = 0 Then enregistre.Enabled = False

        ' For classes 4 and 9, counts how many of the consecutive stype boxes are both checked and
        ' visible, stopping at the first gap. _stype_3 is skipped, so boxes 0, 1, 2, 4 and 5 all
        ' checked give 6, which blocks saving.
        If num_classe_var = 4 Or num_classe_var = 9 Then
            Dim stype As Short
            stype = 0
            If _stype_0.Checked And _stype_0.Visible Then
                stype = 1
                If _stype_1.Checked And _stype_1.Visible Then
                    stype = 2
                    If _stype_2.Checked And _stype_2.Visible Then
                        stype = 3
                        If _stype_4.Checked And _stype_4.Visible Then
                            stype = 5
                            If _stype_5.Checked And _stype_5.Visible Then stype = 6
                        End If
                    End If
                End If
            End If

            If stype > 5 Then enregistre.Enabled = False
        End If

        libelle.Visible = True
        ' Bitwise test: Checked (1) And True (-1) gives 1 and Indeterminate (2) gives 2, so either
        ' state hides the label when the box is visible.
        If (non_prescriptible.CheckState And non_prescriptible.Visible) Then libelle.Visible = False
        lb_libelle.Visible = libelle.Visible

        If n_data > 1 Then
            ajoute.Enabled = True
        Else
            ajoute.Enabled = False
        End If
        ajoute.Enabled = True

        If flg_demo Then enregistre.Enabled = False

        efface.Text = ""
        efface.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes the form contents into var_ext, either as a new record when n_data is 1 or as an edit
    ''' of record n_data. It then refreshes or adds the matching cnom entry.
    ''' </summary>
    Public Sub maj_enr()
        Dim ctr As Short
        Dim Lstr As String
        Dim lbln As Integer
        Dim nb_choix As Integer
        Dim var_med As DAO.Recordset = Nothing
        Dim n_enr As Integer
        ' The duplicate check runs for new records and for records whose annule field is False. It
        ' looks for a record with annule False and the same name, compared without regard to case.
        ' It refuses the save if that record's num differs from n_data.
        If var_ext.Fields("annule").Value = False Or n_data = 1 Then
            Call OuvertureTableClone(var_med, var_ext)
            IndexEnr(var_med, "annule-nom")
            SeekEnr(var_med, "=", False, nom.Text, Nothing, Nothing, Nothing)
            If Not NoMatch(var_med) Then
                If n_data <> var_med.Fields("num").Value Then
                    MsgBox("Enregistrement impossible" + CrLf + "Le nom:" + nom.Text + " existe déja", MsgBoxStyle.Critical)
                    var_med.Close()
                    var_med = Nothing
                    Exit Sub
                End If
            End If
            var_med.Close()
            var_med = Nothing
        End If

        If n_data = 1 Then
            Call AddNewEnr(var_ext, 0)
            var_ext.Fields("annule").Value = False
        Else
            Call SelEnrTb(n_data, var_ext, 0, "")
            Call EditEnr(var_ext, n_data)
        End If

        ' Wrapped so that a table lacking clasthe00 does not stop the save.
        Try
            var_ext.Fields("clasthe00").Value = 1
        Catch ex As Exception
        End Try

        ' Class 5 stores a fixed set of fields and prices converted by centimes. Every other class
        ' stores the flag checkboxes, unit and class number.
        If num_classe_var = 5 Then
            Call CtrlChampText(var_ext, "nom", nom.Text)
            var_ext.Fields("libelle_ordo").Value = "0" & libelle.Text
            var_ext.Fields("num_forme").Value = VB6.GetItemData(cforme, cforme.SelectedIndex)
            var_ext.Fields("descriptif").Value = descriptif.Text
            var_ext.Fields("clasthe01").Value = 0
            var_ext.Fields("clasthe02").Value = 0
            var_ext.Fields("clasthe03").Value = 0
            var_ext.Fields("clasthe04").Value = 0
            var_ext.Fields("cip").Value = 1
            var_ext.Fields("prix").Value = centimes(prix_ttc.Text)
            var_ext.Fields("base_remboursement").Value = centimes(prix_ss.Text)
        Else
            var_ext.Fields("num_forme").Value = num_type_var
            Call CtrlChampText(var_ext, "nom", nom.Text)
            var_ext.Fields("couleur").Value = Microsoft.VisualBasic.Left(nom.Tag, 1)
            var_ext.Fields("libelle_ordo").Value = Microsoft.VisualBasic.Left(libelle.Tag, 1) & libelle.Text
            var_ext.Fields("unite").Value = unite.Text
            var_ext.Fields("saisie").Value = saisie.Checked
            var_ext.Fields("calcul").Value = calcul.Checked
            var_ext.Fields("unique").Value = unique.Checked
            var_ext.Fields("suivie").Value = suivie.Checked
            var_ext.Fields("liste_detaillee").Value = liste_detaillee.Checked
            var_ext.Fields("non_prescriptible").Value = non_prescriptible.Checked
            var_ext.Fields("titre_cache").Value = titre_cache.Checked
            var_ext.Fields("rmo").Value = rmo(0).Checked
            If num_classe_var <> 9 And num_classe_var <> 4 Then
                var_ext.Fields("clasthe01").Value = VB6.GetItemData(cclasse, cclasse.SelectedIndex)
            Else
                var_ext.Fields("clasthe01").Value = 1
            End If
            var_ext.Fields("descriptif").Value = descriptif.Text
            var_ext.Fields("param1").Value = ""
            ' Clears cache1 onward. If a field is missing, the exception ends the loop silently,
            ' so fields after the first missing one are not touched.
            If num_classe_var <> 9 Then
                Try
                    For ctr = 1 To 100
                        var_ext.Fields("cache" & VB6.Format(ctr, "0")).Value = False
                    Next
                Catch ex As Exception
                End Try
            End If
            If lettre_clef.Visible = True Then var_ext.Fields("lettre_clef").Value = lettre_clef.Text
            If coef.Visible = True And coef.Text <> "" Then var_ext.Fields("coeff").Value = CDec(coef.Text)
        End If

        Select Case num_type_var
            Case 1
                ' Builds param1 as separator, count, then each selected item's data value followed
                ' by a separator. For example, items with data 3 and 7 give sep0 "2" sep0 "3" sep0
                ' "7" sep0. A count of zero formats as an empty string under "#".
                Lstr = sep0
                nb_choix = 0
                For ctr = 0 To liste.Items.Count - 1
                    If liste.GetSelected(ctr) Then
                        Lstr = Lstr & VB6.Format(VB6.GetItemData(liste, ctr), "#") & sep0
                        nb_choix = nb_choix + 1
                    End If
                Next
                var_ext.Fields("param1").Value = sep0 & VB6.Format(nb_choix, "#") & Lstr
            Case 2, 3
                var_ext.Fields("param1").Value = sep0 & min.Tag & min.Text & sep0 & max.Tag & max.Text & sep0
                If calcul.Checked Then
                    ' Finds the last non-empty choix box by scanning down from 10. If boxes 0 to 3
                    ' are filled and the rest empty, the loop exits at 4, so nb_choix is 4. If all
                    ' are empty, it ends at 0.
                    For ctr = 10 To 1 Step -1
                        If Not (choix(ctr - 1).Text = "") Then Exit For
                    Next ctr
                    nb_choix = ctr
                    Lstr = sep0 & VB6.Format(nb_choix, "#") & sep0
                    For ctr = 0 To nb_choix - 1
                        ' Odd positions and boxes tagged "0" are stored as their text. Even
                        ' positions whose Tag holds a variable number are stored as that number in
                        ' brackets, for example "[12]".
                        If choix(ctr).Tag = "0" Or ctr Mod 2 = 1 Then
                            Lstr = Lstr & choix(ctr).Text & sep0
                        Else
                            Lstr = Lstr & "[" & choix(ctr).Tag & "]" & sep0
                        End If
                    Next ctr
                    var_ext.Fields("param2").Value = Lstr
                Else
                    var_ext.Fields("param2").Value = ""
                End If
            Case 4
                For ctr = 10 To 1 Step -1
                    If Not (choix(ctr - 1).Text = "") Then Exit For
                Next ctr
                nb_choix = ctr
                Lstr = sep0 & VB6.Format(nb_choix, "#") & sep0
                For ctr = 0 To nb_choix - 1
                    ' Each entry is prefixed with the first character of its Tag, the colour index
                    ' set with F1 to F8 in choix_KeyUp.
                    Lstr = Lstr & Microsoft.VisualBasic.Left(choix(ctr).Tag, 1) & choix(ctr).Text & sep0
                Next ctr
                var_ext.Fields("param1").Value = Lstr
            Case 5
            Case Else
                gestion_arret(ActiveForm.Name, "enregistre_click", num_type_var)
        End Select

        ' For a new record, the value returned by UpdateEnr becomes n_data and is recorded in
        ' mem_n, which later makes the record deletable through eff_enr.
        lbln = UpdateEnr(var_ext, False)
        If n_data = 1 Then
            n_data = lbln
            Call ajout_n(n_data, mem_n)
        End If
        n_enr = var_ext.Fields("num").Value
        ' For class 5, saves the new record number in i. It then edits record 0 to add one to its
        ' cip field, writes it back, and reselects record i so var_ext ends on the saved record.
        If num_classe_var = 5 Then
            Dim i As Integer
            i = var_ext.Fields("num").Value
            Call MajMedBis(False)
            Call SelEnrTb(0, var_ext, 0, "")
            Call EditEnr(var_ext, Nothing)
            var_ext.Fields("cip").Value = VB6.Format(Val(var_ext.Fields("cip").Value) + 1, "")
            Call UpdateEnr(var_ext, False)
            Call MajMedBis(False)
            Call SelEnrTb(i, var_ext, 0, "")
        End If

        Dim nn_max As Short
        nn_max = cnom.Items.Count - 1
        ' If no cnom entry carries n_enr, the loop ends with ctr equal to Items.Count, and the
        ' record is appended and selected. Otherwise the existing entry's text is replaced.
        For ctr = 0 To nn_max
            If VB6.GetItemData(cnom, ctr) = n_enr Then Exit For
        Next ctr
        If ctr = cnom.Items.Count Then
            cnom.Items.Add(New VB6.ListBoxItem(debut_item_combo(var_ext) & Reduc(var_ext.Fields("nom").Value, 0), var_ext.Fields("num").Value))
            n_data = -1
            Call SelItem(var_ext.Fields("num").Value, cnom, -1)
        Else
            VB6.SetItemString(cnom, ctr, debut_item_combo(var_ext) & Reduc(var_ext.Fields("nom").Value, 0))
        End If
    End Sub
    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        ' With a selection, clears it while flg_maj_nouveau is -1, so handlers run by the index
        ' change see the flag. Without a selection, starts a new entry through
        ' commun_ajoute_click.
        If cnom.SelectedIndex > -1 Then
            flg_maj_nouveau = -1
            cnom.SelectedIndex = -1
            flg_maj_nouveau = 0
            nom.Text = ""
        Else
            commun_ajoute_click(Me)
        End If
    End Sub

    Private Sub b_masque_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_masque.Click
        Dim ctr As Integer
        Dim n_save As Integer

        ' Toggles display of annulled variables, relabels the button and calls enregistre_Click.
        ' It rebuilds the list for the current class, then reselects the previous record, or sets
        ' n_data to 0 if it is no longer listed.
        flg_masque = Not flg_masque
        If flg_masque Then
            b_masque.Text = "Ne pas afficher les Var. Annulées"
        Else
            b_masque.Text = "Afficher les Var. Annulées"
        End If
        enregistre_Click()
        n_save = n_data
        classe_Click(num_classe_var, 0)

        n_data = -1
        ctr = SelItemNew(n_save, cnom, -1)
        If ctr > -1 Then
            n_data = VB6.GetItemData(cnom, ctr)
        Else
            n_data = 0
        End If
    End Sub

    Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        commun_cnom_keydown(Me, KeyCode)
    End Sub


    Private Sub coef_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles coef.KeyPress
        ' num_keypress may set KeyAscii to 0. In that case Handled discards the keystroke.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        num_keypress(coef, KeyAscii, Nothing)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Public Sub frmdefvar_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Only a form with no MDI parent runs FinFormUnload on close.
        If Me.MdiParent Is Nothing Then
            FinFormUnload(Me)
        End If
    End Sub

    ''' <summary>
    ''' Reads the name from the current var_ext record, not from c. In debug mode the record number
    ''' is appended.
    ''' </summary>
    Public Function item_combo(ByRef c As System.Windows.Forms.ListBox) As String
        item_combo = var_ext.Fields("nom").Value
        If flg_debug Then item_combo = item_combo & var_ext.Fields("num").Value
    End Function

    ''' <summary>
    ''' mem_n(0) holds the count, and entries 1 to that count hold the record numbers checked
    ''' against n.
    ''' </summary>
    Public Function ctrl_eff_enr(ByRef n As Integer) As Boolean
        Dim i As Short
        For i = 1 To mem_n(0)
            If mem_n(i) = n Then
                ctrl_eff_enr = True
                Exit For
            End If
        Next i
    End Function

    Private Sub max_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles max.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        num_keypress(max, KeyAscii, Nothing)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub min_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles min.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        num_keypress(min, KeyAscii, Nothing)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub non_prescriptible_Click(ByRef Value As Short)
        maj_boutons_frm()
    End Sub
    Private Sub Prix_SS_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ss.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        prix_keydown(prix_ss, KeyCode)
    End Sub
    Private Sub prix_ttc_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ttc.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        prix_keydown(prix_ttc, KeyCode)
    End Sub


    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)
    End Sub

    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        Call maj_ecran()
    End Sub

    ''' <summary>
    ''' Shows or hides the ten choix boxes. Empty tags become "0" so that maj_enr and choix_KeyPress
    ''' treat those boxes as plain text.
    ''' </summary>
    Private Sub calcul_Click(ByRef Value As Short)
        Dim ctr As Short
        For ctr = 0 To 9
            choix(ctr).Visible = Value
            If choix(ctr).Tag = "" Then choix(ctr).Tag = "0"
        Next ctr
    End Sub
    Private Sub CClasse_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cclasse.SelectedIndexChanged
        ' Ignored while flg_selitem_click is set, so programmatic selection does not recompute the
        ' buttons.
        If flg_selitem_click Then Exit Sub
        maj_boutons_frm()
    End Sub
    Private Sub cforme_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cforme.SelectedIndexChanged
        If flg_selitem_click Then Exit Sub
        maj_boutons_frm()
    End Sub
    Private Sub choix_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles choix.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The index is the last character of the control name, so it ranges from 0 to 9.
        Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
        ' Typing into a box that held a variable reference or an operator clears it back to plain
        ' text with Tag "0".
        If choix(Index).Tag <> "0" Then
            choix(Index).Tag = "0"
            choix(Index).Text = ""
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub choix_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles choix.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Index As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
        Dim Lindex As Short
        Select Case num_type_var
            Case 2, 3
                If KeyCode = vbKeyInsert Then
                    ' For types 2 and 3, Insert acts by position. On an even box it opens
                    ' frmselvar with the current tag and num_dossier in tampon. When tampon(0) is
                    ' "ok", it stores the returned number and shows the name in parentheses below
                    ' 100, or in brackets otherwise.
                    If Index Mod 2 = 0 Then
                        tampon(1) = choix(Index).Tag
                        tampon(2) = num_dossier
                        AffichageFrm(frmselvar, Nothing, False)
                        If tampon(0) = "ok" Then
                            choix(Index).Tag = tampon(1)
                            If tampon(1) < 100 Then
                                choix(Index).Text = "(" + tampon(2) + ")"
                            Else
                                choix(Index).Text = "[" + tampon(2) + "]"
                            End If
                        End If
                    Else
                        ' Cycles the operator: Tag 0 gives index 1, shown as "+". Tag 4 gives 5,
                        ' which exceeds 4 and wraps to 0, shown as a space.
                        Lindex = Val(choix(Index).Tag) + 1
                        If Lindex > (Len(operande) - 1) Then Lindex = 0
                        choix(Index).Text = Mid(operande, Lindex + 1, 1)
                        choix(Index).Tag = Lindex
                    End If
                End If
            Case 4
                ' F1 (key code 112) to F8 (119) map to tags "0" to "7", and the box colour is
                ' taken from color8 at that index.
                If KeyCode >= Keys.F1 And KeyCode <= Keys.F8 And num_type_var = 4 Then
                    choix(Index).Tag = VB6.Format((KeyCode - 112), "0")
                    choix(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(CInt(Val(choix(Index).Tag))))
                End If
            Case Else
                gestion_arret(ActiveForm.Name, "choix_key_up", num_type_var)
        End Select
    End Sub

End Class
