' Fills the invoice screen of the frmfse form from the facfse invoice data and reacts to the
' user's changes to AMC formulas, qualifiers, dates, rates, exemption codes and tabs. maj_ecran
' copies identity fields and prestation rows into the controls while flg_maj_ecran is True, so
' handlers such as CQualif_SelectedIndexChanged and the formula prompt in
' CFormuleAMCActe_SelectedIndexChanged ignore the changes it makes. After most edits the same
' sequence follows: gereTopParcours, then recalculMontantsFse, then maj_bouton_frm. The bBloc flag
' is shared with the formula dialogs so that selection events raised while a dialog is open are
' ignored. Option Compare Text makes every string comparison here case-insensitive, so "o" matches
' "O" and "ik" matches "IK".
Option Compare Text

Imports ApplicationCommon
Imports QRCoder
Imports VB = Microsoft.VisualBasic
Imports Teleservices
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility
Imports Teltarex.BasCommun
Imports ZenveLio

Partial Friend Class frmfse
    Inherits System.Windows.Forms.Form

    Private Sub maj_ecran()

        ' Repaints the form before the long fill. Setting flg_maj_ecran here keeps event handlers
        ' fired by the control updates below from writing back into facfse or opening prompts.
        Me.Update()
        flg_maj_ecran = True

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        ' The first choix option can be clicked only when maj_ald returns a negative value.
        If maj_ald() < 0 Then
            choix(0).Enabled = True
        Else
            choix(0).Enabled = False
        End If
        ' The first two date fields get the raw stored value. Only the third gets a DD/MM/YYYY
        ' form, and only when the value is all digits and longer than 8 characters. If the
        ' conversion throws, the raw text is kept.
        ddate(0).Text = facfse.ident.dateaccmat
        ddate(1).Text = facfse.ident.dateaccmat
        Dim dateaccmatText As String = facfse.ident.dateaccmat
        If dateaccmatText.Length > 8 And IsNumeric(dateaccmatText) Then
            Try
                dateaccmatText = accesAdr.getDateText_DD_MM_YYYY_FromXMLDate(dateaccmatText)
            Catch ex As Exception

            End Try
        End If

        ddate(2).Text = dateaccmatText
        tnbjours.Text = facfse.ident.atnbjours
        tnbjour2.Text = facfse.ident.atnbjours


        nature(ssv_ecrans.getIdNatureAssurance()).Checked = True

        cbForcerDRE.Checked = ssv_ecrans.forcerDRE


        Dim indice_cpre As Short

        Dim iTypeActe As Short
        Dim montant As String
        Dim rembcomp As String
        Dim indice As Short = 0
        Dim i As Short
        Dim typ_acte As String
        Dim typ_pres As String



        ' Looks at all 100 prestation slots and skips CCAM acts and empty slots (num_prestation 0
        ' or less). Non-travel acts fill at most five rows, indices 0 to 4.
        For i = 0 To 99

            If Not facfse.prest(i).prestaCCAM And facfse.prest(i).num_prestation > 0 Then

                typ_pres = ""
                typ_acte = ""
                iTypeActe = TypeActe(i, typ_acte, typ_pres)


                ' A type 1 act is routed by its code: ID goes to cidf, IK to cidk(0), IKM to
                ' cidk(1) and IKS to cidk(2). The exemption combo is cexo_tm(indiceK + 7), so IK
                ' uses cexo_tm(7), IKM cexo_tm(8), and IKS and ID cexo_tm(9). These acts do not
                ' advance indice.
                If iTypeActe = 1 Then
                    ' The paid amount and complementary refund are saved before the combos are
                    ' filled and written back afterwards. Changes made while the controls are
                    ' being set therefore do not remain in facfse.
                    montant = facfse.prest(i).montantpaye
                    rembcomp = facfse.prest(i).rembcomp

                    Dim indiceK As Integer = indice

                    Select Case facfse.prest(i).presta_Renamed

                        Case "ID"
                            indiceK = 2
                            sel_combo(cidf, facfse.prest(i).presta_Renamed)
                            cidf.Text = facfse.prest(i).presta_Renamed
                        Case "IK"
                            indiceK = 0
                            sel_combo(cidk(indiceK), facfse.prest(i).presta_Renamed)
                            cidk(indiceK).Text = facfse.prest(i).presta_Renamed
                            nb_km(indiceK).Text = facfse.prest(i).quantite
                            nb_km(indiceK).Visible = True
                        Case "IKM"
                            indiceK = 1
                            sel_combo(cidk(indiceK), facfse.prest(i).presta_Renamed)
                            cidk(indiceK).Text = facfse.prest(i).presta_Renamed
                            nb_km(indiceK).Text = facfse.prest(i).quantite
                            nb_km(indiceK).Visible = True
                        Case "IKS"
                            indiceK = 2
                            sel_combo(cidk(indiceK), facfse.prest(i).presta_Renamed)
                            cidk(indiceK).Text = facfse.prest(i).presta_Renamed
                            nb_km(indiceK).Text = facfse.prest(i).quantite
                            nb_km(indiceK).Visible = True

                    End Select

                    facfse.prest(i).montantpaye = montant
                    facfse.prest(i).rembcomp = rembcomp
                    SelItem(facfse.prest(i).codjustif, cexo_tm(indiceK + 7), -1)
                Else
                    ' An act with a quantity of N takes N consecutive rows with the same code and
                    ' coefficient. For example, quantity "2" at indice 3 fills rows 3 and 4. A
                    ' third unit would be dropped because of the limit of five rows. A quantity of
                    ' "0" or an empty quantity fills no row.
                    For indice_cpre = 1 To Val(facfse.prest(i).quantite)
                        If indice <= 4 Then
                            montant = facfse.prest(i).montantpaye
                            rembcomp = facfse.prest(i).rembcomp

                            ' si il y a eu erreur :

                            sel_combo(cprestation(indice), facfse.prest(i).presta_Renamed)
                            cprestation(indice).Text = facfse.prest(i).presta_Renamed

                            coeff(indice).Text = facfse.prest(i).coefficient
                            coeff(indice).Visible = True

                            facfse.prest(i).montantpaye = montant
                            facfse.prest(i).rembcomp = rembcomp

                            SelItem(facfse.prest(i).codjustif, cexo_tm(indice), -1)
                            ' Chargement du qualificatif
                            SelItem(getIndexQualificatif(facfse.prest(i).qualifdep), CQualif(indice), 0)
                            indice = indice + 1

                        End If
                    Next
                End If

            End If

        Next

            ' The complement and the general qualifier are taken from prest(1), the first
            ' prestation. Slot 0 is used only for the agreement code and the date below.
            If facfse.prest(1).complementp.Length > 0 Then
                SelItem(facfse.prest(1).complementp, Ccomplement, 0)
            Else
                Ccomplement.SelectedIndex = -1
            End If

            Ccomplement.Text = facfse.prest(1).complementp

            SelItem(getIndexQualificatif(facfse.prest(1).qualifdep), cqualificatif, 0)

            choix(0).Checked = (facfse.ident.aldfse = "O")

            If facfse.ident.avance_de_frais Then
                avance.CheckState = CheckState.Checked
            Else
                avance.CheckState = CheckState.Unchecked
            End If
            premiers_jours.Checked = facfse.ident.actenouveaune

            dreSsFse.Checked = facfse.ident.en_dreSsFse


            accident_droit.Checked = (facfse.ident.accfse = "O")

            ' Raises the click handler directly so that the effects of the accident option are
            ' applied, as if the user had ticked it.
            If accident_droit.Checked Then
                accident_droit_Click(accident_droit, New System.EventArgs())
            End If

            ' The stored value is cast straight to the CheckState enum: 0 unchecked, 1 checked, 2
            ' indeterminate.
            domicile.CheckState = CType(facfse.ident.lieuexecfse, CheckState)

            ' Any value other than "O" or "N" leaves both notebook options as they are.
            Select Case facfse.ident.carnetm
                Case "O"
                    carnet(0).CheckState = CheckState.Checked
                Case "N"
                    carnet(1).CheckState = CheckState.Checked
            End Select

            If facfse.prest(0).ep <> "" Then
                SelItem(Val(facfse.prest(0).ep), centente, -1)
            End If


            If facfse.prest(0).datep <> "" Then
                tdate.Text = facfse.prest(0).datep
            End If

            If nature(2).Checked Then

                flg_maj_ecran = True


                If Len(organismeAT.Text) >= 9 Then

                End If
            End If

            maj_nature()


            force_droits.Checked = possedeForcage("M")


            ' The flag is cleared before the tariff recalculation so that the formula and
            ' qualifier handlers react normally from this point on.
            flg_maj_ecran = False


            ' The AMC refund amount field can be edited only when the complementary settings allow
            ' coverage. Otherwise it is disabled and shown in grey (224,224,224).
            If ssv_ecrans.parametresComplementaire.parametres.priseEnCharge Then
                _montant_rmbt_amc_11.ReadOnly = False
                _montant_rmbt_amc_11.Enabled = True
                _montant_rmbt_amc_11.BackColor = Color.White
            Else
                _montant_rmbt_amc_11.ReadOnly = True
                _montant_rmbt_amc_11.Enabled = False
                _montant_rmbt_amc_11.BackColor = Color.FromArgb(224, 224, 224)
            End If

            ' On an unlocked invoice, the tariffs are recomputed, the missing input structures are
            ' added for the current number of acts plus one, and the formula choices are reloaded
            ' before the formula controls are refreshed. A locked invoice only refreshes the
            ' formula controls, with True passed.
            If Not flg_verrou Then

                recalculerTarificationAuto()
                If Not situcps(situec).Fields Is Nothing Then
                    InsererStructuresManquantesEntree(getNbPrestationsLigne(0) + 1)
                End If
            ChargerChoixFormules()
                maj_formules_fse(Me, False)
            Else
                maj_formules_fse(Me, True)
            End If

            gereTopParcours()
            ' The third argument is True only when the work-accident regime code is "08". The same
            ' expression is used at every call.
            recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")
            maj_bouton_frm()
            Cursor.Current = Cursors.Default

    End Sub
    Private Sub bparamformule_Click(
                                   ByVal eventSender As System.Object,
                                   ByVal eventArgs As System.EventArgs
                                   )

        ' The button index matches the CFormuleAMCActe combo on the same row.
        ' CFormuleAMCActe_SelectedIndexChanged calls this method with that button when a formula
        ' needs parameters.
        Dim Index As Short = bparamformule.GetIndex(eventSender)

        If CFormuleAMCActe(Index).SelectedIndex > -1 Then

            ' The ItemData of the selected item is an index into STS_Resultats_Formules. A value
            ' of 0 or less counts as an invalid formula.
            If Val(CStr(VB6.GetItemData(CFormuleAMCActe(Index), CFormuleAMCActe(Index).SelectedIndex))) > 0 Then

                Dim iTempSTS_NbResultats As Integer
                iTempSTS_NbResultats = VB6.GetItemData(CFormuleAMCActe(Index), CFormuleAMCActe(Index).SelectedIndex)

                ' The definition form opens only when field 4 of the formula is positive;
                ' otherwise the click does nothing. bBloc stays True while the form is shown, so
                ' selection changes made in it do not run the acts handler again.
                If Val(ssv_ecrans.STS_Resultats_Formules(iTempSTS_NbResultats).Fields(4)) > 0 Then
                    frmdefFormule.numFormule = iTempSTS_NbResultats
                    frmdefFormule.Numprestation = Index
                    bBloc = True
                    AffichageFrm(frmdefFormule, Nothing, False)
                    bBloc = False

                End If

            Else

                MsgBox("Veuillez choisir une formule AMC valide !", MsgBoxStyle.Exclamation)
            End If

        Else
            MsgBox("Veuillez choisir une formule AMC !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub desactive_TP()

        ' Greys out the option, unticks it and disables it, so it can be neither shown as selected
        ' nor changed.
        choix(5).ForeColor = ColorTranslator.FromOle(&H808080)
        choix(5).CheckState = System.Windows.Forms.CheckState.Unchecked
        choix(5).Enabled = False
    End Sub
    Private Sub bparamformulefact_Click(
                                       ByVal eventSender As System.Object,
                                       ByVal eventArgs As System.EventArgs
                                       ) Handles bparamformulefact.Click

        'L'attribut des formules se fait au premier actes par défaut
        If CFormuleAMC.SelectedIndex > -1 Then

            ' Uses the invoice-level formula combo. When its ItemData is positive, the definition
            ' form opens with bBloc set and the amounts are recalculated afterwards.
            If Val(CStr(VB6.GetItemData(CFormuleAMC, CFormuleAMC.SelectedIndex))) > 0 Then

                With frmdefFormule
                    bBloc = True
                    AffichageFrm(frmdefFormule, Nothing, False)
                    bBloc = False
                End With
                gereTopParcours()
            recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")
                maj_bouton_frm()

            Else

                MsgBox("Veuillez choisir une formule AMC valide !", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Veuillez choisir une formule AMC !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ' *****************************************************************************************

    Private Sub BPrintDEP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BPrintDEP.Click
        Try
            Dim prtSetting As New PrinterSettings()
            InitImprimante(frmApercuNew.Imprimante, frmApercuNew.Name)

            ' The chosen printer settings are applied only when InitPrinter_new succeeds.
            ' Otherwise the preview uses the settings PrintDocument1 already has. Any exception is
            ' shown to the user, and the buttons are refreshed in every case.
            If InitPrinter_new(prtSetting, frmApercuNew.Imprimante) Then

                Me.PrintDocument1.PrinterSettings = prtSetting

            End If
            Me.PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        maj_bouton_frm()
    End Sub

    Private Sub CFormuleAMC_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CFormuleAMC.SelectedIndexChanged


        ' event gérer sur la facture ; une liste vidée (SelectedIndex -1) n'a pas de formule

        If CFormuleAMC.SelectedIndex > -1 Then maj_formule_facture_actes(True, VB6.GetItemData(CFormuleAMC, CFormuleAMC.SelectedIndex), 0)


    End Sub

    Overloads Public Sub maj_formule_facture_actes(ByRef force_formule As Boolean,
                                                  ByVal numFormule As Integer,
                                                  Optional ByVal numPrestation As Integer = 0)

        ' Stores field 1 of the chosen result as the formula for slot numPrestation, replacing any
        ' formula already there. Slot 0 is the whole invoice, and slot n is the act shown in combo
        ' n - 1. The complementary and FSE amounts are recalculated only when the current
        ' situation has fields, using the invoice's own AMO and AMC third-party-payment flags.
        Dim IndexDansSTSR = ZenveLio.Interface_entree_complementaire.StockerOuRemplacerFormule(numPrestation, ssv_ecrans.STS_Resultats_Formules(numFormule).Fields(1))

        If Not situcps(situec).Fields Is Nothing Then
            ZenveLio.Interface_entree_complementaire.recalculerComplementaire(True)
            ZenveLio.Interface_entree_librairie.recalculMontantsFse(facfse.ident.tpAmo_b, facfse.ident.tpAmc_b, facfse.ident.regime_accident_de_travail = "08")

        End If

        ' The remarks box always ends up showing the current tariff errors, even when no
        ' recalculation was run.
        remarque.Text = ChargerErreursTarification()

    End Sub
    Private Sub CFormuleAMC_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CFormuleAMC.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        ' Backspace clears the invoice-level formula. The cleared selection does not call
        ' maj_formule_facture_actes, but the amounts and buttons are still recalculated.
        If KeyCode = System.Windows.Forms.Keys.Back Then

            CFormuleAMC.SelectedIndex = -1
            If CFormuleAMC.SelectedIndex > -1 Then maj_formule_facture_actes(True, VB6.GetItemData(CFormuleAMC, CFormuleAMC.SelectedIndex), 0)
            gereTopParcours()
            recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")
            maj_bouton_frm()

        End If
    End Sub

    Private Sub CFormuleAMCActe_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CFormuleAMCActe.SelectedIndexChanged
        Dim Index As Short = CFormuleAMCActe.GetIndex(eventSender)
        ' Acts only on a real, non-empty selection and never while bBloc is set by an open formula
        ' dialog.
        If CFormuleAMCActe(Index).SelectedIndex > -1 And CFormuleAMCActe(Index).Text <> "" And CFormuleAMCActe(Index).Items.Count > 0 And Not bBloc Then

            Dim indexGlobal As Integer = VB6.GetItemData(CFormuleAMCActe(Index), CFormuleAMCActe(Index).SelectedIndex)
            ' Asks for parameters only on the first tab and not during maj_ecran, so loading a
            ' saved formula does not open the dialog.
            If Val(ssv_ecrans.STS_Resultats_Formules(indexGlobal).Fields(4)) > 0 And ss_fse.SelectedIndex = 0 And Not flg_maj_ecran Then
                MessageBox.Show("Veuillez renseigner le(s) paramètre(s) de la formule")
                bparamformule_Click(bparamformule(Index), New System.EventArgs())
            End If

            STS_Resultats = ssv_ecrans.STS_Resultats_Formules
            ' STS_NbResultats holds the last valid index, not the count. With 3 results it is 2,
            ' which is what maj_formule_acte compares against 0.
            STS_NbResultats = ssv_ecrans.STS_Resultats_Formules.Length - 1

            ' Combo Index maps to prestation Index + 1 because slot 0 is the invoice-level
            ' formula.
            maj_formule_facture_actes(False, indexGlobal, Index + 1)
        Else
            If Not flg_selitem_click And CFormuleAMCActe(Index).SelectedIndex = -1 And Not bBloc Then

            End If
        End If
    End Sub

    Private Sub CFormuleAMCActe_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CFormuleAMCActe.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        Dim Index As Short = CFormuleAMCActe.GetIndex(eventSender)
        If KeyCode = System.Windows.Forms.Keys.Back Then

            ' Clearing the selection raises SelectedIndexChanged, whose -1 check keeps the formula
            ' from being stored again.
            CFormuleAMCActe(Index).SelectedIndex = -1
        End If
    End Sub

    Private Sub CQualif_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CQualif.SelectedIndexChanged

        Dim Index As Short = CQualif.GetIndex(eventSender)
        If Not flg_maj_ecran Then

            If CQualif(Index).SelectedIndex > -1 Then

                ' Only qualifiers for rows within the act count from nb_presta(1) are saved. They
                ' are written to both the working copy and the prestation at Index + 1.
                If Index <= ssv_ecrans.nb_presta(1) Then

                    facfse.wprest(Index + 1).wqualifdep = CQualif(Index).Text
                        facfse.prest(Index + 1).qualifdep = CQualif(Index).Text


                        ' The qualifier "G" sets the amount paid for that act to zero before the
                        ' recalculation.
                        If facfse.prest(Index + 1).qualifdep = "G" Then
                            facfse.prest(Index + 1).montantpaye = 0
                    End If
                    gereTopParcours()
                    recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")
                End If

            End If

        End If
    End Sub
    Private Sub ddate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ddate.KeyPress
        Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        Dim Index As Short = ddate.GetIndex(eventSender)
        ' date_keypress may change KeyAscii by reference. A result of 0 means the key is rejected,
        ' so the event is marked as handled.
        date_keypress(ddate(Index), KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub ddate_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ddate.KeyUp
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        Dim Index As Short = ddate.GetIndex(eventSender)
        date_keyup(ddate(Index))
    End Sub
    Public Sub frmfse_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        ' Resets the simple NGAP nomenclature flag before the shared deactivation routine runs.
        ssv_ecrans.FlgNomenNGAPSimple = False

        FinFormDeactivate(Me, "")
    End Sub
    Private Sub GridCCAM_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GridCCAM.ClickEvent
    End Sub

    Private Sub GridCCAM_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GridCCAM.DblClick
        ' Double-clicking the CCAM grid does the same as the modify-act button.
        modifie_acte_Click(modifie_acte, New System.EventArgs())
    End Sub

    Private Sub GridFse_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GridFse.DblClick
        Dim num_presta As Short

        With GridFse
            ' Row 0 is the header. Rows are listed in reverse order of prestation: with Rows = 6,
            ' MouseRow 5 gives |5 - 6 + 1| = 0 and MouseRow 1 gives 4.
            If .MouseRow > 0 Then

                num_presta = System.Math.Abs(.MouseRow - .Rows + 1)

                Select Case .MouseCol

                    Case id_col_taux
                        forcage_taux(num_presta, .get_TextMatrix(.MouseRow, id_col_taux))
                    Case id_col_amo
                        forcage_montant_amo(num_presta, .get_TextMatrix(.MouseRow, id_col_amo))
                    Case id_col_AMC
                        forcage_montant_amc(num_presta, .get_TextMatrix(.MouseRow, id_col_AMC))
                    Case id_col_exo
                        forcage_code_exo(num_presta, Val(.get_TextMatrix(.MouseRow, id_col_exo)))
                    Case id_col_prev
                        ' The prevention column works as a toggle. True is passed when the cell
                        ' does not currently show "O".
                        maj_prevention_amo_amc(num_presta, (.get_TextMatrix(.MouseRow, id_col_prev) <> "O"))
                    Case id_col_formule
                        maj_formule_acte(num_presta)

                End Select

                ' The grid is redrawn after any double-click on a data row, even when the column
                ' does not match any case above.
                refresh_grid_fse()

            End If
        End With

    End Sub


    Private Sub maj_formule_acte(ByRef num_presta As Short)

        ' Needs STS_NbResultats above 0, so at least two result entries. The act number is passed
        ' to the dialog through its Tag. The amounts are recalculated whether or not the dialog
        ' was shown.
        If STS_NbResultats > 0 Then
            frmrformule.Tag = num_presta
            frmrformule.ShowDialog()
            frmrformule = Nothing
        Else
            MsgBox("Aucune formule n'a été trouvée !", MsgBoxStyle.Exclamation)
        End If
        gereTopParcours()
        recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")


    End Sub
    Private Sub forcage_code_exo(ByRef num_presta As Short, ByRef CodeExoIn As Short)
        Dim sRepons As String
        ' Suggests the current code as the default answer. The reply is passed to ctrl_exo exactly
        ' as typed, and a cancelled box gives an empty string.
        sRepons = InputBox("Veuillez saisir le nouveau code d'éxonération", "code exo", CodeExoIn)
        ssv_ecrans.ctrl_exo(num_presta, sRepons)
    End Sub

    Private Sub ss_fse_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ss_fse.SelectedIndexChanged
        Static Onglet As Short = ss_fse.SelectedIndex

        ' Tab 4 shows the FSE grid, so it is redrawn each time that tab is opened.
        If ss_fse.SelectedIndex = 4 Then
            refresh_grid_fse()
        End If

        ' Opening tab 3 while the insurance nature is not 2 (work accident) offers to switch to
        ' it. Accepting it resets the nature controls and recalculates before the buttons are
        ' refreshed.
        If ss_fse.SelectedIndex = 3 And Not (ssv_ecrans.getIdNatureAssurance() = 2) Then
            If MessageBox.Show("Souhaitez vous passer en nature d'assurance accident du travail?", "accident du travail", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ssv_ecrans.setNatureAssurance(2)
                maj_nature()
                gereTopParcours()
                recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")
                maj_bouton_frm()
            End If
        End If

        Onglet = ss_fse.SelectedIndex

    End Sub

    Private Sub taux_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles taux.Click
        Dim Index As Short = taux.GetIndex(eventSender)
        ' A rate can be forced only from the first tab and only for non-CCAM acts. The control
        ' index is used directly as the prestation index here.
        If ss_fse.SelectedIndex = 0 And Not facfse.prest(Index).prestaCCAM Then
            forcage_taux(Index, taux(Index).Text)
            maj_bouton_frm()
        End If

    End Sub

    Private Sub forcage_taux(ByRef num_presta As Short,
                             ByRef sTauxInput As String
                            )

        Dim wTaux As String
        Dim nouveau_taux As String

        ' Rows beyond the act count from getNbPrestationsLigne(0) are ignored. wnoprestfac maps
        ' the displayed row to its facfse prestation, and 0 means there is none.
        If num_presta > getNbPrestationsLigne(0) Then
            Exit Sub
        End If
        If facfse.wprest(num_presta).wnoprestfac > 0 Then

            wTaux = CType(facfse.prest(facfse.wprest(num_presta).wnoprestfac).tauxremb, String)

            nouveau_taux = InputBox("Taux de remboursement :" & BasChaine.CrLf & "Pour retrouver la valeur par défaut, vider le champ", "Forçage du taux", wTaux)

            ' The rate is forced only when the answer is numeric and differs from the value shown.
            ' A cancelled or non-numeric answer changes nothing, but the amounts are still
            ' recalculated.
            If IsNumeric(nouveau_taux) Then
                If sTauxInput <> nouveau_taux Then
                    forcageMontantPresta(True, nouveau_taux, CType(1, ZenveLio.structures_publiques_librairie.eTypePresta), facfse.wprest(num_presta).wnoprestfac, 0, -1)
                End If
            End If
            gereTopParcours()
            recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")

        End If

    End Sub

    Private Sub TCodeAT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TCodeAT.Leave
        If C_AT.SelectedIndex > -1 Then
        End If
    End Sub

End Class
