' A drug is found by name, substance, therapeutic intent or ATC class and becomes
' MedicamentEnCours, with its posology shown in the entry controls. It is then moved onto the
' sheet held in OrdonnanceEnCours, which is drawn, reordered, printed and saved. EtatFeuille
' tracks the step (idle, picking a name, ready to place, editing a sheet line) and decides what
' Enter, a double click and a mouse release do. TransfertMedicament is the single path that adds,
' replaces, moves or removes lines, and after each change it refreshes labels, interactions, the
' sheet and the buttons. Posology handlers write into MedicamentEnCours and are muted by FormPrete
' and FlgTransfertPosologieMemoireEcran while the screen itself is being filled.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports Teleservices
Imports Teleservices.BaseUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' Le cœur de l'écran d'ordonnance : la saisie d'un médicament (recherche, posologie), son passage
' sur la feuille, la feuille elle-même (affichage, sélection, impression) et l'enregistrement.
Partial Friend Class FrmOrdonnance
    Inherits System.Windows.Forms.Form

    ' Codes de TransfertMedicament : le médicament en saisie, et la corbeille.
    Private Const IdPtSaisie As Short = -2
    ''' <summary>
    ''' Source code for dropping the drug being entered without touching the sheet.
    ''' </summary>
    Private Const IdPtAbandonSaisie As Short = -6
    ''' <summary>
    ''' Destination code meaning the line or drug is discarded rather than placed.
    ''' </summary>
    Private Const IdPtCorbeille As Short = -8
    Private Const IdPtFinAld As Short = -3
    Private Const IdPtFin As Short = -5

#Region "Ouverture"

    ' Fenêtre fille de FrmMdi, comme les autres écrans du dossier.
    ' Faux pendant InitializeComponent : les textes posés par le concepteur ne passent pas par les
    ' gestionnaires de la posologie.
    Private FormPrete As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormPrete = True
        Me.MdiParent = My.Forms.FrmMdi
        ' The MDI parent is shown so that this child has a visible container.
        My.Forms.FrmMdi.Show()
    End Sub

    Private Sub FrmOrdonnance_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Me.Name)
        Printer = New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        ' Scale factors start at 1; they multiply the sheet font size in
        ' TransfertOrdonnanceMemoireEcran, and KEcran also scales the option group font.
        KEcran = 1
        KEcranHorizontal = 1
        Kfeuille = 1
        ' Layout in twips for InitSStri and InitSSOption: IdTop is the first sort option's top,
        ' IdLeft its left edge, and IdInter the gap between controls and after each group.
        IdTop = 200
        IdLeft = 100
        IdInter = 30

        ' Working lists are created anew on each load, so a reopened screen starts without old
        ' prescription numbers or ePrescription line buttons.
        graphicsList = New List(Of Bitmap)
        itemDataOrdoAnc = New List(Of String)
        listeBtModification = New List(Of PictureBox)
        listeYbtModification = New List(Of Single)
        refreshListeModif_callback = AddressOf refreshListeModif

        ' Les groupes d'options, un élément de plus que de boutons (la dernière case reste vide).
        tcclasse = New Object() {_CClasse_0, _CClasse_1, _CClasse_2, _CClasse_3, _CClasse_4}
        ' A trailing Nothing marks the end: CalculSw skips Nothing entries and InitSStri stops one
        ' short of UBound.
        tssrecherche = New Object() {_SSRecherche_0, _SSRecherche_1, _SSRecherche_2, _SSRecherche_3, Nothing}
        tssresultat = New Object() {_SSResultat_0, _SSResultat_1, _SSResultat_2, _SSResultat_3, Nothing}
        tsstri = New Object() {_SSTri_0, _SSTri_1, Nothing}

        ' The sheet starts idle, with no drug in entry.
        EtatFeuille = IdEtatFeuilleRepos
        ' Une ePrescription ouverte de l'accueil (tampon « ePresc ») est déjà dans OrdonnanceEnCours.
        If tampon(0) <> "ePresc" Then OrdonnanceEnCours = RazOrdonnanceEnCours()
        MedicamentEnCours = RazMedicament()
        mem_session = 0
        ModeForm = 1
    End Sub

    Private Sub FrmOrdonnance_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Deactivate
        ' time is the typing delay timer of Tnom_TextChanged; stopping it keeps a pending search
        ' from running after the window loses focus.
        If time IsNot Nothing Then time.Stop()
        FinFormDeactivate(Me, "menu_prescription_ordo")
    End Sub

    Private Sub FrmOrdonnance_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = e.KeyCode
        gestion_clavier(KeyCode, Me)
    End Sub

#End Region

#Region "Options de recherche"

    ' Les interrupteurs de la recherche : spécialités retirées, hospitalières, classes SEMP, type de
    ' résultat, mode de recherche ; swChoix en est le filtre SQL (constantes seulement).
    Private Sub CalculSw()
        Dim i As Short
        Dim boites() As CheckBox = {_SSClasseSemp_0, _SSClasseSemp_1, _SSClasseSemp_2, _SSClasseSemp_3, _SSClasseSemp_4, _SSClasseSemp_5, _SSClasseSemp_6}
        FlgRetire = SSRetire.Checked
        FlgHopital = SSHopital.Checked
        swClasseSemp = ""
        ' toutes stays True when every visible class box is checked; no class clause is then built
        ' at all, and hidden boxes do not count.
        Dim toutes As Boolean = True
        For i = 0 To 6
            FlgClasseSemp(i) = boites(i).Checked
            If boites(i).Visible And Not boites(i).Checked Then toutes = False
        Next
        If Not toutes Then
            For i = 0 To 6
                If FlgClasseSemp(i) Then
                    If swClasseSemp <> "" Then swClasseSemp = swClasseSemp & " OR"
                    ' Each checked box i adds a prefix match on i + 1: boxes 0 and 2 checked give
                    ' " AND ( fClasseSemp LIKE '1*' OR fClasseSemp LIKE '3*' )".
                    swClasseSemp = swClasseSemp & " fClasseSemp LIKE '" & CStr(i + 1) & "*'"
                End If
            Next
            If swClasseSemp <> "" Then swClasseSemp = " AND (" & swClasseSemp & " )"
        End If
        ' A checked option means those drugs are included, so its filter clause is added only when
        ' the box is clear.
        swfRetire = IIf(FlgRetire, "", " AND fRetire = 0 ")
        swfHopital = IIf(FlgHopital, "", " AND fHopital = 0 ")
        ' swChoix is empty when retired and hospital drugs are included and all classes are
        ' wanted.
        swChoix = swfRetire & swfHopital & swClasseSemp
        For i = 0 To 3
            ' IndexRecherche and IdTypeMed are 1-based ranks of the checked option; with none
            ' checked they keep their previous values.
            If tssrecherche(i) IsNot Nothing AndAlso tssrecherche(i).Checked Then IndexRecherche = i + 1
            If tssresultat(i) IsNot Nothing AndAlso tssresultat(i).Checked Then IdTypeMed = i + 1
        Next
    End Sub

    ' Options de recherche (retirées, hospitalières) relues de Teltarex.ini ; avec un Top, le
    ' groupe est aussi placé et le Top suivant rendu.
    Public Sub InitSSOption(Optional ByRef Top_Renamed As Object = Nothing)
        If Not IsNothing(Top_Renamed) Then
            With FOption
                .ForeColor = ColorTranslator.FromOle(&H80)
                .Font = VB6.FontChangeSize(.Font, (10 * KEcran))
                ' Top_Renamed arrives in twips and goes back as the twips just below this group
                ' plus two gaps, so the caller can stack the next group under it.
                .Top = _TwipsToPixelsY(Top_Renamed)
                Top_Renamed = _PixelsToTwipsY(.Top) + _PixelsToTwipsY(.Height) + IdInter + IdInter
            End With
        End If
        ' The two boxes are reread from the ini file on every call, whether the group is placed or
        ' not.
        SSRetire.Checked = LecIniBool("init", "SSRetire")
        SSHopital.Checked = LecIniBool("init", "SSHopital")
    End Sub

    ' Tri des résultats (alphabétique ou par prix) ; avec un Top, le groupe est placé.
    Public Sub InitSStri(Optional ByRef Top_Renamed As Object = Nothing)
        Dim i, max As Short
        If Not IsNothing(Top_Renamed) Then
            ' max is one below UBound because tsstri ends with Nothing, which leaves the two sort
            ' options 0 and 1.
            max = UBound(tsstri) - 1
            For i = 0 To max
                tsstri(i).Visible = True
                tsstri(i).Enabled = True
                ' Option i sits i steps below IdTop, each step being the option's height plus
                ' IdInter.
                tsstri(i).Top = _TwipsToPixelsY(IdTop + i * (_PixelsToTwipsY(tsstri(i).Height) + IdInter))
                tsstri(i).Left = _TwipsToPixelsX(IdLeft)
            Next
            With FTri
                .Top = _TwipsToPixelsY(Top_Renamed)
                Top_Renamed = _PixelsToTwipsY(.Top) + _PixelsToTwipsY(.Height) + IdInter + IdInter
            End With
        End If
        IndexTri = LecIniVal("init", "IndexTri")
        ' IndexTri is 1-based; 0, a missing entry or anything from 3 up falls back to 1, the first
        ' option.
        If IndexTri <= 0 Or IndexTri >= UBound(tsstri) + 1 Then IndexTri = 1
        tsstri(IndexTri - 1).checked = True
    End Sub

    ' Case d'une classe SEMP : le choix est gardé ; sans aucune classe cochée, la première l'est.
    Private Sub SSClasseSemp_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Dim i As Short
        Dim boites() As CheckBox = {_SSClasseSemp_0, _SSClasseSemp_1, _SSClasseSemp_2, _SSClasseSemp_3, _SSClasseSemp_4, _SSClasseSemp_5, _SSClasseSemp_6}
        Dim aucune As Boolean = True
        For i = 0 To 6
            If boites(i).Checked Then aucune = False
        Next
        ' At least one class stays checked: clearing the last box checks the first one again.
        If aucune Then _SSClasseSemp_0.Checked = True
        For i = 0 To 6
            FlgClasseSemp(i) = boites(i).Checked
            ' Each box is stored in the ini file under its own key, FlgClasseSemp(i).
            EcritureFichierIni(FlgClasseSemp(i), "init", "FlgClasseSemp(" & i & ")")
        Next
        CalculSw()
        ' The list is rebuilt with the new filter.
        RelanceRecherche()
    End Sub

    ' Substitution par générique (case 0) ou par dénomination commune (case 1), l'une ou l'autre.
    Private Sub SSubstitution_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        ' The last character of the control's name is its index, so box 0 stores 1 and box 1
        ' stores 2.
        Dim Index As Short = CShort(Strings.Right(eventSender.Name, 1))
        If eventSender.Checked Then
            OrdonnanceEnCours.IdSubstitution = Index + 1
        ElseIf OrdonnanceEnCours.IdSubstitution = Index + 1 Then
            OrdonnanceEnCours.IdSubstitution = 0
        End If
        IndexSubstitution = OrdonnanceEnCours.IdSubstitution
        FlgSubstitutionDci = OrdonnanceEnCours.IdSubstitution = enumSubstitution.ParDenomination
        OrdonnanceEnCours.FlgModifiee = True
        MajOrdonnance(OrdonnanceEnCours)
        Feuille.Refresh()
        MajBoutonsFrm()
    End Sub

