' Recomputes the enabled, checked, colour and label state of the billing form's controls whenever
' the form needs refreshing. A flag, flg_maj_ecran, keeps the method from running again while it
' is already running. Field checks build up one validity flag that decides, together with the
' avecAdr flag, the flg_cps flag and a value read from bloc1cps, whether fse_iris can be used. The
' AMO and AMC rights checkboxes are recomputed from dates and card data, then mirrored onto a
' second pair of checkboxes. Card data is read from the shared structures_publiques_cartevitale
' state.
Option Compare Text
Option Strict Off
Option Explicit On


Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices
Imports ZenveLio
Imports ZenveLio.structures_publiques_fse

Partial Friend Class frmiris
    Inherits System.Windows.Forms.Form

    Public Sub maj_bouton()
        Dim dtAMODatedebut As Date, dtAMODatefin As Date
        Try
            Dim age_ans As String
            Dim bModifie As Boolean, ffin As Boolean
            Dim j As Integer
            Dim idhote As Integer
            Dim mode_fse_en_cours As eMode_fse

            ' Setting Checked or Enabled below can raise control events that may call back into
            ' maj_bouton, and such a call returns at once. The flag must be cleared on every exit,
            ' which is why the Catch also resets it.
            If flg_maj_ecran = True Then Exit Sub
            flg_maj_ecran = True

            ' The key field turns red whenever it differs from the key computed from the number
            ' field.
            If BasCommun.calcul_cle_ss(t_num_ss.Text) = t_num_ss_cle.Text Then
                t_num_ss_cle.ForeColor = ColorTranslator.FromOle(vbBlack)
            Else
                t_num_ss_cle.ForeColor = ColorTranslator.FromOle(vbRed)
            End If

            ' Val returns 0 for non-numeric text, so only a card type that reads exactly as 2
            ' disables the paper option.
            fse_papier.Enabled = Val(BasCommun.Medecin.type_carte) <> 2


            ' bModifie starts true, and any failed check below clears it. No later step sets it
            ' back to true. For example, a 17-character number, or a key that does not match,
            ' blocks sending unless avecAdr is set.
            bModifie = True
            If (Len(t_num_ss.Text) <> 18) Or (Len(t_num_ss_cle.Text) <> 2) Or (t_num_ss_cle.Text <> BasCommun.calcul_cle_ss(t_num_ss.Text)) Then bModifie = False
            If cimmatriculation.SelectedIndex <= 0 Then bModifie = False
            If date_naiss.Text = "" Then bModifie = False
            If t_rang.Text = "" Then bModifie = False
            If cqualite.SelectedIndex <= 0 Then bModifie = False
            If ccaisse.Text = "???" Then bModifie = False
            If ccentre.Text = "" Then bModifie = False
            ' ToOle of red is 255, so a centre field shown in red counts as invalid, whatever its
            ' text.
            If System.Drawing.ColorTranslator.ToOle(ccentre.ForeColor) = 255 Then bModifie = False

            ' This reads the AMO checkbox as it was before the date check below updates it.
            _droits_amc_0.Enabled = (_droits_amo_0.Checked And (ssv_ecrans.mode_fse_patient <> eMode_fse.ACS))


            mode_fse_en_cours = interface_entree_Transmission.getModeFseEnCours()

            ' The AMO box is checked when the AMO end date is today or later. For example, an end
            ' date of yesterday clears it. Text that CDate cannot parse throws, and the Catch
            ' handles it.
            If ((ssv_ecrans.mode_fse_patient <> eMode_fse.ACS) And (Not interface_entree_vitale.est_contrat_CMU_140(ssv_ecrans.parametresComplementaire.typeComplementaire))) Then
                If date_amo.Text <> "" Then
                    If CDate(date_amo.text) < CDate(BasSysteme.sDateJour) Then
                        _droits_amo_0.Checked = False
                    Else
                        _droits_amo_0.Checked = True
                    End If

                End If
                maj_droits_amc(TdatefinAMC.Text)

            End If

            ' A forced flag on the card overrides the AMC state computed above.
            If structures_publiques_cartevitale.cbvforcagecmu Then
                _droits_amc_0.Checked = True
            End If


            _droits_amo_1.Checked = _droits_amo_0.Checked

            'Droits AMO Pst Dmt
            'Recherche des droits AMO
            ffin = True
            ' Rights come from the card periods only for regime code "01" with management code
            ' "70". Any other pair shows the rights as open and checked.
            If (structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_REGIME) = "01") And (structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_GESTION) = "70") Then

                Dim lexisteDatefin As Boolean = False

                ' Not applies only to presencegroupe105. With the card present and that group
                ' missing, the rights stay closed.
                If Not structures_publiques_cartevitale.VITALE.cbenef(structures_publiques_cartevitale.benec).presencegroupe105 And structures_publiques_cartevitale.vitale_presente = True Then
                    ffin = True
                Else

                    If structures_publiques_cartevitale.VITALE.cbenef(structures_publiques_cartevitale.benec).nbperdamo = 0 Then
                        ffin = False
                    Else
                        ' An empty end date opens the rights. A period whose two dates both parse
                        ' opens them when datfse falls inside it. For example, 01/01 to 31/12 with
                        ' datfse 15/06 gives DateDiff to the start ≤ 0 and to the end ≥ 0.
                        ' Unparseable periods change nothing. The dates shown come from the last
                        ' parseable period.
                        For j = 1 To structures_publiques_cartevitale.VITALE.cbenef(structures_publiques_cartevitale.benec).nbperdamo
                            If structures_publiques_cartevitale.VITALE.cbenef(structures_publiques_cartevitale.benec).perdamo(j).Fields(1) <> "" Then
                                If IsDate(Vitale_function.cvdatejjmmaaaa(Trim(structures_publiques_cartevitale.VITALE.cbenef(structures_publiques_cartevitale.benec).perdamo(j).Fields(0)))) And IsDate(Vitale_function.cvdatejjmmaaaa(structures_publiques_cartevitale.VITALE.cbenef(structures_publiques_cartevitale.benec).perdamo(j).Fields(1))) Then
                                    lexisteDatefin = True
                                    dtAMODatedebut = CDate(Vitale_function.cvdatejjmmaaaa(structures_publiques_cartevitale.VITALE.cbenef(structures_publiques_cartevitale.benec).perdamo(j).Fields(0)))
                                    dtAMODatefin = CDate(Vitale_function.cvdatejjmmaaaa(structures_publiques_cartevitale.VITALE.cbenef(structures_publiques_cartevitale.benec).perdamo(j).Fields(1)))
                                    If DateDiff(VB.DateInterval.Day, Strfse.facfse.ident.datfse, dtAMODatedebut) <= 0 Then
                                        If DateDiff(VB.DateInterval.Day, Strfse.facfse.ident.datfse, dtAMODatefin) >= 0 Then ffin = False
                                    End If
                                End If
                            Else
                                ffin = False
                            End If
                        Next
                    End If
                End If

                ' In this branch the label alone shows open or closed, and the checkbox keeps its
                ' earlier value.
                If lexisteDatefin Then
                    _droits_amo_1.Text = "Droits AMO du " & dtAMODatedebut.ToShortDateString() & " au " & dtAMODatefin.ToShortDateString()

                    If ffin Then
                        _droits_amo_1.Text = _droits_amo_1.Text & " " & "(fermés)"
                    Else
                        _droits_amo_1.Text = _droits_amo_1.Text & " " & "(ouverts)"
                    End If
                Else
                    ' Without parseable dates, the label says open even when the rights are
                    ' closed; only the checkbox is cleared.
                    _droits_amo_1.Text = "Droits AMO Ouverts"
                    If ffin Then
                        _droits_amo_1.Checked = Not ffin
                    End If
                End If

            Else
                ffin = False
                _droits_amo_1.Text = "Droits AMO Ouverts"
                _droits_amo_1.Checked = Not ffin
            End If

            ' Copies the AMC state onto the second checkbox only after any forcing above has been
            ' applied.
            _droits_amc_1.Checked = _droits_amc_0.Checked
            _droits_amc_1.Enabled = _droits_amc_0.Enabled

            _BForceCmuMutuelle_0.ForeColor = ColorTranslator.FromOle(vbBlack)
            _BForceCmuMutuelle_1.ForeColor = ColorTranslator.FromOle(vbBlack)
            _BForceCmuMutuelle_2.ForeColor = ColorTranslator.FromOle(vbBlack)

            If Strfse.facfse.ident.mode_desynchro Then bModifie = False

            If cnature.SelectedIndex = -1 Then
                bModifie = False
            Else
                ' Item data 1 requires a document date, and 2 also requires an origin. -1 blocks
                ' sending, while 0, 4 and any other value add no requirement.
                Select Case (VB6.GetItemData(cnature, cnature.SelectedIndex))
                    Case 0, 4
                        'ras
                    Case 1
                        If date_piece.Text = "" Then bModifie = False
                    Case 2
                        If date_piece.Text = "" Or T_origine.Text = "" Then bModifie = False
                    Case -1
                        bModifie = False
                End Select
            End If

            ' A coverage code of exactly five characters can take the place of an exemption label.
            If (cLibExo.Text = "") And t_code_couverture.Text.Length <> 5 Then bModifie = False

            Dim vcle As String = ""

            ' idhote stays 0 when the field is missing or not numeric. Numeric text that
            ' Convert.ToInt32 rejects, such as a decimal, throws into the Catch.
            If Not structures_publiques_cps.bloc1cps.Fields Is Nothing Then
                vcle = structures_publiques_cps.bloc1cps.Fields(0)
            End If

            idhote = 0

            If IsNumeric(vcle) Then
                idhote = Convert.ToInt32(vcle)
            End If

            ' For example, passing every check, or having avecAdr set, still leaves fse_iris
            ' disabled without flg_cps or when idhote is 2.
            fse_iris.Enabled = ((bModifie Or Strfse.facfse.ident.avecAdr) And BasCommun.Medecin.flg_cps And idhote <> 2)


            ' Replacing Nothing with an empty string lets the Length tests below run without a
            ' null reference.
            If ssv_ecrans.parametresComplementaire.parametres.contrat Is Nothing Then ssv_ecrans.parametresComplementaire.parametres.contrat = ""
            If ssv_ecrans.parametresComplementaire.parametres.contrat.Length > 0 Then
                bConv.ForeColor = ColorTranslator.FromOle(vbBlue)
            Else
                bConv.ForeColor = ColorTranslator.FromOle(vbBlack)
            End If

            ' Under Option Compare Text this comparison ignores case, so "ro" also reads as single
            ' management.
            If ssv_ecrans.parametresComplementaire.parametres.routage <> "RO" Then
                LabGestion.Text = "Gestion séparée"
            Else
                LabGestion.Text = "Gestion unique"
            End If

            If ssv_ecrans.parametresComplementaire.parametres.priseEnCharge Then

            Else


            End If


            ' bConv stays usable when either a contract or a mutual identifier is present.
            If ssv_ecrans.parametresComplementaire.parametres.contrat.Length = 0 And t_ident_mutuelle.Text = "" Then
                bConv.Enabled = False
            Else
                bConv.Enabled = True
            End If

            'couleurs de fond

            Dim lcouleur As Integer = 12632256

            ' The default 12632256 is the OLE value of light grey and 16777215 is white. The AMC
            ' fields are white only when a selected document type has item data other than 1.
            If (cpieceAMC.SelectedIndex > -1) Then
                If (VB6.GetItemData(cpieceAMC, cpieceAMC.SelectedIndex)) <> 1 Then
                    lcouleur = 16777215
                End If
            End If
            t_ident_mutuelle.BackColor = ColorTranslator.FromOle(lcouleur)
            cSTS.BackColor = ColorTranslator.FromOle(lcouleur)
            TcompEDI.BackColor = ColorTranslator.FromOle(lcouleur)
            Tnumadherent.BackColor = ColorTranslator.FromOle(lcouleur)
            TIdassure.BackColor = ColorTranslator.FromOle(lcouleur)
            cindic.BackColor = ColorTranslator.FromOle(lcouleur)
            TdatedebutAMC.BackColor = ColorTranslator.FromOle(lcouleur)
            TdatefinAMC.BackColor = ColorTranslator.FromOle(lcouleur)
            tservice.BackColor = ColorTranslator.FromOle(lcouleur)
            Ctypeservice.BackColor = ColorTranslator.FromOle(lcouleur)
            TTypeContrat.BackColor = ColorTranslator.FromOle(lcouleur)
            Tidhote.BackColor = ColorTranslator.FromOle(lcouleur)
            Tdomaine.BackColor = ColorTranslator.FromOle(lcouleur)
            Troutage.BackColor = ColorTranslator.FromOle(lcouleur)

            If cpieceAMC.SelectedIndex = -1 Then
            Else
                ' With item data 1, an empty service field is the one field made white and
                ' editable so it can be filled in.
                If (VB6.GetItemData(cpieceAMC, cpieceAMC.SelectedIndex) = 1) And (tservice.Text = "") Then
                    tservice.BackColor = ColorTranslator.FromOle(vbWhite)
                    tservice.Enabled = True
                End If
            End If

            'Desynchro papier
            fse_desynchro.Enabled = Vitale_declaration.lecteurunquarante And BasCommun.Medecin.flg_cps And structures_publiques_cartevitale.vitale_presente

            ' A forced mutual is signalled by drawing the AMC block button in bold red.
            If Strfse.facfse.ident.mutuelleforcee = True Then
                bblocAMC.ForeColor = ColorTranslator.FromOle(vbRed)
                bblocAMC.Font = VB6.FontChangeBold(bblocAMC.Font, True)
            Else
                bblocAMC.ForeColor = ColorTranslator.FromOle(vbBlack)
                bblocAMC.Font = VB6.FontChangeBold(bblocAMC.Font, False)

            End If

            ' Only the Checked state enables cald_ssv, and Indeterminate leaves it disabled.
            If SSALDPapier.CheckState = System.Windows.Forms.CheckState.Checked Then
                cald_ssv.Enabled = True
            Else
                cald_ssv.Enabled = False
            End If

            'Calcul de l'âge
            age_ans = age_calcul(date_naiss.Text, 1, 1, Nothing)

            'On vire les jours et les mois
            If Len(age_ans) > 4 Then age_ans = Trim(VB.Left(age_ans, Len(age_ans) - 4))

            ' The visit button is shown for the auxiliary version or when simulation is on.
            fse_visite.Visible = FlgVersionAuxiliaire Or FlgSimuTLAPDT

            FrParcours.Visible = FlgVersionPrescripteur
            ' Declaration is possible only while the care-path state equals the new treating
            ' doctor state.
            BtnDeclaration.Enabled = iEtatParcours = iEtatNouveauMedTraitant

            ' The flag is cleared only on the normal exit here. Any exception skips this line and
            ' reaches the reset in the Catch instead.
            flg_maj_ecran = False


        Catch ex As Exception
            ' Any error ends the update quietly. Controls after the failing step keep their
            ' previous state, except that sending is disabled, and the flag is still reset so
            ' later calls run.
            fse_iris.Enabled = False
            flg_maj_ecran = False
        End Try

    End Sub

End Class
