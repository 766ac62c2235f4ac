Option Compare Text
Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Streams to bytes and text, files written from bytes, raw deflate.
''' </summary>
Public Module StreamUtil

    ''' <summary>
    ''' Copies what is left of source into destination (whose position stays at its end).
    ''' </summary>
    Public Sub CopyTo(ByVal source As Stream, ByVal destination As Stream)
        Dim buffer(81919) As Byte
        Dim lus As Integer = source.Read(buffer, 0, buffer.Length)
        While lus > 0
            destination.Write(buffer, 0, lus)
            lus = source.Read(buffer, 0, buffer.Length)
        End While
    End Sub

    ''' <summary>
    ''' The bytes from the current position to the end of the stream.
    ''' </summary>
    Public Function getBytesFromStream(ByVal flux As Stream) As Byte()
        Using ms As New MemoryStream()
            CopyTo(flux, ms)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' The text of a stream: UTF-8 when it starts with a UTF-8 byte order mark or is valid UTF-8,
    ''' else ISO-8859-1 (the files the older programs write).
    ''' </summary>
    Public Function getStandardStringFromStream(ByVal flux As Stream) As String
        Dim octets() As Byte = getBytesFromStream(flux)
        If octets.Length >= 3 AndAlso octets(0) = &HEF AndAlso octets(1) = &HBB AndAlso octets(2) = &HBF Then
            Return Text.Encoding.UTF8.GetString(octets, 3, octets.Length - 3)
        End If
        Try
            Return New Text.UTF8Encoding(False, True).GetString(octets)
        Catch ex As Text.DecoderFallbackException
            Return Text.Encoding.GetEncoding("iso-8859-1").GetString(octets)
        End Try
    End Function

    ''' <summary>
    ''' Writes data to the file, replacing it.
    ''' </summary>
    Public Sub exporterDataDansFichier(ByVal data() As Byte, ByVal fichier As String)
        File.WriteAllBytes(fichier, data)
    End Sub

    ''' <summary>
    ''' Inflates raw deflate data (RFC 1951).
    ''' </summary>
    Public Function DeCompressDeflate(ByVal data() As Byte) As Byte()
        Using entree As New MemoryStream(data), deflate As New DeflateStream(entree, CompressionMode.Decompress)
            Return getBytesFromStream(deflate)
        End Using
    End Function

End Module
