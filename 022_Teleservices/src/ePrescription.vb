Option Compare Text

''' <summary>
''' The electronic prescription: the journal of its events.
''' </summary>
Public Module ePrescription

    ''' <summary>
    ''' Appends one line (date;action;code;type;message) to TLSI/FisiEPrescription.log.
    ''' </summary>
    Public Sub logEPrescription(ByVal message As String, ByVal typePrescription As String, ByVal action As String, ByVal code As String)
        Try
            Dim dossier As String = My.Application.Info.DirectoryPath & "/TLSI"
            If Not IO.Directory.Exists(dossier) Then IO.Directory.CreateDirectory(dossier)
            Dim ligne As String = Format(Now, "dd/MM/yyyy;HH:mm:ss:ff") & ";" & action & ";" & code & ";" & typePrescription & ";" & message & vbNewLine
            My.Computer.FileSystem.WriteAllText(dossier & "/FisiEPrescription.log", ligne, True)
        Catch ex As Exception
            interneTeleservice.Log("logEPrescription : " & ex.Message)
        End Try
    End Sub

End Module
