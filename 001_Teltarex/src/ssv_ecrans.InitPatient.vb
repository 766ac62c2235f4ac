' Opens a patient's file and prepares the billing and card state around it. InitPatient either
' creates a new file (number 0) or selects a stored one in patient_data, claims it on the doctor's
' medecin_base row, and updates its modification date, doctor and unpaid amount. With a Vitale
' card read, it picks the card's beneficiary and reloads the stored preferences; without one, it
' decodes or builds the stored ssv data. It then resets the third-party flags, loads complementary
' parameters, fixes the current patient structures, checks physiology durations and logs the
' identity access. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports CCAM_Library
Imports ZenveLio
Imports ZenveLio.Strfse
Imports ZenveLio.structures_publiques_fse
Imports System
Imports Teleservices
Imports Teleservices.HtmlUtil
Imports Teleservices.FilesUtil
Imports Teleservices.BaseUtil
Imports Teleservices.FileIniClass
Imports Teleservices.FileUtil
Imports Teleservices.TextUtil
Imports Teleservices.AdoUtil
Imports Teleservices.PaieUtilWeb
Imports Teleservices.PaieUtil
Imports Teleservices.PaieUtilEDI
Imports Teleservices.PaieUtilDADS
Imports Teleservices.RapproUtil
Imports Teleservices.fonctionsCommunes
Imports Teleservices.Declarations
Imports Teleservices.FilterUtil
Imports Teleservices.FileIniCache
Imports Teleservices.RefreshScreenUtil
Imports Teleservices.SVUtil
Imports Teleservices.Compression.SharpZipUtil


Imports Teleservices.Structures_publiques_services
Imports Teleservices.Structures_publiques_vidal
Imports Teleservices.Structures_publiques_recup_retrocession
Imports Teleservices.Structures_publiques_beta

Imports Teleservices.Structures_publiques_dmp
Imports Teleservices.Structures_publiques_cartevitale
Imports Teleservices.Structures_publiques_pharmacie
Imports Teleservices.Structures_publiques_facture_electronique
Imports BasDivers
Imports Teleservices_pharmacie


