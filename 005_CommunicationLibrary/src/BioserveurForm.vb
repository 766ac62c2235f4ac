' Logs into a remote lab-results site in an embedded WebBrowser, walks through a fixed series of
' pages, then closes itself. Load reads the user name and password from the ini file, decodes the
' password, and builds a hex form of the user name for later page paths. It then opens the login
' page with attentepage set to 1. Each finished page advances attentepage from 1 to 2 to 3 to 0,
' going to a download page and then a logout page. After the last page it waits a configured delay
' and clears modJalnozo.ReceptionBioserveurEC, the flag its caller polls, before closing.
Imports Teleservices
Imports Microsoft.VisualBasic.Compatibility
Imports DMPLibrary

Friend Class BioserveurForm
	Inherits System.Windows.Forms.Form
	Dim bsuser As String
	Dim bspass As String
	Dim bsuserhexa As String
	Dim bspasshexa As String
	''' <summary>
	''' Step counter for DocumentCompleted: 1 login, 2 download, 3 logout, 0 finished.
	''' </summary>
	Dim attentepage As Short
	Dim delaiattenteapresrecup As Short
	Dim tlbo As New TLB_Outils
	
	Private Sub BioserveurForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
		Dim rep As VB6.FixedLengthString
        Dim c As Short
		
		rep = New VB6.FixedLengthString(255)
		
        ' GetPrivateProfileString returns the number of characters copied, so Left drops the
        ' padding of the 255-character buffer; a missing key gives an empty string.
        i = declare32.GetPrivateProfileString("BioServeur", "User", "", rep.Value, 255, Vitale_declaration.Filenameini)
		bsuser = Strings.Left(rep.Value, i)
		
        i = declare32.GetPrivateProfileString("BioServeur", "Password", "", rep.Value, 255, Vitale_declaration.Filenameini)
		bspass = mCodage.decodage(Strings.Left(rep.Value, i))
		
		bsuserhexa = ""
		' Each character becomes its code in hex with no padding, e.g. "AB" gives "4142", but a
		' code below 16 gives a single digit.
		For c = 1 To Len(bsuser)
			bsuserhexa = bsuserhexa & Hex(Asc(Mid(bsuser, c, 1)))
		Next c
        bspasshexa = ""
        For c = 1 To Len(bspass)
            bspasshexa = bspasshexa & Hex(Asc(Mid(bspass, c, 1)))
        Next c

        ' Falls back to 30 when the key is absent; the value is handed to tlbo.Attendre after the
        ' logout page.
        delaiattenteapresrecup = declare32.GetPrivateProfileint("BioServeur", "DelaiAttenteApresRecup", 30, Vitale_declaration.Filenameini)

        attentepage = 1
        WebBrowser1.Navigate(New Uri("https://secure.bioserveur.com/bioserveur-access/login.pl?logincode=" & Uri.EscapeDataString(bsuser) & "&password=" & Uri.EscapeDataString(bspass)))
    End Sub

    Private Sub BioserveurForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing the flag here also ends the caller's wait loop when the form is closed before
        ' the page sequence finishes.
        modJalnozo.ReceptionBioserveurEC = False
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Dim url As String

        url = eventArgs.Url.ToString
        ' From here on, errors in this handler are ignored.
        On Error Resume Next

        Select Case attentepage
            Case 1
                attentepage = 2
                WebBrowser1.Navigate(New Uri("https://secure.bioserveur.com/bioserveur-access/telechargement.pl/" & bsuserhexa & "?646f776e6c6f61643d6f6b26616374696f6e3d414c4c"))
            Case 2
                attentepage = 3
                WebBrowser1.Navigate(New Uri("https://secure.bioserveur.com/bioserveur-access/quitter.pl/" & bsuserhexa))
            Case 3
                attentepage = 0
                ' The wait happens before the flag is cleared, so the caller stays in its loop for
                ' the whole delay.
                tlbo.Attendre(delaiattenteapresrecup)
                modJalnozo.ReceptionBioserveurEC = False
                Me.Close()
            ' Any further page completion after the sequence ends only clears the flag and closes.
            Case Else
                modJalnozo.ReceptionBioserveurEC = False
                Me.Close()
        End Select

    End Sub

    Private Sub WebBrowser1_NavigateError(ByVal pDisp As Object, ByRef URL As Object, ByRef Frame As Object, ByRef StatusCode As Object, ByRef Cancel As Boolean)
    End Sub
End Class
