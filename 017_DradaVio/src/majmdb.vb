Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Friend Class majmdb
	Inherits System.Windows.Forms.Form
	Dim mydb As DAO.Database
	Dim mydyna1 As DAO.Recordset
	Dim mydyna2 As DAO.Recordset
	Dim mydyna3 As DAO.Recordset
	Dim sqlstr As String
	Dim nomtab As String
	Dim nombase As String
	Dim varexiste As Short

    ''' <summary>
    ''' End stops the whole application at once, not just this form.
    ''' </summary>
    Private Sub Command3D1_Click()
        End
    End Sub


    Private Sub Command3D10_Click()
    End Sub

    Private Sub Command3D11_Click()
        CMD1Open.Filter = "Access DBs (*.mdb)|*.mdb|All Files (*.*)|*.*"
        CMD1Open.Title = "Open MS Access Database to Compact"
        CMD1Open.FilterIndex = 1
        CMD1Open.ShowDialog()
        ' If the dialog is cancelled with no earlier choice, FileName is empty and the handler
        ' exits; otherwise the path is kept only in the local getname.
        If CMD1Open.FileName <> "" Then
            Dim getname As Object = CMD1Open.FileName
        Else
            Exit Sub
        End If

    End Sub

    Private Sub Command3D12_Click()
        CMD1Open.Filter = "Access DBs (*.mdb)|*.mdb|All Files (*.*)|*.*"
        CMD1Open.Title = "Open MS Access Database to Compact"
        CMD1Open.FilterIndex = 1
        CMD1Open.ShowDialog()
        If CMD1Open.FileName <> "" Then
            Dim getname As Object = CMD1Open.FileName
        Else
            Exit Sub
        End If

    End Sub


    Private Sub majmdb_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        CenterForm(Me)
        ' Option Compare Text makes this comparison case-insensitive.
        If argLogiciel = "TELTAREX" Then
            Me.Panel3D1.BackgroundImage = My.Resources.Teltarex_logo_couleur
        End If
        Me.Show()
    End Sub

    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        ' The condition Len - 1 > 0 is true only when the text has two or more characters.
        If Len(Text2.Text) - 1 > 0 Then ' enlève le retour chariot lié à l'utilisation of "enter" dans la textbox
            Text2.Focus()
            Text2.SelectionStart = Len(Text2.Text) 'set the cursor after the text
            Text2.SelectionLength = 1
            If Text2.SelectionLength > 0 Then Text2.SelectedText = ""
            ' DoEvents handles pending messages before the three Page Down keystrokes go to the
            ' focused Text2.
            Application.DoEvents()
            My.Computer.Keyboard.SendKeys("{PGDN}")
            My.Computer.Keyboard.SendKeys("{PGDN}")
            My.Computer.Keyboard.SendKeys("{PGDN}")

        End If

    End Sub

End Class
