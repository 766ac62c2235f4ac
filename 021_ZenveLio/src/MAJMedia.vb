' Keeps a locally cached certificate revocation list fresh from a background thread, and provides
' two progress bar controls that draw text over themselves. lancer_thread starts ThreadTask, which
' wakes every 500000 ms and calls verifier_crl. That function decides from the file's creation
' time and from the CRL's own ThisUpdate field whether to fetch a new copy over LDAP and save it.
' ProgressBarText overlays a caller-set string, while ProgressBarPercent computes its label from
' the shared etatMajTot and tailleMajTot values.
Imports System.ServiceModel
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.Threading
Imports System.Threading.Thread
Imports System.IO
Imports TLSi
Imports TLSi_AssertionLibrary2
Imports Teleservices
Imports Teleservices.mAssistantMaj
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Xml.XPath
Imports Teleservices.CryptoApi
Imports System.Data.OleDb

Namespace ZenveLio
Module ProcessusEnArrierePlan
    Private trd As Thread
    Public thread_enabled As Boolean = True
    ''' <summary>
    ''' Loops forever, sleeping 500000 ms (about 8.3 minutes) before each check, so the first check
    ''' only happens after one full wait.
    ''' </summary>
    Private Sub ThreadTask()
        While (True)
            Thread.Sleep(500000)
            If (verifier_crl() = True) Then
            Else
                'si false
            End If

        End While
    End Sub

    ''' <summary>
    ''' Returns True when a download was attempted, either because no file existed or because the
    ''' CRL was issued more than 4 days ago. Returns False when the file is recent or the CRL is
    ''' still within its 4 days. Throws Win32Exception if the file bytes cannot be parsed as a CRL.
    ''' </summary>
    Public Function verifier_crl() As Boolean
        Dim information As Byte() = Nothing
        Dim fichier As FileStream = Nothing
        Dim datesMAJ As DateTime = Nothing

        If File.Exists("crl_facturation.crl") Then
            datesMAJ = File.GetCreationTime("crl_facturation.crl")

            ' For example, a file created on day 1 at 10:00 is only parsed from day 5 at 10:00
            ' onward; before that the function returns False without reading it.
            If DateTime.Compare(DateTime.Now, datesMAJ.AddDays(4)) > 0 Then

                'on teste la validité de la crl en lisant le contenue du fichier
                'pour cela on recuper d'abord le contenue de se fichier
                fichier = File.Open("crl_facturation.crl", FileMode.Open)
                information = StreamUtil.getBytesFromStream(fichier)
                ' The stream is closed as soon as its bytes are read, before the CryptoAPI work
                ' and any later write to the same path.
                If (fichier IsNot Nothing) Then fichier.Close()
            Else
                Return False
            End If
        Else
            'on essaie de récuperer la crl sur l'annuaire et on la sauvegarde si la récuperation 
            'c'est bien passé
            information = CertificateUtil.getDataLDAP("cn=AC-FACTURATION-TEST,ou=AC-FACTURATION-TEST,ou=AC-SESAM-VITALE-TEST-2034,o=sesam-vitale,c=fr", "certificateRevocationList", "annuaire.sesam-vitale.fr")
            ' The file is only written when the LDAP call returned data, but True is returned
            ' either way.
            If (information IsNot Nothing) Then
                StreamUtil.exporterDataDansFichier(information, "crl_facturation.crl")
            End If
            Return True
        End If

        'Test dans le process winxp, par l'appel des APIs ci-dessous 
        Dim hObj = IntPtr.Zero
        Dim lpContext = IntPtr.Zero
        Dim gchContent As GCHandle = Nothing
        Dim gchContentBlob As GCHandle = Nothing
        Try

            ' The byte array is pinned first so that pbData holds a stable address; the blob
            ' itself is then pinned so that its address can be passed to CryptQueryObject.
            gchContent = GCHandle.Alloc(information, GCHandleType.Pinned)
            Dim contentBlob = New CryptoApi.CRYPTOAPI_BLOB()
            contentBlob.cbData = information.Length
            contentBlob.pbData = gchContent.AddrOfPinnedObject()
            gchContentBlob = GCHandle.Alloc(contentBlob, GCHandleType.Pinned)
            Dim lSuccess = False


            lSuccess = CryptoApi.CryptQueryObject(2, gchContentBlob.AddrOfPinnedObject(), 8, 2, 0, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, hObj, IntPtr.Zero, lpContext)

            If Not lSuccess Then
                ' On failure the last Win32 error becomes the exception, and the Finally block
                ' below still releases the pinned handles.
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If

            Dim objContext = CType(Marshal.PtrToStructure(lpContext, GetType(CryptoApi.CRL_CONTEXT)), CryptoApi.CRL_CONTEXT)
            Dim crl_info = CType(Marshal.PtrToStructure(objContext.pCrlInfo, GetType(CryptoApi.CRL_INFO)), CryptoApi.CRL_INFO)
            ' FromFileTime turns the CRL's FILETIME value into local time, so the comparison below
            ' is made against DateTime.Now in the same time zone.
            Dim ThisUpdate = DateTime.FromFileTime(crl_info.ThisUpdate)
            Dim NextUpdate = DateTime.FromFileTime(crl_info.NextUpdate)

            'on teste la validité de la crl
            If DateTime.Compare(DateTime.Now, ThisUpdate.AddDays(4)) > 0 Then

                'on lance le téléchargement d'une nouvelle version
                information = CertificateUtil.getDataLDAP("cn=AC-FACTURATION-TEST,ou=AC-FACTURATION-TEST,ou=AC-SESAM-VITALE-TEST-2034,o=sesam-vitale,c=fr", "certificateRevocationList", "annuaire.sesam-vitale.fr")
                If (information IsNot Nothing) Then
                    'on sauvegarde
                    StreamUtil.exporterDataDansFichier(information, "crl_facturation.crl")
                End If

                Return True
            End If

        Finally

            ' Each handle is freed only if it was allocated, so an exception at any earlier step
            ' leaves nothing pinned.
            If (gchContent.IsAllocated) Then
                gchContent.Free()
            End If

            If (gchContentBlob.IsAllocated) Then
                gchContentBlob.Free()
            End If

            ' The CRL context is released only when CryptQueryObject returned one.
            If Not lpContext.Equals(IntPtr.Zero) Then
                CryptoApi.CertFreeCRLContext(lpContext)
            End If
        End Try

        Return False
    End Function

    ''' <summary>
    ''' The thread is a background thread, so it does not keep the process alive, and it runs at the
    ''' lowest priority.
    ''' </summary>
    Public Sub lancer_thread()
        thread_enabled = True
        trd = New Thread(AddressOf ThreadTask)
        trd.Priority = ThreadPriority.Lowest
        trd.IsBackground = True
        trd.Start()
    End Sub

End Module


''' <summary>
''' Crée une progress bar pour l'accueil avec le texte mis en paramètre
''' </summary>
''' <remarks></remarks>
Public Class ProgressBarText
    Inherits ProgressBar

    ''' <summary>
    ''' Text drawn centred on the bar, and only while Value is non-zero.
    ''' </summary>
    Public texteProgress As String

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' For message &HF, the control is cleared, the base control draws the bar, and the text is
        ' then centred using its measured size.
        If m.Msg = &HF Then

            Using g As Graphics = Graphics.FromHwnd(Me.Handle)

                g.Clear(Me.BackColor)

                MyBase.WndProc(m)

                If Me.Value <> 0 Then
                    g.DrawString(texteProgress, SystemFonts.DefaultFont, Brushes.Black, New PointF(CSng(Me.Width / 2 - g.MeasureString(texteProgress, SystemFonts.DefaultFont).Width / 2), CSng(Me.Height / 2 - g.MeasureString(texteProgress, SystemFonts.DefaultFont).Height / 2)))
                End If

            End Using
        Else
            MyBase.WndProc(m)
        End If

    End Sub
