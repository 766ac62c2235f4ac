' Saves what was typed on the consultation screen, and in patient-file mode also creates the
' electronic care sheet (FSE), with or without a DRE, or records a paper sheet. maj_enr copies
' form controls into the shared facfse structure. It writes the consultation and patient rows
' through SqlInit, SqlAjout and SqlUpdate. Then, for an unprotected consultation with a coding
' selected, it runs the preparation calls, enregistrement_fse, payment recording and unpaid or
' receipt handling, in that order. It depends on shared state: n_data, flg_protection, enr_fse,
' flgPasFse, mode_fse_patient and the transmission mode held by Interface_entree_Transmission. The
' consult record is reloaded with SelEnrTb before it is read or written.
Option Compare Text

Imports ZenveLio
Imports Teleservices
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cartevitale
Imports Microsoft.Win32
Imports QRCoder
Imports Teleservices.tvitale_libtarif
Imports ZenveLio.Interface_entree_Transmission
Imports ZenveLio.Interface_entree_complementaire
Imports ZenveLio.interface_entree_prestations
Imports ZenveLio.Interface_entree_librairie
Imports DMPLibrary
Imports Teleservices.Tables
Imports Teleservices.structures_publiques_cps
Imports ZenveLio.Interface_entree_cps
Imports ZenveLio.Strfse
Imports ZenveLio.structures_publiques_ordoptl
Imports ZenveLio.structures_publiques_sesitim
Imports ZenveLio.interface_entree_vitale

