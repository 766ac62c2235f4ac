' Shows an INI file as a tree and edits it in place. The tree has a top "(Ajout d'une section)"
' node named ROOT, top-level section nodes named S000001, S000002 and so on, and a node for each
' non-blank line, named V000001 and so on. The Load handler finds the file and stores it in
' curfile, then LoadFile parses it. Every edit (double-click or Enter through AjouterCle, Insert,
' Delete) writes straight to disk with WritePrivateProfileString. LoadFile then rebuilds the whole
' tree and reselects the node that matches the previous selection.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmEditeurIni
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Path of the edited file, set once in the Load handler and used by every write and reload.
	''' </summary>
	Dim curfile As String
	
    ' fichier à charger
    Public Sub LoadFile(ByRef file As String)
        Dim ind As Short
        Dim x3 As String
        Dim ns As Integer
        Dim nv As Integer
        Dim ctrlr As System.Windows.Forms.TreeNode

        Dim ss As String = ""
        Dim ssection As String = ""
        Dim sskey As String = ""
        ctrlr = Nothing
        ' The selection is saved as a section and key pair because every node is about to be
        ' destroyed; e.g. "Port=80" under section Net gives ssection "Net" and sskey "Port", a
        ' selected section gives ssection NO_CURRENT and sskey set to its name, and no selection
        ' gives NO_CURRENT for both.
        If TreeView1.SelectedNode IsNot Nothing Then
            If TreeView1.SelectedNode.Parent IsNot Nothing Then
                ssection = TreeView1.SelectedNode.Parent.Text
                ind = InStr(TreeView1.SelectedNode.Text, "=")
                ' ind > 1 needs at least one character before "=", so lines such as "=x" or ";
                ' note" give no key to restore.
                If ind > 1 Then
                    sskey = Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Text, ind - 1)
                Else
                    sskey = "NO_CURRENT"
                End If
            Else
                ssection = "NO_CURRENT"
                sskey = TreeView1.SelectedNode.Text
            End If
        Else
            ssection = "NO_CURRENT"
            sskey = "NO_CURRENT"
        End If
        ' The tree is hidden while it is cleared and refilled, and shown again at fin.
        TreeView1.Visible = False
        TreeView1.Nodes.Clear()
        FileOpen(1, file, OpenMode.Binary)
        ' ROOT is added first, so it is always top-level node 0, and sections follow it in file
        ' order.
        TreeView1.Nodes.Add("ROOT", "(Ajout d'une section)")
        nv = 0
        While Not (EOF(1))
            ' A read error jumps to fin, which still shows the tree, restores the selection and
            ' closes file 1.
            On Error GoTo fin
            x3 = LineInput(1)
            On Error GoTo 0
            x3 = Trim(x3)
            If Microsoft.VisualBasic.Left(x3, 1) = "[" Then
                ns = ns + 1
                ' Drops the first and last characters, e.g. "[Net]" gives "Net"; the section name
                ' is whatever lies between them.
                ss = Mid(x3, 2, Len(x3) - 2)
                If TreeView1.Nodes.Find("ROOT", True)(0).Parent IsNot Nothing Then
                    TreeView1.Nodes.Find("ROOT", True)(0).Parent.Nodes.Add("S" & VB6.Format(ns, "000000"), ss)
                Else
                    TreeView1.Nodes.Add("S" & VB6.Format(ns, "000000"), ss)
                End If
                ' Restores a section selection: this applies only when the previous selection was
                ' a section with this name.
                If sskey = ss And ssection = "NO_CURRENT" Then
                    ctrlr = TreeView1.Nodes.Item("S" & VB6.Format(ns, "000000"))
                End If
            Else
                ' Blank lines are skipped, but every other line, comment lines included, becomes a
                ' V node; nv counts across the whole file, so V names never repeat between
                ' sections.
                If x3 <> "" Then
                    nv = nv + 1
                    ' ns stays 0 until the first section header, so lines before any section
                    ' become top-level nodes.
                    If ns Then
                        If TreeView1.Nodes.Find("S" & Format(ns, "000000"), True).Length > 0 Then
                            TreeView1.Nodes.Find("S" & Format(ns, "000000"), True)(0).Nodes.Add("V" & Format(nv, "000000"), x3)
                        Else
                            MsgBox("section non trouvee pour " & x3)
                        End If
                        ' This is a prefix test, so sskey "Port" also matches "Portal=1"; each
                        ' match overwrites ctrlr, so the last matching line in the section is
                        ' selected.
                        If ssection = ss And sskey = Microsoft.VisualBasic.Left(x3, Len(sskey)) Then
                            If TreeView1.Nodes.Find("V" & VB6.Format(nv, "000000"), True).Length > 0 Then
                                ctrlr = TreeView1.Nodes.Find("V" & VB6.Format(nv, "000000"), True)(0)
                            End If
                        End If
                    Else
                        If TreeView1.Nodes.Find("ROOT", True)(0).Parent IsNot Nothing Then
                            TreeView1.Nodes.Find("ROOT", True)(0).Parent.Nodes.Add("V" & VB6.Format(nv, "000000"), x3)
                        Else
                            TreeView1.Nodes.Add("V" & VB6.Format(nv, "000000"), x3)
                        End If
                    End If
                End If
            End If
        End While
        fin:
        ' From here, errors while selecting or closing are ignored so the tree is always made
        ' visible again.
        On Error Resume Next
        TreeView1.Visible = True
        If ctrlr IsNot Nothing Then
            ctrlr.EnsureVisible()
            TreeView1.SelectedNode = ctrlr
        End If
        FileClose(1)
        Exit Sub
    End Sub
	Private Sub frmEditeurIni_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' The command line is tried first as a path as given, then relative to the Windows
		' directory; if neither exists, curfile stays "" and the open dialog is shown.
		If Microsoft.VisualBasic.Command <> "" Then
			If Dir(Microsoft.VisualBasic.Command) = "" Then
				If Dir(DossierWindows() & "\" & Microsoft.VisualBasic.Command) <> "" Then
					curfile = DossierWindows() & "\" & Microsoft.VisualBasic.Command
				End If
			Else
				curfile = Microsoft.VisualBasic.Command
			End If
		End If
		
		If curfile = "" Then
			With CommonDialog1Open
				.Title = "Sélectionnez le fichier INI à éditer"
				.Filter = "Fichier INI (*.ini)|*.ini|IxraNix (fisim*.ini)|fisim*.ini|TransCAM (tc*.ini,fisisv*.ini,transcam*.ini)|tc*.ini;fisisv*.ini;transcam*.ini|Tous (*.*)|*.*"
				.InitialDirectory = DossierWindows()
				.ShowDialog()
				' Cancelling the dialog leaves FileName empty and ends the application.
				If .FileName = "" Then
					End
				Else
					curfile = .FileName
				End If
			End With
		End If
		
		Me.Text = Me.Text & " - " & curfile
		
		LoadFile(curfile)
		
	End Sub
	
	' changement de taille fenetre
	Private Sub frmEditeurIni_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' The tree always fills the whole client area.
		TreeView1.Left = 0
		TreeView1.Top = 0
		TreeView1.Width = Me.ClientRectangle.Width
		TreeView1.Height = Me.ClientRectangle.Height
	End Sub
	
	Private Sub TreeView1_AfterCollapse(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCollapse
        Dim Node As System.Windows.Forms.TreeNode = eventArgs.Node

        ' Selecting the node that was expanded or collapsed makes the key handlers and AjouterCle
        ' act on it.
        TreeView1.SelectedNode = Node
	End Sub
	
	Private Sub TreeView1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TreeView1.DoubleClick
		AjouterCle()
	End Sub
	
	Private Sub TreeView1_AfterExpand(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterExpand
        Dim Node As System.Windows.Forms.TreeNode = eventArgs.Node

        TreeView1.SelectedNode = Node
	End Sub
	
	' touches sectionnelles
	Private Sub TreeView1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim ok As Integer
        Dim s2 As String
        Dim ind As Integer

		' Numeric minus or F5 reloads from disk; Nodes.Item(1) is the first top-level node after
		' ROOT.
		If KeyCode = System.Windows.Forms.Keys.Subtract Or KeyCode = System.Windows.Forms.Keys.F5 Then
			TreeView1.Nodes.Item(1).EnsureVisible()
			LoadFile(curfile)
		ElseIf KeyCode = System.Windows.Forms.Keys.Add Then 
            TreeView1.Visible = False
            ' ExpandAll runs on each top-level node, so every section is opened.
            For Each Node As System.Windows.Forms.TreeNode In TreeView1.Nodes
                Node.ExpandAll()
            Next Node
			TreeView1.Visible = True
			TreeView1.Nodes.Item(1).EnsureVisible()
		ElseIf KeyCode = System.Windows.Forms.Keys.Delete Then 
			If Not (TreeView1.SelectedNode.Parent Is Nothing) Then
				' Deletion applies only to a line node inside a section; top-level nodes have no
				' parent and are excluded by the test above.
				If Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Name, 1) = "V" And Not (TreeView1.SelectedNode.Parent.Name = "ROOT") Then
					s2 = TreeView1.SelectedNode.Text
					ind = InStr(s2, "=")
					' Lines with no name before "=", such as comments, cannot be deleted this way.
					If ind < 2 Then Exit Sub
					Dim nomcle As String = Microsoft.VisualBasic.Left(s2, ind - 1)
					If nomcle <> "" Then
						If MsgBox("Voulez-vous vraiment supprimer la clé '" & nomcle & "' ?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Suppression d'une clé de '" & TreeView1.SelectedNode.Parent.Text & "'") = MsgBoxResult.Yes Then
                            ' Passing Nothing as the value makes the profile API remove the key
                            ' from that section.
                            ok = WritePrivateProfileString(TreeView1.SelectedNode.Parent.Text, nomcle, CType(Nothing, String), curfile)
                            ' The selection is moved first, to the node shown just above (the
                            ' previous key or the section), because LoadFile restores from the
                            ' selected node.
                            TreeView1.SelectedNode = TreeView1.SelectedNode.PrevVisibleNode
                            LoadFile(curfile)
                        End If
                    End If
                End If
            End If
		ElseIf KeyCode = System.Windows.Forms.Keys.Insert Then 
			' On a line node the new key goes into that line's section; on a section node it goes
			' into that section.
			If Not (TreeView1.SelectedNode.Parent Is Nothing) Then
				If Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Name, 1) = "V" And Not (TreeView1.SelectedNode.Parent.Name = "ROOT") Then
					s2 = InputBox("Entrez une clé à ajouter sous la forme 'Nom=Valeur'", "Ajout d'une clé dans '" & TreeView1.SelectedNode.Parent.Text & "'")
					If s2 <> "" Then
						ind = InStr(s2, "=")
						If ind < 2 Then
							MsgBox("La clé doit être saisie sous la forme 'Nom=Valeur'", MsgBoxStyle.Critical, "Erreur")
							Exit Sub
						Else
                            Dim nomcle As String = Microsoft.VisualBasic.Left(s2, ind - 1)
                            ' The value is everything after the first "=", e.g. "Port=80=x"
                            ' (length 9, ind 5) gives name "Port" and value "80=x"; a name already
                            ' in the section has its value replaced.
                            Dim value As String = Microsoft.VisualBasic.Right(s2, Len(s2) - ind)
                            If nomcle <> "" Then
                                ok = WritePrivateProfileString(TreeView1.SelectedNode.Parent.Text, nomcle, value, curfile)
                                LoadFile(curfile)
                            End If
                        End If
					End If
				End If
			Else
				' Only top-level S nodes take this path; ROOT and lines before the first section
				' are ignored.
				If Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Name, 1) = "S" Then
                    s2 = InputBox("Entrez une clé à ajouter sous la forme 'Nom=Valeur'", "Ajout d'une clé dans '" & TreeView1.SelectedNode.Text & "'")
                    If s2 <> "" Then
                        ind = InStr(s2, "=")
                        If ind < 2 Then
                            MsgBox("La clé doit être saisie sous la forme 'Nom=Valeur'", MsgBoxStyle.Critical, "Erreur")
                            Exit Sub
                        Else
                            Dim nomcle As String = Microsoft.VisualBasic.Left(s2, ind - 1)
                            Dim value As String = Microsoft.VisualBasic.Right(s2, Len(s2) - ind)
                            If nomcle <> "" Then
                                ok = WritePrivateProfileString(TreeView1.SelectedNode.Text, nomcle, value, curfile)
                                LoadFile(curfile)
                            End If
                        End If
                    End If
                End If
			End If
		End If
		
	End Sub
	
	
	Private Sub TreeView1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TreeView1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		' Enter opens the same add or edit prompt as a double-click.
		If KeyAscii = 13 Then
			AjouterCle()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
		
	End Sub
	
	Private Sub AjouterCle()
		Dim s2 As String
		Dim ind As Integer
        Dim ok As Integer
        Dim modnode As System.Windows.Forms.TreeNode

		' From here, errors, such as having no selected node, are ignored instead of ending the
		' program.
		On Error Resume Next
		' On ROOT the user adds a section; on a line node inside a section the user edits or adds
		' a key.
		If TreeView1.SelectedNode.Name = "ROOT" Then
			s2 = InputBox("Entrez le nom de la section à ajouter", "Ajout d'une section")
			If s2 <> "" Then
				' The profile API only creates a section by writing a key into it, so the
				' placeholder TalsaRia=1 is written.
				ok = WritePrivateProfileString(s2, "TalsaRia", "1", curfile)
				LoadFile(curfile)
			End If
		ElseIf Not (TreeView1.SelectedNode.Parent Is Nothing) Then 
			If Microsoft.VisualBasic.Left(TreeView1.SelectedNode.Name, 1) = "V" And Not (TreeView1.SelectedNode.Parent.Name = "ROOT") Then
                ' The prompt starts with the current line; if the name is changed, a new key is
                ' written and the old key stays in the file.
                s2 = InputBox("Modifiez la clé courante ou entrez une clé à ajouter sous la forme 'Nom=Valeur'", "Modification d'une clé", TreeView1.SelectedNode.Text)
                If s2 <> "" Then
                    ind = InStr(s2, "=")
                    If ind < 2 Then
                        MsgBox("La clé doit être saisie sous la forme 'Nom=Valeur'", MsgBoxStyle.Critical, "Erreur")
                        Exit Sub

                    Else
                        Dim nomcle As String = Microsoft.VisualBasic.Left(s2, ind - 1)
                        Dim value As String = Microsoft.VisualBasic.Right(s2, Len(s2) - ind)
                        If nomcle <> "" Then
                            ' Keys are written to the section named by the parent node's text.
                            modnode = TreeView1.SelectedNode.Parent
                            ok = WritePrivateProfileString(modnode.Text, nomcle, value, curfile)
                            LoadFile(curfile)
                        End If
                    End If
                End If
            End If
		End If
		
	End Sub
End Class
