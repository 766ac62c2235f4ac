' Runs the prescription screen for three document classes. The document lives in the tdocu array:
' element 0 holds the line count, the totals and the renewal, and tedi holds the display order. A
' line is built in the entry fields, where its posology is the chained elements kept in
' elements_poso plus the element on screen. transfert moves that line onto the sheet, replaces an
' edited line, or reorders and removes lines, and every move ends with maj_tedi, a repaint and
' maj_bouton. maj_ecran loads a saved record into tdocu through decomp_ordo, and maj_enr packs
' tdocu with comp_ordo and inserts or updates it. Printing and PDF sending walk tedi page by page
' through edi_ordo_print.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports Teleservices
Imports Teleservices.ImprimanteUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' Le cœur de l'écran des prescriptions de biologie (13), d'imagerie (16) et de paramédical (14) :
' les tables de la classe, la ligne en saisie (acte et posologie), la feuille (tdocu, dans l'ordre
' de tedi : les lignes ALD d'abord), l'enregistrement et l'impression.
Partial Friend Class frmdocument
    Inherits System.Windows.Forms.Form

    ' Éléments de posologie déjà saisis (chaînage) de la ligne en saisie, chacun au format lu par
    ' mededi_poso.
    Private elements_poso As New List(Of String)
    ''' <summary>
    ''' Makes affiche_prescription_obselete show its warning only once; maj_ecran clears it each
    ''' time a document is loaded.
    ''' </summary>
    Private prescription_obsolete_signalee As Boolean

