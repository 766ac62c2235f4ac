' Drives a patient's session-series screen: each handler checks that a series is selected in
' cserie (and, where needed, a single row in the lSeances grid), passes values to a secondary form
' through the shared tampon array, and writes any changes with SqlInit, then SqlAjout, then
' SqlUpdate before redrawing with maj_ecran. ItemData of a series item holds its record number,
' and a value of 0 or less is treated as no saved series. Several handlers call maj_enr first so
' that pending edits on screen are stored before the database is read or changed. Option Compare
' Text makes string comparisons with = and <> case-insensitive here, and Option Strict Off lets
' the Object values in tampon be compared and converted implicitly.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports ZenveLio

Partial Friend Class frmSeance
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Closes the selected series after two confirmations; a series whose ItemData is 0 or less is
    ''' ignored without a message.
    ''' </summary>
    Private Sub BCloture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BCloture.Click
        Dim num_cserie As Integer
        Dim nom_serie As String

        If cserie.SelectedIndex > -1 Then
            If Val(CStr(VB6.GetItemData(cserie, cserie.SelectedIndex))) > 0 Then
                If MsgBox("Voulez-vous vraiment clôturer cette série ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If MsgBox("Attention, tous les actes de la série qui n'ont pas été pointés vont être supprimés." & CrLf & "Voulez-vous effacer ces actes ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' Current edits are saved before the series is closed, so nothing typed on
                        ' screen is lost when the list is rebuilt.
                        maj_enr()
                        num_cserie = Val(CStr(VB6.GetItemData(cserie, cserie.SelectedIndex)))
                        cloture_serie(num_cserie, True)
                        ' The name is read before ini_combo_serie rebuilds the list and drops the
                        ' selection, then sel_combo reselects by that name; the rebuilt list
                        ' contains closed series only when CheckAfficheCloture is checked.
                        nom_serie = cserie.Text
                        ini_combo_serie(cserie, BasCommun.patient.NumPatient, CheckAfficheCloture.Checked)
                        sel_combo(cserie, nom_serie)
                        maj_ecran()
                    End If
                End If
            End If
        Else
            MsgBox("Veuillez sélectionner une série !", MsgBoxStyle.Exclamation)
        End If
    End Sub
	
    ''' <summary>
    ''' Edits a session's complement number and act, and does nothing unless the button caption
    ''' matches the text below (compared case-insensitively).
    ''' </summary>
    Private Sub BCompActe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BCompActe.Click
        Dim num_serie As Integer
        Dim rst As DAO.Recordset
        Dim rst_nomen As DAO.Recordset
        Dim ancien_nom_acte As String = ""
        Dim ancien_montant_acte As String = ""
        Dim nouveau_nom_acte As String = ""
        Dim nouveau_montant_acte As String = ""

        If BCompActe.Text = "Complément / Acte" Then
            ' Exactly one data row must be selected: RowSel above 0 excludes row 0, and RowSel
            ' equal to Row rules out a multi-row range.
            If lSeances.RowSel > 0 And (lSeances.RowSel - lSeances.Row) = 0 Then
                If cserie.SelectedIndex > -1 Then
                    ' Column 0 of the grid holds the session's record number, matched against
                    ' seance_data.num; an empty cell gives Val 0 and leads to the message below.
                    num_serie = Val(lSeances.get_TextMatrix(lSeances.RowSel, 0))
                    If num_serie > 0 Then
                        rst = SqlSelect(db_pat, "seance_data", "where num = " & num_serie, "", "", "", "", 0, False)
                        If rst.RecordCount > 0 Then
                            ' Slots 0 to 3 give the dialog its mode, title, current complement and
                            ' nomenclature number; the code reads the chosen complement back from
                            ' tampon(5) and the chosen act number from tampon(6) as soon as
                            ' AffichageFrm returns.
                            tampon(0) = "comp/acte"
                            tampon(1) = "Séance du " & rst.Fields("date_seance").Value
                            tampon(2) = rst.Fields("num_complement").Value

                            ' An empty acte field stands for the act selected in cnomenclature, so
                            ' the dialog then starts on that entry instead of one looked up by
                            ' name and amount.
                            If rst.Fields("acte").Value <> "" Then
                                rst_nomen = SqlSelect(db_loc, "nomen_base", "where nom ='" & SqlStr(rst.Fields("acte")) & "' and montant = " & rst.Fields("montant_acte").Value, "", "", "", "", 0, False)
                                If rst_nomen.RecordCount > 0 Then tampon(3) = Val(rst_nomen.Fields("num").Value)
                                rst_nomen.Close()
                            Else
                                If cnomenclature.SelectedIndex > -1 Then
                                    tampon(3) = Val(CStr(VB6.GetItemData(cnomenclature, cnomenclature.SelectedIndex)))
                                End If
                            End If

                            AffichageFrm(frmSuiviSeance, Nothing, False)
                            ' Nothing is written unless the complement or the act differs from
                            ' what the dialog started with.
                            If tampon(2) <> tampon(5) Or tampon(3) <> tampon(6) Then
                                SqlInit()
                                SqlAjout("num_complement", Val(tampon(5)), False)
                                renvoi_nom_montant_acte(Val(tampon(6)), ancien_nom_acte, ancien_montant_acte) 'ancien acte
                                If cnomenclature.SelectedIndex > -1 Then renvoi_nom_montant_acte(Val(CStr(VB6.GetItemData(cnomenclature, cnomenclature.SelectedIndex))), nouveau_nom_acte, nouveau_montant_acte) 'nouvel acte
                                ' The act is stored on the session only when it differs from the
                                ' series act in cnomenclature; if both are, say, the same name and
                                ' amount 21.5, acte is saved empty and montant_acte as Val("") =
                                ' 0, so the session follows the series act again.
                                If ancien_nom_acte = nouveau_nom_acte And ancien_montant_acte = nouveau_montant_acte Then
                                    ancien_nom_acte = ""
                                    ancien_montant_acte = ""
                                End If
                                SqlAjout("acte", ancien_nom_acte, False)
                                SqlAjout("montant_acte", Val(ancien_montant_acte), False)
                                SqlUpdate(db_pat, "seance_data", "where num = " & num_serie, 0, False)
                                maj_ecran()
                            End If
                        End If
                        rst.Close()
                    Else
                        ' Reached when the session number from column 0 is 0 or less.
                        MsgBox("Immpossible de retrouver votre séance dans la base !", MsgBoxStyle.Exclamation)
                    End If
                Else
                    MsgBox("Veuillez sélectionner une série !", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Veuillez sélectionner une seule séance !", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
	
    Private Sub BDetailsMed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BDetailsMed.Click
        tampon(2) = cMedecin.Text
        tampon(3) = tNumIdMed.Text
        tampon(4) = tTelMed.Text

        ' tampon(2) to tampon(4) carry the prescriber name, identifier and phone into the card and
        ' back out of it.
        AffichageFrm(frmfprescripteur, Nothing, False)
        ' Values from frmfprescripteur are copied back only while cMedecin is enabled; the list
        ' then holds the prescriber the card has just written.
        If cMedecin.Enabled = True Then
            init_cprescripteur(cMedecin)
            ' Setting Text fires cmedecin_TextChanged, which clears the identifier and phone, so
            ' these two must be restored after it; the explicit SelectedIndexChanged call then
            ' reloads them from prescripteur_base when the matching item has ItemData above 1.
            cMedecin.Text = tampon(2)
            tNumIdMed.Text = tampon(3)
            tTelMed.Text = tampon(4)
            sel_combo(cMedecin, cMedecin.Text)
            cMedecin_SelectedIndexChanged(cMedecin, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' For a saved series, stores the screen and, when mode_fse_patient is above 0, records the
    ''' prescription date from tDateP as dd/mm/yyyy and calls RelectureDroitsVitale; with no series
    ''' selected, nothing happens.
    ''' </summary>
    Private Sub BFacture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BFacture.Click
        Dim chgt_date_prescription As Boolean

        If cserie.SelectedIndex > -1 Then
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            If Val(CStr(VB6.GetItemData(cserie, cserie.SelectedIndex))) > 0 Then
                chgt_date_prescription = True
                maj_enr()
                If mode_fse_patient > 0 Then
                    chgt_date_prescription = False
                    ' FlgReLectureCV is cleared only when the entered prescription date differs
                    ' from the one already held in date_prescription; CDate raises an error if
                    ' tDateP does not hold a date.
                    If CDate(date_prescription) <> CDate(VB6.Format(CDate(tDateP.Text), "dd/mm/yyyy")) Then
                        FlgReLectureCV = False
                    End If
                    date_prescription = VB6.Format(CDate(tDateP.Text), "dd/mm/yyyy")
                    chgt_date_prescription = RelectureDroitsVitale(Me)
                    ' The wait cursor is set again after RelectureDroitsVitale, and DoEvents lets
                    ' pending repaints run before the message label is hidden.
                    System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                    Me.Refresh()
                    Application.DoEvents()
                End If
            End If
            lmessage.Visible = False
            lmessage.Refresh()
            Me.Refresh()
            Application.DoEvents()
            ModeFacturationSerie = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub
	
    Private Sub BImpaye_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BImpaye.Click
        AffichageFrm(frmimpaye, Nothing, False)
    End Sub

    Private Sub BModifSeance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BModifSeance.Click
        frm_ajout_modif_seance(False)
    End Sub
	
    ''' <summary>
    ''' Passes the selected nomenclature number in tampon(1) to the nomenclature form, then reloads
    ''' the list and selects the number left in tampon(1).
    ''' </summary>
    Private Sub BNomen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BNomen.Click
        Dim index_precedent As Short

        If cnomenclature.SelectedIndex > -1 Then
            tampon(1) = VB6.GetItemData(cnomenclature, cnomenclature.SelectedIndex)
        End If
        tampon(1) = Val(tampon(1))

        AffichageFrm(frmnomenclature, Nothing, False)
        ' The index is taken before InitCNomen repopulates the list, so it can be restored when
        ' the reloaded list is disabled.
        index_precedent = cnomenclature.SelectedIndex
        InitCNomen(cnomenclature, False, False, True)
        If cnomenclature.Enabled = True Then
            SelItem(Val(tampon(1)), cnomenclature, 0)
        Else
            cnomenclature.SelectedIndex = index_precedent
        End If
    End Sub
	
    ''' <summary>
    ''' Opens the reimbursement form for the selected series, working from the consultation linked
    ''' to it in serie_data.
    ''' </summary>
    Private Sub BRbmt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRbmt.Click
        Dim enr_repa As Boolean
        Dim rst_serie, rst_consult As DAO.Recordset
        Dim num_cserie As Integer
        Dim erreur As Integer = 0


        ModeCadreRbmt = True
        ' num_consult is reset here, so the num_consult = 0 test below is always true on entry.
        num_consult = 0
        enr_repa = False
        If cserie.SelectedIndex > -1 And num_consult = 0 Then
            If Val(CStr(VB6.GetItemData(cserie, cserie.SelectedIndex))) > 0 Then
                num_cserie = Val(CStr(VB6.GetItemData(cserie, cserie.SelectedIndex)))
                ' If the series has no linked consultation yet, the screen is saved once with
                ' maj_enr and the row read again; enr_repa limits this to a single retry, after
                ' which the loop ends with num_consult still 0.
                Do
                    'test si la serie a une consult associée ou si 
                    rst_serie = SqlSelect(db_pat, "serie_data", "where num = " & num_cserie, "", "", "", "", 0, False)
                    If rst_serie.RecordCount > 0 Then
                        If rst_serie.Fields("num_consult").Value > 0 Then
                            num_consult = rst_serie.Fields("num_consult").Value
                            Exit Do
                        End If
                        If enr_repa = True Then Exit Do
                        enr_repa = True
                        rst_serie.Close()
                        maj_enr()
                    Else
                        Exit Do
                    End If
                Loop
                ' This closes the recordset left open by whichever exit ended the loop; the retry
                ' path closes its own copy before maj_enr.
                rst_serie.Close()
                rst_serie = Nothing
            End If
        End If

        If num_consult > 0 Then
            rst_consult = SqlSelect(db_consult, "consult_data", "where num = " & num_consult, "", "", "", "", 0, False)
            If rst_consult.RecordCount > 0 Then
                'consult existante, 
                SelEnrTb(rst_consult.Fields("num_impaye").Value, impaye, IdErreurSelEnrTbMessageEtEnr0, "")
            End If
            maj_TP_ecran(frmconsult, False, False)
            If rst_consult.RecordCount = 0 Then
                erreur = -1
                MsgBox("Veuillez enregistrer à nouveau votre série !", MsgBoxStyle.Exclamation)
            ElseIf rst_consult.Fields("code_consult").Value <> 7 And rst_consult.Fields("code_consult").Value <> 6 Then 'différent des non participants Option 6 et dispensé de PEC 7
                pointe_depointe_consult(num_cserie, False)
                flg_protection = False
                ' The second = is a comparison, so tampon(0) receives True, since flg_protection
                ' was set to False on the line above.
                tampon(0) = flg_protection = False
                tampon(1) = False
                tampon(2) = False
            Else
                MsgBox("Veuillez d'abord charger ou décharger les factures TLA de cette série !", MsgBoxStyle.Exclamation)
                erreur = -1
            End If
            rst_consult.Close()
            rst_consult = Nothing

            If erreur = 0 Then
                ' tampon(4) gives frmfse the series number.
                tampon(4) = num_cserie
                AffichageFrm(frmfse, Nothing, False)
                ' Only the first flag set to "O" is applied, checked in the order maternity,
                ' common-law accident, work accident, and each copies the same dateaccmat value
                ' into its own patient preference.
                If strfse.facfse.ident.matfse = "O" Then
                    preferencesPatient.date_maternite = strfse.facfse.ident.dateaccmat
                ElseIf strfse.facfse.ident.accfse = "O" Then
                    preferencesPatient.date_accident_droit_commun = strfse.facfse.ident.dateaccmat
                ElseIf strfse.facfse.ident.acctfse = "O" Then
                    preferencesPatient.date_accident_travail = strfse.facfse.ident.dateaccmat
                End If
                SqlInit()
                SqlAjout("ssv", comp_patient, False)
                SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient, 0, False)
                ModeCadreRbmt = False
            End If
        Else
            'consult inexistante
            erreur = -1
            MsgBox("Veuillez enregistrer à nouveau votre série !", MsgBoxStyle.Exclamation)
        End If
        ' ModeCadreRbmt is cleared here as well, so the error paths that skip the reset above also
        ' leave it False.
        ModeCadreRbmt = False

        If erreur = 0 Then
            ' On success, pointe_depointe_consult runs a second time, now after frmfse has closed.
            pointe_depointe_consult(num_cserie, False)
        End If
    End Sub
	
    ''' <summary>
    ''' Edits a session's follow-up text through frmSuiviSeance, with the same single-row and series
    ''' checks as the complement button.
    ''' </summary>
    Private Sub BSuivi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BSuivi.Click
        Dim num_seance As Integer
        Dim rst As DAO.Recordset

        If lSeances.RowSel > 0 And (lSeances.RowSel - lSeances.Row) = 0 Then
            If cserie.SelectedIndex > -1 Then
                num_seance = Val(lSeances.get_TextMatrix(lSeances.RowSel, 0))
                If num_seance > 0 Then
                    rst = SqlSelect(db_pat, "seance_data", "where num = " & num_seance, "", "", "", "", 0, False)
                    If rst.RecordCount > 0 Then
                        tampon(0) = "suivi"
                        tampon(1) = "Séance du " & rst.Fields("date_seance").Value
                        tampon(2) = rst.Fields("suivi").Value
                        AffichageFrm(frmSuiviSeance, Nothing, False)
                        ' The comparison ignores case, so an edit that only changes letter case,
                        ' such as "ok" to "OK", is not saved.
                        If tampon(2) <> tampon(5) Then
                            SqlInit()
                            SqlAjout("suivi", CStr(tampon(5)), False)
                            SqlUpdate(db_pat, "seance_data", "where num = " & num_seance, 0, False)
                            maj_ecran()
                        End If
                    End If
                    rst.Close()
                Else
                    MsgBox("Immpossible de retrouver votre séance dans la base !", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Veuillez sélectionner une série !", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Veuillez sélectionner une seule séance !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub cExecutant_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cExecutant.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Delete or Backspace clears the executant selection, leaving no executant chosen.
        If (KeyCode = System.Windows.Forms.Keys.Delete) Or (KeyCode = System.Windows.Forms.Keys.Back) Then
            cExecutant.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Saves the screen, then rebuilds the series list with or without closed series and reselects
    ''' the current series by name.
    ''' </summary>
    Private Sub CheckAfficheCloture_Checkedchanged(ByVal eventSender As System.Object, ByVal e As System.EventArgs) Handles CheckAfficheCloture.CheckedChanged
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        maj_enr()
        Dim nom_serie As String = cserie.Text
        ini_combo_serie(cserie, BasCommun.patient.NumPatient, CheckAfficheCloture.Checked)
        sel_combo(cserie, nom_serie)
        maj_ecran()
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    Private Sub CheckImpH_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckImpH.CheckStateChanged
        ' CheckImpH and CheckPlageH exclude each other; unchecking the other box fires its own
        ' handler, so maj_bouton runs twice.
        If CheckImpH.CheckState = System.Windows.Forms.CheckState.Checked Then
            CheckPlageH.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' Unchecking resets the print time to midnight.
            HoraireImp.Value = CDate("00:00")
        End If
        maj_bouton()
    End Sub

    Private Sub CheckMaskSeance_Checkedchanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckMaskSeance.CheckedChanged
        ' When flg_maj_ecran is set, the change is not followed by a refresh.
        If flg_maj_ecran = False Then
            maj_ecran()
        End If
    End Sub

    Private Sub CheckPlageH_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckPlageH.CheckStateChanged
        If CheckPlageH.CheckState = System.Windows.Forms.CheckState.Checked Then
            CheckImpH.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            ' Unchecking resets the time range to midnight and empties cAvant.
            PlageH.Value = CDate("00:00")
            cAvant.Text = ""
        End If
        maj_bouton()
    End Sub

    ''' <summary>
    ''' Any typed change to the prescriber name drops the loaded prescriber: identifier, phone,
    ''' tampon(1) and num_prescripteur_courant are cleared and the button caption becomes "Nouveau
    ''' prescripteur".
    ''' </summary>
    Private Sub cmedecin_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cMedecin.TextChanged
        tNumIdMed.Text = ""
        tTelMed.Text = ""
        tampon(1) = ""
        BDetailsMed.Text = "Nouveau prescripteur"
        num_prescripteur_courant = 0
    End Sub

    Private Sub cMedecin_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cMedecin.SelectedIndexChanged
        Dim rst As DAO.Recordset
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        tNumIdMed.Text = ""
        tTelMed.Text = ""
        tampon(1) = ""
        num_prescripteur_courant = 0

        If cMedecin.SelectedIndex > -1 Then
            ' Items with ItemData of 0 or 1 are not looked up, so their fields stay cleared.
            If VB6.GetItemData(cMedecin, cMedecin.SelectedIndex) > 1 Then
                'except cas création d'huy
                tampon(1) = VB6.GetItemData(cMedecin, cMedecin.SelectedIndex)
                rst = SqlSelect(db_com, "prescripteur_base", "where num = " & Val(tampon(1)), "", "", "", "", 0, False)
                If rst.RecordCount > 0 Then
                    tNumIdMed.Text = rst.Fields("NumIdFacture").Value
                    tTelMed.Text = rst.Fields("telephone").Value
                    num_prescripteur_courant = rst.Fields("num").Value
                    ' The caption returns to "Détails Prescripteur" only when the prescriber row
                    ' is found.
                    BDetailsMed.Text = "Détails Prescripteur"
                    If rst.Fields("salarie").Value Then
                        ' The specialty number is zero-padded to two digits, so 1 becomes "01";
                        ' non-salaried prescribers get an empty code.
                        prescripteur.code_specialite_salarie = VB6.Format(rst.Fields("num_specialite").Value, "00")
                    Else
                        prescripteur.code_specialite_salarie = ""
                    End If
                End If
                rst.Close()
                ' From here on, errors are ignored for the rest of the method, so a failed focus
                ' on tDateP still lets the cursor be reset.
                On Error Resume Next
                tDateP.Focus()
            End If
        End If
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    Private Sub cMedecin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cMedecin.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Enter runs the selection handler, so the prescriber's details load for the item
        ' currently in the list without changing the selection.
        If KeyAscii = 13 Then
            cMedecin_SelectedIndexChanged(cMedecin, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the prescriber field updates the information labels through maj_lab_infos.
    ''' </summary>
    Private Sub cMedecin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cMedecin.Leave
        maj_lab_infos()
    End Sub

End Class
