' Fetches an encrypted, compressed contract table over HTTPS on a background thread and keeps the
' row matching this machine's serial number in maCorrespondance. rechercherContrat clears that
' result, stores the callback and the form, and starts rechercherMajThread. That thread downloads
' the data (chargerFichierMaj), then decrypts, inflates and parses it (chargerFichierMajByte).
' synchroniser then marshals back to the form's thread, where the stored callback runs with no
' argument, so callers read maCorrespondance to learn the outcome. Callback, form and thread are
' module-wide, so only one search is tracked at a time.
Option Compare Text
Imports System.Net
Imports System.IO
Imports System.Threading
Imports DMPLibrary
Imports Structures_publiques_services

Public Module mAssistantSupport
    ''' <summary>
    ''' One tab-separated row of the table, with columns 0 to 6 kept as strings in this order.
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
    ''' <summary>
    ''' Written on the worker thread; Nothing means no row matched, the download failed or a search
    ''' is still running.
    ''' </summary>
    Public maCorrespondance As ligneCorrespondance = Nothing
    Private mAssistant_thread_exited_on_form_thread_callback As mAssistantMaj.BooleanParameterCallbackMethode


    'en mode maj
    Public Function chargerFichierMaj() As Boolean
        Try
            Dim pageDalneriaContrat As String
            If nomApplication = "TELTAREX" Then
                pageDalneriaContrat = "https://www.editeur.example/expContratsTeltarex.cli"
            Else
                pageDalneriaContrat = "https://www.editeur.example/expContrats.cli"
            End If
            ' This setting applies to the whole process, not only to this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
            Dim myWebRequest As HttpWebRequest = HttpWebRequest.Create(pageDalneriaContrat)
            Dim myWebResponse As HttpWebResponse = myWebRequest.GetResponse()
            Dim myWebSource As Stream = myWebResponse.GetResponseStream()
            Dim myMemoryStream As New MemoryStream()
            StreamUtil.CopyTo(myWebSource, myMemoryStream)
            myMemoryStream.Position = 0
            Dim compresseddecrypteesBytesRead() As Byte = StreamUtil.getBytesFromStream(myMemoryStream)
            ' Decryption comes first and inflating second, so the payload was compressed before it
            ' was encrypted. Any failure in download, decryption, inflating or parsing lands in
            ' the Catch and yields False.
            Dim decompresseddecrypteesBytesRead() As Byte = CryptoUtil.DecryptDataFromPassword_Aes(compresseddecrypteesBytesRead, "<MOT_DE_PASSE_LICENCES>")
            Dim decrypteesBytesRead() As Byte = StreamUtil.DeCompressDeflate(decompresseddecrypteesBytesRead)
            chargerFichierMajByte(decrypteesBytesRead)
            myMemoryStream.Close()
            myWebResponse.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub chargerFichierMajByte(ByVal decompresseddecrypteesBytesRead() As Byte)
        Dim lecture As String = System.Text.Encoding.UTF8.GetString(decompresseddecrypteesBytesRead)
        ' Three leading bytes EF BB BF mark UTF-8 and are skipped; any other start is read as
        ' ISO-8859-1, so the decode above is always replaced.
        If decompresseddecrypteesBytesRead(0) = &HEF And decompresseddecrypteesBytesRead(1) = &HBB And decompresseddecrypteesBytesRead(2) = &HBF Then
            lecture = System.Text.Encoding.UTF8.GetString(decompresseddecrypteesBytesRead, 3, decompresseddecrypteesBytesRead.Length - 3)
        Else
            Dim ee As System.Text.Encoding = System.Text.Encoding.GetEncoding("iso8859-1")
            lecture = ee.GetString(decompresseddecrypteesBytesRead)
        End If
        Dim lignes() As String = lecture.Split(ControlChars.Lf)
        Dim separateurChamps As Char = ControlChars.Tab
        Dim numeroSerie As String = teleservices_librairie.getSerialNumber()
        For i As Integer = 0 To lignes.Length - 1
            ' Splitting on LF and then stripping CR accepts both CRLF and LF line ends.
            Dim strligne As String = lignes(i).Replace(ControlChars.Cr, "")
            Dim champs() As String = strligne.Split(separateurChamps)
            ' Lines with five or fewer fields, blank lines included, are skipped.
            If champs.Length > 5 Then
                Dim avalider As New ligneCorrespondance
                avalider.idcontrat = champs(0)
                avalider.typeContrat = champs(1)
                avalider.debutPeriode = champs(2)
                avalider.finPeriode = champs(3)
                avalider.numeroSerie = champs(4)
                avalider.utilisateurAG2035 = champs(5)
                avalider.montant = champs(6)
                ' Option Compare Text makes this string comparison ignore case.
                If avalider.numeroSerie = numeroSerie Then
                    ' For this application name, each matching row overwrites the previous one, so
                    ' the last match in the file wins. Otherwise the first matching row of type 2,
                    ' 3, 11 or 12 wins and the loop stops. typeContrat is compared numerically, so
                    ' "02" matches 2.
                    If nomApplication = "TELTAREX" Then
                        maCorrespondance = avalider
                    Else
                        If avalider.typeContrat = 2 Or avalider.typeContrat = 3 Or avalider.typeContrat = 11 Or avalider.typeContrat = 12 Then
                            maCorrespondance = avalider
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the URL and parses the response's Content-Length header as a Long, without reading the
    ''' body.
    ''' </summary>
    Private Function getFileSize(ByVal url As String) As Long
        Using wC As New WebClient()
            Using wC.OpenRead(url)
                Return Long.Parse(wC.ResponseHeaders("Content-Length").ToString())
            End Using
        End Using
    End Function

    Private assistantMajSynchronizingObject As System.Windows.Forms.Form = Nothing
    Private assistantMajThread As Threading.Thread = Nothing

    Private retourMethode As BasicCallbackMethode

    Private Sub mAssistant_thread_exited_on_form_thread()
        If retourMethode IsNot Nothing Then
            retourMethode()
        End If
    End Sub
    ''' <summary>
    ''' Invoke blocks the worker until the form thread has run the delegate. The result flag is
    ''' passed along, but the target takes no parameter and drops it. With no form set, nothing is
    ''' called, and Invoke errors are only logged.
    ''' </summary>
    Private Sub synchroniser(ByVal [res] As Boolean)
        ' S'assure que la demande de synchronisation est bien renseignée
        If assistantMajSynchronizingObject IsNot Nothing Then
            Try
                mAssistant_thread_exited_on_form_thread_callback = AddressOf mAssistant_thread_exited_on_form_thread
                'Appel de la callback de manière synchronisée
                ' Doit être appelé à travers un object de synchronisation(ex:ISynchronizeInvoke) pour être certain que la méthode est exécutée sur le thread
                ' du controle(Form) correspondant.
                assistantMajSynchronizingObject.Invoke(mAssistant_thread_exited_on_form_thread_callback, New Object() {[res]})
            Catch ex As Exception
                Log(ex.Message)
            End Try
        End If
    End Sub

    Private Sub rechercherMajThread()
        If chargerFichierMaj() = False Then
            synchroniser(False)
        Else
            synchroniser(True)
        End If
    End Sub

    ''' <summary>
    ''' A previous search thread is aborted and given 200 ms before the new one starts. The new
    ''' thread is a background thread, so it does not keep the process alive.
    ''' </summary>
    Public Sub rechercherContrat(ByVal retourMethodeParam As BasicCallbackMethode, ByVal assistantMajSynchronizingObjectParam As System.Windows.Forms.Form)
        maCorrespondance = Nothing
        Try
            retourMethode = retourMethodeParam
            assistantMajSynchronizingObject = assistantMajSynchronizingObjectParam
            If assistantMajThread IsNot Nothing Then
                assistantMajThread.Abort()
                Thread.Sleep(200)
            End If
            assistantMajThread = New Thread(AddressOf rechercherMajThread)
            assistantMajThread.IsBackground = True
            assistantMajThread.Start()
        Catch ex As Exception
            Log(ex.Message)
        End Try
    End Sub

    Private Function getLongVersion(ByVal version As String) As Long
        Dim tabVersion() As String = version.Split(".")
        Dim longVersion As String = ""
        For i As Integer = 0 To tabVersion.Length - 1
            If i <= 2 And tabVersion.Length > 1 Then
                longVersion += tabVersion(i).PadLeft(2, "0")
            Else
                longVersion += tabVersion(i)
            End If
        Next
        longVersion = longVersion.PadRight(9, "0")
        Return Convert.ToInt64(longVersion)
    End Function
End Module
