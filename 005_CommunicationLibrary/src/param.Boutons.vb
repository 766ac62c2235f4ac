' Handlers for the settings form's buttons and lists, working through the open JalnozoDb database,
' fhprim.ini (Filenameini) and Kermyse.ini. Emitter, practice and doctor names are edited with
' parameterised Jet queries, and each list is refilled from its table afterwards. An association
' is the parametres row whose laboratoire, cabinet and medecin match the texts of List2, List3 and
' List4; Association() fetches it for every create, apply, delete and display. The shared flag
' enchargement is set whenever code fills lists or controls, so that change handlers do not write
' half-loaded values back. OF_Formats holds converter edits in memory until Appliquer calls
' OF_WriteTab.
Imports Teleservices

''' <summary>
''' Les boutons de l'écran des paramètres. Appliquer enregistre ce que l'écran montre là où le module
''' le relit (la ligne general de la base Jalnozo, fhprim.ini) ; Annuler remontre ce qui est
''' enregistré ; Fermer ferme (le module relit alors ses paramètres). Les émetteurs, cabinets et
''' médecins vont dans leurs tables, les associations dans parametres et [LCM] de fhprim.ini, les
''' boîtes MSSanté dans Kermyse.ini dès qu'elles changent (l'onglet n'a ni Appliquer ni Annuler).
''' </summary>
Partial Class param

    ''' <summary>
    ''' Appliquer de Général, Sermentis, Bioserveur, Wanadoo, Apicrypt, Docteur Net, Kermit et
    ''' Convertisseurs ; le module relit aussitôt la ligne general (get_param).
    ''' </summary>
    Private Sub btnvalidation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnvalidation.Click, Command28.Click, Command25.Click, Command22.Click, Command31.Click, Command34.Click, Command37.Click, Command43.Click
        ' The general table is treated as one row: the first row is edited, or a row is added when
        ' the table is empty, and later rows are never touched.
        Dim rs As DAO.Recordset = JalnozoDb.OpenRecordset("select * from [general]", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rs.EOF Then rs.AddNew() Else rs.Edit()
        ' Général
        rs.Fields("rep").Value = Trim(repauto.Text)
        rs.Fields("motpas").Value = Trim(Text6.Text)
        ' Kermit
        rs.Fields("port").Value = Combo1.Text
        rs.Fields("vitesse").Value = Combo2.Text
        rs.Fields("parite").Value = Combo3.Text
        rs.Fields("arret").Value = Combo4.Text
        rs.Fields("bits").Value = Combo6.Text
        rs.Fields("chaine1").Value = _chinit_0.Text
        rs.Fields("chaine2").Value = _chinit_1.Text
        rs.Fields("chaine3").Value = _chinit_2.Text
        rs.Fields("activerkermit").Value = _Check1_1.Checked
        rs.Update()
        rs.Close()
        ' These four settings are assigned directly to module variables, not written to the
        ' general row updated above.
        genererlog = If(cgenererlog.Checked, 1, 0)
        ' Example: with Check3 ticked and isp at index 0, the mode is the MODE_HPMn member with
        ' value 1; if Check3 is unticked or isp has no selection (-1), it is INACTIF.
        mode_hprimnet = If(Check3.Checked AndAlso isp.SelectedIndex >= 0, CType(isp.SelectedIndex + 1, MODE_HPMn), MODE_HPMn.INACTIF)
        modem = _Check1_0.Checked
        ' Only the exact text "XON-XOFF" gives "XON"; any other choice, including an empty one,
        ' gives "aucune".
        hands = If(Combo5.Text = "XON-XOFF", "XON", "aucune")
        ' Bioserveur
        Outils.WritePrivateProfileString("BioServeur", "User", bsuser.Text, Filenameini)
        ' The password is passed through mCodage.Codage before it is written, so the ini file does
        ' not hold the typed text.
        Outils.WritePrivateProfileString("BioServeur", "Password", mCodage.Codage(bspass.Text), Filenameini)
        Outils.WritePrivateProfileString("BioServeur", "LienActif", If(lienbs.Checked, "1", "0"), Filenameini)
        Outils.WritePrivateProfileString("BioServeur", "RecupVisible", If(bsvisible.Checked, "1", "0"), Filenameini)
        ' Apicrypt
        Outils.WritePrivateProfileString("APICRYPT", "DossierApimail", tbAC_DossierAPIMAIL.Text, Filenameini)
        Outils.WritePrivateProfileString("APICRYPT", "IntegrerPJ", If(cbAC_PJ.Checked, "1", "0"), Filenameini)
        ' "0" is written when the first Messagerie option is selected, and "1" in every other
        ' case.
        Outils.WritePrivateProfileString("APICRYPT", "Messagerie", If(_obAC_Messagerie_0.Checked, "0", "1"), Filenameini)
        ' Convertisseurs
        OF_WriteTab()
        ' Called last, so the module rereads the general row only after it has been updated and
        ' closed.
        get_param()
    End Sub

    ''' <summary>
    ''' Annuler des mêmes onglets.
    ''' </summary>
    Private Sub Command18_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command18.Click, Command27.Click, Command26.Click, Command19.Click, Command32.Click, Command33.Click, Command38.Click, Command44.Click
        ' Reloading through the form's Load handler refills every control from the stored values,
        ' discarding unapplied edits on these tabs.
        param_Load(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Fermer de chaque onglet.
    ''' </summary>
    Private Sub Command20_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command20.Click, Command3.Click, Command9.Click, Command14.Click, Command6.Click, Command29.Click, Command24.Click, Command23.Click, Command30.Click, Command35.Click, Command36.Click, Command42.Click, Button3.Click
        Close()
    End Sub

    ''' <summary>
    ''' Ouvrir : le dossier de réception analysé, le dossier utilisateur d'Apicrypt.
    ''' </summary>
    Private Sub oRepAuto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles oRepAuto.Click, cbAC_Ouvrir.Click
        ' One handler serves both Ouvrir buttons: the sender picks the text box, and the dialog
        ' opens at the path that box already contains.
        Dim zone As TextBox = If(sender Is oRepAuto, repauto, tbAC_DossierAPIMAIL)
        Using choix As New FolderBrowserDialog With {.SelectedPath = zone.Text}
            ' Only OK changes the text box, and nothing is saved until Appliquer.
            If choix.ShowDialog(Me) = DialogResult.OK Then zone.Text = choix.SelectedPath
        End Using
    End Sub

    ''' <summary>
    ''' Sermentis, Docteur Net : la configuration de l'envoi (FISIMAIL).
    ''' </summary>
    Private Sub Command40_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command40.Click, Command39.Click
        AppelerConfigurationFISimail()
    End Sub

#Region "Emetteurs, cabinets, médecins"

    ''' <summary>
    ''' Each group of three buttons (new, validate, delete) works on one list and table: List1 with
    ''' laboratoire.nomlabo, List5 with cabinet.nomcab, List6 with medecin.nommed.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        NouveauNom(List1, Text1, Command2)
    End Sub
    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        ValiderNom(List1, Text1, Command2, "laboratoire", "nomlabo")
    End Sub
    Private Sub Command4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command4.Click
        SupprimerNom(List1, "laboratoire", "nomlabo")
    End Sub
    Private Sub Command11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command11.Click
        NouveauNom(List5, Text3, Command10)
    End Sub
    Private Sub Command10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command10.Click
        ValiderNom(List5, Text3, Command10, "cabinet", "nomcab")
    End Sub
    Private Sub Command8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command8.Click
        SupprimerNom(List5, "cabinet", "nomcab")
    End Sub
    Private Sub Command12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command12.Click
        NouveauNom(List6, Text4, Command13)
    End Sub
    Private Sub Command13_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command13.Click
        ValiderNom(List6, Text4, Command13, "medecin", "nommed")
    End Sub
    Private Sub Command15_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command15.Click
        SupprimerNom(List6, "medecin", "nommed")
    End Sub

    ''' <summary>
    ''' When the selection is cleared (index -1), the text box is left as it was, which is why
    ''' NouveauNom can blank it after calling ClearSelected.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles List1.SelectedIndexChanged, List5.SelectedIndexChanged, List6.SelectedIndexChanged
        Dim liste As ListBox = sender
        Dim texte As TextBox = If(liste Is List1, Text1, If(liste Is List5, Text3, Text4))
        If liste.SelectedIndex >= 0 Then texte.Text = liste.Text
    End Sub

    ''' <summary>
    ''' Nouveau : la saisie d'un nom, que Valider (caché jusque-là) enregistre.
    ''' </summary>
    Private Sub NouveauNom(ByVal liste As ListBox, ByVal texte As TextBox, ByVal valider As Button)
        ' Clearing the selection first raises this list's SelectedIndexChanged with -1, so the
        ' text box is not refilled after it is blanked on the next line.
        liste.ClearSelected()
        texte.Text = ""
        valider.Visible = True
        texte.Focus()
    End Sub

    ''' <summary>
    ''' Le nom saisi s'ajoute à la table et à la liste (les associations le montrent à la prochaine
    ''' entrée dans leur cadre).
    ''' </summary>
    Private Sub ValiderNom(ByVal liste As ListBox, ByVal texte As TextBox, ByVal valider As Button, ByVal table As String, ByVal champ As String)
        Dim nom As String = Trim(texte.Text)
        ' A blank entry leaves Valider visible so the user can keep typing.
        If nom = "" Then Exit Sub
        valider.Visible = False
        ' A name already in the list hides Valider but inserts nothing, so the table gets no
        ' duplicate from this screen.
        If liste.Items.Contains(nom) Then Exit Sub
        ' The name is sent as the Text(40) parameter pNom; only the table and field names, which
        ' come from the callers' literals, are put into the SQL text.
        Dim qd As DAO.QueryDef = JalnozoDb.CreateQueryDef("", "PARAMETERS pNom Text (40); INSERT INTO " & table & " (" & champ & ") VALUES (pNom)")
        qd.Parameters("pNom").Value = nom
        qd.Execute()
        ' The list is refilled from the table in sorted order, and selecting the new name then
        ' copies it into the text box through List1_SelectedIndexChanged.
        ChargerListe(liste, "select " & champ & " from " & table & " order by " & champ)
        liste.SelectedItem = nom
        premfois = 0
    End Sub

    Private Sub SupprimerNom(ByVal liste As ListBox, ByVal table As String, ByVal champ As String)
        If liste.SelectedIndex < 0 Then Exit Sub
        ' Deletes every row whose field equals the selected text. This code does not change rows
        ' in parametres that use the name.
        Dim qd As DAO.QueryDef = JalnozoDb.CreateQueryDef("", "PARAMETERS pNom Text (40); DELETE FROM " & table & " WHERE " & champ & " = pNom")
        qd.Parameters("pNom").Value = liste.Text
        qd.Execute()
        ChargerListe(liste, "select " & champ & " from " & table & " order by " & champ)
        premfois = 0
    End Sub

#End Region

#Region "Associations"

    Private Sub List2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles List2.SelectedIndexChanged, List3.SelectedIndexChanged, List4.SelectedIndexChanged
        ' Without this guard, ChoisirAssociation's three separate assignments would each display
        ' an association built from a partly updated triple.
        If Not enchargement Then AfficherAssociation()
    End Sub

    ''' <summary>
    ''' &lt;&lt;&lt; et &gt; : l'association précédente ou suivante (ordre laboratoire, cabinet, médecin).
    ''' </summary>
    Private Sub Command41_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command41.Click, Command45.Click
        Dim associations As List(Of String()) = ListeAssociations()
        ' FindIndex gives -1 when the shown triple is not stored, so "next" goes to index 0 and
        ' "previous" to -2, which is ignored. With three associations and the last one shown,
        ' "next" gives 3, which is out of range, so nothing happens.
        Dim i As Integer = associations.FindIndex(Function(a) a(0) = List2.Text AndAlso a(1) = List3.Text AndAlso a(2) = List4.Text) + If(sender Is Command45, 1, -1)
        If i >= 0 AndAlso i < associations.Count Then ChoisirAssociation(associations(i))
    End Sub

    ''' <summary>
    ''' Créer une association : pour l'émetteur, le cabinet et le médecin choisis, avec les paramètres
    ''' de LABOFISI/CABFISI/FISI comme la création automatique (CreerLCMauto).
    ''' </summary>
    Private Sub Command16_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command16.Click
        If List2.SelectedIndex < 0 OrElse List3.SelectedIndex < 0 OrElse List4.SelectedIndex < 0 Then
            MsgBox("Choisissez l'émetteur, le cabinet et le médecin de l'association.", MsgBoxStyle.Exclamation, titre)
            Exit Sub
        End If
        ' A row is created only when none exists for the triple, so clicking again does not
        ' duplicate it.
        Dim rs As DAO.Recordset = Association()
        If rs.EOF Then
            ' The LABOFISI/CABFISI/FISI row acts as a template; if it is missing, the new row gets
            ' only the three key fields below.
            Dim modele As DAO.Recordset = JalnozoDb.OpenRecordset("select * from parametres where laboratoire = 'LABOFISI' and cabinet = 'CABFISI' and medecin = 'FISI'", DAO.RecordsetTypeEnum.dbOpenSnapshot)
            rs.AddNew()
            If Not modele.EOF Then
                For Each champ As DAO.Field In modele.Fields
                    ' The template's key fields are copied as well; the next three lines replace
                    ' them with the chosen triple.
                    rs.Fields(champ.Name).Value = champ.Value
                Next
            End If
            modele.Close()
            rs.Fields("laboratoire").Value = List2.Text
            rs.Fields("cabinet").Value = List3.Text
            rs.Fields("medecin").Value = List4.Text
            rs.Update()
        End If
        rs.Close()
        AfficherAssociation()
    End Sub

    ''' <summary>
    ''' Appliquer : la création automatique, le fichier ini d'IxraNix et les paramètres montrés de
    ''' l'association choisie.
    ''' </summary>
    Private Sub Command5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command5.Click
        ' The autocreate flag and ixranixini are saved even when no association exists for the
        ' current triple.
        Outils.WritePrivateProfileString("LCM", "autocreate", If(bAutoCreate.Checked, "1", "0"), Filenameini)
        ixranixini = TextDalneriaIni.Text
        Dim l As String = List2.Text, c As String = List3.Text, m As String = List4.Text
        Dim rs As DAO.Recordset = Association()
        If Not rs.EOF Then
            rs.Edit()
            rs.Fields("motpas").Value = Text2.Text
            rs.Fields("bdd").Value = Text5.Text
            rs.Fields("chemdata").Value = Text7.Text
            rs.Fields("genererBio").Value = Check6.Checked
            rs.Fields("prescripteurBio").Value = Text11.Text
            rs.Update()
            ' When Combo7 has no selection, its index of -1 is stored as 0.
            EcrireParametreLCM(l, c, m, "ModeObjetConsult", CStr(Math.Max(Combo7.SelectedIndex, 0)))
        End If
        rs.Close()
    End Sub

    Private Sub Command7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command7.Click
        Dim rs As DAO.Recordset = Association()
        ' Deletes only a matching row; with none, the recordset is closed and the display is
        ' refreshed.
        If Not rs.EOF Then rs.Delete()
        rs.Close()
        AfficherAssociation()
    End Sub

    Private Sub btDalneriaIni_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btDalneriaIni.Click
        Using choix As New OpenFileDialog With {.Filter = "Fichier ini|*.ini", .FileName = TextDalneriaIni.Text}
            If choix.ShowDialog(Me) = DialogResult.OK Then TextDalneriaIni.Text = choix.FileName
        End Using
    End Sub

    ''' <summary>
    ''' La ligne de parametres de l'émetteur, du cabinet et du médecin choisis.
    ''' </summary>
    Private Function Association() As DAO.Recordset
        ' The three texts are passed as Text(40) parameters, so values containing quotes still
        ' match.
        Dim qd As DAO.QueryDef = JalnozoDb.CreateQueryDef("", "PARAMETERS pL Text (40), pC Text (40), pM Text (40); SELECT * FROM parametres WHERE laboratoire = pL AND cabinet = pC AND medecin = pM")
        qd.Parameters("pL").Value = List2.Text
        qd.Parameters("pC").Value = List3.Text
        qd.Parameters("pM").Value = List4.Text
        Return qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
    End Function

    Private Sub AfficherAssociation()
        Dim l As String = List2.Text, c As String = List3.Text, m As String = List4.Text
        Dim rs As DAO.Recordset = Association()
        ' When no row matches, every field is cleared, so stale values from the previous triple
        ' are not shown.
        Text2.Text = If(rs.EOF, "", videsinull(rs.Fields("motpas")))
        Text5.Text = If(rs.EOF, "", videsinull(rs.Fields("bdd")))
        Text7.Text = If(rs.EOF, "", videsinull(rs.Fields("chemdata")))
        Text11.Text = If(rs.EOF, "", videsinull(rs.Fields("prescripteurBio")))
        ' genererBio is compared with the string form of True; the box is ticked only when the
        ' stored value reads as that text.
        Check6.Checked = Not rs.EOF AndAlso videsinull(rs.Fields("genererBio")) = CStr(True)
        rs.Close()
        ' The [LCM] value is read per triple, and Val turns it into the Combo7 index, 0 when it is
        ' missing.
        Combo7.SelectedIndex = Val(LireParametreLCM(l, c, m, "ModeObjetConsult", "0"))
    End Sub

    Private Function ListeAssociations() As List(Of String())
        Dim associations As New List(Of String())
        ' This sort order is the order used by the previous and next buttons.
        Dim rs As DAO.Recordset = JalnozoDb.OpenRecordset("select laboratoire, cabinet, medecin from parametres order by laboratoire, cabinet, medecin", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        Do While Not rs.EOF
            associations.Add({videsinull(rs.Fields(0)), videsinull(rs.Fields(1)), videsinull(rs.Fields(2))})
            rs.MoveNext()
        Loop
        rs.Close()
        Return associations
    End Function

    Private Sub ChoisirAssociation(ByVal a() As String)
        ' The flag stays set until all three lists are set, and then the association is displayed
        ' once at the end.
        enchargement = True
        List2.SelectedItem = a(0)
        List3.SelectedItem = a(1)
        List4.SelectedItem = a(2)
        enchargement = False
        AfficherAssociation()
    End Sub

#End Region

#Region "Convertisseurs"

    Private Sub ListOF_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListOF.SelectedIndexChanged
        ' The index is -1 while ListOF is cleared or refilled; with no format selected, the
        ' controls are left as they are.
        If ListOF.SelectedIndex < 0 Then Exit Sub
        ' Setting these controls raises CheckOF_CheckedChanged; the flag stops it from copying
        ' partly loaded values back into OF_Formats.
        enchargement = True
        CheckOF.Checked = OF_Formats(ListOF.SelectedIndex).actif <> 0
        ExtOF.Text = OF_Formats(ListOF.SelectedIndex).ext
        fileOF.Text = OF_Formats(ListOF.SelectedIndex).file
        enchargement = False
        CheckOF.Enabled = True
        LabelOF.Enabled = CheckOF.Checked : ExtOF.Enabled = CheckOF.Checked
        LabelOF2.Enabled = CheckOF.Checked : fileOF.Enabled = CheckOF.Checked
    End Sub

    ''' <summary>
    ''' Le format choisi prend ce qui est montré ; Appliquer l'écrit, Annuler et Fermer le relisent.
    ''' </summary>
    Private Sub CheckOF_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckOF.CheckedChanged, ExtOF.TextChanged, fileOF.TextChanged
        ' Any change to the box or either text field copies all three values back into the
        ' selected format.
        If enchargement OrElse ListOF.SelectedIndex < 0 Then Exit Sub
        OF_Formats(ListOF.SelectedIndex).actif = If(CheckOF.Checked, 1, 0)
        OF_Formats(ListOF.SelectedIndex).ext = ExtOF.Text
        OF_Formats(ListOF.SelectedIndex).file = fileOF.Text
        LabelOF.Enabled = CheckOF.Checked : ExtOF.Enabled = CheckOF.Checked
        LabelOF2.Enabled = CheckOF.Checked : fileOF.Enabled = CheckOF.Checked
    End Sub

#End Region

#Region "MSSanté"

    ''' <summary>
    ''' [MsSante] active et emails ("adresse:1" pour une boîte relevée, ":numéro du praticien" quand
    ''' il y en a un) de Kermyse.ini.
    ''' </summary>
    Private Sub AfficherMSSante()
        Dim ini As String = accesMSSante.getConfigIniMsSante()
        cbMSSanté.Checked = GetPrivateProfileint("MsSante", "active", 0, ini) = 1
        ListView1.View = View.List
        ListView1.Items.Clear()
        ' Appending "" turns a missing key into an empty string before Split. Example:
        ' "a@x:1:123,b@y:0" gives a ticked a@x with sub-item 123 and an unticked b@y.
        For Each boite As String In (GetIni("MsSante", "emails", ini) & "").Split(","c)
            Dim parties() As String = Trim(boite).Split(":"c)
            ' Empty entries, such as the one after a trailing comma, are skipped.
            If parties(0).Length = 0 Then Continue For
            ' An entry with no ":" flag counts as a mailbox that is checked.
            Dim itm As New ListViewItem(parties(0)) With {.Checked = parties.Length < 2 OrElse parties(1) = "1"}
            If parties.Length > 2 Then itm.SubItems.Add(parties(2))
            ListView1.Items.Add(itm)
        Next
    End Sub

    Private Sub cbMSSanté_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbMSSanté.CheckedChanged, ListView1.ItemChecked
        ' Both keys are rebuilt from the whole ListView on each change, so a box's order and
        ' practitioner number are kept.
        If enchargement Then Exit Sub
        Dim boites As New List(Of String)
        For Each itm As ListViewItem In ListView1.Items
            ' An item with no sub-item is written as "address:1" or "address:0"; an item with one
            ' keeps its ":number" suffix.
            boites.Add(itm.Text & ":" & If(itm.Checked, "1", "0") & If(itm.SubItems.Count > 1, ":" & itm.SubItems(1).Text, ""))
        Next
        Outils.WritePrivateProfileString("MsSante", "active", If(cbMSSanté.Checked, "1", "0"), accesMSSante.getConfigIniMsSante())
        Outils.WritePrivateProfileString("MsSante", "emails", String.Join(",", boites), accesMSSante.getConfigIniMsSante())
    End Sub

    ''' <summary>
    ''' Les boîtes de l'annuaire santé du praticien du certificat de la structure ([MsSante]
    ''' certificat), ajoutées cochées.
    ''' </summary>
    Private Sub btRecupMails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRecupMails.Click
        ' The order matters: the service is set up from Kermyse.ini, then the certificate holder's
        ' details are loaded, then their mailboxes are looked up.
        accesMSSante.initialiserService(accesMSSante.getConfigIniMsSante(), Nothing, Nothing, Nothing)
        accesMSSante.chargerInformationsMedecinDeCertificat(accesMSSante.authCertificate)
        For Each boite As CDAReader.annuaireSante In accesMSSante.rechercherMailsMedecin()
            ' Only addresses not already listed are added. When ticking a new item raises
            ' ItemChecked, the handler above saves the full list to Kermyse.ini.
            If Not ListView1.Items.Cast(Of ListViewItem).Any(Function(i) i.Text = boite.mailMsSante) Then ListView1.Items.Add(boite.mailMsSante).Checked = True
        Next
    End Sub

#End Region

End Class