Partial Friend Class frmconsult
	Inherits System.Windows.Forms.Form
    '----------------------------------------------------------------------------:
	' Fonction de mise à jour des données saisies dans l'écran de consultation.	:
	'															 				:
	'----------------------------------------------------------------------------:
	Function maj_enr(Optional ByRef f As Object = Nothing, Optional ByRef forcepapier As Boolean = False, Optional ByRef NotRefreshEcran As Object = Nothing) As Boolean
		
		' This is the return value: it stays False on the early exits and on the rectification
		' jump to Fin_Maj_Enr, and it becomes True only near the end, when flgPasFse is False.
		Dim Flg_fse_enregistree As Boolean
		Dim i As Short
		Dim chaine As String
		Dim detail_nomenclature As String = ""
		' This one-element array carries the consultation's num_impaye to ctrl_impaye_fse_dre.
		Dim tmumerr(0) As Integer
		Dim Flg_depasse As Boolean
		Dim Flg_refresh_ecran As Boolean
		Dim Flg_fin_fse As Boolean
		Dim majCotation As Boolean
		Dim compSqlDiapASIP As String() = New String(5) {}
		Dim compValDiapASIP As String() = New String(5) {}
        Dim optionsSelectionFse As structures_publiques_fse.optionsSelectionFseStr
        Dim parametresVitale As structures_publiques_cartevitale.parametresVitaleStructure
        Dim FlgVitaleOK As Boolean
        Dim FlgTroisTiers As Boolean
        Dim FlgAccidentAffectionLongueDuree As Boolean


        ' The third-party payment choices are copied both as Booleans and as "O"/"N" codes before
        ' any exit. The DRE decision, the payment parameters and the unpaid handling then all see
        ' the current check boxes.
        facfse.ident.tpAmo_b = _choix_4.Checked
        facfse.ident.tpamo = IIf(facfse.ident.tpAmo_b, "O", "N")


        facfse.ident.tpAmc_b = _choix_5.Checked
        facfse.ident.tpcomp = IIf(facfse.ident.tpAmc_b, "O", "N")

        Dim curActuel As Cursor

        ' The cursor is kept here so that Fin_Maj_Enr can restore it after the wait cursor.
        curActuel = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Flg_fse_enregistree = False

        ' f is used only as a flag. Nothing converts to False, so a call without arguments saves
        ' the consultation with no FSE work at all. A value that CBool turns into True enables
        ' patient-file mode, which later checks can switch off again.
        Dim FlgModeDossierPatient As Boolean = CBool(f)

        ' Si dossier Patient inexistant, sortie de la fonction
        If n_data <= 0 And FlgVersionAuxiliaire = False Then Exit Function

        ' With n_data <= 0 in the auxiliary version, this whole block is skipped, and the function
        ' goes straight to Fin_Maj_Enr and returns False.
        If n_data > 0 Then

            ' NotRefreshEcran is inverted: leaving it out means the screen is refreshed, and
            ' passing True suppresses the final maj_ecran call.
            If IsNothing(NotRefreshEcran) = True Then
                Flg_refresh_ecran = True
            Else
                Flg_refresh_ecran = Not CBool(NotRefreshEcran)
            End If

            ' When the selected coding list (NGAP or CCAM) shows a cancelled or pending
            ' consultation, the mode becomes Indefini and enr_fse becomes 1. The Vitale checks
            ' need a mode other than Indefini and FSE creation needs enr_fse < 1, so both are
            ' skipped. Option Compare Text makes these label tests case-insensitive.
            If (((Me.cnomenclature.Text = "Consultation annulée") _
                          Or (Me.cnomenclature.Text = "Consultation en attente")) And SSngap.Checked = True) _
                          Or (((Me.cnomenCCAM.Text = "Consultation annulée") _
                          Or (Me.cnomenCCAM.Text = "Consultation en attente")) And SSccam.Checked = True) Then

                'new 6.0.036
                'Sauvegarde de la situation
                Interface_entree_Transmission.setModeFseEnCours(structures_publiques_fse.eMode_fse.Indefini)
                code_fse = -3
                enr_fse = 1
            End If

            ' The consultation row is reloaded so that num_fse and num_impaye come from the
            ' database before the replacement decision.
            Call SelEnrTb(n_data, consult, IdErreurSelEnrTbMessageEtEnr0, "")
            'new 6.0.036. idem uscensd 6.0.028
            If FlgModeDossierPatient = True Then
                Dim numer As Integer = CInt(consult.Fields("num_fse").Value)

                ' The replacement prompt appears only for an existing FSE (num_fse > 0) on an
                ' unprotected consultation. Answering No keeps that FSE, and saving carries on.
                If numer > 0 And flg_protection = 0 Then


                    If MsgBox("Attention, une FSE a été créée ! Voulez-vous la remplacer maintenant ?", vbCritical + vbYesNo) = vbYes Then
                        ' The existing sheet is fetched into rsfse before supprimerFSE deletes it.
                        ' Any exception from either call is swallowed, so a failed deletion does
                        ' not stop the save.
                        Try
                            optionsSelectionFse = New structures_publiques_fse.optionsSelectionFseStr
                            optionsSelectionFse.numFse = numer
                            optionsSelectionFse.selectionToutesFse = True
                            rsfse = Interface_entree_cps.getFeuillesDeSoins(optionsSelectionFse)
                            Call Interface_entree_Transmission.supprimerFSE(numer)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If


            ' flgPasFse is cleared here; the FSE condition and the return value both test it
            ' later.
            flgPasFse = False

            'new 6.0.048
            'Si rectification suite à la réception du code closure de LOT
            If CBool(mode_fse_patient) And FlgModeDossierPatient = True And Interface_entree_Transmission.getModeFseEnCours() <> structures_publiques_fse.eMode_fse.Indefini And flg_protection = 0 Then

                ' The Vitale checks need an FSE-capable patient mode and an active transmission
                ' mode. The unpaid row is loaded first, and the transmission mode is reset to the
                ' patient's mode.
                Call SelEnrTb(CInt(consult.Fields("num_impaye").Value), impaye, IdErreurSelEnrTbMessageEtEnr0, "")

                'Sauvegarde de la situation
                Interface_entree_Transmission.setModeFseEnCours(mode_fse_patient)


                'Vitale  
                parametresVitale = charger_parametres_vitale()
                ' For any card type other than CPE, an empty accident indicator defaults to "N".
                If Interface_entree_cps.getTypeCpsActuelle() <> structures_publiques_cps.typeCps.estCPE Then           ' TT 2.0.210.009.09.A 0003677
                    If facfse.ident.accfse = "" Then facfse.ident.accfse = "N"
                End If

                'TT SUSCENSD 2.0.028.03
                FlgAccidentAffectionLongueDuree = False
                ' The ALD and accident states that are pending on the card raise these flags.
                ' After validation, a raised flag whose state is now reported missing switches FSE
                ' mode off.
                If parametresVitale.etat_ald = structures_publiques_cartevitale.etatAld.enAttente Then FlgAccidentAffectionLongueDuree = True

                FlgTroisTiers = False
                If parametresVitale.etat_accident = structures_publiques_cartevitale.etatAccident.enAttente Then FlgTroisTiers = True


                'new 3.25
                FlgVitaleOK = interface_entree_vitale.valider_parametres_obligatoires(structures_publiques_cartevitale.benec, parametresVitale)
                ' If the mandatory Vitale parameters fail validation, patient-file mode is dropped
                ' and the remaining checks are skipped. The consultation is still saved in the
                ' loop below.
                If FlgVitaleOK = False Then
                    FlgModeDossierPatient = False
                    GoTo Fin_Controle_Vitale
                End If


                'TT SUSCENSD 2.0.028.03
                If FlgAccidentAffectionLongueDuree And parametresVitale.etat_ald = structures_publiques_cartevitale.etatAld.manquant Then
                    ' Checking _choix_0 and calling its click handler applies that choice through
                    ' the same code as a user click, before FSE mode is dropped just below.
                    _choix_0.Checked = True
                    Call choix_ClickEvent(_choix_0, New System.EventArgs())
                End If
                'FIN TT 2.0.028.03
                If (FlgTroisTiers And parametresVitale.etat_accident = structures_publiques_cartevitale.etatAccident.manquant) Or (FlgAccidentAffectionLongueDuree And parametresVitale.etat_ald = structures_publiques_cartevitale.etatAld.manquant) Then
                    ' Either missing state turns FSE mode off for this save. The jump also skips
                    ' the accident date check.
                    FlgModeDossierPatient = False
                    GoTo Fin_Controle_Vitale
                End If

                ' An accident ("O" in accfse or acctfse) with no valid accident date opens frmfse
                ' with the three tampon flags set, then shows the main window again. The save
                ' itself goes on.
                If facfse.ident.accfse = "O" Or facfse.ident.acctfse = "O" Then
                    'new 3.41.009
                    If Not IsDate(facfse.ident.dateaccmat) Then

                        tampon(0) = True
                        tampon(1) = True
                        tampon(2) = True

                        AffichageFrm(frmfse, Nothing)

                        Me.Refresh()

                        frmMdi.Show()

                    End If
                End If


            End If
