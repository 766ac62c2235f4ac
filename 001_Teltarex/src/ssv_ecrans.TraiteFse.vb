' Turns one stored, unsigned FSE into local records, and puts an allowance chosen in a combo box
' into the FSE being edited. TraiteFSE reads the SESAM-Vitale groups saved under one stock code
' and takes patient, date, prestation and amount fields from them. It then finds the patient and
' creates a consultation, its unpaid entry and its receipt from those values. Both routines work
' through shared module state such as Strfse, fse_prestation, num_consult and the consult and
' impaye recordsets, so each helper they call reads what earlier steps wrote. maj_cidk_click fills
' a prestation slot of Strfse, then recalculates the FSE amounts and refreshes the form.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Teleservices
Imports ZenveLio
Partial Module ssv_ecrans
	
	
    ''' <summary>
    ''' Returns 0 when the consultation chain was created, and -1 when the patient cannot be
    ''' identified or a step inside the Try block throws.
    ''' </summary>
    Public Function TraiteFSE(iNumFSE As Integer, iNumFacturation As Long) As Object
        Dim rst As DAO.Recordset
        Dim tbimp As DAO.Recordset
        Dim strCCAM As Boolean
        Dim num_pat As Long
        Dim critere_patient As String
        Dim cle_patient As String
        Dim date_naissance As String
        Dim code_ass_prot_tiers As String
        Dim date_facturation As String
        Dim num_facturation As String
        Dim code_union As String
        Dim cle_union As String
        Dim dateFSE As String
        Dim duree_transport As String
        Dim montant_comp As String
        Dim montant As String
        Dim montant_total As String
        Dim total_ao As String
        Dim presta_Renamed As String
        Dim nb_prestation_facturee As Short
        Dim topFFM As Boolean
        Dim topFSEFacturable As Boolean
        Dim topALSACE As Boolean
        Dim Tab(0) As Long
        Dim acco_trav As String
        Dim i As Integer
        Dim GroupeSV1 As ZenveLio.GroupeSV
        Dim critere As String

        ' fse_prestation gets 101 slots, indexes 0 to 100, each reset; each 1610 group fills the
        ' next slot, so CompNomenFse later sees the prestations in stored order.
        ReDim fse_prestation(100)
        For i = 0 To 100
            fse_prestation(i).Initialize()
        Next

        'récup des infos
        rst = accesbd32.bdd.OpenRecordset("select * from stockage_FSE where SFSE_CODE_STOCK = " & CStr(iNumFSE) & " and SFSE_SIGNEE = false order by sfse_code", DAO.RecordsetTypeEnum.dbOpenSnapshot)

        rst.MoveFirst()
        GroupeSV1 = New ZenveLio.GroupeSV
        critere_patient = ""
        cle_patient = ""
        date_naissance = ""
        montant_comp = ""
        montant = ""
        total_ao = ""
        montant_total = ""
        dateFSE = ""
        nb_prestation_facturee = 0
        presta_Renamed = ""
        date_facturation = ""
        ' The caller's invoice number is the default; a 1120 group replaces it with fields 12 and
        ' 13 joined.
        num_facturation = CStr(iNumFacturation)
        acco_trav = ""
        topFFM = False
        topFSEFacturable = False
        topALSACE = False
        ' Records arrive in sfse_code order, and a later group of the same type overwrites the
        ' values of an earlier one, except 1610 groups, which accumulate.
        While Not rst.EOF

            ' Each record holds one serialized group; assigning Buffer lets TypeDeGroupe and Champ
            ' read that group's fields by position.
            GroupeSV1.Buffer = rst.Fields("SFSE_SSVBLOC").Value

            Select Case GroupeSV1.TypeDeGroupe

                Case 1110

                    duree_transport = GroupeSV1.Champ(0)
                    dateFSE = GroupeSV1.Champ(2)
                Case 1120
                    ' Date and number are each built by joining two adjacent fields with no
                    ' separator.
                    date_facturation = GroupeSV1.Champ(0) & GroupeSV1.Champ(1)
                    num_facturation = GroupeSV1.Champ(12) & GroupeSV1.Champ(13)
                    acco_trav = GroupeSV1.Champ(5)

                Case 1130
                    critere_patient = GroupeSV1.Champ(1)
                    cle_patient = GroupeSV1.Champ(2)
                    date_naissance = GroupeSV1.Champ(3)
                    code_ass_prot_tiers = GroupeSV1.Champ(4)


                Case 1160
                    code_union = GroupeSV1.Champ(0)
                    cle_union = GroupeSV1.Champ(1)

                Case 1321

                    ' Field 7 equal to "RO" (compared without case, under Option Compare Text)
                    ' sets topFFM; any other value sets topALSACE.
                    If (GroupeSV1.Champ(7) = "RO") Then
                        topFFM = True
                    Else
                        topALSACE = True
                    End If
                Case 1410
                    ' Field 0 goes through CDbl, so a non-numeric value throws here; 3 or 4 sets
                    ' topFFM, and only 1 leaves the FSE non-facturable, which later withholds
                    ' tpAmo_b.
                    If CDbl(GroupeSV1.Champ(0)) = 3 Or CDbl(GroupeSV1.Champ(0)) = 4 Then
                        topFFM = True
                    End If

                    If CDbl(GroupeSV1.Champ(0)) = 1 Then
                        topFSEFacturable = False
                    Else
                        topFSEFacturable = True
                    End If

                Case 1610

                    Dim montant_ss_ap As Double
                    tbimp = Nothing
                    ' The amount in field 5 is parsed with the invariant culture, so a dot decimal
                    ' works whatever the machine locale; when it parses, the first lookup needs
                    ' both name and montant_ss_ap to match.
                    If Double.TryParse(GroupeSV1.Champ(5), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, montant_ss_ap) Then
                        tbimp = SqlSelect(db_com, "ssv_prestation_base",
                                            "where nom = '" & Replace(GroupeSV1.Champ(3), "'", "''") & "' and montant_ss_ap=" & montant_ss_ap.ToString(System.Globalization.CultureInfo.InvariantCulture), "", "", "", "", 0, False)
                        If tbimp.RecordCount = 0 Then
                            tbimp.Close()
                            tbimp = Nothing
                        End If
                    End If
                    ' A failed parse or no exact match falls back to a lookup by name only; quotes
                    ' in the name are doubled for the SQL literal.
                    If tbimp Is Nothing Then


                        tbimp = SqlSelect(db_com, "ssv_prestation_base",
                                            "where nom = '" & Replace(GroupeSV1.Champ(3), "'", "''") & "'", "", "", "", "", 0, False)
                    End If

                    ' With no match at all the slot keeps its initialized num_prestation, but the
                    ' name is still added and the counter still advances.
                    If tbimp.RecordCount > 0 Then
                        fse_prestation(nb_prestation_facturee).num_prestation = tbimp.Fields("num").Value
                    End If
                    tbimp.Close()
                    ' Names are joined with " + ", e.g. groups naming A then B give "A + B", which
                    ' becomes the consultation's nomenclature.
                    If presta_Renamed.Length > 0 Then
                        presta_Renamed = presta_Renamed & " + "
                    End If
                    presta_Renamed = presta_Renamed & GroupeSV1.Champ(3)

                    nb_prestation_facturee = nb_prestation_facturee + 1
                Case 1910

                    montant_total = GroupeSV1.Champ(1)
                    montant_comp = GroupeSV1.Champ(2)
                    montant = GroupeSV1.Champ(4)
                    ' Amounts stay as strings; total_ao is the total minus fields 2 and 4, e.g.
                    ' 5000 - 1500 - 500 gives "3000".
                    total_ao = CStr(CDbl(montant_total) - CDbl(montant_comp) - CDbl(montant))

            End Select


            rst.MoveNext()
        End While
        rst.Close()


        Try


            'Créer les Enr consult

            OuvertureTable(db_consult, consult, "consult_data", 0, False, "")
            OuvertureTable(db_pat, impaye, "impaye_data", 0, False, "")
            OuvertureTable(db_pat, recette, "rec_data", 0, False, "")

            num_pat = 0
            ' The patient is searched only when a 1130 group gave an identifier; otherwise demo
            ' mode looks up the fixed demo patient, and with neither, num_pat stays 0.
            If Not (critere_patient = "") Then
                'Ouverture Base Patient
                If db_pat Is Nothing Then
                    OuvertureBase(db_pat, NomCompletBasePat, False, False, False, "")
                End If


                'Le patient existe peut-être dans la base patient
                critere = "where "

                ' The stored ssv text may delimit identifier and key with either ¤ or
                ' StringUtil.sep0, so both forms are matched, plus num_ss holding identifier and
                ' key joined.
                critere = critere & "( ssv LIKE '*¤" & Replace(critere_patient, "'", "''") & "¤" & Replace(cle_patient, "'", "''") & "¤*'"

                critere = critere & " OR ssv LIKE '*" & StringUtil.sep0 & Replace(critere_patient, "'", "''") & StringUtil.sep0 & Replace(cle_patient, "'", "''") & StringUtil.sep0 & "*'"
                critere = critere & " OR num_ss = '" & Replace(critere_patient, "'", "''") & Replace(cle_patient, "'", "''") & "')"
                ' The birth date arrives as YYYYMMDD and is rewritten to DD/MM/YYYY for date_nais,
                ' e.g. 19750312 becomes 12/03/1975.
                critere = critere & " AND date_nais='" & Replace(Mid(date_naissance, 7, 2), "'", "''") & "/" & Replace(Mid(date_naissance, 5, 2), "'", "''") & "/" & Replace(Mid(date_naissance, 1, 4), "'", "''") & "'"

                tbPatient = SqlSelect(db_pat, "patient_data",
                                           critere, "", "", "", "", 0, False)
                ' Reads the first matching row; with no row, this read raises an error, and the
                ' Catch returns -1.
                num_pat = tbPatient.Fields("num").Value


            ElseIf flg_demo Then

                tbPatient = SqlSelect(db_pat, "patient_data",
                                           "where nom = 'DEMO' and prenom = 'Alain'", "", "", "", "", 0, False)
                If tbPatient.RecordCount > 0 Then
                    num_pat = tbPatient.Fields("num").Value
                Else
                    tbPatient.Close()
                End If
            End If


            ' Patient numbers 0 and 1 both count as not found.
            If num_pat <= 1 Then

                MsgBox("Impossible d'identifier le Patient de la fse " & "n°" & Val(iNumFSE), MsgBoxStyle.Exclamation)

                Return -1

            Else
                ' The patient's ssv data is unpacked into the Vitale structures before the
                ' consultation is built, and the row is flagged a_traiter.
                decomp_patient(tbPatient.Fields("ssv").Value, structures_publiques_cartevitale.VITALE, preferencesPatient)
                AjouteJournal("ajoute patient " & critere_patient, True)
                tbPatient.Edit()
                tbPatient.Fields("a_traiter").Value = True
                tbPatient.Update()


                'Création d'une consultation
                num_consult = 0
                ' num_consult is zeroed first, and the later updates select the consultation
                ' through it; the FSE date is converted from its XML form to DD/MM/YYYY.
                init_consult(Medecin.NumMedecin, CInt(num_pat), accesAdr.getDateText_DD_MM_YYYY_FromXMLDate(dateFSE), "Visite à domicile", True)
                AjouteJournal("ajoute patient XYZ apres init_consult", True)

                ' The same num_id_facture update is repeated after CtrlConsultImpaye, so the row
                ' carries Medecin.NumIdFacture after that call whatever it did.
                SqlInit()
                SqlAjout("num_id_facture", Medecin.NumIdFacture, False)
                SqlUpdate(db_consult, "consult_data", "where num = " & num_consult, 0, False)

                strCCAM = False
                AjouteJournal("ajoute patient XYZ avt CompNomenFse", True)
                ' strCCAM starts False and is stored in the ccam field once this call has run on
                ' the slots filled from the 1610 groups.
                CompNomenFse(fse_prestation, strCCAM, False, "")
                AjouteJournal("ajoute patient XYZ avt CompNomenFse2", True)
                ' The consult recordset is repositioned on the new row before editing, since the
                ' SQL update above went through a separate statement.
                SelEnrTb(num_consult, consult, IdErreurSelEnrTbMessageEtEnr0, "")


                EditEnr(consult)
                consult.Fields("code_consult").Value = CShort(2)  'Télétransmis

                AjouteJournal("ajoute patient XYZ avt maj_enr_fse", True)
                consult.Fields("fse").Value = maj_enr_fse(False)
                AjouteJournal("ajoute patient XYZ apr maj_enr_fse nomNomenclature=" & presta_Renamed, True)
                consult.Fields("ccam").Value = strCCAM
                consult.Fields("fse_signe").Value = ""
                consult.Fields("critere_lot").Value = ""
                consult.Fields("nomenclature").Value = presta_Renamed
                consult.Fields("detail_nomenclature").Value = ""
                consult.Fields("montant").Value = Val(montant_total)
                consult.Fields("num_fse").Value = iNumFSE
                consult.Fields("motif").Value = "¤0¤"

                UpdateEnr(consult, False)

                AjouteJournal("CtrlConsultImpaye", True)
                ' Runs only after the consultation row is saved; the num_impaye field it leaves is
                ' then used to position impaye.
                CtrlConsultImpaye(num_consult, db_pat, db_consult, tbPatient, "")

                SqlInit()
                SqlAjout("num_id_facture", Medecin.NumIdFacture, False)
                SqlUpdate(db_consult, "consult_data", "where num = " & num_consult, 0, False)


                SelEnrTb(consult.Fields("num_impaye").Value, impaye, IdErreurSelEnrTbMessageEtEnr0, "")


                ' Amounts from the 1910 group are in hundredths, e.g. "12345" becomes 123.45;
                ' total and amount due are both set to the full total.
                Strfse.facfse.ident.mttotal = CDbl(montant_total) / 100
                Strfse.facfse.ident.mtdu = CDbl(montant_total) / 100
                Strfse.globtotalao = CDbl(montant_comp) / 100
                Strfse.totalcompfac = CDbl(montant) / 100
                Strfse.facfse.ident.en_accident_de_travail = False
                ' The compulsory-scheme flag needs a positive total and a 1410 group that marked
                ' the FSE facturable; the complementary flag depends only on the complementary
                ' amount.
                If (CDbl(montant_total)) > 0 And topFSEFacturable Then
                    Strfse.facfse.ident.tpAmo_b = True
                End If
                If Strfse.totalcompfac > 0 Then
                    Strfse.facfse.ident.tpAmc_b = True
                End If
                EditEnr(impaye)
                ' maj_enr_montants_fse builds the stored amounts after the Strfse values above
                ' have been set.
                impaye.Fields("montant_fse").Value = maj_enr_montants_fse(True)
                UpdateEnr(impaye, False)

                ' flg_protection is cleared only for the automatic receipt, then set back to its
                ' previous value.
                Dim flg_protection2 As Boolean = flg_protection
                flg_protection = False
                EnrAutomatiqueRecette(num_consult, True)
                flg_protection = flg_protection2

            End If
            Return 0

        Catch ex As Exception
            ' Any exception from the patient step onward ends here with -1 and a message showing
            ' the error text and stack trace.
            TraiteFSE = -1
            MsgBox("Fin traiteFSE" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)

        End Try

    End Function


    ''' <summary>
    ''' f is late-bound under Option Strict Off, so nb_km, Lnb_km, name and maj_bouton_frm are
    ''' resolved on whatever form is passed; an Index below 0 skips the per-row kilometre controls.
    ''' </summary>
    Public Sub maj_cidk_click(ByRef f As Object, ByRef Index As Short, ByRef sender As System.Windows.Forms.ComboBox)

        ' While flg_selitem_click is set, the handler does nothing.
        If flg_selitem_click Then
            Exit Sub
        End If

        Dim retour As Integer

        'vérification saisie nbre KM
        retour = nb_presta(3)
        ' A zero result from nb_presta(3) stops the update before any slot changes.
        If retour = 0 Then
            Exit Sub
        End If

        ' This takes the selected allowance, or the list's first allowance (entry 1) when none is
        ' selected, so that its slot is found and cleared.
        Dim typevis As String = sender.Items(If(sender.SelectedIndex > 0, sender.SelectedIndex, Math.Min(1, sender.Items.Count - 1))).ItemString


        Dim nb_prestation As Integer = Interface_entree_librairie.getNbPrestationsLigne(0)

        Dim idIndem As Short = getIndexIndemnite(typevis)

        ' An allowance with no slot yet takes the next one, e.g. with 3 prestations idIndem
        ' becomes 4, NDecSP1 becomes 3 and DecSP1 is resized to upper bound 3, keeping its
        ' entries.
        If (idIndem < 0) Then

            idIndem = nb_prestation + 1
            structures_publiques_librairie.NDecSP1 = nb_prestation
            ReDim Preserve structures_publiques_librairie.DecSP1(nb_prestation)

        End If


        If sender.SelectedIndex >= 0 Then
            ' An ItemData above 0 is the prestation number of the chosen allowance; 0 or no
            ' selection clears the slot's number, name and complementary refund instead.
            If Compatibility.VB6.GetItemData(sender, sender.SelectedIndex) > 0 Then

                If Index >= 0 Then
                    f.nb_km(Index).text = "1"
                End If

                Strfse.facfse.prest(idIndem).num_prestation = Compatibility.VB6.GetItemData(sender, sender.SelectedIndex)
                Strfse.facfse.prest(idIndem).presta_Renamed = typevis
                ' prestfac entry idIndem - 1 points back to prest slot idIndem, then
                ' chargePrestation loads that slot's prestation details.
                Strfse.saisiefse(0).prestfac(idIndem - 1) = idIndem
                chargePrestation(idIndem, idIndem - 1)

                Strfse.facfse.prest(idIndem).rembcomp = 0

                ' The amount paid is copied from the unit price as it stands after
                ' chargePrestation, with no complementary refund.
                Strfse.facfse.prest(idIndem).montantpaye = Strfse.facfse.prest(idIndem).prixunitaire

            Else

                Strfse.facfse.prest(idIndem).num_prestation = 0
                Strfse.facfse.prest(idIndem).presta_Renamed = ""

                Strfse.facfse.prest(idIndem).rembcomp = 0

            End If
        Else

            Strfse.facfse.prest(idIndem).num_prestation = 0
            Strfse.facfse.prest(idIndem).presta_Renamed = ""

            Strfse.facfse.prest(idIndem).rembcomp = 0

        End If


        ' The kilometre box is shown only while the combo shows text.
        If Index >= 0 Then
            If sender.Text.Length > 0 Then
                f.nb_km(Index).Visible = True

            Else
                f.nb_km(Index).Visible = False

            End If
        End If

        gereTopParcours()
        ' Amounts are recalculated after the slot change; the third argument is True only for
        ' regime code "08".
        Interface_entree_librairie.recalculMontantsFse(True, True, Strfse.facfse.ident.regime_accident_de_travail = "08")

        f.maj_bouton_frm()


        ' The label beside the kilometre box follows the box's visibility, except on forms named
        ' frmnomenclature or frmfse (compared without case).
        If f.name <> "frmnomenclature" And f.name <> "frmfse" And Index >= 0 Then
            f.Lnb_km(Index).Visible = f.nb_km(Index).Visible
        End If


    End Sub

End Module
