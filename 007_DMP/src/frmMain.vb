' Main window for feeding a patient's DMP. It restores and saves its position through an INI file
' via Mobjet and shows the version and the current patient's name from the shared nom and prenom
' values. Each button hands off to a module-level routine (authorization display and update,
' direct web access, patient verification) or opens the document or about dialog.
Imports Teleservices

Friend Class frmMain

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Position is read from section appnameiniDMP, and 0 is used when a key is absent.
        Me.Left = Mobjet.GetPrivateProfileint(appnameiniDMP, "left", 0, Filenameini)
        Me.Top = Mobjet.GetPrivateProfileint(appnameiniDMP, "top", 0, Filenameini)
        Me.Text = "Alimentation du DMP" & " v." & Reflection.Assembly.GetExecutingAssembly().GetName().Version.Major & "." & Reflection.Assembly.GetExecutingAssembly().GetName().Version.Minor & "." & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.Revision
        lPatient.Text = nom & " " & prenom
    End Sub

    Private Sub Form1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim CloseReason As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Coordinates are saved only in Normal state, so a minimized or maximized window does not
        ' overwrite the stored position.
        If Me.WindowState = FormWindowState.Normal Then
            appnameiniDMP = "DMP"
            Dim temp As Integer = Mobjet.WritePrivateProfileString(appnameiniDMP, "left", Trim(Str(Me.Left)), Filenameini)
            temp = Mobjet.WritePrivateProfileString(appnameiniDMP, "Top", Trim(Str(Me.Top)), Filenameini)
        End If
        ' Cancel is written back unchanged, so closing always proceeds.
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub btStatutDMP_Click(sender As Object, e As EventArgs) Handles btStatutDMP.Click
        AfficheAutorisationsDmpPatient()
    End Sub

    Private Sub btMajAutorisation_Click(sender As Object, e As EventArgs) Handles btMajAutorisation.Click
        MajAutorisationDAccesAuDmp()
    End Sub

    Private Sub BtAccesDirect_Click(sender As Object, e As EventArgs) Handles BtAccesDirect.Click
        accesDirectWebPs()
    End Sub

    Private Sub btChoixDocument_Click(sender As Object, e As EventArgs) Handles btChoixDocument.Click
        ' Using disposes the dialog once ShowDialog returns.
        Using frame As New frmDocument
            frame.ShowDialog()
        End Using
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim frame As New frmAbout
        frame.ShowDialog()
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Log("WebBrowser1_DocumentCompleted")
        ' Pending window messages are processed before DocumentText is read.
        Application.DoEvents()
        Dim doc As New System.Xml.XmlDocument
        doc.LoadXml(WebBrowser1.DocumentText)
    End Sub

    Private Sub maj_pat_Click(sender As Object, e As EventArgs) Handles maj_pat.Click
        ' A failed selection exits early and leaves the displayed patient name as it was.
        If selectionnerPatientDMP(InputBox("nom_patient"), True) = False Then
            Exit Sub
        End If
        lPatient.Text = nom & " " & prenom
    End Sub

    Private Sub VerifierBt_Click(sender As Object, e As EventArgs) Handles VerifierBt.Click
        If dmpInterface.verifierPatientDMP() = True Then
            MessageBox.Show("Les Informations Patient sont Valides pour l'appel au DMP")
        End If
    End Sub

End Class
