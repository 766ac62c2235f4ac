' Event handlers for the form that manages a patient's series of sessions. They cover choosing the
' act applied to the whole series, picking, adding, renaming and deleting series, and editing the
' session grid. Each grid row is mirrored by the preview list: grid row 1 matches list index 0
' because grid row 0 is the header. The flags flg_maj_ecran, BlocRefresh and cn are raised around
' programmatic changes so that the handlers those changes trigger do nothing. Load prepares the
' combos and briefly shows the consultation form hidden, and Activated then restores the series
' selection.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmSeance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only on a real selection made by the user: the screen is not being refreshed and the
    ''' combo is enabled. Item data is the nomenclature number, and zero or negative numbers are
    ''' ignored. The chosen act is decoded, then the totals and description are refreshed and saved.
    ''' Only after that is ck updated and the full save run through enregistre_Click.
    ''' </summary>
    Private Sub cnomenclature_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnomenclature.SelectedIndexChanged
        Dim rs As DAO.Recordset
        Dim lnum As Integer
        Dim FlgConfirme As Boolean

        If cnomenclature.SelectedIndex > -1 And flg_maj_ecran = False And cnomenclature.Enabled = True Then
            lnum = VB6.GetItemData(cnomenclature, cnomenclature.SelectedIndex)
            If lnum > 0 Then
                FlgConfirme = True
                ' Asks for confirmation only when the act really changes and the grid holds at
                ' least one session beyond the header row; for example, a header plus 3 sessions
                ' gives Rows = 4 and triggers the prompt, while an empty series with Rows = 1 does
                ' not.
                If ck <> lnum And lSeances.Rows > 1 Then
                    If MsgBox("Confirmez-vous le changement d'acte à appliquer pour toutes les séances de votre série ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1) = MsgBoxResult.No Then
                        FlgConfirme = False
                    End If
                End If

                If FlgConfirme Then
                    rs = basSQL.SqlSelect(db_loc, "nomen_base", "where num = " & lnum, "", "", "", "", 0, False)
                    If rs.RecordCount > 0 Then

                        ' The protection flag is lowered only around the decode and set back to
                        ' True right after it, while FlgNomenNGAPSimple stays True until the
                        ' description has been stored.
                        flg_protection = False
                        FlgNomenNGAPSimple = True
                        DecompNomenFse(rs.Fields("detail").Value, False, False, False, True, False, False)
                        flg_protection = True
                        Call maj_lab_infos()
                        Call maj_montant_total()
                        'On continue meme si on entre dans frmnomendetail
                        If flg_maj_ecran = False And cnomenclature.Enabled = True Then
                            TtexteActe.Text = rs.Fields("description").Value
                            sDescriptionSerie = rs.Fields("description").Value
                            maj_enr()
                        End If
                        FlgNomenNGAPSimple = False
                        ' ck records the last act actually applied; a later refused change puts
                        ' the combo back on this number.
                        ck = lnum
                        Call enregistre_Click()
                    End If
                    ' The recordset is closed whether or not the number was found.
                    rs.Close()
                Else
                    ' The user declined, so the combo returns to the act still applied to the
                    ' series.
                    bascombo.SelItem(ck, cnomenclature, -1)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Backspace clears the selection and refreshes the labels and is passed on. Any other key goes
    ''' to bascombo.sel_combo to search the list and is then swallowed by setting it to 0, which
    ''' marks the event handled.
    ''' </summary>
    Private Sub cnomenclature_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cnomenclature.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = 8 Then
            cnomenclature.SelectedIndex = -1
            maj_lab_infos()
        Else
            Call bascombo.sel_combo(cnomenclature, Chr(KeyAscii))
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Moving into the series combo while a new series is pending cancels that addition first.
    ''' </summary>
    Private Sub cserie_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cserie.Enter

        If flg_mode_ajout Then
            Call annule_Click(annule, New System.EventArgs())
        End If

    End Sub

    ''' <summary>
    ''' Space adds a session for the chosen date and then gives focus back to the calendar, so
    ''' several dates can be added from the keyboard.
    ''' </summary>
    Private Sub DateFixe_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSComCtl2.DMonthViewEvents_KeyPressEvent) Handles DateFixe.KeyPressEvent
        Dim KeyAscii As Short = eventArgs.keyAscii
        If KeyAscii = 32 Then
            Call BAjoutSeance_Click(BAjoutSeance, New System.EventArgs())
            DateFixe.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Moves the grid to the row matching the preview item (index + 1 for the header). It is
    ''' skipped while lSeances_ClickEvent sets the preview, so the two controls do not keep updating
    ''' each other.
    ''' </summary>
    Private Sub lPreview_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lPreview.SelectedIndexChanged
        If Not BlocRefresh Then
            lSeances.Row = lPreview.SelectedIndex + 1
            Call affiche_plannif_seance((lSeances.Row))
            Call maj_bouton()
        End If

    End Sub

    ''' <summary>
    ''' Opens the invoice of the selected session only when its pointage cell is neither empty nor
    ''' "X". The session is looked up in seance_data by the number in iColNumSeance, and child form
    ''' 203 is shown only when a positive num_consult is linked to it.
    ''' </summary>
    Private Sub lSeances_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lSeances.DblClick
        'pour visu de la facture associé à la ligne sélectionnée
        Dim rs As DAO.Recordset
        On Error GoTo erreur_

        If lSeances.RowSel > 0 Then
            If lSeances.get_TextMatrix(lSeances.RowSel, iColPointage) <> "" And lSeances.get_TextMatrix(lSeances.RowSel, iColPointage) <> "X" Then
                rs = basSQL.SqlSelect(db_pat, "seance_data", "where num = " & Val(lSeances.get_TextMatrix(lSeances.RowSel, iColNumSeance)), "", "", "", "", 0, False)
                If rs.RecordCount > 0 Then
                    If rs.Fields("num_consult").Value > 0 Then
                        NumFactureCourante = rs.Fields("num_consult").Value
                        Call AffichageFrmChild((203))
                    End If
                End If
                rs.Close()
            Else
                MsgBox("Cette séance n'a pas de facture associée !", MsgBoxStyle.Exclamation)
            End If
        End If

        Exit Sub
