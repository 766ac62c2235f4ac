' Handlers for the patient and rights screen, which fill its combo boxes from DAO tables and react
' to edits. frmiris_Load calls chargeald_cim, ignoring any exception, then rechargerEcran(True).
' That routine fills the combos while flg_maj_ecran is set and enables the claim-mode controls
' according to mode_fse_patient, the ADR flag and card presence. On the initial load it then calls
' frmiris_Activated, which fills the remaining lists and calls maj_ecran. Most edit handlers end
' with maj_bouton, and selection handlers return at once while flg_selitem_click is set.
' gererRetour checks the birth month, saves through maj_enr, then hides the form with action and
' retour set.
Option Compare Text
Imports DAO
Imports CTRLTeltarexDotnet
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports Teleservices.BaseHelp
Imports Teleservices.BaseUtil
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.structures_publiques_generales

Imports ZenveLio
Imports Teleservices.structures_services

Partial Friend Class frmiris
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key is turned into character 0 and marked handled, so nothing can be typed into this
    ''' combo and its value changes only by selecting from the list.
    ''' </summary>
    Private Sub cimmatriculation_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cimmatriculation.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)

        keyascii = 0
        eventArgs.KeyChar = Chr(keyascii)
        If keyascii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub cnature_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnature.SelectedIndexChanged
        If flg_selitem_click Then Exit Sub
        ' Only the entry at index 3 shows the origin text box, and its label follows the box's
        ' visibility.
        If cnature.SelectedIndex = 3 Then
            T_origine.Visible = True
        Else
            T_origine.Visible = False
        End If
        l_origine.Visible = T_origine.Visible

        '--- Date d'emission de la piece/ dernier reglt
        If cnature.SelectedIndex > 1 Then
            date_piece.Visible = True
        Else
            date_piece.Visible = False
        End If
        Me.l_date.Visible = Me.date_piece.Visible
        '--- nul : pas de droit
        '--- 0 : titulaire
        '--- 1 : AT/MP
        '--- 2 : ex-militaire
        '--- 3 : rapatriés
        '--- 4 ; bénéfciaire d'une rente viagère
        maj_bouton()
    End Sub

    Private Sub Cqualite_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cqualite.SelectedIndexChanged
        If flg_selitem_click Then Exit Sub
        maj_bouton()
    End Sub

    Private Sub cregime_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cregime.SelectedIndexChanged
        Dim nRegime As Short
        Dim liste_caisses As List(Of String)

        If flg_selitem_click Then Exit Sub

        ' The item data of the selected régime becomes num_regime and is written to the card
        ' record as two digits, so 1 gives "01"; num_caisse is reset to -1 so no caisse from the
        ' previous régime remains.
        num_regime = VB6.GetItemData(cregime, cregime.SelectedIndex)
        VITALE.assure.Fields(VITALE_CODE_REGIME) = VB6.Format(num_regime, "00")
        num_caisse = -1

        ccaisse.Items.Clear()
        ' Each caisse code is both the text and, through CInt, the item data, so every code
        ' returned must be numeric or CInt raises an exception.
        liste_caisses = Interface_entree_librairie.getCaissesDeRegime(num_regime)
        For i As Integer = 0 To liste_caisses.Count - 1
            ccaisse.Items.Add(New VB6.ListBoxItem(liste_caisses(i), CInt(liste_caisses(i))))
        Next

        ' Two fixed entries follow the régime's caisses; index 0 then picks the first listed
        ' caisse, or "???" with data 0 when the régime has none.
        ccaisse.Items.Add(New VB6.ListBoxItem("???", 0))
        ccaisse.Items.Add(New VB6.ListBoxItem("349", 349))
        ccaisse.SelectedIndex = 0
        '--- pas de reference pour la caisse , l'adressse....

        '--- chargement des gestions pour ce regime
        cgestion.Items.Clear()
        nRegime = num_regime
        ' The seek uses the code_regime index; when no row carries this régime, the rows of régime
        ' 0 are listed instead.
        IndexEnr(gestion, "code_regime")
        SeekEnr(gestion, "=", nRegime, Nothing, Nothing, Nothing, Nothing)
        If NoMatch(gestion) Then
            nRegime = 0
            SeekEnr(gestion, "=", nRegime, Nothing, Nothing, Nothing, Nothing)
        End If

        ' The loop relies on index order keeping each régime's rows together: it stops at the
        ' first row with another code, and it lists nothing when the blank régime (num_regime 0)
        ' is selected, even after the fallback.
        Do Until gestion.NoMatch Or gestion.EOF Or num_regime = 0
            If gestion.Fields("code_regime").Value <> nRegime Then Exit Do
            cgestion.Items.Add(New VB6.ListBoxItem(gestion.Fields("code_gestion").Value + " - " + gestion.Fields("nom").Value, gestion.Fields("num").Value))
            gestion.MoveNext()
        Loop
        ' A blank entry with data 0 always closes the list, so index 0 selects either the first
        ' gestion or this blank.
        cgestion.Items.Add(New VB6.ListBoxItem("", 0))
        cgestion.SelectedIndex = 0

        ' The exemption list is rebuilt only when an item is selected, because GetItemData needs a
        ' valid index.
        If cregime.SelectedIndex > -1 Then init_cLibExo(cLibExo, VB6.GetItemData(cregime, cregime.SelectedIndex))
        maj_bouton()
    End Sub

    Private Sub date_naiss_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_naiss.TextChanged
        maj_bouton()
    End Sub
    ''' <summary>
    ''' The text on entry is kept in Tag so that date_naiss_Leave can restore it.
    ''' </summary>
    Private Sub date_naiss_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_naiss.Enter
        date_naiss.Tag = date_naiss.Text
    End Sub
    Private Sub date_naiss_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_naiss.Leave
        ' When date_cntl returns 0, the previous text comes back and focus stays in the field, so
        ' the user cannot leave with a rejected date.
        If date_cntl(date_naiss, False, True, False, False, True, False, "") = 0 Then
            date_naiss.Text = CStr(date_naiss.Tag)
            date_naiss.Focus()
        End If
        maj_bouton()
    End Sub

    Private Sub date_piece_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_piece.TextChanged
    End Sub
    Private Sub date_piece_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_piece.Enter
        date_piece.Tag = date_piece.Text
    End Sub
    Private Sub date_piece_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_piece.Leave
        ' Same restore-and-refocus pattern as the birth date, with its own date_cntl flags.
        If date_cntl(date_piece, False, True, False, Nothing, False, False, "") = 0 Then
            date_piece.Text = CStr(date_piece.Tag)
            date_piece.Focus()
        End If
        maj_bouton()
    End Sub
    ''' <summary>
    ''' Has no Handles clause; checking entry 1 or 2 copies its state onto entry 0, and Value is
    ''' never read.
    ''' </summary>
    Private Sub droits_amc_Click(ByRef Index As Short, ByRef Value As Short)
        If Index = 1 Or Index = 2 Then droits_amc(0).CheckState = droits_amc(Index).CheckState
        maj_bouton()
    End Sub

    Private Sub droits_amo_Click(ByRef Index As Short, ByRef Value As Short)
        ' Only entry 1 drives entry 0 here.
        If Index = 1 Then droits_amo(0).CheckState = droits_amo(1).CheckState
        maj_bouton()
    End Sub

    ''' <summary>
    ''' Each item shows "code:libelle", ordered by the num index, with Val(num) as item data;
    ''' MoveFirst runs before any EOF test, so the table must hold at least one row.
    ''' </summary>
    Public Sub init_ccodeSTS(ByRef Combo1 As System.Windows.Forms.ComboBox)

        Dim rs As Recordset = Nothing

        Combo1.Items.Clear()
        ouverturetable(db_com, rs, "ssv_code_STS", 0, False, "")
        IndexEnr(rs, "num")
        rs.MoveFirst()
        While Not rs.EOF
            Combo1.Items.Add(New VB6.ListBoxItem(rs.Fields("code").Value & ":" & rs.Fields("libelle").Value, Val(rs.Fields("num").Value)))
            rs.MoveNext()
        End While
        rs.Close()
    End Sub
    Public Sub frmiris_Activated()
        Call DebutFormActivate(Me)

        ' The flag is set only around these two fills; t_ident_mutuelle_TextChanged and
        ' t_num_ss_TextChanged return early while it is set.
        flg_maj_ecran = True
        Call init_cnature(cnature)
        Call init_cmutuelle(Mutuelle, cmutuelle)
        flg_maj_ecran = False
        Call init_cindicateur(cindic, False)

        init_ccodeSTS(cSTS)

        Call init_caccord(caccord)

        Call maj_ecran()
        ssv_ecrans.ForcePassageEcranConsult = True 'permet le passage en écran consult lors du clic sur bouton 'retour', avant une consultation
        Call sel_combo(CMedTrait, CMedTrait.Text)
        Call FinFormActivate(Me, False)
    End Sub
    ''' <summary>
    ''' Fills every lookup list, then sets which controls can be used. Only when chargementInitial
    ''' is True does it also select the tab and run frmiris_Activated, after clearing flg_maj_ecran.
    ''' </summary>
    Public Sub rechargerEcran(ByVal chargementInitial As Boolean)

        Dim rs, rs1 As Recordset
        Dim i As Integer

        ' When IMT is active, the info button is enabled with a tooltip and icon, and frmMedecin
        ' is placed at a fixed screen position; otherwise only the IMT button image changes.
        If IMTservice.imt_active() Then
            Dim toolTip1 As New ToolTip()
            toolTip1.SetToolTip(btnInfosIMT, "Infos Complémentaires")
            btnInfosIMT.Enabled = True
            btnInfosIMT.BackgroundImage = System.Drawing.SystemIcons.Information.ToBitmap
            btnInfosIMT.BackgroundImageLayout = ImageLayout.Center
            frmMedecin.StartPosition = FormStartPosition.Manual
            frmMedecin.Location = New Point(1500, 300)
        Else
            btnIMT.BackgroundImage = My.Resources.imti_desactive
        End If

        rs = Nothing
        rs1 = Nothing
        Call DebutFormLoad(Me, Not chargementInitial)
        flg_maj_ecran = True

        ' The three entries carry item data 0, 1 and 2; the third is added as a plain string, so
        ' its data is set afterwards through the returned index.
        With cimmatriculation
            .Items.Add(New VB6.ListBoxItem("", 0))
            .Items.Add(New VB6.ListBoxItem("Assuré", 1))
            i = .Items.Add("Ayant droit")

            VB6.SetItemData(cimmatriculation, i, 2)
        End With
        Call ouverturetable(db_com, rs1, "ssv_qualite_base", 4, False, "")

        Call inicombo(cqualite, rs1, "nom", "num", Nothing, Nothing, Nothing, Nothing, False, False)
        ' Adds a two-digit prefix to the qualité labels: items 0 to 6 get their own index ("00-"
        ' to "06-"), items 7 and 8 get index minus one ("06-", "07-"), so the list must hold at
        ' least nine rows.
        If encoursagrement Then
            For i = 0 To 6
                cqualite.Items(i).itemstring = (i).ToString.PadLeft(2, "0") & "-" & cqualite.Items(i).itemstring
            Next
            For i = 7 To 8
                cqualite.Items(i).itemstring = (i - 1).ToString.PadLeft(2, "0") & "-" & cqualite.Items(i).itemstring
            Next
        End If
        ' The blank entry (data -1) is inserted after the prefixing, so the indexes above refer to
        ' the recordset order.
        cqualite.Items.Insert(0, New VB6.ListBoxItem(" ", -1))

        Call ouverturetable(db_com, rs1, "ssv_ald_base", 4, False, "")
        Call inicombo(cald_ssv, rs1, "nom", "num", Nothing, Nothing, Nothing, Nothing, False, False)
        cald_ssv.Items.Insert(0, New VB6.ListBoxItem(" ", -1))

        Call ouverturetable(db_com, rs1, "ssv_regime_base", 4, False, "")
        cregime.Items.Add(New VB6.ListBoxItem("", 0))
        ' Only régimes whose phase field is True are offered, shown as "01 - name" with num as
        ' item data, after a blank entry with data 0.
        Do While Not rs1.EOF
            If rs1.Fields("phase").Value = True Then
                cregime.Items.Add(New VB6.ListBoxItem(VB6.Format(rs1.Fields("num").Value, "00") & " - " + rs1.Fields("nom").Value, rs1.Fields("num").Value))
            End If
            rs1.MoveNext()
        Loop

        ' The gestion recordset stays open here so that cregime_SelectedIndexChanged can seek in
        ' it later.
        Call ouverturetable(db_com, gestion, "ssv_gestion_base", 0, False, "")
        init_cMedReferent(medecin_carnet)

        For i = 0 To medald.Count - 1
            init_cMedReferent(medald(i))
        Next i

        init_cMedTraitant(CMedTrait)
        boite_load(caisse_amo, "pat_b_caisse")

        ' Confidential entry is shown only when the current doctor is the holder and
        ' VersionTeltarex is not 0.
        If Medecin.NumMedecinTitulaire = Medecin.NumMedecin And VersionTeltarex <> 0 Then
            confidentiel.Visible = True
        Else
            confidentiel.Visible = False
        End If

        '--- si fse actif ....pas de saisie!!!

        If (ssv_ecrans.mode_fse_patient <> structures_publiques_fse.eMode_fse.Teletransmission) And (ssv_ecrans.mode_fse_patient <> structures_publiques_fse.eMode_fse.FSE_Degradee) And Not Strfse.facfse.ident.avecAdr And Not structures_publiques_cartevitale.vitale_presente Then
            ' Outside teletransmission and degraded mode, with no rights from the ADR service or a
            ' Vitale card read, all controls are switched. Then only the claim-mode choices, ALD and
            ' AMO are turned back on. Paper is always allowed, and electronic needs a CPS card.
            controlsUtil.switchAllControls(Me.Controls)
            fse_secu.Enabled = False
            fse_iris.Enabled = Medecin.flg_cps
            fse_papier.Enabled = True
            x_ald.Enabled = True
            lamo.Enabled = True
        Else
            ' Offered again when the screen, kept hidden, was shown before without a card.
            fse_secu.Enabled = True
            ' In degraded mode a card of type "02" cannot use teletransmission.
            If (ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.FSE_Degradee) Then
                If Medecin.type_carte = "02" Then fse_secu.Enabled = False
            End If
            ' With ADR rights, the ALD and AMO controls are locked; without them they stay
            ' editable.
            If Strfse.facfse.ident.avecAdr Then
                x_ald.Enabled = False
                lamo.Enabled = False
            Else
                x_ald.Enabled = True
                lamo.Enabled = True
            End If
        End If

        pas_cps.Visible = Not Medecin.flg_cps
        pas_vitale.Visible = Not vitale_presente
        ' The AMO and AMC labels say the rights come from the card only when a card is present.
        If vitale_presente Then
            lamo.Text = lamo.Text & " sur carte Vitale"
            lamc.Text = lamc.Text & " sur carte Vitale"
        Else
        End If

        ' The coverage code can be typed only without a card; its background is white when
        ' editable and grey when locked.
        t_code_couverture.Enabled = Not vitale_presente
        If t_code_couverture.Enabled Then
            t_code_couverture.BackColor = ColorTranslator.FromOle(&HFFFFFF)        'BackColor = 16777215
        Else
            t_code_couverture.BackColor = ColorTranslator.FromOle(&H808080)        'BackColor = 8421504
        End If

        init_cpieceAMC()
        ouverturetable(db_com, rs, "ssv_type_service", 0, False, "")
        Call inicombo(Ctypeservice, rs, "nom", "num", Nothing, Nothing, Nothing, Nothing, False, False)

        rs.Close()
        rs = Nothing
        If chargementInitial Then
            select_tab()
        End If

        flg_maj_ecran = False

        ' frmiris_Activated sets and clears flg_maj_ecran itself, so it runs after the flag is
        ' cleared here.
        If chargementInitial Then
            frmiris_Activated()
        End If

    End Sub
    Public Sub frmiris_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Any exception from chargeald_cim is discarded so the screen still loads.
        Try
            Call BBasFrmOrdonnance.chargeald_cim()

        Catch ex As Exception
        End Try

        Call rechargerEcran(True)
    End Sub
    Public Sub frmiris_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call FinFormUnload(Me)

    End Sub

    Private Sub fse_iris_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fse_iris.Click
        ' Each mode button only sets mode_fse_patient and refreshes the buttons; fse_secu_Click
        ' also passes the new mode to the transmission interface.
        ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.POSTPAYE
        maj_bouton()

    End Sub
    Private Sub fse_papier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fse_papier.Click
        ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.FSE_Papier
        maj_bouton()
    End Sub
    Private Sub fse_visite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fse_visite.Click
        ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.FSE_VISITE
        ' Only this handler sets FlgSesamVisite, and none of the handlers here clears it.
        FlgSesamVisite = True
        maj_bouton()
    End Sub
    Private Sub fse_secu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fse_secu.Click
        ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.Teletransmission
        interface_entree_Transmission.setModeFseEnCours(ssv_ecrans.mode_fse_patient)
        maj_bouton()
    End Sub

    Private Sub l_ident_mutuelle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles l_ident_mutuelle.Click
        Dim Index As Short = l_ident_mutuelle.GetIndex(eventSender)

        interface_generale_TransCAM.gereTopParcours()

        ' The third argument is True only when the work-accident régime field equals "08".
        Interface_entree_librairie.recalculMontantsFse(True, True, Strfse.facfse.ident.regime_accident_de_travail = "08")

    End Sub

    Private Sub gererRetour(ByVal verifierComplementaire As Boolean)
        Dim jmois As String

        If date_naiss.Text = "" Then
        Else
            ' Characters 4 and 5 are taken as the month, which assumes a dd/mm/yyyy layout:
            ' "12/00/1980" gives "00" and is refused. An empty date skips the check.
            jmois = Mid(date_naiss.Text, 4, 2)
            '--- si c'est une date il faudra faire appel a une fonction
            If Not IsNumeric(jmois) Or jmois = "00" Then
                MessageBox.Show("Date de Naissance Invalide : " & date_naiss.Text)
                Exit Sub
            End If
        End If

        ' fseTLA is True only in visit mode.
        Strfse.facfse.ident.fseTLA = (ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.FSE_VISITE)

        'si une condition d'erreur, on ne quitte pas la fenetre...
        If Not maj_enr(True, verifierComplementaire) Then Exit Sub

        ' The form is hidden, not closed, so the caller can read action and retour from the same
        ' instance.
        action = "termine"
        retour = "ok"
        Me.Hide()
    End Sub
    Private Sub brETOUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRetour.Click
        gererRetour(True)
    End Sub
    Private Sub SSALDPapier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSALDPapier.Click
        ' Unchecked clears the ALD choice and sets aldfse to "N"; checked selects ALD, forces it
        ' for the beneficiary and sets "O". The consult screen's first choice box is kept in step
        ' either way.
        If Not SSALDPapier.Checked Then
            'a cocher si good mais erreur = pointe mise ou pas d'ALD = Renseignement juste
            SelItem(0, cald_ssv, 0)
            Strfse.facfse.ident.aldfse = "N"
            CType(frmconsult._choix_0, CheckBox).Checked = False
        Else
            SelItem(1, cald_ssv, 0)
            interface_entree_vitale.ForcageAld(benec, False)
            Strfse.facfse.ident.aldfse = "O"
            CType(frmconsult._choix_0, CheckBox).Checked = True
        End If
        ' The patient preference mirrors aldfse, so "O" gives code_ald "1" and anything else gives
        ' "0".
        interface_generale_TransCAM.preferencesPatient.code_ald = IIf(Strfse.facfse.ident.aldfse = "O", "1", "0")
        maj_bouton()
    End Sub
    Private Sub SSServAMOPapier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSServAMOPapier.Click
        ' The AMO service start date, end date and code can be entered only while the box is
        ' checked.
        TdatedebAMO.Enabled = SSServAMOPapier.Checked
        TdatefinAMO.Enabled = SSServAMOPapier.Checked
        TCodeServAMO.Enabled = SSServAMOPapier.Checked
    End Sub
    Private Sub t_code_couverture_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles t_code_couverture.TextChanged
        If Len(t_code_couverture.Text) > 0 Then
            ' Only the first digit picks the ALD entry: "31234" selects through Val("3") = 3.
            SelItem(Val(Strings.Left(t_code_couverture.Text, 1)), cald_ssv, 0)
        End If
        maj_bouton()
    End Sub

    Private Sub t_code_couverture_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles t_code_couverture.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)
        ' Backspace always passes; any other key is dropped once the text holds 5 characters, and
        ' non-digits are dropped too, so "a" (97) is refused.
        If keyascii <> 8 Then
            If Len(t_code_couverture.Text) >= 5 Then keyascii = 0
        End If
        If (keyascii < 48 Or keyascii > 57) And keyascii <> 8 Then keyascii = 0
        eventArgs.KeyChar = Chr(keyascii)
        If keyascii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub t_ident_mutuelle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles t_ident_mutuelle.TextChanged
        If flg_maj_ecran Then
            Exit Sub
        End If
        ' With AMC checked, the text becomes the contract and the conversion button is enabled
        ' only while it is not empty; clear_AMC_field runs whatever the AMC state.
        If AMC.CheckState <> CheckState.Unchecked Then
            ssv_ecrans.parametresComplementaire.parametres.contrat = t_ident_mutuelle.Text
            If t_ident_mutuelle.Text <> "" Then
                bConv.Enabled = True
            Else
                bConv.Enabled = False
            End If

        Else
        End If
        clear_AMC_field()
        maj_bouton()
    End Sub
    Private Sub t_ident_mutuelle_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles t_ident_mutuelle.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)
        ' CheckState is used as a Boolean, so checked or indeterminate allows 10 characters with
        ' "A", while unchecked allows 9 with "N".
        If AMC.CheckState Then
            ctrl_texte_keypress(t_ident_mutuelle, keyascii, 10, "A", 0, 0)
        Else
            ctrl_texte_keypress(t_ident_mutuelle, keyascii, 9, "N", 0, 0)
        End If
        ' Enter stores the contract, reloads the mutuelle list and selects the entry whose value
        ' matches Val of the contract.
        If keyascii = 13 Then
            ssv_ecrans.parametresComplementaire.parametres.contrat = t_ident_mutuelle.Text
            init_cmutuelle(Mutuelle, cmutuelle)
            SelItem(Val(ssv_ecrans.parametresComplementaire.parametres.contrat), cmutuelle, -1)
        End If
        eventArgs.KeyChar = Chr(keyascii)
        If keyascii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub t_num_ss_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles t_num_ss.TextChanged
        'si numero de securite complet, on force le focus dans la cle pour controle
        'le recalcul de la cle ne doit etre que sur focusout
        If flg_maj_ecran = True Then Exit Sub
        maj_bouton()
        ' 18 characters is taken as a complete formatted number, so focus moves to the key field;
        ' the key is recomputed only on leaving that field.
        If Len(t_num_ss.Text) = 18 Then t_num_ss_cle.Focus()
    End Sub
    Private Sub t_num_ss_cle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles t_num_ss_cle.TextChanged
        maj_bouton()
    End Sub
    Private Sub t_num_ss_cle_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles t_num_ss_cle.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)

        ' The key holds at most 2 characters; further keys beep and are dropped, but Backspace
        ' still passes.
        If Len(t_num_ss_cle.Text) >= 2 And keyascii <> 8 Then
            keyascii = 0
            sp_beep()
        End If
        eventArgs.KeyChar = Chr(keyascii)
        If keyascii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub t_num_ss_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles t_num_ss.KeyPress
        Dim keyascii As Short = Asc(eventArgs.KeyChar)
        Dim accepte As Boolean
        ' Digits and Backspace are accepted anywhere; a or b is uppercased and accepted only when
        ' the caret is at position 9.
        If (keyascii >= 48 And keyascii <= 57) Then
            accepte = True
        End If
        If keyascii = 8 Then accepte = True
        If keyascii = 97 Then keyascii = 65
        If keyascii = 98 Then keyascii = 66
        If keyascii = 65 And t_num_ss.SelectionStart = 9 Then accepte = True
        If keyascii = 66 And t_num_ss.SelectionStart = 9 Then accepte = True
        If Not accepte Then keyascii = 0
        eventArgs.KeyChar = Chr(keyascii)
        If keyascii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub t_num_ss_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles t_num_ss.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 leaves the modifier bits (Shift 1, Control 2, Alt 4), so the
        ' test on 2 means Control.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.F5 Then Exit Sub
        Dim chaine As String
        Dim pos_curs As Short
        pos_curs = t_num_ss.SelectionStart
        Select Case KeyCode
            ' Control with Left, Right or C copies the whole number to the clipboard.
            Case System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.C
                If (Shift And 2) > 0 Then
                    My.Computer.Clipboard.SetText(t_num_ss.Text)
                End If


            Case System.Windows.Forms.Keys.Back
                ' After Backspace the text is compacted and reformatted, and the caret goes back
                ' to where it was.
                chaine = comp_num_ss((t_num_ss.Text))
                t_num_ss.Text = AffichageFormatNumSecu(chaine)
                t_num_ss.SelectionStart = pos_curs

            Case System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.D9, System.Windows.Forms.Keys.NumPad0 To System.Windows.Forms.Keys.NumPad9
                chaine = comp_num_ss((t_num_ss.Text))
                t_num_ss.Text = AffichageFormatNumSecu(chaine)
                'Fin de chaine
                Do Until t_num_ss.Text = ""
                    ' Mid is 1-based while SelectionStart is 0-based, so this reads the character
                    ' just left of the caret and moves the caret forward while it is a space or
                    ' "/". If pos_curs is 2 and the second character is a space, the caret goes to
                    ' 3.
                    If Mid(t_num_ss.Text, pos_curs, 1) = " " Or Mid(t_num_ss.Text, pos_curs, 1) = "/" Then pos_curs = pos_curs + 1 Else Exit Do
                Loop
        End Select
        t_num_ss.SelectionStart = pos_curs
    End Sub
    Private Sub T_origine_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles T_origine.TextChanged
        maj_bouton()
    End Sub

End Class