#End Region

#Region "Recherche"

    ''' <summary>
    ''' Marks a search as running; lnom_SelectedIndexChanged and LRubrique_SelectedIndexChanged
    ''' ignore the lists' events while the flag is set, and the lists are locked against the user.
    ''' </summary>
    Private Sub DebutRechercheEnCours()
        FlgRechercheEnCours = True
        lnom.Enabled = False
        LRubrique.Enabled = False
    End Sub

    ' Fin d'une recherche ; si le texte a changé pendant qu'elle tournait, elle est relancée.
    Private Sub FinRechercheEnCours()
        FlgRechercheEnCours = False
        ' lnom stays locked when base_med_obselete is set.
        lnom.Enabled = Not base_med_obselete
        LRubrique.Enabled = True
        ' Results switch to name picking, except while a sheet line is being edited, which keeps
        ' its state.
        If lnom.Items.Count > 0 And EtatFeuille <> IdEtatFeuilleModif Then EtatFeuille = IdEtatFeuilleSaisieNomMedicament
        If SRecherche <> TNom.Text Then RelanceRecherche()
    End Sub

    Private Sub RelanceRecherche()
        ' An empty name searches only in mode 2, the ATC class search that BListeAtc_Click
        ' selects, which works from the class lists.
        If TNom.Text <> "" Or IndexRecherche = 2 Then rechercheNom()
    End Sub

    ' Nombre de résultats affiché dans le titre de la liste.
    Private Function AfficheNbRecord(ByVal n As Integer) As String
        If n = 0 Then Return "aucun"
        Return VB6.Format(n, "# ##0")
    End Function

    ' Une boîte en relief redessinée avec ses contrôles avant un long traitement.
    Private Sub BugControl3DVisible(ByVal c As Control)
        ' Refresh paints the box at once, before the long task holds the UI thread.
        c.Visible = True
        c.BringToFront()
        c.Refresh()
    End Sub

    ' Chaque frappe relance l'attente : la recherche part quand on cesse de taper. Appelée
    ' directement par le programme (pas par l'événement du contrôle), elle cherche tout de suite.
    Private Sub Tnom_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TNom.TextChanged
        ' Events raised before the delay timer exists are ignored.
        If time Is Nothing Then Exit Sub
        time.Stop()
        ' Clearing the name empties the results and takes name picking back to idle.
        If TNom.Text = "" Then
            lnom.Items.Clear()
            If EtatFeuille = IdEtatFeuilleSaisieNomMedicament Then EtatFeuille = IdEtatFeuilleRepos
            Exit Sub
        End If
        ' The distinction rests on reference equality with the shared EventArgs.Empty, which the
        ' control passes when its text changes.
        If eventArgs Is EventArgs.Empty Then
            time.Start()
        Else
            rechercheNom()
        End If
    End Sub

    ' Flèches et pages dans la liste des médicaments ; Entrée choisit puis met sur la feuille ;
    ' Echap abandonne la saisie.
    Private Sub tnom_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles TNom.KeyDown
        Select Case eventArgs.KeyCode
            Case Keys.Up
                ' Up and Down move one result at a time and stop at the ends.
                If lnom.SelectedIndex > 0 Then lnom.SelectedIndex -= 1
                eventArgs.Handled = True
            Case Keys.Down
                If lnom.SelectedIndex < lnom.Items.Count - 1 Then lnom.SelectedIndex += 1
                eventArgs.Handled = True
            Case Keys.PageUp
                ' PageUp and PageDown jump to the first and last result rather than by a page.
                If lnom.Items.Count > 0 Then lnom.SelectedIndex = 0
                eventArgs.Handled = True
            Case Keys.PageDown
                If lnom.Items.Count > 0 Then lnom.SelectedIndex = lnom.Items.Count - 1
                eventArgs.Handled = True
            Case Keys.Escape
                TransfertMedicament(IdPtAbandonSaisie, IdPtCorbeille)
                eventArgs.Handled = True
            Case Keys.Enter
                If EtatFeuille = IdEtatFeuilleSaisieNomMedicament And lnom.Items.Count > 0 Then
                    ' A first Enter with nothing selected selects the first result, whose
                    ' SelectedIndexChanged loads it; with a selection already there the index does
                    ' not change, so the handler is called directly to load it.
                    If lnom.SelectedIndex = -1 Then lnom.SelectedIndex = 0 Else lnom_SelectedIndexChanged(lnom, New EventArgs())
                ElseIf EtatFeuille = IdEtatFeuillePret Or EtatFeuille = IdEtatFeuilleModif Then
                    ' A later Enter, once a drug is ready or a line is under edit, commits it: the
                    ' drug is placed at the end, or written back into the edited line.
                    TransfertMedicament(IdPtSaisie, IdPtFin)
                End If
                eventArgs.Handled = True
                ' SuppressKeyPress stops the Enter character from reaching the text box.
                eventArgs.SuppressKeyPress = True
        End Select
    End Sub

    ' Un médicament choisi dans la liste devient le médicament en saisie, avec sa posologie.
    Private Sub lnom_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles lnom.SelectedIndexChanged
        Dim num As Integer
        If FlgRechercheEnCours Or lnom.SelectedIndex < 0 Then Exit Sub
        ' The item data holds the drug number.
        num = VB6.GetItemData(lnom, lnom.SelectedIndex)
        If num <= 0 Then Exit Sub
        Dim medicament As TypeMedicament = TransfertMedicamentBaseMemoire(num, patient, IdTypeMed)
        ' NumMed 0 or less means the drug could not be loaded, and nothing changes.
        If medicament.NumMed <= 0 Then Exit Sub
        ' Une ligne de la feuille en modification garde sa posologie et change de produit.
        If EtatFeuille = IdEtatFeuilleModif Then
            medicament.Posologie = MedicamentEnCours.Posologie
        Else
            EtatFeuille = IdEtatFeuillePret
        End If
        ' The order matters: units first, then the posology is carried onto the new drug, the drug
        ' is recomputed, the edited line is updated, and only then are the controls filled, with
        ' their handlers muted.
        InitUnitePoso(medicament)
        MedicamentEnCours = medicament
        PassageNouvellePosologie(MedicamentEnCours.Posologie, MedicamentEnCours)
        MajMedicament(MedicamentEnCours, patient)
        If EtatFeuille = IdEtatFeuilleModif Then MajLigneEnModification()
        TransfertMedicamentMemoireEcran(MedicamentEnCours)
    End Sub

    ' Double clic : le médicament va directement sur la feuille.
    Private Sub lnom_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles lnom.DoubleClick
        If lnom.SelectedIndex < 0 Then Exit Sub
        ' Outside the ready and edit states the selection is loaded first, so one double click
        ' both picks and places the drug.
        If EtatFeuille <> IdEtatFeuillePret And EtatFeuille <> IdEtatFeuilleModif Then lnom_SelectedIndexChanged(lnom, eventArgs)
        If EtatFeuille = IdEtatFeuillePret Or EtatFeuille = IdEtatFeuilleModif Then TransfertMedicament(IdPtSaisie, IdPtFin)
    End Sub

    ' La taille de la liste est gardée à l'entrée, pour la remettre après un redimensionnement.
    Private Sub lnom_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles lnom.Enter
        ' Saved only on the first entry; lnom_Leave sets the width back to 0 so the next entry
        ' saves again.
        If MemLnomWidth = 0 Then
            MemLnomLeft = _PixelsToTwipsX(lnom.Left)
            MemLnomHeight = _PixelsToTwipsY(lnom.Height)
            MemLnomWidth = _PixelsToTwipsX(lnom.Width)
        End If
    End Sub

    Private Sub lnom_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles lnom.KeyDown
        Select Case eventArgs.KeyCode
            Case Keys.Enter
                If lnom.SelectedIndex > -1 Then
                    ' Loads the selection if needed, then places it; TransfertMedicament does
                    ' nothing when no drug is loaded.
                    If EtatFeuille <> IdEtatFeuillePret And EtatFeuille <> IdEtatFeuilleModif Then lnom_SelectedIndexChanged(lnom, eventArgs)
                    TransfertMedicament(IdPtSaisie, IdPtFin)
                End If
                eventArgs.Handled = True
            Case Keys.Escape
                TNom.Focus()
                eventArgs.Handled = True
        End Select
    End Sub

    ' Une lettre tapée dans la liste continue le nom cherché.
    Private Sub lnom_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles lnom.KeyPress
        If Char.IsLetterOrDigit(eventArgs.KeyChar) Or eventArgs.KeyChar = " "c Then
            ' Typed letters, digits and spaces go to the name, which restarts the delayed search;
            ' the caret goes to the end because a SelectionStart past the length is clamped.
            TNom.Text = TNom.Text & eventArgs.KeyChar
            TNom.Focus()
            TNom.SelectionStart = 999
            eventArgs.Handled = True
        ElseIf eventArgs.KeyChar = ChrW(8) Then
            If TNom.Text <> "" Then TNom.Text = Strings.Left(TNom.Text, Len(TNom.Text) - 1)
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub lnom_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles lnom.Leave
        MemLnomWidth = 0
    End Sub

    ' Substance ou intention thérapeutique choisie : ses médicaments passent dans la liste.
    Private Sub LRubrique_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LRubrique.SelectedIndexChanged
        Dim n As Integer
        ' FormPrete keeps designer-time selection changes out, as in the other list handlers.
        If Not FormPrete OrElse FlgRechercheEnCours Or LRubrique.SelectedIndex < 0 Then Exit Sub
        ' Results are sorted by price when the second sort option is checked.
        Dim triPrix As Boolean = tsstri IsNot Nothing AndAlso tsstri(1) IsNot Nothing AndAlso tsstri(1).Checked
        Dim num As Integer = VB6.GetItemData(LRubrique, LRubrique.SelectedIndex)
        DebutRechercheEnCours()
        lnom.Items.Clear()
        ' Only modes 3 (substance) and 4 (therapeutic intent) search from this choice; in other
        ' modes n stays 0 and the title shows "aucun".
        Select Case IndexRecherche
            Case 3
                n = vidal.interface_vidal.RechercheMedicamentParSubstance(num, lnom, IdTypeMed, triPrix)
            Case 4
                n = vidal.interface_vidal.RechercheMedicamentParIntentionTherapeutique(num, lnom, IdTypeMed, triPrix)
        End Select
        FNom.Text = VB6.GetItemString(LRubrique, LRubrique.SelectedIndex) & " ( " & AfficheNbRecord(n) & " " & LibelleTypeResultat(IdTypeMed, n) & " )"
        ' The search is ended here rather than through FinRechercheEnCours, so no pending name
        ' search is relaunched.
        FlgRechercheEnCours = False
        lnom.Enabled = True
        LRubrique.Enabled = True
        If lnom.Items.Count > 0 Then EtatFeuille = IdEtatFeuilleSaisieNomMedicament
    End Sub

    ' Une classe ATC choisie : la suivante prend ses sous-classes, les plus fines sont vidées, et
    ' ses médicaments viennent dans la liste.
    Private Sub CClasse_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _CClasse_0.SelectedIndexChanged, _CClasse_1.SelectedIndexChanged, _CClasse_2.SelectedIndexChanged, _CClasse_3.SelectedIndexChanged, _CClasse_4.SelectedIndexChanged
        ' flg_selitem_click keeps the resets below, which change the lower lists, from running
        ' this handler again; only mode 2, the ATC search, reacts.
        If Not FormPrete OrElse flg_selitem_click Or IndexRecherche <> 2 Then Exit Sub
        flg_selitem_click = True
        ' The control name ends with its level: choosing in _CClasse_1 resets levels 2 to 4, the
        ' UBound of tcclasse being 4.
        For i As Short = CShort(Strings.Right(eventSender.Name, 1)) + 1 To UBound(tcclasse)
            vidal.interface_vidal.InitCClasse(tcclasse, i)
        Next
        flg_selitem_click = False
        rechercheNom()
    End Sub

    ' Liste ATC : la recherche par classe ATC, depuis la classe du médicament en saisie.
    Private Sub BListeAtc_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BListeAtc.Click
        ' Checking the second search option makes CalculSw set IndexRecherche to 2, which is then
        ' stored in the ini file.
        _SSRecherche_1.Checked = True
        CalculSw()
        EcritureFichierIni(IndexRecherche, "init", "IndexRecherche")
        MajCClasse(MedicamentEnCours.CodeClasseATC)
        rechercheNom()
    End Sub

