Option Compare Text

Imports QRCoder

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

    ''' <summary>
    ''' Draws the QR code of texte in a square of cote millimetres (1/96 inch units of g) at x, y,
    ''' each module pixelsParModule pixels before scaling, with logo in the middle when given.
    ''' </summary>
    Public Sub RenderQrCode(ByVal niveau As QRCodeGenerator.ECCLevel, ByVal texte As String, ByVal pixelsParModule As Integer, ByVal logo As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal cote As Integer, ByVal g As Graphics)
        Using generateur As New QRCodeGenerator()
            Using donnees As QRCodeData = generateur.CreateQrCode(texte, niveau)
                Using qr As New QRCode(donnees)
                    Using image As Bitmap = qr.GetGraphic(pixelsParModule, Color.Black, Color.White, logo)
                        Dim modeMemo As Drawing2D.InterpolationMode = g.InterpolationMode
                        g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                        Dim taille As Single = CSng(cote / 0.264583333)
                        g.DrawImage(image, CSng(x), CSng(y), taille, taille)
                        g.InterpolationMode = modeMemo
                    End Using
                End Using
            End Using
        End Using
    End Sub

End Module