End Class

''' <summary>
''' Crée une progress bar avec le pourcentage du téléchargement indiqué. Classe utilisée sur l'interface de la l'assistant de mise à jour
''' </summary>
''' <remarks></remarks>
Public Class ProgressBarPercent
    Inherits ProgressBar
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' A zero tailleMajTot skips the custom drawing entirely, which also keeps the division
        ' below from running with a zero divisor.
        If m.Msg = &HF And tailleMajTot <> 0 Then
            Using g As Graphics = Graphics.FromHwnd(Me.Handle)

                g.Clear(Me.BackColor)

                MyBase.WndProc(m)

                ' For example, etatMajTot 1 and tailleMajTot 3 give 33.33, which CType rounds to
                ' 33, displayed as "33%".
                Dim percentDouble As Double = (etatMajTot * 100) / tailleMajTot
                'On peut avoir des chiffres après la virgule. On arrondit donc les pourcentages
                Dim percentInt As Integer = CType(percentDouble, Integer)
                Dim percent As String = percentInt.ToString()

                If Me.Value <> 0 Then

                    g.DrawString(percent + "%", SystemFonts.DefaultFont, Brushes.Black, New PointF(CSng(Me.Width) / 2 - g.MeasureString(percent + "%", SystemFonts.DefaultFont).Width / 2, CSng(Me.Height) / 2 - g.MeasureString(percent + "%", SystemFonts.DefaultFont).Height / 2))
                End If

            End Using
        Else
            MyBase.WndProc(m)
        End If

    End Sub
End Class
End Namespace