#End Region

#Region "Posologie du médicament en saisie"

    Private Function TransfertEnCours() As Boolean
        ' True before FormPrete and while the controls are being filled; each posology handler
        ' leaves on it, so filling the screen does not write back into MedicamentEnCours.
        Return Not FormPrete OrElse CBool(FlgTransfertPosologieMemoireEcran)
    End Function

    ' Unités de fréquence et de durée de la base des médicaments, chargées une fois.
    Private Sub InitCombosPoso()
        Dim rs As DAO.Recordset
        ' Filled once and kept: frequency and duration units do not depend on the drug, unlike
        ' routes and quantity units, which are rebuilt for each drug.
        If CFrequencePoso.Items.Count = 0 Then
            rs = SqlSelect(db_med, "PosoFrequence", "", "num")
            While Not rs.EOF
                ' The item data carries the unit number, which SelItem and the
                ' SelectedIndexChanged handlers use.
                CFrequencePoso.Items.Add(New VB6.ListBoxItem(Reduc(rs.Fields("nom").Value, 0), rs.Fields("num").Value))
                rs.MoveNext()
            End While
            rs.Close()
        End If
        If CDureePoso.Items.Count = 0 Then
            rs = SqlSelect(db_med, "PosoDuree", "", "num")
            While Not rs.EOF
                CDureePoso.Items.Add(New VB6.ListBoxItem(Reduc(rs.Fields("nom").Value, 0), rs.Fields("num").Value))
                rs.MoveNext()
            End While
            rs.Close()
        End If
    End Sub

    ' Le médicament en saisie à l'écran : ses voies, ses unités, sa posologie (première prise),
    ' ses commentaires et ses posologies enregistrées.
    Private Sub TransfertMedicamentMemoireEcran(ByRef Medicament As TypeMedicament)
        Dim i As Short
        ' Both flags mute the control handlers during the fill; Finally clears them even if
        ' filling throws, otherwise every posology handler would stay silent.
        FlgTransfertPosologieMemoireEcran = True
        bloqueChangeTextePosologie = True
        Try
            ' The frequency and duration lists are loaded before any unit is selected in them.
            InitCombosPoso()
            CVoiePoso.Items.Clear()
            CQuantitePoso.Items.Clear()
            With Medicament
                FPoso.Enabled = .NumMed > 0
                If .NumMed > 0 Then FPoso.Text = "Posologie : " & .LibellePublicMed Else FPoso.Text = "Posologie"
                ' La posologie du médicament choisi passe devant la liste des médicaments.
                If .NumMed > 0 Then FPoso.BringToFront()
                LDosage.Visible = .NumMed > 0
                TDosage.Text = .Posologie.Dosage
                For i = 0 To .NbVoie - 1
                    CVoiePoso.Items.Add(New VB6.ListBoxItem(.Voie(i).LibelleVoie, .Voie(i).NumVoie))
                Next
                SelItem(.Posologie.NuumVoie, CVoiePoso, -1)
                For i = 0 To .NbUniteQuantite - 1
                    CQuantitePoso.Items.Add(New VB6.ListBoxItem(.UniteQuantite(i).libelle, .UniteQuantite(i).NumUnite))
                Next
                ' Only the first period and its first intake are shown; further periods added by
                ' BChainage stay in MedicamentEnCours.
                With .Posologie.poso(0)
                    With .Prise(0)
                        If .QuantitePrise > 0 Then
                            ' The label as typed, such as a fraction, takes precedence over the
                            ' number, so it shows the way it was entered.
                            NbUnitePoso.Text = IIf(.LibelleQuantitePriseSaisie <> "", .LibelleQuantitePriseSaisie, CStr(.QuantitePrise))
                        Else
                            NbUnitePoso.Text = ""
                        End If
                        SelItem(.NumUniteQuantite, CQuantitePoso, -1)
                        NbFrequencePoso.Text = IIf(.FrequencePrise > 0, CStr(.FrequencePrise), "")
                        SelItem(.NumUniteFrequence, CFrequencePoso, -1)
                    End With
                    ' The duration and its unit belong to the period, not to the intake.
                    NbDureePoso.Text = IIf(.Duree.NbDuree > 0, CStr(.Duree.NbDuree), "")
                    SelItem(.Duree.NumUniteDuree, CDureePoso, -1)
                    TCommentairePat.Text = .ComPatient
                End With
                ' 0 boxes shows as an empty field.
                TNbBoite.Text = IIf(.Posologie.NbBoite <> 0, CStr(.Posologie.NbBoite), "")
                TCommentaireMed.Text = .Posologie.ComMed
                FlgNr.Checked = .Posologie.FlgNr
                FlgNs.Checked = .Posologie.FlgNs
                FlgLie.Checked = .FlgLie
                FlgSuivant.Checked = .FlgSuivant
                InitCPosologie(CPosologie, .CIPACL13)
                ' A saved posology is selected by its number; an unsaved one shows the name typed
                ' for it.
                If .Posologie.NumPosologie > 0 Then
                    SelItem(.Posologie.NumPosologie, CPosologie, -1)
                Else
                    CPosologie.SelectedIndex = -1
                    CPosologie.Text = .Posologie.LibelleNumPosologie
                End If
            End With
        Finally
            FlgTransfertPosologieMemoireEcran = False
            bloqueChangeTextePosologie = False
        End Try
        ' The buttons are refreshed once the flags are clear.
        MajBoutonsFrm()
    End Sub

    ' Un champ de posologie a changé : libellés et prix refaits ; une ligne de la feuille en
    ' modification suit.
    Private Sub PosologieModifiee()
        ' Ignored during a fill or while no drug is loaded.
        If TransfertEnCours() Or MedicamentEnCours.NumMed <= 0 Then Exit Sub
        MajPosologie(MedicamentEnCours.Posologie)
        MajMedicament(MedicamentEnCours, patient)
        ' A line under edit follows every change, so the sheet always shows what is being typed.
        If EtatFeuille = IdEtatFeuilleModif Then MajLigneEnModification()
        MajBoutonsFrm()
    End Sub

    Private Sub MajLigneEnModification()
        ' NumMedicamentSelectionne is 1-based, with 0 for none, so sel is the array index; out of
        ' range, nothing is written.
        Dim sel As Short = OrdonnanceEnCours.NumMedicamentSelectionne - 1
        If sel < 0 Or sel >= OrdonnanceEnCours.NbMedicament Then Exit Sub
        ' The linked and following flags are taken from their boxes at this point, as
        ' TransfertMedicament also does before placing a drug.
        MedicamentEnCours.FlgLie = FlgLie.Checked
        MedicamentEnCours.FlgSuivant = FlgSuivant.Checked
        OrdonnanceEnCours.Medicament(sel) = MedicamentEnCours
        OrdonnanceEnCours.FlgModifiee = True
        MajOrdonnance(OrdonnanceEnCours)
        Feuille.Refresh()
    End Sub

    ' Quantité par prise ("2 1/2") : + et - changent d'un quart, les boutons de la souris d'une
    ' unité.
    Private Sub NbUnitePoso_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles NbUnitePoso.TextChanged
        If TransfertEnCours() Then Exit Sub
        ' While the flag is set, a TextChanged raised inside NbUnitePosoChange leaves at the first
        ' line instead of recursing.
        FlgTransfertPosologieMemoireEcran = True
        Dim quantite As Single = NbUnitePosoChange(NbUnitePoso, True)
        FlgTransfertPosologieMemoireEcran = False
        MedicamentEnCours.Posologie.poso(0).Prise(0).QuantitePrise = quantite
        ' The text itself is kept alongside the number so the fraction can be shown again as
        ' typed.
        MedicamentEnCours.Posologie.poso(0).Prise(0).LibelleQuantitePriseSaisie = Trim(NbUnitePoso.Text)
        PosologieModifiee()
    End Sub

    Private Sub NbUnitePoso_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles NbUnitePoso.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Only + and - are taken by NbUnitePosoKeyPress and kept out of the box.
        If KeyAscii = Asc("+") Or KeyAscii = Asc("-") Then
            NbUnitePosoKeyPress(NbUnitePoso, KeyAscii)
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub NbUnitePoso_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles NbUnitePoso.MouseDown
        ' MouseButtons values are multiples of &H100000, so the division turns Left, Right and
        ' Middle into 1, 2 and 4 for the helper.
        Dim Button As Short = eventArgs.Button \ &H100000
        NbUnitePosoMouseDown(NbUnitePoso, Button)
    End Sub

    Private Sub NbFrequencePoso_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles NbFrequencePoso.TextChanged
        If TransfertEnCours() Then Exit Sub
        ' The same guard as for the quantity, placed around PosoChange.
        FlgTransfertPosologieMemoireEcran = True
        MedicamentEnCours.Posologie.poso(0).Prise(0).FrequencePrise = PosoChange(NbFrequencePoso)
        FlgTransfertPosologieMemoireEcran = False
        PosologieModifiee()
    End Sub

    Private Sub NbFrequencePoso_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles NbFrequencePoso.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        PosoKeyPress(NbFrequencePoso, KeyAscii)
        ' A key rejected by PosoKeyPress comes back as 0 and is marked handled.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub NbFrequencePoso_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles NbFrequencePoso.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        PosoMouseDown(NbFrequencePoso, Button)
    End Sub

    Private Sub NbDureePoso_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles NbDureePoso.TextChanged
        If TransfertEnCours() Then Exit Sub
        FlgTransfertPosologieMemoireEcran = True
        MedicamentEnCours.Posologie.poso(0).Duree.NbDuree = PosoChange(NbDureePoso)
        FlgTransfertPosologieMemoireEcran = False
        PosologieModifiee()
    End Sub

    Private Sub NbDureePoso_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles NbDureePoso.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        PosoKeyPress(NbDureePoso, KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub NbDureePoso_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles NbDureePoso.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        PosoMouseDown(NbDureePoso, Button)
    End Sub

    ' Entrer dans un champ de nombre sélectionne son contenu.
    Private Sub NbPoso_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles NbUnitePoso.Enter, NbFrequencePoso.Enter, NbDureePoso.Enter
        ' The whole content is selected so that typing replaces it.
        eventSender.SelectionStart = 0
        eventSender.SelectionLength = Len(eventSender.Text)
    End Sub

    ' Entrée dans un champ ou une liste de posologie vaut Entrée dans le nom : le médicament va
    ' sur la feuille.
    Private Sub Poso_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles NbUnitePoso.KeyDown, NbFrequencePoso.KeyDown, NbDureePoso.KeyDown, CQuantitePoso.KeyDown, CFrequencePoso.KeyDown, CDureePoso.KeyDown, TNbBoite.KeyDown
        If eventArgs.KeyCode = Keys.Enter Then
            ' Enter is passed to tnom_KeyDown with a new argument object, so its Handled flags
            ' stay there; SuppressKeyPress here keeps the Enter character out of this control.
            tnom_KeyDown(TNom, New KeyEventArgs(eventArgs.KeyData))
            eventArgs.SuppressKeyPress = True
        End If
    End Sub

    Private Sub CQuantitePoso_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CQuantitePoso.SelectedIndexChanged
        If TransfertEnCours() Or CQuantitePoso.SelectedIndex < 0 Then Exit Sub
        ' The item data is the unit number stored in the first intake.
        MedicamentEnCours.Posologie.poso(0).Prise(0).NumUniteQuantite = VB6.GetItemData(CQuantitePoso, CQuantitePoso.SelectedIndex)
        PosologieModifiee()
    End Sub

    Private Sub CFrequencePoso_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CFrequencePoso.SelectedIndexChanged
        If TransfertEnCours() Or CFrequencePoso.SelectedIndex < 0 Then Exit Sub
        MedicamentEnCours.Posologie.poso(0).Prise(0).NumUniteFrequence = VB6.GetItemData(CFrequencePoso, CFrequencePoso.SelectedIndex)
        PosologieModifiee()
    End Sub

    ' Une fréquence choisie à la main : la saisie passe au nombre, sauf pour une fréquence sans
    ' nombre (117 à 121, réglée par le curseur).
    Private Sub CFrequencePoso_SelectionChangeCommitted(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CFrequencePoso.SelectionChangeCommitted
        If NbFrequencePoso.Enabled Then NbFrequencePoso.Focus() Else NbDureePoso.Focus()
    End Sub

    Private Sub CDureePoso_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CDureePoso.SelectedIndexChanged
        If TransfertEnCours() Or CDureePoso.SelectedIndex < 0 Then Exit Sub
        MedicamentEnCours.Posologie.poso(0).Duree.NumUniteDuree = VB6.GetItemData(CDureePoso, CDureePoso.SelectedIndex)
        PosologieModifiee()
    End Sub

    Private Sub CVoiePoso_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CVoiePoso.SelectedIndexChanged
        If TransfertEnCours() Or CVoiePoso.SelectedIndex < 0 Then Exit Sub
        ' Both the route number and its displayed label are stored in the posology.
        MedicamentEnCours.Posologie.NuumVoie = VB6.GetItemData(CVoiePoso, CVoiePoso.SelectedIndex)
        MedicamentEnCours.Posologie.LibelleVoie = CVoiePoso.Text
        PosologieModifiee()
    End Sub

    ' Nombre de boîtes (négatif : à ne pas délivrer).
    Private Sub TNbBoite_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TNbBoite.TextChanged
        If TransfertEnCours() Then Exit Sub
        ' Val takes the leading number: "2" gives 2, "-1" gives -1, and text with no number gives
        ' 0, which the next fill shows as empty.
        MedicamentEnCours.Posologie.NbBoite = CInt(Val(TNbBoite.Text))
        PosologieModifiee()
    End Sub

    Private Sub TNbBoite_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles TNbBoite.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        PosoMouseDown(TNbBoite, Button)
    End Sub

    ' Le rang de la posologie enregistrée : flèches ou boutons de la souris passent aux autres.
    Private Sub ChangePosologieEnregistree(ByVal pas As Short)
        ' n leaves out the last item, so the cycle runs over items 0 to n-1: with 4 items n is 3,
        ' +1 from index 2 wraps to 0, and -1 from index 0 goes to 2; fewer than two items do
        ' nothing.
        Dim n As Integer = CPosologie.Items.Count - 1
        If n <= 0 Then Exit Sub
        Dim i As Integer = CPosologie.SelectedIndex + pas
        If i < 0 Then i = n - 1
        If i >= n Then i = 0
        CPosologie.SelectedIndex = i
        ' Cleared so that CPosologie_Click does not take the new choice for the posology already
        ' loaded and return early.
        MedicamentEnCours.Posologie.NumPosologie = 0
        CPosologie_Click(CPosologie, New EventArgs())
    End Sub

    Private Sub TNumPoso_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles TNumPoso.KeyDown
        Select Case eventArgs.KeyCode
            ' Up and numeric plus go to the previous one; Down and numeric minus go to the next.
            Case Keys.Up, Keys.Add : ChangePosologieEnregistree(-1) : eventArgs.Handled = True
            Case Keys.Down, Keys.Subtract : ChangePosologieEnregistree(1) : eventArgs.Handled = True
        End Select
    End Sub

    Private Sub TNumPoso_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles TNumPoso.MouseDown
        Select Case eventArgs.Button
            ' The right button goes to the next one, the middle button to the previous one.
            Case MouseButtons.Right : ChangePosologieEnregistree(1)
            Case MouseButtons.Middle : ChangePosologieEnregistree(-1)
        End Select
    End Sub

    ' Posologie enregistrée choisie : elle remplace celle du médicament en saisie.
    Private Sub CPosologie_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CPosologie.Click
        ' Index changes made while the screen is being filled are blocked by
        ' bloqueChangeTextePosologie.
        If bloqueChangeTextePosologie Or CPosologie.SelectedIndex < 0 Or MedicamentEnCours.NumMed <= 0 Then Exit Sub
        Dim num As Integer = VB6.GetItemData(CPosologie, CPosologie.SelectedIndex)
        ' The posology already loaded is not reloaded; only the buttons are refreshed.
        If num <= 0 Or num = MedicamentEnCours.Posologie.NumPosologie Then
            MajBoutonsFrm()
            Exit Sub
        End If
        Dim posologie As TypePosologie = TransfertPosologieBaseMemoire(num)
        ' A posology that does not load (NbPoso 0) leaves the current one in place.
        If posologie.NbPoso <= 0 Then Exit Sub
        MedicamentEnCours.Posologie = posologie
        ' Then the same steps as choosing a drug follow: carried onto the drug, drug recomputed,
        ' edited line updated, controls filled.
        PassageNouvellePosologie(MedicamentEnCours.Posologie, MedicamentEnCours)
        MajMedicament(MedicamentEnCours, patient)
        If EtatFeuille = IdEtatFeuilleModif Then MajLigneEnModification()
        TransfertMedicamentMemoireEcran(MedicamentEnCours)
    End Sub

    Private Sub CPosologie_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CPosologie.TextChanged
        If bloqueChangeTextePosologie Or Not FormPrete Then Exit Sub
        ' The typed text becomes the name the posology will be saved under.
        MedicamentEnCours.Posologie.LibelleNumPosologie = CPosologie.Text
        MajBoutonsFrm()
    End Sub

    ' Entrée enregistre la posologie sous le nom tapé ; Suppr efface la posologie enregistrée.
    Private Sub CPosologie_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles CPosologie.KeyDown
        Select Case eventArgs.KeyCode
            Case Keys.Enter
                If BEnregistrePoso.Enabled Then BEnregistrePoso_Click(BEnregistrePoso, New EventArgs())
                eventArgs.SuppressKeyPress = True
            Case Keys.Delete
                ' Only Shift+Delete removes a saved posology; plain Delete edits the text.
                If eventArgs.Shift And MedicamentEnCours.Posologie.NumPosologie > 0 Then
                    If MsgBox("Supprimer la posologie enregistrée « " & CPosologie.Text & " » ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Posologie") = MsgBoxResult.Yes Then
                        SqlDelete(db_loc, "med_posologie", "num = " & CStr(MedicamentEnCours.Posologie.NumPosologie))
                        ' The number is cleared, and the refill rebuilds the saved posology list
                        ' without the deleted row.
                        MedicamentEnCours.Posologie.NumPosologie = 0
                        TransfertMedicamentMemoireEcran(MedicamentEnCours)
                    End If
                    eventArgs.Handled = True
                End If
        End Select
    End Sub

    ' Un nom tapé est celui d'une nouvelle posologie.
    Private Sub CPosologie_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles CPosologie.KeyPress
        ' The Enter character is swallowed; CPosologie_KeyDown has already acted on Enter.
        If eventArgs.KeyChar = ChrW(13) Then
            eventArgs.Handled = True
        ElseIf Not Char.IsControl(eventArgs.KeyChar) And MedicamentEnCours.Posologie.NumPosologie > 0 And CPosologie.SelectedIndex > -1 Then
            MedicamentEnCours.Posologie.NumPosologie = 0
        End If
    End Sub

    ' La posologie en saisie est enregistrée pour ce médicament (nouvelle ou modifiée).
    Private Sub BEnregistrePoso_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BEnregistrePoso.Click
        ' Needs a loaded drug and a name.
        If MedicamentEnCours.NumMed <= 0 Or CPosologie.Text = "" Then Exit Sub
        MedicamentEnCours.Posologie.LibelleNumPosologie = CPosologie.Text
        TransfertPosologieMemoireBase(MedicamentEnCours.Posologie, MedicamentEnCours.CIPACL13)
        ' The refill relists the saved posologies, now including this one.
        TransfertMedicamentMemoireEcran(MedicamentEnCours)
    End Sub

    ' Renouvellement du médicament : 1 à 6 fois, puis « à ne pas renouveler » (7), puis rien.
    Private Sub BrenouvelementPoso_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BrenouvelementPoso.Click
        With MedicamentEnCours.Posologie
            ' Counts up to MaxRenouvellementPoso + 1; the click after that value returns to 0.
            If .NbRenouvellement >= MaxRenouvellementPoso + 1 Then
                .NbRenouvellement = 0
            Else
                .NbRenouvellement = .NbRenouvellement + 1
            End If
        End With
        PosologieModifiee()
    End Sub

    ' Renouvellement de toute l'ordonnance : 1 à 5 fois, puis « à ne pas renouveler » (6), puis rien.
    Private Sub BRenouvelementOrdo_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BRenouvelementOrdo.Click
        With OrdonnanceEnCours
            ' 6 is the "do not renew" value that the sheet draws as such; the click after it
            ' returns to 0.
            If .NbRenouvellement >= 6 Then
                .NbRenouvellement = 0
            Else
                .NbRenouvellement = .NbRenouvellement + 1
            End If
            .FlgModifiee = True
        End With
        ' Only the sheet is repainted, since the count is drawn in its title.
        Feuille.Refresh()
        MajBoutonsFrm()
    End Sub

    ' Chaînage : une posologie simple reçoit une suite (« puis », trois au plus) ; une posologie
    ' chaînée revient à sa première période.
    Private Sub BChainage_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BChainage.Click
        If MedicamentEnCours.NumMed <= 0 Then Exit Sub
        With MedicamentEnCours.Posologie
            ' A chained posology, or one period with several intakes, is cut back to one period
            ' with one intake; ReDim Preserve keeps element 0.
            If .NbPoso > 1 Or .poso(0).NbPrise > 1 Then
                .NbPoso = 1
                ReDim Preserve .poso(0)
                .poso(0).NbPrise = 1
                ReDim Preserve .poso(0).Prise(0)
            ' Up to three periods: a new one copies the last period's first intake and duration,
            ' so the "then" part starts as a repeat to be edited.
            ElseIf .NbPoso < 3 Then
                Dim suite As TypePoso = RazPoso()
                suite.Prise(0) = .poso(.NbPoso - 1).Prise(0)
                suite.Duree = .poso(.NbPoso - 1).Duree
                .NbPoso = .NbPoso + 1
                ReDim Preserve .poso(.NbPoso - 1)
                .poso(.NbPoso - 1) = suite
            End If
        End With
        PosologieModifiee()
        ' Refilled after PosologieModifiee because the controls still show the first period only.
        TransfertMedicamentMemoireEcran(MedicamentEnCours)
    End Sub

    ' Fiche d'information du médicament en saisie.
    Private Sub BInformation_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BInformation.Click
        If MedicamentEnCours.NumMed <= 0 Then Exit Sub
        AffichageFrm(frmabstract, Nothing, False)
    End Sub

    ' Traitements en cours du patient ; au retour les interactions sont recalculées.
    Private Sub BEnCours_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BEnCours.Click
        AffichageFrm(frmEnCours, Nothing, False)
        ' The treatment set is rebuilt, with every alert or not as the box says, before the
        ' interactions are recomputed.
        InitOrdonnanceTraitement(Me, OrdonnanceTraitement, patient, FlgToutesLesAlertes.Checked)
        CalculInteractionsOrdonnance(Me, OrdonnanceTraitement, patient)
        Feuille.Refresh()
        MajBoutonsFrm()
    End Sub

    ' Commentaires : le glossaire comme ailleurs ; le texte passe dans la posologie.
    Private Sub Commentaire_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TCommentairePat.Enter, TCommentaireMed.Enter
        frmglossaire.GestionGlossaire(eventSender, -8, 0, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    Private Sub Commentaire_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles TCommentairePat.KeyDown, TCommentaireMed.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Keys.Shift, Control and Alt are &H10000, &H20000 and &H40000, so the division gives the
        ' 1, 2, 4 shift code the glossary expects.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        frmglossaire.GestionGlossaire(eventSender, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        ' A KeyCode set to 0 by the glossary marks the key handled.
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub Commentaire_KeyUp(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles TCommentairePat.KeyUp, TCommentaireMed.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        frmglossaire.GestionGlossaire(eventSender, KeyCode, Button, 2, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        ' Only the doctor's comment is synced here; the patient's comment goes through
        ' TCommentairePat_TextChanged.
        If eventSender Is TCommentaireMed Then
            If MedicamentEnCours.Posologie.ComMed <> TCommentaireMed.Text Then
                MedicamentEnCours.Posologie.ComMed = TCommentaireMed.Text
                PosologieModifiee()
            End If
        End If
    End Sub

    Private Sub Commentaire_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TCommentairePat.Leave, TCommentaireMed.Leave
        frmglossaire.GestionGlossaire(eventSender, KeyCode, Button, 6, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
        ' Leaving the box syncs the doctor's comment too, except during a fill.
        If eventSender Is TCommentaireMed And Not TransfertEnCours() Then
            If MedicamentEnCours.Posologie.ComMed <> TCommentaireMed.Text Then
                MedicamentEnCours.Posologie.ComMed = TCommentaireMed.Text
                PosologieModifiee()
            End If
        End If
    End Sub

    Private Sub Commentaire_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles TCommentairePat.MouseDown, TCommentaireMed.MouseDown
        eventSender.BringToFront()
    End Sub

    Private Sub Commentaire_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles TCommentairePat.MouseUp, TCommentaireMed.MouseUp
        Dim Bouton As Short = eventArgs.Button \ &H100000
        frmglossaire.GestionGlossaire(eventSender, KeyCode, Bouton, 5, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub

    ' Le commentaire pour le patient va dans la première période de la posologie.
    Private Sub TCommentairePat_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TCommentairePat.TextChanged
        If TransfertEnCours() Then Exit Sub
        ' Later periods keep their own comment.
        MedicamentEnCours.Posologie.poso(0).ComPatient = TCommentairePat.Text
        PosologieModifiee()
    End Sub

#End Region

#Region "Feuille"

    ' Déplace un médicament. Source : IdPtSaisie le médicament en saisie, IdPtAbandonSaisie
    ' l'abandon de la saisie, sinon le rang d'une ligne. Destination : IdPtCorbeille, ou une place
    ' de l'ordonnance (ModifPt : -3 fin des ALD, -5 fin).
    Private Sub TransfertMedicament(ByVal source As Short, ByVal destination As Short)
        ' sel is the 0-based index of the selected line, -1 when there is none.
        Dim sel As Short = OrdonnanceEnCours.NumMedicamentSelectionne - 1
        Dim dest As Short
        Dim i As Short
        Dim med As TypeMedicament

        Select Case source
            Case IdPtAbandonSaisie
                ' Une ligne en modification garde ce qui a été changé.
                OrdonnanceEnCours.NumMedicamentSelectionne = 0
                MedicamentEnCours = RazMedicament()
                EtatFeuille = IdEtatFeuilleRepos
                TransfertMedicamentMemoireEcran(MedicamentEnCours)
                Feuille.Refresh()
                ' Leaves before the common steps: the sheet is not marked modified and
                ' interactions are not recomputed.
                Exit Sub

            Case IdPtSaisie
                ' With no drug loaded there is nothing to place.
                If MedicamentEnCours.NumMed <= 0 Then Exit Sub
                MedicamentEnCours.FlgLie = FlgLie.Checked
                MedicamentEnCours.FlgSuivant = FlgSuivant.Checked
                MajPosologie(MedicamentEnCours.Posologie)
                MajMedicament(MedicamentEnCours, patient)
                ' Editing writes the drug back into its line whatever the destination; otherwise
                ' the drug is inserted unless the destination is the bin.
                If EtatFeuille = IdEtatFeuilleModif And sel >= 0 And sel < OrdonnanceEnCours.NbMedicament Then
                    OrdonnanceEnCours.Medicament(sel) = MedicamentEnCours
                ElseIf destination <> IdPtCorbeille Then
                    dest = ModifPt(destination, OrdonnanceEnCours)
                    InsereMedicament(MedicamentEnCours, dest)
                End If
                OrdonnanceEnCours.NumMedicamentSelectionne = 0
                MedicamentEnCours = RazMedicament()
                EtatFeuille = IdEtatFeuilleRepos
                ' Clearing TNom also stops the delay timer through Tnom_TextChanged.
                TNom.Text = ""
                lnom.Items.Clear()

            Case Else
                ' A source outside the sheet does nothing.
                If source < 0 Or source >= OrdonnanceEnCours.NbMedicament Then Exit Sub
                med = OrdonnanceEnCours.Medicament(source)
                ' La ligne quitte sa place, puis va à la destination (sauf la corbeille).
                For i = source To OrdonnanceEnCours.NbMedicament - 2
                    OrdonnanceEnCours.Medicament(i) = OrdonnanceEnCours.Medicament(i + 1)
                Next
                OrdonnanceEnCours.NbMedicament = OrdonnanceEnCours.NbMedicament - 1
                ' A line taken from the ALD block shrinks it: removing index 1 with NbAld 3 leaves
                ' NbAld 2.
                If source < OrdonnanceEnCours.NbAld Then OrdonnanceEnCours.NbAld = OrdonnanceEnCours.NbAld - 1
                If OrdonnanceEnCours.NbMedicament > 0 Then
                    ReDim Preserve OrdonnanceEnCours.Medicament(OrdonnanceEnCours.NbMedicament - 1)
                Else
                    ' An empty sheet holds Nothing; the ReDim Preserve in InsereMedicament creates
                    ' the array again.
                    OrdonnanceEnCours.Medicament = Nothing
                End If
                If destination <> IdPtCorbeille Then
                    ' ModifPt works on the sheet after removal, so the destination is counted
                    ' without the moved line.
                    dest = ModifPt(destination, OrdonnanceEnCours)
                    InsereMedicament(med, dest)
                End If
                OrdonnanceEnCours.NumMedicamentSelectionne = 0
                ' Moving or removing a line ends any edit, as the selected index may now point at
                ' another line.
                If EtatFeuille = IdEtatFeuilleModif Then
                    MedicamentEnCours = RazMedicament()
                    EtatFeuille = IdEtatFeuilleRepos
                End If
        End Select

        OrdonnanceEnCours.FlgModifiee = True
        ' This flag is left for the exit check; EnregistreEtMajOrdonnance clears it after a
        ' successful save.
        OrdonnanceEnCours.FlgOrdoAValiderALaSortie = True
        MajOrdonnance(OrdonnanceEnCours)
        ' Interactions are recomputed after every change to the sheet's content.
        CalculInteractionsOrdonnance(Me, OrdonnanceTraitement, patient)
        TransfertMedicamentMemoireEcran(MedicamentEnCours)
        Feuille.Refresh()
        MajBoutonsFrm()
    End Sub

    ' Insère un médicament au rang dest ; placé dans les ALD, il en fait partie.
    Private Sub InsereMedicament(ByRef med As TypeMedicament, ByVal dest As Short)
        Dim i As Short
        With OrdonnanceEnCours
            ' dest is clamped to 0 .. NbMedicament, so any larger value appends.
            If dest < 0 Then dest = 0
            If dest > .NbMedicament Then dest = .NbMedicament
            .NbMedicament = .NbMedicament + 1
            ReDim Preserve .Medicament(.NbMedicament - 1)
            For i = .NbMedicament - 1 To dest + 1 Step -1
                .Medicament(i) = .Medicament(i - 1)
            Next
            .Medicament(dest) = med
            ' Inserting inside the ALD block joins it: with NbAld 2, dest 0 or 1 gives NbAld 3,
            ' while dest 2 stays outside.
            If dest < .NbAld Then .NbAld = .NbAld + 1
        End With
    End Sub

    ' Ligne de la feuille sous l'ordonnée y (en pixels), -1 hors des lignes.
    Private Function LigneSousY(ByVal y As Single) As Short
        Dim i As Short
        For i = 0 To OrdonnanceEnCours.NbMedicament - 1
            With OrdonnanceEnCours.Medicament(i)
                ' Positions come from the last paint; lines scrolled above the view have height 0
                ' and never match.
                If .hauteur > 0 And y >= .Top And y < .Top + .hauteur Then Return i
            End With
        Next
        Return -1
    End Function

    Private Sub feuille_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles Feuille.MouseDown
        ' The line under the press is kept for MouseUp, which compares it with the line under the
        ' release to detect a drag.
        YMouseDown = eventArgs.Y
        PtMouseDown = LigneSousY(eventArgs.Y)
        MemMouseDown = Cursor.Current
        If PtMouseDown >= 0 Then Cursor.Current = Cursors.Hand
    End Sub

    ' Relâcher sur la feuille : un médicament prêt y est posé (à la ligne visée, sinon à la fin) ;
    ' une ligne tirée sur une autre change de place ; un clic choisit une ligne à modifier, un
    ' deuxième la rend ; le bouton droit l'ôte.
    Private Sub feuille_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles Feuille.MouseUp
        If MemMouseDown IsNot Nothing Then Cursor.Current = MemMouseDown
        PtMouseUp = LigneSousY(eventArgs.Y)
        ' ModeForm 3 is view only: no placing, moving or selecting, and EnregistreEtMajOrdonnance
        ' refuses to save in it too.
        If ModeForm = 3 Then Exit Sub

        If EtatFeuille = IdEtatFeuillePret Then
            ' A ready drug drops on the line under the pointer, or at the end when released
            ' outside the lines.
            TransfertMedicament(IdPtSaisie, IIf(PtMouseUp >= 0, PtMouseUp, IdPtFin))
        ElseIf eventArgs.Button = MouseButtons.Right And PtMouseUp >= 0 Then
            If MsgBox("Retirer " & OrdonnanceEnCours.Medicament(PtMouseUp).LibellePublicMed & " de l'ordonnance ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Ordonnance") = MsgBoxResult.Yes Then
                TransfertMedicament(PtMouseUp, IdPtCorbeille)
            End If
        ElseIf PtMouseDown >= 0 And PtMouseUp >= 0 And PtMouseDown <> PtMouseUp And EtatFeuille <> IdEtatFeuilleModif Then
            TransfertMedicament(PtMouseDown, PtMouseUp)
        ElseIf PtMouseUp >= 0 Then
            ' Clicking the line under edit again commits it, like Enter.
            If EtatFeuille = IdEtatFeuilleModif And OrdonnanceEnCours.NumMedicamentSelectionne = PtMouseUp + 1 Then
                TransfertMedicament(IdPtSaisie, IdPtFin)
            Else
                OrdonnanceEnCours.NumMedicamentSelectionne = PtMouseUp + 1
                ' The line is loaded into MedicamentEnCours; each change is then written back by
                ' MajLigneEnModification.
                MedicamentEnCours = OrdonnanceEnCours.Medicament(PtMouseUp)
                EtatFeuille = IdEtatFeuilleModif
                TransfertMedicamentMemoireEcran(MedicamentEnCours)
                Feuille.Refresh()
            End If
        End If
    End Sub

    Private Sub FeuillePrint(ByRef g As PaintEventArgs, ByVal f As Font, ByVal p As Pen, ByVal s As String, ByRef x As Single, ByRef y As Single)
        ImprimeChainenew(g.Graphics, f, p, x, y, s, Feuille, 0, 0, 0)
    End Sub

    ' La feuille à l'écran : renouvellement, médicaments ALD, séparateur, autres médicaments, à
    ' partir de la ligne de l'ascenseur. Chaque médicament garde sa position pour la souris.
    Private Sub TransfertOrdonnanceMemoireEcran(ByVal e As PaintEventArgs, ByRef Ordonnance As TypeOrdonnance)
        Dim x As Single = 5
        Dim y As Single = 5
        Dim i As Short
        Dim c1 As Integer
        Dim kScreen As Double = getScreenScale(Screen.PrimaryScreen, Handle)
        ' The size multiplies the screen, form and sheet factors: with KEcran and Kfeuille at 1
        ' and a screen scale of 1.25, 8.25 becomes about 10.3 points.
        Dim f As New Font(Feuille.Font.FontFamily, CSng(8.25F * KEcran * Kfeuille * kScreen), FontStyle.Bold)
        Dim p As New Pen(Color.Black)
        ' The first drawn line is the scroll bar's value, never below 0.
        Dim debut As Short = Math.Max(0, ascenseur.Value)

        If Ordonnance.NbRenouvellement > 0 Then
            Dim titre As String = IIf(Ordonnance.NbRenouvellement = 6, "Ordonnance à ne pas renouveler", "Ordonnance à renouveler " & Ordonnance.NbRenouvellement & " fois")
            FeuillePrint(e, New Font(f, FontStyle.Underline), New Pen(Color.Red), titre & CrLf, x, y)
        End If

        estFlgLie = False
        estFlgSuivant = False
        For i = 0 To Ordonnance.NbMedicament - 1
            If i < debut Then
                ' Lines above the view get Top -1 and height 0 so that LigneSousY never picks
                ' them.
                Ordonnance.Medicament(i).Top = -1
                Ordonnance.Medicament(i).hauteur = 0
                Continue For
            End If
            ' The ALD separator goes above the first non-ALD line, when there are ALD lines and
            ' that line is in view.
            If i = Ordonnance.NbAld And Ordonnance.NbAld > 0 Then
                Dim pAld As New Pen(ColorTranslator.FromOle(IdCouleurAld))
                e.Graphics.DrawLine(pAld, 5, y + 2, Feuille.Width - 10, y + 2)
                y = y + 6
            End If
            dernierMedicament = (i = Ordonnance.NbMedicament - 1)
            ' Colour priority: the selected line first, then a line with interactions, then 0.
            If OrdonnanceEnCours.NumMedicamentSelectionne = i + 1 Then
                c1 = &HC0C0C0
            ElseIf Ordonnance.Medicament(i).Interaction_Renamed IsNot Nothing Then
                c1 = CalculCouleurIntercationMedicament1Ligne(Ordonnance.Medicament(i))
            Else
                c1 = 0
            End If
            TransfertMedicamentMemoireEcranOrdonnancenew(e, f, p, x, y, Ordonnance.Medicament(i), c1, 0, &H808080, 1)
        Next
        ' When every line is ALD, the separator closes the list at the bottom instead.
        If Ordonnance.NbAld > 0 And Ordonnance.NbAld = Ordonnance.NbMedicament Then
            e.Graphics.DrawLine(New Pen(ColorTranslator.FromOle(IdCouleurAld)), 5, y + 2, Feuille.Width - 10, y + 2)
        End If
        ascenseur.Minimum = 0
        ' A scroll bar's Value only reaches Maximum - LargeChange + 1, so this lets it reach the
        ' last line index: with 5 lines and LargeChange 3, Maximum is 6 and Value tops out at 4.
        ascenseur.Maximum = Math.Max(0, Ordonnance.NbMedicament - 1) + ascenseur.LargeChange - 1
    End Sub

    Private Sub ascenseur_Change(ByVal newScrollValue As Integer)
        ' The scroll position is kept in the prescription.
        OrdonnanceEnCours.ascenseur = newScrollValue
        Feuille.Refresh()
    End Sub

#End Region

#Region "Ordonnances anciennes et standards"

    ' Les listes d'ordonnances refaites, l'ordonnance NumOrdo choisie dans la sienne.
    Private Sub MajComboOrdo(ByVal NumOrdo As Integer)
        InitOrdoAnc()
        InitOrdoStandard()
        ' Old prescriptions are looked up by number among the strings of itemDataOrdoAnc; if the
        ' number is absent, it is tried as item data of the standard list.
        Dim i As Integer = itemDataOrdoAnc.IndexOf(CStr(NumOrdo))
        If i > -1 Then
            COrdoAnc.SelectedIndex = i
        Else
            SelItem(NumOrdo, COrdoStandard, -1)
        End If
        MajBoutonsFrm()
    End Sub

    ' Suppr efface l'ancienne ordonnance choisie (si le médecin en a le droit).
    Private Sub COrdoAnc_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles COrdoAnc.KeyDown
        If eventArgs.KeyCode <> Keys.Delete Or COrdoAnc.SelectedIndex < 0 Then Exit Sub
        EffaceOrdonnanceChoisie(CInt(Val(itemDataOrdoAnc(COrdoAnc.SelectedIndex))))
        eventArgs.Handled = True
    End Sub

    ' L'ancienne ordonnance choisie est relue et mise à l'écran en modification (mode 2, comme
    ' « modif ») ; une ePrescription de la liste est demandée au service.
    Private Sub COrdoAnc_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles COrdoAnc.SelectedIndexChanged
        If Not FormPrete OrElse COrdoAnc.SelectedIndex < 0 Then Exit Sub
        ' Items shown in light blue are ePrescriptions: the service opens them and calls
        ' chargerEPrescriptionMethode back, so nothing is read locally.
        If COrdoAnc.couleurs(COrdoAnc.SelectedIndex) = Color.LightBlue Then ePrescription.ouvrirEPrescription(itemDataOrdoAnc(COrdoAnc.SelectedIndex), AddressOf chargerEPrescriptionMethode) : Exit Sub
        OrdonnanceEnCours = TransfertOrdonnanceBaseMemoire(CInt(Val(itemDataOrdoAnc(COrdoAnc.SelectedIndex))), patient)
        OrdonnanceEnCours.FlgEnCours = True
        MajOrdonnanceEnVersion8(OrdonnanceEnCours, patient)
        MajOrdonnance(OrdonnanceEnCours)
        ModeForm = 2
        ' The entry area is cleared since a different prescription is loaded.
        MedicamentEnCours = RazMedicament()
        TransfertMedicamentMemoireEcran(MedicamentEnCours)
        CompacteAvecOrdonnanceTraitement(OrdonnanceEnCours)
        CalculInteractionsOrdonnance(Me, OrdonnanceTraitement, patient)
        Feuille.Refresh()
        MajBoutonsFrm()
    End Sub

    Private Sub COrdoStandard_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles COrdoStandard.KeyDown
        If eventArgs.KeyCode <> Keys.Delete Or COrdoStandard.SelectedIndex < 0 Then Exit Sub
        EffaceOrdonnanceChoisie(VB6.GetItemData(COrdoStandard, COrdoStandard.SelectedIndex))
        eventArgs.Handled = True
    End Sub

    Private Sub EffaceOrdonnanceChoisie(ByVal num As Integer)
        ' The permission check comes before the confirmation, so a refused deletion never asks.
        If Not CtrlEffaceOrdo(num) Then
            MsgBox("Vous ne pouvez pas supprimer cette ordonnance", MsgBoxStyle.Exclamation, "Ordonnance")
            Exit Sub
        End If
        ' DefaultButton2 makes No the default answer.
        If MsgBox("Confirmez-vous la suppression de cette ordonnance ?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Ordonnance") <> MsgBoxResult.Yes Then Exit Sub
        If EffaceOrdo(num) Then
            ' The loaded prescription loses its number when it is the one deleted.
            If OrdonnanceEnCours.NumOrdo = num Then OrdonnanceEnCours.NumOrdo = 0
            InitOrdoAnc()
            InitOrdoStandard()
            MajBoutonsFrm()
        End If
    End Sub

    ' Le nom tapé est celui de l'ordonnance standard à enregistrer.
    Private Sub COrdoStandard_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles COrdoStandard.TextChanged
        ' Only while saving as a standard prescription does the typed name affect the print and
        ' save buttons.
        If FormPrete AndAlso FlgStandard.Checked Then rafraichirBoutonsImprimerEnregistrer()
    End Sub

    Private Sub COrdoStandard_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles COrdoStandard.SelectedIndexChanged
        If Not FormPrete Then Exit Sub
        ' Delete is available when either list has a selection.
        BSupprimer.Enabled = (COrdoAnc.SelectedIndex > -1) Or (COrdoStandard.SelectedIndex > -1)
    End Sub

#End Region

#Region "Enregistrement et impression"

    ' Enregistre l'ordonnance (nom et prix refaits) puis met l'écran à jour ; après une
    ' impression (FlgApresImpression) le traitement du patient est relu, il la contient.
    Private Function EnregistreEtMajOrdonnance(ByRef Ordonnance As TypeOrdonnance, ByVal FlgApresImpression As Boolean) As Boolean
        ' An empty sheet or view mode 3 saves nothing and returns False.
        If Ordonnance.NbMedicament = 0 Or ModeForm = 3 Then Return False
        MajOrdonnance(Ordonnance)
        ' A standard prescription takes the name typed in the standard list; an empty box keeps
        ' the current name.
        If Ordonnance.FlgStandard And COrdoStandard.Text <> "" Then Ordonnance.NomOrdo = COrdoStandard.Text
        If Not TransfertOrdonnanceMemoireBase(Ordonnance) Then Return False
        ' Cleared only once the write has succeeded.
        Ordonnance.FlgOrdoAValiderALaSortie = False
        If FlgApresImpression Then
            InitOrdonnanceTraitement(Me, OrdonnanceTraitement, patient, FlgToutesLesAlertes.Checked)
            CalculInteractionsOrdonnance(Me, OrdonnanceTraitement, patient)
        End If
        Feuille.Refresh()
        MajBoutonsFrm()
        Return True
    End Function

    Private Sub ImprimOrdonnance_new_main(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        ImprimOrdonnance_new(ev, False)
    End Sub

    Private Sub ImprimOrdonnance_new_duplicata(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        ImprimOrdonnance_new(ev, True)
    End Sub

    ' Une page de l'ordonnance : en-tête (ALD tant qu'il reste des médicaments ALD), médicaments,
    ' renouvellement et bas de page ; la page suivante reprend au médicament pt_nald.
    Private Sub ImprimOrdonnance_new(ByVal ev As PrintPageEventArgs, ByVal duplicata As Boolean)
        Dim graphic As Graphics = ev.Graphics
        Dim i As Short
        Dim HauteurMax As Single
        Dim police As New Font(Imprimante.FontName, 10 * Imprimante.zoom, FontStyle.Regular)

        ' debutImpression is True at the start of a job and set again after the last page, so each
        ' job restarts at the first drug.
        If debutImpression Then
            pt_nald = 0
            debutImpression = False
        End If
        ImprimanteUtil.printerFont = police
        ImprimanteUtil.printerX = 0
        ImprimanteUtil.printerY = 0
        ' A page is an ALD page while pt_nald is still inside the ALD block; ALD and other drugs
        ' never share a page.
        Dim ald As Boolean = pt_nald < OrdonnanceEnCours.NbAld
        imprime_entete_new(ev, graphic, IIf(ald, "ald", "non_ald"), VB6.Format(OrdonnanceEnCours.DatePrescription, "dd/mm/yyyy"), Imprimante, police, cbSansEntete.Checked)
        ImprimanteUtil.printerX = 0
        If duplicata Then
            ' DUPLICATA is printed in bold on the duplicate copy only.
            ImprimanteUtil.printerFont = New Font(police, FontStyle.Bold)
            ImprimeChaineNewPrinter(ev, graphic, "DUPLICATA", Imprimante, False, 0, 0, 0, True)
        End If
        impri_renou_new(ev, graphic, Imprimante, OrdonnanceEnCours.NbRenouvellement)
        ImprimanteUtil.printerY = ImprimanteUtil.printerY + 200
        ' HauteurMax keeps 1500 above the bottom margin for the footer.
        HauteurMax = Imprimante.HauteurPapier - Imprimante.MargeBas - 1500

        estFlgLie = False
        estFlgSuivant = False
        For i = pt_nald To OrdonnanceEnCours.NbMedicament - 1
            ' Un médicament commencé plus bas que la marge passe à la page suivante.
            If ImprimanteUtil.printerY > HauteurMax And i > pt_nald Then Exit For
            ' An ALD page stops at the end of the ALD block.
            If ald And i = OrdonnanceEnCours.NbAld Then Exit For
            dernierMedicament = (i = OrdonnanceEnCours.NbMedicament - 1)
            TransfertMedicamentMemoireEcranOrdonnance_new(ev, graphic, OrdonnanceEnCours.Medicament(i), 0, 0, &H808080, False, 0)
        Next
        ' After the loop, i is the first drug not printed, or NbMedicament when all were: with 2
        ' ALD and 3 other drugs that fit, page 1 prints 0 and 1 and page 2 starts at 2.
        pt_nald = i
        ' The footer sits at the bottom margin whatever height the drugs reached.
        bas_page_new(ev, Imprimante, 0, ImprimanteUtil._TwipsToPixelsY(Imprimante.HauteurPapier - Imprimante.MargeBas), False, impressionPourDMP)
        ' HasMorePages makes PrintDocument call this page handler again for the rest.
        ev.HasMorePages = pt_nald < OrdonnanceEnCours.NbMedicament
        ' Rearmed for the next job.
        If Not ev.HasMorePages Then debutImpression = True
    End Sub

#End Region

#Region "ePrescription"

    ' Les boutons des lignes modifiées ou exécutées par le pharmacien sont ôtés de la feuille.
    Private Sub clearBtModificationsEPrescription()
        For Each bt As PictureBox In listeBtModification
            If bt IsNot Nothing Then
                ' Detached from the sheet before disposal.
                bt.Parent = Nothing
                bt.Dispose()
            End If
        Next
        listeBtModification.Clear()
        listeYbtModification.Clear()
        boutonPaint = False
    End Sub

    ' Un bouton par ligne que le pharmacien a modifiée ou exécutée ; un clic montre ce qui a été
    ' fait. Feuille_Paint les place à la hauteur de leur ligne.
    Private Sub chargerModificationsExecutionEPrescription()
        Dim i As Integer
        clearBtModificationsEPrescription()
        For i = 0 To lignesModifications.Count - 1
            Dim modif As Object = lignesModifications(i)
            Dim exec As Object = Nothing
            If i < lignesExecution.Count Then exec = lignesExecution(i)
            ' Lines with neither get a Nothing placeholder, so index i in both lists stays line i,
            ' as the button's Tag expects.
            If modif Is Nothing And exec Is Nothing Then
                listeBtModification.Add(Nothing)
                listeYbtModification.Add(0)
                Continue For
            End If
            Dim bt As New PictureBox
            bt.Size = New Size(14, 14)
            ' Orange when the pharmacist modified the line, which takes precedence; light green
            ' when it was only delivered.
            bt.BackColor = IIf(modif IsNot Nothing, Color.Orange, Color.LightGreen)
            bt.Cursor = Cursors.Hand
            bt.Tag = i
            ToolTip1.SetToolTip(bt, IIf(modif IsNot Nothing, "Ligne modifiée par le pharmacien", "Ligne délivrée"))
            AddHandler bt.Click, AddressOf btModificationEPrescription_Click
            Dim y As Single = 0
            ' y is the line's stored Top; lines beyond the sheet's count sit at 0.
            If i < OrdonnanceEnCours.NbMedicament Then y = OrdonnanceEnCours.Medicament(i).Top
            ' Buttons sit 20 pixels from the sheet's right edge.
            bt.Location = New Point(Feuille.Width - 20, CInt(y))
            listeBtModification.Add(bt)
            listeYbtModification.Add(y)
        Next
    End Sub

    Private Sub btModificationEPrescription_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The Tag holds the line index.
        Dim i As Integer = CInt(sender.Tag)
        Dim s As String = ""
        Dim modif As Object = lignesModifications(i)
        If modif IsNot Nothing Then
            s = "Modifiée le " & CStr(modif.dateModification) & CrLf & "Motif : " & CStr(modif.motif) & " " & CStr(modif.sousMotif) & CrLf
            If modif.executant IsNot Nothing Then s = s & "Par : " & CStr(modif.executant.nomExecutant) & " " & CStr(modif.executant.prenomExecutant) & CrLf
            If modif.note IsNot Nothing Then s = s & CStr(modif.note) & CrLf
        End If
        ' Delivery is reported whether or not the line was also modified.
        If i < lignesExecution.Count AndAlso lignesExecution(i) IsNot Nothing Then s = s & "Ligne délivrée" & CrLf
        MsgBox(s, MsgBoxStyle.Information, "ePrescription")
    End Sub

    ' Une ePrescription choisie dans la recherche devient l'ordonnance en cours.
    Public Sub chargerEPrescriptionMethode(ByRef infoPrescription As ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR, ByRef INFOMODIFICATION() As ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF, ByRef INFOEXECUTION() As ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC)
        ' The ePrescription replaces the whole prescription in progress.
        OrdonnanceEnCours = chargerEPrescription(infoPrescription, INFOMODIFICATION, INFOEXECUTION)
        OrdonnanceEnCours.FlgEnCours = True
        MedicamentEnCours = RazMedicament()
        EtatFeuille = IdEtatFeuilleRepos
        ' Line buttons are rebuilt for the new prescription before it is painted.
        chargerModificationsExecutionEPrescription()
        CalculInteractionsOrdonnance(Me, OrdonnanceTraitement, patient)
        TransfertMedicamentMemoireEcran(MedicamentEnCours)
        Feuille.Refresh()
        MajBoutonsFrm()
    End Sub

#End Region

End Class
