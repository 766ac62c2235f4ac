' Runs a multicriteria patient search. Tabs 1 to 7 each edit one domain criterion, stored in the
' recherche table with its name and a text made of the tab number followed by the sections built
' by comp. Tab 0 builds a question by choosing one saved criterion per domain in critere(1) to
' critere(7), and b_recherche_Click runs it. Every handler works from the shared state num_onglet,
' NumFrm, n_data, med, flg_maj_ecran and flg_recherche. A tab change sets these, maj_ecran loads
' the record and hands its text to decomp, maj_enr writes comp() back, and a search reloads each
' domain onto the screen before walking tbPatient, then restores the tab.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' Recherche multicritère : l'onglet 0 construit la question (un critère enregistré par domaine,
' critere(1) à critere(7)) et donne les réponses ; les onglets 1 à 7 saisissent les critères
' d'un domaine, enregistrés dans recherche_critere (texte = onglet, puis les sections lues par
' decomp) ; l'onglet 8 est la recherche HAS.
Partial Friend Class frmrecherche

    ' Forme des critères (NumFrm lu par decomp) de chaque onglet : les onglets 3 à 6
    ' (médicaments, biologie, imagerie, paramédical) partagent le cadre SSFrame3.
    Private Shared ReadOnly FormeOnglet() As Short = {0, 1, 2, 3, 3, 3, 3, 4, -1}
    ' Classe des documents de chaque onglet de prescription (3 à 6).
    Private Shared ReadOnly ClasseOnglet() As Short = {12, 13, 16, 14}

    Public Sub frmrecherche_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        DebutFormLoad(Me)
        InitImprimante(Imprimante, Me.Name)
        mem_session = 0
        ' A y index with no control throws IndexOutOfRangeException, so the Try lets the loop skip
        ' gaps up to UBound and still reset every group that does exist to inactive.
        For i = 0 To y.UBound()
            Try
                y(i).Tag = 0
            Catch ex As IndexOutOfRangeException
            End Try
        Next
        ' Both profession lists are filled from the same table, because criteria store the
        ' ItemData of their selections (Selection) in two separate fields.
        boite_load(lprofession(0), "pat_b_profession")
        boite_load(lprofession(1), "pat_b_profession")
        boite_load(motif, "consult_b_code")
        init_lpays()
        init_cvariable()
    End Sub

    Public Sub frmrecherche_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' Only refreshes the buttons once the recherche recordset exists; before that the tab
        ' handlers also return early.
        If recherche IsNot Nothing Then maj_bouton()
    End Sub

    Public Sub frmrecherche_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        FinFormDeactivate(Me, "")
    End Sub

    Private Sub frmrecherche_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Call gestion_clavier(KeyCode, Me)
    End Sub

    ' ---------------------------------------------------------------- listes
    ' Liste qui choisit l'enregistrement de l'onglet : les questions (CNom) sur l'onglet 0, le
    ' critère du domaine (critere(i)) sur l'onglet i.
    Private Function Selecteur() As ComboBox
        ' Tabs 0 and 8 both fall through to CNom, so on the HAS tab the navigation buttons still
        ' follow the list of questions.
        If num_onglet >= 1 And num_onglet <= 7 Then Return critere(num_onglet)
        Return CNom
    End Function

    ' Onglet d'un enregistrement de recherche_critere (premier champ de son texte).
    Private Function OngletEnr(ByVal tb As DAO.Recordset) As Short
        ' maj_enr writes texte as sep0 followed by the tab number, so field 0 is that number. For
        ' example, a criterion saved from tab 4 gives 4 and is listed in critere(4).
        Dim s As String = BasChaine.Reduc(tb.Fields("texte").Value, 0)
        Return CShort(StringUtil.ExtrNum(s, 0))
    End Function

    ' Les questions enregistrées dans CNom, les critères de chaque domaine dans critere(i)
    ' (précédés de « Aucun critère »).
    Private Sub init_combo()
        ' Each critere(i) starts with "Aucun critère", which has ItemData 0 at index 0.
        ' ChargeCriteres treats index 0 as "no filter", and ItemChoisi writes 0 for it.
        Dim i As Short
        Dim tb As DAO.Recordset = Nothing
        Dim o As Short
        CNom.Items.Clear()
        For i = 1 To 7
            critere(i).Items.Clear()
            critere(i).Items.Add(New VB6.ListBoxItem("Aucun critère", 0))
        Next
        OuvertureTableClone(tb, recherche)
        IndexEnr(tb, "num")
        ' The Seek starts above record 1, which maj_ecran uses as the blank record. A record whose
        ' tab number is outside 0 to 7 (for example the HAS tab) is listed nowhere.
        SeekEnr(tb, ">", 1, Nothing, Nothing, Nothing, Nothing)
        Do While Not (tb.EOF Or tb.NoMatch)
            o = OngletEnr(tb)
            If o = 0 Then
                CNom.Items.Add(New VB6.ListBoxItem(BasChaine.Reduc(tb.Fields("nom").Value, 0), CInt(tb.Fields("num").Value)))
            ElseIf o >= 1 And o <= 7 Then
                critere(o).Items.Add(New VB6.ListBoxItem(BasChaine.Reduc(tb.Fields("nom").Value, 0), CInt(tb.Fields("num").Value)))
            End If
            tb.MoveNext()
        Loop
        tb.Close()
        ' CNom keeps no selection, while every domain list is reset to "Aucun critère".
        For i = 1 To 7
            critere(i).SelectedIndex = 0
        Next
    End Sub

    Private Sub init_lpays()
        Dim rs As DAO.Recordset
        lpays.Items.Clear()
        ' Only distinct, non-empty birth countries are listed, read from a snapshot so that the
        ' patient table is not locked.
        rs = db_pat.OpenRecordset("SELECT DISTINCT pays_nais FROM patient_data WHERE pays_nais <> '' ORDER BY pays_nais", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        Do While Not rs.EOF
            ' The ItemData comes from CodePays and not from list position, so a saved country
            ' criterion still matches after the distinct list gains or loses entries.
            lpays.Items.Add(New VB6.ListBoxItem(CStr(rs.Fields("pays_nais").Value), CodePays(CStr(rs.Fields("pays_nais").Value))))
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ' Numéro d'un pays dans lpays, tiré de son nom seul : il reste le même quand la liste change.
    Private Function CodePays(ByVal s As String) As Integer
        ' A polynomial hash on the upper-cased name, reduced modulo 1000000007 so that it fits in
        ' an Integer. "Fr": 7*31+70=287, then 287*31+82=8979. "FR" and "fr" give the same code.
        Dim h As Long = 7
        For Each c As Char In UCase(s)
            h = (h * 31 + AscW(c)) Mod 1000000007
        Next
        Return CInt(h)
    End Function

    ' Variables de biologie (classe 4) dans cvariable pair, variables générales (classe 9) dans
    ' cvariable impair ; l'ItemData est le numéro de variable de var_data.
    Private Sub init_cvariable()
        ' Each of the three variable rows (it 0 to 2) has its own pair of lists: the even one
        ' holds biology variables and the odd one holds general variables. comp picks from the
        ' pair according to type_gen/type_bio.
        Dim tb As DAO.Recordset = Nothing
        Dim it As Short
        For it = 0 To 2
            cvariable(2 * it).Items.Clear()
            cvariable(2 * it + 1).Items.Clear()
        Next
        OuvertureTable(db_com, tb, "bio_base", 0, False, "")
        Do While Not tb.EOF
            ' Records with num 0 and 1 are never offered, matching the rule used for every list on
            ' this screen.
            If tb.Fields("num").Value > 1 Then
                For it = 0 To 2
                    ' The ItemData is calcul_num_var_ext(4, num) for biology and (9, num) for
                    ' general variables. comp stores this value as the variable code.
                    cvariable(2 * it).Items.Add(New VB6.ListBoxItem(BasChaine.Reduc(tb.Fields("nom").Value, 0), calcul_num_var_ext(4, tb.Fields("num").Value)))
                Next
            End If
            tb.MoveNext()
        Loop
        tb.Close()
        OuvertureTable(db_com, tb, "var_base", 0, False, "")
        Do While Not tb.EOF
            If tb.Fields("num").Value > 1 Then
                For it = 0 To 2
                    cvariable(2 * it + 1).Items.Add(New VB6.ListBoxItem(BasChaine.Reduc(tb.Fields("nom").Value, 0), calcul_num_var_ext(9, tb.Fields("num").Value)))
                Next
            End If
            tb.MoveNext()
        Loop
        tb.Close()
    End Sub

    ' Table des éléments prescrits de l'onglet (médicaments, actes de biologie, d'imagerie,
    ' paramédicaux), lue par decomp et par la liste LNom.
    Private Sub OuvrirMed(ByVal Onglet As Short)
        ' Only one table of prescribed items stays open. It is closed before reopening, since tabs
        ' 3 to 6 share med, LNom and SSFrame3.
        If med IsNot Nothing Then
            med.Close()
            med = Nothing
        End If
        ' ClasseOnglet is indexed from tab 3, so Onglet must be 3 to 6; tab 5, for example, gives
        ' ClasseOnglet(2)=16 and image_base. Only medicines come from db_med.
        NumClasseDoc = ClasseOnglet(Onglet - 3)
        Select Case Onglet
            Case 3 : OuvertureTable(db_med, med, "med_base", 0, False, "")
            Case 4 : OuvertureTable(db_com, med, "bio_base", 0, False, "")
            Case 5 : OuvertureTable(db_com, med, "image_base", 0, False, "")
            Case 6 : OuvertureTable(db_com, med, "para_base", 0, False, "")
        End Select
    End Sub

    ' Libellé d'un élément prescrit (enregistrement courant de med) dans les listes.
    Private Function item_med(ByRef c As Object) As String
        ' The argument is ignored and the label is read from the current record of med, so the
        ' caller must have positioned med first, as remplir_lnom does.
        Return BasChaine.Reduc(med.Fields("nom").Value, 0)
    End Function

    ' ---------------------------------------------------------------- écran
    Public Sub onglet_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles onglet.SelectedIndexChanged
        Dim c As ComboBox
        ' Tab changes that happen while the form is still loading do nothing until recherche is
        ' open; SelectedIndex -1 means no tab.
        If recherche Is Nothing Then Exit Sub
        num_onglet = onglet.SelectedIndex
        If num_onglet < 0 Then Exit Sub
        NumFrm = FormeOnglet(num_onglet)
        ' The HAS tab has no stored criterion: its user control is reset and only the buttons are
        ' updated.
        If num_onglet = 8 Then
            HasUserControl1.initControle(False)
            maj_bouton()
            Exit Sub
        End If
        If num_onglet >= 3 And num_onglet <= 6 Then
            ' A control has a single parent, so adding SSFrame3 moves the one shared prescription
            ' frame onto the newly chosen tab. LNom and tnom are cleared because they showed items
            ' from the previous table.
            onglet.TabPages(num_onglet).Controls.Add(SSFrame3)
            OuvrirMed(num_onglet)
            LNom.Items.Clear()
            tnom.Text = ""
        End If
        c = Selecteur()
        ' On a domain tab the selection always exists after init_combo. The remembered number is
        ' therefore used only when CNom has no selection.
        If c.SelectedIndex >= 0 Then
            n_data = VB6.GetItemData(c, c.SelectedIndex)
        Else
            n_data = numero_enregistrement_dans_table_recherche(num_onglet)
        End If
        ' Values 0 and 1 ("Aucun critère", blank record) become -1, so that maj_ecran shows an
        ' empty new criterion. For example, critere(4) left at index 0 gives 0, then -1.
        If n_data <= 1 Then n_data = -1
        maj_ecran()
    End Sub

    ' Affiche l'enregistrement n_data de l'onglet (un nouveau critère quand n_data <= 1).
    Sub maj_ecran()
        Dim s As String = ""
        Dim trouve As Boolean
        If num_onglet = 8 Then Exit Sub
        ' Raised while fields are filled, so that CNom_TextChanged and maj_bouton ignore the
        ' changes they trigger.
        flg_maj_ecran = True
        If n_data > 1 Then trouve = SelEnrTb(n_data, recherche, IdErreurSelEnrTbMessageEtEnr0, "")
        If trouve Then
            nom(NumFrm).Text = BasChaine.Reduc(recherche.Fields("nom").Value, 0)
            s = BasChaine.Reduc(recherche.Fields("texte").Value, 0)
            ' As in ChargeCriteres, the leading tab-number field is passed through Extr before
            ' decomp reads the sections.
            StringUtil.Extr(s, 0)
        Else
            n_data = -1
            nom(NumFrm).Text = ""
            ' On a new or missing record, recherche is placed on record 1 and s stays empty, so
            ' decomp receives an empty text and the screen is emptied.
            SelEnrTb(1, recherche, IdErreurSelEnrTbMessageEtEnr0, "")
        End If
        ' Remembered per tab, so that returning to the tab, or finishing a search, shows the same
        ' criterion again.
        numero_enregistrement_dans_table_recherche(num_onglet) = n_data
        If Not (recherche.EOF Or recherche.BOF) Then decomp(s)
        flg_maj_ecran = False
        maj_bouton()
    End Sub

    Private Sub maj_bouton()
        Dim c As ComboBox = Selecteur()
        ' A protected record can still be copied with ajoute, but it can be neither saved over nor
        ' deleted.
        Dim protege As Boolean = CBool(protection.value)
        Dim saisie As Boolean = num_onglet < 8 And ModeForm <> IdModeFormEdit
        If flg_maj_ecran Then Exit Sub
        ' The list is navigated backwards: "début" and "précédent" move toward the last index,
        ' "fin" and "suivant" toward 0. For example, at index 4 of 5 items only fin and suivant
        ' are enabled, which keeps every move in range.
        bouton_doc_debut.Enabled = c.SelectedIndex < c.Items.Count - 1
        bouton_doc_precedent.Enabled = c.SelectedIndex < c.Items.Count - 1
        bouton_doc_fin.Enabled = c.SelectedIndex > 0
        bouton_doc_suivant.Enabled = c.SelectedIndex > 0
        ' NumFrm is -1 on the HAS tab, so Math.Max keeps the index valid there.
        enregistre.Enabled = saisie And Not protege And nom(Math.Max(NumFrm, 0)).Text <> ""
        efface.Enabled = saisie And Not protege And n_data > 1
        ajoute.Enabled = saisie And n_data > 1
        annule.Enabled = num_onglet < 8
        imprime.Enabled = texte.Text <> "" Or num_onglet = 8
        ' Both buttons are off while a search runs. retour_Click is the way to stop a search,
        ' through FlgAnnule.
        b_recherche.Enabled = Not flg_recherche
        retour.Enabled = Not flg_recherche
    End Sub

    ' Choix d'un enregistrement dans la liste de l'onglet (boutons de navigation).
    Private Sub ChoixSelecteur()
        Dim c As ComboBox = Selecteur()
        ' Choosing "Aucun critère" gives ItemData 0, which maj_ecran treats as a new criterion
        ' because it only loads n_data > 1.
        If c.SelectedIndex < 0 Then n_data = -1 Else n_data = VB6.GetItemData(c, c.SelectedIndex)
        maj_ecran()
    End Sub

    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
        ' Index Count-1 is the "début" end of the list in this reversed navigation.
        Selecteur().SelectedIndex = Selecteur().Items.Count - 1
        ChoixSelecteur()
    End Sub

    Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click
        Selecteur().SelectedIndex = 0
        ChoixSelecteur()
    End Sub

    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click
        Selecteur().SelectedIndex = Selecteur().SelectedIndex + 1
        ChoixSelecteur()
    End Sub

    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click
        Selecteur().SelectedIndex = Selecteur().SelectedIndex - 1
        ChoixSelecteur()
    End Sub

    Private Sub CNom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CNom.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' commun_cnom_keydown sets KeyCode to 0 for keys it handles, and the key is then
        ' swallowed.
        commun_cnom_keydown(Me, KeyCode)
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    ' Bouton d'un domaine de la question : ouvre son onglet sur le critère choisi.
    Private Sub b_critere_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_critere.Click
        ' Button k opens tab k, so the button indexes must match the tab order.
        Dim Index As Short = b_critere.GetIndex(eventSender)
        onglet.SelectedIndex = Index
    End Sub

    Public Sub protection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protection.Click
        maj_bouton()
    End Sub

    Private Sub nom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nom.TextChanged
        maj_bouton()
    End Sub

    ' Sur l'onglet de la question, son nom se tape dans CNom : nom(0) reste caché.
    Private Sub CNom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CNom.TextChanged
        ' nom(0) is what maj_enr saves as the question name and what maj_bouton checks before
        ' enabling enregistre.
        If num_onglet = 0 And Not flg_maj_ecran Then nom(0).Text = CNom.Text
    End Sub

    ' ---------------------------------------------------------------- enregistrement
    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        ' The Enabled test repeats maj_bouton's rule for callers that do not go through the
        ' button. It is true only while a saved record is shown, and the record's content stays on
        ' screen to be saved under a new number.
        If Not ajoute.Enabled Then Exit Sub
        ' Clearing the question tab leaves no selection, while a domain tab goes back to "Aucun
        ' critère". Both lead to n_data -1 and a new number in maj_enr.
        Selecteur().SelectedIndex = If(num_onglet = 0, -1, 0)
        n_data = -1
        maj_ecran()
    End Sub

    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        ' Reloads the stored record (or the blank one), discarding unsaved changes on the screen.
        maj_ecran()
    End Sub

    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        Dim c As ComboBox = Selecteur()
        If Not efface.Enabled Then Exit Sub
        ' ctrl_eff_enr can refuse the deletion; the confirmation then defaults to No.
        If Not ctrl_eff_enr(n_data) Then Exit Sub
        If MsgBox("Confirmez-vous la suppression de ce critère ?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Recherche") <> MsgBoxResult.Yes Then Exit Sub
        If eff_enr(n_data) Then
            ' The list item is removed only once eff_enr succeeds, and the screen is reset in the
            ' same way as ajoute.
            If c.SelectedIndex >= 0 Then c.Items.RemoveAt(c.SelectedIndex)
            c.SelectedIndex = If(num_onglet = 0, -1, 0)
            n_data = -1
            maj_ecran()
        End If
    End Sub

    ' Appelé sans argument quand la fenêtre se désactive (FinFormDeactivate) et par le menu.
    Public Sub enregistre_Click()
        If Not enregistre.Enabled Then Exit Sub
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' maj_enr selects the saved item in the list, and maj_bouton then updates the buttons for
        ' the new n_data.
        maj_enr()
        maj_bouton()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        enregistre_Click()
    End Sub

    ' Enregistre le critère de l'onglet et le met dans la liste de l'onglet.
    Sub maj_enr()
        Dim tb As DAO.Recordset = Nothing
        Dim c As ComboBox = Selecteur()
        Dim n As Integer
        Dim i As Integer
        ' The stored text is the tab number followed by comp(); OngletEnr and init_combo rely on
        ' that first field.
        Dim s As String = StringUtil.sep0 & CStr(num_onglet) & comp()
        ' An existing number is edited in place; if its record can no longer be found, a new
        ' record is created instead.
        If n_data > 1 AndAlso SelEnrTb(n_data, recherche, IdErreurSelEnrTbMessageEtEnr0, "") Then
            EditEnr(recherche)
            n = n_data
        Else
            ' Nouveau numéro : le plus grand de la table plus un, au moins 2.
            n = 2
            OuvertureTableClone(tb, recherche)
            IndexEnr(tb, "num")
            If Not (tb.EOF And tb.BOF) Then
                tb.MoveLast()
                If tb.Fields("num").Value >= n Then n = tb.Fields("num").Value + 1
            End If
            tb.Close()
            AddNewEnr(recherche)
            recherche.Fields("num").Value = n
        End If
        recherche.Fields("nom").Value = nom(NumFrm).Text
        recherche.Fields("texte").Value = s
        UpdateEnr(recherche, False)
        n_data = n
        numero_enregistrement_dans_table_recherche(num_onglet) = n_data
        ' When the loop finds nothing, i ends at Count, which is the case that appends a new item.
        For i = 0 To c.Items.Count - 1
            If VB6.GetItemData(c, i) = n Then Exit For
        Next
        If i < c.Items.Count Then
            c.Items(i) = New VB6.ListBoxItem(nom(NumFrm).Text, n)
        Else
            ' Items.Add returns the index of the new item, so the selection below points at it in
            ' both cases.
            i = c.Items.Add(New VB6.ListBoxItem(nom(NumFrm).Text, n))
        End If
        c.SelectedIndex = i
    End Sub

    ' Critères de l'écran de l'onglet, dans l'ordre où decomp les relit.
    Private Function comp() As String
        Dim s As String = ""
        Dim i, it As Short
        ' NumFrm 0 is the question: a count of 7, then the ItemData of each domain's chosen
        ' criterion, "0" for none. NumFrm 3 serves tabs 3 to 6 with the same three lists of
        ' SSFrame3. NumFrm 4 is the variables tab.
        Select Case NumFrm
            Case 0
                s = Section(7)
                For i = 1 To 7
                    s = s & StringUtil.Sep1 & ItemChoisi(critere(i))
                Next
                s = StringUtil.sep0 & s
            Case 1
                ' CInt of a Boolean gives -1 for True and 0 for False, so the sex and situation
                ' fields hold -1 or 0.
                s = StringUtil.sep0 & Section(CInt(sexe(1).Checked), CInt(sexe(2).Checked))
                s = s & StringUtil.sep0 & Section(nb_enfant(0).Text, nb_enfant(1).Text)
                s = s & StringUtil.sep0 & Section(age(0).Text, age(1).Text, age(2).Text, age(3).Text)
                s = s & StringUtil.sep0 & Section(Selection(lprofession(0)), Selection(lprofession(1)))
                s = s & StringUtil.sep0 & Section(CInt(situation(1).CheckState), CInt(situation(2).CheckState), CInt(situation(3).CheckState), CInt(situation(4).CheckState), CInt(situation(5).CheckState))
                ' lpays uses Sep1 so that its count and codes sit at section level, while the
                ' profession selections are nested with Sep2 inside one section.
                s = s & StringUtil.sep0 & Selection(lpays, StringUtil.Sep1)
                s = s & StringUtil.sep0 & Section(tdate(0).Text, tdate(1).Text)
                s = s & StringUtil.sep0 & Section(tdate(2).Text, tdate(3).Text)
            Case 2
                s = StringUtil.sep0 & Section(tdate(4).Text, tdate(5).Text)
                s = s & StringUtil.sep0 & Section(age(4).Text, age(5).Text, age(6).Text, age(7).Text)
                s = s & StringUtil.sep0 & Selection(motif, StringUtil.Sep1)
            Case 3
                s = StringUtil.sep0 & Section(tdate(6).Text, tdate(7).Text)
                s = s & StringUtil.sep0 & Section(age(8).Text, age(9).Text, age(10).Text, age(11).Text)
                s = s & StringUtil.sep0 & Section(ToutesLignes(liste(0)), ToutesLignes(liste(1)), ToutesLignes(liste(2)))
            Case 4
                s = StringUtil.sep0 & Section(tdate(8).Text, tdate(9).Text)
                s = s & StringUtil.sep0 & Section(age(12).Text, age(13).Text, age(14).Text, age(15).Text)
                Dim cols(2) As Object
                For it = 0 To 2
                    Dim code As String = ""
                    If type_gen(it).Checked Then
                        ' A general variable is read from the odd list and a biology variable from
                        ' the even list of the same row.
                        code = ItemChoisi(cvariable(2 * it + 1))
                    ElseIf type_bio(it).Checked Then
                        code = ItemChoisi(cvariable(2 * it))
                    End If
                    ' ItemChoisi returns "0" when nothing is chosen; it is stored as an empty
                    ' code.
                    If code = "0" Then code = ""
                    ' Each row becomes one field whose parts (code, min, max) are each preceded by
                    ' Sep2.
                    cols(it) = StringUtil.Sep2 & code & StringUtil.Sep2 & var_min(it).Text & StringUtil.Sep2 & var_max(it).Text
                Next
                ' An Object array passed to a ParamArray parameter is taken as the array itself,
                ' so the three rows become three fields of one section.
                s = s & StringUtil.sep0 & Section(cols)
        End Select
        Return s
    End Function

    ' Une section : ses champs séparés par Sep1.
    Private Function Section(ByVal ParamArray champs() As Object) As String
        ' Each field is preceded by Sep1, with no trailing separator: Section("a","b") gives Sep1
        ' a Sep1 b, and Section() gives "".
        Dim s As String = ""
        For Each c As Object In champs
            s = s & StringUtil.Sep1 & CStr(c)
        Next
        Return s
    End Function

    Private Function ItemChoisi(ByVal c As ComboBox) As String
        ' "0" matches the ItemData of "Aucun critère", so no selection and no criterion are stored
        ' the same way.
        If c.SelectedIndex < 0 Then Return "0"
        Return CStr(VB6.GetItemData(c, c.SelectedIndex))
    End Function

    ' Nombre puis ItemData des lignes choisies d'une liste (séparateur Sep2 par défaut).
    Private Function Selection(ByVal l As ListBox, Optional ByVal sep As String = StringUtil.Sep2) As String
        ' Two chosen lines with ItemData 5 and 9 give sep 2 sep 5 sep 9, and no selection gives
        ' sep 0.
        Dim s As String = sep & CStr(l.SelectedIndices.Count)
        For Each i As Integer In l.SelectedIndices
            s = s & sep & CStr(VB6.GetItemData(l, i))
        Next
        Return s
    End Function

    ' Nombre puis ItemData de toutes les lignes d'une liste.
    Private Function ToutesLignes(ByVal l As ListBox) As String
        ' Takes every line of a prescription list, not only the selected ones, because the list
        ' itself is the criterion.
        Dim s As String = StringUtil.Sep2 & CStr(l.Items.Count)
        Dim i As Integer
        For i = 0 To l.Items.Count - 1
            s = s & StringUtil.Sep2 & CStr(VB6.GetItemData(l, i))
        Next
        Return s
    End Function

    ' ---------------------------------------------------------------- saisie des critères
    Private Sub nb_enfant_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles nb_enfant.KeyPress
        Dim numInt As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = nb_enfant.GetIndex(eventSender)
        ' num_keypress may change or zero the character; zero cancels the key.
        bascontrole.num_keypress(nb_enfant.Item(Index), numInt, False)
        eventArgs.KeyChar = Chr(numInt)
        If numInt = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub tdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Enter
        Dim Index As Short = tdate.GetIndex(eventSender)
        ' The text before editing is kept in Tag while the box has focus; date_lostfocus then
        ' checks the box on leaving.
        tdate(Index).Tag = tdate(Index).Text
    End Sub

    Private Sub tdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Leave
        Dim Index As Short = tdate.GetIndex(eventSender)
        Call date_lostfocus(tdate(Index), True, Nothing, Nothing)
    End Sub

    ' Raccourcis de période (jour, semaine, mois, année) sur les dates de l'onglet.
    Private Sub auto_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles auto_Renamed.Click
        Dim Index As Short = auto_Renamed.GetIndex(eventSender)
        Dim d0 As Short
        Dim jour As Date = CDate(sDateJour)
        ' d0 is the first box of the tab's first date pair. On tab 1 the shortcuts fill tdate 0
        ' and 1 only, not 2 and 3.
        Select Case NumFrm
            Case 1 : d0 = 0
            Case 2 : d0 = 4
            Case 3 : d0 = 6
            Case 4 : d0 = 8
            Case Else : Exit Sub
        End Select
        Select Case Index
            Case 0
                tdate(d0).Text = VB6.Format(jour, "dd/mm/yyyy")
                tdate(d0 + 1).Text = tdate(d0).Text
            Case 1
                ' With Monday as day 1, a Thursday gives 4, so 3 days are removed; the end date is
                ' 6 days later, the Sunday.
                tdate(d0).Text = VB6.Format(jour.AddDays(-(Weekday(jour, FirstDayOfWeek.Monday) - 1)), "dd/mm/yyyy")
                tdate(d0 + 1).Text = VB6.Format(CDate(tdate(d0).Text).AddDays(6), "dd/mm/yyyy")
            Case 2
                tdate(d0).Text = VB6.Format(DateSerial(Year(jour), Month(jour), 1), "dd/mm/yyyy")
                ' Day 0 of the next month is the last day of the current one. For December, month
                ' 13 rolls into January of the next year, so this still gives 31 December.
                tdate(d0 + 1).Text = VB6.Format(DateSerial(Year(jour), Month(jour) + 1, 0), "dd/mm/yyyy")
            Case Else
                tdate(d0).Text = VB6.Format(DateSerial(Year(jour), 1, 1), "dd/mm/yyyy")
                tdate(d0 + 1).Text = VB6.Format(DateSerial(Year(jour), 12, 31), "dd/mm/yyyy")
        End Select
    End Sub

    ' Cases de sexe de la recherche HAS : au moins une reste cochée.
    Private Sub osexe_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles osexe.MouseUp
        Dim Index As Short = osexe.GetIndex(eventSender)
        Dim i As Short
        ' MouseUp runs after the box has toggled, so an empty count means the last checked box was
        ' just cleared and it is checked again.
        For Each c As CheckBox In osexe
            If c.Checked Then i = i + 1
        Next
        If i = 0 Then osexe(Index).Checked = True
    End Sub

    ' Eléments prescrits dont le nom commence par le texte tapé.
    Private Sub remplir_lnom()
        Dim debut As String = Trim(tnom.Text)
        Dim avecAnnule As Boolean = CheckAllMedoc.CheckState = CheckState.Checked
        Dim champAnnule As Boolean
        LNom.Items.Clear()
        ' No table or no typed text leaves the list empty, so a full table is never listed.
        If med Is Nothing Or debut = "" Then Exit Sub
        ' Only some tables have an "annule" field, so it is looked up before being read.
        For Each f As DAO.Field In med.Fields
            If f.Name = "annule" Then champAnnule = True
        Next
        LNom.BeginUpdate()
        If Not (med.EOF And med.BOF) Then med.MoveFirst()
        ' The whole table is scanned from its first record, stopping at 500 items. The prefix test
        ' compares text without regard to case, and records 0 and 1 are skipped.
        Do While Not med.EOF And LNom.Items.Count < 500
            If med.Fields("num").Value > 1 AndAlso StrComp(Strings.Left(BasChaine.Reduc(med.Fields("nom").Value, 0), Len(debut)), debut, CompareMethod.Text) = 0 Then
                ' Or and OrElse have equal precedence and run left to right, so "annule" is read
                ' only when the field exists and all items were not requested.
                If avecAnnule Or Not champAnnule OrElse Not CBool(med.Fields("annule").Value) Then
                    LNom.Items.Add(New VB6.ListBoxItem(item_med(Nothing), CInt(med.Fields("num").Value)))
                End If
            End If
            med.MoveNext()
        Loop
        LNom.EndUpdate()
    End Sub

    Private Sub tnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tnom.KeyUp
        Select Case eventArgs.KeyCode
            ' Navigation keys are handled in tnom_KeyDown; any other key refills the list after
            ' the text has changed.
            Case Keys.Down, Keys.Up, Keys.Enter
            Case Else
                remplir_lnom()
        End Select
    End Sub

    ' Flèche basse : on passe dans la liste ; Entrée : le premier élément est choisi.
    Private Sub tnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tnom.KeyDown
        Select Case eventArgs.KeyCode
            Case Keys.Down
                If LNom.Items.Count > 0 Then
                    LNom.Focus()
                    If LNom.SelectedIndices.Count = 0 Then LNom.SetSelected(0, True)
                End If
                ' Handled keeps the key from also acting in the text box.
                eventArgs.Handled = True
            Case Keys.Enter
                If LNom.Items.Count > 0 And LNom.SelectedIndices.Count = 0 Then LNom.SetSelected(0, True)
                eventArgs.Handled = True
        End Select
    End Sub

    Private Sub CheckAllMedoc_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckAllMedoc.CheckStateChanged
        remplir_lnom()
    End Sub

    ' Un clic dans une prescription y ajoute les éléments choisis dans LNom.
    Private Sub liste_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles liste.MouseDown
        Dim Index As Short = liste.GetIndex(eventSender)
        Dim i, j As Integer
        Dim n As Integer
        If LNom.SelectedIndices.Count = 0 Then Exit Sub
        ' Items are compared by ItemData, so an element already present is not added twice.
        For Each i In LNom.SelectedIndices
            n = VB6.GetItemData(LNom, i)
            For j = 0 To liste(Index).Items.Count - 1
                If VB6.GetItemData(liste(Index), j) = n Then Exit For
            Next
            If j >= liste(Index).Items.Count Then liste(Index).Items.Add(New VB6.ListBoxItem(VB6.GetItemString(LNom, i), n))
        Next
        ' The selection is cleared so that a second click does not add the same items again, and
        ' the group y(18+Index) is activated: list 1 turns y(19) red.
        LNom.ClearSelected()
        maj_y(18 + Index, True)
        maj_bouton()
    End Sub

    ' Suppr retire l'élément choisi de la prescription.
    Private Sub liste_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles liste.KeyDown
        Dim Index As Short = liste.GetIndex(eventSender)
        If eventArgs.KeyCode = Keys.Delete And liste(Index).SelectedIndex >= 0 Then
            liste(Index).Items.RemoveAt(liste(Index).SelectedIndex)
            ' An emptied list deactivates its group, and maj_y then clears it.
            If liste(Index).Items.Count = 0 Then maj_y(18 + Index, False)
            eventArgs.Handled = True
            maj_bouton()
        End If
    End Sub

    ' ---------------------------------------------------------------- la recherche
    ' Charge les critères choisis dans la question (critere(1) à critere(7)) ; un domaine sans
    ' critère ne filtre pas.
    Private Sub ChargeCriteres()
        Dim k, j As Short
        Dim num As Integer
        Dim s As String
        ' Each domain is loaded as if its tab were shown, because decomp fills that tab's controls
        ' and the search reads the controls. Afterwards num_onglet, NumFrm and med are left on the
        ' last domains, which b_recherche_Click restores.
        For k = 1 To 7
            num = 0
            ' Index 0 is "Aucun critère", so num stays 0 and the domain is switched off below.
            If critere(k).SelectedIndex > 0 Then num = VB6.GetItemData(critere(k), critere(k).SelectedIndex)
            num_onglet = k
            NumFrm = FormeOnglet(k)
            If k >= 3 And k <= 6 Then OuvrirMed(k)
            If num > 1 AndAlso SelEnrTb(num, recherche, IdErreurSelEnrTbMessageEtEnr0, "") Then
                s = BasChaine.Reduc(recherche.Fields("texte").Value, 0)
                StringUtil.Extr(s, 0)
                decomp(s)
            Else
                ' The Enabled states set here for consult_critere, base_critere and var_critere
                ' are what PatientRepond reads to choose which domains to test.
                Select Case k
                    Case 1
                        For j = 0 To 7
                            y(j).Tag = 0
                        Next
                    Case 2
                        consult_critere.Enabled = False
                    Case 3, 4, 5, 6
                        base_critere(k - 3).Enabled = False
                    Case 7
                        var_critere.Enabled = False
                End Select
            End If
        Next
    End Sub

    ' Le patient courant (tbPatient) répond-il à la question ? res reçoit le détail.
    Private Function PatientRepond(ByRef res As String) As Boolean
        Dim k As Short
        Dim r As Integer
        Dim nbConsult As Integer
        Dim nbDoc(3) As Integer
        ' Assumes tbPatient is on the patient being tested, as b_recherche_Click guarantees.
        Dim num As Integer = tbPatient.Fields("num").Value
        Dim parConsult As Boolean = consult_critere.Enabled
        res = ""
        For k = 0 To 3
            If base_critere(k).Enabled Then parConsult = True
        Next
        ' Patient criteria are tested first; a failure returns at once, before any consultation is
        ' read.
        If recherche_base(1) <> 1 Then Return False
        res = texte_recherche_base
        If parConsult Then
            IndexEnr(consult, "num_patient")
            SeekEnr(consult, "=", num, Nothing, Nothing, Nothing, Nothing)
            ' The index is ordered on num_patient and the Seek lands on the first match, so the
            ' loop leaves as soon as another patient begins.
            Do While Not (consult.EOF Or consult.NoMatch)
                If consult.Fields("num_patient").Value <> num Then Exit Do
                r = recherche_base(2)
                If r > 0 Then
                    ' Matches are summed over all consultations. Each enabled domain needs at
                    ' least one: with base_critere(0) enabled and nbDoc(0) still 0 the patient
                    ' fails.
                    nbConsult = nbConsult + r
                    res = res & texte_recherche_base
                End If
                For k = 3 To 6
                    r = recherche_base(k)
                    If r > 0 Then
                        nbDoc(k - 3) = nbDoc(k - 3) + r
                        res = res & texte_recherche_base
                    End If
                Next
                consult.MoveNext()
            Loop
            If consult_critere.Enabled And nbConsult = 0 Then Return False
            For k = 0 To 3
                If base_critere(k).Enabled And nbDoc(k) = 0 Then Return False
            Next
        End If
        If var_critere.Enabled Then
            ' The variables domain is tested once per patient, not per consultation.
            If recherche_base(7) <= 0 Then Return False
            res = res & texte_recherche_base
        End If
        Return True
    End Function

    ' « Les réponses » : les patients qui répondent à la question, avec le détail de chacun.
    Private Sub b_recherche_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_recherche.Click
        Dim memOnglet As Short = num_onglet
        Dim memPatient As Integer = -1
        Dim nb As Integer
        Dim res As String = ""
        Dim t_res As New System.Text.StringBuilder

        ' flg_recherche disables the search and return buttons, and FlgAnnule is cleared so that
        ' retour_Click can stop the loop.
        flg_recherche = True
        FlgAnnule = False
        maj_bouton()
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        texte.Text = ""
        lab_nb_pat.Text = "0"

        ChargeCriteres()

        ' The current patient is noted and restored after the walk, since the loop moves
        ' tbPatient.
        If Not (tbPatient.EOF Or tbPatient.BOF) Then memPatient = tbPatient.Fields("num").Value
        IndexEnr(tbPatient, "num")
        SeekEnr(tbPatient, ">", 1, Nothing, Nothing, Nothing, Nothing)
        Do While Not (tbPatient.EOF Or tbPatient.NoMatch) And Not FlgAnnule
            ' Cancelled patients and the record numbered by the sep_demo table property are
            ' skipped; the Seek above already skips record 1.
            If Not CBool(tbPatient.Fields("annule").Value) And tbPatient.Fields("num").Value <> tbPatient.Properties("sep_demo").Value Then
                If PatientRepond(res) Then
                    nb = nb + 1
                    t_res.Append(BasChaine.Reduc(tbPatient.Fields("nom").Value, 0) & " " & BasChaine.Reduc(tbPatient.Fields("prenom").Value, 0) & BasChaine.CrLf)
                    ' Each line of the detail is indented by five spaces under the patient's name.
                    If res <> "" Then t_res.Append("     " & Replace(res, BasChaine.CrLf, BasChaine.CrLf & "     ").TrimEnd() & BasChaine.CrLf)
                    lab_nb_pat.Text = CStr(nb)
                End If
            End If
            ' Lets the count label repaint and lets a retour click set FlgAnnule during a long
            ' walk.
            System.Windows.Forms.Application.DoEvents()
            tbPatient.MoveNext()
        Loop
        If memPatient >= 0 Then SelEnrTb(memPatient, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
        texte.Text = t_res.ToString()
        lab_nb_pat.Text = CStr(nb)

        ' Retour à l'onglet affiché et à son critère.
        num_onglet = memOnglet
        NumFrm = FormeOnglet(num_onglet)
        If num_onglet >= 3 And num_onglet <= 6 Then OuvrirMed(num_onglet)
        ' Cleared before maj_ecran or maj_bouton so that the buttons come back enabled.
        flg_recherche = False
        If num_onglet < 8 Then
            n_data = numero_enregistrement_dans_table_recherche(num_onglet)
            maj_ecran()
        Else
            maj_bouton()
        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click
        ' The HAS tab prints through its own control; other tabs print the question name, the
        ' count and the result text.
        If num_onglet = 8 Then
            HasUserControl1.imprime()
            Exit Sub
        End If
        printer.Font = VB6.FontChangeName(printer.Font, Parametres.Imprimante.NamePolice)
        printer.Font = VB6.FontChangeSize(printer.Font, 9)
        printer.Print("Recherche : " & CNom.Text & "   " & lab_nb_pat.Text & " patient(s)")
        printer.Print(" ")
        printer.Print(texte.Text)
        printer.EndDoc()
    End Sub

    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        ' FlgAnnule stops a search that is still running at its next loop test, and the screen
        ' then returns to NumFrmRetour.
        FlgAnnule = True
        appel_frm_menu(NumFrmRetour, False)
    End Sub

End Class