' This point is reached by falling through or by the jumps above, in which case
' FlgModeDossierPatient is already False.
Fin_Controle_Vitale:

            If FlgModeDossierPatient And flg_protection = 0 Then

                'new v4.55.003
                facfse.ident.origine_prescription = casParticuliersFrm.OriginePrescription

                'new 6.1.002.
                'Recherche et contrôle de données variables associées à une prescription.           
                If Interface_entree_librairie.possedeUnActeDeTelemedecine() And CBool(Interface_entree_Transmission.getModeFseEnCours()) Then
                    ' When a telemedicine act is present and a transmission mode is active, the
                    ' prescriber dialog opens modally. If it ends with valid False, FSE mode is
                    ' dropped, but the consultation is still saved.
                    FrmPrescripteur.ShowDialog()
                    If FrmPrescripteur.valid = False Then
                        FlgModeDossierPatient = False
                    End If
                End If
            End If

            ' The loop runs once and ends at Exit Do. Its only use is Continue Do after the
            ' routing warning: that reruns the save with FlgModeDossierPatient False, so both the
            ' FSE branch and the paper branch are skipped on the second pass.
            Do
                Flg_depasse = False

                ' A flgPasFse set by the calls above forces enr_fse to -1 before the save.
                If flgPasFse Then enr_fse = -1

                ' forcepapier switches the patient to paper mode, writes the ssv column of
                ' patient_data and records paper as the transmission mode. As a result, an
                ' unprotected consultation later gets code_consult -1.
                If forcepapier Then

                    mode_fse_patient = structures_publiques_fse.eMode_fse.Papier
                    Call SqlInit()
                    Call SqlAjout("ssv", comp_patient())
                    SqlUpdate(db_pat, "patient_data", "where num = " & tbPatient.Fields("num").Value)
                    'Sauvegarde de la situation 
                    Interface_entree_Transmission.setModeFseEnCours(mode_fse_patient)

                    Flg_depasse = True
                End If


                ' The nomenclature detail is built from facfse.prest only for unprotected
                ' consultations. A protected one leaves it empty, and it is not written.
                If flg_protection = 0 Then
                    If Me.SSngap.Checked = True Then  'new 4.60.003
                        detail_nomenclature = CompNomenFse(facfse.prest, False) 'new 6.0.020

                    Else
                        ' The second argument is True for CCAM coding and False for NGAP coding.
                        detail_nomenclature = CompNomenFse(facfse.prest, True)
                    End If
                End If


                Call AjouteJournal("majenr4 numPatient = " & CStr(patient.NumPatient))

                ' A missing consult recordset ends the function with False, before any database
                ' write.
                If consult Is Nothing Then Exit Function

                ' The journal line tolerates a missing field or an unconvertible value.
                Try
                    Call AjouteJournal("majenr5 numPatient = " & consult.Fields("num_patient").Value)
                Catch ex As Exception
                End Try


                'Lecture de l'enregistrement. : Edition de la colonne 1.
                Call SelEnrTb(n_data, consult, IdErreurSelEnrTbMessageEtEnr0, "")

                ' SqlInit starts a new column list; SqlAjout fills it and SqlUpdate writes it to
                ' consult_data row n_data.
                Call SqlInit()

                Call SqlAjout("num_patient", patient.NumPatient)

                'new 6.0.041
                ' mémorisation du medecin auquel on est désynchro sans le modifier
                If Medecin_desynchro.NumMedDesynchro > 0 And mode_fse_patient = structures_publiques_fse.eMode_fse.Applicative Then
                    ' In applicative mode with a desynchronised doctor, that doctor's number is
                    ' stored on the consultation, and the current doctor is left unchanged.
                    Call SqlAjout("num_medecin", Medecin_desynchro.NumMedDesynchro)
                End If

                ' The name joins each lcode entry with " - " and then appends the diagnosis text.
                ' For example, entries "A" and "B" with diagnosis "D" give "A - B - D"; with no
                ' entries the name is just "D".
                chaine = ""
                For i = 0 To lcode.Items.Count - 1
                    chaine &= Compatibility.VB6.Support.GetItemString(lcode, i) & " - "
                Next i

                If Len(chaine) > 0 Then
                    chaine &= diagnostics.Text
                Else
                    chaine = diagnostics.Text
                End If

                'new 4.57.009
                If Not (FlgVersionAuxiliaire And chaine = "") Then
                    ' In the auxiliary version an empty name is not written, so the stored value
                    ' stays as it was.
                    Call SqlAjout("nom", chaine)
                End If

                Call SqlAjout("texte", comp("texte"))
                Call SqlAjout("code_feuille", comp("code_feuille"))


                ' The nomenclature text and the ccam flag follow the NGAP/CCAM choice. When SSngap
                ' is checked, cnomenclature and False are stored; otherwise cnomenCCAM and True.
                If flg_protection = 0 Then
                    If Me.SSngap.Checked = True Then
                        Call SqlAjout("nomenclature", Me.cnomenclature.Text)
                        Call SqlAjout("ccam", False)
                    Else
                        Call SqlAjout("nomenclature", Me.cnomenCCAM.Text)
                        Call SqlAjout("ccam", True)
                    End If
                    Call SqlAjout("detail_nomenclature", detail_nomenclature)
                End If

                Call AjouteJournal("majenr6")

                ' The amount, converted by centimes, is stored only in FSE mode on an unprotected
                ' consultation.
                If FlgModeDossierPatient = True And flg_protection = 0 Then Call SqlAjout("montant", centimes(montant.Text))

                Call SqlAjout("edition_feuille", edition_feuille.Checked)
                Call SqlAjout("edition_ordonnance", edition_ordonnance.Checked)
                Call SqlAjout("motif", comp("code"))

                ' This first write covers the consultation columns for row n_data. A second column
                ' list then carries only the post-it to the patient row.
                Call SqlUpdate(db_consult, "consult_data", "where num = " & n_data)

                Call AjouteJournal("majenr66")
                Call SqlInit()

                ' post_it goes to the patient_data row keyed by patient.NumPatient, not to the
                ' consultation.
                Call SqlAjout("post_it", post_it.Text)
                Call SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient)

                'création des variables externes de consultation saisies en écran.
                For i = 0 To 6
                    ' Each of v(0) to v(6) is saved as an external variable only when its text
                    ' colour is black (OLE value 0) and its text is not empty. Field i maps to
                    ' gen_var record i + 2, and only variables marked suivie are stored, dated
                    ' with the consultation date.
                    If System.Drawing.ColorTranslator.ToOle(v(i).ForeColor) = 0 And v(i).Text <> "" Then
                        Call AjouteJournal("gen_var")
                        Try
                            Call SelEnrTb(i + 2, gen_var, IdErreurSelEnrTbMessageEtEnr0, "")
                            If CBool(gen_var.Fields("suivie").Value) Then
                                Call enr_variable(calcul_num_var_ext(9, i + 2), calcul_num_doc_ext(21, n_data), gen_var.Fields("unique").Value, CDate(consult.Fields("date").Value), v(i).Text)
                            End If
                        Catch excep As Exception
                            ' A failure on one variable is written to the journal, and the loop
                            ' moves on to the next field.
                            Call AjouteJournal("gen_var exception : " & excep.Message)
                        End Try
                    End If


                Next

                Call AjouteJournal("majenr7")

                If flg_protection = 0 Then
                    ' For an unprotected consultation, the unpaid record is checked first. The fse
                    ' column is then written from maj_enr_fse(False), and in paper transmission
                    ' mode code_consult becomes -1 in the same update.
                    Call CtrlConsultImpaye(n_data, db_pat, db_consult, tbPatient)

                    Call SqlInit()

                    Call SqlAjout("fse", maj_enr_fse(False))

                    If Interface_entree_Transmission.getModeFseEnCours() = structures_publiques_fse.eMode_fse.Papier Then
                        Call SqlAjout("code_consult", CShort(-1))
                    End If
                    ' This update is keyed by the reloaded record's num field, not by n_data.
                    SqlUpdate(db_consult, "consult_data", "where num = " & consult.Fields("num").Value)
                End If

                ' FSE creation needs all of these: an unprotected consultation, patient-file mode,
                ' flgPasFse False, enr_fse < 1, a non-zero patient mode and a coding selected in
                ' either list. The cancelled or pending case, with enr_fse 1, fails here, which
                ' leaves only the paper branch below.
                If flg_protection = 0 And FlgModeDossierPatient And Not flgPasFse And structuresGeneralesTeltarexTranscam.enr_fse < 1 And CBool(mode_fse_patient) _
                    And (Me.cnomenclature.SelectedIndex >= 0 Or Me.cnomenCCAM.SelectedIndex >= 0) _
                    Then

                    'Si rectification suite à la réception du code closure de LOT
                    If Interface_entree_Transmission.getModeFseEnCours() <> structures_publiques_fse.eMode_fse.Indefini Then

                        If Not flgPasFse Then
                            Dim chaine1 As String = ""
                            Dim chaine2 As String = ""
                            Dim FrmAppui As Object
                            ' mode_rectifie_dre is read before recording. When it is True, a
                            ' successful recording jumps to Fin_Maj_Enr right after the invoice is
                            ' formatted.
                            majCotation = mode_rectifie_dre
                            ' Messages go to the session form when it is the current child,
                            ' otherwise to this form. FrmAppui is late-bound, so both forms must
                            ' expose TMessage and lmessage. Option Compare Text makes this name
                            ' match ignore case.
                            If bascommun_frm.frm_child_courante.Name = "frmseance" Then
                                FrmAppui = frmSeance
                            Else
                                FrmAppui = Me
                            End If

                            'new 3.41.008
                            Try
                                ' Separate management (modegestion 2) together with horsTP forces
                                ' a DRE. Any exception here leaves forcerDRE as it was.
                                If parametresComplementaire.parametres.horsTP And facfse.ident.cc.modegestion = 2 Then
                                    forcerDRE = True
                                End If

                            Catch ex As Exception

                            End Try

                            ' Without forcing, a DRE is attached only when all of these hold: the
                            ' complementary is paid by third party ("O"), it is managed
                            ' separately, it is not coordinated, the sheet is not already a DRE
                            ' without FSE, the complementary total is positive and the FSE is not
                            ' enriched.
                            If forcerDRE Or _
                                (facfse.ident.tpcomp = "O" _
                                And facfse.ident.cc.modegestion = 2 _
                                And facfse.ident.tpcoordonne = False _
                                And facfse.ident.en_dreSsFse = False _
                                And Strfse.totalcompfac > 0 _
                                And Not ssvfse.fseEnrichie) _
                                    Then

                                ' Routing code "RO" on separate management asks for confirmation.
                                ' Answering No drops FSE mode and restarts the loop, which then
                                ' only saves the consultation again.
                                If facfse.ident.cc.Routage = "RO" Then
                                    If MsgBox("Attention, Le code routage de la Feuille de Soin en gestion séparée correspond normalement à une gestion unique" & vbNewLine & "Continuer quand même ?", vbCritical + vbYesNo + vbQuestion) = vbNo Then
                                        FlgModeDossierPatient = False
                                        Continue Do
                                    End If
                                End If

                                ' avec_DRE is set on both paths, so a value left over from an
                                ' earlier sheet does not carry into this one.
                                facfse.ident.avec_DRE = True
                            Else
                                facfse.ident.avec_DRE = False
                            End If

                            If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.jeSuisMedecinTraitant Then
                                facfse.ident.jeSuisMedecinTraitant = True
                            End If

                            'new 3.26
                            enr_fse = 0

                            ' The label depends on the DRE flags. No DRE gives FSE, a DRE without
                            ' FSE (en_dreSsFse) gives DRE, and any other DRE gives FSE and DRE;
                            ' chaine2 below follows the same mapping.
                            If Not facfse.ident.avec_DRE Then
                                chaine1 = "Teltarex enregistre la Feuille de Soins Electronique"
                            Else
                                If facfse.ident.en_dreSsFse Then
                                    chaine1 = "Teltarex enregistre la Demande de Remboursement Electronique"
                                Else
                                    If facfse.ident.avec_DRE Then
                                        chaine1 = "Teltarex enregistre la Feuille de Soins Electronique et la DRE"
                                    End If
                                End If
                            End If

                            chaine1 = chaine1 & " . . . . ."


                            ' When flg_deactive is set, the message goes to frmvide's TMessage
                            ' rather than to the current form.
                            If flg_deactive Then
                                Call MajTMessage(frmvide.TMessage, chaine1)
                            Else
                                FrmAppui.TMessage.text = chaine1
                                FrmAppui.lmessage.Visible = True
                                FrmAppui.lmessage.Refresh()
                            End If


                            frmMdi.comm.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)

                            If Not facfse.ident.avec_DRE Then
                                chaine2 = "FSE"
                            Else
                                If facfse.ident.en_dreSsFse Then
                                    chaine2 = "DRE"
                                Else
                                    If facfse.ident.avec_DRE Then
                                        chaine2 = "FSE & DRE"
                                    End If
                                End If
                            End If

                            frmMdi.comm.Text = "Enregistrement de la " & chaine2 & " en cours ..."

                            frmMdi.comm.Refresh()

                            ' DoEvents lets the message and the status line paint before the long
                            ' preparation and recording steps.
                            System.Windows.Forms.Application.DoEvents()

                            'new 6.1.003 version propre du patch 24.115.039
                            Call appliquerForcages()

                            'Pour récupérer les organismes complémentaires .
                            Call charge_orgadest(False)

                            'new 6.0.043
                            gereTopParcours()

                            'prise en compte de l'éventuelle modification des dates de prescription
                            appliquerDatesPrestations()

                            'Controle si AME Controle si enseignement de l'ALD
                            rechargeContratComplementaire(facfse.ident.en_AME, facfse.ident.top_m_b, facfse.ident.en_CMU)

                            'Controle si la date du jour est antérieure à la dernière DDS déclarée.  
                            voircompmutuelle140(False, False)

                            ' The sheet date is the date-only sDateJour when encoursagrement is
                            ' non-zero, and Now, with its time, otherwise.
                            If encoursagrement <> 0 Then
                                'Date diagnostique non connue : dans ce cas mettre la date du jour.  
                                facfse.ident.datfse = CDate(sDateJour)
                            Else
                                facfse.ident.datfse = Now
                            End If
                            ' The settled amount starts as the amount due, mtdu. It is later
                            ' compared with mttotal to decide whether a receipt and an unpaid
                            ' follow-up are needed.
                            facfse.ident.montanttotalregle = facfse.ident.mtdu

                            'New 4.59.015
                            If facfse.ident.nbforcageFACAMO > 0 And CBool(Interface_entree_Transmission.getModeFseEnCours() = structures_publiques_fse.eMode_fse.MiseEnInstance) Then
                                ' With forcings on the AMO invoice in MiseEnInstance mode, avecAdr
                                ' is cleared before recording.
                                facfse.ident.avecAdr = False
                            End If

                            ' enregistrement_fse records the sheet with its date and settled
                            ' amount. True leads to payment recording and invoice formatting.
                            ' False flattens the services, sets enr_fse to -1 and cancels the
                            ' screen refresh.
                            If enregistrement_fse(facfse.ident.datfse, 0, facfse.ident.montanttotalregle, Nothing) Then

                                Dim params As New structures_publiques_librairie.parametresSauvegardeReglement
                                params.tpAmo = facfse.ident.tpAmo_b
                                params.tpComp = facfse.ident.tpAmc_b
                                params.reference = ""
                                ' The full name is built from the first Vitale beneficiary as
                                ' patronymic, first name and then the usual name in brackets,
                                ' trimmed. For example, A, B and C give "A B(C)".
                                params.nomCompletPatient = Trim(VITALE.benef(1).Fields(structures_publiques_cartevitale.VITALE_NOM_PATRO) & " " & VITALE.benef(1).Fields(structures_publiques_cartevitale.VITALE_PRENOM)) & "(" & Trim(VITALE.benef(1).Fields(structures_publiques_cartevitale.VITALE_NOM_USUEL)) & ")"
                                params.libelleBanque = ""
                                params.typeReglement = ""
                                params.regime = ""
                                params.caisse = ""
                                params.centre = ""
                                params.dateFeuilleDeSoins = facfse.ident.datfse
                                'new 6.0.048
                                Dim lienavecag As Boolean = False
                                ' A value of 1 for lienag2035 in the general section of tcecini
                                ' links the payment. Any other value, or a missing key (default
                                ' 0), does not.
                                If GetPrivateProfileint("general", "lienag2035", 0, tcecini) = 1 Then    'recherche depuis bascommun
                                    lienavecag = True
                                End If
                                ' The payment module is initialised and its list loaded, in that
                                ' order, before the payment is recorded.
                                Interface_entree_reglement.initialiserReglement()
                                Interface_entree_reglement.chargerListeReglement()
                                Interface_entree_reglement.enregistrerReglement(params, lienavecag, False)

                                'Ouverture et formattage des feuilles de consultation et d'impayé.
                                Call FormaterFacture(consult, impaye)

                                ' In rectification mode the function jumps past the unpaid
                                ' handling, the protection, the end-of-sheet reset and the
                                ' refresh, and it returns False.
                                If majCotation = True Then
                                    'new 6.0.048
                                    'Fin de traitement
                                    GoTo Fin_Maj_Enr
                                End If

                                ' If there is third-party payment, the settled amount is below the
                                ' total and the mode is not Scan, a receipt is recorded and the
                                ' unpaid record is checked. A zero total only checks the unpaid
                                ' record. Any other case sets code_consult to 1 directly. For
                                ' example, a total of 30 with 10 settled under AMO third party
                                ' gives a receipt plus an unpaid check.
                                If (facfse.ident.tpAmo_b Or facfse.ident.tpAmc_b) And facfse.ident.montanttotalregle < facfse.ident.mttotal And CBool(Interface_entree_Transmission.getModeFseEnCours() <> structures_publiques_fse.eMode_fse.Scan) Then
                                    Call EnrAutomatiqueRecette(num_consult)
                                    tmumerr(0) = consult.Fields("num_impaye").Value
                                    Call ctrl_impaye_fse_dre(tmumerr, Me)
                                Else
                                    If facfse.ident.mttotal = 0 Then
                                        tmumerr(0) = consult.Fields("num_impaye").Value
                                        Call ctrl_impaye_fse_dre(tmumerr, Me)

                                    Else
                                        'new v4.58.012
                                        consult.Edit()
                                        ' rmq éviter BasBase.EditEnr(consult)
                                        ' => peut générer MAJ dans fiche consultation, idem un peu plus bas
                                        consult.Fields("code_consult").Value = 1
                                        consult.Update()
                                    End If
                                End If

                                ' Protection is set to -1 once the sheet is recorded. An empty
                                ' fse_signe becomes a single space, so it no longer compares equal
                                ' to "".
                                Protection.value = -1
                                'new 6.0.036 FSE signée via le convertisseur
                                If consult.Fields("fse_signe").Value = "" Then
                                    consult.Edit()
                                    consult.Fields("fse_signe").Value = " "
                                    consult.Update()

                                End If
                                ' Fin de maj valeureuse 
                                decompTraitantFait = Nothing
                                ' This flag makes fin_enregistrement_fse run after the screen
                                ' refresh.
                                Flg_fin_fse = True

                            Else
                                mettreAPlatPrestations()
                                enr_fse = -1
                                Flg_refresh_ecran = False
                            End If

                            'new 2.0.210.002 TT 2.0.210.012.22.A 0001252 
                            FrmAppui.lmessage.Visible = False
                        Else
                            enr_fse = -1
                            GoTo Fin_Maj_Enr
                        End If

                    End If

                    ' The care-pathway handling and the mutuelle check run again after every pass
                    ' through this branch, whether or not a sheet was recorded.
                    Call gereTopParcours()

                    'Controle si la date du jour est antérieure à la dernière DDS déclarée.  
                    voircompmutuelle140(False, False)
                Else
                    ' This is the paper path in patient-file mode on an unprotected consultation.
                    ' With third-party payment, the unpaid row gets montant_fse and a receipt is
                    ' recorded. Without it, code_consult becomes 1 and an empty fse_signe becomes
                    ' a single space.
                    If mode_fse_patient = structures_publiques_fse.eMode_fse.Papier And FlgModeDossierPatient And flg_protection = 0 Then
                        facfse.ident.datfse = Now
                        facfse.ident.montanttotalregle = facfse.ident.mtdu
                        If facfse.ident.tpAmo_b Or facfse.ident.tpAmc_b Then
                            ' The unpaid row is reloaded by num_impaye before it is edited.
                            Call SelEnrTb(CInt(consult.Fields("num_impaye").Value), impaye, IdErreurSelEnrTbMessageEtEnr0, "")
                            BaseUtil.EditEnr(impaye, Nothing)
                            impaye.Fields("montant_fse").Value = maj_enr_montants_fse(True)
                            BaseUtil.UpdateEnr(impaye, False)
                            Call EnrAutomatiqueRecette(num_consult)
                        Else
                            consult.Edit()
                            consult.Fields("code_consult").Value = 1
                            If consult.Fields("fse_signe").Value = "" Then consult.Fields("fse_signe").Value = " "
                            consult.Update()
                        End If
                        ' Protection is set on the paper path as well as after an electronic
                        ' recording.
                        Protection.value = -1
                    End If
                End If


                ' Exit Do always ends the single pass; only Continue Do above repeats it.
                Exit Do

            Loop

            'Valeur de retour.

            If flgPasFse = False Then Flg_fse_enregistree = True

            ' The refresh runs unless NotRefreshEcran asked otherwise or the recording failed. The
            ' return value set just above is True even when no sheet was created, as long as
            ' flgPasFse is False.
            If Flg_refresh_ecran Then Call maj_ecran(True)
            ' The recorded sheet ends here: the next one starts from a new sheet (its settled
            ' amount among others), the card's complementary contract kept.
            If Flg_fin_fse Then fin_enregistrement_fse(False)

        End If

Fin_Maj_Enr:
        ' Every path that does not exit early reaches this point: the patient's prescription data
        ' and the reminder text are reloaded, and then the cursor is restored.
        Call BBasFrmOrdonnance.InitPatientOrdo(patient.NumPatient, patient)
        My.Forms.frmpensebete.maj_texte_pensebete()

        Cursor.Current = curActuel

        Return Flg_fse_enregistree
    End Function
	
End Class
