''' <summary>
''' The INI editor's jobs, driven as a user would: the window opened on an INI file, a node
''' chosen in the tree, a key pressed, the dialog answered; then the file it wrote is read.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class EditeurIniTests

    Private dossier As String
    Private fichier As String
    Private fenetre As Form
    Private arbre As TreeView
    ''' <summary>
    ''' Answers are queued for the modal dialogs. The timer fires on the UI message loop, which
    ''' keeps running inside a modal dialog, so an answer is typed while the key handler is still
    ''' blocked waiting on it.
    ''' </summary>
    Private reponses As New Queue(Of String)
    Private WithEvents minuterie As New Timer With {.Interval = 200}

    <SetUp>
    Public Sub OuvrirFenetre()
        ' A GUID-named folder keeps each test's file apart; Fermer deletes it recursively.
        dossier = Path.Combine(Path.GetTempPath(), "talsaria_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        fichier = Path.Combine(dossier, "essai.ini")
        ' Two sections with three keys in all. Section() reads this file back after the editor
        ' writes it.
        File.WriteAllText(fichier, "[General]" & vbCrLf & "Nom=Cabinet" & vbCrLf & "Port=80" & vbCrLf & "[Lecteur]" & vbCrLf & "lecteurId=3" & vbCrLf)
        ' The program takes the file from its command line into curfile; here it is given directly.
        Dim t As Type = Type.GetType("TalsaRia.frmEditeurIni, TalsaRia", True)
        fenetre = CType(Activator.CreateInstance(t), Form)
        ' curfile must be set before Show, because the load that fills the tree reads it then.
        t.GetField("curfile", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(fenetre, fichier)
        fenetre.Show()
        Application.DoEvents()
        ' The tree is reached through its property, which the form exposes for the control.
        arbre = CType(t.GetProperty("TreeView1").GetValue(fenetre), TreeView)
    End Sub

    <TearDown>
    Public Sub Fermer()
        ' The timer is stopped and the queue cleared first, so an unused answer cannot reach a
        ' dialog opened while the window closes.
        minuterie.Stop()
        reponses.Clear()
        fenetre.Close()
        fenetre.Dispose()
        Directory.Delete(dossier, True)
    End Sub

    ' ---- a user's gestures ----

    ' A key is reached as a user does: its section opened first, then the key clicked.
    Private Sub Choisir(ByVal texte As String)
        Dim n As TreeNode = Noeud(arbre.Nodes, texte)
        Assert.That(n, [Is].Not.Null, "noeud " & texte)
        ' The parent is expanded and messages are pumped before selecting, as a user would open
        ' the section. Setting SelectedNode then raises the tree's selection events.
        If n.Parent IsNot Nothing Then n.Parent.Expand()
        Application.DoEvents()
        arbre.SelectedNode = n
        Assert.That(arbre.SelectedNode, [Is].SameAs(n))
    End Sub

    ''' <summary>
    ''' A depth-first search by exact text over every level. With duplicate texts, the first node in
    ''' tree order wins, and Nothing is returned when no node matches.
    ''' </summary>
    Private Function Noeud(ByVal noeuds As TreeNodeCollection, ByVal texte As String) As TreeNode
        For Each n As TreeNode In noeuds
            If n.Text = texte Then Return n
            Dim trouve As TreeNode = Noeud(n.Nodes, texte)
            If trouve IsNot Nothing Then Return trouve
        Next
        Return Nothing
    End Function

    Private Sub Touche(ByVal k As Keys)
        ' OnKeyDown is protected, so it is invoked by reflection to raise the tree's KeyDown
        ' without a real keystroke.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(arbre, {New KeyEventArgs(k)})
    End Sub

    Private Sub Entree()
        ' Enter is sent as a KeyPress with character 13, not as a KeyDown, so it reaches KeyPress
        ' handlers.
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(arbre, {New KeyPressEventArgs(ChrW(13))})
    End Sub

    ' The next dialog gets this answer: typed into an input box, or "Yes" to a question.
    Private Sub Repondre(ByVal texte As String)
        reponses.Enqueue(texte)
        minuterie.Start()
    End Sub

    Private Sub minuterie_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles minuterie.Tick
        ' OpenForms is copied because clicking a dialog's button closes it and changes the
        ' collection during the loop.
        For Each dialogue As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If dialogue Is fenetre OrElse reponses.Count = 0 Then Continue For
            Dim boutons = dialogue.Controls.OfType(Of Button)().ToList()
            Dim saisie = dialogue.Controls.OfType(Of TextBox)().FirstOrDefault()
            Dim reponse As String = reponses.Dequeue()
            ' A TextBox means an input box, so the answer is typed and OK is clicked. Otherwise
            ' the dialog is a question, and Yes or Oui is clicked with the & accelerator removed.
            ' First throws when no such button exists.
            If saisie IsNot Nothing Then
                saisie.Text = reponse
                boutons.First(Function(b) b.DialogResult = DialogResult.OK).PerformClick()
            Else
                boutons.First(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "Oui").PerformClick()
            End If
            ' Only one answer is given per tick, and the timer stops once the queue is empty.
            If reponses.Count = 0 Then minuterie.Stop()
            Exit For
        Next
    End Sub

    ' The lines of one section of the file as written.
    Private Function Section(ByVal nom As String) As List(Of String)
        Dim res As New List(Of String)
        Dim dedans As Boolean = False
        For Each ligne As String In File.ReadAllLines(fichier)
            ' Each header line switches dedans on or off, and lines are trimmed with blanks
            ' dropped. On the initial file, Section("General") gives Nom=Cabinet and Port=80.
            If ligne.StartsWith("[") Then
                dedans = (ligne.Trim() = "[" & nom & "]")
            ElseIf dedans AndAlso ligne.Trim() <> "" Then
                res.Add(ligne.Trim())
            End If
        Next
        Return res
    End Function

    ' ---- the jobs ----

    <Test>
    Public Sub AjouteUneSection()
        Choisir("(Ajout d'une section)")
        Repondre("Imprimante")
        Entree()
        ' A new section is written with a single key TalsaRia=1, and the tree shows that key under
        ' the new section's node.
        Assert.That(Section("Imprimante"), [Is].EqualTo({"TalsaRia=1"}))
        Assert.That(Noeud(arbre.Nodes, "TalsaRia=1").Parent.Text, [Is].EqualTo("Imprimante"))
    End Sub

    <Test>
    Public Sub AjouteUneCle()
        Choisir("Port=80")
        Repondre("Ville=Lyon")
        Touche(Keys.Insert)
        ' EquivalentTo ignores order, so the new key may be written anywhere in the section.
        Assert.That(Section("General"), [Is].EquivalentTo({"Nom=Cabinet", "Port=80", "Ville=Lyon"}))
        Assert.That(Noeud(arbre.Nodes, "Ville=Lyon"), [Is].Not.Null)
    End Sub

    <Test>
    Public Sub ModifieUneCle()
        Choisir("Port=80")
        Repondre("Port=8080")
        Entree()
        Assert.That(Section("General"), [Is].EquivalentTo({"Nom=Cabinet", "Port=8080"}))
        Assert.That(arbre.SelectedNode.Text, [Is].EqualTo("Port=8080"))
    End Sub

    <Test>
    Public Sub SupprimeUneCle()
        Choisir("Nom=Cabinet")
        Repondre("Oui")
        Touche(Keys.Delete)
        Assert.That(Section("General"), [Is].EqualTo({"Port=80"}))
        Assert.That(Noeud(arbre.Nodes, "Nom=Cabinet"), [Is].Null)
    End Sub

End Class
