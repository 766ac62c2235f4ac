Option Compare Text
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.DirectoryServices.Protocols

''' <summary>
''' Certificates: the Windows stores, PEM files, the directories of the card and health
''' authorities (LDAP), and the revocation lists they publish.
''' </summary>
Public Module CertificateUtil

    ''' <summary>
    ''' The first value of an attribute of one entry of an LDAP directory (anonymous bind, port
    ''' 389), Nothing when the directory, the entry or the attribute cannot be had.
    ''' </summary>
    Public Function getDataLDAP(ByVal dn As String, ByVal attribut As String, ByVal serveur As String) As Byte()
        Try
            Using connexion As New LdapConnection(New LdapDirectoryIdentifier(serveur, 389))
                connexion.AuthType = AuthType.Anonymous
                connexion.SessionOptions.ProtocolVersion = 3
                connexion.Timeout = TimeSpan.FromSeconds(20)
                Dim requete As New SearchRequest(dn, "(objectClass=*)", SearchScope.Base, attribut)
                Dim reponse As SearchResponse = DirectCast(connexion.SendRequest(requete), SearchResponse)
                If reponse.Entries.Count = 0 Then Return Nothing
                For Each nom As String In reponse.Entries(0).Attributes.AttributeNames
                    Dim valeurs() As Object = reponse.Entries(0).Attributes(nom).GetValues(GetType(Byte()))
                    If valeurs.Length > 0 Then Return DirectCast(valeurs(0), Byte())
                Next
            End Using
        Catch ex As Exception
            interneTeleservice.Log("getDataLDAP " & serveur & " " & dn & " : " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The valid certificate whose subject holds nom, searched in the store of the user then of the
    ''' machine; Nothing when none.
    ''' </summary>
    Public Function GetCertificateFromStore(ByVal magasin As StoreName, ByVal nom As String) As X509Certificate2
        For Each emplacement As StoreLocation In {StoreLocation.CurrentUser, StoreLocation.LocalMachine}
            Dim store As New X509Store(magasin, emplacement)
            Try
                store.Open(OpenFlags.ReadOnly)
                Dim trouves As X509Certificate2Collection = store.Certificates.Find(X509FindType.FindBySubjectName, nom, False)
                If trouves.Count > 0 Then Return trouves(0)
            Catch ex As Exception
            Finally
                store.Close()
            End Try
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds the certificate to the personal store of the user or of the machine.
    ''' </summary>
    Public Sub PutCertificateToStore(ByVal cert As X509Certificate2, ByVal emplacement As StoreLocation)
        Dim store As New X509Store(StoreName.My, emplacement)
        store.Open(OpenFlags.ReadWrite)
        Try
            store.Add(cert)
        Finally
            store.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads a certificate file, PEM (BEGIN CERTIFICATE) or DER; Nothing when there is none.
    ''' </summary>
    Public Function ImportFromPEM(ByVal fichier As String) As X509Certificate2
        If Not File.Exists(fichier) Then Return Nothing
        Dim contenu() As Byte = File.ReadAllBytes(fichier)
        Dim texte As String = Text.Encoding.ASCII.GetString(contenu)
        Const debut As String = "-----BEGIN CERTIFICATE-----"
        Const fin As String = "-----END CERTIFICATE-----"
        Dim p As Integer = texte.IndexOf(debut)
        If p >= 0 Then
            Dim q As Integer = texte.IndexOf(fin, p)
            contenu = Convert.FromBase64String(texte.Substring(p + debut.Length, q - p - debut.Length))
        End If
        Return New X509Certificate2(contenu)
    End Function

    Public Sub ExportToPEM(ByVal cert As X509Certificate2, ByVal fichier As String)
        Dim sb As New Text.StringBuilder
        sb.Append("-----BEGIN CERTIFICATE-----" & vbLf)
        sb.Append(Convert.ToBase64String(cert.Export(X509ContentType.Cert), Base64FormattingOptions.InsertLineBreaks).Replace(vbCrLf, vbLf))
        sb.Append(vbLf & "-----END CERTIFICATE-----" & vbLf)
        File.WriteAllText(fichier, sb.ToString())
    End Sub

    ''' <summary>
    ''' True when the revocation list (DER or PEM) lists the certificate; False without a list.
    ''' </summary>
    Public Function IsCertificateInCrl(ByVal cert As X509Certificate2, ByVal crl_data() As Byte) As Boolean
        If crl_data Is Nothing OrElse cert Is Nothing Then Return False
        Dim crl As Org.BouncyCastle.X509.X509Crl = New Org.BouncyCastle.X509.X509CrlParser().ReadCrl(crl_data)
        If crl Is Nothing Then Return False
        Dim certBC As Org.BouncyCastle.X509.X509Certificate = New Org.BouncyCastle.X509.X509CertificateParser().ReadCertificate(cert.RawData)
        Return crl.IsRevoked(certBC)
    End Function

End Module
