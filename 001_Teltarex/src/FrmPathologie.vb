' A form for choosing a patient's pathology classes from a searchable tree and collecting them in
' a list. When the form is shown, factivate copies the patient's stored classes into LPatho and
' builds the tree under a root named "r". Typing in TPatho rebuilds the tree from a search.
' Clicking a collapsed node with no children loads them on demand. Leaving the tree records the
' selected node's name in IndexPatho, and the next mouse release on the list adds that node, so
' the two handlers must run in that order. BRetour writes the list back to the patient, while
' BAnnule only hides the form.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms

#Region "FrmPathologie"
Friend Class FrmPathologie
#Region "Declarations des constantes et variables"

    Private Const var_color_0 As Integer = 0
    Private Const var_color_1 As Integer = 16711680
    Private Const var_color_2 As Integer = 16711935
    Private Const var_color_3 As Integer = 255
    Dim physio As DAO.Recordset
    ''' <summary>
    ''' Name of the tree node that was selected when the tree lost focus. An empty string means
    ''' nothing is pending; LPatho_MouseUp consumes it and clears it.
    ''' </summary>
    Dim IndexPatho As String
	'Declaration des variables pour le redimentionnement des controles
	Public KEcranHorizontal As Double
	Public KEcran As Double
#End Region

#Region "Gestion des Patho"

	''' <summary>
	''' Rebuilds the tree with a single root named "r", whose children are supplied by the vidal
	''' interface, and leaves the root expanded. It also clears any pending IndexPatho.
	''' </summary>
	Public Sub InitPathologie(ByRef Arbre As System.Windows.Forms.TreeView)
		Dim Racine As System.Windows.Forms.TreeNode
		Dim Index As Short
		Dim Cur As System.Windows.Forms.Cursor
		
		' The current cursor is saved here and restored at the end, so a wait cursor shows only
		' while the tree is being filled.
		Cur = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		IndexPatho = ""
		With Arbre
			.ShowRootLines = True
			.LabelEdit = False
            If .Nodes.Count > 0 Then
                If .Nodes(0).Name <> "r0001" Then .Nodes.Clear()
            End If
			.Nodes.Clear()
			' Chargement des Pathologies
			Me.Refresh()
			If .Nodes.Count > 0 Then
				Racine = .Nodes(1)
                For Index = 2 To .Nodes.Count - 1
                    .Nodes(Index).Collapse()
                Next Index
			Else
				' The key "r" matters: Patho_NodeMouseClick loads children only when the first
				' node is named "r", and LPatho_MouseUp never adds a node named "r".
				Racine = .Nodes.Add("r", "Pathologies CIM-X")
				vidal.interface_vidal.addNodesPathologie(Racine)
			End If
			Racine.Expand()
			.Visible = True
		End With
		
		System.Windows.Forms.Cursor.Current = Cur
	End Sub
	
	Private Sub bannule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAnnule.Click
		' The caller reads tampon(0): an empty string here means cancel, and "ok" in brETOUR_Click
		' means the choice was confirmed.
		tampon(0) = ""
		Me.Hide()
	End Sub
	
	
	'Remet à zéro la pathologie
	Private Sub BRaz_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRaz.Click
		TPatho.Text = ""
		IndexPatho = ""
        ' Clears the search text and rebuilds the full tree. Clearing TPatho also raises
        ' TPatho_TextChanged, which may run a search first.
        InitPathologie(Patho)
	End Sub
	
	Private Sub TransfertPathoMemoireEcran(ByRef patient As TypePatient)
		Dim i As Short
		
		LPatho.Items.Clear()
		For i = 0 To patient.NbClassePatho - 1
            LPatho.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(patient.ClassePatho(i).LibelleClasse, patient.ClassePatho(i).NumClasse))
		Next i
	End Sub
	
	Private Sub TransfertPathoEcranMemoire(ByRef patient As TypePatient)
		Dim i As Short
		
		' When the list is empty the array is still sized to one element, so ClassePatho is never
		' left undimensioned, while NbClassePatho stays 0 and the copy loop is skipped.
		patient.NbClassePatho = LPatho.Items.Count
		If patient.NbClassePatho > 0 Then
			ReDim patient.ClassePatho(patient.NbClassePatho - 1)
		Else
			ReDim patient.ClassePatho(0)
		End If
		For i = 0 To patient.NbClassePatho - 1
            ' Each list item carries the class number as its item data and the class label as its
            ' text, the same pairing that TransfertPathoMemoireEcran writes.
            patient.ClassePatho(i).NumClasse = VB6.GetItemData(LPatho, i)
            patient.ClassePatho(i).LibelleClasse = VB6.GetItemString(LPatho, i)
		Next i
	End Sub
	
	
	'**********************************************************************************************
	'*** CallBack des différents Boutons de la fiche                                            ***
	'**********************************************************************************************
	Private Sub FrmPathologie_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		gestion_clavier(KeyCode, Me)
	End Sub
	
	Public Sub FrmPathologie_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)
	End Sub
    Public Sub FrmPathologie_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        FinFormUnload(Me)
    End Sub
    Private Sub brETOUR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BRetour.Click
        ' The list must be copied into the patient record before that record is written to the
        ' base; reversing the two calls would save the old classes.
        TransfertPathoEcranMemoire(patient)
        BBasFrmOrdonnance.TransfertPathoMemoireBase(patient)
        frmpensebete.maj_texte_pensebete()
        tampon(0) = "ok"
        Me.Hide()
    End Sub
	
	Private Sub LPatho_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles LPatho.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		GestionFontSize(LPatho, KeyCode, 2)
	End Sub
	
	Private Sub LPatho_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles LPatho.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim itmSel As Short
		
		With LPatho
			itmSel = .SelectedIndex
			' Only the Delete key with a selected item removes anything.
			If itmSel > - 1 And KeyCode = System.Windows.Forms.Keys.Delete Then
				.Items.RemoveAt(itmSel)
                ' After a removal the same position stays selected, clamped to the last item. For
                ' example, removing index 2 of 3 items leaves 2 items, so the selection moves to
                ' 1. Removing the only item gives -1, which clears the selection.
                If itmSel > .Items.Count - 1 Then itmSel = .Items.Count - 1
				.SelectedIndex = itmSel
			End If
		End With
	End Sub
	
	Private Sub LPatho_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles LPatho.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = Teleservices.ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = Teleservices.ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
        Dim IndexItm As Integer
        Dim Unnode As System.Windows.Forms.TreeNode
		
		With LPatho
            If IndexPatho.Length > 0 Then
                If IndexPatho <> "r" Then
                    ' Searches all levels for the recorded name and takes the first match.
                    Unnode = Patho.Nodes.Find(IndexPatho, True)(0)
                    ' FindStringExact matches the whole text, ignoring case. A node is skipped when
                    ' a list item already has its text.
                    If LPatho.FindStringExact(Unnode.Text) < 0 Then
                        IndexItm = .Items.Add(Unnode.Text)
                        ' The class number is the node name without its first character, read by
                        ' Val; a name such as "c0042" yields 42.
                        VB6.SetItemData(LPatho, IndexItm, Val(Mid(Unnode.Name, 2)))
                    End If
                End If
                ' Cleared so a later click in the list adds nothing until the tree is left again
                ' with a node selected.
                IndexPatho = ""
            End If
		End With
	End Sub
	
	Private Sub Patho_AfterExpand(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles Patho.AfterExpand
		
	End Sub
	
	Private Sub Patho_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Patho.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		GestionFontSize(Patho, KeyCode, 2)
	End Sub

    Private Sub Patho_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Patho.Leave
        ' The handler does nothing when no node is selected, which leaves any earlier IndexPatho
        ' in place.
        On Error Resume Next
        If Patho.SelectedNode Is Nothing Then
            Return
        End If
        IndexPatho = Patho.SelectedNode.Name
    End Sub
	
	
	Private Sub TPatho_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TPatho.TextChanged
        Dim Unnode As New System.Windows.Forms.TreeNode
		Dim Cur As System.Windows.Forms.Cursor
        ' Static, so it keeps the last searched text between calls and repeated events with the
        ' same text do not search again.
        Static Chaine As String
		
		Cur = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		IndexPatho = ""
		With Patho
            ' FlgRechercheEnCours blocks a second search from starting while DoEvents below
            ' handles further typing in a nested TextChanged.
            If Not(BBasFrmOrdonnance.FlgRechercheEnCours) And (Reduc(TPatho.Text, 0) <> Chaine) Then
                BBasFrmOrdonnance.FlgRechercheEnCours = True
                .Visible = False
                ' The search is repeated until the text box no longer differs from the searched
                ' string, so keystrokes typed during a search are included before the loop ends.
                Do
                    .Nodes.Clear()
                    Chaine = TPatho.Text
                    vidal.interface_vidal.RechercheNodesPathologie(TPatho.Text, Chaine, Unnode, Patho)
                    System.Windows.Forms.Application.DoEvents()
                Loop Until (Chaine = TPatho.Text)
                ' When the search finds nothing the tree stays hidden.
                If .Nodes.Count > 0 Then
                    Unnode.Expand()
                    .Visible = True
                End If
                BBasFrmOrdonnance.FlgRechercheEnCours = False
            End If
		End With
		System.Windows.Forms.Cursor.Current = Cur
	End Sub
	
	Private Sub TPatho_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TPatho.Click
		IndexPatho = ""
	End Sub
	

	''' <summary>
	''' Runs whenever the form loses activation; the empty string is passed to FinFormDeactivate
	''' unchanged.
	''' </summary>
	Public Sub FrmPathologie_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        FinFormDeactivate(Me, "")
	End Sub
	
	''' <summary>
	''' The three buttons stay disabled while the data and the tree load, so Return, Cancel or Reset
	''' cannot act on a half-filled list.
	''' </summary>
	Public Sub factivate()
        DebutFormActivate(Me)
        BRetour.Enabled = False
        BAnnule.Enabled = False
        BRaz.Enabled = False
        Me.Refresh()
        '****************************************************************************************
        '*** On recupere les donnees Patients en memoire pour les mettres a l ecran
        '****************************************************************************************
        BBasFrmOrdonnance.TransfertPathoBaseMemoire(patient)
        TransfertPathoMemoireEcran(patient)
        Me.BringToFront()
        Me.Refresh()
        InitPathologie(Patho)
        FinFormActivate(Me, False)
        BRetour.Enabled = True
        BAnnule.Enabled = True
        BRaz.Enabled = True
	End Sub
    Private Sub FrmPathologie_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' factivate runs each time the form is first shown.
        factivate()
    End Sub
	
    Private Sub Patho_NodeMouseClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles Patho.NodeMouseClick
        Dim TmpNode As Object

        ' Only clicks on collapsed nodes can trigger loading; clicks on expanded nodes do nothing.
        Select Case e.Node.IsExpanded
            Case True

            Case False
                Dim Cur As System.Windows.Forms.Cursor

                Cur = System.Windows.Forms.Cursor.Current
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


                If Patho.Nodes(0).Name = "r" Then
                    ' Children are fetched only when the node has none yet, so each node is loaded
                    ' at most once unless the tree is rebuilt.
                    If e.Node.GetNodeCount(False) = 0 Then
                        vidal.interface_vidal.OpenNodePathologie(e.Node.Name, Patho)
                    Else
                        TmpNode = e.Node.FirstNode
                    End If
                End If

                System.Windows.Forms.Cursor.Current = Cur
        End Select
    End Sub
#End region
End Class
#end region
