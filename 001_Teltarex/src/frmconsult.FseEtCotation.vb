' Shows, in the label lfse, what kind of FSE the current consultation has and whether it is paid,
' and handles the form's code box, FSE, nomenclature, glossary, delete and calculated-field
' events. maj_lfse reads the unpaid and receipt tables through clones that it closes in Finally.
' It builds the label in two stages: first the sheet kind, then a payment suffix chosen by
' code_fse, and it adds the doctor and payer when they differ from the current ones. The
' nomenclature buttons pass a starting number to the picker form in tampon(1), then read tampon(0)
' and tampon(1) back to reselect the combo. efface_Click deletes a consultation only when it has
' no receipt, then moves the selection to another consultation dated today.
Option Compare Text
Imports ZenveLio
Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmconsult
    Inherits System.Windows.Forms.Form
#Disable Warning IDE0079 ' Supprimer les suppressions inutiles
#Disable Warning CA1822 ' Marquer les membres comme étant static

    '05/09/2012

    Sub maj_lfse()
        ' Holds a clone of the receipt table and later a clone of the patient table; it is
        ' declared outside Try so Finally can close it.
        Dim rsrecettepatient As DAO.Recordset = Nothing
        Dim reste_pec As Double
        ' Private clones, so moving through them here leaves the shared Teltarex tables where they
        ' were (except the one use of Teltarex.recette below).
        Dim impaye, recette As DAO.Recordset
        Dim new_fse As Boolean
        Dim n_rec As Integer

        Try
            ' Hidden first, so the sign button only shows again when a stored sheet of type E
            ' turns out to be unsigned.
            btSigner.Visible = False

            impaye = Nothing
            recette = Nothing
            ' Cf. maj_fse 30/11/2000
            OuvertureTableClone(impaye, Teltarex.impaye)
            OuvertureTableClone(recette, Teltarex.recette)

            Dim flg_prec As Boolean
            ' The flag is saved and then put back, so whatever value maj_TP_ecran leaves in it
            ' does not outlast this call.
            flg_prec = bascommun_frm.flg_maj_ecran
            maj_TP_ecran(Me, False, False)
            bascommun_frm.flg_maj_ecran = flg_prec
            ' The amount is kept in hundredths so that payments can be subtracted as whole
            ' numbers, e.g. 35.50 gives 3550. It is divided by 100 again for display. A stored
            ' sheet's total is its consultation's, already in hundredths.
            If consult.Fields("num_fse").Value > 0 Then reste_pec = consult.Fields("montant").Value Else reste_pec = facfse.ident.mttotal * 100
            Dim lib_fse As String = ""
            If lib_fse = vbNullString Then
                lib_fse = "FSE"
            End If
            ' Chooses the source of the first part of the label: the live FSE state for a new
            ' sheet, or the stored sheet record otherwise.
            new_fse = estNouvelleFse(impaye)
            If new_fse Then
                Select Case getModeFseEnCours()
                    Case structures_publiques_fse.EtatGlobalFSE.Encours 'Modif 31/08/2005 : add "en attente"
                        ' When mode_fse_patient is 0 the pending case is worded as a consultation
                        ' rather than a sheet.
                        If mode_fse_patient <> 0 Then '15/09/2005
                            lfse.Text = lib_fse & " en attente"
                        Else
                            lfse.Text = "Consultation en attente" '29/09/2005 : modif libellé
                        End If
                    Case structures_publiques_fse.EtatGlobalFSE.Papier
                        lfse.Text = "Feuille de soins Papier"
                    Case structures_publiques_fse.EtatGlobalFSE.Signee
                        lfse.Text = lib_fse
                    Case structures_publiques_fse.EtatGlobalFSE.Degradee
                        lfse.Text = lib_fse & " dégradée"
                    Case structures_publiques_fse.EtatGlobalFSE.FseSv
                        lfse.Text = lib_fse & " SV"
                    Case structures_publiques_fse.EtatGlobalFSE.eDesynchro
                        lfse.Text = lib_fse & " désynchronisée"
                    Case structures_publiques_fse.EtatGlobalFSE.Atransmettre
                        lfse.Text = lib_fse & " à charger dans TLA"
                    Case Else
                        lfse.Text = "???"
                End Select
            Else
                Dim num_fse As Integer
                ' A stored sheet number of 0 or less means the consultation has no electronic
                ' sheet, so it is labelled as paper below.
                num_fse = consult.Fields("num_fse").Value
                If num_fse > 0 Then
                    Dim options As structures_publiques_fse.optionsSelectionFseStr

                    options = New structures_publiques_fse.optionsSelectionFseStr
                    options.numFse = CStr(num_fse)
                    ' The sheet is looked up by its number with selectionToutesFse set; if no row
                    ' comes back, the label stays at the bare base text.
                    options.selectionToutesFse = True

                    rsfse = Interface_entree_cps.getFeuillesDeSoins(options)


                    If rsfse.EOF Then
                        lfse.Text = lib_fse
                    Else
                        ' Under Option Compare Text these one-letter type codes match in either
                        ' case; any unlisted code shows " ?".
                        Select Case rsfse.Fields("SDES_TYPE_FSE").Value
                            Case "I"
                                lfse.Text = lib_fse & " Non Sécurisée"
                            Case "S"
                                lfse.Text = lib_fse & " Sans Vitale"
                            Case "T"
                                lfse.Text = lib_fse & " TLA" '6.0.12
                            Case "E"
                                If rsfse.Fields("SDES_FSE_SIGNEE").Value Then
                                    lfse.Text = lib_fse & " Sécurisée"
                                Else
                                    lfse.Text = lib_fse & " Non signée"
                                    btSigner.Visible = True '5.0
                                End If
                            Case "D"
                                lfse.Text = lib_fse & " désynchronisée"
                            Case "G"
                                lfse.Text = lib_fse & " dégradée"
                            Case Else
                                lfse.Text = lib_fse & " ?"
                        End Select
                    End If
                Else
                    lfse.Text = "Feuille de soins Papier"
                End If
            End If
            ' Moves the impaye clone to the consultation's unpaid record. Its num_recette is then
            ' read, and throughout this method a value above 1 is treated as a linked receipt.
            SelEnrTb(consult.Fields("num_impaye").Value, impaye, IdErreurSelEnrTbEnr0, "")

            n_rec = impaye.Fields("num_recette").Value
            ' The second stage adds a payment suffix whose form depends on code_fse. Any code not
            ' listed here leaves the label as it is.
            Select Case code_fse
                Case -2
                    lfse.Text = "Feuille de soins Papier"
                    ' A paper sheet with a zero total gets no paid or unpaid suffix.
                    If facfse.ident.mttotal > 0 Then
                        If n_rec > 1 Then
                            lfse.Text = lfse.Text & " payée"
                        Else
                            lfse.Text = lfse.Text & " non payée"
                        End If
                    End If
                Case 0
                    lfse.Text = lfse.Text & " non signée(s)"
                Case 1, 2
                    If reste_pec > 0 Then
                        If reste_pec = 0 Then
                            lfse.Text = lfse.Text & " Tiers Payant Intégral"
                            If n_rec > 1 Then
                                lfse.Text = lfse.Text & " - Recette enregistrée"
                            End If
                        Else
                            ' Paid is decided either directly by the first receipt or by the
                            ' running remainder reaching exactly zero after the whole chain of
                            ' receipts is subtracted.
                            Dim payee As Boolean
                            payee = False
                            If n_rec > 1 Then
                                ' This positions the shared Teltarex.recette table, not the local
                                ' clone, on the consultation's receipt.
                                SelEnrTb(n_rec, Teltarex.recette, IdErreurSelEnrTbMessageEtEnr0, "")
                                Select Case Teltarex.recette.Fields("impaye").Value
                                    Case 0
                                        payee = True
                                    Case Else
                                        ' The amount actually paid is montant minus impaye. With
                                        ' reste_pec 3550, montant 2000 and impaye 1550, reste_pec
                                        ' becomes 3550 - 2000 + 1550 = 3100.
                                        reste_pec = reste_pec - Teltarex.recette.Fields("montant").Value + Teltarex.recette.Fields("impaye").Value
                                        ' Il y a d'autre recette associé
                                        BaseUtil.IndexEnr(impaye, "type_origine-num_origine")
                                        BaseUtil.SeekEnr(impaye, "=", 2S, n_rec, Nothing, Nothing, Nothing)
                                        If Not NoMatch(impaye) Then
                                            ' Follows the chain: each record's receipt is
                                            ' subtracted, then the next record is sought whose
                                            ' origin is that receipt. The walk ends at end of
                                            ' table, no match, or a record whose type_origine is
                                            ' not 2.
                                            While Not impaye.EOF And Not NoMatch(impaye)
                                                ' n_rec takes each visited record's receipt number,
                                                ' so the payer lookup further down uses the last one
                                                ' reached.
                                                n_rec = impaye.Fields("num_recette").Value
                                                If impaye.Fields("type_origine").Value <> 2 Then
                                                    Exit While
                                                End If
                                                If impaye.Fields("num_recette").Value > 1 Then
                                                    BaseUtil.IndexEnr(recette, "num")
                                                    BaseUtil.SeekEnr(recette, "=", impaye.Fields("num_recette").Value, Nothing, Nothing, Nothing, Nothing)
                                                    If Not NoMatch(recette) Then
                                                        reste_pec = reste_pec - recette.Fields("montant").Value + recette.Fields("impaye").Value
                                                    End If
                                                End If
                                                BaseUtil.SeekEnr(impaye, "=", 2S, impaye.Fields("num_recette").Value, Nothing, Nothing, Nothing)
                                            End While
                                            If reste_pec = 0 Then
                                                payee = True
                                            End If
                                        End If
                                        ' The chain walk changed the index and position of the
                                        ' clone, so it is put back on the consultation's unpaid
                                        ' record before its fields are used again.
                                        SelEnrTb(consult.Fields("num_impaye").Value, impaye, IdErreurSelEnrTbEnr0, "")
                                End Select
                            End If
                            If payee Then
                                lfse.Text = lfse.Text & " payée"
                            Else
                                ' reste_pec is in hundredths and divided by 100 for display, so
                                ' 3100 shows as 31.
                                lfse.Text = lfse.Text & " non payée" & "   (Reste à payer: " & PrixCadre(reste_pec / 100, Nothing, Nothing, Nothing, Nothing, "") & ")"
                            End If
                        End If
                    End If
                Case 4
                    lfse.Text = lfse.Text & " en attente d'ARL"
                Case -1
                    ' Re-selecting the record does not change n_rec, which still holds the receipt
                    ' number read before the Select.
                    SelEnrTb(consult.Fields("num_impaye").Value, impaye, IdErreurSelEnrTbEnr0, "")
                    If n_rec > 1 Then
                        lfse.Text = lfse.Text & " payée"
                    Else
                        lfse.Text = lfse.Text & " non payée"
                    End If
            End Select
            ' The consultation's doctor is named only when that doctor differs from the one
            ' currently in use.
            If Medecin.NumMedecin <> consult.Fields("num_medecin").Value Then
                lfse.Text = lfse.Text & " de " & nom_medecin
            End If


            '2013 : Vitale pour Paris - affichage du payeur sur la fenêtre d'information de la facture
            If n_rec > 1 Then
                ' When the receipt's patient differs from the consultation's patient, the payer's
                ' surname and first name are appended.
                OuvertureTableClone(rsrecettepatient, Teltarex.recette)
                If SelEnrTb(n_rec, rsrecettepatient, IdErreurSelEnrTbMessageEtEnr0, "") Then
                    If impaye.Fields("num_patient").Value <> rsrecettepatient.Fields("num_patient").Value Then
                        Dim num_patient As Double
                        num_patient = rsrecettepatient.Fields("num_patient").Value
                        ' The same variable is reopened on the patient table, keyed by the number
                        ' just read from the receipt.
                        OuvertureTableClone(rsrecettepatient, Teltarex.tbPatient)
                        If SelEnrTb(num_patient, rsrecettepatient, IdErreurSelEnrTbMessageEtEnr0, "") Then
                            lfse.Text = lfse.Text & " ( payée par " + rsrecettepatient.Fields("nom").Value + " " + rsrecettepatient.Fields("prenom").Value + " )"
                        End If
                    End If
                End If
                'fin 2013
            End If
            '5.0
            If flg_debug Then
                ' In debug mode the raw FSE mode value is put in front of the label.
                lfse.Text = getModeFseEnCours() & " " & lfse.Text
            End If

        Catch ex As Exception
            ' Errors are only logged and not thrown again, so the label keeps whatever text was
            ' built before the failure. Finally still closes every clone that was opened.
            AjouteJournal(ex.Message & vbNewLine & ex.StackTrace, True)
        Finally
            If rsrecettepatient IsNot Nothing Then rsrecettepatient.Close()
            rsrecettepatient = Nothing
            If impaye IsNot Nothing Then impaye.Close()
            impaye = Nothing
            If recette IsNot Nothing Then recette.Close()
            recette = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' _v_6 copies the text colour of _v_3 in every case. Its text is computed from _v_4 and _v_3
    ''' only when _v_3 and _v_4 share a fore colour, and is blanked otherwise.
    ''' </summary>
    Private Sub MajImc()
        If _v_3.ForeColor = _v_4.ForeColor Then '5.32 04/11/2022 Pb sur forcolor(transparent) (retour wh : "#00FFFF" ou "0") pose pb sur comparatif
            _v_6.Text = CalculImc(_v_4.Text, _v_3.Text)
        Else
            _v_6.Text = ""
        End If
        _v_6.ForeColor = _v_3.ForeColor
    End Sub

    Private Sub b_code_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles b_code.Enter '20041021
        ' Entry is refused with a message only when editing the consultation is forbidden and
        ' protection is on; otherwise the code panel scode is sized and shown.
        If interdit_modif_consult() And Protection.value Then
            message_frm(Nothing)
        Else
            ' Sizes are converted to twips for the arithmetic and back to pixels. lcode's height
            ' becomes scode's height minus lcode's top.
            lcode.Height = ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil._PixelsToTwipsY(scode.Height) - ImprimanteUtil._PixelsToTwipsY(lcode.Top))
            scode.Top = ImprimanteUtil._TwipsToPixelsY(9120)
            ' This places scode just under _z_2, replacing the fixed position set on the line
            ' before.
            scode.Top = ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil._PixelsToTwipsY(_z_2.Top) + ImprimanteUtil._PixelsToTwipsY(_z_2.Height))
            scode.Visible = True
            scode.BringToFront()
        End If
        ' Focus goes back to b_code in both branches, so the message path does not leave focus
        ' elsewhere.
        b_code.Focus()
    End Sub

    Private Sub b_code_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles b_code.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Keys keeps its modifier bits in the high word, so dividing by &H10000 gives the old
        ' shift mask: Shift 1, Control 2, Alt 4. For example Ctrl+C, with KeyData &H20043, gives
        ' 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        boite_keydown(KeyCode, Shift, b_code)
    End Sub

    Private Sub b_code_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles b_code.Leave
        ' The panel is only sent behind other controls, not hidden, when the code box loses focus.
        scode.SendToBack()
    End Sub

    Private Sub b_fse_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles b_fse.Click
        Dim s As String
        ' tampon carries values to the FSE form, and FlgEcranFSE stays True only while that form
        ' is open.
        tampon(0) = Not flg_protection
        tampon(1) = False
        tampon(2) = False
        FlgEcranFSE = True
        ' The complementary third-party choice is stored both as an "O"/"N" code and as a Boolean.
        facfse.ident.tpcomp = CStr(IIf(_choix_5.Checked, "O", "N"))
        facfse.ident.tpAmc_b = _choix_5.Checked '2014.4 agilisation CPS
        AffichageFrm(frmfse, Nothing, False)
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Only the first flag set to "O", in the order maternity, accident, work accident,
        ' receives the shared date dateaccmat.
        If facfse.ident.matfse = "O" Then
            preferencesPatient.date_maternite = facfse.ident.dateaccmat
        ElseIf facfse.ident.accfse = "O" Then
            preferencesPatient.date_accident_droit_commun = facfse.ident.dateaccmat
        ElseIf facfse.ident.acctfse = "O" Then
            preferencesPatient.date_accident_travail = facfse.ident.dateaccmat
        End If
        preferencesPatient.nombre_jours_at = facfse.ident.atnbjours
        FlgEcranFSE = False
        SqlInit()
        SqlAjout("ssv", comp_patient(), False)
        ' Saves the ssv value built by comp_patient into patient_data for the current patient
        ' only.
        SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient, 0, False)
        montant.Text = PrixCadre(facfse.ident.mttotal, Nothing, Nothing, facfse.ident.datfse, Nothing, "")
        maj_bouton()
        s = ssvfse.getCodeTiersPayant()

        maj_bouton()
        ' The third-party part of the screen is refreshed again only for an accident sheet, and
        ' the full screen only when protection is on.
        If facfse.ident.accfse = "O" Then
            maj_TP_ecran(Me, False, False)
        End If
        If flg_protection Then
            maj_ecran(False)
        End If

        If ModeCadreRbmt Then '20060604 OnTop CadreRbmt pour recadrage au tour suivant de OnTop TV
            ' In reimbursement-frame mode, leaving is simulated by calling the return button's
            ' handler directly.
            retour_Click(Me.retour, New EventArgs())
        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub b_nomenCCAM_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles b_nomenCCAM.Click
        Dim t As String
        If bpref(iPref_CCAM) Then 'gestion ccam
            t = ""
            ' ControleCaissePS puts any problem message into t; an empty t lets the CCAM picker
            ' open, and otherwise the message is shown.
            ControleCaissePS(t)
            If t = "" Then
                ' The picker starts on the current nomenclature record when CCAM is active and the
                ' form is unprotected, otherwise on the default number.
                If SSccam.Checked And Not flg_protection Then
                    tampon(1) = Nomen.Fields("num").Value
                Else
                    tampon(1) = NumDefNomen(True, "")
                End If
                AffichageFrm(frmNomenCCAM, Nothing, False)
                Me.Refresh()
                ' The combo is reloaded and reselected only when the picker put "ok" in tampon(0).
                ' The number it chose comes back in tampon(1).
                If (Not flg_protection And tampon(0) = "ok") And SSccam.Checked Then
                    InitCNomen(cnomenCCAM, True, True, True)
                    SelItem(Val(tampon(1)), cnomenCCAM, 0)
                    ' bloc_message_TP_AMC is set True around the forced selection change and reset
                    ' to False afterwards.
                    bloc_message_TP_AMC = True
                    cnomenccam_SelectedIndexChanged(cnomenCCAM, New System.EventArgs())
                    bloc_message_TP_AMC = False
                End If
            Else
                MsgBox(t, MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Vous n'avez pas activé la gestion des nomenclatures CCAM !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub b_nomenNGAP_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles b_nomenNGAP.Click
        ' Same exchange as the CCAM button through tampon(1) and tampon(0), but with no preference
        ' or caisse check first.
        If SSngap.Checked And Not flg_protection Then
            tampon(1) = Nomen.Fields("num").Value
        Else
            tampon(1) = NumDefNomen(False, "")
        End If
        AffichageFrm(frmnomenclature, Nothing, False)
        Me.Refresh()
        If (Not flg_protection And tampon(0) = "ok") And SSngap.Checked Then
            InitCNomen(cnomenclature, False, False, False)
            SelItem(Val(tampon(1)), cnomenclature, 0)
            bloc_message_TP_AMC = True
            cnomenclature_SelectedIndexChanged(cnomenclature, New System.EventArgs())
            bloc_message_TP_AMC = False
        End If
    End Sub

    Private Sub bdepasse_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bdepasse.Click
        ' Reruns the selection handler of whichever nomenclature, NGAP or CCAM, is active, so the
        ' current act is processed again.
        If SSngap.Checked Then
            cnomenclature_SelectedIndexChanged(cnomenclature, New System.EventArgs())
        Else
            cnomenccam_SelectedIndexChanged(cnomenCCAM, New System.EventArgs())
        End If
    End Sub

    '05/09/2012
    Private Sub bExecutant_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles bExecutant.Click
        AffichageFrm(frmExecutant, Nothing, False)
        Me.Refresh()
    End Sub


    Private Sub cnom_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cnom.Enter
        ' The glossary is attached to the name box as it gains focus, with the same arguments used
        ' for consult_precedente.
        frmglossaire.GestionGlossaire(cnom, -8, 0, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub cnom_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles cnom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        frmglossaire.GestionGlossaire(cnom, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        ' When KeyCode is 0 after the glossary call, the key is marked handled, so the box does no
        ' default processing of it.
        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If
        commun_cnom_keydown(Me, KeyCode)
    End Sub

    Private Sub cnomenCCAM_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles cnomenCCAM.KeyPress
        ' Every typed character is replaced by Chr(0) and marked handled, so the combo's text
        ' cannot be changed from the keyboard.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cnomenccam_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cnomenCCAM.Leave
    End Sub

    Private Sub cnomenclature_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cnomenclature.TextChanged
        If Not bBloc And Not flg_frm_nomenclature Then
        End If
    End Sub

    Private Sub cnomenccam_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cnomenCCAM.TextChanged
        If Not bBloc Then
        End If
    End Sub

    Private Sub cnomenclature_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles cnomenclature.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cnomenclature_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cnomenclature.Leave
    End Sub

    Private Sub consult_precedente_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles consult_precedente.Enter
        frmglossaire.GestionGlossaire(consult_precedente, -8, 0, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        ' With a positive timer interval the handler returns before the protection message can be
        ' shown.
        If Timer1.Interval > 0 Then 'TIMEOUT NEGATIF on ne déclenche rien
            Exit Sub
        End If
        If Protection.value Then
            message_frm(Nothing)
        End If
    End Sub

    Private Sub consult_precedente_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles consult_precedente.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        frmglossaire.GestionGlossaire(consult_precedente, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub edition_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles edition.Click
        On Error GoTo 0
        AffichageFrm(frmedition, Nothing, False)
    End Sub

    Sub efface_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles efface.Click
        Dim item_num_consult As Integer
        Dim Rang As Short '5.34
        Try
            ' A receipt number above 1 means the consultation is paid; deleting it is refused
            ' until that receipt is removed.
            If impaye.Fields("num_recette").Value > 1 Then 'modif 15/09/2005
                MsgBox("Cette consultation est déja payée" & CrLf & "Vous ne pouvez pas la supprimer avant d'avoir" & CrLf & "supprimé la recette correspondante", MsgBoxStyle.Exclamation, "Teltarex")
            Else
                'modif 01/06/2005 : suppression consult du jour se positionne sur le premier patient de la liste et y reste lorsque aucun patient dispo
                If n_data = num_consult Then '5.34
                    ' The current consultation number is kept so its record can be reselected
                    ' after the scan moves consult.
                    num_consult = consult.Fields("num").Value

                    ' Looks for another consultation in the list dated today, skipping the
                    ' selected one. Exit For leaves Rang on the match.
                    For Rang = 0 To cnom.Items.Count - 1
                        If Rang <> cnom.SelectedIndex Then '20020817
                            item_num_consult = VB6.GetItemData(cnom, Rang)
                            SelEnrTb(item_num_consult, consult, IdErreurSelEnrTbMessageEtEnr0, "")
                            If consult.Fields("date").Value = CDate(sDateJour) Then
                                Exit For
                            End If
                        End If
                    Next
                    SelEnrTb(num_consult, consult, IdErreurSelEnrTbMessageEtEnr0, "")
                    ' If no match is found, the loop ends with Rang equal to the item count, e.g.
                    ' 3 for 3 items, so 3 <= 2 fails and the else branch clears the selection.
                    If Rang <= cnom.Items.Count - 1 Then
                        session = session + 1
                        item_num_consult = VB6.GetItemData(cnom, Rang)
                        num_consult = item_num_consult
                        commun_efface_click(Me)
                        ' n_data is set to -1 before the selection change is fired for the
                        ' consultation that was found.
                        n_data = -1
                        SelItem(item_num_consult, cnom, -1)
                        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
                    Else
                        num_consult = 0
                        commun_efface_click(Me)
                        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
                    End If
                Else
                    'modif 15/03/2007 : affichage du premier patient de la liste si existe, sinon ecran patient sans patient
                    commun_efface_click(Me)
                    cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
                End If
            End If
        Catch ex As Exception '22/10/2009
            ' Any failure during deletion shows only this generic message.
            MsgBox("Supression impossible")
        End Try
    End Sub

#Enable Warning IDE0079 ' Supprimer les suppressions inutiles
#Enable Warning CA1822 ' Marquer les membres comme étant static
End Class