erreur_:
        ' Any error is reported with its number, and the recordset is closed if it had been
        ' opened.
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "lSeances_DblClick")
        If Not rs Is Nothing Then rs.Close()
    End Sub

    Private Sub lSeances_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles lSeances.KeyDownEvent
        Dim KeyCode As Short = eventArgs.keyCode

        ' Delete and Backspace both remove the selected sessions through the same path as the
        ' delete button.
        If KeyCode = Keys.Delete Or KeyCode = Keys.Back Then                                     '  Suppr ou BackSPace
            Call BEffaceSeance_Click(BEffaceSeance, New System.EventArgs())
        End If

    End Sub

    Private Sub lSeances_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles lSeances.KeyPressEvent
        Dim KeyAscii As Short = eventArgs.keyAscii

        ' Redraw is suspended so the grid changes made by the pointage do not flicker. After any
        ' key the selection goes back to the header row, so the selection is cleared.
        lSeances.Redraw = False
        If KeyAscii = 32 Then
            Call BPointe_Click(BPointe, New System.EventArgs())
        End If
        lSeances.Row = 0 : lSeances.RowSel = 0
        lSeances.Redraw = True
    End Sub

    Private Sub tDateDeb_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tDateDeb.Enter
        ' The text held on entry is kept in Tag so that Leave can restore it when the typed date
        ' is rejected.
        tDateDeb.Tag = tDateDeb.Text

    End Sub

    Private Sub tDateDeb_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tDateDeb.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' date_keypress may replace or cancel the key; a returned 0 means the key is discarded.
        Call date_keypress(tDateDeb, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub tDateDeb_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tDateDeb.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Call date_keyup(tDateDeb)

    End Sub

    Private Sub tDateDeb_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tDateDeb.Leave

        ' A result of 0 from date_cntl means the date is invalid: the previous text comes back and
        ' focus stays in the field.
        If date_cntl(tDateDeb, False, True, False, False, False, False, "") = 0 Then
            tDateDeb.Text = tDateDeb.Tag
            tDateDeb.Focus()
        End If

        ' Keeps start ≤ end, with the start date winning. For example, start 15/03 and end 10/03
        ' make the end 15/03, and an empty start takes the end date.
        If tDateFin.Text <> "" And tDateDeb.Text <> "" Then
            If CDate(tDateDeb.Text) > CDate(tDateFin.Text) Then
                tDateFin.Text = tDateDeb.Text
            End If
        ElseIf tDateFin.Text <> "" Then
            tDateDeb.Text = tDateFin.Text
        End If

    End Sub

    Private Sub tDateFin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tDateFin.Enter

        tDateFin.Tag = tDateFin.Text
    End Sub

    Private Sub tDateFin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tDateFin.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call date_keypress(tDateFin, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub tDateFin_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tDateFin.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Call date_keyup(tDateFin)
    End Sub

    Private Sub tDateFin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tDateFin.Leave

        If date_cntl(tDateFin, False, True, False, False, False, False, "") = 0 Then
            tDateFin.Text = tDateFin.Tag
            tDateFin.Focus()
        End If
        ' Mirror of the start-date rule, but here the end date wins. For example, start 15/03 and
        ' end 10/03 make the start 10/03. OrElse avoids converting an empty start date.
        If tDateFin.Text <> "" Then If tDateDeb.Text = "" OrElse CDate(tDateFin.Text) < CDate(tDateDeb.Text) Then tDateDeb.Text = tDateFin.Text

    End Sub
    ''' <summary>
    ''' Runs in a fixed order: menu state and global flags first, then the buttons and a save, then
    ''' the choice of series. When tampon(0) holds "resume", the series number in tampon(1) is
    ''' selected and both slots are cleared. Otherwise the active series is selected.
    ''' </summary>
    Public Sub frmSeance_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        Call DebutFormActivate(Me)

        NumFrmRetour = FrmMdi.maj_frm(Me, 0, CStr(FrmMdi.menu_medical_antecedent.Enabled), True)
        FlgVersionAuxiliaire = True
        ModeFacturationSerie = False
        ModeCadreRbmt = False
        Call maj_bouton()
        Call maj_enr()
        Call ctrl_serie_seance_consult()
        If tampon(0) = "resume" Then
            Call bascombo.SelItem(Val(tampon(1)), cserie, -1)
            tampon(0) = "" : tampon(1) = ""
        Else
            Call bascombo.SelItem(num_serie_active, cserie, -1)
        End If

        lmessage.BringToFront()

        Call SelEnrTb(num_consult, consult, IdErreurSelEnrTbEnr0, "")
        ' The consultation record num_consult is loaded first, then enr_fse is set to 1 and the
        ' preferences are read.
        enr_fse = 1
        Call Chargepreferences()
        ' A patient with no series at all starts straight away in add mode.
        If cserie.Items.Count = 0 Then Call ajoute_Click(ajoute, New System.EventArgs())
        NumFactureCourante = 0
        Call FinFormActivate(Me, False)
        If cMedecin.Enabled = True Then cMedecin.Focus()
    End Sub

    Public Sub frmSeance_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        FrmMdi.menu_outil_sesam_mode.Visible = False
        ' In consult mode the current series is not saved when the form loses focus, but the
        ' preferences always are.
        If Not flg_mode_consult Then Call maj_enr()
        If FlgVersionPrescripteur Then FlgVersionAuxiliaire = False
        Call EnrPreferences()
        Call FinFormDeactivate(Me, CStr(FrmMdi.menu_medical_consult.Enabled))
    End Sub

    Public Sub frmSeance_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call DebutFormLoad(Me, False)

        Call basImprimante.InitImprimante(Imprimante, Me.Name)

        Me.DoubleBuffered = True

        LabDate.Refresh()


        ' The series list depends on the patient and on whether closed series are shown, and the
        ' first entry is selected by default.
        Call ini_combo_serie(cserie, patient.NumPatient, (CheckAfficheCloture.Checked))
        If cserie.Items.Count > 0 Then cserie.SelectedIndex = 0
        Call init_cExecutant(cExecutant)
        Call init_cprescripteur(cMedecin, Nothing)
        Call maj_flg_mode(True, False, False)
        Call init_ecran(True)
        Call InitCNomen(cnomenclature, False, False, True)

        ' The consultation form is shown and made invisible at once, then DoEvents lets its load
        ' finish before factivate and maj_TP_ecran use it. It is hidden again afterwards.
        frmconsult.n_data = 0
        frmconsult.Show()
        frmconsult.Visible = False
        System.Windows.Forms.Application.DoEvents()
        frmconsult.factivate()
        Call maj_TP_ecran(frmconsult, True, False)

        frmconsult.Hide()

    End Sub
    Private Sub lSeances_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lSeances.ClickEvent
        Call maj_bouton()
        ' BlocRefresh stops the preview handler from moving the grid row back while the preview
        ' follows the grid (grid row - 1).
        BlocRefresh = True
        lPreview.SelectedIndex = lSeances.Row - 1
        BlocRefresh = False

    End Sub

    Private Sub onglet_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Onglet.SelectedIndexChanged
        Static nonglet As Short = Onglet.SelectedIndex
        nonglet = Onglet.SelectedIndex
    End Sub
    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        ' A return target of 702 is sent to form 200 instead.
        If NumFrmRetour = 702 Then     'On rentrait ici par stock
            NumFrmRetour = 200
        End If
        Call appel_frm_menu(NumFrmRetour, False)
    End Sub

    Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click

        ' Cancel rebuilds the series list from the database, which drops any unsaved placeholder
        ' series, then returns to consult mode and redraws the screen.
        Call ini_combo_serie(cserie, patient.NumPatient, (CheckAfficheCloture.Checked))
        If cserie.Items.Count > 0 Then cserie.SelectedIndex = 0

        Call maj_flg_mode(True, False, False)
        Call init_ecran(True)
        Call maj_ecran()

    End Sub

    Private Sub BActeIsole_Click()
        Me.Close()
        ' The form is closed before the menu opens form 204.
        Call appel_frm_menu(204, False)
    End Sub

    Private Sub BAjoutSeance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAjoutSeance.Click
        ' The wait cursor covers the whole add-session dialog call.
        Cursor.Current = Cursors.WaitCursor
        Call frm_ajout_modif_seance(True)
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        ' Errors anywhere in this handler are ignored and execution continues with the next
        ' statement.
        On Error Resume Next

        ' The add-mode state is captured before a pending addition is cancelled, so init_ecran
        ' gets the mode that was active when the button was pressed.
        Dim lbMode As Boolean = flg_mode_ajout

        If flg_mode_ajout Then
            Call annule_Click(annule, New System.EventArgs())
        End If

        Dim iSerie As Integer
        ' The placeholder name is added with no item data, so its item data stays 0 until the
        ' series is saved. flg_maj_ecran is raised so that selecting it does not reload the
        ' screen.
        iSerie = cserie.Items.Add(sNomNewSerie)
        flg_maj_ecran = True
        cserie.SelectedIndex = iSerie
        flg_maj_ecran = False
        Call maj_bouton()
        Call init_ecran(lbMode)
        ' The current nomenclature number is reset and the combo's current choice is applied again
        ' to the new series through its own handler.
        lNumNomenCourant = 0
        Call cnomenclature_SelectedIndexChanged(cnomenclature, New System.EventArgs())
        Onglet.SelectedIndex = 0
        ' Switching to add mode with protection lowered allows editing; maj_TP_ecran then
        ' refreshes the hidden consultation form.
        Call maj_flg_mode(False, True, False)
        flg_protection = False
        Call maj_TP_ecran(frmconsult, True, False)
        cMedecin.Focus()

    End Sub

    Private Sub BEffaceSeance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BEffaceSeance.Click
        Dim i, j, k As Short
        Dim iMinRow, iMaxrow As Short
        Dim lpointage As String
        Dim FlgRowPointees As Boolean
        ' Row and RowSel may be in either order depending on the drag direction, so they are
        ' sorted into iMinRow and iMaxrow first.
        If (lSeances.RowSel > 0) Then
            FlgRowPointees = True
            If lSeances.Row > lSeances.RowSel Then
                iMaxrow = lSeances.Row
                iMinRow = lSeances.RowSel
            Else
                iMinRow = lSeances.Row
                iMaxrow = lSeances.RowSel
            End If

            ' Nothing is deleted unless every selected row passes CtrlEtatSeance; a single failing
            ' row stops the whole deletion.
            For i = iMinRow To iMaxrow
                lpointage = lSeances.get_TextMatrix(i, iColPointage)
                If Not CtrlEtatSeance(lpointage, False) Then
                    FlgRowPointees = False
                    Exit For
                End If
            Next

            If FlgRowPointees Then
                For i = iMinRow To iMaxrow
                    On Error Resume Next
                    ' The preview item is always removed at iMinRow - 1 because each removal
                    ' shifts the following items up one place.
                    lPreview.Items.RemoveAt(iMinRow - 1)
                    Call basSQL.SqlDelete(db_pat, "seance_data", "where num = " & Val(lSeances.get_TextMatrix(i, iColNumSeance)), 0)
                    For j = 0 To lSeances.Cols - 1
                        lSeances.set_TextMatrix(i, j, "")
                    Next
                Next
                k = iMaxrow - iMinRow + 1

                ' The loop reuses i, which is iMaxrow + 1 after the previous loop. Rows below the
                ' deleted block move up by k and the grid is then shortened by k. For example,
                ' deleting rows 2–4 from Rows = 7 gives k = 3: rows 5 and 6 move to 2 and 3, and
                ' Rows becomes 4.
                For i = i To lSeances.Rows - 1
                    For j = 0 To lSeances.Cols - 1
                        lSeances.set_TextMatrix(i - k, j, lSeances.get_TextMatrix(i, j))
                    Next
                Next
                lSeances.Rows = lSeances.Rows - k

                ' The counters of the active series are recomputed once the rows are gone.
                Call maj_compteurs(num_serie_active)

            End If
        Else
            MsgBox("Veuillez sélectionner au moins une séance à supprimer !", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Public Sub enregistre_Click()
        ' Public entry point with no arguments, so code such as the nomenclature handler can run
        ' the same save as the button.
        Call enregistre_Click1(enregistre, New System.EventArgs())
    End Sub
    Private Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        ' Only a successful save returns the form to consult mode and redraws it; a failed save
        ' leaves the screen as it is.
        If maj_enr() Then
            Call maj_flg_mode(True, False, False)
            Call maj_ecran()
        End If
    End Sub

    Private Sub BModifNomSerie_Click()
        Dim sDesignationSerie, sNewDesignation As String
        ' Renaming is allowed only when saving is enabled and only from index 1 onwards. An empty
        ' answer, which is also what Cancel returns, keeps the current name. Only the combo text
        ' changes here.
        If cserie.SelectedIndex > -1 And enregistre.Enabled = True Then
            If cserie.SelectedIndex > 0 Then
                sDesignationSerie = VB6.GetItemString(cserie, cserie.SelectedIndex)
                sNewDesignation = InputBox("Veuillez entrer le nom de la série", "Actes en série", sDesignationSerie)
                If sNewDesignation = "" Then
                    sNewDesignation = sDesignationSerie
                End If
                VB6.SetItemString(cserie, cserie.SelectedIndex, sNewDesignation)
            End If
        End If

    End Sub

    Private Sub BPlannif_Click()
        Onglet.SelectedIndex = 0
    End Sub

    Private Sub BPointe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BPointe.Click

        ' Checks are made in order: a selected row, then an executant, then a series. The first
        ' one missing gives its own message. The series number passed on is the selected item's
        ' data.
        If lSeances.RowSel > 0 Then
            If cExecutant.Text <> "" Then
                If cserie.SelectedIndex > -1 Then
                    Cursor.Current = Cursors.WaitCursor
                    Call basSeances.frm_pointage_seance(Me, lSeances, CInt(Val(CStr(VB6.GetItemData(cserie, cserie.SelectedIndex)))))
                    Cursor.Current = Cursors.Default
                    Call maj_bouton()
                Else
                    MsgBox("Veuillez sélectionner une série !", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Veuillez sélectionner l'executant de la séance !", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Veuillez sélectionner au moins une séance !", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub BSeances_Click()
        Onglet.SelectedIndex = 1
    End Sub

    Private Sub cserie_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cserie.TextChanged
        ' Edited series text is saved at once unless the screen itself is being refreshed.
        If Not (flg_maj_ecran) Then
            maj_enr()
        End If
    End Sub

    Public Sub cserie_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cserie.SelectedIndexChanged
        If Not (flg_maj_ecran) Then
            ' The newly selected series is shown in consult mode.
            Call maj_flg_mode(True, False, False)
            Call maj_ecran()
            'introduction du pb de bug d'affichage d un petit noir au milieu triangulaire allant du coin G au centre
            'de l'Etat MSFLEXGRID
            On Error Resume Next
            ' Scrolling back to the first data row clears the display glitch described above, and
            ' any error here is ignored.
            lSeances.TopRow = 1
        End If

    End Sub

    Private Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click

        Dim lservice As Integer
        Dim lnum_consult As Integer
        Dim rs As DAO.Recordset = Nothing

        If cserie.SelectedIndex > -1 Then
            ' Item data 0 marks a series not yet saved, so only the list is rebuilt and no
            ' confirmation is needed.
            If VB6.GetItemData(cserie, cserie.SelectedIndex) = 0 Then
                Call ini_combo_serie(cserie, patient.NumPatient, (CheckAfficheCloture.Checked))
            Else
                If MsgBox("Voulez-vous vraiment effacer cette série ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Call Teleservices.BaseUtil.OuvertureTable(db_pat, rs, "serie_data", 0, False, "")
                    Call SelEnrTb(VB6.GetItemData(cserie, cserie.SelectedIndex), rs, IdErreurSelEnrTbMessageEtEnr0, "")
                    ' The linked consultation number is read before the series record is deleted,
                    ' because the record is gone afterwards.
                    lnum_consult = rs.Fields("num_consult").Value
                    lservice = VB6.GetItemData(cserie, cserie.SelectedIndex)
                    Call DeleteEnr(rs, lservice, Nothing)
                    rs.Close()
                    Call EffaceSeances(lservice)
                    Call ini_combo_serie(cserie, patient.NumPatient, (CheckAfficheCloture.Checked))
                    If cserie.Items.Count > 0 Then cserie.SelectedIndex = 0
                    ' When a consultation was linked, it is deleted as well, and num_consult and
                    ' n_data are set to 1.
                    If lnum_consult > 0 Then
                        Call frmconsult.eff_enr(lnum_consult, True)
                        num_consult = 1
                        frmconsult.n_data = 1
                    End If
                    Call maj_ecran()
                    Call maj_bouton()
                End If
            End If
        Else
            MsgBox("Veuillez sélectionner une série à effacer !", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Filtre_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Filtre.CheckedChanged
        ' Reacts only when a filter option becomes checked, so the option being unchecked at the
        ' same moment does not refresh the buttons a second time.
        If eventSender.Checked Then
            Dim index As Short = Filtre.GetIndex(eventSender)
            Call maj_bouton()
        End If
    End Sub

    Private Sub Jour_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The index is the last character of the control name, so _Jour_3 gives 3 and only
        ' single-digit suffixes work.
        Dim index As Short = CShort(Mid(sender.name, Len(sender.name), 1))

        ' cn guards against re-entry, because setting Checked in code raises this handler again.
        ' Box 0 copies its state to boxes 1–7, and changing any other box clears box 0.
        If Not cn Then
            cn = True
            If index = 0 Then
                _Jour_1.Checked = _Jour_0.Checked
                _Jour_2.Checked = _Jour_0.Checked
                _Jour_3.Checked = _Jour_0.Checked
                _Jour_4.Checked = _Jour_0.Checked
                _Jour_5.Checked = _Jour_0.Checked
                _Jour_6.Checked = _Jour_0.Checked
                _Jour_7.Checked = _Jour_0.Checked
            Else
                _Jour_0.Checked = False
            End If
            cn = False
        End If

    End Sub

    Private Sub ok_Click()
        ' Saves first, then passes the series number and the tDateP date through tampon(1) and
        ' tampon(2) to form 200. When DPHOSP is defined, both series checks are compiled out and
        ' the values are written unconditionally.
        Call maj_enr()
#If Not DPHOSP Then
        If cserie.SelectedIndex > -1 Then
            If VB6.GetItemData(cserie, cserie.SelectedIndex) > 0 Then
#End If
                tampon(1) = VB6.GetItemData(cserie, cserie.SelectedIndex)
                tampon(2) = tDateP.Text
#If Not DPHOSP Then
            End If
        End If
#End If
        Me.Close()
        Call appel_frm_menu(200, False)
    End Sub


End Class
