Imports Teleservices

''' <summary>
''' Remplissage de l'écran des paramètres : à l'ouverture depuis fhprim.ini, la base Jalnozo et
''' Kermyse.ini (les boîtes MSSanté), les associations à la première entrée dans leur cadre ; à la
''' fermeture le module relit ses paramètres.
''' </summary>
Partial Class param

    Private Sub param_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        enchargement = True
        ' Général
        repauto.Text = Trim(LireParametreJalnozo("general", "rep"))
        Text6.Text = Trim(LireParametreJalnozo("general", "motpas"))
        cgenererlog.Checked = genererlog <> 0
        Check3.Checked = mode_hprimnet <> MODE_HPMn.INACTIF
        If Check3.Checked Then isp.SelectedIndex = mode_hprimnet - 1
        ' Emetteurs, cabinets, médecins
        ChargerListe(List1, "select nomlabo from laboratoire order by nomlabo")
        ChargerListe(List5, "select nomcab from cabinet order by nomcab")
        ChargerListe(List6, "select nommed from medecin order by nommed")
        ' Kermit
        Combo1.Text = LireParametreJalnozo("general", "port")
        Combo2.Text = LireParametreJalnozo("general", "vitesse")
        Combo3.Text = LireParametreJalnozo("general", "parite")
        Combo4.Text = LireParametreJalnozo("general", "arret")
        Combo6.Text = LireParametreJalnozo("general", "bits")
        Combo5.Text = If(hands = "XON", "XON-XOFF", "Aucun")
        _chinit_0.Text = LireParametreJalnozo("general", "chaine1")
        _chinit_1.Text = LireParametreJalnozo("general", "chaine2")
        _chinit_2.Text = LireParametreJalnozo("general", "chaine3")
        _Check1_0.Checked = modem
        _Check1_1.Checked = LireParametreJalnozo("general", "activerkermit") = CStr(True)
        ' Bioserveur
        bsuser.Text = GetIni("BioServeur", "User", Filenameini) & ""
        bspass.Text = mCodage.decodage(GetIni("BioServeur", "Password", Filenameini) & "")
        lienbs.Checked = GetPrivateProfileint("BioServeur", "LienActif", 0, Filenameini) <> 0
        bsvisible.Checked = GetPrivateProfileint("BioServeur", "RecupVisible", 1, Filenameini) <> 0
        ' Apicrypt
        tbAC_DossierAPIMAIL.Text = GetIni("APICRYPT", "DossierApimail", Filenameini) & ""
        cbAC_PJ.Checked = GetPrivateProfileint("APICRYPT", "IntegrerPJ", 0, Filenameini) = 1
        _obAC_Messagerie_0.Checked = GetPrivateProfileint("APICRYPT", "Messagerie", 1, Filenameini) = 0
        _obAC_Messagerie_1.Checked = Not _obAC_Messagerie_0.Checked
        ' Convertisseurs
        OF_ReadTab()
        OF_ChargerCombo(ListOF)
        AfficherMSSante()
        enchargement = False
    End Sub

    ''' <summary>
    ''' Associations : les listes et la première association (ordre laboratoire, cabinet, médecin),
    ''' la première fois seulement, à l'entrée dans leur cadre ou au choix de leur onglet (le cadre
    ''' n'est entré qu'au premier clic dans un de ses contrôles).
    ''' </summary>
    Private Sub _Frame1_4_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles _Frame1_4.Enter
        If premfois <> 0 Then Exit Sub
        premfois = 1
        enchargement = True
        ChargerListe(List2, "select nomlabo from laboratoire order by nomlabo")
        ChargerListe(List3, "select nomcab from cabinet order by nomcab")
        ChargerListe(List4, "select nommed from medecin order by nommed")
        bAutoCreate.Checked = GetPrivateProfileint("LCM", "autocreate", 1, Filenameini) <> 0
        TextDalneriaIni.Text = ixranixini
        enchargement = False
        Dim associations As List(Of String()) = ListeAssociations()
        If associations.Count > 0 Then ChoisirAssociation(associations(0))
    End Sub

    Private Sub Taboptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Taboptions.SelectedIndexChanged
        If Taboptions.SelectedTab Is TabPage5 Then _Frame1_4_Enter(sender, e)
    End Sub

    Private Sub param_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        get_param()
        OF_ReadTab()
    End Sub

    Private Sub ChargerListe(ByVal liste As ListBox, ByVal requete As String)
        Dim rs As DAO.Recordset = JalnozoDb.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        liste.Items.Clear()
        Do While Not rs.EOF
            liste.Items.Add(videsinull(rs.Fields(0)))
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

End Class
