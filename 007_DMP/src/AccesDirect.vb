' Opens pages of a remote web portal from a form of buttons, either in an external browser process
' or in a shared embedded web form. Load picks the base address from the debug flag and a
' parameter, and enables the patient buttons only when okNir is True, so callers must set okNir
' before the form loads. Each button builds a path under baseUrl and hands it to openUrl, which
' reads an INI setting to decide where the page opens.
Option Compare Text

Imports System.Environment
Imports System.IO

Imports DMPa
Imports Teleservices.Vitale_declaration

Imports DMPLibrary.CommonClass
Imports DMPLibrary.ServicesDMP

Public Class AccesDirect

    Public WithEvents proc As Process = Nothing

    Declare Function SetWindowTextA Lib "user32.dll" (ByRef hWnd As Integer,
                       ByVal text As String) As Boolean

    ''' <summary>
    ''' These shared initializers run once, when the class is first used; Load later copies one of
    ''' the resulting addresses into baseUrl.
    ''' </summary>
    Private Shared baseUrlDebugIxraNix As String = Teleservices.ServiceCommon.adresseService("https://devh.ps.dmp.gouv.fr/ps/acces-web/AccesDirect")


    Private Shared baseUrlDebug As String = Teleservices.ServiceCommon.adresseService("https://devh.ps.dmp.gouv.fr/ps/acces-web/AccesDirect")
    Private Shared baseUrlRelease As String = Teleservices.ServiceCommon.adresseService("https://www.dmp.fr/ps/acces-web/AccesDirect")

    ''' <summary>
    ''' Shared by all instances and reassigned on every Load, so the most recently loaded form
    ''' decides the address that every instance uses.
    ''' </summary>
    Public Shared baseUrl As String = baseUrlRelease
    Public okNir As Boolean = False

    ''' <summary>
    ''' One embedded web form serves the whole class, so every instance navigates the same window.
    ''' </summary>
    Private Shared frmWeb As frmWebPS = New frmWebPS()


    Private Sub myProcess_Exited(ByVal sender As Object,
                                 ByVal e As System.EventArgs) _
                                 Handles proc.Exited
    End Sub

    Private Sub openUrl(url As String)
        Try
            Dim valr As String = Space(255)
            Dim nbcar As Integer
            ' Reads key webPSType of section DMP, defaulting to "0". The return value is the count
            ' of characters copied, so Left trims the padding of the 255-character buffer. Option
            ' Compare Text makes the comparison case-insensitive.
            nbcar = GetPrivateProfileString("DMP", "webPSType", "0", valr, 250, Filenameini)
            If Strings.Left(valr, nbcar) = "1" Then
                If proc IsNot Nothing Then
                    ' While a browser started by an earlier call is still running, the request is
                    ' dropped rather than opening a second window.
                    If proc.HasExited = False Then
                        Return
                    End If
                End If

                proc = New Process

                Dim msEdgePath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Microsoft\Edge\Application\msedge.exe"

                ' When the first browser executable is absent, the second path is used without
                ' another existence check; a failure to start then reaches the Catch.
                If System.IO.File.Exists(msEdgePath) = False Then
                    msEdgePath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Internet Explorer\iexplore.exe"
                End If

                proc.StartInfo.FileName = msEdgePath

                proc.EnableRaisingEvents = True

                ' Double quotes inside the url become %22 so that they cannot end the quoted
                ' argument early.
                proc = Process.Start(msEdgePath, "-nomerge """ & url.Replace("""", "%22") & """ --new-window -new-window --enable-features=msAllowNoMergeIEMode")
            Else
                ' Any other setting value, including the default "0", shows the page in the shared
                ' embedded form.
                frmWeb.url = url
                frmWeb.navigate(False)
                frmWeb.BringToFront()
            End If
        Catch ex As Exception
            ' Any error, such as a browser that fails to start, is shown to the user and the
            ' request ends.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btDMP_Click(sender As Object, e As EventArgs) Handles btDMP.Click
        openUrl(baseUrl & "/TableauDeBord")
    End Sub
    Private Sub btDMP_Patient_Click(sender As Object, e As EventArgs) Handles btDMP_Patient.Click
        ' Patient pages append dmp.insc and then BaseService.oidNIR as two path segments; the
        ' other patient buttons build their paths the same way.
        openUrl(baseUrl & "/DossierPatient/" & dmp.insc & "/" & BaseService.oidNIR)
    End Sub
    Private Sub btInfos_Click(sender As Object, e As EventArgs) Handles btInfos.Click
        openUrl(baseUrl & "/GestionDMPPatient/" & dmp.insc & "/" & BaseService.oidNIR)
    End Sub
    Private Sub btDocuments_Click(sender As Object, e As EventArgs) Handles btDocuments.Click
        openUrl(baseUrl & "/Documents/" & dmp.insc & "/" & BaseService.oidNIR)
    End Sub
    Private Sub btParcours_Click(sender As Object, e As EventArgs) Handles btParcours.Click
        openUrl(baseUrl & "/ParcoursDeSoins/" & dmp.insc & "/" & BaseService.oidNIR)
    End Sub
    Private Sub btHistoriquePatient_Click(sender As Object, e As EventArgs) Handles btHistoriquePatient.Click
        openUrl(baseUrl & "/HistoriqueAcces/" & dmp.insc & "/" & BaseService.oidNIR)
    End Sub
    Private Sub btParamPs_Click(sender As Object, e As EventArgs) Handles btParamPs.Click
        openUrl(baseUrl & "/Parametrages")
    End Sub
    Private Sub btVolontes_Click(sender As Object, e As EventArgs) Handles btVolontes.Click
        openUrl(baseUrl & "/VolontesEtDroits/" & dmp.insc & "/" & BaseService.oidNIR)
    End Sub
    Private Sub btCreationDMP_Click(sender As Object, e As EventArgs) Handles btCreationDMP.Click
        Dim t As String = ""
        ' Each non-empty contact field adds a KEY=value pair followed by a pipe, in a fixed order,
        ' and empty fields are left out.
        If structures_publiques_dmp.telMobile.Length > 0 Then
            t = t & "TELMOBILE=" & structures_publiques_dmp.telMobile & "|"
        End If
        If structures_publiques_dmp.email.Length > 0 Then
            t = t & "EMAIL=" & structures_publiques_dmp.email & "|"
        End If
        If structures_publiques_dmp.adresseLigne1.Length > 0 Then
            t = t & "ADRESSE=" & structures_publiques_dmp.adresseLigne1 & "|"
        End If
        If structures_publiques_dmp.adresseLigne2.Length > 0 Then
            t = t & "ADRESSECOMP=" & structures_publiques_dmp.adresseLigne2 & "|"
        End If
        If structures_publiques_dmp.codePostal.Length > 0 Then
            t = t & "CODEPOSTAL=" & structures_publiques_dmp.codePostal & "|"
        End If
        If structures_publiques_dmp.ville.Length > 0 Then
            t = t & "VILLE=" & structures_publiques_dmp.ville & "|"
        End If
        If structures_publiques_dmp.pays.Length > 0 Then
            t = t & "PAYS=" & structures_publiques_dmp.pays & "|"
        End If
        Dim params As String = ""
        If t.Length > 0 Then
            ' Dropping the final pipe leaves the pipes only between pairs.
            t = t.Substring(0, t.Length - 1)
            ' Encoding.UTF8 keeps each non-ASCII character, such as an accented letter in the
            ' town or address, as its UTF-8 bytes before encoding.
            Dim b As Byte() = System.Text.Encoding.UTF8.GetBytes(t)
            params = Convert.ToBase64String(b)
            ' Replacing + and / with - and _ makes the Base64 text usable as a single URL path
            ' segment.
            params = params.Replace("+", "-")
            params = params.Replace("/", "_")
            ' Trailing = padding is stripped. For example, a 10-byte string encodes to 16
            ' characters ending in ==, and it leaves here as 14 characters.
            If params(params.Length - 1) = "=" Then
                params = params.Substring(0, params.Length - 1)
                If params(params.Length - 1) = "=" Then
                    params = params.Substring(0, params.Length - 1)
                    If params(params.Length - 1) = "=" Then
                        params = params.Substring(0, params.Length - 1)
                    End If
                End If
            End If
        End If
        ' With no contact data, params stays empty and the path ends in a bare slash.
        openUrl(baseUrl & "/CreationDMP/" & params)

    End Sub
    Private Sub bt_fermer_Click(sender As Object, e As EventArgs) Handles bt_fermer.Click
        Me.Close()
    End Sub

    Private Sub AccesDirect_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' In debug mode the lps_nom parameter chooses between the two debug addresses; otherwise
        ' the release address is used.
        If BaseService.debugMode Then
            Dim lpsNom As String = dmp.getDMPParameter("lps_nom")
            If lpsNom = "IXRANIX" Then
                baseUrl = baseUrlDebugIxraNix
            Else
                baseUrl = baseUrlDebug
            End If
        Else
            baseUrl = baseUrlRelease
        End If
        If okNir = True Then
            btDMP_Patient.Enabled = True
            btInfos.Enabled = True
            btDocuments.Enabled = True
            btHistoriquePatient.Enabled = True
            btVolontes.Enabled = True
            btParcours.Enabled = True
        Else
            btDMP_Patient.Enabled = False
            btInfos.Enabled = False
            btDocuments.Enabled = False
            btHistoriquePatient.Enabled = False
            btVolontes.Enabled = False
            btParcours.Enabled = False
        End If
    End Sub


End Class