#Region "Ouverture"

    ''' <summary>
    ''' Runs once per form instance; the per-display work is done in factivate.
    ''' </summary>
    Private Sub frmdocument_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Me.Name)
        feuille_font = feuille.Font
        ' Session 0 makes the first factivate see a session change, so an empty request becomes
        ' "init".
        mem_session = 0
        ModeForm = 1
        n_data = 0
        ' Both pointers at -1 mean no sheet line is under the mouse and no line is being edited.
        pt_mouse_down = -1
        pt_tempo = -1
        ' Starts from an empty document so the arrays exist before the first paint.
        raz_ordo()
    End Sub

    ' Tables de la classe de document : actes, classes, posologies enregistrées et unités.
    Private Sub OuvreTablesClasse()
        ' The class number picks the act table (med) and the class table (ct1); the posology and
        ' unit tables below are the same for all classes.
        Select Case NumClasseDoc
            Case 13
                OuvertureTable(db_com, med, "bio_base", 0, False, "")
                OuvertureTable(db_com, ct1, "bio_clasthe01", 0, False, "")
            Case 16
                OuvertureTable(db_com, med, "image_base", 0, False, "")
                OuvertureTable(db_com, ct1, "image_clasthe01", 0, False, "")
            Case Else
                ' Any class other than 13 or 16 is forced to 14, so the rest of the form only ever
                ' sees 13, 14 or 16.
                NumClasseDoc = 14
                OuvertureTable(db_com, med, "para_base", 0, False, "")
                OuvertureTable(db_com, ct1, "para_clasthe01", 0, False, "")
        End Select
        OuvertureTable(db_loc, Posologie, "med_posologie", 0, False, "")
        OuvertureTable(db_med, unite, "PosoUnite", 0, False, "")
        OuvertureTable(db_med, Frequence, "PosoFrequence", 0, False, "")
        OuvertureTable(db_med, Duree, "PosoDuree", 0, False, "")
        classe = NumClasseDoc
        ' Must follow the opening of the unit, frequency and duration tables, because
        ' InitListeUnites fills its combos from them.
        InitListeUnites()
    End Sub

    ' Appelée par l'aiguillage à chaque affichage : tampon "init" ouvre un document neuf,
    ' "modif" et "edit" (lecture seule) le document tampon(1), "ePresc" une ePrescription.
    Public Sub factivate()
        ' Stays 1 (new document) unless tampon asks for "modif" or "edit" with a record number in
        ' tampon(1).
        Dim n_data_courant As Integer = 1
        DebutFormActivate(Me)
        OuvreTablesClasse()
        ' A new session with no pending request is treated as "init", so a document from another
        ' session is never shown by default.
        If mem_session <> session Then
            mem_session = session
            If tampon(0) = "" Then tampon(0) = "init"
        End If
        init_combo()
        ' Fills the class list with no class selected.
        iniclasthe(0)
        Select Case tampon(0)
            Case "", "init", "ePresc"
                ModeForm = 1
            Case "modif"
                n_data_courant = CInt(Val(tampon(1)))
                ModeForm = 2
            Case "edit"
                n_data_courant = CInt(Val(tampon(1)))
                ModeForm = 3
        End Select
        ' The request is used up here; the next activation without a new request falls into the ""
        ' case and opens a new document.
        tampon(0) = ""
        Select Case NumClasseDoc
            Case 13 : NomMenu = "menu_prescription_bio"
            Case 16 : NomMenu = "menu_prescription_image"
            Case Else : NomMenu = "menu_prescription_para"
        End Select
        ' Registers the form with the MDI frame under the menu for its class; the returned index
        ' is kept for coming back to this form.
        NumFrmRetour = FrmMdi.maj_frm(Me, -1, NomMenu, True)
        _recherche_0.Checked = True
        ' Resets the search to the by-name mode before the document is loaded.
        recherche_ClickEvent(_recherche_0, New EventArgs())
        ' n_data is only set now so that maj_ecran reads the requested record; values of 1 or less
        ' open a new document.
        n_data = n_data_courant
        maj_ecran()
        FinFormActivate(Me, True)
        If tnom.Enabled And tnom.Visible Then tnom.Focus()
    End Sub

    Public Sub frmdocument_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Activated
        ' Les listes suivent la liste personnelle du menu, qui a pu changer ailleurs.
        If ordo_standard.Tag IsNot Nothing AndAlso CStr(ordo_standard.Tag) <> CStr(FrmMdi.Menu_prescription_listeperso.Checked) Then init_combo()
        maj_bouton()
    End Sub

    Public Sub frmdocument_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Deactivate
        FinFormDeactivate(Me, NomMenu)
    End Sub

    Public Sub frmdocument_FormClosed(ByVal eventSender As Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub

    Private Sub frmdocument_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Hands every key to the shared keyboard dispatcher with this form as context.
        gestion_clavier(KeyCode, Me)
    End Sub

#End Region

#Region "Document"

    ' Document vide : aucune ligne, pas de renouvellement, ligne en saisie vide.
    Private Sub raz_ordo()
        ' tdocu has slots 0..61 (0 is the header) and tedi has slots 0..30; maj_tedi never puts
        ' more than 30 entries in tedi.
        ReDim tdocu(61)
        ReDim tedi(30)
        nb_ald = 0
        pt_mouse_down = -1
        pt_tempo = -1
        flgmod1 = id_flgmod1_repos
        chronique.Checked = False
        standard.Checked = False
        FlgOrdoEnregistree = False
        ' A new document is dated today.
        date_ordo = CDate(sDateJour)
        ' Source -2 with destination -3 empties the entry line and resets the edit state.
        transfert(-2, -3, 0)
    End Sub

    ' Ordre d'affichage des lignes : les ALD d'abord.
    Private Sub maj_tedi()
        Dim k, j As Short
        j = 0
        nb_ald = 0
        For Each ald As Boolean In New Boolean() {True, False}
            For k = 1 To tdocu(0).num
                ' j < UBound(tedi) caps the display list at 30 entries; lines beyond that are not
                ' shown or printed.
                If tdocu(k).ald = ald And j < UBound(tedi) Then
                    j = j + 1
                    tedi(j).pt = k
                    If ald Then nb_ald = nb_ald + 1
                End If
            Next
        Next
        ' tedi(0).pt holds the number of display entries, which is what the paint, print and
        ' hit-test loops run to.
        tedi(0).pt = j
        ' Le total du document, les prix des lignes étant en centimes.
        tdocu(0).prix = 0
        tdocu(0).PrixSS = 0
        For k = 1 To tdocu(0).num
            tdocu(0).prix = tdocu(0).prix + tdocu(k).prix
            tdocu(0).PrixSS = tdocu(0).PrixSS + tdocu(k).PrixSS
        Next
    End Sub

    ' Le document n_data à l'écran (1 et moins : document neuf).
    Public Sub maj_ecran()
        ' flg_maj_ecran keeps the control change handlers from writing back into tdocu while the
        ' screen is being filled.
        flg_maj_ecran = True
        prescription_obsolete_signalee = False
        ' The arrays are cleared first, so a failed read leaves an empty document rather than
        ' stale lines.
        ReDim tdocu(61)
        ReDim tedi(30)
        ' n_data above 1 names a saved record; if SelEnrTb cannot find it, the else branch falls
        ' back to a new document.
        If n_data > 1 AndAlso SelEnrTb(n_data, docu, 2, "") Then
            Dim s As String = DeCompresseChaine(docu.Fields("texte").Value)
            decomp_ordo(s, tdocu, NumClasseDoc)
            chronique.Checked = CBool(docu.Fields("chronique").Value)
            ' A record with patient number 0 is a standard prescription; maj_enr writes 0 for
            ' standards.
            standard.Checked = docu.Fields("num_patient").Value = 0
            date_ordo = CDate(docu.Fields("date").Value)
            FlgOrdoEnregistree = True
            ' A saved document starts locked. The lock can only be lifted when ctrl_medecin allows
            ' it, and it is lifted automatically only for a document dated today that is not
            ' opened read-only (ModeForm 3).
            protection.value = True
            protection.Enabled = ctrl_medecin(docu, n_data, Nothing)
            If protection.Enabled And date_ordo = CDate(sDateJour) And ModeForm <> 3 Then protection.value = False
        Else
            ' Forces n_data to 1 so that maj_enr later inserts rather than updates.
            n_data = 1
            chronique.Checked = False
            standard.Checked = False
            date_ordo = CDate(sDateJour)
            FlgOrdoEnregistree = False
            protection.value = False
        End If
        ' Rebuilds the display order and totals from the freshly decoded lines before the sheet is
        ' refreshed.
        maj_tedi()
        pt_mouse_down = -1
        pt_tempo = -1
        transfert(-2, -3, 0)
        flg_maj_ecran = False
        feuille.Refresh()
        maj_bouton()
    End Sub

    ' Un produit du document n'existe plus dans la base (signalé une fois par document).
    Private Sub affiche_prescription_obselete()
        ' The flag makes the message appear once per loaded document, however many lines are
        ' missing.
        If prescription_obsolete_signalee Then Exit Sub
        prescription_obsolete_signalee = True
        MsgBox("Cette prescription contient un produit qui n'existe plus dans la base." & CrLf & "La ligne correspondante n'est pas reprise.", MsgBoxStyle.Exclamation, classe_doc(NumClasseDoc))
    End Sub

    ' Les listes refaites, le document num choisi dans la sienne.
    Private Sub maj_combo_docu(ByVal num As Integer)
        ' init_combo rebuilds both lists. The document is then looked up by its record number as
        ' text in itemDataOrdoAnc (the parallel list of ids for ordo_anc), and the standards list
        ' is used if it is not there.
        init_combo()
        Dim i As Integer = itemDataOrdoAnc.IndexOf(CStr(num))
        If i > -1 Then
            ordo_anc.SelectedIndex = i
        Else
            SelItem(num, ordo_standard, -1)
        End If
    End Sub

    ' Le texte enregistré du document : les lignes puis renouvellement, interactions et
    ' substitutions, dans l'ordre que lit decomp_ordo.
    Private Function comp_ordo() As String
        Dim k As Short
        ' The layout is: line count, then one group of fields per line, then the document fields.
        ' For two lines the text starts with sep0, "2", sep0. decomp_ordo must read the fields in
        ' exactly this order.
        Dim s As String = sep0 & CStr(tdocu(0).num) & sep0
        For k = 1 To tdocu(0).num
            With tdocu(k)
                s = s & CStr(.num) & sep0 & IIf(.ald, "1", "0") & sep0 & CStr(.num_poso) & sep0
                ' The posology field packs quantity, boxes, the non-reimbursable flag, the
                ' non-substitutable flag, dosage and the off-nomenclature flag, joined by "@" with
                ' a trailing "@".
                s = s & .Posologie & "@" & CStr(.nb_boite) & "@" & IIf(.nr, "1", "0") & "@" & IIf(.NS, "1", "0") & "@" & .Dosage & "@" & IIf(.HN, "1", "0") & "@" & sep0
                ' Separators are stripped from the free texts so that they cannot split the
                ' record; the last field of each line is written empty.
                s = s & SupprimeSep(.tpat) & sep0 & SupprimeSep(.tcontexte) & sep0 & SupprimeSep(.tmed) & sep0 & "" & sep0
            End With
        Next
        s = s & CStr(tdocu(0).renouv) & sep0 & CStr(tdocu(0).inter_rmo) & sep0 & CStr(tdocu(0).inter_terrain) & sep0
        ' The two substitution flags come from form-wide state, not from tdocu.
        s = s & IIf(FlgSubstitutionDci, "1", "0") & sep0 & IIf(FlgSubstitutionMol, "1", "0") & sep0
        Return s
    End Function

    ' Nom du document : les actes prescrits.
    Private Function nom_document() As String
        ' Names are taken in display order, so ALD acts come first, joined by " - "; acts no
        ' longer in the table are skipped.
        Dim j As Short
        Dim s As String = ""
        For j = 1 To tedi(0).pt
            If SelEnrTb(tdocu(tedi(j).pt).num, med, 2, "") Then
                If s <> "" Then s = s & " - "
                s = s & Reduc(med.Fields("nom").Value, 0)
            End If
        Next
        ' With no readable act, the document is named after its class title.
        If s = "" Then s = classe_doc(NumClasseDoc)
        Return s
    End Function

    ' Enregistre le document : nouveau (n_data 1), ou mis à jour.
    Private Function maj_enr() As Boolean
        ' Nothing is saved for an empty document or in read-only mode; callers see False and skip
        ' the list refresh.
        If tdocu(0).num = 0 Or ModeForm = 3 Then Return False
        ' An existing record still locked by the protection control is not overwritten.
        If n_data > 1 And protection.value Then Return False
        SqlInit()
        SqlAjout("classe", NumClasseDoc, False)
        SqlAjout("titre", classe_doc(NumClasseDoc), False)
        SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
        ' A standard is stored without a patient or consultation, and is named after the text
        ' typed in the standards list unless that text is empty or the list's placeholder title.
        If standard.Checked Then
            SqlAjout("num_patient", 0, False)
            SqlAjout("num_consult", 0, False)
            SqlAjout("nom", IIf(ordo_standard.Text <> "" And ordo_standard.Text <> "Prescriptions standards", ordo_standard.Text, nom_document()), False)
        Else
            SqlAjout("num_patient", patient.NumPatient, False)
            ' A chronic prescription is stored with consultation 0, so it is not tied to the
            ' current consultation.
            SqlAjout("num_consult", IIf(chronique.Checked, 0, num_consult), False)
            SqlAjout("nom", nom_document(), False)
        End If
        SqlAjout("num_destinataire", CStr(patient.NumPatient), False)
        SqlAjout("num_question", 0, False)
        SqlAjout("chronique", chronique.Checked, False)
        SqlAjout("date", date_ordo, False)
        ' Totals are in cents (see maj_tedi), converted to Integer for the record.
        SqlAjout("prix", CInt(tdocu(0).prix), False)
        SqlAjout("prix_ss", CInt(tdocu(0).PrixSS), False)
        SqlAjout("texte", CompresseChaine(comp_ordo(), FlgCompresseTexteDeDocuData), False)
        ' n_data 1 means a new document: SqlInsert returns the new record number, which becomes
        ' n_data, so a second save updates the same record.
        If n_data > 1 Then
            SqlUpdate(db_docu, "docu_data", "where num = " & CStr(n_data), 0, False)
        Else
            n_data = SqlInsert(db_docu, "docu_data", 0)
        End If
        ' Moves docu onto the saved record so that later reads of the current document find it.
        SelEnrTb(n_data, docu, 0, "")
        FlgOrdoEnregistree = True
        Return True
    End Function

    ' Renouvellement d'une posologie : son dernier champ.
    Private Function renouv(ByVal sPosologie As String) As Short
        ' Reads the renewal count from the end of a posology string as built by comp_poso: the
        ' element count n, then 7 fields per element, then the renewal. With n = 2, the loop skips
        ' 14 fields and the next number is the renewal.
        Dim s As String = sPosologie
        Dim n As Integer = CInt(StringUtil.ExtrNum(s, 0))
        Dim i As Integer
        For i = 1 To n * 7
            StringUtil.Extr(s, 0)
        Next
        Return CShort(StringUtil.ExtrNum(s, 0))
    End Function

    Private Function CompareNumSupSepDemo(ByVal num As Integer, ByVal tb As DAO.Recordset) As Boolean
        ' True when num is above the sep_demo property of the recordset; lecmed uses it to disable
        ' the information button.
        Return num > tb.Properties("sep_demo").Value
    End Function

#End Region

#Region "Actes, classes et recherche"

    ' Classes de la base (clasthe01), la classe num choisie.
    Private Sub iniclasthe(ByVal num As Integer)
        ' flg_clasthe keeps clasthe01_SelectedIndexChanged from refilling the act list while items
        ' are added.
        flg_clasthe = True
        clasthe01.Items.Clear()
        If ct1 IsNot Nothing Then
            IndexEnr(ct1, "num")
            If ct1.RecordCount > 0 Then ct1.MoveFirst()
            Do While Not ct1.EOF
                ' Only classes with a positive number are listed; the number is stored as the item
                ' data.
                If ct1.Fields("num").Value > 0 Then clasthe01.Items.Add(New VB6.ListBoxItem(Reduc(ct1.Fields("nom").Value, 0), ct1.Fields("num").Value))
                ct1.MoveNext()
            Loop
        End If
        ' Selects class num in the list (0 from factivate).
        selitem_color(num, clasthe01)
        flg_clasthe = False
    End Sub

    ' Les actes d'une classe (0 : tous) dans la liste ; au-delà de 500 la liste est partielle et
    ' le message le dit, sauf après un clic dessus (FlgTMessage).
    Private Sub rmedclas(ByVal num_classe As Integer, ByRef c As ListBox, ByVal f As Object)
        ' n counts every matching act, while the list holds at most 500 unless FlgTMessage is set.
        ' For example, 620 matches show 500 items with the label "500 / 620" and the truncation
        ' message.
        Dim n As Integer
        c.Items.Clear()
        ' Items come in name order because the recordset is indexed on "nom" before the scan.
        IndexEnr(med, "nom")
        If med.RecordCount > 0 Then med.MoveFirst()
        Do While Not med.EOF
            ' Class 0 means all classes; cancelled acts are never listed.
            If (num_classe = 0 Or Val(med.Fields("clasthe01").Value) = num_classe) And med.Fields("annule").Value = False Then
                If FlgTMessage Or n < 500 Then
                    c.Items.Add(New VB6.ListBoxItem("  " & Reduc(med.Fields("nom").Value, 0), CInt(med.Fields("num").Value)))
                End If
                n = n + 1
            End If
            med.MoveNext()
        Loop
        TMessage.Visible = (n > c.Items.Count)
        ' The full list is a one-off: the next fill is capped again.
        FlgTMessage = False
        c.Visible = True
        ' Showing the act list hides the posology frame; lecmed shows the frame again.
        frame_poso.Visible = False
        label_liste.Text = CStr(c.Items.Count) & " / " & CStr(n)
    End Sub

    Public Sub clasthe01_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles clasthe01.SelectedIndexChanged
        ' Ignored while iniclasthe fills the list and when nothing is selected.
        If flg_clasthe Or clasthe01.SelectedIndex < 0 Then Exit Sub
        vct1 = VB6.GetItemData(clasthe01, clasthe01.SelectedIndex)
        tclasse.Text = clasthe01.Text
        rmedclas(vct1, lnom, Nothing)
    End Sub

    ' Recherche par nom (0) ou par classe (1).
    Private Sub recherche_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        ' In class mode the name box is read-only, the class list is usable only if it has
        ' entries, and the class already selected is applied again.
        If _recherche_1.Checked Then
            clasthe01.Enabled = clasthe01.Items.Count > 0
            tnom.ReadOnly = True
            If clasthe01.SelectedIndex > -1 Then clasthe01_SelectedIndexChanged(clasthe01, eventArgs)
        Else
            clasthe01.Enabled = False
            tnom.ReadOnly = False
        End If
    End Sub

    Private Sub _recherche_0_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _recherche_0.Click
        recherche_ClickEvent(eventSender, eventArgs)
    End Sub

    Private Sub _recherche_1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _recherche_1.Click
        recherche_ClickEvent(eventSender, eventArgs)
    End Sub

    Private Sub _recherche_0_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles _recherche_0.MouseUp
        ' Puts the caret at the end of the name box (9999 is past any text).
        If tnom.Enabled And tnom.Visible Then tnom.Focus() : tnom.SelectionStart = 9999
    End Sub

    Private Sub _recherche_1_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles _recherche_1.MouseUp
        If clasthe01.Enabled Then clasthe01.Focus()
    End Sub

    ' Un acte choisi dans la liste passe dans la ligne en saisie.
    Private Sub lnom_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles lnom.SelectedIndexChanged
        ' Ignored while a sheet line is being edited, so browsing the list cannot overwrite that
        ' line's entry fields.
        If lnom.SelectedIndex < 0 Or flgmod1 >= id_flgmod1_modif Then Exit Sub
        Dim num As Integer = VB6.GetItemData(lnom, lnom.SelectedIndex)
        If num <= 0 Then Exit Sub
        ' Loads the act with pt -1, which means an empty posology; the state then marks a line
        ' ready to be placed.
        lecmed(num, -1)
        flgmod1 = id_flgmod1_pret
    End Sub

    ' Double clic : l'acte va sur la feuille.
    Private Sub lnom_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles lnom.DoubleClick
        If lnom.SelectedIndex < 0 Then Exit Sub
        ' Makes sure the clicked act is in the entry line before it is appended.
        lnom_SelectedIndexChanged(lnom, eventArgs)
        ' Appends the entry line as a new sheet line (destination -5, flag 1), then clears the
        ' entry.
        transfert(-2, -5, 1)
        transfert(-2, -3, 0)
        feuille.Refresh()
    End Sub

    Private Sub lnom_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles lnom.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            Dim KeyCode As Short = Keys.Enter
            ' Enter in the act list is handled as Enter in the name box.
            commun_keydown(KeyCode, 0, tnom)
            eventArgs.Handled = True
        End If
    End Sub

#End Region

#Region "Ligne en saisie et posologie"

    Private Sub InitListeUnites()
        ' Pairs each combo with its table: even slots hold the combo, odd slots the table it is
        ' filled from.
        Dim paires() As Object = {unite_poso, unite, frequence_poso, Frequence, duree_poso, Duree}
        For i As Integer = 0 To 4 Step 2
            Dim c As ComboBox = paires(i)
            Dim tb As DAO.Recordset = paires(i + 1)
            c.Items.Clear()
            ' A table that is not open leaves its combo empty.
            If tb Is Nothing Then Continue For
            IndexEnr(tb, "num")
            If tb.RecordCount > 0 Then tb.MoveFirst()
            Do While Not tb.EOF
                c.Items.Add(New VB6.ListBoxItem(Reduc(tb.Fields("nom").Value, 0), tb.Fields("num").Value))
                tb.MoveNext()
            Loop
        Next
    End Sub

    ' Un élément de posologie des champs à l'écran : quantité, unité, fréquence, durée (une
    ' fréquence ou une durée sans son unité choisie vaut 0 : la feuille lit l'unité de chacune).
    Private Function element_poso() As String
        ' Builds one element as 7 Sep1-terminated fields: quantity text, unit id, frequency count,
        ' frequency unit id, duration count, duration unit id and an empty comment. For example,
        ' "2" with no unit and no frequency or duration unit gives "2", then 0 for each of the
        ' other numbers, then an empty field.
        Dim s As String = Trim(nb_unite_poso.Text) & Sep1
        s = s & If(unite_poso.SelectedIndex > -1, CStr(VB6.GetItemData(unite_poso, unite_poso.SelectedIndex)), "0") & Sep1
        ' A frequency count without a chosen frequency unit is written as 0, and the same rule
        ' applies to the duration below.
        s = s & CStr(If(frequence_poso.SelectedIndex > -1, Val(nb_frequence_poso.Text), 0)) & Sep1
        s = s & If(frequence_poso.SelectedIndex > -1, CStr(VB6.GetItemData(frequence_poso, frequence_poso.SelectedIndex)), "0") & Sep1
        s = s & CStr(If(duree_poso.SelectedIndex > -1, Val(nb_duree_poso.Text), 0)) & Sep1
        s = s & If(duree_poso.SelectedIndex > -1, CStr(VB6.GetItemData(duree_poso, duree_poso.SelectedIndex)), "0") & Sep1
        s = s & "" & Sep1
        Return s
    End Function

    ' La posologie de la ligne en saisie : ses éléments chaînés puis celui des champs, et le
    ' renouvellement (format lu par mededi_poso et renouv).
    Private Function comp_poso() As String
        ' Works on a copy, so building the string never adds the on-screen element to
        ' elements_poso itself.
        Dim elements As New List(Of String)(elements_poso)
        ' The on-screen element is added only if it holds a quantity, a frequency or a duration; a
        ' blank last element is left out of the count.
        If Trim(nb_unite_poso.Text) <> "" Or Val(nb_frequence_poso.Text) > 0 Or Val(nb_duree_poso.Text) > 0 Then elements.Add(element_poso())
        ' The element count comes first, then the elements, then the renewal. That is the order
        ' decomp_poso and renouv read.
        Dim s As String = Sep1 & CStr(elements.Count) & Sep1
        For Each el As String In elements
            s = s & el
        Next
        s = s & CStr(renouv_poso) & Sep1
        Return s
    End Function

    ' Une posologie enregistrée à l'écran : son premier élément dans les champs, les autres
    ' gardés pour le chaînage.
    Private Sub decomp_poso(ByVal sPosologie As String)
        Dim s As String = sPosologie
        Dim n As Integer = CInt(StringUtil.ExtrNum(s, 0))
        Dim j As Integer
        ' Clears the chain and every field first, so an element count of 0 leaves an empty entry
        ' with only the renewal read.
        elements_poso.Clear()
        nb_unite_poso.Text = ""
        nb_frequence_poso.Text = ""
        nb_duree_poso.Text = ""
        unite_poso.SelectedIndex = -1
        frequence_poso.SelectedIndex = -1
        duree_poso.SelectedIndex = -1
        ' Each element has 7 fields, matching element_poso.
        For j = 1 To n
            Dim q As String = StringUtil.Extr(s, 0)
            Dim qu As Integer = CInt(StringUtil.ExtrNum(s, 0))
            Dim fr As Integer = CInt(StringUtil.ExtrNum(s, 0))
            Dim fu As Integer = CInt(StringUtil.ExtrNum(s, 0))
            Dim du As Integer = CInt(StringUtil.ExtrNum(s, 0))
            Dim duu As Integer = CInt(StringUtil.ExtrNum(s, 0))
            Dim cm As String = StringUtil.Extr(s, 0)
            ' Every element except the last is kept in the chain; the last one fills the on-screen
            ' fields.
            If j < n Then
                elements_poso.Add(q & Sep1 & qu & Sep1 & fr & Sep1 & fu & Sep1 & du & Sep1 & duu & Sep1 & cm & Sep1)
            Else
                nb_unite_poso.Text = q
                SelItem(qu, unite_poso, -1)
                ' A zero frequency or duration leaves its box empty rather than showing 0.
                If fr > 0 Then nb_frequence_poso.Text = CStr(fr)
                SelItem(fu, frequence_poso, -1)
                If du > 0 Then nb_duree_poso.Text = CStr(du)
                SelItem(duu, duree_poso, -1)
            End If
        Next
        renouv_poso = CShort(StringUtil.ExtrNum(s, 0))
        ' Shows the rank of the on-screen element: one more than the number of chained elements.
        nposo.Text = CStr(elements_poso.Count + 1)
        edi_poso()
    End Sub

    ' Un acte dans la ligne en saisie : pt -1 un acte choisi (posologie vide), pt une ligne de la
    ' feuille (sa posologie et ses commentaires). La liste de ses posologies enregistrées suit
    ' (ItemData 1 : posologie nouvelle).
    Private Sub lecmed(ByVal num As Integer, ByVal pt As Short)
        ' An act that is no longer in the table leaves the entry line unchanged.
        If Not SelEnrTb(num, med, 2, "") Then Exit Sub
        num_med = num
        flg_maj_ecran = True
        tnom.Text = Reduc(med.Fields("nom").Value, 0)
        tnom.ForeColor = Color.Black
        cposo.Items.Clear()
        ' First item: blank with item data 1, standing for a new posology; saved posologies are
        ' listed only with numbers above 1.
        cposo.Items.Add(New VB6.ListBoxItem("", 1))
        IndexEnr(Posologie, "num")
        If Posologie.RecordCount > 0 Then Posologie.MoveFirst()
        Do While Not Posologie.EOF
            If Posologie.Fields("num_med").Value = num And Posologie.Fields("num").Value > 1 Then
                cposo.Items.Add(New VB6.ListBoxItem(Reduc(Posologie.Fields("nom").Value, 0), Posologie.Fields("num").Value))
            End If
            Posologie.MoveNext()
        Loop
        ' Tag "0" means the line is not linked to a saved posology until one is chosen in cposo.
        cposo.Tag = "0"
        ' pt 1 or more copies that sheet line into the entry fields for editing; otherwise the
        ' fields are reset and the comment comes from the act's text.
        If pt >= 1 Then
            With tdocu(pt)
                decomp_poso(.Posologie)
                nb_boite.Text = IIf(.nb_boite <> 0, CStr(.nb_boite), "")
                tpat.Text = .tpat
                tmed.Text = .tmed
                tcontexte.Text = .tcontexte
                nr.Checked = .nr
                NS.Checked = .NS
                cbHN.Checked = .HN
                TDosage.Text = .Dosage
                ' The two ALD radio buttons are set opposite to each other; flg_maj_ecran keeps
                ' hr_CheckedChanged from acting on them.
                _hr_1.Checked = .ald
                _hr_0.Checked = Not .ald
            End With
        Else
            decomp_poso(Sep1 & "0" & Sep1 & "0" & Sep1)
            nb_boite.Text = ""
            tpat.Text = ""
            tmed.Text = Reduc(med.Fields("texte").Value, 0)
            tcontexte.Text = ""
            nr.Checked = False
            NS.Checked = False
            cbHN.Checked = False
            TDosage.Text = ""
        End If
        flg_maj_ecran = False
        frame_poso.Visible = True
        frame_poso.Enabled = True
        ' The information button is disabled for acts numbered above sep_demo or when the base is
        ' marked obsolete.
        informations.Enabled = Not (CompareNumSupSepDemo(num_med, med) Or base_med_obselete)
        maj_bouton()
    End Sub

    ' Mouvements de lignes. Source -2 : la ligne en saisie ; destination -3 : la corbeille (la
    ' saisie est vidée), -5 : à la fin (flag 1 : nouvelle ligne), sinon la ligne en modification
    ' (pt_tempo) est remplacée. Source ligne : -3 l'ôte, une autre ligne la déplace.
    Private Sub transfert(ByVal pt_source As Short, ByVal pt_dest As Short, ByVal flag As Short)
        Dim k As Short
        If pt_source = -2 Then
            ' Clearing the entry ends any edit. pt_mouse_down is reset only if a line was being
            ' edited, so the sheet no longer shows it as selected.
            If pt_dest = -3 Then
                num_med = 0
                flg_maj_ecran = True
                tnom.Text = ""
                cposo.Items.Clear()
                decomp_poso(Sep1 & "0" & Sep1 & "0" & Sep1)
                nb_boite.Text = ""
                tpat.Text = ""
                tmed.Text = ""
                tcontexte.Text = ""
                flg_maj_ecran = False
                If flgmod1 >= id_flgmod1_modif Then pt_mouse_down = -1
                flgmod1 = id_flgmod1_repos
                pt_tempo = -1
                maj_bouton()
                Exit Sub
            End If
            ' Nothing is written without a chosen act, or in read-only mode.
            If num_med <= 0 Or ModeForm = 3 Then Exit Sub
            ' While a sheet line is being edited, the entry overwrites that line (pt_tempo is a
            ' tdocu index here). Otherwise only flag 1 appends a new line.
            If flgmod1 >= id_flgmod1_modif And pt_tempo >= 1 Then
                k = pt_tempo
            ElseIf flag = 1 Then
                ' The line count is capped at nb_med_ordo_max, with a message; tdocu itself only
                ' has slots up to 61.
                If tdocu(0).num >= nb_med_ordo_max Then
                    MsgBox("Vous avez atteint le nombre maximum de lignes sur ce document !", MsgBoxStyle.Exclamation, classe_doc(NumClasseDoc))
                    Exit Sub
                End If
                tdocu(0).num = tdocu(0).num + 1
                k = tdocu(0).num
            Else
                Exit Sub
            End If
            With tdocu(k)
                .num = num_med
                ' num_poso takes the value stored in cposo.Tag: "0" unless a saved posology was
                ' picked.
                .num_poso = CInt(Val(cposo.Tag))
                .Posologie = comp_poso()
                .renouv = renouv_poso
                .nb_boite = CShort(Val(nb_boite.Text))
                .tpat = tpat.Text
                .tmed = tmed.Text
                .tcontexte = tcontexte.Text
                .nr = nr.Checked
                .NS = NS.Checked
                .HN = cbHN.Checked
                .Dosage = TDosage.Text
                .ald = _hr_1.Checked
                ' Prices are reset, then set only for biology (13) and paramedical (14), so
                ' imaging lines are worth 0.
                .prix = 0
                .PrixSS = 0
                Select Case NumClasseDoc
                    Case 13
                        .prix = prix_bio(CStr(med.Fields("lettre_clef").Value), CInt(med.Fields("coeff").Value), date_ordo)
                        .PrixSS = PrixSS_bio(CStr(med.Fields("lettre_clef").Value), CInt(med.Fields("coeff").Value), date_ordo)
                    Case 14
                        ' Paramedical prices are multiplied by the box count, with a minimum of 1.
                        ' With nb_boite 0 or negative the factor is 1; with 3 the line is worth
                        ' three units.
                        .prix = prix_para(CStr(med.Fields("lettre_clef").Value), CInt(med.Fields("coeff").Value), date_ordo) * Math.Max(1, CInt(.nb_boite))
                        .PrixSS = PrixSS_para(CStr(med.Fields("lettre_clef").Value), CInt(med.Fields("coeff").Value), date_ordo) * Math.Max(1, CInt(.nb_boite))
                End Select
            End With
            pt_mouse_down = -1
            flgmod1 = id_flgmod1_repos
        ElseIf pt_source >= 1 And pt_source <= tdocu(0).num Then
            If ModeForm = 3 Then Exit Sub
            Dim ligne As BasCommun.TypeDocument = tdocu(pt_source)
            For k = pt_source To tdocu(0).num - 1
                tdocu(k) = tdocu(k + 1)
            Next
            tdocu(tdocu(0).num) = New BasCommun.TypeDocument
            tdocu(0).num = tdocu(0).num - 1
            If pt_dest >= 1 Then
                If pt_dest > tdocu(0).num + 1 Then pt_dest = tdocu(0).num + 1
                For k = tdocu(0).num To pt_dest Step -1
                    tdocu(k + 1) = tdocu(k)
                Next
                tdocu(pt_dest) = ligne
                tdocu(0).num = tdocu(0).num + 1
            End If
            pt_mouse_down = -1
            pt_tempo = -1
            If flgmod1 >= id_flgmod1_modif Then flgmod1 = id_flgmod1_repos
        Else
            Exit Sub
        End If
        ' Any change to the lines marks the document as unsaved and rebuilds order, totals and
        ' display.
        FlgOrdoEnregistree = False
        maj_tedi()
        feuille.Refresh()
        maj_bouton()
    End Sub

    ' Posologie enregistrée choisie : elle passe dans la ligne en saisie.
    Private Sub cposo_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cposo.SelectedIndexChanged
        ' Ignored while the screen is filled by code.
        If flg_maj_ecran Or cposo.SelectedIndex < 0 Then Exit Sub
        ' Tag records the list index of the choice, which transfert stores as the line's num_poso.
        cposo.Tag = CStr(cposo.SelectedIndex)
        Dim id As Integer = VB6.GetItemData(cposo, cposo.SelectedIndex)
        ' The blank first entry (item data 1) loads nothing.
        If id <= 1 Then Exit Sub
        If Not SelEnrTb(id, Posologie, 2, "") Then Exit Sub
        flg_maj_ecran = True
        ' The saved posology replaces the chain and the fields, and its doctor comment replaces
        ' the comment box.
        decomp_poso(Reduc(Posologie.Fields("posologie").Value, 0))
        tmed.Text = Reduc(Posologie.Fields("com_med").Value, 0)
        flg_maj_ecran = False
        maj_bouton()
    End Sub

    ' Entrée met la ligne sur la feuille ; Suppr efface la posologie enregistrée choisie.
    Private Sub cposo_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles cposo.KeyDown
        Select Case eventArgs.KeyCode
            Case Keys.Enter
                ' Enter is routed to the name box's key handler; SuppressKeyPress stops the combo
                ' from also receiving the character.
                tnom_KeyDown(tnom, New KeyEventArgs(eventArgs.KeyData))
                eventArgs.SuppressKeyPress = True
            Case Keys.Delete
                ' Index 0 is the blank entry, which cannot be deleted.
                If cposo.SelectedIndex > 0 Then
                    Dim id As Integer = VB6.GetItemData(cposo, cposo.SelectedIndex)
                    If MsgBox("Supprimer la posologie « " & cposo.Text & " » ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Posologie") = MsgBoxResult.Yes Then
                        SqlDelete(db_loc, Posologie.Name, "num = " & CStr(id))
                        ' Reloading the act rebuilds the list without the deleted posology and
                        ' resets the entry to an empty posology.
                        lecmed(num_med, -1)
                    End If
                    eventArgs.Handled = True
                End If
        End Select
    End Sub

    ' Un nom tapé est celui d'une posologie nouvelle (enregistrée par enr_poso).
    Private Sub cposo_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles cposo.KeyPress
        If eventArgs.KeyChar = ChrW(13) Then
            ' Enter is swallowed here; cposo_KeyDown has already acted on it.
            eventArgs.Handled = True
        ElseIf Not Char.IsControl(eventArgs.KeyChar) And cposo.SelectedIndex > 0 Then
            ' Typing over a selected saved posology unlinks the line from it, so the text is taken
            ' as a new name.
            cposo.Tag = "0"
        End If
    End Sub

    Private Sub unite_poso_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles unite_poso.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            tnom_KeyDown(tnom, New KeyEventArgs(eventArgs.KeyData))
            eventArgs.SuppressKeyPress = True
        End If
    End Sub

    ' Un champ de la ligne en modification : la ligne de la feuille suit.
    ' Faux pendant InitializeComponent : les valeurs posées par le concepteur ne passent pas par les
    ' gestionnaires.
    Private FormPrete As Boolean

    Private Sub ligne_modifiee()
        ' Does nothing while code fills the screen or during InitializeComponent.
        If flg_maj_ecran Or Not FormPrete Then Exit Sub
        If flgmod1 >= id_flgmod1_modif And pt_tempo >= 1 Then
            ' transfert writes the entry back over the edited line and resets the state to rest,
            ' so the edit state is restored right after to keep the line open.
            transfert(-2, pt_tempo, 0)
            flgmod1 = id_flgmod1_modif
        End If
    End Sub

    Private Sub nb_unite_poso_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles nb_unite_poso.TextChanged
        ligne_modifiee()
    End Sub

    Private Sub nb_unite_poso_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles nb_unite_poso.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' + and - are handled by NbUnitePosoKeyPress and never typed into the box.
        If KeyAscii = Asc("+") Or KeyAscii = Asc("-") Then
            NbUnitePosoKeyPress(nb_unite_poso, KeyAscii)
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub nb_unite_poso_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles nb_unite_poso.MouseDown
        ' MouseButtons.Left, Right and Middle are &H100000, &H200000 and &H400000, so the division
        ' gives 1, 2 or 4.
        Dim Button As Short = eventArgs.Button \ &H100000
        NbUnitePosoMouseDown(nb_unite_poso, Button)
    End Sub

    Private Sub nb_frequence_poso_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles nb_frequence_poso.TextChanged
        ligne_modifiee()
    End Sub

    Private Sub nb_frequence_poso_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles nb_frequence_poso.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        PosoMouseDown(nb_frequence_poso, Button)
    End Sub

    Private Sub nb_duree_poso_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles nb_duree_poso.TextChanged
        ligne_modifiee()
    End Sub

    Private Sub nb_duree_poso_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles nb_duree_poso.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        PosoMouseDown(nb_duree_poso, Button)
    End Sub

    Private Sub nb_poso_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles nb_unite_poso.Enter, nb_frequence_poso.Enter, nb_duree_poso.Enter
        ' Selects the whole text on entry; the properties are reached late-bound through
        ' eventSender.
        eventSender.SelectionStart = 0
        eventSender.SelectionLength = Len(eventSender.Text)
    End Sub

    Private Sub nb_boite_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles nb_boite.TextChanged
        ligne_modifiee()
    End Sub

    Private Sub nb_boite_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles nb_boite.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        PosoMouseDown(nb_boite, Button)
    End Sub

    ' Le rang de l'élément de posologie : les boutons de la souris passent d'un élément chaîné
    ' au suivant.
    Private Sub nposo_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles nposo.MouseDown
        ' With no chained element there is nothing to rotate to.
        If elements_poso.Count = 0 Then Exit Sub
        Dim courant As String = element_poso()
        Dim premier As String
        ' Rotates through the chain. With chain [A, B] and C on screen, the right button shows A
        ' and leaves [B, C]; the left button shows B and leaves [C, A].
        If eventArgs.Button = MouseButtons.Right Then
            premier = elements_poso(0)
            elements_poso.RemoveAt(0)
            elements_poso.Add(courant)
        Else
            premier = elements_poso(elements_poso.Count - 1)
            elements_poso.RemoveAt(elements_poso.Count - 1)
            elements_poso.Insert(0, courant)
        End If
        ' decomp_poso clears elements_poso, so the remaining chain is copied here and put back
        ' afterwards.
        Dim reste As New List(Of String)(elements_poso)
        flg_maj_ecran = True
        ' Builds a one-element posology string, where premier already ends with Sep1, to load
        ' premier into the fields with the current renewal.
        decomp_poso(Sep1 & "1" & Sep1 & premier & CStr(renouv_poso) & Sep1)
        flg_maj_ecran = False
        elements_poso = reste
        nposo.Text = CStr(elements_poso.Count + 1)
    End Sub

    ' Chaînage : l'élément à l'écran est gardé, les champs attendent le suivant (« puis »).
    Private Sub chainage_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chainage.Click
        If num_med <= 0 Then Exit Sub
        ' Keeps the on-screen element as is, even if blank, and empties the number boxes for the
        ' next one.
        elements_poso.Add(element_poso())
        flg_maj_ecran = True
        nb_unite_poso.Text = ""
        nb_frequence_poso.Text = ""
        nb_duree_poso.Text = ""
        flg_maj_ecran = False
        nposo.Text = CStr(elements_poso.Count + 1)
        ' An edited sheet line picks up the new chain at once.
        ligne_modifiee()
        nb_unite_poso.Focus()
    End Sub

    ' Renouvellement de la ligne : 1 à 5 fois, puis « à ne pas renouveler » (6), puis rien.
    Private Sub renouvele_poso_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles renouvele_poso.Click
        ' Cycles 0, 1, 2, 3, 4, 5, 6, then back to 0; from 6 the next click gives 0.
        renouv_poso = IIf(renouv_poso >= 6, 0, renouv_poso + 1)
        edi_poso()
        ligne_modifiee()
    End Sub

    ' Renouvellement du document entier, même cycle.
    Private Sub renouvele_ordo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles renouvele_ordo.Click
        ' The document count follows the same 0 to 6 cycle, stored in tdocu(0).renouv and saved by
        ' comp_ordo.
        tdocu(0).renouv = IIf(tdocu(0).renouv >= 6, 0, tdocu(0).renouv + 1)
        FlgOrdoEnregistree = False
        feuille.Refresh()
        maj_bouton()
    End Sub

    ' Cases ALD (1) et hors ALD (0) de la ligne en saisie, l'une ou l'autre.
    Private Sub hr_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _hr_0.CheckedChanged, _hr_1.CheckedChanged
        If flg_maj_ecran Or Not FormPrete Then Exit Sub
        ' Setting the other button fires this handler again; flg_maj_ecran turns that second call
        ' into a no-op.
        flg_maj_ecran = True
        If eventSender Is _hr_1 Then _hr_0.Checked = Not _hr_1.Checked Else _hr_1.Checked = Not _hr_0.Checked
        flg_maj_ecran = False
        ligne_modifiee()
    End Sub

#End Region

#Region "Feuille"

    ' Ligne de la feuille sous y, -1 hors des lignes.
    Private Function ligne_sous_y(ByVal y As Single) As Short
        Dim j As Short
        ' Scans from the first visible entry (the scroll value). Top and hauteur are set by
        ' edi_med during painting, so entries not painted since the last reset have a height of 0
        ' and are skipped.
        For j = ascenseur.Value To tedi(0).pt
            If j >= 1 And tedi(j).hauteur > 0 And y >= tedi(j).Top And y < tedi(j).Top + tedi(j).hauteur Then Return j
        Next
        Return -1
    End Function

    ' Une ligne à l'écran : l'acte (en couleur d'alerte), ses mentions, sa posologie.
    Private Sub edi_med(ByVal j As Short, ByVal c1 As Integer, ByVal c2 As Integer, ByVal c3 As Integer, ByRef graph As Graphics)
        Dim npt As Short = tedi(j).pt
        Dim s As String
        ' Records where the line starts, so its height can be measured at the end.
        tedi(j).Top = feuille_y
        If SelEnrTb(tdocu(npt).num, med, 2, "") Then
            s = Reduc(med.Fields("nom").Value, 0)
            ' The act's libelle_ordo, when not empty, replaces its name on the sheet; an act
            ' missing from the table shows as "?".
            If Reduc(med.Fields("libelle_ordo").Value, 0) <> "" Then s = Reduc(med.Fields("libelle_ordo").Value, 0)
        Else
            s = "?"
        End If
        If tdocu(npt).Dosage <> "" Then s = s & " " & tdocu(npt).Dosage
        If tdocu(npt).nb_boite > 0 Then s = s & "   " & Transformer(tdocu(npt).nb_boite, "¤ boite(s)", Nothing)
        ' A negative box count is shown as "do not deliver" instead of a number of boxes.
        If tdocu(npt).nb_boite < 0 Then s = s & "   ( A NE PAS DELIVRER )"
        If tdocu(npt).nr Then s = s & "    ""Non Remboursable"""
        If tdocu(npt).NS Then s = s & "    ""Non Substituable"""
        If tdocu(npt).HN Then s = s & "    ""Hors Nomenclature"""
        ' The sheet font is rebuilt in bold at 9 points scaled by KEcran for every line.
        feuille_font = VB6.FontChangeBold(VB6.FontChangeSize(feuille_font, CSng(9 * KEcran)), True)
        Dim x As Single = 10
        Dim y As Single = feuille_y
        ' ImprimeChainenew moves x and y as it writes; the new y becomes the sheet cursor.
        ImprimeChainenew(graph, feuille_font, New Pen(ColorTranslator.FromOle(c1)), x, y, s, feuille, 0, 0, 0)
        feuille_y = y
        mededi_poso(graph, npt, 1, c2, c3, 0, "à renouveler")
        If tdocu(npt).tpat <> "" Then
            x = 10 : y = feuille_y
            ImprimeChainenew(graph, VB6.FontChangeItalic(feuille_font, True), New Pen(ColorTranslator.FromOle(&H808080)), x, y, tdocu(npt).tpat, feuille, 2, 0, 0)
            feuille_y = y
        End If
        feuille_y = feuille_y + 8
        ' The measured height is what ligne_sous_y uses to find the line under the mouse.
        tedi(j).hauteur = feuille_y - tedi(j).Top
    End Sub

    ' Séparateur des lignes ALD.
    Private Sub EditionSeparateurAld(ByVal couleur As Integer, ByRef graph As Graphics)
        graph.DrawLine(New Pen(ColorTranslator.FromOle(couleur)), 5, feuille_y + 4, feuille.Width - 10, feuille_y + 4)
        feuille_y = feuille_y + 8
    End Sub

    Private Sub feuille_Paint(ByVal eventSender As Object, ByVal eventArgs As PaintEventArgs) Handles feuille.Paint
        ' Falls back to the control's font if a paint comes before Load set it.
        If feuille_font Is Nothing Then feuille_font = feuille.Font
        edi_ordo_paint(pt_mouse_down, eventArgs.Graphics)
    End Sub

    Private Sub feuille_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles feuille.MouseDown
        mem_mouse_general = Cursor.Current
        ' Remembers the display entry under the press; feuille_MouseUp compares it with the entry
        ' under the release to tell a drag from a click.
        pt_tempo = ligne_sous_y(eventArgs.Y)
    End Sub

    ' Relâcher sur la feuille : une ligne prête y est posée ; une ligne tirée sur une autre change
    ' de place ; un clic choisit la ligne à modifier, un second la rend ; le bouton droit l'ôte.
    Private Sub feuille_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles feuille.MouseUp
        ' Restores the cursor saved at mouse down.
        If mem_mouse_general IsNot Nothing Then Cursor.Current = mem_mouse_general
        Dim j As Short = ligne_sous_y(eventArgs.Y)
        ' A read-only document cannot be changed from the sheet.
        If ModeForm = 3 Then Exit Sub
        ' When flgmod1 has bit 2 set and is below the edit state, the entry line is appended and
        ' cleared wherever the release happens.
        If (flgmod1 And 2) = 2 And flgmod1 < id_flgmod1_modif Then
            transfert(-2, -5, 1)
            transfert(-2, -3, 0)
        ElseIf j < 1 Then
            Exit Sub
        ElseIf eventArgs.Button = MouseButtons.Right Then
            ' The right button removes the line under the mouse (destination -3).
            transfert(tedi(j).pt, -3, 0)
        ElseIf pt_tempo >= 1 And pt_tempo <> j And flgmod1 < id_flgmod1_modif Then
            transfert(tedi(pt_tempo).pt, tedi(j).pt, 0)
        ElseIf flgmod1 >= id_flgmod1_modif And pt_mouse_down = j Then
            transfert(-2, -3, 0)
            feuille.Refresh()
        Else
            ' Any other click loads that line into the entry for editing; pt_tempo is now its
            ' tdocu index, which transfert uses.
            pt_mouse_down = j
            lecmed(tdocu(tedi(j).pt).num, tedi(j).pt)
            pt_tempo = tedi(j).pt
            flgmod1 = id_flgmod1_modif
            feuille.Refresh()
        End If
    End Sub

    Private Sub ascenseur_Scroll(ByVal eventSender As Object, ByVal eventArgs As ScrollEventArgs) Handles ascenseur.Scroll
        ' The sheet is only repositioned when the scroll ends, not at every step of the drag.
        If eventArgs.Type = ScrollEventType.EndScroll Then ascenseur_Change(eventArgs.NewValue)
    End Sub

#End Region

#Region "Anciens documents, standards, type de document"

    Private Sub ordo_anc_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ordo_anc.SelectedIndexChanged
        ' Choosing an earlier document opens it in edit mode in place of the current one.
        If flg_maj_ecran Or ordo_anc.SelectedIndex < 0 Then Exit Sub
        n_data = CInt(Val(itemDataOrdoAnc(ordo_anc.SelectedIndex)))
        ModeForm = 2
        maj_ecran()
    End Sub

    ' Un document standard choisi : ses lignes s'ajoutent à celles du document en cours.
    Private Sub ordo_standard_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ordo_standard.SelectedIndexChanged
        ' Ignored while a standard is itself being edited, so it does not merge into itself.
        If flg_maj_ecran Or ordo_standard.SelectedIndex < 0 Or standard.Checked Then Exit Sub
        Dim num As Integer = VB6.GetItemData(ordo_standard, ordo_standard.SelectedIndex)
        Dim tb As DAO.Recordset = Nothing
        ' A clone is used so that docu stays on the current document.
        OuvertureTableClone(tb, docu)
        If SelEnrTb(num, tb, 2, "") Then
            Dim s As String = DeCompresseChaine(tb.Fields("texte").Value)
            ' The current line count is kept in tdocu(0).num_poso before decoding with the extra
            ' True argument, and tdocu(0).num is set from it afterwards.
            tdocu(0).num_poso = tdocu(0).num
            decomp_ordo(s, tdocu, NumClasseDoc, True)
            tdocu(0).num = tdocu(0).num_poso
            FlgOrdoEnregistree = False
            maj_tedi()
            feuille.Refresh()
        End If
        tb.Close()
        maj_bouton()
    End Sub

    ' Suppr efface le document choisi dans la liste (si le médecin en a le droit).
    Private Sub efface_docu_choisi(ByVal num As Integer)
        ' Record numbers of 1 or less are never deleted, nor records that ctrl_eff_enr refuses.
        If num <= 1 Or Not ctrl_eff_enr(num) Then Exit Sub
        If MsgBox("Confirmez-vous la suppression de ce document ?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, classe_doc(NumClasseDoc)) <> MsgBoxResult.Yes Then Exit Sub
        If eff_enr(num) Then
            ' If the deleted record is the one on screen, the screen switches to a new document.
            If n_data = num Then n_data = 1 : maj_ecran()
            init_combo()
        End If
    End Sub

    Private Sub ordo_anc_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ordo_anc.KeyDown
        If eventArgs.KeyCode <> Keys.Delete Or ordo_anc.SelectedIndex < 0 Then Exit Sub
        efface_docu_choisi(CInt(Val(itemDataOrdoAnc(ordo_anc.SelectedIndex))))
        eventArgs.Handled = True
    End Sub

    Private Sub ordo_standard_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ordo_standard.KeyDown
        If eventArgs.KeyCode <> Keys.Delete Or ordo_standard.SelectedIndex < 0 Then Exit Sub
        efface_docu_choisi(VB6.GetItemData(ordo_standard, ordo_standard.SelectedIndex))
        eventArgs.Handled = True
    End Sub

    ' Chronique et standard s'excluent ; un standard prend son nom dans la liste des standards.
    Private Sub chronique_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chronique.Click
        ' Checking chronic unchecks standard; standard_CheckedChanged does the reverse.
        If chronique.Checked Then standard.Checked = False
        FlgOrdoEnregistree = False
        maj_bouton()
    End Sub

    Private Sub standard_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles standard.CheckedChanged
        If flg_maj_ecran Or Not FormPrete Then Exit Sub
        ' A new standard needs a name, so the standards list is cleared and focused for typing it;
        ' maj_enr takes that text as the name.
        If standard.Checked Then
            chronique.Checked = False
            ordo_standard.SelectedIndex = -1
            ordo_standard.Text = ""
            ordo_standard.Focus()
        End If
        FlgOrdoEnregistree = False
        maj_bouton()
    End Sub

#End Region

#Region "Enregistrement, impression, envois"

    Public Sub enregistre_Click()
        enregistre_Click1(enregistre, New EventArgs())
    End Sub

    Private Sub enregistre_Click1(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles enregistre.Click
        ' Also called from the public enregistre_Click, so the button state is checked here.
        If Not enregistre.Enabled Then Exit Sub
        ' A line still being edited is closed first; its changes are already on the sheet through
        ' ligne_modifiee.
        If flgmod1 >= id_flgmod1_modif Then transfert(-2, -3, 0)
        ' The lists are refreshed only if a record was written.
        If maj_enr() Then maj_combo_docu(n_data)
        maj_bouton()
    End Sub

    Public Sub imprime_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles imprime.Click
        ' The print button prints with consent; imprimeSansConsentement sets the flag to False
        ' before the same print.
        consentementConsultationEPrescriptionDocument = True
        imprime_document()
    End Sub

    Private Sub imprimeSansConsentement_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles imprimeSansConsentement.Click
        consentementConsultationEPrescriptionDocument = False
        imprime_document()
    End Sub

    ' Impression : le document est enregistré (sauf en lecture seule, où c'est un duplicata),
    ' puis imprimé.
    Private Sub imprime_document()
        ' An empty document is never printed.
        If tdocu(0).num = 0 Then Exit Sub
        ' In read-only mode the saved record is printed unchanged, marked as a duplicate.
        duplicata = ModeForm = 3
        If Not duplicata Then
            If flgmod1 >= id_flgmod1_modif Then transfert(-2, -3, 0)
            maj_enr()
            maj_combo_docu(n_data)
        End If
        ' The print document and its page handler are created once and reused; if the printer
        ' cannot be set up, nothing is printed.
        If PrintDocumentGeneral Is Nothing Then
            Dim ps As New PrinterSettings()
            If Not InitPrinter_new(ps, Imprimante) Then Exit Sub
            PrintDocumentGeneral = New PrintDocument()
            PrintDocumentGeneral.PrinterSettings = ps
            AddHandler PrintDocumentGeneral.PrintPage, AddressOf edi_ordo_print
        End If
        ' debutImpression makes the first page start again at the first display entry.
        debutImpression = True
        impressionPourDMP = False
        FlgImprime = True
        Try
            PrintDocumentGeneral.Print()
        Catch ex As Exception
            MessageBox.Show("Erreur dans l'impression :" & ex.Message)
        End Try
        FlgImprime = False
    End Sub

    ' Une page du document : en-tête, titre, lignes (la suivante reprend où celle-ci s'arrête),
    ' renouvellement et bas de page.
    Private Sub edi_ordo_print(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        Dim graphic As Graphics = ev.Graphics
        Dim j As Short
        ' The usable height stops 1500 units above the bottom margin, in the units that are
        ' converted with _TwipsToPixelsY below.
        Dim HauteurMax As Integer = Imprimante.HauteurPapier - Imprimante.MargeBas - 1500
        Dim police As New Font(Imprimante.FontName, 10 * Imprimante.zoom)
        ' pt_nald is the display entry where this page starts; it is reset only at the start of a
        ' print job.
        If debutImpression Then
            pt_nald = 1
            debutImpression = False
        End If
        printerFont = police
        printerX = 0
        printerY = 0
        ' The header variant depends on whether the page starts inside the ALD block (entries 1 to
        ' nb_ald).
        imprime_entete_new(ev, graphic, IIf(pt_nald <= nb_ald, "ald", "non_ald"), VB6.Format(date_ordo, "dd/mm/yyyy"), Imprimante, police, False)
        printerX = 0
        If duplicata Then
            printerFont = New Font(police, FontStyle.Bold)
            ImprimeChaineNewPrinter(ev, graphic, "DUPLICATA", Imprimante, False, 0, 0, 0, True)
        End If
        impri_renou_new(ev, graphic, Imprimante, tdocu(0).renouv)
        printerY = printerY + 200
        If pt_nald <= tedi(0).pt Then edi_titre_new(graphic, tedi(pt_nald).pt)
        For j = pt_nald To tedi(0).pt
            ' A page stops once the height is passed, but always takes at least one line, so
            ' printing always moves forward.
            If printerY > HauteurMax And j > pt_nald Then Exit For
            Dim npt As Short = tedi(j).pt
            printerFont = New Font(police, FontStyle.Bold)
            Dim s As String = ""
            If SelEnrTb(tdocu(npt).num, med, 2, "") Then s = Reduc(med.Fields("nom").Value, 0)
            If tdocu(npt).nb_boite > 0 Then s = s & "   " & Transformer(tdocu(npt).nb_boite, "¤ boite(s)", Nothing)
            If tdocu(npt).nr Then s = s & "    ""Non Remboursable"""
            If tdocu(npt).NS Then s = s & "    ""Non Substituable"""
            ImprimeChaineNewPrinter(ev, graphic, s, Imprimante, False, 0, 0, HauteurMax, False)
            mededi_poso_new(ev, graphic, npt, False, 0, &H808080, HauteurMax, "à renouveler")
            If tdocu(npt).tpat <> "" Then
                printerFont = New Font(police, FontStyle.Italic)
                ImprimeChaineNewPrinter(ev, graphic, tdocu(npt).tpat, Imprimante, False, 10, 0, HauteurMax, False)
            End If
            printerY = printerY + 100
        Next
        ' After Exit For, j is the first line not printed; after a full loop it is one past the
        ' end. For example, with 5 lines and room for 3, page 1 prints 1 to 3, pt_nald becomes 4,
        ' and page 2 prints 4 and 5.
        pt_nald = j
        bas_page_new(ev, Imprimante, 0, _TwipsToPixelsY(Imprimante.HauteurPapier - Imprimante.MargeBas), False, impressionPourDMP)
        ev.HasMorePages = pt_nald <= tedi(0).pt
        ' Once the last page is done, the flag is set again for the next job.
        If Not ev.HasMorePages Then debutImpression = True
    End Sub

    Private Sub cbConsentement_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cbConsentement.CheckedChanged
        ' The consent label and the consent flag follow the check box.
        lblConsentement.Visible = cbConsentement.Checked
        consentementConsultationEPrescriptionDocument = cbConsentement.Checked
    End Sub

    ' Envoi par messagerie MSSanté : le document enregistré est imprimé dans un PDF qui part en
    ' pièce jointe au destinataire choisi.
    Private Sub btMsSante_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btMsSante.Click
        If tdocu(0).num = 0 Then Exit Sub
        ' The recipient is chosen first; cancelling stops before anything is saved.
        Dim destinataire As destinataireMsSante = destinataireMsSante.recupererDestinataireMsSante("57833-6", True, "")
        If destinataire Is Nothing Then Exit Sub
        ' Saves the document first, except in read-only mode.
        If ModeForm <> 3 Then maj_enr()

        printDocName = "c:/teltarex/tmpDocument.pdf"
        Dim ps As New PrinterSettings()
        If Not InitPrinter_new(ps, Imprimante) Then Exit Sub
        ' Prints through the same page handler to a file; impressionPourDMP changes the footer and
        ' is cleared right after.
        ps.PrintToFile = True
        ps.PrintFileName = printDocName
        Dim pdf As New PrintDocument()
        pdf.PrinterSettings = ps
        AddHandler pdf.PrintPage, AddressOf edi_ordo_print
        debutImpression = True
        impressionPourDMP = True
        pdf.Print()
        impressionPourDMP = False

        Dim pj As New accesMSSante.pieceJointe
        ' The attachment is named after the current date and the class title, and the subject
        ' after the class and the patient's name.
        pj.nomPiece = Now.ToString("yyyyMMdd") & "_" & classe_doc(NumClasseDoc) & ".pdf"
        pj.type = "application/pdf"
        pj.contenu = System.IO.File.ReadAllBytes(printDocName)
        Dim pjs As New List(Of accesMSSante.pieceJointe)
        pjs.Add(pj)
        Dim sujet As String = classe_doc(NumClasseDoc) & " " & Reduc(tbPatient.Fields("nom").Value, 0) & " " & Reduc(tbPatient.Fields("prenom").Value, 0)
        ' The confirmation appears only when the send returns True.
        If accesMSSante.envoyerPJVersMsSante(NumMedecinSaisie, destinataire.typeDocRole.code, destinataire.destinataire, sujet, pjs, destinataire.accuseReception, "", "", False) Then
            MsgBox("Message Envoyé")
        End If
    End Sub

#End Region

End Class
