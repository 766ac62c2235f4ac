' Rebuilds the consultation screen for the consultation number held in n_data, reading it from the
' shared consult record set and from the patient, document, drawing, biology, imaging and protocol
' tables. It selects the consult and unpaid records, colours the editing fields, fills the
' document list ledition and the protocol list lmaquette, then chooses and shows the NGAP or CCAM
' nomenclature and the amount. Protection state decides whether stored values are only displayed
' or are also re-selected and recalculated through the FSE helpers. Many steps re-index shared
' record sets before seeking, so each later loop sets its own index again before reading.
Option Compare Text

Imports CTRLTeltarex
Imports DAO
Imports ZenveLio
Imports Teleservices
Imports ZenveLio.interface_entree_Transmission
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Partial Friend Class frmconsult
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' The optional NotEffaceFSE, when True, skips both maj_ecran_fse and the closing
	''' gereTopParcours/recalculMontantsFse pass, so the FSE data already in memory is kept as it
	''' is.
	''' </summary>
	Sub maj_ecran(Optional ByRef NotEffaceFSE As Boolean = False)
		Dim couleur As String
		Dim num_image As Integer, num_acte As Integer
		' VB6 FixedLengthString pads or truncates to 15 characters, so a class name of 5
		' characters becomes 5 characters plus 10 spaces in every label built from classe.Value.
		Dim classe As New VB6.FixedLengthString(15)
		Dim sw_initial As String
		Dim b() As String
		Dim i As Short
		Dim d_item As String
		Dim num_med As DAO.Recordset = Nothing
		Dim tracé As DAO.Recordset = Nothing
        ' flg_maj_ecran stays True for most of the refresh and is switched around the helper calls
        ' near the end, so code that reads it sees a refresh in progress.
        bBloc = False
        flg_maj_ecran = True

        ' The ADR banner is shown only when the FSE identity says ADR is in use; its text is set
        ' below whether or not it is visible.
        UtiliseAdrText.Visible = strFse.facfse.ident.avecAdr

        Dim textAdrAPCV = ""
        ' With APCV active the banner text is prefixed, e.g. "APCV / Le service ADR ... (AMO
        ' uniquement)" when ADR is used without the mutual insurer.
        If strFse.facfse.ident.avecAPCV Then
            textAdrAPCV = "APCV / "
        End If

        If strFse.facfse.ident.avecAdrMutuelle Then
            UtiliseAdrText.Text = textAdrAPCV & "Le service ADR est utilisé pour la réalisation d'une facture (AMO + AMC)"
        Else
            UtiliseAdrText.Text = textAdrAPCV & "Le service ADR est utilisé pour la réalisation d'une facture (AMO uniquement)"
        End If


        ' When n_data is below 1 and the form is visible, the whole refresh body is skipped;
        ' FlgVersionAuxiliaire only chooses between leaving at once and falling through to End
        ' Sub. A hidden form runs the body even with n_data below 1.
        If ((n_data < 1) And (Me.Visible = True)) Then
            If FlgVersionAuxiliaire = False Then Exit Sub
        Else

            ' The consult row must be selected first, because the unpaid lookup that follows reads
            ' its num_impaye field.
            Call IndexEnr(consult, "num")
            Call SelEnrTb(n_data, consult, IdErreurSelEnrTbMessageEtEnr0, "")
            Call CtrlConsultImpaye(n_data, db_pat, db_consult, tbPatient, "")
            Call IndexEnr(impaye, "num")
            Call SelEnrTb(consult.Fields("num_impaye").Value, impaye, IdErreurSelEnrTbMessageEtEnr0, "")
            ' Only the patient's current consultation updates the stored consultation number.
            If n_data = num_consult Then Call MajNumConsult(patient.NumPatient, n_data)
            ' Past consultations, and consultation 1, get a light yellow background (OLE colour
            ' &HC0FFFF is BGR, so red and green full, blue C0); the current one gets white. For
            ' example n_data = 5 with num_consult = 7 gives yellow.
            If (Not (n_data = num_consult) Or (n_data = 1)) Then
                couleur = &HC0FFFF
                observation.BackColor = System.Drawing.ColorTranslator.FromOle(couleur)
                diagnostics.BackColor = System.Drawing.ColorTranslator.FromOle(couleur)
                ledition.BackColor = System.Drawing.ColorTranslator.FromOle(couleur)
            Else
                observation.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                diagnostics.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                ledition.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
            End If

            titre_pense_bete = ""
            If n_data > 1 Then 'pour ne pas prendre la consult initial_dre1
                num_med = Nothing
                ' A doctor clone is opened only for this lookup and closed straight after; both
                ' the memo title and nom_medecin come from the doctor named in the consult's
                ' num_medecin.
                Call OuvertureTableClone(num_med, tbMedecin)
                Call SelEnrTb(consult.Fields("num_medecin").Value, num_med, IdErreurSelEnrTbMessageEtEnr0, "")

                titre_pense_bete = "Le " & CStr(consult.Fields("date").Value) & _
                                    " (Docteur " + num_med.Fields("nom").Value + _
                                    ") : "

                nom_medecin = num_med.Fields("nom").Value + " " + _
                                num_med.Fields("prenom").Value

                num_med.Close()
                num_med = Nothing
            End If

            post_it.Text = Reduc(tbPatient.Fields("post_it").Value, 0)

            Call decomp("texte")
            Call decomp("code_feuille")


            b_code.Text = decomp("code")

            ' Both print checkboxes mirror the stored flags of the selected consultation.
            edition_feuille.Checked = consult.Fields("edition_feuille").Value

            edition_ordonnance.Checked = consult.Fields("edition_ordonnance").Value


            ' The list is rebuilt from empty, and every item's data holds the code from
            ' calcul_num_doc_ext(class, number), which the later loops use to avoid adding a
            ' document twice.
            ledition.Items.Clear()
            Call IndexEnr(docu, "num_consult")
            ' The seek lands on the first document indexed on this consultation; MoveNext then
            ' walks the following rows, and the loop stops at the first row with another
            ' num_consult. Consultation 1 lists nothing because of the n_data < 2 test.
            Call SeekEnr(docu, "=", n_data, Nothing, Nothing, Nothing, Nothing)
            Do Until (docu.EOF Or docu.NoMatch) Or (n_data < 2)
                If docu.Fields("num_consult").Value <> n_data Then Exit Do
                classe.Value = classe_doc(docu.Fields("classe").Value)


                Select Case docu.Fields("classe").Value
                    Case 11, 15
                        ' num_destinataire holds comma-separated recipients; only the first one is
                        ' looked up in repertoire to name the correspondent.
                        sw_initial = docu.Fields("num_destinataire").Value
                        b = sw_initial.Split(","c)
                        Call SelEnrTb(b(0), repertoire, IdErreurSelEnrTbEnr0, "")
                        d_item = classe.Value
                        ' Class 11 labels read "to" the correspondent (" à ") and class 15 "from"
                        ' (" de ").
                        If docu.Fields("classe").Value = 11 Then
                            d_item = d_item & " à "
                        Else
                            d_item = d_item & " de "
                        End If

                        d_item = d_item & Reduc(repertoire.Fields("nom").Value, 0) & " : " & Reduc(docu.Fields("nom").Value, 0)
                        ledition.Items.Add(New VB6.ListBoxItem(d_item, calcul_num_doc_ext(docu.Fields("classe").Value, docu.Fields("num").Value)))

                        'en cas de reponse on la met dans le dossier
                        Call OuvertureTableClone(tracé, docu)

                        Call IndexEnr(tracé, "num_question")
                        Call SeekEnr(tracé, "=", docu.Fields("num").Value, Nothing, Nothing, Nothing, Nothing)
                        ' Only the one reply found by the seek on num_question is shown, indented
                        ' under its letter.
                        If NoMatch(tracé) = False Then
                            sw_initial = tracé.Fields("num_destinataire").Value
                            b = sw_initial.Split(","c)
                            Call SelEnrTb(b(0), repertoire, IdErreurSelEnrTbEnr0, "")
                            ledition.Items.Add(New VB6.ListBoxItem("     Réponse: " & Reduc(tracé.Fields("nom").Value, 0) & " à " & Reduc(repertoire.Fields("nom").Value, 0), calcul_num_doc_ext(tracé.Fields("classe").Value, tracé.Fields("num").Value)))
                        End If


                        tracé.Close()
                        tracé = Nothing

                    Case 13

                        ledition.Items.Add(New VB6.ListBoxItem(classe.Value & ": " & Reduc(docu.Fields("nom").Value, 0), calcul_num_doc_ext(docu.Fields("classe").Value, docu.Fields("num").Value)))

                        ' bio is indexed on num_document here and re-indexed on num_consult in the
                        ' loop further down, so each use sets the index it needs.
                        Call IndexEnr(bio, "num_document")
                        Call SeekEnr(bio, "=", docu.Fields("num").Value, Nothing, Nothing, Nothing, Nothing)
                        If NoMatch(bio) = False Then
                            ' Results are listed only once entered (saisie True), with code 18 so
                            ' the later biology loop recognises them and does not add them again.
                            If bio.Fields("saisie").Value = True Then
                                ledition.Items.Add(New VB6.ListBoxItem("     Résultats: (" & Reduc(bio.Fields("date_preleve").Value, 0) & ") " & Reduc(bio.Fields("nom").Value, 0), calcul_num_doc_ext(18, bio.Fields("num").Value)))
                            End If
                        End If


                    Case 12, 14
                        ledition.Items.Add(New VB6.ListBoxItem(classe.Value & ": " & Reduc(docu.Fields("nom").Value, 0), calcul_num_doc_ext(docu.Fields("classe").Value, docu.Fields("num").Value)))

                    Case 16
                        ledition.Items.Add(New VB6.ListBoxItem(classe.Value & ": " & Reduc(docu.Fields("nom").Value, 0), calcul_num_doc_ext(docu.Fields("classe").Value, docu.Fields("num").Value)))
                        Call IndexEnr(b_image, "num_document")
                        Call SeekEnr(b_image, "=", docu.Fields("num").Value, Nothing, Nothing, Nothing, Nothing)
                        If NoMatch(b_image) = False Then
                            ' Imaging results use code 22, matching the code the imaging loop
                            ' below checks for duplicates.
                            If b_image.Fields("saisie").Value = True Then
                                ledition.Items.Add(New VB6.ListBoxItem("     Résultats: (" & Reduc(b_image.Fields("date_preleve").Value, 0) & ") " + b_image.Fields("nom").Value + " : " + b_image.Fields("conclusion").Value, calcul_num_doc_ext(22, b_image.Fields("num").Value)))
                            End If
                        End If

                    ' Class 23 adds nothing here; drawings are listed by the dessin loop below.
                    Case 23
                    Case Else
                        ' Any other class goes to gestion_arret with the active form name, this
                        ' method's name and the unknown class value.
                        gestion_arret(Form.ActiveForm.Name, "maj_ecran", docu.Fields("classe").Value)
                End Select
                docu.MoveNext()
            Loop


            Call IndexEnr(dessin, "num_consult")
            Call SeekEnr(dessin, "=", n_data, Nothing, Nothing, Nothing, Nothing)
            Do Until (dessin.EOF Or dessin.NoMatch) Or (n_data < 2)
                If dessin.Fields("num_consult").Value <> n_data Then Exit Do
                num_acte = calcul_num_doc_ext(23, dessin.Fields("num").Value)
                ' When no item matches, the For loop ends with i equal to the item count: with 3
                ' items and no match, i becomes 3 and the drawing is added.
                For i = 0 To ledition.Items.Count - 1
                    If VB6.GetItemData(ledition, i) = num_acte Then Exit For
                Next
                If i = ledition.Items.Count Then
                    ledition.Items.Add(New VB6.ListBoxItem("Document: " & Reduc(dessin.Fields("nom").Value, 0), calcul_num_doc_ext(23, dessin.Fields("num").Value)))
                End If

                dessin.MoveNext()
            Loop

            Call IndexEnr(bio, "num_consult")
            Call SeekEnr(bio, "=", n_data, Nothing, Nothing, Nothing, Nothing)
            ' Biology rows already listed under their request document are skipped by the code-18
            ' check; only entered results not yet shown are added.
            Do Until (bio.EOF Or bio.NoMatch) Or (n_data < 2)
                If bio.Fields("num_consult").Value <> n_data Then Exit Do
                num_acte = calcul_num_doc_ext(18, bio.Fields("num").Value)
                If bio.Fields("saisie").Value = True Then
                    For i = 0 To ledition.Items.Count - 1
                        If VB6.GetItemData(ledition, i) = num_acte Then Exit For
                    Next
                    If i = ledition.Items.Count Then
                        ledition.Items.Add(New VB6.ListBoxItem("Résultats bio: (" & Reduc(bio.Fields("date_preleve").Value, 0) & ") " & Reduc(bio.Fields("nom").Value, 0), calcul_num_doc_ext(18, bio.Fields("num").Value)))
                    End If
                End If

                bio.MoveNext()
            Loop


            Call IndexEnr(b_image, "num_consult")
            Call SeekEnr(b_image, "=", n_data, Nothing, Nothing, Nothing, Nothing)
            Do Until (b_image.EOF Or b_image.NoMatch) Or (n_data < 2)
                If b_image.Fields("num_consult").Value <> n_data Then Exit Do
                num_image = calcul_num_doc_ext(22, b_image.Fields("num").Value)
                If b_image.Fields("saisie").Value = True Then
                    For i = 0 To ledition.Items.Count - 1
                        If VB6.GetItemData(ledition, i) = num_image Then Exit For
                    Next
                    If i = ledition.Items.Count Then
                        ' Items.Add returns the new index, which SetItemData then uses to attach
                        ' the code 22 to the entry.
                        i = ledition.Items.Add("Résultats imagerie: (" & Reduc(b_image.Fields("date_preleve").Value, 0) & ") " & Reduc(b_image.Fields("nom").Value, 0) & " : " + b_image.Fields("conclusion").Value)
                        VB6.SetItemData(ledition, i, calcul_num_doc_ext(22, b_image.Fields("num").Value))
                    End If
                End If

                b_image.MoveNext()
            Loop

            ' Protocols (Dossier) are listed for the patient whatever the consultation, but their
            ' sheets (Feuillet) only when the sheet belongs to n_data.
            lmaquette.Items.Clear()
            Call IndexEnr(Feuillet, "num_dossier-num_patient")
            Call IndexEnr(Dossier, "num_patient")
            Call SeekEnr(Dossier, "=", patient.NumPatient, Nothing, Nothing, Nothing, Nothing)

            Do Until (Dossier.EOF Or Dossier.NoMatch) Or (n_data < 2)
                If Dossier.Fields("num_patient").Value <> patient.NumPatient Then Exit Do

                ' Insert at 0 puts each new entry on top, so the list ends in reverse order:
                ' protocol A with sheet f1 shows as "   f1" above "Protocole A", and the last
                ' protocol read is first.
                lmaquette.Items.Insert(0, New VB6.ListBoxItem("Protocole " + Dossier.Fields("nom").Value, calcul_num_doc_ext(19, Dossier.Fields("num").Value)))

                ' The seek uses both keys of the composite index, dossier number then patient
                ' number, and the inner loop stops at the first row where either differs.
                Call SeekEnr(Feuillet, "=", Dossier.Fields("num").Value, patient.NumPatient, Nothing, Nothing, Nothing)
                Do Until (Feuillet.EOF Or Feuillet.NoMatch)
                    If (Feuillet.Fields("num_dossier").Value <> Dossier.Fields("num").Value) Or _
                        (Feuillet.Fields("num_patient").Value <> patient.NumPatient) Then Exit Do

                    If Feuillet.Fields("num_consult").Value = n_data Then
                        lmaquette.Items.Insert(0, New VB6.ListBoxItem("   " + Feuillet.Fields("nom").Value, calcul_num_doc_ext(20, Feuillet.Fields("num").Value)))
                    End If
                    Feuillet.MoveNext()
                Loop

                Dossier.MoveNext()
            Loop


            Call commun_maj_protection(consult, Me)
            'on met a jour les elements de saisie
            If NotEffaceFSE = False And mode_rectifie_dre = False Then
                ' The FSE entry fields are reloaded from the consultation's unpaid record and FSE
                ' number unless the caller asked to keep them or a DRE is being corrected.
                maj_ecran_fse(consult.Fields("num_impaye").Value, consult.Fields("fse").Value)
            End If

            ' With code_fse at -2 the nomenclature name and total paid are taken from the stored
            ' consultation.
            If code_fse = -2 Then
                nom_nomenclature = consult.Fields("nomenclature").Value
                strFse.facfse.ident.montanttotalregle = consult.Fields("montant").Value
            End If
            ' A consultation other than the current one is forced to protected when the running
            ' FSE mode differs from the patient's mode.
            If (getModeFseEnCours <> mode_fse_patient) And (consult.Fields("num").Value <> num_consult) Then
                Protection.value = 1
            End If

            'Protection :0 Pas Protege    1 Protege   2 Protege mais element sont modifiables en fonction de prot_partie
            maj_flg_protection(Protection.value)

            ' Protection is rewritten from flg_protection, so from here it holds only 1 or 0
            ' (False converts to 0); a value of 2 does not survive this line.
            Protection.value = IIf(flg_protection, 1, False)

            'Selection automatique du code tarif sur consultations suivantes
            If (flg_protection = False) And (strFse.facfse.ident.topcmu) And (num_consult = n_data) Then
                If consult.Fields("ccam").Value Then
                    Call sel_combo(cnomenCCAM, nom_nomenclature)
                    SSccam.Checked = True
                    SSngap.Checked = False
                    cnomenccam_SelectedIndexChanged(cnomenCCAM, New System.EventArgs())
                    affiche_combo_nomen(Me, True)
                Else
                    If nom_nomenclature <> "" Then
                        Call sel_combo(cnomenclature, nom_nomenclature)
                        cnomenclature_SelectedIndexChanged(cnomenclature, New System.EventArgs()) 'acces au nomenclature
                    End If
                    SSngap.Checked = True
                    SSccam.Checked = False
                    affiche_combo_nomen(Me, False)
                End If
            Else
                If flg_protection Then
                    If consult.Fields("ccam").Value Then
                        nom_nomenclature = consult.Fields("nomenclature").Value

                        ' For a protected consultation the stored nomenclature is shown: when it
                        ' is in the combo, its item data selects the Nomen row, otherwise only its
                        ' name is typed into the combo text.
                        Call sel_combo(cnomenCCAM, nom_nomenclature)
                        If cnomenCCAM.SelectedIndex > -1 Then
                            Call SelEnrTb(VB6.GetItemData(cnomenCCAM, cnomenCCAM.SelectedIndex), Nomen, IdErreurSelEnrTbMessageEtEnr0, "")
                        Else
                            cnomenCCAM.Text = nom_nomenclature
                        End If
                        cnomenccam_SelectedIndexChanged(cnomenCCAM, New System.EventArgs()) 'acces au nomenclature
                    Else
                        nom_nomenclature = consult.Fields("nomenclature").Value
                        If nom_nomenclature <> "" Then
                            Call sel_combo(cnomenclature, nom_nomenclature)
                        End If

                        If cnomenclature.SelectedIndex > -1 Then
                            Call SelEnrTb(VB6.GetItemData(cnomenclature, cnomenclature.SelectedIndex), Nomen, IdErreurSelEnrTbMessageEtEnr0, "")
                        Else
                            cnomenclature.Text = nom_nomenclature
                        End If
                        cnomenclature_SelectedIndexChanged(cnomenclature, New System.EventArgs()) 'acces au nomenclature
                    End If

                End If
            End If

            ' Consultation 1 shows no nomenclature and no amount.
            If n_data = 1 Then
                cnomenclature.Text = ""
                cnomenCCAM.Text = ""
                montant.Text = ""
            Else

                If TypeOf tampon(0) Is String Then
                    ' The "init" marker in tampon(0) triggers the default nomenclature once and is
                    ' then cleared, even when protection or DRE correction prevents the default
                    ' from being applied.
                    If tampon(0) = "init" Then
                        If Protection.value = 0 And mode_rectifie_dre = False Then
                            flg_maj_ecran = False
                            Call sel_defaut_nomen(Me)
                            flg_maj_ecran = True
                        End If
                        tampon(0) = ""

                    End If
                End If

                ' The stored nomenclature wins over nom_nomenclature: a consult holding "C" shows
                ' "C" even when nom_nomenclature is "V"; nom_nomenclature is used only when the
                ' stored name is empty.
                If consult.Fields("ccam").Value = False Then
                    SSngap.Checked = True
                    SSccam.Checked = False
                    affiche_combo_nomen(Me, False)
                    If consult.Fields("nomenclature").Value <> "" Then
                        cnomenclature.Text = consult.Fields("nomenclature").Value

                    ElseIf nom_nomenclature <> "" Then
                        cnomenclature.Text = nom_nomenclature

                    End If
                    cnomenclature_SelectedIndexChanged(cnomenclature, New System.EventArgs()) 'acces au nomenclature

                Else
                    SSccam.Checked = True
                    SSngap.Checked = False
                    affiche_combo_nomen(Me, True)
                    If consult.Fields("nomenclature").Value <> "" Then
                        cnomenCCAM.Text = consult.Fields("nomenclature").Value
                    ElseIf nom_nomenclature <> "" Then
                        cnomenCCAM.Text = nom_nomenclature
                    End If
                    cnomenccam_SelectedIndexChanged(cnomenCCAM, New System.EventArgs())

                End If

                ' On an unprotected consultation a checked ALD option marks the FSE with aldfse
                ' "O"; this is read before the option is unchecked further down.
                If Protection.value = 0 Then

                    'Prise en charg / Alde
                    If _choix_0.Checked Then
                        strFse.facfse.ident.aldfse = "O"
                    End If
                End If

                ' A stored amount is in cents and divided by 100 (2500 shows as 25); with none,
                ' the FSE total is priced at the FSE date when that is a valid date, otherwise at
                ' the consultation date.
                If Val(consult.Fields("montant").Value) <> 0 Then
                    montant.Text = PrixCadre(consult.Fields("montant").Value / 100, Nothing, Nothing, consult.Fields("date").Value, Nothing, "")
                Else
                    If IsDate(strFse.facfse.ident.datfse) Then
                        montant.Text = PrixCadre(strFse.facfse.ident.mttotal, Nothing, Nothing, strFse.facfse.ident.datfse, Nothing, "")
                    Else
                        montant.Text = PrixCadre(strFse.facfse.ident.mttotal, Nothing, Nothing, consult.Fields("date").Value, Nothing, "")
                    End If
                End If
            End If

            Me.montant.ForeColor = System.Drawing.ColorTranslator.FromOle(0)


            cnomenclature.Enabled = True
            b_nomenNGAP.Enabled = True
            b_nomenCCAM.Enabled = True
            cnomenCCAM.Enabled = True
            FrBascule.Enabled = True

            ' consult is selected again on n_data so the amount test below reads this
            ' consultation's row.
            Call SelEnrTb(n_data, consult, IdErreurSelEnrTbMessageEtEnr0, "")
            ' An empty, unpriced, unprotected consultation whose cnom is on its first entry gets
            ' the first nomenclature of the combo matching the NGAP/CCAM choice.
            If ((cnom.SelectedIndex() = 0) And (consult.Fields("montant").Value = 0)) And Me.cnomenclature.Text = "" _
                And SSngap.Checked = True And (Protection.value = 0) Then

                Me.cnomenclature.SelectedIndex = 0
            End If

            If ((cnom.SelectedIndex() = 0) And (consult.Fields("montant").Value = 0)) And Me.cnomenCCAM.Text = "" _
                And SSccam.Checked = True And (Protection.value = 0) Then

                Me.cnomenCCAM.SelectedIndex = 0
            End If

            ' Only the current consultation highlights and enables the ALD option; older ones show
            ' all six options in black.
            If n_data = num_consult Then
                _choix_0.ForeColor = System.Drawing.ColorTranslator.FromOle(IdCouleurAld)
                _choix_0.Enabled = True
            Else
                _choix_0.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                _choix_1.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                _choix_2.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                _choix_3.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                _choix_4.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
                _choix_5.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
            End If
            ' In FSE mode the FSE total replaces whatever amount was shown above; a stored sheet's
            ' total is its consultation's, in cents.
            If getModeFseEnCours > 0 Then
                If consult.Fields("num_fse").Value > 0 Then
                    montant.Text = PrixCadre(consult.Fields("montant").Value / 100, Nothing, Nothing, consult.Fields("date").Value, Nothing, "")
                Else
                    montant.Text = PrixCadre(strFse.facfse.ident.mttotal, Nothing, Nothing, strFse.facfse.ident.datfse, Nothing, "")
                End If
                edition_feuille.Text = "Duplicata Imprimé"
                imprime.Text = "Duplicata FSE"
                _choix_1.Checked = strFse.facfse.ident.en_CMU
                _choix_1.Visible = False
            Else
                edition_feuille.Text = "Feuille de Soins Imprimée"
                imprime.Text = "Imprim. Feuille"
                _choix_1.Checked = strFse.facfse.ident.en_CMU
                _choix_1.Visible = True
            End If
            ' The ALD option always ends unchecked and the CMU option always ends matching en_CMU,
            ' whichever branch ran above.
            _choix_0.Checked = False
            _choix_1.Checked = strFse.facfse.ident.en_CMU

            ' maj_bouton runs with the flag False and maj_lfse with it True, and it ends False;
            ' swapping these calls changes which state each of them sees.
            flg_maj_ecran = False
            maj_bouton()
            flg_maj_ecran = True
            maj_lfse()
            flg_maj_ecran = False


            ' The care pathway and FSE amounts are recalculated only for an unprotected screen
            ' whose FSE data was not kept; the third argument is True only for the work-accident
            ' regime "08".
            If flg_protection = False And NotEffaceFSE = False Then
                gereTopParcours()
                recalculMontantsFse(True, True, strFse.facfse.ident.regime_accident_de_travail = "08")
            End If
            Bt_DMP.Visible = True
            ' Buttons are refreshed again after the recalculation so they match the final amounts
            ' and protection.
            maj_bouton()
        End If
    End Sub

End Class
