' Keeps the billing form's controls in step with the shared invoice structure, and writes the
' prior-approval choice back into each service line. maj_bouton_frm drives the refresh. It sets
' the DRE flag, recalculates amounts through basnomen_frm.maj_montants_fse, refills the exemption
' combos through maj_exo_fse and updates the return button through majBoutonRetour, in that order.
' Then it handles approvals, totals, remarks and highlighting of forced values. maj_bouton_frm
' does nothing while enchargement or flg_maj_ecran is True, and maj_exo_fse holds flg_maj_ecran
' True while it edits combos.
Option Compare Text

Partial Friend Class frmfse
    Inherits System.Windows.Forms.Form

    Public WithEvents Prev As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents cexo_tm As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents choix As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents coeff As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents ddate As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents montant As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents montant_amo As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents montant_depassement As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents montant_rmbt_amc As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents montant_rmbt_amo As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents nature As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents taux As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

    '--------------------------------------------------------------------------------------------------
    Public Sub maj_exo_fse(ByRef f As Object, ByRef flg As Boolean)
        Dim i As Short
        Dim rg As Integer
        ' Held True until the loop ends, so any maj_bouton_frm call raised by the combo changes
        ' below exits at once.
        flg_maj_ecran = True
        rg = 0

        For i = 1 To ZenveLio.Interface_entree_librairie.getNbPrestationsLigne(0)
            If ZenveLio.Strfse.facfse.prest(i).prestaCCAM = False Then
                ' A line numbered 0 holds no service, so its combo is disabled, cleared and
                ' greyed.
                If ZenveLio.Strfse.facfse.prest(i).num_prestation = 0 Then
                    f.cexo_tm(rg).Enabled = False
                    f.cexo_tm(rg).selectedindex = -1
                    f.cexo_tm(rg).BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
                Else
                    ' When flg is True, Enabled is left as it was, so a locked form is never
                    ' re-enabled here.
                    If flg = False Then
                        f.cexo_tm(rg).Enabled = True
                    End If
                    ' The numeric value of codjustif is handed to SelItem together with this
                    ' line's combo.
                    SelItem(Val(ZenveLio.Strfse.facfse.prest(i).codjustif), f.cexo_tm(rg), 0)
                    f.cexo_tm(rg).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                End If
                rg = rg + 1
            End If
        Next
        flg_maj_ecran = False

    End Sub

    Sub majBoutonRetour()
        ' Starts enabled and is disabled when a checked nature option has no valid date in the
        ' ddate box of the same index; option 0 counts only when accfse is "O".
        retour.Enabled = True
        If nature(0).Checked And Not IsDate(ddate(0).Text) And ZenveLio.Strfse.facfse.ident.accfse = "O" Then
            retour.Enabled = False
        End If
        If nature(1).Checked And Not IsDate(ddate(1).Text) Then
            retour.Enabled = False
        End If
        If nature(2).Checked Then
            If Not IsDate(ddate(2).Text) Then
                retour.Enabled = False
            End If
        End If
        ' An approval needs a valid date.
        If centente.SelectedIndex > 0 Then
            If Not IsDate(tdate.Text) Then
                retour.Enabled = False
            End If
        End If
    End Sub

    Public Sub maj_bouton_frm()
        Dim verrou As Boolean
        Dim inb As Short
        Dim total As Integer
        ' Skips the refresh while the form loads or while maj_exo_fse is updating combos.
        If enchargement = True Then Exit Sub
        If flg_maj_ecran = True Then Exit Sub
        Dim controleCpsTarifLibere As Boolean = False

        ssv_ecrans.forcerDRE = cbForcerDRE.Checked

        ' And binds tighter than Or, so a checked cbForcerDRE sets avec_DRE on its own, even for
        ' an enriched FSE; otherwise every grouped condition and fseEnrichie = False must hold.
        If ssv_ecrans.forcerDRE = True Or (ZenveLio.Strfse.facfse.ident.tpcomp = "O" And ZenveLio.Strfse.facfse.ident.cc.modegestion = 2 And ZenveLio.Strfse.facfse.ident.tpcoordonne = False And ZenveLio.Strfse.facfse.ident.en_dreSsFse = False And ZenveLio.Strfse.totalcompfac > 0 And ZenveLio.Strfse.facfse.ident.cc.Routage <> "RO") And ZenveLio.ssvfse.fseEnrichie = False Then
            ZenveLio.Strfse.facfse.ident.avec_DRE = True
        Else
            ZenveLio.Strfse.facfse.ident.avec_DRE = False
        End If
        ' The result is passed to maj_montants_fse below.
        If (ZenveLio.Strfse.facfse.ident.tpcomp = "O" Or ssv_ecrans.forcerDRE = True) And ZenveLio.Interface_entree_librairie.getNbPrestationsLigne(0) > 0 And Teleservices.structures_publiques_cartevitale.benec > 0 Then
            controleCpsTarifLibere = True 'Cas des DRE demandé
        End If
        ' Amounts are recalculated before the exemption combos and the return button are refreshed
        ' from the updated structure.
        refreshNumAt()
        basnomen_frm.maj_montants_fse(Me, flg_verrou, controleCpsTarifLibere)
        maj_exo_fse(Me, flg_verrou)
        majBoutonRetour()
        ' With an approval chosen, a line gets the approval and its date only if the CCAM check or
        ' controle_entente_prealable flags it; if no line matched, every line gets them.
        If centente.SelectedIndex > 0 Then
            Dim encours_ep As Boolean = False
            Dim n As Integer
            For n = 1 To ZenveLio.Interface_entree_librairie.getNbPrestationsLigne(0)
                If ZenveLio.Strfse.facfse.prest(n).prestaCCAM Then
                    'La prestation est libérée
                    If ZenveLio.interface_entree_CCAM.CCAM_acteSoumisAEntentePrealable(ZenveLio.Strfse.facfse.ident.datfse, ZenveLio.Strfse.facfse.prest(n).presta_Renamed) Then
                        'demander si le traitement passe par les tarifs est controllé par une entente préalable
                        ZenveLio.Strfse.facfse.prest(n).ep = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemData(centente, centente.SelectedIndex)
                        ZenveLio.Strfse.facfse.prest(n).datep = tdate.Text
                        encours_ep = True
                    End If
                Else
                    If ZenveLio.ssvfse.controle_entente_prealable(ZenveLio.Strfse.facfse.prest(n).presta_Renamed, Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(13), ZenveLio.Strfse.facfse.prest(n).coefficient) Then
                        ZenveLio.Strfse.facfse.prest(n).ep = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemData(centente, centente.SelectedIndex)
                        ZenveLio.Strfse.facfse.prest(n).datep = tdate.Text
                        encours_ep = True
                    End If
                End If
            Next
            If encours_ep = False Then
                For n = 1 To ZenveLio.Interface_entree_librairie.getNbPrestationsLigne(0)
                    ZenveLio.Strfse.facfse.prest(n).ep = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemData(centente, centente.SelectedIndex)
                    ZenveLio.Strfse.facfse.prest(n).datep = tdate.Text
                Next
            End If
        Else
            ' With no approval, every line's approval fields are cleared.
            For i As Integer = 1 To ZenveLio.Interface_entree_librairie.getNbPrestationsLigne(0)
                ZenveLio.Strfse.facfse.prest(i).ep = ""
                ZenveLio.Strfse.facfse.prest(i).datep = ""
            Next
        End If
        'Total frais perso et frais ambulanciers dans Fact
        total = 0
        ' Resets the colour of the row 11 totals before the checks below.
        montant_rmbt_amo(11).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        montant_rmbt_amc(11).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        ' The comparison yields -1 or 0 and CheckState yields 0, 1 or 2, so the product is nonzero
        ' only when the amount is positive and the box is not unchecked. For example, 1500 > 0
        ' gives -1, times Checked (1) gives -1, which counts as True.
        If (Centimes(montant_rmbt_amo(11).Text) > 0) * choix(4).CheckState Then
            total = total + Centimes(montant_rmbt_amo(11).Text)
        End If
        If (Centimes(montant_rmbt_amc(13).Text) > 0) * choix(5).CheckState Then
            total = total + Centimes(montant_rmbt_amc(13).Text)
        End If

        ' Row 12 repeats the totals: amount and AMO columns from row 11, AMC and excess columns
        ' from row 13.
        montant(12).Text = montant(11).Text
        montant_amo(12).Text = montant_amo(11).Text
        montant_rmbt_amo(12).Text = montant_rmbt_amo(11).Text
        montant_rmbt_amc(12).Text = montant_rmbt_amc(13).Text
        montant_depassement(12).Text = montant_depassement(13).Text

        ' The amount to pay is row 11's amount less the AMO and AMC totals added above. For
        ' example, 5000 - 1500 gives 3500, which is passed to PrixCadreDroite.
        a_payer.Text = PrixCadreDroite(Centimes(montant(11).Text) - total, 11, 0, 0, Nothing, Nothing)
        If ssv_ecrans.flgccam = True Then
            remarque.Text = ""
        Else
            remarque.Text = CtrlNomenNGAP(Me, True)
            If remarque.Text <> "" Then
                remarque.Text = "NGAP : " & remarque.Text
            End If
        End If

        ' On an unlocked form, remarks are shown only when the NGAP text or the pricing errors
        ' leave something to show; a locked form always hides them.
        If flg_verrou = False Then
            If remarque.Text <> "" Then
                remarque.Text = remarque.Text & CrLf
            End If
            ' The complementary recalculation runs only when the current card situation has fields
            ' loaded.
            If Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields IsNot Nothing Then
                ZenveLio.Interface_entree_complementaire.recalculerComplementaire(False)
            End If
            ' This result follows the NGAP text and the line break added above, so visibility
            ' depends on both.
            remarque.Text = remarque.Text & ChargerErreursTarification()
            If remarque.Text = "" Then
                remarque.Visible = False
            Else
                remarque.Visible = True
            End If
        Else
            remarque.Visible = False

        End If
        ' Lines with a forced AMC, rate or AMO value get the highlight colour and the others
        ' white. The rate array is checked by index first, because it may hold fewer boxes than
        ' the AMC array.
        For inb = 0 To montant_rmbt_amc.Count() - 1
            If ZenveLio.Strfse.facfse.prest(inb).num_prestation > 0 Then
                If ssv_ecrans.Forcage(inb).force_remboursement_amc <> "" Then
                    montant_rmbt_amc(inb).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF8888)
                Else
                    montant_rmbt_amc(inb).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                End If

                If inb <= taux.Count() - 1 Then
                    If ssv_ecrans.Forcage(inb).force_Taux_rbmt <> "" Then
                        taux(inb).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF8888)
                    Else
                        taux(inb).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    End If
                End If
                If ssv_ecrans.Forcage(inb).force_remboursement_amo <> "" Then
                    montant_rmbt_amo(inb).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF8888)
                Else
                    montant_rmbt_amo(inb).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                    montant_rmbt_amo(inb).ReadOnly = True
                End If

            End If

        Next
        If ssv_ecrans.flgccam = False Then
            If ZenveLio.Strfse.facfse.prest(0).qualifdep.Length > 0 Then
                verrou = False
            Else
                verrou = True
            End If
            Dim rg As Integer = 1
            For inb = 1 To 99
                If ZenveLio.Strfse.facfse.prest(inb).prestaCCAM = False And ZenveLio.Strfse.facfse.prest(inb).num_prestation > 0 Then
                    CQualif(rg).Enabled = verrou
                    rg = rg + 1
                End If
            Next
        End If
        ' Service, amount and coefficient boxes stay read-only here, up to UBound(cprestation) -
        ' 1.
        For inb = 0 To UBound(cprestation) - 1
            cprestation(inb).Enabled = False
            montant(inb).Enabled = False
            coeff(inb).Enabled = False
        Next
        ' bBloc stays True while the prevention checkboxes are set from saisiefse, and is reset
        ' right after.
        bBloc = True
        For inb = 0 To Prev.Count() - 1
            If ZenveLio.Strfse.saisiefse(inb).preventioncommune = True Then
                Prev(inb).CheckState = CheckState.Checked
            Else
                Prev(inb).CheckState = CheckState.Unchecked
            End If
            ' A prevention box is usable only when its service box has text.
            Prev(inb).Enabled = cprestation(inb).Text <> ""
        Next
        bBloc = False
        Ccomplement.Enabled = False
        cidf.Enabled = False

        For inb = 0 To 2
            cidk(inb).Enabled = False
        Next
        ' Printing is possible only while an approval is selected.
        BPrintDEP.Enabled = centente.SelectedIndex > 0

        ' The second day-count field and its label are hidden when nature option 2 is checked.
        tnbjour2.Visible = Not nature(2).Checked
        lab_jour2.Visible = Not nature(2).Checked
    End Sub


End Class
