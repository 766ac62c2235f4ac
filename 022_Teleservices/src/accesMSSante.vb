Option Compare Text
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' The secure health mail (MSSanté): where its settings are, the certificate that authenticates
''' the practice, the files joined to a message and the thread of the running transfer.
''' </summary>
Public Module accesMSSante

    ''' <summary>
    ''' Folder of the communication module, whose Kermyse.ini holds the [MsSante] and [general]
    ''' settings of the mail.
    ''' </summary>
    Public RepertoireKermyse As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' Certificate of the practice presented to the MSSanté servers, set once it is loaded.
    ''' </summary>
    Public authCertificate As X509Certificate2 = Nothing
    Public transfertsThread As Threading.Thread = Nothing

    Public Class pieceJointe
        Public nomPiece As String = ""
        Public type As String = ""
        Public contenu() As Byte
    End Class

    Public Function getConfigIniMsSante() As String
        Return RepertoireKermyse & "\Kermyse.ini"
    End Function

    ''' <summary>
    ''' The message of a row of the communication module's history (its numero).
    ''' </summary>
    Public Function remplirMessageRecuCommun(ByVal rs As DAO.Recordset) As structures_publiques_generales.messageRecuCommun
        Return New structures_publiques_generales.messageRecuCommun With {.numMess = zerosinull(rs.Fields("numero"))}
    End Function

End Module
