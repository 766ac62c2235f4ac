' Loads one variable definition from var_ext into the editing form and handles the form's
' activation, return and save buttons. factivate reads the caller's request from the shared tampon
' array and turns it into a class (num_classe_var) and a record number. It then ticks the matching
' class radio button and selects that record in cnom. maj_ecran fills the controls from the
' current record according to class and type, and sets the rights flags that decide which controls
' can be edited. retour_Click hands the result back either by reopening the calling MDI form or by
' writing into tampon and hiding the form.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Teleservices
Partial Friend Class frmdefvar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the controls from record n_data of var_ext and sets flg_valide, flg_delete and
    ''' flg_nouveau. flg_maj_ecran is True while the controls are being filled and goes back to
    ''' False just before maj_boutons_frm runs.
    ''' </summary>
    Public Sub maj_ecran()
        Dim chaine, mot As String
        Dim nint, pint, ptinf, ppint As Short
        Dim ptint, pptint As Integer
        Dim rs As DAO.Recordset = Nothing

        flg_maj_ecran = True
        ' Record number 1 stands for a new, empty variable, so every right is granted (-1 is True)
        ' and the list selection is cleared.
        If n_data = 1 Then
            flg_valide = -1
            flg_delete = 0
            flg_nouveau = -1
            For ptinf = 0 To liste.Items.Count - 1
                If liste.GetSelected(ptinf) Then liste.SetSelected(ptinf, False)
            Next
        Else
            ' Records numbered up to num_sep_demo take their write right from rw_demo, and the
            ' others take it from rw. The delete right below uses the same split.
            If n_data > num_sep_demo Then
                flg_valide = Val(var_ext.Properties("rw").Value)
            Else
                flg_valide = Val(var_ext.Properties("rw_demo").Value)
            End If
            If n_data > num_sep_demo Then
                flg_delete = Val(var_ext.Properties("delete").Value)
            Else
                flg_delete = Val(var_ext.Properties("delete_demo").Value)
            End If
            flg_nouveau = False
            ' mem_n(0) holds the count of record numbers stored in mem_n(1..). If n_data is among
            ' them, the variable counts as newly created and becomes editable and deletable. For
            ' example, mem_n = {2, 15, 40} with n_data 40 sets both flags.
            For ptinf = 1 To mem_n(0)
                If mem_n(ptinf) = n_data Then ' nouvelle variable
                    flg_delete = -1
                    flg_nouveau = -1
                    Exit For
                End If
            Next
        End If
        ' The rights flags are already set when var_ext is missing; only the field loading and the
        ' enabling below are skipped.
        If var_ext Is Nothing Then Exit Sub
        ' Positions var_ext on record n_data, and every Fields read below depends on this.
        Call SelEnrTb(n_data, var_ext, 0, "")

        ' When flg_maj_nouveau is True, the control contents are kept and only the Enabled states
        ' are refreshed.
        If flg_maj_nouveau = False Then
            ' Empties all ten formula/choice slots. A Tag of 0 marks a slot that references no
            ' other variable.
            For nint = 0 To 9
                choix(nint).Text = ""
                choix(nint).Tag = "0"
            Next


            ' Classes 2, 3 and 5 are always shown as type 5. Other classes take their type from
            ' num_forme, which then checks the matching _stype radio button.
            If num_classe_var = 5 Or num_classe_var = 2 Or num_classe_var = 3 Then
                num_type_var = 5
            Else
                num_type_var = var_ext.Fields("num_forme").Value
            End If
            Select Case num_type_var
                Case 0
                    _stype_0.Checked = True
                Case 1
                    _stype_1.Checked = True
                Case 2
                    _stype_2.Checked = True
                Case 3
                    _stype_3.Checked = True
                Case 4
                    _stype_4.Checked = True
                Case 5
                    _stype_5.Checked = True
            End Select
            ' In class 5 the name is drawn in colour 0, and num_forme instead selects an entry of
            ' cforme.
            If num_classe_var = 5 Then
                nom.Text = Reduc(var_ext.Fields("nom").Value, 0)
                nom.Tag = 0
                nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))
                ' libelle_ordo keeps a colour code in its first character and the label after it,
                ' so "3xyz" gives Tag 3 and text xyz. An empty value falls back to colour 0.
                libelle.Tag = Mid(var_ext.Fields("libelle_ordo").Value, 1, 1)
                If libelle.Tag = "" Then libelle.Tag = "0"
                libelle.Text = Mid(var_ext.Fields("libelle_ordo").Value, 2)
                libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))

                SelItem(var_ext.Fields("num_forme").Value, cforme, -1)
                descriptif.Text = var_ext.Fields("descriptif").Value
                ' Prices are stored in hundredths, so 1250 is passed to PrixCadre as 12.5. Zero or
                ' negative prices are shown as 0, while base_remboursement is divided without that
                ' test.
                If var_ext.Fields("prix").Value > 0 Then
                    prix_ttc.Text = PrixCadre(var_ext.Fields("prix").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
                Else
                    prix_ttc.Text = PrixCadre(0, Nothing, Nothing, Nothing, Nothing, "")
                End If
                prix_ss.Text = PrixCadre(var_ext.Fields("base_remboursement").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
            Else
                nom.Text = Reduc(var_ext.Fields("nom").Value, 0)
                ' In the other classes the name colour comes from the couleur field, and each
                ' checkbox mirrors the Boolean field of the same name.
                nom.Tag = Reduc(var_ext.Fields("couleur").Value, 0)
                nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))
                libelle.Tag = Mid(var_ext.Fields("libelle_ordo").Value, 1, 1)
                If libelle.Tag = "" Then libelle.Tag = "0"
                libelle.Text = Mid(var_ext.Fields("libelle_ordo").Value, 2)
                libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))
                unite.Text = Reduc(var_ext.Fields("unite").Value, 0)
                unique.Checked = var_ext.Fields("unique").Value
                saisie.Checked = var_ext.Fields("saisie").Value
                suivie.Checked = var_ext.Fields("suivie").Value
                non_prescriptible.Checked = var_ext.Fields("non_prescriptible").Value
                liste_detaillee.Checked = var_ext.Fields("liste_detaillee").Value
                titre_cache.Checked = var_ext.Fields("titre_cache").Value
                rmo(0).Checked = var_ext.Fields("rmo").Value
                ' cclasse is only synchronised while it is visible.
                If cclasse.Visible Then SelItem(var_ext.Fields("clasthe01").Value, cclasse, -1)
                descriptif.Text = var_ext.Fields("descriptif").Value
            End If
            ' Classes 2, 3 and 4 also carry a key letter and a coefficient; the coefficient is
            ' displayed through StringUtil.VerifSepDeci.
            If num_classe_var = 4 Or num_classe_var = 3 Or num_classe_var = 2 Then
                lettre_clef.Text = Reduc(var_ext.Fields("lettre_clef").Value, 0)
                coef.Text = StringUtil.VerifSepDeci(var_ext.Fields("coeff").Value)
            End If

            Select Case num_type_var
                Case 1
                    ' Type 1 is a list choice. param1 holds a count followed by item ids, and each
                    ' ExtrNum call takes the next number from chaine.
                    For ptinf = 0 To liste.Items.Count - 1
                        If liste.GetSelected(ptinf) Then liste.SetSelected(ptinf, False)
                    Next
                    chaine = Reduc(var_ext.Fields("param1").Value, 0)
                    ' mode de calcul
                    ppint = StringUtil.ExtrNum(chaine, 0)
                    ' Each stored id moves its item to just after the block of already-selected
                    ' items at the top, then selects it, so the chosen items end up first in their
                    ' stored order. For ids 7 then 3, the item with ItemData 7 lands at index 0
                    ' and the item with 3 at index 1.
                    For pint = 1 To ppint
                        ptint = StringUtil.ExtrNum(chaine, 0)
                        For pptint = 0 To liste.Items.Count - 1
                            If Compatibility.VB6.GetItemData(liste, pptint) = ptint Then
                                liste.SelectedIndex = pptint
                                mot = liste.GetItemText(liste.Items(pptint))
                                ' Removing the item shifts the rest up. The scan below stops at
                                ' the first unselected index or at Items.Count, so the item is
                                ' appended when everything left is selected.
                                liste.Items.RemoveAt(pptint)
                                nint = 0
                                Do Until nint = liste.Items.Count
                                    If liste.GetSelected(nint) = False Then Exit Do
                                    nint = nint + 1
                                Loop

                                If nint <= liste.Items.Count Then
                                    liste.Items.Insert(nint, mot)
                                    Compatibility.VB6.SetItemData(liste, nint, ptint)


                                    liste.SetSelected(nint, True)
                                End If
                            End If
                        Next
                    Next
                    liste.SelectedIndex = 0
                ' Types 2 and 3 read min and max from param1. Each value carries a one-character
                ' colour code, which is split off into Tag.
                Case 2, 3
                    calcul.Checked = var_ext.Fields("calcul").Value
                    chaine = Reduc(var_ext.Fields("param1").Value, 0)

                    min.Text = StringUtil.Extr(chaine, 0)
                    max.Text = StringUtil.Extr(chaine, 0)

                    min.Tag = Left(min.Text, 1)
                    min.Text = Mid(min.Text, 2)
                    min.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(min.Tag)))

                    max.Tag = Left(max.Text, 1)
                    max.Text = Mid(max.Text, 2)
                    max.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(max.Tag)))
                    ' A calculated variable keeps its formula in param2 as a count followed by
                    ' tokens. Even positions are operands; odd positions are operators or text
                    ' shown as is, with Tag 0.
                    If calcul.Checked Then
                        chaine = Reduc(var_ext.Fields("param2").Value, 0)
                        ppint = StringUtil.ExtrNum(chaine, 0)
                        For pint = 0 To ppint - 1
                            mot = StringUtil.Extr(chaine, 0)
                            If pint Mod 2 = 0 Then
                                ' An operand starting with "[" references another variable by
                                ' number. Val stops at the first non-digit, so "[12]" gives 12.
                                If Mid(mot, 1, 1) = "[" Then
                                    ptint = Val(Mid(mot, 2, Len(mot) - 1))
                                    ' Numbers below 100 point into frmmaquette's libelle control
                                    ' array at index n-1 and are shown in parentheses. Higher
                                    ' numbers are decoded with calcul_classe_var and
                                    ' calcul_num_var, and the name comes from bio_base for class 4
                                    ' or var_base for class 9, shown in brackets. Tag keeps the
                                    ' number in both cases.
                                    If ptint < 100 Then
                                        choix(pint).Text = "(" & CObj(frmmaquette.Controls("libelle"))(ptint - 1).Text & ")"
                                        choix(pint).Tag = ptint
                                    ElseIf calcul_classe_var(ptint) = 4 Then
                                        Call BaseUtil.OuvertureTable(db_com, rs, "bio_base", 0, False, "")
                                        Call SelEnrTb(calcul_num_var(ptint), rs, 0, "")
                                        choix(pint).Text = "[" + rs.Fields("nom").Value + "]"
                                        ' rs is closed and cleared after each lookup, so the next
                                        ' bracketed token can open its table again.
                                        rs.Close()
                                        rs = Nothing
                                        choix(pint).Tag = ptint
                                    ElseIf calcul_classe_var(ptint) = 9 Then
                                        Call BaseUtil.OuvertureTable(db_com, rs, "var_base", 0, False, "")
                                        Call SelEnrTb(calcul_num_var(ptint), rs, 0, "")
                                        choix(pint).Text = "[" + rs.Fields("nom").Value + "]"
                                        rs.Close()
                                        rs = Nothing
                                        choix(pint).Tag = ptint
                                    Else
                                        ' Any other decoded class is reported through sp_arret.
                                        Call sp_arret(1, "maj_ecran")
                                    End If
                                Else
                                    choix(pint).Text = mot
                                    choix(pint).Tag = 0
                                End If
                            Else
                                choix(pint).Text = mot
                                choix(pint).Tag = 0
                            End If
                        Next
                    End If
                ' Type 4 is a fixed set of options. param1 holds a count, then each option text
                ' prefixed with its colour digit, and the matching choix slots are made visible.
                Case 4
                    chaine = Reduc(var_ext.Fields("param1").Value, 0)
                    ppint = StringUtil.ExtrNum(chaine, 0)
                    For pint = 0 To ppint - 1
                        choix(pint).Visible = True
                        choix(pint).Text = StringUtil.Extr(chaine, 0)
                        choix(pint).Tag = Left(choix(pint).Text, 1)
                        choix(pint).Text = Mid(choix(pint).Text, 2)
                        choix(pint).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(choix(pint).Tag)))
                    Next
            End Select
            ' flg_sherpa grants every right, whatever the record number or the demo split.
            If flg_sherpa Then
                flg_delete = -1
                flg_nouveau = -1
                flg_valide = -1
            End If
        End If
        ' Content controls can be edited only for a new variable: record 1, a number listed in
        ' mem_n, or flg_sherpa.
        cforme.Enabled = (flg_nouveau)
        cclasse.Enabled = (flg_nouveau)
        nom.Enabled = (flg_nouveau)
        libelle.Enabled = (flg_nouveau)
        calcul.Enabled = (flg_nouveau)
        saisie.Enabled = (flg_nouveau)
        For nint = 0 To 9
            choix(nint).Enabled = (flg_nouveau)
        Next
        _stype_0.Enabled = (flg_nouveau)
        _stype_1.Enabled = (flg_nouveau)
        _stype_2.Enabled = (flg_nouveau)
        _stype_3.Enabled = (flg_nouveau)
        _stype_4.Enabled = (flg_nouveau)
        _stype_5.Enabled = (flg_nouveau)
        prix_ttc.Enabled = (flg_nouveau)
        prix_ss.Enabled = (flg_nouveau)
        lettre_clef.Enabled = (flg_nouveau)
        coef.Enabled = (flg_nouveau)
        unite.Enabled = (flg_nouveau)
        descriptif.Enabled = (flg_nouveau)
        liste.Enabled = (flg_nouveau)
        min.Enabled = (flg_nouveau)
        max.Enabled = (flg_nouveau)
        non_prescriptible.Enabled = (flg_nouveau)
        liste_detaillee.Enabled = (flg_nouveau)
        titre_cache.Enabled = (flg_nouveau)

        flg_maj_ecran = False
        maj_boutons_frm()
    End Sub
    ''' <summary>
    ''' As an MDI child, the form returns to the form stored in NumFrmRetour. Otherwise it was shown
    ''' as a dialog, so it leaves "ok" and the id encoded from class and record number in tampon(1),
    ''' the slot factivate reads on activation.
    ''' </summary>
    Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        If Me.MdiParent IsNot Nothing Then
            appel_frm_menu(NumFrmRetour, 0)
        Else
            tampon(0) = "ok"
            tampon(1) = calcul_num_var_ext(num_classe_var, n_data)
            Me.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Lets code run the save as if the enregistre button had been clicked.
    ''' </summary>
    Sub enregistre_Click()
        enregistre_Click1(enregistre, New System.EventArgs())
    End Sub
    Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        commun_enregistre_click(Me, Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Prepares the form on activation from tampon. tampon(1) is an encoded variable id, and
    ''' tampon(2) supplies num_dossier and, for a new variable, the initial name.
    ''' </summary>
    Sub factivate()
        Dim nint As Integer
        Dim pshort As Short
        Dim chaine As String

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Call DebutFormActivate(Me)

        Call AjouteJournal("frmdefvar_factivate", True)
        ' A positive id is split into class and record number, and record 0 is mapped to 1 (new
        ' variable). Without an id, the form opens class 9 on a new variable.
        If Val(tampon(1)) > 0 Then
            pshort = calcul_classe_var(tampon(1))
            num_classe_var = pshort
            nint = calcul_num_var(tampon(1))
            If nint = 0 Then nint = 1
        Else
            num_classe_var = 9
            nint = 1
        End If
        ' Registering with the MDI frame returns the number of the form to go back to, which
        ' retour_Click uses.
        If Me.MdiParent IsNot Nothing Then
            NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)
        End If

        ' Logs the form name, the return form, visibility, TopMost and geometry.
        chaine = "factivate " & Me.Name & " (" & CStr(NumFrmRetour) & ") " & Me.Visible & " " & TopMost

        chaine = chaine & " " & Me.Left & " " & Me.Top & " " & Me.Height & " " & Me.Width


        Call AjouteJournal(chaine, True)

        num_dossier = Val(tampon(2))
        ' If this radio button was not already checked, checking it raises CheckedChanged, whose
        ' handler calls classe_Click for that class.
        classe(num_classe_var).Checked = True

        ' Selects record nint in cnom. For a new variable, the name box is prefilled from
        ' tampon(2).
        SelItem(nint, cnom, -1)
        If nint <= 1 Then
            nom.Text = tampon(2)
        End If

        Call bascommun_frm.FinFormActivate(Me, False)
        Call AjouteJournal("frmdefvar_factivate fin", True)

        maj_boutons_frm()
    End Sub
    ''' <summary>
    ''' The radio button being unchecked also raises CheckedChanged, so only the newly checked one
    ''' forwards its class. The second argument is therefore always True.
    ''' </summary>
    Private Sub _classe_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _classe_1.CheckedChanged
        If sender.checked Then classe_Click(1, IIf(sender.Checked, True, False))
    End Sub
    Private Sub _classe_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _classe_2.CheckedChanged
        If sender.checked Then classe_Click(2, IIf(sender.Checked, True, False))
    End Sub
    Private Sub _classe_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _classe_3.CheckedChanged
        If sender.checked Then classe_Click(3, IIf(sender.Checked, True, False))
    End Sub
    Private Sub _classe_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _classe_4.CheckedChanged
        If sender.checked Then classe_Click(4, IIf(sender.Checked, True, False))
    End Sub
    Private Sub _classe_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _classe_5.CheckedChanged
        If sender.checked Then classe_Click(5, IIf(sender.Checked, True, False))
    End Sub
    Private Sub _classe_9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _classe_9.CheckedChanged
        If sender.checked Then classe_Click(9, IIf(sender.Checked, True, False))
    End Sub

    ''' <summary>
    ''' The type radio buttons follow the same pattern and forward their type number to stype_Click.
    ''' </summary>
    Private Sub _stype_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _stype_0.CheckedChanged
        If sender.checked Then stype_Click(0, IIf(sender.Checked, True, False))
    End Sub
    Private Sub _stype_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _stype_1.CheckedChanged
        If sender.checked Then stype_Click(1, IIf(sender.Checked, True, False))
    End Sub
End Class
