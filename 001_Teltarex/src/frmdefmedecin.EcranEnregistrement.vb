' Edits the doctors held in tbMedecin. The form lists practice holders (numbers that are multiples
' of 100) in cnom, shows the chosen one with maj_ecran and saves it with maj_enr, which also saves
' the edited header (enr_entete) and the edited replacement (enr_remplacant). Replacements of
' holder n_data take the numbers n_data+1 to n_data+99; they are listed in crempla and the one
' shown is tracked by n_rempla. Methods that move tbMedecin to a replacement or reload it select
' n_data again afterwards, so code reading tbMedecin finds the holder. bBloc is raised while
' controls are filled, so change handlers and maj_bouton do nothing until the screen is
' consistent.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' Fiche des médecins (medecin_base de la base commune) : le titulaire choisi dans cnom (numéro
' multiple de 100), ses remplaçants (numéros suivants) dans crempla, ses en-têtes de documents.
Partial Friend Class frmdefmedecin

    ' Remplaçant affiché : son numéro, 0 sans remplaçant, -1 pour un nouveau.
    Private n_rempla As Integer
    ' L'en-tête affiché dans texte a été modifié.
    Private flg_entete_modifie As Boolean

    Public Sub frmdefmedecin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me)
        mem_session = 0
        Cconvention.Items.Clear()
        ini_combo_convention(Cconvention)
        init_cspecialite()
        C_version_teltarex.Items.Clear()
        ' The ItemData values -1 to 4 are what maj_enr stores in num_radiation and what maj_ecran
        ' selects back, so they must keep these values.
        C_version_teltarex.Items.AddRange(New Object() {New VB6.ListBoxItem("Version de démonstration", -1), New VB6.ListBoxItem("Version Secrétaire", 0), New VB6.ListBoxItem("Version Standard", 1), New VB6.ListBoxItem("Version Major", 2), New VB6.ListBoxItem("Version Express", 3), New VB6.ListBoxItem("Version Micro", 4)})
        c_version_compta.Items.Clear()
        ' Only -1 and 1 exist here: a legacy num_radiation without a separator selects -1
        ' (demonstration) in this list.
        c_version_compta.Items.AddRange(New Object() {New VB6.ListBoxItem("Version de démonstration", -1), New VB6.ListBoxItem("Version Standard", 1)})
    End Sub

    Public Sub frmdefmedecin_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub

    ' Les changements faits sont enregistrés (FinFormDeactivate) et le médecin de la session relu.
    Public Sub frmdefmedecin_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        FinFormDeactivate(Me, "")
        ' After FinFormDeactivate has saved any pending changes, the session doctor is reloaded so
        ' the rest of the program sees the edited values; numbers under 100 are not doctors and
        ' are skipped.
        If Medecin.NumMedecin >= 100 Then ssv_ecrans.InitMedecin(Medecin.NumMedecin)
    End Sub

    Private Sub frmdefmedecin_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Call gestion_clavier(KeyCode, Me)
    End Sub

    ' Affichage par l'aiguillage : le titulaire du médecin de la session.
    Public Sub factivate()
        DebutFormActivate(Me)
        If Me.MdiParent IsNot Nothing Then NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)
        ' No holder is current while cnom is rebuilt.
        n_data = -1
        InitCnom(0)
        ' The holder is derived from the session doctor, who may be a replacement. If it is under
        ' 100 and cnom is not empty, the first listed holder is shown instead.
        n_data = CalculNumMedecinTitulaire(Medecin.NumMedecin)
        If n_data < 100 And cnom.Items.Count > 0 Then n_data = VB6.GetItemData(cnom, 0)
        SelItem(n_data, cnom, 0)
        maj_ecran()
        FinFormActivate(Me)
    End Sub

    ' ---------------------------------------------------------------- listes
    ' Les titulaires (numéros multiples de 100) ; un médecin masqué est précédé de « masqué ».
    Private Sub InitCnom(Optional ByVal NumSelection As Integer = 0)
        Dim tb As DAO.Recordset = Nothing
        cnom.Items.Clear()
        ' Walks its own recordset tb, so the position of tbMedecin is not disturbed.
        OuvertureTableClone(tb, tbMedecin)
        IndexEnr(tb, "num")
        SeekEnr(tb, ">=", 100, Nothing, Nothing, Nothing, Nothing)
        Do While Not (tb.EOF Or tb.NoMatch)
            ' Only holders are listed: for example 200 and 300 are added, while 201 (a replacement
            ' of 200) is skipped.
            If tb.Fields("num").Value Mod 100 = 0 Then
                cnom.Items.Add(New VB6.ListBoxItem(item_medecin(tb), CInt(tb.Fields("num").Value)))
            End If
            tb.MoveNext()
        Loop
        tb.Close()
        ' With the default 0 nothing is selected; factivate selects the holder itself afterwards.
        If NumSelection > 0 Then SelItem(NumSelection, cnom, -1)
    End Sub

    Private Function item_medecin(ByVal tb As DAO.Recordset) As String
        Dim s As String = affiche_nom_medecin(BasChaine.Reduc(tb.Fields("nom").Value, 0), BasChaine.Reduc(tb.Fields("prenom").Value, 0), BasChaine.Reduc(tb.Fields("situation").Value, 0))
        ' The marker keeps masked doctors visible in the lists, so they can be reopened and
        ' unmasked.
        If CBool(tb.Fields("annule").Value) Then s = " == masqué ==> " & s
        Return s
    End Function

    ' Les remplaçants du titulaire n_data, précédés de « Nouveau remplaçant » (ItemData -1).
    Private Sub init_crempla()
        Dim tb As DAO.Recordset = Nothing
        crempla.Items.Clear()
        ' Item 0 always stands for a new replacement; crempla_SelectedIndexChanged turns its -1
        ' into n_rempla = -1.
        crempla.Items.Add(New VB6.ListBoxItem("< Nouveau remplaçant >", -1))
        If n_data >= 100 Then
            OuvertureTableClone(tb, tbMedecin)
            IndexEnr(tb, "num")
            ' The search starts just after the holder. For holder 300 it reads 301, 302… and stops
            ' at 400, the next holder.
            SeekEnr(tb, ">", n_data, Nothing, Nothing, Nothing, Nothing)
            Do While Not (tb.EOF Or tb.NoMatch)
                If tb.Fields("num").Value >= n_data + 100 Then Exit Do
                crempla.Items.Add(New VB6.ListBoxItem(item_medecin(tb), CInt(tb.Fields("num").Value)))
                tb.MoveNext()
            Loop
            tb.Close()
        End If
        ' The list is rebuilt with nothing selected, so no replacement is shown; callers that must
        ' keep the current replacement save n_rempla and restore it (see enr_remplacant).
        n_rempla = 0
    End Sub

    ' Spécialités valides des cartes CPS, celles des auxiliaires médicaux pour un cabinet
    ' auxiliaire.
    Private Sub init_cspecialite()
        Dim tb As DAO.Recordset = Nothing
        OuvertureTable(db_com, tb, "ssv_specialite_base", 0, False, "")
        ' The last argument filters the list by the auxiliary state, so CheckAux must be set
        ' before this is called (maj_ecran sets it first).
        inicombo(Cspecialite, tb, "nom", "num", Nothing, Nothing, Nothing, Nothing, True, CheckAux.Checked)
        tb.Close()
    End Sub

    ' ---------------------------------------------------------------- écran
    Sub maj_ecran()
        Dim s As String
        Dim x As String
        ' Raised while the fields are loaded, so TextChanged, CheckedChanged and crempla handlers
        ' neither flag changes nor refresh buttons with half-loaded values.
        bBloc = True
        If n_data >= 100 AndAlso SelEnrTb(n_data, tbMedecin, 0, "") Then
            nom.Text = BasChaine.Reduc(tbMedecin.Fields("nom").Value, 0)
            prenom.Text = BasChaine.Reduc(tbMedecin.Fields("prenom").Value, 0)
            initiales.Text = BasChaine.Reduc(tbMedecin.Fields("initiale").Value, 0)
            adr.Text = BasChaine.Reduc(tbMedecin.Fields("adr").Value, 0)
            CheckAux.Checked = CBool(tbMedecin.Fields("auxiliaire").Value)
            init_cspecialite()
            SelItem(tbMedecin.Fields("num_specialite").Value, Cspecialite, -1)
            SelItem(tbMedecin.Fields("secteur").Value, Cconvention, -1)
            cconvention_SelectedIndexChanged(Cconvention, New System.EventArgs())
            ' The convention handler has run in between, so the holder is selected again before
            ' the remaining fields are read from tbMedecin.
            SelEnrTb(n_data, tbMedecin, 0, "")
            SelItem(tbMedecin.Fields("zone_tarif").Value, ctarif, 0)
            TCaisse.Text = BasChaine.Reduc(tbMedecin.Fields("caisse_PS").Value, 0)
            TSiren.Text = BasChaine.Reduc(tbMedecin.Fields("siren").Value, 0)
            TNumIdentification.Text = BasChaine.Reduc(tbMedecin.Fields("NumIdentification").Value, 0)
            _TNumIdFacture_0.Text = BasChaine.Reduc(tbMedecin.Fields("NumIdFacture").Value, 0)
            s = BasChaine.Reduc(tbMedecin.Fields("situation").Value, 0)
            Tnumsituation.Text = decomp_situation(s, False)
            TLibsituation.Text = decomp_situation(s, True)
            _code_0.Text = BasChaine.Reduc(tbMedecin.Fields("code").Value, 0)
            _code_1.Text = BasChaine.Reduc(tbMedecin.Fields("code_2035").Value, 0)
            prescripteur_ratp.Checked = CBool(tbMedecin.Fields("prescripteur_ratp").Value)
            SAnnuleMedecin.Checked = CBool(tbMedecin.Fields("annule").Value)
            SSAutorisationCpe.Checked = CBool(tbMedecin.Fields("AutorisationCpe").Value)
            SSOptionCoordination.Checked = CBool(tbMedecin.Fields("option_coord").Value)
            checkINS.Checked = CBool(tbMedecin.Fields("AutorisationINS").Value)
            cbDroitsServiceINS.Checked = CBool(tbMedecin.Fields("AutorisationServiceINS").Value)
            tDateDeb.Text = decomp_parcours(BasChaine.Reduc(tbMedecin.Fields("parcours").Value, 0))
            ' decomp_parcours returns the date; the state it leaves in iEtatParcours decides which
            ' of the two exclusive boxes is checked.
            SSNouvelleInstall.Checked = (iEtatParcours = iEtatNouvelleInstall)
            SSSousMedicalise.Checked = (iEtatParcours = iEtatZoneSousMedicalise)
            ' Version et options du logiciel (même lecture que maj_numero_teltarex).
            x = BasChaine.Reduc(tbMedecin.Fields("num_radiation").Value, 0)
            ' A value starting with sep0 holds four items in the order maj_enr writes them:
            ' software version, accounting version, TLA flag, stock flag. Any other value is a
            ' bare software version: "2" selects Version Major, accounting stays on demonstration
            ' and both options are cleared.
            If Strings.Left(x, 1) = StringUtil.sep0 Then
                SelItem(StringUtil.ExtrNum(x, 0), C_version_teltarex, -1)
                SelItem(StringUtil.ExtrNum(x, 0), c_version_compta, -1)
                CheckTLA.Checked = StringUtil.ExtrBool(x, 0)
                CheckStock.Checked = StringUtil.ExtrBool(x, 0)
            Else
                SelItem(Val(x), C_version_teltarex, -1)
                SelItem(-1, c_version_compta, -1)
                CheckTLA.Checked = False
                CheckStock.Checked = False
            End If
        Else
            ' With no valid holder, -1 disables every button that needs a record in maj_bouton;
            ' only the text fields are cleared here.
            n_data = -1
            For Each c As Control In New Control() {nom, prenom, initiales, adr, TCaisse, TSiren, TNumIdentification, _TNumIdFacture_0, Tnumsituation, TLibsituation, _code_0, _code_1, tDateDeb}
                c.Text = ""
            Next
        End If
        tDateDeb.Visible = SSNouvelleInstall.Checked Or SSSousMedicalise.Checked
        labtdate.Visible = tDateDeb.Visible
        init_crempla()
        affiche_remplacant()
        ' No header is selected any more, and a header edited but not yet saved is dropped.
        mem_entete = ""
        flg_entete_modifie = False
        texte.ReadOnly = True
        init_rtf(Me, texte, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False)
        l_en_tete.Text = "En têtes"
        bBloc = False
        maj_bouton()
    End Sub

    Private Sub affiche_remplacant()
        Dim s As String
        bBloc = True
        ' A new replacement (-1) or none (0) shows empty fields.
        If n_rempla > 0 AndAlso SelEnrTb(n_rempla, tbMedecin, 0, "") Then
            nom_rempla.Text = BasChaine.Reduc(tbMedecin.Fields("nom").Value, 0)
            prenom_rempla.Text = BasChaine.Reduc(tbMedecin.Fields("prenom").Value, 0)
            initiales_rempla.Text = BasChaine.Reduc(tbMedecin.Fields("initiale").Value, 0)
            code_rempla.Text = BasChaine.Reduc(tbMedecin.Fields("code").Value, 0)
            _TNumIdFacture_1.Text = BasChaine.Reduc(tbMedecin.Fields("NumIdFacture").Value, 0)
            s = BasChaine.Reduc(tbMedecin.Fields("situation").Value, 0)
            Tnumsituation2.Text = decomp_situation(s, False)
            prescripteur_ratp_rempla.Checked = CBool(tbMedecin.Fields("prescripteur_ratp").Value)
            annule_remplacant.Checked = CBool(tbMedecin.Fields("annule").Value)
            ' tbMedecin is put back on the holder, since later code reads the holder from it.
            If n_data >= 100 Then SelEnrTb(n_data, tbMedecin, 0, "")
        Else
            For Each c As Control In New Control() {nom_rempla, prenom_rempla, initiales_rempla, code_rempla, _TNumIdFacture_1, Tnumsituation2}
                c.Text = ""
            Next
            prescripteur_ratp_rempla.Checked = False
            annule_remplacant.Checked = False
        End If
        bBloc = False
    End Sub

    Private Sub maj_bouton()
        Dim protege As Boolean
        Dim saisieRempla As Boolean
        ' While the screen is being loaded the state is incomplete; maj_ecran calls this once
        ' bBloc is lowered.
        If bBloc Then Exit Sub
        protege = CBool(protection.value)
        _zzz_0.Enabled = Not protege And n_data >= 100
        _zzz_1.Enabled = Not protege And n_data >= 100
        For Each b As Button In New Button() {en_tete_ordo, en_tete_ald, en_tete_lettre, en_tete_tiers, en_tete_banque, en_tete_RGPD}
            b.Enabled = Not protege And n_data >= 100
        Next
        ' Replacement fields can be typed for an existing replacement (>0) or a new one (-1), but
        ' delete and regular replacement need a stored one.
        saisieRempla = n_rempla <> 0
        nom_rempla.Enabled = saisieRempla
        prenom_rempla.Enabled = saisieRempla
        initiales_rempla.Enabled = saisieRempla
        code_rempla.Enabled = saisieRempla
        SupprimerRemplacantBt.Enabled = n_rempla > 0
        ' A regular replacement needs the billing numbers of both the holder and the replacement.
        Regulier.Enabled = n_rempla > 0 And _TNumIdFacture_1.Text <> "" And _TNumIdFacture_0.Text <> ""
        ' debut and precedent move toward the end of cnom (higher index), fin and suivant toward
        ' index 0, so each pair is disabled at its end of the list.
        bouton_doc_debut.Enabled = cnom.SelectedIndex < cnom.Items.Count - 1
        bouton_doc_precedent.Enabled = cnom.SelectedIndex < cnom.Items.Count - 1
        bouton_doc_fin.Enabled = cnom.SelectedIndex > 0
        bouton_doc_suivant.Enabled = cnom.SelectedIndex > 0
        enregistre.Enabled = Not protege And n_data >= 100 And Trim(nom.Text) <> ""
        ' The holder of the session doctor can never be deleted from this form; ctrl_eff_enr
        ' applies the same rule.
        efface.Enabled = Not protege And n_data >= 100 And n_data <> CalculNumMedecinTitulaire(Medecin.NumMedecin)
        ajoute.Enabled = Not protege
        code_key.Enabled = Not protege And n_data >= 100
        l_perso.Enabled = flg_sherpa And Not protege
    End Sub

    ' ---------------------------------------------------------------- enregistrement
    Sub maj_enr()
        ' Nothing is saved without a valid holder that can be selected in tbMedecin.
        If n_data < 100 OrElse Not SelEnrTb(n_data, tbMedecin, 0, "") Then Exit Sub
        EditEnr(tbMedecin)
        tbMedecin.Fields("nom").Value = Trim(nom.Text)
        tbMedecin.Fields("prenom").Value = Trim(prenom.Text)
        tbMedecin.Fields("initiale").Value = Trim(initiales.Text)
        tbMedecin.Fields("adr").Value = adr.Text
        ' An empty combo selection keeps the stored value rather than overwriting it.
        If Cspecialite.SelectedIndex >= 0 Then tbMedecin.Fields("num_specialite").Value = VB6.GetItemData(Cspecialite, Cspecialite.SelectedIndex)
        If Cconvention.SelectedIndex >= 0 Then tbMedecin.Fields("secteur").Value = VB6.GetItemData(Cconvention, Cconvention.SelectedIndex)
        If ctarif.SelectedIndex >= 0 Then tbMedecin.Fields("zone_tarif").Value = VB6.GetItemData(ctarif, ctarif.SelectedIndex)
        tbMedecin.Fields("caisse_PS").Value = TCaisse.Text
        tbMedecin.Fields("siren").Value = TSiren.Text
        tbMedecin.Fields("NumIdentification").Value = TNumIdentification.Text
        tbMedecin.Fields("NumIdFacture").Value = _TNumIdFacture_0.Text
        tbMedecin.Fields("situation").Value = comp_situation(Tnumsituation.Text, TLibsituation.Text)
        tbMedecin.Fields("code").Value = _code_0.Text
        tbMedecin.Fields("code_2035").Value = _code_1.Text
        tbMedecin.Fields("prescripteur_ratp").Value = prescripteur_ratp.Checked
        tbMedecin.Fields("annule").Value = SAnnuleMedecin.Checked
        tbMedecin.Fields("AutorisationCpe").Value = SSAutorisationCpe.Checked
        tbMedecin.Fields("option_coord").Value = SSOptionCoordination.Checked
        tbMedecin.Fields("AutorisationINS").Value = checkINS.Checked
        tbMedecin.Fields("AutorisationServiceINS").Value = cbDroitsServiceINS.Checked
        tbMedecin.Fields("auxiliaire").Value = CheckAux.Checked
        tbMedecin.Fields("parcours").Value = comp_parcours(SSNouvelleInstall.Checked, SSSousMedicalise.Checked, tDateDeb.Text)
        ' La version et les options ne sont changées qu'avec le code de maintenance.
        If flg_sherpa Then
            ' For example, Major, Standard, TLA checked and stock unchecked give sep0 2 sep0 1
            ' sep0 -1 sep0 0 sep0, since CInt(True) is -1 in VB; maj_ecran reads it back in that
            ' order.
            tbMedecin.Fields("num_radiation").Value = StringUtil.sep0 & ItemChoisi(C_version_teltarex) & StringUtil.sep0 & ItemChoisi(c_version_compta) & StringUtil.sep0 & CInt(CheckTLA.Checked) & StringUtil.sep0 & CInt(CheckStock.Checked) & StringUtil.sep0
        End If
        UpdateEnr(tbMedecin, False)
        ' The header and the replacement are saved after the holder; both methods select tbMedecin
        ' again themselves.
        enr_entete()
        enr_remplacant()
        SelItem(n_data, cnom, -1)
        If cnom.SelectedIndex >= 0 Then
            SelEnrTb(n_data, tbMedecin, 0, "")
            ' The list entry is rebuilt because the name or the masked state may have changed.
            cnom.Items(cnom.SelectedIndex) = New VB6.ListBoxItem(item_medecin(tbMedecin), n_data)
        End If
    End Sub

    Private Function ItemChoisi(ByVal c As ComboBox) As Integer
        ' With nothing selected, -1 is stored, which maj_ecran shows as the demonstration version.
        If c.SelectedIndex < 0 Then Return -1
        Return VB6.GetItemData(c, c.SelectedIndex)
    End Function

    ' Le remplaçant affiché ; un nouveau prend le premier numéro libre après le titulaire.
    Private Sub enr_remplacant()
        Dim n As Integer
        ' 0 means no replacement is shown, so there is nothing to save.
        If n_rempla = 0 Then Exit Sub
        If n_rempla < 0 Then
            ' A new replacement with a blank name is not created.
            If Trim(nom_rempla.Text) = "" Then Exit Sub
            ' Takes the first free number after the holder: with holder 300 and replacements 301
            ' and 302, n stops at 303; a gap such as a deleted 301 is reused first.
            For n = n_data + 1 To n_data + 99
                If Not SelEnrTb(n, tbMedecin, IdErreurSelEnrTb, "") Then Exit For
            Next
            ' When all 99 numbers are taken the loop ends with n = n_data + 100 and nothing is
            ' created.
            If n > n_data + 99 Then Exit Sub
            AddNewEnr(tbMedecin)
            tbMedecin.Fields("num").Value = n
            n_rempla = n
        Else
            If Not SelEnrTb(n_rempla, tbMedecin, 0, "") Then Exit Sub
            EditEnr(tbMedecin)
        End If
        tbMedecin.Fields("nom").Value = Trim(nom_rempla.Text)
        tbMedecin.Fields("prenom").Value = Trim(prenom_rempla.Text)
        tbMedecin.Fields("initiale").Value = Trim(initiales_rempla.Text)
        tbMedecin.Fields("code").Value = code_rempla.Text
        tbMedecin.Fields("NumIdFacture").Value = _TNumIdFacture_1.Text
        tbMedecin.Fields("situation").Value = comp_situation(Tnumsituation2.Text, "")
        tbMedecin.Fields("prescripteur_ratp").Value = prescripteur_ratp_rempla.Checked
        tbMedecin.Fields("annule").Value = annule_remplacant.Checked
        UpdateEnr(tbMedecin, False)
        ' init_crempla resets n_rempla to 0, so the number is kept in n and restored so the saved
        ' replacement stays selected and shown.
        n = n_rempla
        init_crempla()
        n_rempla = n
        SelItem(n_rempla, crempla, -1)
        ' tbMedecin is left on the holder for the caller.
        SelEnrTb(n_data, tbMedecin, 0, "")
    End Sub

    ' Appelé sans argument quand la fenêtre se désactive (FinFormDeactivate) et par le menu.
    Public Sub enregistre_Click()
        ' The Enabled test applies the same conditions (protection, valid holder, non-empty name)
        ' to calls from deactivation and the menu as to the button.
        If Not enregistre.Enabled Then Exit Sub
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        maj_enr()
        maj_bouton()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        enregistre_Click()
    End Sub

    ' Un médecin effacé est masqué : sa place sera reprise par le prochain ajout.
    Public Function ctrl_eff_enr(ByRef n As Integer) As Boolean
        ' Refuses anything that is not a holder, and the holder of the session doctor.
        Return n >= 100 And n <> CalculNumMedecinTitulaire(Medecin.NumMedecin)
    End Function

    ''' <summary>
    ''' The record is only marked annule, so it stays listed with the masked marker; False when the
    ''' number cannot be selected.
    ''' </summary>
    Public Function eff_enr(ByRef n As Integer) As Boolean
        If Not SelEnrTb(n, tbMedecin, 0, "") Then Return False
        EditEnr(tbMedecin)
        tbMedecin.Fields("annule").Value = True
        UpdateEnr(tbMedecin, False)
        Return True
    End Function

    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        commun_efface_click(Me)
        ' When the delete left no current holder, the entry now selected in cnom becomes the
        ' holder shown.
        If n_data = -1 And cnom.SelectedIndex >= 0 Then n_data = VB6.GetItemData(cnom, cnom.SelectedIndex)
        maj_ecran()
    End Sub

    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        ' Reloads the holder from the table, dropping unsaved edits on screen.
        maj_ecran()
    End Sub

    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        appel_frm_menu(NumFrmRetour, False)
    End Sub

    Public Sub protection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protection.Click
        maj_bouton()
    End Sub

    ' ---------------------------------------------------------------- navigation
    Public Sub cnom_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectionChangeCommitted
        Dim choix As Integer = cnom.SelectedIndex
        ' maj_enr remet dans cnom le médecin enregistré : le choix fait est repris ensuite.
        If enregistre.Enabled Then enregistre_Click()
        ' The saved choice is restored because maj_enr reselects the holder it has just saved.
        cnom.SelectedIndex = choix
        commun_cnom_click(Me)
        maj_ecran()
    End Sub

    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
        cnom.SelectedIndex = cnom.Items.Count - 1
        ' Setting SelectedIndex from code does not raise SelectionChangeCommitted, so the handler
        ' is called directly; it also saves the current holder first.
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click
        cnom.SelectedIndex = 0
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click
        ' Moves one step toward the end of cnom; maj_bouton disables this button on the last
        ' entry, so the index stays in range.
        cnom.SelectedIndex = cnom.SelectedIndex + 1
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click
        ' Moves one step toward index 0; maj_bouton disables this button on the first entry.
        cnom.SelectedIndex = cnom.SelectedIndex - 1
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    ' ---------------------------------------------------------------- saisie
    Private Sub Champ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nom.TextChanged, prenom.TextChanged, initiales.TextChanged, _code_0.TextChanged, _code_1.TextChanged, TCaisse.TextChanged, TNumIdentification.TextChanged, TSiren.TextChanged, _TNumIdFacture_0.TextChanged, _TNumIdFacture_1.TextChanged, nom_rempla.TextChanged, prenom_rempla.TextChanged, code_rempla.TextChanged
        ' Only refreshes the buttons; nothing is saved until enregistre.
        maj_bouton()
    End Sub

    ' Numéros (caisse, identifiants, Siren, situation) : chiffres seulement.
    Private Sub Numero_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TCaisse.KeyPress, TNumIdentification.KeyPress, TSiren.KeyPress, Tnumsituation.KeyPress, _TNumIdFacture_0.KeyPress, _TNumIdFacture_1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        bascontrole.num_keypress(CType(eventSender, Control), KeyAscii, False)
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A key rejected by num_keypress comes back as 0 and is dropped.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub Cspecialite_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cspecialite.SelectedIndexChanged
        maj_bouton()
    End Sub

    ' Un cabinet auxiliaire n'a que les spécialités des auxiliaires (init_cspecialite).
    Private Sub CheckAux_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckAux.CheckedChanged
        ' During maj_ecran the list is rebuilt there after the box is set, so it is not rebuilt
        ' twice.
        If Not bBloc Then init_cspecialite()
    End Sub

    ' Généraliste récemment installé et zone sous-médicalisée s'excluent ; chacun a sa date de
    ' début.
    Private Sub SSNouvelleInstall_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSNouvelleInstall.CheckedChanged
        ' Checking one box clears the other, which raises its own handler; both end in
        ' maj_parcours.
        If SSNouvelleInstall.Checked Then SSSousMedicalise.Checked = False
        maj_parcours()
    End Sub

    Private Sub SSSousMedicalise_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSSousMedicalise.CheckedChanged
        If SSSousMedicalise.Checked Then SSNouvelleInstall.Checked = False
        maj_parcours()
    End Sub

    Private Sub maj_parcours()
        tDateDeb.Visible = SSNouvelleInstall.Checked Or SSSousMedicalise.Checked
        labtdate.Visible = tDateDeb.Visible
        ' A date shown empty defaults to today, but not while a record is loading, so a stored
        ' blank date stays blank on screen.
        If Not bBloc And tDateDeb.Visible And tDateDeb.Text = "" Then tDateDeb.Text = sDateJour
        maj_bouton()
    End Sub

    Private Sub SSOptionCoordination_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSOptionCoordination.CheckedChanged
        maj_bouton()
    End Sub

    Private Sub tDateDeb_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tDateDeb.Enter
        tDateDeb.Tag = tDateDeb.Text
    End Sub

    Private Sub tDateDeb_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tDateDeb.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        date_keypress(tDateDeb, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub tDateDeb_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tDateDeb.KeyUp
        date_keyup(tDateDeb)
    End Sub

    Private Sub tDateDeb_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tDateDeb.Leave
        ' Checks and formats the date typed when the field is left.
        Call date_lostfocus(tDateDeb, True, Nothing, Nothing)
    End Sub

    ' ---------------------------------------------------------------- remplaçants
    Private Sub crempla_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles crempla.SelectedIndexChanged
        ' init_crempla and maj_ecran change the list under bBloc; only user changes load a
        ' replacement.
        If bBloc Then Exit Sub
        ' Item 0 gives -1 (new replacement); no selection gives 0 (none).
        If crempla.SelectedIndex < 0 Then n_rempla = 0 Else n_rempla = VB6.GetItemData(crempla, crempla.SelectedIndex)
        affiche_remplacant()
        maj_bouton()
    End Sub

    Private Sub SupprimerRemplacantBt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SupprimerRemplacantBt.Click
        ' Only stored replacements can be deleted; a new one has nothing in the table.
        If n_rempla <= 0 Then Exit Sub
        ' DefaultButton2 makes No the default answer.
        If MsgBox("Confirmez-vous la suppression du remplaçant " & nom_rempla.Text & " " & prenom_rempla.Text & " ?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Remplaçants") <> MsgBoxResult.Yes Then Exit Sub
        ' Unlike a holder, which is only masked, the replacement record is removed, so its number
        ' becomes free for enr_remplacant.
        If SelEnrTb(n_rempla, tbMedecin, 0, "") Then DeleteEnr(tbMedecin)
        init_crempla()
        affiche_remplacant()
        ' DeleteEnr left tbMedecin off the holder, so it is selected again.
        SelEnrTb(n_data, tbMedecin, 0, "")
        maj_bouton()
    End Sub

    ' Remplacement régulier du titulaire par ce remplaçant (dates dans la librairie SESAM-Vitale).
    Private Sub Regulier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Regulier.Click
        ' The second argument is the replacement's billing number followed by its situation in
        ' brackets, for example "12345678" and situation 2 give "12345678(2)".
        ZenveLio.Interface_entree_librairie.definirUnRemplacementRegulier(_TNumIdFacture_0.Text, _TNumIdFacture_1.Text & "(" & Tnumsituation2.Text & ")")
    End Sub

    ' La carte CPS du remplaçant donne son identité et sa facturation.
    Private Sub LireCPSRemplacant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LireCPSRemplacant.Click
        demande_lire_cps2(True)
        ' Nothing is filled when the second card or its current situation was not read.
        If bloc1cps2.Fields Is Nothing OrElse situcps2(situec2).Fields Is Nothing Then Exit Sub
        If n_rempla = 0 Then
            n_rempla = -1
            ' Selecting item 0 raises crempla_SelectedIndexChanged, which sets n_rempla to -1 and
            ' clears the replacement fields before they are filled below.
            crempla.SelectedIndex = 0
        End If
        nom_rempla.Text = bloc1cps2.Fields(5)
        prenom_rempla.Text = bloc1cps2.Fields(6)
        ' The billing number is two card fields joined.
        _TNumIdFacture_1.Text = situcps2(situec2).Fields(8) & situcps2(situec2).Fields(9)
        Tnumsituation2.Text = CStr(situec2)
        maj_bouton()
    End Sub

    ' ---------------------------------------------------------------- carte, annuaire, clé
    ' Identité, spécialité et facturation du titulaire prises dans la carte CPS lue.
    Private Sub remplirInfosDeCPS()
        ' Nothing is filled when no card or no current situation was read.
        If bloc1cps.Fields Is Nothing OrElse situcps(situec).Fields Is Nothing Then Exit Sub
        nom.Text = bloc1cps.Fields(5)
        prenom.Text = bloc1cps.Fields(6)
        TNumIdentification.Text = bloc1cps.Fields(2) & bloc1cps.Fields(3)
        _TNumIdFacture_0.Text = situcps(situec).Fields(8) & situcps(situec).Fields(9)
        Tnumsituation.Text = CStr(situec)
        ' The situation label is cut to 21 characters.
        TLibsituation.Text = Strings.Left(situcps(situec).Fields(7), 21)
        SelItem(Val(situcps(situec).Fields(13)), Cspecialite, -1)
        SelItem(Val(situcps(situec).Fields(12)), Cconvention, -1)
        ' The convention handler is run as maj_ecran does after a convention is selected.
        cconvention_SelectedIndexChanged(Cconvention, New System.EventArgs())
        SelItem(Val(situcps(situec).Fields(14)), ctarif, 0)
        maj_bouton()
    End Sub

    Private Sub btCPS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btCPS.Click
        ' The check and its message come first; remplirInfosDeCPS would otherwise return silently.
        If situcps(situec).Fields Is Nothing Then
            MsgBox("Aucune carte CPS n'a été lue.", MsgBoxStyle.Exclamation, "Carte CPS")
            Exit Sub
        End If
        remplirInfosDeCPS()
    End Sub

    ' Le médecin cherché dans l'annuaire national des professionnels de santé.
    Private Sub btRechercheMed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btRechercheMed.Click
        Dim f As New rechercheAnnuaire
        f.ShowDialog()
        ' infosMedecin is empty when the search was left without a choice; the values are only put
        ' on screen and saved with enregistre.
        If f.infosMedecin IsNot Nothing Then
            nom.Text = f.infosMedecin.nom
            prenom.Text = f.infosMedecin.prenom
            adr.Text = f.infosMedecin.adresse
            TNumIdentification.Text = f.infosMedecin.IdentificationNationalePP
        End If
    End Sub

    ' Les identifiants du professionnel affiché.
    Private Sub btInfos_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btInfos.Click
        tampon(0) = "cps"
        ' The text is built from what is on screen, so unsaved edits are included.
        tampon(1) = nom.Text & " " & prenom.Text & CrLf & "Identifiant national : " & TNumIdentification.Text & CrLf & "Numéro de facturation : " & _TNumIdFacture_0.Text & CrLf & "Situation n°" & Tnumsituation.Text & " " & TLibsituation.Text & CrLf & "Spécialité : " & Cspecialite.Text & CrLf & "Convention : " & Cconvention.Text & "   Zone : " & ctarif.Text
        tampon(2) = "Informations du professionnel de santé"
        AffichageFrm(frmtexte, Nothing, False)
    End Sub

    ' Texte de l'attestation des médicaments d'exception (MEX) mis sur les ordonnances.
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        Dim f As New FormMex
        f.ShowDialog()
    End Sub

    ' Code de personnalisation (numéro de série et clé) du titulaire.
    Private Sub code_key_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles code_key.Click
        ' The globals num_serie and num_code_key are kept so they can be restored after frmkey.
        Dim memSerie As String = num_serie, memCode As String = num_code_key
        If n_data < 100 OrElse Not SelEnrTb(n_data, tbMedecin, 0, "") Then Exit Sub
        ' frmkey montre et rend num_serie et num_code_key : ceux de ce titulaire.
        num_serie = BasChaine.Reduc(tbMedecin.Fields("num_compte").Value, 0)
        num_code_key = BasChaine.Reduc(tbMedecin.Fields("code_key").Value, 0)
        ' An empty stored key is replaced by sep0 before frmkey shows it.
        If num_code_key = "" Then num_code_key = StringUtil.sep0
        frmkey.retour = ""
        AffichageFrm(frmkey)
        ' The record is selected again, since it may have moved while frmkey was shown.
        If frmkey.retour = "ok" AndAlso SelEnrTb(n_data, tbMedecin, 0, "") Then
            EditEnr(tbMedecin)
            tbMedecin.Fields("num_compte").Value = num_serie
            tbMedecin.Fields("code_key").Value = num_code_key
            UpdateEnr(tbMedecin, False)
        End If
        ' Only the session holder keeps the new values in the globals; for any other holder the
        ' previous ones are restored.
        If n_data <> CalculNumMedecinTitulaire(Medecin.NumMedecin) Then
            num_serie = memSerie
            num_code_key = memCode
        End If
    End Sub

    ' ---------------------------------------------------------------- en-têtes
    Private Sub en_tete_ordo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles en_tete_ordo.Click
        affiche_entete("entete_ordo", "En tête ordonnance")
    End Sub

    Private Sub en_tete_ald_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles en_tete_ald.Click
        affiche_entete("entete_ordo_ald", "En tête ordonnance ALD")
    End Sub

    Private Sub en_tete_lettre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles en_tete_lettre.Click
        affiche_entete("entete_courrier", "En tête lettre")
    End Sub

    Private Sub en_tete_tiers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles en_tete_tiers.Click
        affiche_entete("tiers_payant", "En tête tiers payant")
    End Sub

    Private Sub en_tete_banque_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles en_tete_banque.Click
        affiche_entete("banque", "En tête banque")
    End Sub

    Private Sub en_tete_RGPD_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles en_tete_RGPD.Click
        affiche_entete("RGPD", "Mention RGPD")
    End Sub

    ' Montre dans texte l'en-tête NomChamp du titulaire (créé par maj_entete quand il manque),
    ' après avoir gardé celui qui était modifié.
    Private Sub affiche_entete(ByVal NomChamp As String, ByVal Titre As String)
        Dim s As String
        If n_data < 100 Then Exit Sub
        ' A header still being edited is saved before another one replaces it in texte.
        enr_entete()
        If Not SelEnrTb(n_data, tbMedecin, 0, "") Then Exit Sub
        EditEnr(tbMedecin)
        maj_entete(tbMedecin, NomChamp)
        UpdateEnr(tbMedecin, False)
        ' After UpdateEnr the holder is selected again before its field is read.
        SelEnrTb(n_data, tbMedecin, 0, "")
        mem_entete = NomChamp
        ' Loading the text must not count as an edit in texte_TextChanged.
        bBloc = True
        s = BasChaine.Reduc(tbMedecin.Fields(NomChamp).Value, 0)
        ' Stored headers may be RTF or plain text; the leading "{\rtf" tells which way to load
        ' them.
        If Strings.Left(s, 5) = "{\rtf" Then
            texte.Rtf = s
        Else
            texte.Text = s
        End If
        ' Each header opens read-only; a double click makes it editable.
        texte.ReadOnly = True
        bBloc = False
        flg_entete_modifie = False
        l_en_tete.Text = Titre
        maj_bouton()
    End Sub

    ' Garde l'en-tête modifié dans son champ (et sa version imprimante pour les ordonnances).
    Private Sub enr_entete()
        ' Saves only when an edit was made to a shown header of a valid holder.
        If Not flg_entete_modifie Or mem_entete = "" Or n_data < 100 Then Exit Sub
        If Not SelEnrTb(n_data, tbMedecin, 0, "") Then Exit Sub
        EditEnr(tbMedecin)
        tbMedecin.Fields(mem_entete).Value = ecr_texteRTF(texte)
        ' The two prescription headers also get a printer copy, which is the same RTF as the main
        ' field.
        If mem_entete = "entete_ordo" Then tbMedecin.Fields("entete_ordo_printer").Value = texte.Rtf
        If mem_entete = "entete_ordo_ald" Then tbMedecin.Fields("entete_ordo_ald_printer").Value = texte.Rtf
        UpdateEnr(tbMedecin, False)
        flg_entete_modifie = False
    End Sub

    ' Texte enregistré d'une zone d'édition : son RTF.
    Private Function ecr_texteRTF(ByVal c As System.Windows.Forms.RichTextBox) As String
        Return c.Rtf
    End Function

    Private Sub texte_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles texte.TextChanged
        ' Ignores changes while text is being loaded or when no header is shown.
        If bBloc Or mem_entete = "" Then Exit Sub
        flg_entete_modifie = True
        maj_bouton()
    End Sub

    ' Double clic : l'en-tête affiché devient modifiable (fiche non protégée).
    Private Sub texte_MouseDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles texte.MouseDoubleClick
        ' Edits are allowed only on a shown header and when the form is not protected.
        If mem_entete <> "" And Not CBool(protection.value) Then
            texte.ReadOnly = False
            texte.Focus()
        End If
    End Sub

End Class
