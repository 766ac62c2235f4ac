' Lets the user pick a file through a chained drive list, directory list and file list, with the
' file list filtered by a pattern typed in a text box. On load, the start directory and pattern
' come from IxraNix.vp1dir and IxraNix.vp2dir. The chosen full path goes back through
' IxraNix.vp3dir, which holds an empty string on cancel or when no file is chosen.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class WinSeek
	Inherits System.Windows.Forms.Form
	Dim SearchFlag As Short
	
	Private Function DirDiver(ByRef NewPath As String, ByRef DirCount As Short, ByRef BackUp As String) As Short
		SearchFlag = - 1
		DirDiver = 0
		' Pending UI events run here, and the function returns -1 only if one of them has reset
		' SearchFlag to 0 in the meantime.
		System.Windows.Forms.Application.DoEvents()
		If SearchFlag = 0 Then
			DirDiver = - 1
			Exit Function
		End If
	End Function
	
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		IxraNix.vp3dir = ""
		Me.Close()
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		If filList.SelectedIndex >= 0 AndAlso filList.Items(filList.SelectedIndex) <> "" Then
			' The path is built from the highlighted directory entry plus the file name, e.g.
			' "C:\Data" and "a.txt" give "C:\Data\a.txt".
			IxraNix.vp3dir = dirList.DirList(dirList.DirListIndex) & "\" & filList.Items(filList.SelectedIndex)
		Else
			IxraNix.vp3dir = ""
		End If
		
		Me.Close()
		
	End Sub
	Private Sub DirList_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dirList.Change
		filList.Path = dirList.Path
	End Sub
	
	Private Sub DirList_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dirList.Leave
		' Committing the highlighted entry as the path raises Change, which refreshes the file
		' list.
		dirList.Path = dirList.DirList(dirList.DirListIndex)
	End Sub
	
	Private Sub DrvList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles drvList.SelectedIndexChanged
		
		' If the drive can't be read, setting the path fails and the drive list is set back to the
		' drive of the current directory.
		On Error GoTo L0
		dirList.Path = drvList.Drive
		Exit Sub
L0: 
		drvList.Drive = dirList.Path 
	End Sub
	
	
	Private Sub filList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles filList.SelectedIndexChanged
		' A highlighted file only enables Ok; the path is stored when Ok confirms it.
		If filList.SelectedIndex >= 0 AndAlso filList.Items(filList.SelectedIndex) <> "" Then
			Command2.Enabled = True
		Else
			Command2.Enabled = False
		End If
	End Sub
	
	Private Sub filList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles filList.DoubleClick
		If filList.Items(filList.SelectedIndex) <> "" Then
			IxraNix.vp3dir = dirList.DirList(dirList.DirListIndex) & "\" & filList.Items(filList.SelectedIndex)
			Me.Close()
		Else
			IxraNix.vp3dir = ""
		End If
	End Sub
	
	Private Sub WinSeek_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		CenterForm(Me)
		Me.Text = "Recherche fichier " & IxraNix.vp1dir & IxraNix.vp2dir
		txtSearchSpec.Text = IxraNix.vp2dir
		If IxraNix.vp1dir <> "" Then
			' The first three characters are the drive root, e.g. "D:\Work" gives "D:\".
			drvList.Drive = VB.Left(IxraNix.vp1dir, 3)
			dirList.Path = IxraNix.vp1dir
			filList.Path = dirList.Path
		End If
	End Sub
	
	Private Sub txtSearchSpec_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSearchSpec.TextChanged
		filList.Pattern = txtSearchSpec.Text
	End Sub
	
	Private Sub txtSearchSpec_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSearchSpec.Enter
		' Selecting the whole spec on focus lets new typing replace it.
		txtSearchSpec.SelectionStart = 0
		txtSearchSpec.SelectionLength = Len(txtSearchSpec.Text)
	End Sub
End Class
