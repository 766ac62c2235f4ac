Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports Teleservices.structures_publiques_cartevitale
Imports ZenveLio
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' Ecran des droits du patient (carte Vitale, AMO, ALD, AMC, parcours de soins) : ce que
' l'écran a changé retourne dans les données de la carte lue et dans la fiche du patient.
Partial Friend Class frmiris

    ' ---------------------------------------------------------------- enregistrement
    ' Les données de l'écran dans la carte lue (VITALE) et dans la fiche du patient. Avec
    ' FlgControle les dates saisies sont contrôlées, avec verifierComplementaire une
    ' complémentaire cochée doit avoir son numéro : une erreur laisse l'écran ouvert (False).
    Private Function maj_enr(ByVal FlgControle As Boolean, ByVal verifierComplementaire As Boolean) As Boolean
        Dim i As Short
        If FlgControle Then
            For Each t As TextBox In New TextBox() {date_naiss, date_amo, date_piece, date_fin_cmu, Date_synthese, date_envoi, TdatedebutAMC, TdatefinAMC}
                If Not DateValide(t) Then Return False
            Next
            For i = 0 To 7
                If Not DateValide(tdate(i)) Then Return False
            Next
            For i = 0 To 2
                If Not DateValide(debald(i)) Or Not DateValide(finald(i)) Then Return False
            Next
        End If
        If verifierComplementaire And AMC.Checked And Trim(t_ident_mutuelle.Text) = "" Then
            MsgBox("Le numéro de l'organisme complémentaire n'est pas renseigné.", MsgBoxStyle.Exclamation, "Complémentaire")
            tabSesam.SelectedIndex = id_tabAMC
            t_ident_mutuelle.Focus()
            Return False
        End If

        ' Identité de l'assuré et du bénéficiaire, lues par maj_ecran dans la carte.
        If VITALE.assure.FieldsCount > 0 Then
            VITALE.assure.Fields(VITALE_NUMERO_IMMAT) = comp_num_ss(t_num_ss.Text)
            VITALE.assure.Fields(VITALE_CLE_MATRICULE) = t_num_ss_cle.Text
            If cregime.SelectedIndex >= 0 Then VITALE.assure.Fields(VITALE_CODE_REGIME) = VB6.Format(VB6.GetItemData(cregime, cregime.SelectedIndex), "00")
            If ccaisse.SelectedIndex >= 0 Then VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = VB6.Format(VB6.GetItemData(ccaisse, ccaisse.SelectedIndex), "000")
            VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = ccentre.Text
        End If
        If VITALE.benef IsNot Nothing AndAlso benec <= UBound(VITALE.benef) AndAlso VITALE.benef(benec).FieldsCount > 0 Then
            VITALE.benef(benec).Fields(VITALE_RANG_GEMELLAIRE) = t_rang.Text
            VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE) = DateCarte(date_naiss.Text, VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))
            If cqualite.SelectedIndex >= 0 Then VITALE.benef(benec).Fields(VITALE_QUALITE) = VB6.Format(VB6.GetItemData(cqualite, cqualite.SelectedIndex), "00")
        End If

        ' Pièce justificative AMO gardée dans les préférences de facturation du patient.
        If cnature.SelectedIndex >= 0 Then preferencesPatient.nature_piece = CStr(VB6.GetItemData(cnature, cnature.SelectedIndex))
        preferencesPatient.date_validite = DateCarte(date_piece.Text, "")
        preferencesPatient.origine_piece_justificative = T_origine.Text

        SqlInit()
        SqlAjout("ssv", comp_patient(), False)
        SqlAjout("ald", comp_ald("ald"), False)
        SqlAjout("amo", comp_ald("amo"), False)
        SqlAjout("amc", comp_ald("amc"), False)
        SqlAjout("carnet", comp_ald("carnet"), False)
        SqlAjout("confidentiel", confidentiel.Text, False)
        SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient, 0, False)
        SelEnrTb(patient.NumPatient, tbPatient, 0, "")
        Return True
    End Function

    ' Date de l'écran au format de la carte (aaaammjj, suivi de ce qui suivait dans l'ancienne).
    Private Function DateCarte(ByVal s As String, ByVal ancien As String) As String
        If Not IsDate(s) Then Return ancien
        Return VB6.Format(CDate(s), "yyyymmdd") & Mid(ancien, 9)
    End Function

    Private Function DateValide(ByVal t As TextBox) As Boolean
        If Trim(t.Text) = "" Or IsDate(t.Text) Then Return True
        MsgBox("La date " & t.Text & " n'est pas valide.", MsgBoxStyle.Exclamation, "Contrôle des dates")
        Dim p As Control = t.Parent
        Do While p IsNot Nothing AndAlso Not TypeOf p Is TabPage
            p = p.Parent
        Loop
        If p IsNot Nothing Then tabSesam.SelectedTab = CType(p, TabPage)
        t.Focus()
        Return False
    End Function

    ' Un champ de la fiche patient relu par decomp_ald, dans le même ordre ; les champs que
    ' l'écran ne montre pas sont repris de la fiche.
    Private Function comp_ald(ByVal NomChamp As String) As String
        Dim s As String = BasChaine.Reduc(tbPatient.Fields(NomChamp).Value, 0)
        Dim c As String = StringUtil.sep0
        Dim ck As Short
        Select Case NomChamp
            Case "ald"
                StringUtil.Extr(s, 0)
                StringUtil.Extr(s, 0)
                c = c & dateExpAld & StringUtil.sep0 & dateRefusAld & StringUtil.sep0 & StringUtil.Extr(s, 0) & StringUtil.sep0
                For ck = 0 To 2
                    c = c & ItemChoisi(cald(ck)) & StringUtil.sep0
                Next
                c = c & medecinAld & StringUtil.sep0 & commentaire.Text & StringUtil.sep0
                For ck = 0 To 2
                    c = c & ItemChoisi(ccim(ck)) & StringUtil.sep0 & debald(ck).Text & StringUtil.sep0 & finald(ck).Text & StringUtil.sep0 & ItemChoisi(medald(ck)) & StringUtil.sep0
                Next
            Case "amo"
                StringUtil.Extr(s, 0)
                StringUtil.Extr(s, 0)
                c = c & date_amo.Text & StringUtil.sep0 & caisse_amo.Text & StringUtil.sep0 & StringUtil.Extr(s, 0) & StringUtil.sep0
            Case "amc"
                c = c & date_fin_cmu.Text & StringUtil.sep0 & camc.Text & StringUtil.sep0
            Case "carnet"
                c = c & Date_synthese.Text & StringUtil.sep0 & date_envoi.Text & StringUtil.sep0 & carnet_caisse.Text & StringUtil.sep0 & ItemChoisi(medecin_carnet) & StringUtil.sep0
                For ck = 0 To 7
                    c = c & tdate(ck).Text & StringUtil.sep0
                Next
        End Select
        Return c
    End Function

    Private Function ItemChoisi(ByVal c As ComboBox) As String
        If c.SelectedIndex < 0 Then Return "0"
        Return CStr(VB6.GetItemData(c, c.SelectedIndex))
    End Function

    ' Numéro de sécurité sociale sans ses espaces ni barres : « 1 23 45 67 890 123 » donne
    ' « 1234567890123 ».
    Private Function comp_num_ss(ByVal s As String) As String
        Return Replace(Replace(s, " ", ""), "/", "")
    End Function

    ' ---------------------------------------------------------------- événements
    ' Télédéclaration du médecin traitant du patient.
    Private Sub BtnDeclaration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnDeclaration.Click
        Teleservices.interface_entree_TLSI.declarationMedecinTraitant(facfse.ident.avecAPCV)
        maj_bouton()
    End Sub

    Private Sub Date_synthese_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Date_synthese.Enter
        Date_synthese.Tag = Date_synthese.Text
    End Sub

    Private Sub Date_synthese_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Date_synthese.Leave
        date_lostfocus(Date_synthese, Nothing, Nothing, Nothing)
    End Sub

    ' Les dates de la complémentaire saisies sont prises pour ses droits, sans celles de la carte.
    Private Sub force_dateAMC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles force_dateAMC.Click
        If force_dateAMC.Checked Then
            If IsDate(TdatedebutAMC.Text) Then ssv_ecrans.parametresComplementaire.parametres.debutValidite = TdatedebutAMC.Text
            If IsDate(TdatefinAMC.Text) Then ssv_ecrans.parametresComplementaire.parametres.finValidite = TdatefinAMC.Text
        End If
        maj_droits_amc(TdatefinAMC.Text)
        maj_bouton()
    End Sub

    ' FSE en mode désynchronisé (signée et transmise plus tard).
    Private Sub fse_desynchro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fse_desynchro.Click
        ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.Desynchronise
        interface_entree_Transmission.setModeFseEnCours(ssv_ecrans.mode_fse_patient)
        maj_bouton()
    End Sub

    ' Au clavier sur le mode papier : les touches de la fenêtre, Entrée valide l'écran.
    Private Sub fse_papier_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles fse_papier.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Call gestion_clavier(KeyCode, Me)
    End Sub

    Private Sub fse_papier_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles fse_papier.KeyPress
        If eventArgs.KeyChar = ChrW(13) Then
            eventArgs.Handled = True
            brETOUR_Click(BRetour, New System.EventArgs())
        End If
    End Sub

    Private Sub fse_papier_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles fse_papier.KeyUp
        maj_bouton()
    End Sub

End Class
