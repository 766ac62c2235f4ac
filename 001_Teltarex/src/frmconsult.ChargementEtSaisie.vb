' Loads one consultation record into the screen, writes its fields back, and handles the screen's
' buttons, coding lists, amount box, free texts and document lists. decomp and comp are a pair
' working on the same composite fields. decomp("texte") splits the stored text into champs_texte
' and fills observation and the v(i) boxes. comp("texte") rebuilds that text from the screen and
' reuses the slots it does not overwrite, so the record must have been read first. factivate runs
' on each display: it may find or create the day's consultation, fills cnom through init_combo,
' then sets n_data to the chosen list item's number. Most handlers rely on n_data: a value of 1 or
' less means no consultation is open for printing, admin changes or amount calculation.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ZenveLio
Imports ZenveLio.Strfse
Imports Teleservices
Imports Teleservices.BaseUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmconsult
    Inherits System.Windows.Forms.Form

    ' Champs du texte de la consultation (liste sep0) : 0 l'observation, 1 à 4 repris tels quels,
    ' 5 à 16 les valeurs et couleurs des variables du mini protocole, 17 le texte repris.
    Private Const nb_champs_texte As Short = 18
    ''' <summary>
    ''' Shared by decomp and comp. comp writes back only slot 0 and the variable slots, so slots 1
    ''' to 4 and 17 are saved exactly as decomp last read them. Writing without a prior
    ''' decomp("texte") on the same record would save those slots empty or stale.
    ''' </summary>
    Private champs_texte(nb_champs_texte - 1) As String
    ''' <summary>
    ''' The four-digit sheet code as last read. comp keeps its last three digits and replaces only
    ''' the first one.
    ''' </summary>
    Private code_feuille_lu As String = ""
    ' Test réseau (Timer1) : 2 ajoute les consultations sans les effacer.
    Public TypeTestReseau As Short

    '----------------------------------------------------------------------------------------
    ' Lecture et écriture des champs composés de consult_data
    '----------------------------------------------------------------------------------------

    ' Met à l'écran le champ composé de la consultation courante ; "code" rend le motif.
    Private Function decomp(ByVal champ As String) As String
        ' Only "code" gives a result (the motif field). The other cases return "" and fill
        ' controls as a side effect.
        Dim s As String
        Dim i As Short
        decomp = ""
        Select Case champ
            Case "texte"
                s = Reduc(consult.Fields("texte").Value, 0)
                ' All 18 slots are filled in order from the same reduced text s. comp writes them
                ' back in the same order.
                For i = 0 To nb_champs_texte - 1
                    champs_texte(i) = Extr(s, 0)
                Next
                observation.Text = champs_texte(0)
                For i = 0 To nb_var_mini_protocole - 1
                    ' Le texte d'abord : sa saisie remet la couleur au noir.
                    v(i).Text = champs_texte(5 + 2 * i)
                    ' The colour is stored as OLE colour text. An empty or non-numeric value gives
                    ' Val 0, which FromOle turns into black; for example, "255" gives red.
                    v(i).ForeColor = System.Drawing.ColorTranslator.FromOle(CInt(Val(champs_texte(6 + 2 * i))))
                Next
                ' Runs after every v(i) box has been filled.
                MajImc()
            Case "code_feuille"
                ' Quatre chiffres, même lus d'un champ numérique ("0100" revenu en 100).
                code_feuille_lu = Reduc(consult.Fields("code_feuille").Value, 0)
                ' Example: a numeric field may come back as "100"; Val gives 100 and the format
                ' gives "0100". Non-numeric text is kept unchanged.
                If IsNumeric(code_feuille_lu) Then code_feuille_lu = VB6.Format(Val(code_feuille_lu), "0000")
                ' A first digit of "1" checks _choix_0; any other digit, or an empty code,
                ' unchecks it.
                _choix_0.Checked = Strings.Left(code_feuille_lu, 1) = "1"
            Case "code"
                ' Le titre est fait des codes puis des conclusions, séparés par " - ".
                Dim parties() As String = Split(Reduc(consult.Fields("nom").Value, 0), " - ")
                lcode.Items.Clear()
                For i = 0 To UBound(parties) - 1
                    lcode.Items.Add(parties(i))
                Next
                ' The guard covers an empty array, where UBound is -1.
                If UBound(parties) >= 0 Then diagnostics.Text = parties(UBound(parties)) Else diagnostics.Text = ""
                decomp = Reduc(consult.Fields("motif").Value, 0)
        End Select
    End Function

    ' Champ composé à écrire, fait de ce que montre l'écran.
    Private Function comp(ByVal champ As String) As String
        Dim i As Short
        comp = ""
        Select Case champ
            Case "texte"
                ' Each saved text goes through SupprimeSep before it is joined with sep0.
                champs_texte(0) = SupprimeSep(observation.Text)
                For i = 0 To nb_var_mini_protocole - 1
                    champs_texte(5 + 2 * i) = SupprimeSep(v(i).Text)
                    ' The colour is saved as OLE colour text, which decomp reads back through Val
                    ' and FromOle.
                    champs_texte(6 + 2 * i) = CStr(System.Drawing.ColorTranslator.ToOle(v(i).ForeColor))
                Next
                ' The result starts with sep0 and puts sep0 after every slot, so the 18 slots give
                ' 19 separators.
                comp = sep0
                For i = 0 To nb_champs_texte - 1
                    comp = comp & champs_texte(i) & sep0
                Next
            Case "code_feuille"
                ' Example: "0100" & "000" gives "0100000", and Mid(…, 2, 3) gives "100". With
                ' _choix_0 checked the result is "1100". If nothing was read, the remainder is
                ' "000", giving "1000" or "0000".
                Dim reste As String = Mid(code_feuille_lu & "000", 2, 3)
                comp = IIf(_choix_0.Checked, "1", "0") & reste
            Case "code"
                ' The counterpart decomp("code") reads the nom field and returns the motif; here
                ' the result is only the text of b_code.
                comp = b_code.Text
        End Select
    End Function

    '----------------------------------------------------------------------------------------
    ' Listes
    '----------------------------------------------------------------------------------------

    ' Consultations du patient, la plus récente en tête.
    Private Sub init_combo(ByRef f As Object)
        cnom.Items.Clear()
        ' Walks the patient's consultations by date, from the earliest possible date onward, so
        ' the loop meets them oldest first.
        IndexEnr(consult, "num_patient-date-num")
        SeekEnr(consult, ">=", patient.NumPatient, CDate("01/01/1900"), 0, Nothing, Nothing)
        Do While Not consult.EOF And Not consult.NoMatch
            ' The index is ordered by patient first, so the first record of another patient ends
            ' this patient's run.
            If consult.Fields("num_patient").Value <> patient.NumPatient Then Exit Do
            ' Skips numbers 1 and below. When bpref(30) is set, it also skips consultations whose
            ' titular doctor differs from the current one.
            If consult.Fields("num").Value > 1 And Not (bpref(30) And CalculNumMedecinTitulaire(consult.Fields("num_medecin").Value) <> Medecin.NumMedecinTitulaire) Then
                ' Inserting each one at the top turns the oldest-first walk into a newest-first
                ' list.
                cnom.Items.Insert(0, New VB6.ListBoxItem(item_combo(cnom), consult.Fields("num").Value))
            End If
            consult.MoveNext()
        Loop
        ' Restores the "num" index, which SelEnrTb and the other by-number lookups use.
        IndexEnr(consult, "num")
        init_combo_precedente()
    End Sub

    ' Cotations des consultations précédentes du patient, chacune une fois.
    Private Sub init_combo_precedente()
        Dim s As String
        Dim i As Integer
        consult_precedente.Items.Clear()
        IndexEnr(consult, "num_patient-date-num")
        SeekEnr(consult, ">=", patient.NumPatient, CDate("01/01/1900"), 0, Nothing, Nothing)
        Do While Not consult.EOF And Not consult.NoMatch
            If consult.Fields("num_patient").Value <> patient.NumPatient Then Exit Do
            ' Keeps consultations after number 1, other than the one on screen, that have a
            ' coding. During factivate and ajoute_Click, n_data is negative here, so none is
            ' excluded for being the current one.
            If consult.Fields("num").Value > 1 And consult.Fields("num").Value <> n_data And Reduc(consult.Fields("nomenclature").Value, 0) <> "" Then
                s = item_combo(consult_precedente)
                ' Looks for an existing entry with the same label. If the loop finishes without a
                ' match, i equals the item count.
                For i = 0 To consult_precedente.Items.Count - 1
                    If VB6.GetItemString(consult_precedente, i) = s Then Exit For
                Next
                ' Only the first consultation met with a given label is added, which is the oldest
                ' one, since the walk runs by date.
                If i = consult_precedente.Items.Count Then consult_precedente.Items.Insert(0, New VB6.ListBoxItem(s, consult.Fields("num").Value))
            End If
            consult.MoveNext()
        Loop
        IndexEnr(consult, "num")
        ' The walk moved consult off the current record, so it is positioned on n_data again. This
        ' does not happen when n_data is 0 or negative, as during factivate.
        If n_data > 0 Then SelEnrTb(n_data, consult, IdErreurSelEnrTbMessageEtEnr0, "")
    End Sub

    ' Consultation du jour du patient pour le médecin : celle qui existe, ou une nouvelle.
    Private Sub init_consult_jour()
        init_consult(Medecin.NumMedecin, patient.NumPatient, sDateJour, "")
    End Sub

    '----------------------------------------------------------------------------------------
    ' Ouverture, activation
    '----------------------------------------------------------------------------------------

    Public Sub frmconsult_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Me.Name)
        ' gen_var supplies the labels and units of the protocol variables read just below.
        OuvertureTable(db_com, gen_var, "var_base", 4, False, "")
        boite_load(b_code, "consult_b_code")
        InitCNomen(cnomenclature, False, False, False)
        InitCNomen(cnomenCCAM, True, False, False)
        ' Le mini protocole : les variables 2 à 7, l'IMC (8) calculé.
        Dim libelles() As Label = {_libelle_0, _libelle_1, _libelle_2, _libelle_3, _libelle_4, _libelle_5, _libelle_6}
        Dim unites() As Label = {_unite_0, _unite_1, _unite_2, _unite_3, _unite_4, _unite_5, _unite_6}
        ' Box i is tied to gen_var record i + 2. For example, box 0 uses record 2. The label, unit
        ' and box for a variable are shown only when its record is found.
        For i = 0 To nb_var_mini_protocole
            If SelEnrTb(i + 2, gen_var, IdErreurSelEnrTbEnr0, "") Then
                libelles(i).Text = Reduc(gen_var.Fields("nom").Value, 0)
                unites(i).Text = Reduc(gen_var.Fields("unite").Value, 0)
                libelles(i).Visible = True
                unites(i).Visible = True
                v(i).Visible = True
            End If
        Next
        Timer1.Enabled = False
        ' mem_session starts at 0, so the first factivate after loading sees a session change
        ' unless session is also 0.
        mem_session = 0
        ModeForm = IdModeFormNonDefini
        n_data = 0
    End Sub

    ' Appelée à chaque affichage de l'écran : la liste des consultations du patient, puis la
    ' consultation du jour (tampon "init"), ou celle de tampon(1) ("modif", "edit").
    Public Sub factivate()
        ' Starts from the global consultation number. The modes below may replace it with
        ' tampon(1).
        Dim n_data_courant As Integer = num_consult
        Dim idx As Integer

        DebutFormActivate(Me)
        ' n_data stays negative until the lists are rebuilt. Because of this,
        ' init_combo_precedente neither excludes a consultation nor repositions consult during
        ' activation.
        n_data = -2
        If mem_session <> session Then
            mem_session = session
            ' Only a new session forces "init" mode, and only when no other screen has left a
            ' request in tampon(0).
            If CStr(tampon(0)) = "" Then tampon(0) = "init"
        End If
        ' The day's consultation is looked for or created only in "init" mode with no consultation
        ' number set.
        If (CStr(tampon(0)) = "" Or CStr(tampon(0)) = "init") And num_consult <= 0 Then
            init_consult_jour()
            n_data_courant = num_consult
        End If
        init_combo(Me)

        ' tampon(0) may still hold another screen's number (Antériorité's variable): it is read as text.
        Select Case CStr(tampon(0))
            Case "", "init"
                ModeForm = IdModeFormInit
            Case "modif"
                ' Val turns a non-numeric tampon(1) into 0.
                n_data_courant = CInt(Val(tampon(1)))
                ModeForm = IdModeFormModif
            Case "edit"
                n_data_courant = CInt(Val(tampon(1)))
                ModeForm = IdModeFormEdit
        End Select

        NumFrmRetour = FrmMdi.maj_frm(Me, -1, "menu_medical_consult", True)

        n_data = -1
        ' If the wanted number is not in cnom, idx is -1 and n_data becomes 0, so the screen shows
        ' no consultation.
        idx = SelItemNew(n_data_courant, cnom, 0)
        If idx > -1 Then n_data = VB6.GetItemData(cnom, idx) Else n_data = 0
        maj_ecran(False)
        bform_active = True

        FinFormActivate(Me, True)
        Me.BringToFront()
    End Sub

    Public Sub frmconsult_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        ' Cleared on deactivation and set again at the end of each factivate.
        bform_active = False
        FinFormDeactivate(Me, "menu_medical_consult")
    End Sub

    Private Sub frmconsult_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Form-level keys are passed to the shared keyboard handler.
        gestion_clavier(KeyCode, Me)
    End Sub

    '----------------------------------------------------------------------------------------
    ' Boutons
    '----------------------------------------------------------------------------------------

    ' Ajouter : la consultation du jour du patient (init_consult demande s'il en faut une autre).
    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        ' The handler can be called directly, so the button's enabled state is checked here too.
        If Not ajoute.Enabled Then Exit Sub
        num_consult = 0
        init_consult_jour()
        ' Moving session and mem_session together keeps the next factivate from treating this as a
        ' new session and resetting tampon(0).
        session = session + 1
        mem_session = session
        ' A negative n_data keeps init_combo_precedente from excluding or repositioning on the old
        ' consultation.
        n_data = -1
        init_combo(Me)
        SelItem(num_consult, cnom)
        ' Setting the selection from code does not raise SelectionChangeCommitted, so it is called
        ' directly. The same is done after each navigation button below.
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        ' Redraws the screen with maj_ecran(False), the same call that factivate ends with.
        maj_ecran(False)
    End Sub

    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        ' Goes back to the screen number that factivate recorded in NumFrmRetour.
        appel_frm_menu(NumFrmRetour, False)
    End Sub

    ' La liste est de la plus récente à la plus ancienne : le début est la fin de la liste.
    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
        If cnom.Items.Count = 0 Then Exit Sub
        cnom.SelectedIndex = cnom.Items.Count - 1
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click
        If cnom.Items.Count = 0 Then Exit Sub
        cnom.SelectedIndex = 0
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click
        ' "Previous" means older, which is one step down the newest-first list. Nothing happens at
        ' the last item.
        If cnom.SelectedIndex >= cnom.Items.Count - 1 Then Exit Sub
        cnom.SelectedIndex = cnom.SelectedIndex + 1
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click
        ' "Next" means more recent, which is one step up the list. Nothing happens at the top or
        ' when nothing is selected.
        If cnom.SelectedIndex <= 0 Then Exit Sub
        cnom.SelectedIndex = cnom.SelectedIndex - 1
        cnom_SelectionChangeCommitted(cnom, New System.EventArgs())
    End Sub

    ' Date, médecin et consultation de rattachement (frmadmin) ; le menu Outils l'appelle aussi.
    Public Sub administration_Click()
        ' Does nothing unless a consultation numbered above 1 is open.
        If n_data <= 1 Then Exit Sub
        With frmadmin
            .action = ""
            .Sdate = consult.Fields("date").Value
            .NumMedecin = consult.Fields("num_medecin").Value
            .commentaire = ""
            .Detail = 0
            .Numconsult = consult.Fields("num").Value
            AffichageFrm(frmadmin, Nothing, False)
            ' Changes are saved only when frmadmin returns "ok" and the screen is not in "edit"
            ' mode.
            If .retour = "ok" And ModeForm <> IdModeFormEdit Then
                SqlInit()
                SqlAjout("date", CDate(.Sdate), False)
                SqlAjout("num_medecin", CShort(.NumMedecin), False)
                ' The date and doctor are updated in place for this consultation number only.
                SqlUpdate(db_consult, "consult_data", "where num = " & CStr(n_data), 0, False)
                ' A new date or doctor can move or hide the consultation in cnom, so the list is
                ' rebuilt and the same number is selected again.
                init_combo(Me)
                SelItem(n_data, cnom)
                maj_ecran(False)
            End If
        End With
    End Sub

    Private Sub administration_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles administration.Click
        administration_Click()
    End Sub

    ' Antériorité : la courbe de la variable du mini protocole choisie en dernier.
    Private Sub Anteriorite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Anteriorite.Click
        ' Puts a variable number in tampon(0), which is why factivate reads tampon(0) as text. The
        ' offset +2 matches the record numbering used when loading gen_var.
        tampon(0) = calcul_num_var_ext(9, id_courbe + 2)
        AffichageFrm(frmcourbe1, Nothing, False)
    End Sub

    ' Protocoles du patient.
    Private Sub protocole_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protocole.Click
        ' Opens screen 205, the same screen that ouvre_edition opens for document classes 19 and
        ' 20.
        appel_frm_menu(205, False)
    End Sub

    ' Carnet de santé : la consultation imprimée pour le carnet du patient.
    Private Sub carnet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles carnet.Click
        Dim s As String
        Dim i As Short
        ' A new printer object is used for each print and is closed by EndDoc at the end.
        Dim Printer As New PowerPacks.Printing.Compatibility.VB6.Printer
        ' Nothing is printed without an open consultation or if InitPrinter fails.
        If n_data <= 1 Then Exit Sub
        If Not InitPrinter(Printer, Imprimante) Then Exit Sub
        Printer.Font = VB6.FontChangeBold(Printer.Font, True)
        s = "Consultation du " & VB6.Format(consult.Fields("date").Value, "dd/mm/yyyy")
        If nom_medecin <> "" Then s = s & "  -  Docteur " & nom_medecin
        ' The heading is printed in bold, followed by a blank line. The lines after it go back to
        ' normal weight.
        ImprimeChainePrinterprinter(Printer, s & CrLf & CrLf, Imprimante, 0, 0, 0#, False)
        Printer.Font = VB6.FontChangeBold(Printer.Font, False)
        Dim libelles() As Label = {_libelle_0, _libelle_1, _libelle_2, _libelle_3, _libelle_4, _libelle_5, _libelle_6}
        s = ""
        ' Uses the same range as the Load loop. Only visible boxes with text are printed, joined
        ' as "label : value" with two spaces between them.
        For i = 0 To nb_var_mini_protocole
            If v(i).Visible And v(i).Text <> "" Then s = s & libelles(i).Text & " : " & v(i).Text & "  "
        Next
        If s <> "" Then ImprimeChainePrinterprinter(Printer, s & CrLf, Imprimante, 10, 0, 0#, True)
        If diagnostics.Text <> "" Then ImprimeChainePrinterprinter(Printer, diagnostics.Text & CrLf, Imprimante, 10, 0, 0#, True)
        If observation.Text <> "" Then ImprimeChainePrinterprinter(Printer, observation.Text & CrLf, Imprimante, 10, 0, 0#, True)
        Printer.EndDoc()
    End Sub

    ' Feuille de soins papier (ou duplicata de la FSE) de la consultation, notée imprimée.
    Public Sub imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imprime.Click
        If n_data <= 1 Then Exit Sub
        With Imprimante
            ' Each print setting is read from the "frmconsult" section, with A4 defaults of 297 by
            ' 210 mm and margins of 20 mm at the top and 10 mm on the other sides. Millimetres are
            ' converted to twips by CvMmTwips.
            .FontName = LecIniString("frmconsult", "FontName", "Arial")
            .FontSize = LecIniVal("frmconsult", "FontSize", 10)
            .HauteurPapier = LecIniVal("frmconsult", "HauteurPapier", CvMmTwips(297))
            .LargeurPapier = LecIniVal("frmconsult", "LargeurPapier", CvMmTwips(210))
            .MargeHaut = LecIniVal("frmconsult", "MargeHaut", CvMmTwips(20))
            .MargeBas = LecIniVal("frmconsult", "MargeBas", CvMmTwips(10))
            .MargeGauche = LecIniVal("frmconsult", "MargeGauche", CvMmTwips(10))
            .MargeDroite = LecIniVal("frmconsult", "MargeDroite", CvMmTwips(10))
        End With
        ' Positions consult on the open consultation before its edition_feuille flag is read.
        SelEnrTb(n_data, consult, IdErreurSelEnrTbMessageEtEnr0, "")
        If InitPrinter(basImprimante.Printer, Imprimante) Then
            ' A duplicate is asked for when the sheet was already printed or when a FSE mode is
            ' active.
            edition_feuille_soins(Imprimante, CBool(consult.Fields("edition_feuille").Value) Or interface_entree_Transmission.getModeFseEnCours() > 0)
            ' The "printed" flag is set on screen and in the record only after InitPrinter has
            ' succeeded.
            edition_feuille.Checked = True
            SqlInit()
            SqlAjout("edition_feuille", True)
            SqlUpdate(db_consult, "consult_data", "where num = " & CStr(n_data))
        End If
    End Sub

    Private Sub lmessage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lmessage.Click
        lmessage.Visible = False
    End Sub

    '----------------------------------------------------------------------------------------
    ' Cotation
    '----------------------------------------------------------------------------------------

    ' Une cotation NGAP choisie : ses prestations passent dans la feuille de soins, le montant
    ' suit. Les consultations annulées ou en attente valent 0.
    Public Sub cnomenclature_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnomenclature.SelectedIndexChanged
        nomenclature_choisie(cnomenclature, False)
    End Sub

    Public Sub cnomenccam_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnomenCCAM.SelectedIndexChanged
        nomenclature_choisie(cnomenCCAM, True)
    End Sub

    Private Sub nomenclature_choisie(ByVal c As ComboBox, ByVal bCCAM As Boolean)
        Dim num As Integer
        ' bBloc stops any work while it is set.
        If bBloc Then Exit Sub
        ' With no item chosen, only the buttons are refreshed.
        If c.SelectedIndex < 0 Then
            maj_bouton()
            Exit Sub
        End If
        num = VB6.GetItemData(c, c.SelectedIndex)
        ' The chosen number is kept separately for CCAM and NGAP, so switching lists does not lose
        ' the other list's choice.
        If bCCAM Then n_nomenccam = num Else n_nomenclature = num
        ' The amount is recalculated only for an open, unprotected consultation; the number above
        ' is stored in every case.
        If Not flg_protection And n_data > 1 Then
            SelEnrTb(num, Nomen, IdErreurSelEnrTbMessageEtEnr0, "")
            If num = id_consult_annule Or num = id_consult_attente Then
                montant.Text = PrixCadre(0, Nothing, Nothing, Nothing, Nothing, "")
            Else
                nom_nomenclature = c.Text
                ' Fills facfse from the coding's detail field. The amount is then taken from
                ' facfse.ident.mttotal and priced with the consultation date.
                DecompNomenFse(Nomen.Fields("detail").Value, bCCAM, False, False, True, False, False)
                montant.Text = PrixCadre(facfse.ident.mttotal, Nothing, Nothing, consult.Fields("date").Value, Nothing, "")
            End If
        End If
        maj_bouton()
    End Sub

    Private Sub cnomenclature_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnomenclature.Enter
        ' When a change is forbidden and protection is on, the message is shown but focus stays on
        ' the control.
        If interdit_modif_consult() And Protection.value Then message_frm(Nothing)
    End Sub

    Private Sub cnomenCCAM_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnomenCCAM.Enter
        If interdit_modif_consult() And Protection.value Then message_frm(Nothing)
    End Sub

    ' Suppr remet la liste sur sa première cotation ; Entrée passe à la suite.
    Private Sub cnomenclature_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnomenclature.KeyDown
        cotation_keydown(cnomenclature, eventArgs)
    End Sub

    Private Sub cnomenCCAM_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnomenCCAM.KeyDown
        cotation_keydown(cnomenCCAM, eventArgs)
    End Sub

    Private Sub cotation_keydown(ByVal c As ComboBox, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Select Case eventArgs.KeyCode
            Case Keys.Delete
                ' Delete selects the first coding rather than clearing the list. It does nothing
                ' when the list is disabled or empty.
                If c.Enabled And c.Items.Count > 0 Then c.SelectedIndex = 0
                ' Marking the key handled keeps the combo from acting on it as well.
                eventArgs.Handled = True
            Case Keys.Enter
                montant.Focus()
                eventArgs.Handled = True
        End Select
    End Sub

    ' Cotation d'une consultation précédente reprise pour celle-ci.
    Private Sub consult_precedente_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles consult_precedente.SelectedIndexChanged
        Dim tb As DAO.Recordset = Nothing
        ' Ignored while the screen is being redrawn, when the consultation is protected, or when
        ' nothing is selected.
        If flg_maj_ecran Or flg_protection Or consult_precedente.SelectedIndex < 0 Then Exit Sub
        ' The earlier consultation is read through a separate recordset, tb. consult keeps the
        ' current consultation, whose date prices the amount below.
        OuvertureTableClone(tb, consult)
        If SelEnrTb(VB6.GetItemData(consult_precedente, consult_precedente.SelectedIndex), tb, IdErreurSelEnrTbEnr0, "") Then
            ' The ccam field decides which coding list is shown and filled. Any non-zero value
            ' selects CCAM.
            If CBool(Val(tb.Fields("ccam").Value)) Then
                SSccam.Checked = True
                SSngap.Checked = False
                affiche_combo_nomen(Me, True)
                sel_combo(cnomenCCAM, Reduc(tb.Fields("nomenclature").Value, 0))
            Else
                SSngap.Checked = True
                SSccam.Checked = False
                affiche_combo_nomen(Me, False)
                sel_combo(cnomenclature, Reduc(tb.Fields("nomenclature").Value, 0))
            End If
            ' The amount is stored in hundredths; for example, 2500 is shown priced as 25.
            montant.Text = PrixCadre(tb.Fields("montant").Value / 100, Nothing, Nothing, consult.Fields("date").Value, Nothing, "")
        End If
        ' tb is closed here. When SelEnrTb fails, it is closed without being read.
        tb.Close()
        maj_bouton()
    End Sub

    ' Case ALD (0) ou CMU (1) : la feuille de soins suit, puis ses montants.
    Private Sub choix_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If flg_maj_ecran Or flg_protection Then Exit Sub
        ' One handler serves both check boxes and tells them apart by control name.
        Select Case eventSender.Name
            Case "_choix_0"
                ' ALD is stored in facfse as "O" or "N". CMU is stored as a Boolean.
                facfse.ident.aldfse = IIf(_choix_0.Checked, "O", "N")
            Case "_choix_1"
                facfse.ident.en_CMU = _choix_1.Checked
        End Select
        ' The third argument is true only when the accident regime code equals "08".
        recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")
        ' The new total is priced with the FSE date, not the consultation date.
        montant.Text = PrixCadre(facfse.ident.mttotal, Nothing, Nothing, facfse.ident.datfse, Nothing, "")
        maj_bouton()
    End Sub

    '----------------------------------------------------------------------------------------
    ' Montant
    '----------------------------------------------------------------------------------------

    Private Sub montant_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles montant.Enter
        If interdit_modif_consult() And Protection.value Then message_frm(Nothing)
        ' The text on entry is kept in Tag so that Leave can tell whether the amount was changed.
        montant.Tag = montant.Text
        montant.SelectionStart = 0
        montant.SelectionLength = Len(montant.Text)
    End Sub

    Private Sub montant_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles montant.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' prix_keydown may set KeyCode to 0, and a key set to 0 is marked handled so the box
        ' ignores it.
        prix_keydown(montant, KeyCode)
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub montant_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles montant.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        prix_keypress(montant, KeyAscii)
        ' The character is replaced by the one prix_keypress returns. A 0 means the key is
        ' dropped.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub montant_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles montant.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Only Enter confirms the amount on key release.
        If KeyCode = Keys.Enter Then prix_keyup(montant, KeyCode)
    End Sub

    Private Sub montant_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles montant.Leave
        ' An amount that was changed and is not empty is confirmed on leaving, as Enter would do.
        ' An emptied or unchanged box is left as it is.
        If montant.Text <> CStr(montant.Tag) And montant.Text <> "" Then prix_keyup(montant, 0)
    End Sub

    '----------------------------------------------------------------------------------------
    ' Textes (glossaire) et listes
    '----------------------------------------------------------------------------------------

    Private Sub texte_Enter(ByVal c As Control)
        ' Every text event goes to GestionGlossaire with the control and a mode number that
        ' differs for each event.
        frmglossaire.GestionGlossaire(c, -8, 0, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub texte_KeyDown(ByVal c As Control, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        ' The modifier bits of KeyData are divided down. Shift (&H10000) gives 1, Control gives 2
        ' and Alt gives 4; for example, Ctrl+A (&H20041) gives 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' On a protected consultation the message is shown, but the key still goes to the
        ' glossary.
        If interdit_modif_consult() And Protection.value Then message_frm(Shift)
        frmglossaire.GestionGlossaire(c, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub texte_KeyUp(ByVal c As Control, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        frmglossaire.GestionGlossaire(c, KeyCode, Button, 2, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub texte_Leave(ByVal c As Control)
        frmglossaire.GestionGlossaire(c, KeyCode, Button, 6, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub texte_MouseUp(ByVal c As Control, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' The mouse button value is divided down: left (&H100000) gives 1, right gives 2 and
        ' middle gives 4.
        Dim Bouton As Short = eventArgs.Button \ &H100000
        frmglossaire.GestionGlossaire(c, KeyCode, Bouton, 5, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub observation_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles observation.Enter
        texte_Enter(observation)
    End Sub
    Private Sub observation_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles observation.KeyDown
        texte_KeyDown(observation, e)
    End Sub
    Private Sub observation_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles observation.KeyUp
        texte_KeyUp(observation, e)
    End Sub
    Private Sub observation_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles observation.Leave
        texte_Leave(observation)
    End Sub
    Private Sub observation_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles observation.MouseDown
        observation.BringToFront()
    End Sub
    Private Sub observation_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles observation.MouseUp
        texte_MouseUp(observation, e)
    End Sub

    Private Sub diagnostics_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles diagnostics.Enter
        texte_Enter(diagnostics)
    End Sub
    Private Sub diagnostics_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles diagnostics.KeyDown
        texte_KeyDown(diagnostics, e)
    End Sub
    Private Sub diagnostics_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles diagnostics.KeyUp
        texte_KeyUp(diagnostics, e)
    End Sub
    Private Sub diagnostics_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles diagnostics.Leave
        texte_Leave(diagnostics)
    End Sub
    Private Sub diagnostics_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles diagnostics.MouseDown
        diagnostics.BringToFront()
    End Sub
    Private Sub diagnostics_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles diagnostics.MouseUp
        texte_MouseUp(diagnostics, e)
    End Sub

    ' Le post-it appartient au patient : il reste modifiable même sur une consultation protégée.
    Private Sub post_it_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles post_it.Enter
        texte_Enter(post_it)
    End Sub
    Private Sub post_it_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles post_it.KeyDown
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        ' Unlike texte_KeyDown, there is no protection check before the glossary call.
        frmglossaire.GestionGlossaire(post_it, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        If KeyCode = 0 Then e.Handled = True
    End Sub
    Private Sub post_it_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles post_it.KeyUp
        texte_KeyUp(post_it, e)
    End Sub
    Private Sub post_it_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles post_it.Leave
        texte_Leave(post_it)
    End Sub
    Private Sub post_it_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles post_it.MouseDown
        post_it.BringToFront()
    End Sub
    Private Sub post_it_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles post_it.MouseUp
        texte_MouseUp(post_it, e)
    End Sub

    ' Les codes de la consultation : Inser ou Entrée ajoute le code choisi, Suppr enlève celui
    ' de la liste ; le clic droit aussi.
    Private Sub lcode_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles lcode.Enter
        If interdit_modif_consult() And Protection.value Then message_frm(Nothing)
        ' scode is brought forward while the code list has focus and sent back when focus leaves.
        scode.BringToFront()
    End Sub

    Private Sub lcode_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lcode.KeyDown
        ' On a protected consultation, keys do not change the list and are not marked handled.
        If interdit_modif_consult() And Protection.value Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Insert, Keys.Enter
                ' An empty b_code or a code already in the list adds nothing.
                If b_code.Text <> "" And Not lcode.Items.Contains(b_code.Text) Then lcode.Items.Add(b_code.Text)
                e.Handled = True
            Case Keys.Delete
                If lcode.SelectedIndex > -1 Then lcode.Items.RemoveAt(lcode.SelectedIndex)
                e.Handled = True
        End Select
    End Sub

    Private Sub lcode_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lcode.KeyUp
        ' The buttons are refreshed after every key, since an add or remove may have changed the
        ' list.
        maj_bouton()
    End Sub

    Private Sub lcode_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles lcode.Leave
        scode.SendToBack()
    End Sub

    Private Sub lcode_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lcode.MouseDown
        Dim i As Integer = lcode.IndexFromPoint(e.Location)
        ' A right click removes the item under the pointer, under the same protection rule as the
        ' keys.
        If e.Button = MouseButtons.Right And i > -1 And Not (interdit_modif_consult() And Protection.value) Then lcode.Items.RemoveAt(i)
    End Sub

    ' Les éditions du jour : un double clic (ou Entrée) ouvre le document dans son écran.
    Private Sub ouvre_edition(ByVal NumDocExt As Integer)
        Dim classe As Short = calcul_classe_doc(NumDocExt)
        ' The target screen reads "edit" and the document number from tampon, just as factivate
        ' reads them for this screen.
        tampon(0) = "edit"
        tampon(1) = calcul_num_doc(NumDocExt)
        Select Case classe
            ' The document class picks the screen to open. An unknown class clears tampon(0) so
            ' that no stale "edit" request is left behind.
            Case 11, 15 : appel_frm_menu(207, True)
            Case 12 : appel_frm_menu(300, True)
            Case 13 : appel_frm_menu(301, True)
            Case 16 : appel_frm_menu(302, True)
            Case 14 : appel_frm_menu(303, True)
            Case 18 : appel_frm_menu(305, True)
            Case 22 : appel_frm_menu(306, True)
            Case 19, 20 : appel_frm_menu(205, True)
            Case Else : tampon(0) = ""
        End Select
    End Sub

    Private Sub ledition_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ledition.DoubleClick
        ' La liste est à choix multiples : le double clic a déjà ôté la sélection qu'il avait mise.
        Dim i As Integer = ledition.IndexFromPoint(ledition.PointToClient(Control.MousePosition))
        ' The index comes from the pointer position, not from the selection, because of the
        ' multiple-choice behaviour noted above.
        If i > -1 Then ouvre_edition(VB6.GetItemData(ledition, i))
    End Sub

    Private Sub ledition_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles ledition.Enter
        ledition.BringToFront()
    End Sub

    Private Sub ledition_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ledition.KeyDown
        ' Enter opens the selected document. In this multiple-choice list, SelectedIndex gives the
        ' first selected item.
        If e.KeyCode = Keys.Enter And ledition.SelectedIndex > -1 Then
            ouvre_edition(VB6.GetItemData(ledition, ledition.SelectedIndex))
            e.Handled = True
        End If
    End Sub

    Private Sub ledition_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ledition.MouseDown
        ledition.BringToFront()
    End Sub

    Private Sub ledition_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ledition.MouseUp
        ' Un clic dans le vide ôte la sélection (la liste est à choix multiples).
        If ledition.IndexFromPoint(e.Location) < 0 Then ledition.ClearSelected()
    End Sub

    Private Sub lmaquette_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lmaquette.DoubleClick
        ' Unlike ledition, this list uses its selected index.
        If lmaquette.SelectedIndex > -1 Then ouvre_edition(VB6.GetItemData(lmaquette, lmaquette.SelectedIndex))
    End Sub

    ' Les cases de la feuille imprimée : sur une consultation protégée, le message le dit.
    Private Sub edition_feuille_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles edition_feuille.Enter
        ' Only Protection is checked here, not interdit_modif_consult, so the message appears on
        ' any protected consultation.
        If Protection.value Then message_frm(Nothing)
    End Sub

    Private Sub edition_ordonnance_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles edition_ordonnance.Enter
        If Protection.value Then message_frm(Nothing)
    End Sub

End Class
