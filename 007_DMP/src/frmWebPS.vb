Option Compare Text

''' <summary>
''' The window in which the DMP's web portal for practitioners opens (AccesDirect, when the INI
''' does not ask for an outside browser). One window serves every page: a new page replaces the
''' one shown.
''' </summary>
Public Class frmWebPS
    Inherits Form

    Public url As String = ""
    Private WithEvents navigateur As New WebBrowser With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "DMP - Accès web professionnel de santé"
        ClientSize = New Size(1024, 700)
        Controls.Add(navigateur)
    End Sub

    ''' <summary>
    ''' Shows url; modal keeps the window until it is closed.
    ''' </summary>
    Public Sub navigate(ByVal modal As Boolean)
        navigateur.Navigate(url)
        If modal Then
            ShowDialog()
        ElseIf Not Visible Then
            Show()
        End If
    End Sub

    ''' <summary>
    ''' The window is shared: closing only hides it.
    ''' </summary>
    Private Sub frmWebPS_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub
End Class