Partial Module ssv_ecrans
    ''' <summary>
    ''' Number of the last file above 1 opened by InitPatient; when a different file opens, it
    ''' becomes NumPatientPrecedent (0 on the first opening).
    ''' </summary>
    Private co As Integer

    ''' <summary>
    ''' With the Vitale card read, benec becomes the card's beneficiary of file NumPatient: the one
    ''' whose name, first name and birth date find the file (rechercher_patient_vitale, the library's
    ''' look-up of a card's file). It stays as it was when none does.
    ''' </summary>
    Public Sub choisirBeneficiaireDuDossier(ByVal NumPatient As Integer)
        ' Without a card read, benec and tbPatient are left untouched.
        If Not vitale_presente Then Exit Sub
        ' Each pass reads and then closes tbPatient, so the caller's table is kept here and put
        ' back after the loop.
        Dim tbDossier As DAO.Recordset = tbPatient
        ' Card beneficiaries are numbered from 1; if several match the file, benec ends as the
        ' last match.
        For i As Short = 1 To interface_entree_vitale.getListBeneficiairesVitale().Count
            ' AndAlso reads the number only when the look-up found a file.
            If structures_publiques_librairie.interface_librairie.rechercher_patient_vitale(i) AndAlso tbPatient.Fields("num").Value = NumPatient Then benec = i
            tbPatient.Close()
        Next
        tbPatient = tbDossier
    End Sub

    ''' <summary>
    ''' Returns the number of the file actually opened, which can be 1 instead of the one asked for:
    ''' when creation yields 0, when a future birth date is not confirmed, or when another doctor
    ''' holds the file. File 1 is the fallback for every refusal, and later steps run only for
    ''' numbers above 1.
    ''' </summary>
    Public Function InitPatient(ByRef NumPatientAInitialiser As Integer, ByRef NumMedecin As Integer, Optional ByRef bflagTLA As Boolean = False) As Integer
        'NumPatientAInitialiser: numéro du patient à initialiser
        'Si = 0 un nouveau dossier patient est créé
        'Si = 1 dernier patient (=1) toujours présent
        '       C'est le premier patient de dossier_patient
        Const proc As String = "InitPatient"
        Dim RsRecord As DAO.Recordset = Nothing


        Dim Confirme As Boolean
        Dim NumPatient As Integer
        NumPatient = NumPatientAInitialiser
        ' Stays True only on the creation path; a stored file resets it below.
        nouveauPatient = True
        ' La consultation en cours est celle du patient d'avant : le dossier d'un autre patient n'en a pas encore.
        If NumPatient <> patient.NumPatient Then num_consult = 0


        Dim msg As String
        Dim duree As Integer

        'Ouverture de la base courante
        If db_pat Is Nothing Then

            ' The patient database is opened on the first call only; later calls reuse db_pat.
            Call OuvertureBase(db_pat, NomCompletBasePat, False, False, False, "")
        End If


        ' Any prescription in progress belongs to the previous file and is cleared on every
        ' opening.
        OrdonnanceEnCours = RazOrdonnanceEnCours()

        'Ouverture du tableau
        If tbPatient Is Nothing Then
        Else

            ' The reference is dropped so that patient_data is opened afresh just below.
            tbPatient = Nothing


        End If

        Call OuvertureTable(db_pat, tbPatient, "patient_data", 0, False, "")
        decompTraitantFait = False
        If NumPatient = 0 Then
            ' Creation gives the new number; the card's complementary contract for benec is then
            ' read at the bill date.
            NumPatient = creerNouveauPatient(NumMedecin, bflagTLA)
            parametresComplementaireCarte = interface_entree_vitale.getContratComplementaireCarte(facfse.ident.datfse, benec, False, False)
            Call RazNumPatient(NumPatient)
        Else
            nouveauPatient = False
        End If


        ' Creation returned no number: fall back to file 1 and signal it through StopDev.
        If NumPatient = 0 Then
            NumPatient = 1
            Call StopDev("")
        End If

        Call SelEnrTb(NumPatient, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")


        If NumPatient > 1 Then
            ' On verifie que la date de naissance du patient est
            ' inferieure a la date du jour
            ' sinon, on affiche un avertissement
            If IsDate(tbPatient.Fields("date_nais").Value) Then
                ' Days from birth to today; a birth date one day ahead gives -1 and triggers the
                ' warning.
                duree = DateDiff(DateInterval.Day, CDate(tbPatient.Fields("date_nais").Value), CDate(sDateJour))
                If duree < 0 Then
                    msg = "La Date de naissance de " + tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value
                    msg = msg & " est postérieure à la Date du jour" & CrLf
                    msg = msg & "Voulez vous continuer ?"
                    ' Only Yes keeps the file; No, Cancel or closing the box (No is the default)
                    ' fall back to file 1.
                    If MsgBox(msg, vbCritical + vbQuestion + vbYesNoCancel + vbDefaultButton2) <> vbYes Then
                        NumPatient = 1
                    End If
                End If
            End If
        End If
        If NumPatient > 1 Then
            ' Looks for another doctor's uncancelled record that holds this file as its main or
            ' its double patient.
            RsRecord = SqlSelect(db_com, "medecin_base",
                               "num <> " & NumMedecin & " And annule = False " &
                               " And ( num_patient = " & NumPatient &
                               " Or num_patient_double = " & NumPatient & ")", "", "", "", "", 0, False)
            If RsRecord.RecordCount > 0 Then
                MsgBox("Le dossier du Patient " + tbPatient.Fields("nom").Value + " " +
                       tbPatient.Fields("prenom").Value + CrLf +
                       " est utilisé par " + RsRecord.Fields("nom").Value + "  " + RsRecord.Fields("prenom").Value,
                       vbExclamation)
                ' File 1 is selected again so that later reads of tbPatient use its row.
                NumPatient = 1
                Call SelEnrTb(NumPatient, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
            End If
            RsRecord.Close()
            RsRecord = Nothing
        End If

        ' Claims the file for this doctor: in double mode only the double slot is set; otherwise
        ' the double slot is reset to 1 and the main slot takes the file.
        If NumPatient > 1 Then
            Call SqlInit()
            If flg_double Then
                Call SqlAjout("num_patient_double", NumPatient, False)
            Else
                Call SqlAjout("num_patient_double", 1, False)
                Call SqlAjout("num_patient", NumPatient, False)
            End If
            Call SqlUpdate(db_com, "medecin_base", "where num = " & NumMedecin, 0, False)
        End If

        If NumPatient > 1 Then

            Call SelEnrTb(NumPatient, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")


            ' Starts one field list that collects date, doctor and unpaid amount, and, depending
            ' on the branches below, ssv and contexte_tla; the single SqlUpdate on patient_data
            ' writes them all.
            Call SqlInit()
            Call SqlAjout("date_modif", CDate(sDateJourHeure), False)
            Call SqlAjout("n_medecin", Medecin.NumMedecinTitulaire, False)
            Call SqlAjout("impaye", calcul_impaye_perso(NumPatient), False)

            If vitale_presente Then
                choisirBeneficiaireDuDossier(NumPatient)
                ' With the card read, the card itself is the proof of rights (code 4).
                facfse.ident.code_piece_justificative = 4
                Dim Cartvital2 As New cartevitale
                ' The stored ssv is decoded into a scratch card, so VITALE keeps what was read
                ' from the card while the stored preferences are loaded.
                decomp_patient(tbPatient.Fields("ssv").Value, Cartvital2, preferencesPatient)
                ' The date is cleared and then overwritten in the order common accident,
                ' maternity, work accident; the last valid one wins, e.g. valid maternity and work
                ' accident dates leave the work accident date.
                facfse.ident.dateaccmat = ""
                If IsDate(cvdatejjmmaaaa(preferencesPatient.date_accident_droit_commun)) Then
                    facfse.ident.dateaccmat = preferencesPatient.date_accident_droit_commun
                End If
                If IsDate(cvdatejjmmaaaa(preferencesPatient.date_maternite)) Then
                    facfse.ident.dateaccmat = preferencesPatient.date_maternite
                End If
                If IsDate(cvdatejjmmaaaa(preferencesPatient.date_accident_travail)) Then
                    facfse.ident.dateaccmat = preferencesPatient.date_accident_travail
                End If

                ' The stored supplementary data fill the beneficiary only when the card gave none.
                If VITALE.cbenef(benec).donneescomp Is Nothing Then
                    VITALE.cbenef(benec).donneescomp = Cartvital2.cbenef(benec).donneescomp
                End If

                ' Manual proof fields from the stored preferences are reset, since the card was
                ' read.
                preferencesPatient.nature_piece = "-1"
                preferencesPatient.date_validite = ""
                preferencesPatient.origine_piece_justificative = ""
                If interface_entree_vitale.estEnSMG() Then
                    facfse.ident.en_SMG = True
                Else
                    facfse.ident.en_SMG = False
                End If

            Else

                ' Without a card: an empty ssv gets base structures, and their encoding is queued
                ' in the pending update; a filled one is decoded into VITALE.
                If bDechargeBenefTLA = False Then
                    If videsinull(tbPatient.Fields("ssv")) = "" Then
                        remplirStructuresVitaleDeBase()
                        initialisationCommuneNouveauPatient()
                        SqlAjout("ssv", comp_patient(), False)


                    Else

                        decomp_patient(tbPatient.Fields("ssv").Value, VITALE, preferencesPatient)
                    End If
                End If


            End If
            If option_tla Then

                If bflagTLA = True Then
                    'Ok
                Else

                    ' A one-character context is stored back as its value (e.g. "3" gives 3); a
                    ' longer one is replaced by "0".
                    If tbPatient.Fields("contexte_tla").Value <> "" Then

                        id_nature_assurance_TLA = "0"

                        If Len(tbPatient.Fields("contexte_tla").Value) > 1 Then
                            'conserver
                        Else
                            id_nature_assurance_TLA = Val(tbPatient.Fields("contexte_tla").Value)
                        End If

                        SqlAjout("contexte_tla", id_nature_assurance_TLA, False)


                    End If


                End If

            End If
            ' Writes every field queued since SqlInit onto the file's row.
            Call SqlUpdate(db_pat, "patient_data", "where num = " & NumPatient, 0, False)
        End If

        ' Counts openings; runs for every outcome, file 1 included.
        session = session + 1
        frmpensebete.texte.Text = ""
        If NumPatient > 1 Then
            Call frmpensebete.maj_texte_pensebete()

            msg = "Patient: " + tbPatient.Fields("nom").Value + "   " + tbPatient.Fields("prenom").Value + CrLf
            Call AjouteJournal(msg, False)
            If co <> NumPatient Then
                NumPatientPrecedent = co
            End If
            co = NumPatient

        End If


        ' The patient structure is reset and loaded for the opened number, even when it is 1.
        patient.Initialize()
        Call InitPatientOrdo(NumPatient, patient)


        ' Both the table row and the patient structure must carry the opened number; otherwise a
        ' default message reports the mismatch.
        If tbPatient.Fields("num").Value <> NumPatient Or patient.NumPatient <> NumPatient Then
            msg = "patient(" & Chr(34) & "num" & Chr(34) & ") = " &
                  tbPatient.Fields("num").Value & " <> " & "num_patient = " & NumPatient
            Call MsgDefaut(msg, "", "InitPatient ", True, True, True, True)
        End If

        ' Stamps the opening time with the high-resolution performance counter.
        QueryPerformanceCounter(patient.TempsOuvertureDossier)
        InitPatient = NumPatient

        If NumPatient > 1 Then
            miseAJourBeneficiaireLibrairieFin(benec)
            ' Third-party flags start at "N"/False; mise_a_jour_formsoin sets them again from
            ' validated card parameters.
            facfse.ident.tpamo = "N"
            facfse.ident.tpAmo_b = False
            facfse.ident.tpcomp = "N"
            facfse.ident.tpAmc_b = False
            Dim parametres_vitale_temp As parametresVitaleStructure = interface_generale_TransCAM.charger_parametres_vitale()

            ' Complementary parameters are loaded once; when nothing is stored an empty structure
            ' is used, and the card's copy is duplicated from it.
            If parametresComplementaire.parametres Is Nothing Then
                parametresComplementaire.parametres = interface_generale_TransCAM.charger_parametres_complementaire()
                If parametresComplementaire.parametres Is Nothing Then
                    parametresComplementaire.parametres = New parametresComplementaireStructure()
                End If
                parametresComplementaireCarte = Interface_entree_complementaire.dupliquerParametres(parametresComplementaire)
            End If

            ' pieceAMC "2" or "3" selects a paper complementary document: the base parameters
            ' replace the current ones and the card's contract is erased.
            If preferencesPatient.pieceAMC = "2" Or preferencesPatient.pieceAMC = "3" Then
                parametresComplementaire = parametresComplementaireBase
            End If

            If preferencesPatient.pieceAMC = "2" Or preferencesPatient.pieceAMC = "3" Then
                Interface_entree_librairie.efface_contrat_complementaire()
                facfse.ident.avecAdrMutuelle = False

                ' Routing only when the routage code is "RO".
                Dim seulement_routage As Boolean = parametresComplementaire.parametres.routage = "RO"
                parametresComplementaire.parametres.tagDonneesFiches = True
                parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb = True

                ' Manual parameters are validated only with a card read or in digital bill mode.
                If vitale_presente Or mode_fse_patient = eMode_fse.fse_numerique Then
                    Dim retour As retour_valider_parametres_complementaires_manuels_str = Interface_entree_complementaire.valider_parametres_complementaires_manuels(seulement_routage, True, False, False, False, parametresComplementaire.parametres)
                End If
                ' The bill header takes the AMO parameters loaded above; on this path they are not
                ' validated against the card.
                mise_a_jour_formsoin(parametres_vitale_temp)
            Else
                ' Otherwise rights are validated only with a card or an address, and the header is
                ' updated only when validation succeeds.
                If (vitale_presente Or facfse.ident.avecAdr) Then
                    If interface_entree_vitale.valider_parametres_vitale(benec, parametres_vitale_temp, parametresComplementaire.parametres, False, False) Then
                        mise_a_jour_formsoin(parametres_vitale_temp)
                    End If
                End If
            End If

            ' Build the current patient structures when none exist, or when no beneficiary is chosen
            ' in a stored file (no card: the stored ones are set up in degraded mode; a new file has
            ' no identity yet for the DMP), so the three field reads below have data.
            If VITALE.assure.Fields Is Nothing OrElse (benec = 0 AndAlso Not nouveauPatient) Then
                initialisationPatientCourant()
            ElseIf Not nouveauPatient Then
                ' The card structures are there: the patient is still chosen for the DMP (a new
                ' file has no identity yet).
                initialisationPatientDMP()
            End If
            ' Identity read once the structures are set, kept as the insured's number, key and
            ' fund at opening.
            nirOriginalPatient = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
            cleNirOriginalPatient = VITALE.assure.Fields(VITALE_CLE_MATRICULE)
            caisseOriginalPatient = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
            ' With a card read, the ssv built from the card is stored on the file.
            If vitale_presente Then
                Call SqlInit()
                Call SqlAjout("ssv", comp_patient(), False)
                Call SqlUpdate(db_pat, "patient_data", "where num = " & NumPatient, 0, False)
            End If
        End If

        '--------------------------------------------------------------
        'Controle de la liste des physiologies FSE

        If (date_prescription_fse IsNot Nothing) Then
            Dim Rs As DAO.Recordset

            'Controle des physiologies

            If bpref(77) Then

                Call OuvertureTable(db_com, Rs, "var_base", 4, False, "")

                ' Allaitement counts weeks, so 157 weeks is just over three years; the physiology
                ' variable is then recorded for today.
                If patient.Allaitement >= 157 Then
                    'patient.Allaitement s'incrémente toutes les semaines

                    Dim NumVarPhysio As Integer = calcul_num_var_ext(9, BBasFrmOrdonnance.NumVarPhysio(3))
                    Dim NumDocu As Integer = calcul_num_doc_ext(21, basnomen_frm.n_data)
                    Call enr_variable(NumVarPhysio, NumDocu, CBool(Rs.Fields("unique").Value), CDate(sDateJour), CDate("1/1/1900"))
                End If

                ' This automatic branch records at Amenorrhee above 91, while the asking branch
                ' below warns from above 87.
                If patient.Amenorrhee > 91 Then
                    Dim NumVarPhysio As Integer = calcul_num_var_ext(9, BBasFrmOrdonnance.NumVarPhysio(2))
                    Dim NumDocu As Integer = calcul_num_doc_ext(21, basnomen_frm.n_data)
                    Call enr_variable(NumVarPhysio, NumDocu, CBool(Rs.Fields("unique").Value), CDate(sDateJour), CDate("1/1/1900"))
                End If

                Rs.Close()
                Rs = Nothing

            Else
                Dim mess As String
                ' Flags remember which physiologies to record if the user agrees.
                Dim alle As Boolean = False
                Dim amen As Boolean = False

                mess = "Physiologie erronée :"
                If patient.Allaitement >= 157 Then
                    'patient.Allaitement s'incrémente toutes les semaines
                    mess = mess & vbCrLf & "Allaitement depuis " & patient.Allaitement & " semaines"
                    alle = True
                End If
                If patient.Amenorrhee > 87 Then
                    ' The estimated term is shown as 287 days after the amenorrhoea date.
                    mess = mess & vbCrLf & "Terme de grossesse estimé au " & patient.DateAmenorrhee.AddDays(287)
                    amen = True
                End If
                If alle Or amen Then
                    ' The question is worded in the plural only when both physiologies are wrong.
                    If alle And amen Then
                        mess = mess & vbCrLf & "Voulez-vous actualiser ces physiologies ?"
                    Else
                        mess = mess & vbCrLf & "Voulez-vous actualiser cette physiologie ?"
                    End If
                    ' The variables are recorded only on Yes.
                    If MsgBox(mess, vbYesNo) = vbYes Then
                        Call OuvertureTable(db_com, Rs, "var_base", 4, False, "")
                        If alle Then
                            Dim NumVarPhysio As Integer = calcul_num_var_ext(9, BBasFrmOrdonnance.NumVarPhysio(3))
                            Dim NumDocu As Integer = calcul_num_doc_ext(21, basnomen_frm.n_data)
                            Call enr_variable(NumVarPhysio, NumDocu, CBool(Rs.Fields("unique").Value), CDate(sDateJour), CDate("1/1/1900"))
                        End If
                        If amen Then
                            Dim NumVarPhysio As Integer = calcul_num_var_ext(9, BBasFrmOrdonnance.NumVarPhysio(2))
                            Dim NumDocu As Integer = calcul_num_doc_ext(21, basnomen_frm.n_data)
                            Call enr_variable(NumVarPhysio, NumDocu, CBool(Rs.Fields("unique").Value), CDate(sDateJour), CDate("1/1/1900"))
                        End If
                        Rs.Close()
                        Rs = Nothing
                    End If
                End If
            End If


        End If

        ' Tested on the requested number, so a request that fell back to file 1 is still logged,
        ' while a new-file request (0) is not.
        If NumPatientAInitialiser > 1 Then
            Dim infosPatient As donnpatass = teleservices_librairie.getInfosPatientCourant()
            Dim statut As Tuple(Of statutIdentite, String) = teleservices_lib_dmp.getStatutIdentite(CStr(infosPatient.identPatient))
            ' The registration number is blanked in the log unless the identity status is 4 or 1.
            If statut.Item1 <> CType(4, statutIdentite) And statut.Item1 <> CType(1, statutIdentite) Then
                infosPatient.numeroimm = ""
            End If
            ' Every logged access goes into the INS history.
            INSservice.logMessageSimpleFISI_INS_HISTO(infosPatient, "Acces Identité", Nothing)
        End If
    End Function

    ''' <summary>
    ''' Copies the validated AMO and AMC third-party rights into the bill header as Booleans and as
    ''' "O"/"N"; a current maternity sets the maternity flag and its end date, then voirald_maj runs
    ''' for benec with its field 8 and the AMO reference date.
    ''' </summary>
    Public Sub mise_a_jour_formsoin(ByVal parametres_vitale As parametresVitaleStructure)
        facfse.ident.tpAmo_b = parametres_vitale.tpAmo
        facfse.ident.tpamo = IIf(facfse.ident.tpAmo_b, "O", "N")
        facfse.ident.tpAmc_b = parametres_vitale.tpAmc
        facfse.ident.tpcomp = IIf(facfse.ident.tpAmc_b, "O", "N")

        Dim date_fin_maternite As String = ""
        If interface_entree_vitale.estEnMaternite(date_fin_maternite) Then
            facfse.ident.matfse = "O"
            facfse.ident.dateaccmat = date_fin_maternite
        End If

        Dim tv As String = interface_entree_vitale.voirald_maj(benec, VITALE.benef(benec).Fields(8), date_de_reference_AMO, date_de_reference_AMO)
    End Sub


    ''' <summary>
    ''' Fills the combo with the keyword labels numbered above 100, in the order the query returns
    ''' them; any error goes to Traite_Err_SRT.
    ''' </summary>
    Public Sub Afficher_Mot_Cles(ByRef Combo1 As System.Windows.Forms.ComboBox)
        '********************************************************************************
        '* Affiche les mots cles saisie par l'utilisateur dans un combo
        '********************************************************************************

        On Error GoTo err_rtn

        Dim Rs As DAO.Recordset
        Rs = SqlSelect(db_loc, s_srt_table_motcles, "where num > 100", "", "", "", "", 0, False)
        ' Cleared first, so an empty table leaves an empty combo.
        Combo1.Items.Clear()
        If Rs.RecordCount > 0 Then
            Rs.MoveFirst()
            Do While Not Rs.EOF
                Combo1.Items.Add(Rs.Fields("lib_mc").Value)
                Rs.MoveNext()
            Loop
        End If
        Rs.Close()


        ' Returns before the label so that a normal run skips the error handler.
        Return

