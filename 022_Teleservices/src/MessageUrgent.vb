' Shows a borderless, centred modal window whose browser control renders the given text. Line
' breaks become HTML breaks, and each bracketed "[http...]" span becomes a link. Clicking a link
' opens it outside the window instead of navigating the control.
Imports Structures_publiques_services

Public Class MessageUrgent
    Public Sub New(ByVal texte As String)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Dim indexDebut As Integer = 0
        ' Each "[http" up to the next "]" becomes an anchor whose target drops the brackets and
        ' whose text keeps them, e.g. "[httpX]" gives <a href="httpX">[httpX]</a>. An opening with
        ' no closing "]" ends the scan.
        While indexDebut >= 0
            Dim suite As String = texte.Substring(indexDebut)
            indexDebut = texte.IndexOf("[http", indexDebut)
            If indexDebut >= 0 Then
                Dim indexFin As Integer = texte.IndexOf("]", indexDebut)
                If indexFin < 0 Then Exit While
                Dim hrefOriginal As String = texte.Substring(indexDebut, indexFin + 1 - indexDebut)
                Dim href As String = "<a href=""" & hrefOriginal.Substring(1, hrefOriginal.Length - 2) & """>" & hrefOriginal & "</a>"
                texte = texte.Remove(indexDebut, hrefOriginal.Length)
                texte = texte.Insert(indexDebut, href)
                ' The search resumes just past the inserted anchor, shifted by href.Length minus
                ' hrefOriginal.Length. Resuming at the old place would match the bracketed copy
                ' inside the anchor again and never end.
                indexDebut = indexFin + 1 + href.Length - hrefOriginal.Length
            End If
        End While
        Me._WebBrowser_0.DocumentText = texte.Replace(vbCrLf, "<br/>")
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
    End Sub

    Private debut As Boolean = True
    ''' <summary>
    ''' The first Navigating event is the DocumentText load and must pass. After that, every
    ''' navigation is cancelled and its URL is handed to Process.Start, with failure shown in a
    ''' popup.
    ''' </summary>
    Private Sub _WebBrowser_0_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles _WebBrowser_0.Navigating
        If debut = True Then
            debut = False
        Else
            e.Cancel = True
            Dim url As String = e.Url.ToString
            Try
                Dim proc As New Process
                proc.StartInfo.FileName = url
                proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                proc.Start()
                proc.Close()
            Catch
                teleservices_librairie.afficherPopUp("Impossible de lancer " & url, popupErreurType.erreur)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Blocks until the window closes, then disposes it; always returns True.
    ''' </summary>
    Public Shared Function _MessageUrgent(texte As String) As Boolean
        Dim formulaire As New MessageUrgent(texte)
        formulaire.ShowDialog()
        formulaire.Close()
        formulaire.Dispose()
        Return True
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
