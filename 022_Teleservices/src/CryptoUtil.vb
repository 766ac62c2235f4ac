Option Compare Text
Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Encryption of the files sent to the health insurance (CMS enveloped data for a certificate,
''' as "openssl smime -encrypt -binary -outform DER" makes it) and decryption of data protected
''' by a password.
''' </summary>
Public Module CryptoUtil

    ''' <summary>
    ''' Data encrypted for the holder of the certificate of the PEM file (CMS EnvelopedData, DER,
    ''' triple DES); Nothing when the certificate cannot be read.
    ''' </summary>
    Public Function encryptDataOpenSSL(ByVal data() As Byte, ByVal fichierCertificatPEM As String) As Byte()
        Dim cert As X509Certificates.X509Certificate2 = CertificateUtil.ImportFromPEM(fichierCertificatPEM)
        If cert Is Nothing Then Return Nothing
        Dim certBC As Org.BouncyCastle.X509.X509Certificate = New Org.BouncyCastle.X509.X509CertificateParser().ReadCertificate(cert.RawData)
        Dim generateur As New Org.BouncyCastle.Cms.CmsEnvelopedDataGenerator()
        generateur.AddKeyTransRecipient(certBC)
        Dim enveloppe As Org.BouncyCastle.Cms.CmsEnvelopedData = generateur.Generate(New Org.BouncyCastle.Cms.CmsProcessableByteArray(data), Org.BouncyCastle.Cms.CmsEnvelopedGenerator.DesEde3Cbc)
        Return enveloppe.GetEncoded()
    End Function

    ''' <summary>
    ''' AES-256-CBC data: the first 16 bytes are the IV, the key is the SHA-256 of the password
    ''' (UTF-8), padding PKCS#7.
    ''' </summary>
    Public Function DecryptDataFromPassword_Aes(ByVal data() As Byte, ByVal motDePasse As String) As Byte()
        Using aes As Aes = Aes.Create(), sha As SHA256 = SHA256.Create()
            aes.Key = sha.ComputeHash(Text.Encoding.UTF8.GetBytes(motDePasse))
            Dim iv(15) As Byte
            Array.Copy(data, iv, 16)
            aes.IV = iv
            aes.Mode = CipherMode.CBC
            aes.Padding = PaddingMode.PKCS7
            Using dec As ICryptoTransform = aes.CreateDecryptor()
                Return dec.TransformFinalBlock(data, 16, data.Length - 16)
            End Using
        End Using
    End Function

End Module