err_rtn:
        Call Traite_Err_SRT("Afficher_Mot_Cles", 0, "")
    End Sub

    ''' <summary>
    ''' Gives the fund label of the insured in VITALE; tb is ByRef, so the caller gets the table
    ''' opened for the look-up.
    ''' </summary>
    Public Function getLibelleCaisse(ByRef tb As DAO.Recordset) As String
        getLibelleCaisse = ""

        ' Regime 1, fund 999 and centre 9999 together name the GIE server; fund 349, or centre 349
        ' or 3490, names the CNDA test server.
        If (VITALE.assure.Fields(VITALE_CODE_REGIME) = 1 And VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = 999 And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = 9999) Then
            getLibelleCaisse = "Serveur GIE SESAM-VITALE"
        ElseIf (VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = 349 Or VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = 349 Or VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = 3490) Then
            getLibelleCaisse = "Serveur Test CNDA"
        Else
            Call OuvertureTable(db_com, tb, "ssv_regime_caisse_centre", 0, False, "")
            'chercher le regime, la caisse et le centre

            Call IndexEnr(tb, "num_regime-num_caisse-num_centre")
            ' First an exact match on regime, fund and centre.
            Call SeekEnr(tb, "=", VITALE.assure.Fields(VITALE_CODE_REGIME), VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), Nothing, Nothing)
            If (NoMatch(tb)) Then
                ' Then the same regime and fund with centre 0.
                Call SeekEnr(tb, "=", VITALE.assure.Fields(VITALE_CODE_REGIME), VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), 0, Nothing, Nothing)
            End If
            If (NoMatch(tb)) Then
                'chercher en num '0' par sécurité
                Call IndexEnr(tb, "num")
                ' Last, the row numbered 0, so that libelle is read from some row.
                Call SeekEnr(tb, "=", 0, Nothing, Nothing, Nothing, Nothing)
            End If
            getLibelleCaisse = tb.Fields("libelle").Value
        End If


    End Function

End Module
