' Handles manual overrides on the patient identification form: pushing the birth year forward a
' century, forcing a complementary coverage type (CMU, ACS variants, LTD, AME), keeping the
' attending-doctor fields and a local list of such doctors, and substituting a fictitious social
' security number. The button handlers mostly pass a coverage type and a TOP M flag to
' forceCMU_ACS. That method fills the shared ssv_ecrans.parametresComplementaire and facfse.ident
' structures, writes the patient record through the SqlInit / SqlAjout / SqlUpdate sequence, and
' redraws the screen. The doctor fields interact through bBloc: while it is False, any change to
' the doctor name ticks CheckOui.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports ZenveLio
Imports Teleservices
Partial Friend Class frmiris
    Inherits System.Windows.Forms.Form

#Region "declaration"

    ''' <summary>
    ''' After confirmation, rewrites the birth date with its year plus 100 by keeping the first six
    ''' characters and appending the new year, e.g. "12/03/1925" becomes "12/03/" &amp; 2025. It
    ''' then saves, reloads the patient form's date from the card beneficiary data and saves that
    ''' form. If the stored year did not change, the screen gets its original date back.
    ''' </summary>
    Private Sub bPlusForcage_Click()
        If MsgBox("Confirmez-vous le forçage du siècle de naissance du Patient au siècle supérieur ?", vbCritical + vbYesNo + vbQuestion) = vbYes Then
            ' From here on a failing line, such as CDate on text that is not a date, is skipped
            ' and execution continues with the next line.
            On Error Resume Next
            ' on copie la date pour réinjection dans la base apres maj ecran
            Dim dateNaissBis As String = date_naiss.Text

            'nouveau traitement pour modifier la date de naissance
            date_naiss.Text = Strings.Left(date_naiss.Text, 6) & Year(CDate(date_naiss.Text)) + 100

            maj_enr(False, True)
            ' correction dans les données NTS
            frmfpatient.date_nais.Text = cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))
            ' mise a jour de la fiche patient
            frmfpatient.enregistre_Click()
            ' Only the last four characters, the year, are compared with the copy taken before the
            ' change.
            If Strings.Right(frmfpatient.date_nais.Text, 4) = Strings.Right(dateNaissBis, 4) Then
                date_naiss.Text = dateNaissBis
            End If
        End If
    End Sub

    ' --> procedure générique qui sera utile pour le retour entree complementaire
    Private Sub forceCMU_ACS(ByRef bt As Button, ByVal typeComplementaire As TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum, ByVal topM As Boolean)
        ' Forces the complementary coverage for the patient. A blue button skips all validation
        ' and setup but still saves the amc field and redraws. Any other button requires a valid
        ' end-of-validity date. ACS variants are paired with topM to pick choix, and that choice
        ' decides whether the rights search runs and whether the contract is validated at the end.
        Dim choix As ZenveLio.structures_publiques_sts.ACStypechoixenum
        Dim bloque As Boolean
        Dim b As Boolean
        Dim idcmu As String
        maj_enr(False, True)
        ' choix keeps 0 for every type except acsa, acsb and acsc, so those three are the only
        ' ones that can reach the tp_coordonne values tested at the end.
        choix = 0
        ' The blue branch is empty: no date check, no coverage setup, but the database save and
        ' screen refresh below still run.
        If bt.ForeColor = Color.Blue Then
            'en déconnexion volontaire
        ElseIf date_fin_cmu.Text.Length = 0 Then
            ' An empty end date stops the method before anything is saved.
            Call MessageBox.Show("Vous devez renseigner la date de fin de validité de l'attestation")
            Exit Sub
        ElseIf Not IsDate(date_fin_cmu.Text) Then
            Call MessageBox.Show("La date de fin de validité de l'attestation est invalide")
            Exit Sub
        Else

            Select Case typeComplementaire
                ' LTD and basic CMU always pass topM as False, whatever the caller sent.
                Case TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.ltd, TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.cmuBase
                    ' --> appel à la nouvelle MAJ complementaire
                    setTypeCMU_ACS(typeComplementaire, False, False)
                Case TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acsa
                    If topM Then
                        choix = ZenveLio.structures_publiques_sts.ACStypechoixenum.avecAlsace_TopM
                    Else
                        choix = ZenveLio.structures_publiques_sts.ACStypechoixenum.avecAlsace_tp_coordonne
                    End If

                    setTypeCMU_ACS(typeComplementaire, topM, False)
                Case TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acsb
                    If topM Then
                        choix = ZenveLio.structures_publiques_sts.ACStypechoixenum.sansAlsaceEtMoselle_TopM
                    Else
                        choix = ZenveLio.structures_publiques_sts.ACStypechoixenum.sansAlsaceEtMoselle_TP_coordonne
                    End If
                    setTypeCMU_ACS(typeComplementaire, topM, False)
                Case TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acsc
                    If topM Then
                        choix = ZenveLio.structures_publiques_sts.ACStypechoixenum.avecMoselle_TopM
                    Else
                        choix = ZenveLio.structures_publiques_sts.ACStypechoixenum.avecMoselle_tp_coordonne
                    End If
                    ' --> appel à la nouvelle MAJ complementaire
                    setTypeCMU_ACS(typeComplementaire, topM, False)
                ' The AME path lands here and calls no setTypeCMU_ACS, since its parameters were
                ' already filled by the caller.
                Case TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.aucunTypeCMU_ACS
                Case Else
                    ' --> appel à la nouvelle MAJ complementaire
                    setTypeCMU_ACS(typeComplementaire, topM, False)
            End Select


            ' on force on envoi l'info au context asyncrone
            ssv_ecrans.ACStypechoix = choix
            ' --> appel à la nouvelle MAJ complementaire
            If typeComplementaire <> TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.aucunTypeCMU_ACS Then
                b = setCMU(True, False)
            End If

            ' The type is stored even for aucunTypeCMU_ACS, which maj_flag_AME later reads to show
            ' the AME label.
            ssv_ecrans.parametresComplementaire.typeComplementaire = typeComplementaire

            ' on force le lancement de la recherche des droits acs cmu uniquement si le patient n'est pas exonéré ACS
            If typeComplementaire <> TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.aucunTypeCMU_ACS And choix = structures_publiques_sts.ACStypechoixenum.nonConcerneLTD Then
                ' The rights search and forcerCMU run only when a real type was chosen and choix
                ' equals nonConcerneLTD.
                bloque = Interface_entree_complementaire.voircompmutuelle140(False, False)
                ' --> appel à la nouvelle MAJ complementaire
                forcerCMU(ssv_ecrans.parametresComplementaire.parametres)
            End If

            ' The contract and coverage label are shown from the parameters as they stand after
            ' the calls above.
            t_ident_mutuelle.Text = ssv_ecrans.parametresComplementaire.parametres.contrat
            camc.Text = ssv_ecrans.getLibelleCMU()

            ssv_ecrans.parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb = True
            ' dans le cas d'un seconde acte, on récupère la date de modale validation de la facture
            If sDateJour > facfse.ident.datfse Then
                ssv_ecrans.parametresComplementaire.parametres.debutValidite = facfse.ident.datfse.ToString("dd/MM/yyyy")
            Else
                ssv_ecrans.parametresComplementaire.parametres.debutValidite = sDateJour
            End If
            ssv_ecrans.parametresComplementaire.parametres.finValidite = date_fin_cmu.Text
            ssv_ecrans.parametresComplementaire.parametres.attestationPresentee = True
            ssv_ecrans.parametresComplementaire.parametres.dateDeReference = sDateJour

        End If
        ' on sauvegarde le choix AMC forcé ACS (structure ?)

        Call SqlInit()
        ' Saved on both branches, including the blue one, to the patient_data row of the current
        ' patient.
        Call SqlAjout("amc", comp_ald("amc"), False)
        Call SqlUpdate(db_pat, "patient_data", " where num = " & patient.NumPatient, 0, False)

        ' maj_ecran redraws tident_cmu, so the CMU number typed by the user is kept and put back
        ' afterwards.
        idcmu = tident_cmu.Text
        maj_ecran()
        tident_cmu.Text = idcmu

        ' Si on sort de la fonction d'un acs tp coordonné, on attend le retour de l'AMC pour traiter l'exoneration Top M
        If choix <> structures_publiques_sts.ACStypechoixenum.avecAlsace_tp_coordonne And _
            choix <> structures_publiques_sts.ACStypechoixenum.sansAlsaceEtMoselle_tp_coordonne And _
            choix <> structures_publiques_sts.ACStypechoixenum.avecMoselle_tp_coordonne _
            And typeComplementaire <> TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.aucunTypeCMU_ACS Then


            ' on attend le retour de l'amc avant de tester la presence du TOP M d'exoneration du ticket moderateur
            Call interface_entree_vitale.verification_contrat_complementaire_chargement(False, False, ssv_ecrans.parametresComplementaire.parametres)
            ' Runs only when the choice is not an ACS third-party-coordinated one and a type is
            ' set. For basic CMU and LTD a missing or non-numeric CMU number is asked for, and the
            ' answer is cut to 10 characters before becoming the contract.
            If typeComplementaire = TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.cmuBase Or typeComplementaire = TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.ltd Then
                If tident_cmu.Text.Length = 0 Or Not IsNumeric(tident_cmu.Text) Then
                    tident_cmu.Text = Strings.Left(InputBox("Veuillez entrer le n° de la CMU", "N° CMU"), 10)
                End If
                ssv_ecrans.parametresComplementaire.parametres.contrat = tident_cmu.Text
            End If

            Dim rMajCMU As TELESERVICES.structures_publiques_cartevitale.retour_valider_parametres_complementaires_manuels_str
            ' Validates the manual complementary parameters built above, then gererRetour
            ' processes the outcome.
            rMajCMU = Interface_entree_complementaire.valider_parametres_complementaires_manuels(True, True, False, False, False, ssv_ecrans.parametresComplementaire.parametres)

            Call gererRetour(False)
        End If
    End Sub


