Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Etat civil du patient ouvert (écran 200) : identité, naissance, sécurité sociale, adresse et
''' téléphones de patient_data. « Nouveau » crée un dossier (InitPatient(0), annulé tant qu'il
''' n'est pas enregistré), « Rechercher » en ouvre un autre, « Sécu / Mutuelle » passe à
''' l'écran des droits (frmiris).
''' </summary>
Partial Friend Class frmfpatient

    Public KEcran As Double
    Public KEcranHorizontal As Double
    Public ModeForm As Short
    Public n_data As Integer
    Private NumFrmRetour As Short
    Private chargement As Boolean

    ''' <summary>
    ''' Ecarts entre la carte Vitale et le service ADR repris pour le dossier (maj_ald...).
    ''' </summary>
    Public differencesAdrFrm As New Teleservices.structures_publiques_cartevitale.parametresDegradeStructure

    Private Sub frmfpatient_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)
        For Each c As Control In tout.Controls
            If TypeOf c Is TextBox Then AddHandler c.TextChanged, AddressOf champ_TextChanged
        Next
        AddHandler _sexe_0.CheckedChanged, AddressOf champ_TextChanged
        AddHandler _sexe_1.CheckedChanged, AddressOf champ_TextChanged
    End Sub

    Public Sub factivate()
        DebutFormActivate(Me)
        Select Case CStr(RemplaceNull(tampon(0), ""))
            Case "init" : ModeForm = 1
            Case "modif" : ModeForm = 2
            Case "edit" : ModeForm = 3
        End Select
        NumFrmRetour = FrmMdi.maj_frm(Me, -1, "menu_administratif_etat_civil", True)
        FinFormActivate(Me, True)
        maj_ecran()
    End Sub

    Private Sub frmfpatient_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        FinFormDeactivate(Me, "menu_administratif_etat_civil")
    End Sub

    Private Sub frmfpatient_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        FinFormUnload(Me)
    End Sub

    Private Sub frmfpatient_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = e.KeyCode
        gestion_clavier(KeyCode, Me)
    End Sub

    ''' <summary>
    ''' Affiche le dossier patient.NumPatient (rien pour le dossier 1, « aucun patient »).
    ''' </summary>
    Public Sub maj_ecran()
        chargement = True
        n_data = patient.NumPatient
        If n_data > 1 AndAlso tbPatient IsNot Nothing AndAlso SelEnrTb(n_data, tbPatient, IdErreurSelEnrTb, "") Then
            For Each c As Control In tout.Controls
                If TypeOf c Is TextBox Then c.Text = BasChaine.Reduc(tbPatient.Fields(c.Name).Value, 0)
            Next
            Dim sexe As Short = CShort(Val(RemplaceNull(tbPatient.Fields("sexe").Value, 0)))
            _sexe_0.Checked = (sexe = 1 Or sexe = 4)
            _sexe_1.Checked = (sexe = 2 Or sexe = 3 Or sexe = 5)
            tout.Text = "Etat civil : dossier n° " & n_data
        Else
            n_data = 0
            For Each c As Control In tout.Controls
                If TypeOf c Is TextBox Then c.Text = ""
            Next
            _sexe_0.Checked = False
            _sexe_1.Checked = False
            tout.Text = "Etat civil : aucun dossier ouvert"
        End If
        chargement = False
        ctrl_num_ss()
        enregistre.Enabled = False
        maj_boutons()
    End Sub

    Private Sub maj_boutons()
        Dim ouvert As Boolean = n_data > 1
        Dim modifiable As Boolean = ouvert And ModeForm <> 3
        For Each c As Control In tout.Controls
            If TypeOf c Is TextBox Then CType(c, TextBox).ReadOnly = Not modifiable
        Next
        _sexe_0.Enabled = modifiable
        _sexe_1.Enabled = modifiable
        ajoute.Enabled = ModeForm <> 3 And Not flg_not_init_var_debut
        annule.Enabled = enregistre.Enabled
        securite.Enabled = ouvert
        bADR.Enabled = ouvert
    End Sub

    Private Sub champ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If chargement Or n_data <= 1 Or ModeForm = 3 Then Exit Sub
        If sender Is num_ss Then ctrl_num_ss()
        enregistre.Enabled = Trim(nom.Text) <> ""
        annule.Enabled = True
    End Sub

    ' Un numéro complet (13 chiffres et la clé) dont la clé ne correspond pas s'affiche en rouge.
    Private Sub ctrl_num_ss()
        Dim s As String = Replace(num_ss.Text, " ", "")
        If Len(s) = 15 AndAlso IsNumeric(Strings.Left(s, 13)) AndAlso calcul_cle_ss(Strings.Left(s, 13)) <> Strings.Right(s, 2) Then
            num_ss.ForeColor = Color.Red
        Else
            num_ss.ForeColor = SystemColors.WindowText
        End If
    End Sub

    ''' <summary>
    ''' Ecrit l'écran dans patient_data ; le dossier cesse d'être annulé (dossier créé par
    ''' « Nouveau »).
    ''' </summary>
    Public Sub maj_enr()
        If n_data <= 1 Or ModeForm = 3 Then Exit Sub
        If Trim(nom.Text) = "" Then
            MsgBox("Le nom du patient est obligatoire.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If date_nais.Text <> "" And Not IsDate(date_nais.Text) And InStr(date_nais.Text, "?") = 0 Then
            MsgBox("La date de naissance n'est pas valide (jj/mm/aaaa).", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim sexe As Short = 0
        If _sexe_0.Checked Then sexe = 1
        If _sexe_1.Checked Then sexe = 2
        Dim ss As String = Replace(num_ss.Text, " ", "")
        ' Sans choix, le sexe se lit sur le premier chiffre du numéro de sécurité sociale.
        If sexe = 0 And Len(ss) = 15 And (Strings.Left(ss, 1) = "1" Or Strings.Left(ss, 1) = "2") Then sexe = CShort(Strings.Left(ss, 1))
        If IsDate(date_nais.Text) Then date_nais.Text = CDate(date_nais.Text).ToString("dd/MM/yyyy")

        SelEnrTb(n_data, tbPatient, IdErreurSelEnrTbMessage, "")
        tbPatient.Edit()
        For Each c As Control In tout.Controls
            If TypeOf c Is TextBox Then CtrlChampText(tbPatient, c.Name, If(c Is num_ss, ss, Trim(c.Text)))
        Next
        tbPatient.Fields("sexe").Value = sexe
        tbPatient.Fields("annule").Value = False
        tbPatient.Fields("date_modif").Value = Now
        tbPatient.Update()

        ' Le patient en mémoire (nom, âge, sexe des ordonnances) suit le dossier enregistré.
        InitPatientOrdo(n_data, patient)
        ' Un nouveau dossier enregistré devient celui du DMP, comme un dossier ouvert (InitPatient).
        If nouveauPatient Then
            nouveauPatient = False
            If structures_publiques_cartevitale.benec = 0 Then initialisationPatientCourant() Else initialisationPatientDMP()
        End If
        maj_FrmMdi_caption()
        frmpensebete.maj_texte_pensebete()
        enregistre.Enabled = False
        annule.Enabled = False
    End Sub

    Public Sub enregistre_Click()
        enregistre_Click1(enregistre, New System.EventArgs())
    End Sub

    Private Sub enregistre_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles enregistre.Click
        If Not enregistre.Enabled Then Exit Sub
        maj_enr()
        maj_boutons()
    End Sub

    Public Sub annule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub

    ''' <summary>
    ''' Nouveau dossier : InitPatient(0) le crée (annulé jusqu'au premier enregistrement) et
    ''' l'ouvre.
    ''' </summary>
    Public Sub ajoute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ajoute.Click
        If Not ajoute.Enabled Then Exit Sub
        If enregistre.Enabled Then maj_enr()
        tmp_nomPatient = ""
        tmp_dateNaissancePatient = ""
        tmp_numSSPatient = ""
        NumPatientSaisie = InitPatient(0, Medecin.NumMedecin, False)
        maj_ecran()
        nom.Focus()
    End Sub

    Private Sub rechercher_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rechercher.Click
        If enregistre.Enabled Then maj_enr()
        AffichageFrm(frmRPatient, Nothing, False)
        If frmRPatient.FlgNouveau Then
            ajoute_Click(ajoute, e)
        ElseIf NumPatientSaisie > 1 Then
            NumPatientSaisie = InitPatient(NumPatientSaisie, Medecin.NumMedecin, False)
            maj_ecran()
        End If
    End Sub

    Private Sub securite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles securite.Click
        ModifDansEcranIris("amo")
    End Sub

    ''' <summary>
    ''' Ouvre l'écran des droits (frmiris) sur l'onglet demandé ("ssv", "amo", "amc", "ald",
    ''' "carnet", "confidentiel"), après avoir enregistré l'état civil si FlgEnregistre.
    ''' </summary>
    Public Sub ModifDansEcranIris(ByVal Onglet As String, Optional ByVal FlgEnregistre As Boolean = True)
        If FlgEnregistre AndAlso enregistre.Enabled Then maj_enr()
        ' Le bénéficiaire de la carte Vitale lue que l'état civil du dossier désigne.
        choisirBeneficiaireDuDossier(n_data)
        frmiris.NomOnglet = Onglet
        AffichageFrm(frmiris, Nothing, False)
        If Me.Visible Then maj_ecran()
    End Sub

    ''' <summary>
    ''' Complémentaire du patient : onglet AMC de frmiris ; avec FlgQrCode, le QR code de carte
    ''' de tiers payant qui vient d'être lu y est reporté.
    ''' </summary>
    Public Sub afficherAMC(ByVal FlgQrCode As Boolean)
        If FlgQrCode Then AddHandler frmiris.Activated, AddressOf iris_qr_code
        ModifDansEcranIris("amc")
    End Sub

    Private Sub iris_qr_code(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler CType(sender, Form).Activated, AddressOf iris_qr_code
        CType(sender, frmiris).retour_qr_code()
    End Sub

    ''' <summary>
    ''' Reprise d'un volet de synthèse médicale (document CDA du DMP) dans le dossier :
    ''' antécédents, pathologies, allergies et traitements choisis dans l'écran VSM.
    ''' </summary>
    Public Sub integrerVSM(ByVal FlgNouveauPatient As Boolean, ByVal NumPatientVSM As Integer)
        If NumPatientVSM <= 1 Then NumPatientVSM = patient.NumPatient
        If NumPatientVSM <= 1 Then Exit Sub
        Using dlg As New OpenFileDialog
            dlg.Title = "Volet de synthèse médicale à intégrer"
            dlg.Filter = "Document CDA (*.xml)|*.xml|Tous les fichiers|*.*"
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim f As New Teleservices.VSM
            f.cda = Teleservices.CDAReader.getBinaryFileFromCDA(dlg.FileName)
            f.integ_bd = db_pat
            f.num_patient = NumPatientVSM
            f.IntegrerMethode = AddressOf IntegrerVSM_teltarex_base
            f.creerStructureDonneesVSM_Methode = AddressOf creerStructureDonneesVSM_Base
            f.ShowDialog()
            If f.okIntegration And Me.Visible Then maj_ecran()
        End Using
    End Sub

    ''' <summary>
    ''' Droits du patient par le service ADR (carte CPS présente) ; la réponse revient dans
    ''' retour_adr_form.
    ''' </summary>
    Private Sub bADR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bADR.Click
        Dim adrActive, lancer As Boolean
        If enregistre.Enabled Then maj_enr()
        ' Une demande pour le patient ouvert : la réponse d'une demande précédente (initialiserAdr
        ' ne lance l'ADR que d'un statut pasInit) ne l'empêche pas.
        Teleservices.Structures_publiques_services.statutAdr = Teleservices.Structures_publiques_services.statutAdrType.pasInit
        initialiserAdr(adrActive, False, lancer)
        If Not adrActive Then
            Label_ADR.Text = "Service ADR indisponible (carte CPS absente ou service désactivé)."
            Exit Sub
        End If
        ' Les données de carte du patient courant (celles de sa fiche sans carte Vitale).
        initialisationPatientCourant()
        If lancer Then appel_adr_preparation(Me, Teleservices.structures_publiques_cartevitale.benec)
    End Sub

    Public Sub retour_adr_form(ByVal degrade As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of Boolean)(AddressOf retour_adr_form), degrade)
            Exit Sub
        End If
        ProgressADR.Visible = False
        Label_ADR.Visible = True
        Label_ADR.Text = "ADR : " & Teleservices.Structures_publiques_services.statutAdr.ToString() & If(degrade, " (mode dégradé)", "")
        adrErreurToolTip.SetToolTip(Label_ADR, Label_ADR.Text)
        ' Les droits rendus par l'ADR, tels que la bibliothèque les a lus.
        If Teleservices.Structures_publiques_services.statutAdr = Teleservices.Structures_publiques_services.statutAdrType.valeurs_recuperees_adr Or Teleservices.Structures_publiques_services.statutAdr = Teleservices.Structures_publiques_services.statutAdrType.difference_adr_vitale Then MsgBox(Teleservices.mDifferencesAdr.donneesADRAMOText, MsgBoxStyle.Information, "Droits (ADR)")
        maj_ecran()
    End Sub

    Public Sub retour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles retour.Click
        If enregistre.Enabled Then maj_enr()
        If NumFrmRetour = Val(Me.Tag) Or NumFrmRetour < 200 Then
            appel_frm_menu(204, False)
        Else
            appel_frm_menu(NumFrmRetour, False)
        End If
    End Sub

End Class
