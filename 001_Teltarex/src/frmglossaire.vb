Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Abrégé-glossaire. Chaque champ de saisie déclare en entrant (mode 7) son glossaire
''' (num_glossaire) et son sous-glossaire ; Inser (ou 149) sans modificateur remplace le mot
''' avant le curseur par le texte de l'abrégé de ce nom (glossaire de baseloc, les abrégés de
''' sous-glossaire 0 servant à tout le glossaire), ou par la pathologie CIM-10 choisie pour
''' l'origine Cim10 : codeRet rend alors son code. La fenêtre, affichée par F12 (maj_glossaire),
''' suit le champ actif et liste les abrégés du glossaire. Modes : 1 touche enfoncée, 2 touche
''' relâchée, 3 dépôt, 4 et 5 souris, 6 sortie du champ, 7 entrée dans le champ.
''' </summary>
Partial Friend Class frmglossaire

    Public Enum ebaseOrigine
        User = 0
        Vaccin = 1
        Cim10 = 2
        CCAM = 3
    End Enum

    ''' <summary>
    ''' Code de l'élément inséré (code CIM-10 pour l'origine Cim10), "" sinon.
    ''' </summary>
    Public codeRet As String = ""

    Private Class ElementGlossaire
        Public num As Integer
        Public nom As String
        Public texte As String
        Public code As String
        Public Overrides Function ToString() As String
            Return nom
        End Function
    End Class

    Private controleCourant As Object
    Private origineCourante As ebaseOrigine = ebaseOrigine.User
    Private decalage As Integer
    Private masque As Boolean
    ' Fenêtre ouverte pour choisir un élément parmi plusieurs (ShowDialog), et le choix fait.
    Private modeChoix As Boolean
    Private choix As ElementGlossaire

    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return Not modeChoix
        End Get
    End Property

    Public Sub GestionGlossaire(ByVal Controle As Object, ByRef KeyCode As Short, ByVal Shift As Short, ByVal Mode As Short, Optional ByVal DecalageY As Object = Nothing, Optional ByVal Reserve As Object = Nothing, Optional ByVal Origine As ebaseOrigine = ebaseOrigine.User)
        If Controle Is Nothing Then Exit Sub
        controleCourant = Controle
        origineCourante = Origine
        Select Case Mode
            Case 7
                ' Un champ qui prend la main : l'écran est actif, le glossaire n'est plus masqué.
                masque = False
                If KeyCode <> 0 Then
                    NumGlossaireMem = Math.Abs(KeyCode)
                    NumSousGlossaireMem = Shift
                End If
                decalage = 0
                If DecalageY IsNot Nothing Then decalage = Teleservices.ImprimanteUtil._TwipsToPixelsY(CInt(DecalageY))
                If FlgGlossaireActif And Not masque Then Affiche()
            Case 1
                If (KeyCode = Keys.Insert Or KeyCode = 149) And Shift = 0 Then
                    Developpe()
                    KeyCode = 0
                End If
            Case 2, 5
                If Visible Then ChargeListe(MotAvantCurseur(Nothing))
            Case 3
                If Visible And liste.SelectedIndex >= 0 Then Insere(CType(liste.SelectedItem, ElementGlossaire))
        End Select
    End Sub

    ''' <summary>
    ''' -2 affiche le glossaire et -1 le retire (choix de l'utilisateur) ; -5 le masque le
    ''' temps d'un écran, -6 le rend, -7 le retire et le masque.
    ''' </summary>
    Public Sub maj_glossaire(ByVal IdGlossaire As Short, Optional ByVal Reserve As Short = 0)
        If frm_mdi_courante Is Nothing Then Exit Sub
        Select Case IdGlossaire
            Case -2
                FlgGlossaireActif = True
                masque = False
            Case -1
                FlgGlossaireActif = False
            Case -7
                FlgGlossaireActif = False
                masque = True
            Case -5
                masque = True
            Case -6
                masque = False
            Case Else
                Exit Sub
        End Select
        If FlgGlossaireActif And Not masque Then
            Affiche()
        ElseIf Visible Then
            Me.Hide()
        End If
        FrmMdi.maj_outil(14, "menu_outil_glossaire", FlgGlossaireActif)
    End Sub

    ''' <summary>
    ''' Début de glisser d'un élément de liste vers le mémo (souris enfoncée, mode 4).
    ''' </summary>
    Public Sub gestion_list(ByVal ListeSource As Object, ByRef KeyCode As Short, ByVal Button As Short, ByVal Mode As Short)
        If Mode = 4 And Button = 1 AndAlso ListeSource.SelectedIndex >= 0 Then frmpensebete.pensebete_drag = CStr(ListeSource.Text)
    End Sub

    Private Sub Affiche()
        If controleCourant Is Nothing AndAlso FrmMdi.ActiveMdiChild IsNot Nothing Then
            If TypeOf FrmMdi.ActiveMdiChild.ActiveControl Is TextBoxBase Then controleCourant = FrmMdi.ActiveMdiChild.ActiveControl
        End If
        lglossaire.Text = TitreGlossaire()
        ChargeListe("")
        If TypeOf controleCourant Is Control AndAlso CType(controleCourant, Control).IsHandleCreated Then
            Dim c As Control = CType(controleCourant, Control)
            Dim p As Point = c.PointToScreen(New Point(0, c.Height + decalage))
            Dim ecran As Rectangle = Screen.FromControl(c).WorkingArea
            If p.Y + Height > ecran.Bottom Then p.Y = c.PointToScreen(Point.Empty).Y - Height
            Location = New Point(Math.Max(ecran.Left, Math.Min(p.X, ecran.Right - Width)), Math.Max(ecran.Top, p.Y))
        End If
        If Not Visible Then Me.Show()
    End Sub

    Private Function TitreGlossaire() As String
        Dim s As String = "Glossaire " & NumGlossaireMem
        If TbGlossaireTitre Is Nothing Then Teleservices.BaseUtil.OuvertureTable(db_com, TbGlossaireTitre, "glossaire_titre", 0, False, "")
        If TbGlossaireTitre Is Nothing Then Return s
        ' Onze titres par glossaire : le sien puis ceux de ses sous-glossaires 1 à 10.
        If SelEnrTb(11 * (NumGlossaireMem - 1) + 1, TbGlossaireTitre, IdErreurSelEnrTb, "") Then s = BasChaine.Reduc(TbGlossaireTitre.Fields("texte").Value, 0)
        If NumSousGlossaireMem > 0 AndAlso SelEnrTb(11 * (NumGlossaireMem - 1) + NumSousGlossaireMem + 1, TbGlossaireTitre, IdErreurSelEnrTb, "") Then s &= " / " & BasChaine.Reduc(TbGlossaireTitre.Fields("texte").Value, 0)
        Return s
    End Function

    ''' <summary>
    ''' Eléments dont le nom commence par Debut : abrégés du glossaire courant, ou pathologies
    ''' CIM-10 pour l'origine Cim10.
    ''' </summary>
    Private Function Recherche(ByVal Debut As String) As List(Of ElementGlossaire)
        Dim res As New List(Of ElementGlossaire)
        If origineCourante = ebaseOrigine.Cim10 Then
            If Debut = "" Then Return res
            Dim l As New ListBox
            vidal.interface_vidal.RecherchePathologieParLibelle(Debut, l, 0, 50)
            For i As Integer = 0 To l.Items.Count - 1
                Dim id As Integer = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(l, i)
                res.Add(New ElementGlossaire With {.num = id, .nom = l.Items(i).ToString(), .texte = l.Items(i).ToString(), .code = vidal.interface_vidal.getCim10ParId(id)})
            Next
            Return res
        End If
        Dim qd As DAO.QueryDef = db_loc.CreateQueryDef("", "PARAMETERS pG Short, pS Short, pNom Text (255); SELECT num, nom, texte FROM glossaire WHERE num_glossaire = pG AND (num_sous_glossaire = pS OR num_sous_glossaire = 0) AND nom LIKE pNom ORDER BY nom")
        qd.Parameters("pG").Value = NumGlossaireMem
        qd.Parameters("pS").Value = NumSousGlossaireMem
        qd.Parameters("pNom").Value = SqlCtrlLike(Debut, False) & "*"
        Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
        Do While Not rs.EOF
            res.Add(New ElementGlossaire With {.num = rs.Fields("num").Value, .nom = BasChaine.Reduc(rs.Fields("nom").Value, 0), .texte = BasChaine.Reduc(rs.Fields("texte").Value, 0), .code = ""})
            rs.MoveNext()
        Loop
        rs.Close()
        Return res
    End Function

    Private Sub ChargeListe(ByVal Debut As String)
        liste.BeginUpdate()
        liste.Items.Clear()
        For Each el As ElementGlossaire In Recherche(Debut)
            liste.Items.Add(el)
        Next
        liste.EndUpdate()
        If liste.Items.Count > 0 Then liste.SelectedIndex = 0 Else apercu.Text = ""
    End Sub

    ' Mot qui précède le curseur dans le champ courant ; Debut reçoit sa position.
    Private Function MotAvantCurseur(ByRef Debut As Object) As String
        If controleCourant Is Nothing Then Return ""
        Dim s As String = CStr(controleCourant.Text)
        Dim fin As Integer = Math.Min(CInt(controleCourant.SelectionStart), s.Length)
        Dim i As Integer = fin
        Do While i > 0 AndAlso Not Char.IsWhiteSpace(s(i - 1))
            i -= 1
        Loop
        Debut = i
        Return s.Substring(i, fin - i)
    End Function

    ''' <summary>
    ''' Inser dans un champ : l'abrégé du nom exact, sinon le seul qui commence par le mot, sinon
    ''' celui qu'on choisit dans la liste.
    ''' </summary>
    Private Sub Developpe()
        codeRet = ""
        Dim mot As String = MotAvantCurseur(Nothing)
        If mot = "" Then Exit Sub
        Dim candidats As List(Of ElementGlossaire) = Recherche(mot)
        Dim el As ElementGlossaire = candidats.Find(Function(c) String.Compare(c.nom, mot, True) = 0)
        If el Is Nothing And candidats.Count = 1 Then el = candidats(0)
        If el Is Nothing And candidats.Count > 1 Then el = Choisir(candidats)
        If el Is Nothing Then
            If candidats.Count = 0 Then Beep()
            Exit Sub
        End If
        Insere(el)
    End Sub

    Private Function Choisir(ByVal candidats As List(Of ElementGlossaire)) As ElementGlossaire
        Using f As New frmglossaire
            f.modeChoix = True
            f.lglossaire.Text = "Choisissez l'élément à insérer"
            f.modifier.Visible = False
            f.nouveau.Visible = False
            f.fermer.Text = "Annuler"
            f.AcceptButton = f.inserer
            f.CancelButton = f.fermer
            f.StartPosition = FormStartPosition.CenterScreen
            For Each c As ElementGlossaire In candidats
                f.liste.Items.Add(c)
            Next
            f.liste.SelectedIndex = 0
            f.ShowDialog()
            Return f.choix
        End Using
    End Function

    ' Remplace le mot avant le curseur par le texte de l'élément (inséré au curseur quand le mot
    ' n'est pas le début de son nom).
    Private Sub Insere(ByVal el As ElementGlossaire)
        If el Is Nothing Or controleCourant Is Nothing Then Exit Sub
        Dim debut As Object = 0
        Dim mot As String = MotAvantCurseur(debut)
        If mot <> "" AndAlso el.nom.StartsWith(mot, StringComparison.CurrentCultureIgnoreCase) Then
            controleCourant.SelectionStart = CInt(debut)
            controleCourant.SelectionLength = mot.Length
        End If
        controleCourant.SelectedText = el.texte
        codeRet = el.code
    End Sub

    Private Sub liste_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles liste.SelectedIndexChanged
        If liste.SelectedIndex >= 0 Then apercu.Text = CType(liste.SelectedItem, ElementGlossaire).texte
        modifier.Enabled = liste.SelectedIndex >= 0 And origineCourante <> ebaseOrigine.Cim10
    End Sub

    Private Sub inserer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles inserer.Click, liste.DoubleClick
        If liste.SelectedIndex < 0 Then Exit Sub
        If modeChoix Then
            choix = CType(liste.SelectedItem, ElementGlossaire)
            Me.Close()
        Else
            Insere(CType(liste.SelectedItem, ElementGlossaire))
            If TypeOf controleCourant Is Control Then CType(controleCourant, Control).Focus()
        End If
    End Sub

    ' Fiche d'un abrégé (frminsertglossaire) : tampon(1) son numéro (0 pour un nouveau),
    ' tampon(2) le texte proposé.
    Private Sub Edition(ByVal num As Integer, ByVal texte As String)
        If TbGlossaire Is Nothing Then Teleservices.BaseUtil.OuvertureTable(db_loc, TbGlossaire, "glossaire", 0, False, "")
        tampon(1) = num
        tampon(2) = texte
        AffichageFrm(frminsertglossaire, Nothing, False)
        maj_glossaire(-6, 0)
        ChargeListe("")
    End Sub

    Private Sub modifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles modifier.Click
        If liste.SelectedIndex < 0 Then Exit Sub
        Dim el As ElementGlossaire = CType(liste.SelectedItem, ElementGlossaire)
        Edition(el.num, el.texte)
    End Sub

    Private Sub nouveau_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles nouveau.Click
        Dim texte As String = ""
        If controleCourant IsNot Nothing Then texte = CStr(controleCourant.SelectedText)
        Edition(0, texte)
    End Sub

    Private Sub fermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fermer.Click
        If modeChoix Then
            choix = Nothing
            Me.Close()
        Else
            maj_glossaire(-1, 0)
        End If
    End Sub

End Class