#End Region

#Region "traitement médecin traitant"
    ''' <summary>
    ''' Clears the three doctor fields. The name change fires tNomMed_TextChanged, which ticks
    ''' CheckOui unless bBloc is set.
    ''' </summary>
    Private Sub BVideChamps_Click(sender As Object, e As EventArgs) Handles BVideChamps.Click

        Me.tNomMed.Text = ""
        Me.tPrenomMed.Text = ""
        Me.tNumIdMed.Text = ""

    End Sub


    ''' <summary>
    ''' The event also fires for the button being unchecked, so only the newly checked one acts. Its
    ''' index is turned into the invoice's care pathway and kept in iEtatParcours. Indexes 1 and 2
    ''' fill the fields with the current doctor's own identity. Index 3 ticks CheckOui. Indexes 5
    ''' and 6 change no field. maj_bouton then refreshes the buttons.
    ''' </summary>
    Private Sub ChoixParcours_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles ChoixParcours.CheckedChanged
        If eventSender.Checked Then
            Dim Index As Short = ChoixParcours.GetIndex(eventSender)
            facfse.ident.parcours_de_soins = ssv_ecrans.get_parcours_de_soins_teltarex(Index)
            iEtatParcours = Index

            Select Case iEtatParcours
                Case 1, 2   'Médecin traitant

                    ' Writing the name here also goes through tNomMed_TextChanged.
                    tNomMed.Text = UCase(Medecin.nom_titulaire)
                    tPrenomMed.Text = UCase(Medecin.prenom_titulaire)
                    tNumIdMed.Text = Medecin.num_identification_national

                Case 3  'Médecin déclaré traitant

                    'Il faut déclarer le médecin traitant

                    CheckOui.CheckState = System.Windows.Forms.CheckState.Checked
                Case 5  'Avis déjà donné
                Case 6  'Médecin traitant premier adressé
            End Select

            maj_bouton()
        End If
    End Sub

    ''' <summary>
    ''' Each new selection clears the fields and reloads them from the local doctor table.
    ''' </summary>
    Private Sub CMedTrait_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMedTrait.SelectedIndexChanged
        affiche_detail_traitant()
    End Sub

    ''' <summary>
    ''' Any name edit marks the doctor as declared unless bBloc is set. A name differing from
    ''' medecinIMT turns the IMT display off. The exception raised when medecinIMT is not set is
    ''' ignored.
    ''' </summary>
    Private Sub tNomMed_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles tNomMed.TextChanged
        If Not bBloc Then
            CheckOui.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        Try
            If tNomMed.Text <> medecinIMT.Nom Then affichageIMT_OFF()
        Catch ex As Exception
            ' pas d'objet medecin
        End Try
    End Sub
    Private Sub tNomMed_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tNomMed.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The helper may rewrite KeyAscii. A value of 0 comes back as a rejected key and is
        ' swallowed through Handled.
        Call ctrl_texte_keypress(tNomMed, KeyAscii, 25, "A", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub tPrenomMed_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tPrenomMed.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Same filtering as the name field, with 15 passed instead of 25.
        Call ctrl_texte_keypress(tPrenomMed, KeyAscii, 15, "A", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub tNumIdMed_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles tNumIdMed.TextChanged
    End Sub
    Private Sub tNumIdMed_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tNumIdMed.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' The identification number uses the shared ssv_ecrans key filter rather than
        ' ctrl_texte_keypress. A returned 0 discards the key.
        Call ssv_ecrans.NumIdPS_KeyPress(tNumIdMed, KeyAscii)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fields are always cleared first, then filled from the pat_b_traitant row whose num is the
    ''' selected item's ItemData. An item with ItemData of 0 or less, or a missing row, leaves them
    ''' blank. Errors show a message box titled "maj_num_id_med".
    ''' </summary>
    Private Sub affiche_detail_traitant()
        On Error GoTo err_affiche_detail_traitant

        'Appelé dans le Initivar traitant et par section médecin traitant

        tNomMed.Text = ""
        tPrenomMed.Text = ""
        tNumIdMed.Text = ""

        If CMedTrait.SelectedIndex > -1 Then     'Test si la combo medtrait n'est pas vide

            ' Entries whose ItemData is not positive are placeholder choices with no table row.
            If Val(VB6.GetItemData(CMedTrait, CMedTrait.SelectedIndex)) > 0 Then 'Test si l'indice 0 contient le code "AUTRE" ou "PROF DE SANTE NON MEDECIN"
                Dim objRecordset As DAO.Recordset
                'Appeler la procédure de selection db_loc
                objRecordset = SqlSelect(BasCommun.db_loc,
                                             "pat_b_traitant",
                                             "where num = " & VB6.GetItemData(CMedTrait, CMedTrait.SelectedIndex), "", "", "", "", 0, False)
                ' mise en place des données initial du NOJAU
                If objRecordset.RecordCount > 0 Then
                    tNomMed.Text = UCase(objRecordset.Fields("nom").Value)
                    tPrenomMed.Text = UCase(objRecordset.Fields("prenom").Value)
                    tNumIdMed.Text = objRecordset.Fields("num_identification").Value
                End If
                objRecordset.Close()
            End If

        End If
        Exit Sub
err_affiche_detail_traitant:
        Call MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "maj_num_id_med")
    End Sub
    ''' <summary>
    ''' Saves the typed doctor into pat_b_traitant, matching on name plus first name: a match is
    ''' updated, otherwise a row is inserted. The combo is then reloaded and the saved row
    ''' reselected by its num. An empty name saves nothing and only warns.
    ''' </summary>
    Private Sub enr_detail_traitant()
        On Error GoTo err_enr_detail_traitant

        Dim lNumCorrespondant As Integer

        'Appelé dans le enr de Initivar traitant

        If tNomMed.Text <> "" Then
            ' The fields are queued before the lookup and written by whichever of SqlUpdate or
            ' SqlInsert runs below.
            SqlInit()
            SqlAjout("nom", tNomMed.Text, False)
            SqlAjout("prenom", tPrenomMed.Text, False)
            SqlAjout("num_identification", tNumIdMed.Text, False)

            Dim objRecordset As DAO.Recordset
            objRecordset = SqlSelect(BasCommun.db_loc,
                                         "pat_b_traitant",
                                         "where nom = '" & SqlStr(tNomMed.Text) & "' and " _
                                         & "prenom = '" & SqlStr(tPrenomMed.Text) & "'", "", "", "", "", 0, False)
            ' With several rows of the same name and first name, the num of the first one returned
            ' is updated.
            If objRecordset.RecordCount > 0 Then
                lNumCorrespondant = objRecordset.Fields("num").Value
                Call SqlUpdate(BasCommun.db_loc, "pat_b_traitant", "where num = " & lNumCorrespondant, 0, False)
            Else
                lNumCorrespondant = SqlInsert(BasCommun.db_loc, "pat_b_traitant", 0)
            End If

            Call init_cMedTraitant(Me.CMedTrait)

            Call SelItem(lNumCorrespondant, CMedTrait, -1)
        Else
            Call MsgBox("Veuillez renseigner au moins le nom du médecin traitant !", MsgBoxStyle.Exclamation)
        End If
        Exit Sub
err_enr_detail_traitant:
        Call MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "maj_num_id_med")
    End Sub
    ''' <summary>
    ''' Fills the combo with every pat_b_traitant row as "nom prenom  (num_identification)", with
    ''' num kept as ItemData for later lookups. A table of 1000 rows or more leaves the list empty.
    ''' BeginUpdate/EndUpdate wrap the clear-and-fill so it redraws once.
    ''' </summary>
    Private Sub init_cMedTraitant(ByRef ComboTraitant As ComboBox)
        'Appelé dans Pages.comboformat, et le form activate

        ComboTraitant.BeginUpdate()
        ' vidage de la liste
        ComboTraitant.Items.Clear()
        Dim objRecordset As DAO.Recordset
        objRecordset = SqlSelect(BasCommun.db_loc,
                                     "pat_b_traitant",
                                     "", "", "", "", "", 0, False)
        ' mise en place des données initial du NOJAU
        '-------------------------------------------
        If objRecordset.RecordCount > 0 And (objRecordset.RecordCount < 1000) Then
            Do While Not objRecordset.EOF
                ComboTraitant.Items.Add(New Compatibility.VB6.ListBoxItem(objRecordset.Fields("nom").Value & " " _
                 & objRecordset.Fields("prenom").Value & "  (" _
                 & objRecordset.Fields("num_identification").Value & ")", objRecordset.Fields("num").Value))
                objRecordset.MoveNext()
            Loop
        End If
        ComboTraitant.EndUpdate()
        objRecordset.Close()
    End Sub
    ''' <summary>
    ''' Deletes the selected doctor when its ItemData is positive, then reloads the combo whenever
    ''' something was selected, so the selection is lost either way.
    ''' </summary>
    Private Sub efface_traitant()
        If CMedTrait.SelectedIndex > -1 Then     'Test si la combo medtrait n'est pas vide

            If Val(VB6.GetItemData(CMedTrait, CMedTrait.SelectedIndex)) > 0 Then    'Test si l'indice 0 contient le code 1 (Supprimer ce code dès la suppression)
                SqlDelete(BasCommun.db_loc, "pat_b_traitant", "where num = " & Val(VB6.GetItemData(CMedTrait, CMedTrait.SelectedIndex)), 0)
            End If
            Call init_cMedTraitant(Me.CMedTrait)
        End If
    End Sub
    ''' <summary>
    ''' Reads the practitioner table at keys 100, 200, … up to NbMedecinMax × 100; with NbMedecinMax
    ''' = 3 the keys are 100, 200 and 300. Cancelled entries, and those whose radiation code gives 0
    ''' through ExtrNum, are left out. The rest are added with their num as ItemData.
    ''' </summary>
    Private Sub init_cMedReferent(ByRef ComboMed As ComboBox)
        'Appelé dans Pages.comboformat, et le form activate
        ' charge la liste des médecin présent dans la base de données

        Dim Num As Short
        Dim CodeRadiation As String

        Dim i As Short
        For i = 100 To NbMedecinMax * 100 Step 100
            Call SelEnrTb(i, tbMedecin, 0, "")
            CodeRadiation = tbMedecin.Fields("num_radiation").Value
            Num = ExtrNum(CodeRadiation, 0)
            ' ne prend pas les medecins radiés
            If tbMedecin.Fields("annule").Value = False And Num <> 0 Then
                ComboMed.Items.Add(New Compatibility.VB6.ListBoxItem(affiche_nom_medecin(tbMedecin.Fields("nom").Value, tbMedecin.Fields("prenom").Value, tbMedecin.Fields("situation").Value), tbMedecin.Fields("num").Value))
            End If
        Next
    End Sub
    Private Sub enr_traitant()

        ' bBloc stops the clearing below from firing tNomMed_TextChanged and ticking CheckOui
        ' again.
        If (CheckOui.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
            bBloc = True

            'il y avait une grosse erreur ici...l'initialisation des zones était faite avec par la procédure d'initialisation automatique du NIR asuré !!
            Me.tNomMed.Text = ""
            Me.tPrenomMed.Text = ""
            Me.tNumIdMed.Text = ""

            bBloc = False
        End If

        ' Both flags are reset first, so at most one ends up True. With CheckOui ticked, pathway 1
        ' or 2 means this doctor is the attending one; any other pathway means another doctor is.
        facfse.ident.autreMedecinTraitant = False
        facfse.ident.jeSuisMedecinTraitant = False
        If CheckOui.CheckState = System.Windows.Forms.CheckState.Checked Then
            If ChoixParcours(1).Checked Or ChoixParcours(2).Checked Then
                facfse.ident.jeSuisMedecinTraitant = True
            Else
                facfse.ident.autreMedecinTraitant = True
            End If
        End If
        ' Encodes the declaration as 2 for Oui, 1 for Non, 0 for neither. maj_check_traitant reads
        ' it back.
        If CheckOui.CheckState = System.Windows.Forms.CheckState.Checked Then
            iDeclareTraitant = 2
        ElseIf CheckNon.CheckState = System.Windows.Forms.CheckState.Checked Then
            iDeclareTraitant = 1
        Else
            iDeclareTraitant = 0
        End If

    End Sub
    ''' <summary>
    ''' A value of 0 leaves both check boxes as they are.
    ''' </summary>
    Private Sub maj_check_traitant()
        'Appelé dans le initivar traitant
        If iDeclareTraitant = 1 Then
            CheckNon.Checked = True
        ElseIf iDeclareTraitant = 2 Then
            CheckOui.Checked = True
        End If
    End Sub

#End Region

    Private Sub BForceCmuMutuelle_Click(eventSender As Object, eventArgs As EventArgs) Handles BForceCmuMutuelle.Click
        ' Index 0 forces complementary CMU, 1 ACS and 2 basic CMU, all without TOP M.
        Dim Index As Short = BForceCmuMutuelle.GetIndex(eventSender)
        Dim typeComplementaire As TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum
        Select Case Index
            Case 0
                typeComplementaire = TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.cmuComplementaire
            Case 1
                typeComplementaire = TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acs
            Case 2
                typeComplementaire = TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.cmuBase
        End Select
        Call Me.forceCMU_ACS(BForceCmuMutuelle(Index), typeComplementaire, False)
    End Sub

    ''' <summary>
    ''' Each ACS button pairs a variant (acsa, acsb, acsc) with TOP M (True) or coordinated
    ''' third-party payment (False). forceCMU_ACS maps that pair to choix.
    ''' </summary>
    Private Sub ACSA_TopM_Click(sender As Object, e As EventArgs) Handles ACSA_TopM.Click
        Call Me.forceCMU_ACS(sender, TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acsa, True)
    End Sub

    Private Sub ACSA_TPCoordonne_Click(sender As Object, e As EventArgs) Handles ACSA_TPCoordonne.Click
        Call Me.forceCMU_ACS(sender, TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acsa, False)
    End Sub

    Private Sub ACSB_TopM_Click(sender As Object, e As EventArgs) Handles ACSB_TopM.Click
        Call Me.forceCMU_ACS(sender, TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acsb, True)
    End Sub

    Private Sub ACSB_TPCoordonne_Click(sender As Object, e As EventArgs) Handles ACSB_TPCoordonne.Click
        Call Me.forceCMU_ACS(sender, TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acsb, False)
    End Sub

    Private Sub ACSC_TopM_Click(sender As Object, e As EventArgs) Handles ACSC_TopM.Click
        Call Me.forceCMU_ACS(sender, TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acsc, True)
    End Sub

    Private Sub ACSC_TPCoordonne_Click(sender As Object, e As EventArgs) Handles ACSC_TPCoordonne.Click
        Call Me.forceCMU_ACS(sender, TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.acsc, False)
    End Sub

    ''' <summary>
    ''' Leaving CMU is forced as the ltd type, which forceCMU_ACS handles like basic CMU.
    ''' </summary>
    Private Sub SortantDeCMU_Click(sender As Object, e As EventArgs) Handles SortantDeCMU.Click
        Call Me.forceCMU_ACS(sender, TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.ltd, False)
    End Sub

    Private Sub AME_bt_Click(sender As Object, e As EventArgs) Handles AME_bt.Click
        ' Only when the AME selection succeeds is the contract copied and the type set to
        ' aucunTypeCMU_ACS, before forceCMU_ACS runs. maj_flag_AME runs either way and reflects
        ' whatever type is current.
        If interface_entree_vitale.selectionne_AME() Then
            ssv_ecrans.parametresComplementaire.parametres.contrat = facfse.ident.cc.contrat
            t_ident_mutuelle.Text = ssv_ecrans.parametresComplementaire.parametres.contrat
            ssv_ecrans.parametresComplementaire.typeComplementaire = TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.aucunTypeCMU_ACS
            Me.forceCMU_ACS(sender, TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.aucunTypeCMU_ACS, False)
        End If
        maj_flag_AME()
    End Sub

    Private Sub bt_modifier_adr_Click(sender As Object, e As EventArgs) Handles bt_modifier_adr.Click
        ' Clears the address flag, then reloads the screen so it is rebuilt without it.
        facfse.ident.avecAdr = False
        Call rechargerEcran(False)
    End Sub

    ''' <summary>
    ''' en_AME is True exactly when the current complementary type is aucunTypeCMU_ACS. The label
    ''' shows "AME de base" and is visible only in that case.
    ''' </summary>
    Private Sub maj_flag_AME()
        facfse.ident.en_AME = False
        If ssv_ecrans.parametresComplementaire.typeComplementaire = TELESERVICES.structures_publiques_cartevitale.typeComplementaireEnum.aucunTypeCMU_ACS Then
            facfse.ident.en_AME = True
            If facfse.ident.en_AME = True Then LabAME.Text = "AME de base"
        End If
        LabAME.Visible = facfse.ident.en_AME
    End Sub

    Public Sub frmiris_Deactivate(eventSender As Object, eventArgs As EventArgs) Handles Me.Deactivate
        ' Hands the form to the shared deactivation routine.
        Call FinFormDeactivate(Me, "")
    End Sub

    Private Sub cbNirFictif_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbNirFictif.SelectedIndexChanged

        ' Entries 0 to 2 build a fixed number pattern around the executing fund's code, compute
        ' its key with getCleNir, and lock both fields in red. Clearing the selection (-1)
        ' restores the patient's original number, key and fund saved in ssv_ecrans.
        If cbNirFictif.SelectedIndex >= 0 Then
            Select Case cbNirFictif.SelectedIndex
                Case 0
                    t_num_ss.Text = "2 55 55 55 " & getCaisseExecutant() & " 042"
                Case 1
                    t_num_ss.Text = "2 55 55 55 " & getCaisseExecutant() & " 030"
                Case 2
                    t_num_ss.Text = "2 55 55 55 " & getCaisseExecutant() & " 023"
            End Select
            t_num_ss_cle.Text = accesAdr.getCleNir(t_num_ss.Text)
            t_num_ss.ForeColor = Color.Red
            t_num_ss_cle.ForeColor = Color.Red
            t_num_ss.Enabled = False
            t_num_ss_cle.Enabled = False
            ccaisse.Text = getCaisseExecutant()
        Else
            t_num_ss.Text = ssv_ecrans.nirOriginalPatient
            t_num_ss_cle.Text = ssv_ecrans.cleNirOriginalPatient
            t_num_ss.ForeColor = Color.Black
            t_num_ss_cle.ForeColor = Color.Black
            t_num_ss.Enabled = True
            t_num_ss_cle.Enabled = True
            ccaisse.Text = ssv_ecrans.caisseOriginalPatient
        End If
        ' The selected index is stored as-is, so -1 is written when no fictitious number is
        ' chosen.
        facfse.ident.fseAnonyme = cbNirFictif.SelectedIndex

    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Page drawing is delegated to frmApercuNew.TexteMT.
        frmApercuNew.TexteMT(e, False)
    End Sub

End Class
