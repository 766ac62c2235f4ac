' Looks up the contract line that matches the local serial number by downloading a remote contract
' file on a background thread and reporting back on a form's UI thread. rechercherContrat stores
' the callback and form in module fields, aborts any search still running, and starts
' rechercherMajThread. That thread runs chargerFichierMaj, which decrypts, inflates and decodes
' the file, splits it into tab-separated lines and stores the match in maCorrespondance.
' synchroniser then uses Form.Invoke to run retourMethode on the form's thread, where the caller
' can read maCorrespondance; it stays Nothing when no line matched.
Option Compare Text
Imports Teleservices
Imports System.Reflection
Imports System.Security.Cryptography
Imports structures_publiques_fse
Imports System.net
Imports System.io
Imports System.Text
Imports TLSi_AssertionLibrary2

Namespace ZenveLio
Public Module mAssistantSupport


    'variables servant au processus de vérification de la présence d'un contrat TeltarexI localement
    Private assistantMajSynchronizingObject As Form = Nothing

    Private assistantMajThread As Threading.Thread = Nothing
    ''' <summary>
    ''' Cleared at the start of each rechercherContrat and written only by the worker thread, so
    ''' callers should read it from inside retourMethode.
    ''' </summary>
    Public maCorrespondance As ligneCorrespondance = Nothing

    Private mAssistant_thread_exited_on_form_thread_callback As BooleanParameterCallbackMethode
    Private retourMethode As BasicCallbackMethode

    ''' <summary>
    ''' One tab-separated contract line, with the columns copied in order from field 0 to field 6
    ''' and all kept as text.
    ''' </summary>
    Public Class ligneCorrespondance
        Public idcontrat As String
        Public typeContrat As String
        Public debutPeriode As String
        Public finPeriode As String
        Public numeroSerie As String
        Public utilisateurAG2035 As String
        Public montant As String
    End Class


    Private Function chargerFichierMaj() As Boolean
        Try
            Dim url As String = "https://www.vendor.example/expContratsTeltarex.cli"

            ' The Or adds TLS 1.2 to the protocols already enabled instead of replacing them.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12

            Dim hwrequest As System.Net.HttpWebRequest
            hwrequest = System.Net.HttpWebRequest.Create(url)

            Dim hwresponse As System.net.HttpWebResponse
            hwresponse = hwrequest.GetResponse()


            Dim hwStream As Stream = hwresponse.GetResponseStream()

            Dim ms As IO.MemoryStream = New MemoryStream

            StreamUtil.CopyTo(hwStream, ms)
            ' The stream is rewound so that getBytesFromStream reads the downloaded bytes from the
            ' start.
            ms.Position = 0

            Dim bArray As Byte() = getBytesFromStream(ms)

            ' The payload is decrypted first and only then inflated, so both steps must succeed
            ' before any text exists.
            Dim dmpKey As Byte() = CryptoUtil.DecryptDataFromPassword_Aes(bArray, "<LICENCE_DECRYPTION_PASSWORD>")
            Dim dmpUnzip As Byte() = StreamUtil.DeCompressDeflate(dmpKey)
            Dim str As String = System.Text.Encoding.UTF8.GetString(dmpUnzip)

            ' These three bytes are the UTF-8 byte order mark; decoding starts after them. Without
            ' the mark, the text is read as ISO-8859-1.
            If dmpUnzip(0) = 239 And dmpUnzip(1) = 187 And dmpUnzip(2) = 191 Then
                str = System.Text.Encoding.UTF8.GetString(dmpUnzip, 3, dmpUnzip.Length - 3)
            Else
                Dim iso As Encoding = Encoding.GetEncoding("iso8859-1")
                str = iso.GetString(dmpUnzip)
            End If

            ' Lines are split on LF only; a trailing CR is removed from each line below.
            Dim contrats As String() = str.Split(Chr(10))

            Dim DelimChar As Char = vbTab
            Dim leSerial As String = interface_librairie.getSerialNumber()
            For i2 = 0 To contrats.Length - 1
                Dim ligneStr As String = contrats(i2).Replace(vbCr, "")
                Dim fields = ligneStr.Split(DelimChar)
                If fields.Length > 5 Then
                    Dim ligneContrat As New ligneCorrespondance

                    ligneContrat.idcontrat = fields(0)
                    ligneContrat.typeContrat = fields(1)
                    ligneContrat.debutPeriode = fields(2)
                    ligneContrat.finPeriode = fields(3)
                    ligneContrat.numeroSerie = fields(4)
                    ligneContrat.utilisateurAG2035 = fields(5)
                    ligneContrat.montant = fields(6)
                    ' A match is stored but the scan continues, so a later matching line replaces
                    ' it. A match whose type is 2, 3, 11 or 12 ends the scan. For example, with
                    ' matches of type 5 and then type 2, the type 2 line is kept.
                    If ligneContrat.numeroSerie = leSerial Then
                        maCorrespondance = ligneContrat
                        If ligneContrat.typeContrat = 2 Or ligneContrat.typeContrat = 3 Or ligneContrat.typeContrat = 11 Or ligneContrat.typeContrat = 12 Then
                            Exit For
                        End If
                    End If
                End If
            Next

            ms.Close()

            hwresponse.Close()
            Return True

        Catch ex As Exception

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the URL and parses the Content-Length response header as a Long; a missing or
    ''' non-numeric header raises an exception.
    ''' </summary>
    Private Function getFileSize(ByVal url As String) As Long

        ' Use WebClient to connect to server and open url
        Using client As New Net.WebClient

            Using stream As Stream = client.OpenRead(url)

                ' Get file's infos from HTTP Headers ( case insensitive )
                Return Long.Parse(client.ResponseHeaders("Content-Length").ToString)

            End Using

        End Using
    End Function

    ''' <summary>
    ''' Runs on the form's thread through Invoke. The Boolean from synchroniser is not passed on,
    ''' because retourMethode takes no argument.
    ''' </summary>
    Private Sub mAssistant_thread_exited_on_form_thread()
        If retourMethode IsNot Nothing Then retourMethode.Invoke()
    End Sub

    Private Sub synchroniser(ByVal res As Boolean)
        If Not assistantMajSynchronizingObject Is Nothing Then
            Try
                mAssistant_thread_exited_on_form_thread_callback = New BooleanParameterCallbackMethode(Sub() mAssistant_thread_exited_on_form_thread())
                ' Invoke blocks the worker until the callback returns on the UI thread; any
                ' exception is logged, not rethrown.
                assistantMajSynchronizingObject.Invoke(mAssistant_thread_exited_on_form_thread_callback, New Object() {res})
            Catch ex As Exception
                interface_entree_generale_librairie.Log(ex.Message)
            End Try
        End If

    End Sub

    Private Sub rechercherMajThread()
        If chargerFichierMaj() = False Then
            synchroniser(False)
        End If
        synchroniser(True)
    End Sub

    Public Sub rechercherContrat(ByVal retourMethodeParam As BasicCallbackMethode,
                                 ByVal assistantMajSynchronizingObjectParam As Form)
        ' Cleared before the new thread starts, so a callback never sees a result from an earlier
        ' search.
        maCorrespondance = Nothing
        Try
            retourMethode = retourMethodeParam
            assistantMajSynchronizingObject = assistantMajSynchronizingObjectParam
            ' si un téléchargement est en cours , on le stoppe
            If Not assistantMajThread Is Nothing Then
                ' Aborts a search that may still be running, then waits 200 ms before the
                ' replacement thread is created.
                assistantMajThread.Abort()
                System.Threading.Thread.Sleep(200)
            End If

            ' on démarre un thread
            assistantMajThread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf rechercherMajThread))
            ' As a background thread it does not keep the process alive when the application
            ' exits.
            assistantMajThread.IsBackground = True
            assistantMajThread.Start()
        Catch ex As Exception
            interface_entree_generale_librairie.Log(ex.Message)
        End Try
    End Sub

    Private Function getLongVersion(ByVal version As String) As Long
        Dim toReturn As String = ""
        Dim lesSegments As String() = version.Split(".")
        For i As Integer = 0 To lesSegments.Length - 1
            If i <= 2 And lesSegments.Length > 1 Then
                toReturn = toReturn & lesSegments(i).PadLeft(2, "0")
            Else
                toReturn = toReturn & lesSegments(i)
            End If
        Next
        toReturn = toReturn.PadRight(9, "0")
        Return Convert.ToInt64(toReturn)
    End Function


End Module
End Namespace
