Option Strict Off
Option Explicit On

Imports Org.BouncyCastle.Crypto

''' <summary>
''' La liste d'opposition (LOI) lue par le moteur (LOI.charger_Fichier_LOI) : le certificat de
''' contrôle joint au fichier doit être celui du serveur de distribution, en cours de validité.
''' </summary>
<TestFixture>
Public Class LoiTests

    ''' <summary>
    ''' Un fichier LOI (ou dLOI, d'après l'extension de nomFichier) : en-tête, liste, contrôle sans
    ''' signature, certificat joint.
    ''' </summary>
    Private Shared Function FichierLoi(dossier As String, cle As AsymmetricCipherKeyPair, debut As Date, fin As Date, Optional nomFichier As String = Nothing, Optional liste As Byte() = Nothing) As String
        If liste Is Nothing Then liste = {&HFF, &H1}
        Dim dloi As Boolean = nomFichier IsNot Nothing AndAlso nomFichier.EndsWith(".dloi")
        ' Certificat du serveur de distribution, autosigné, valable de debut à fin.
        Dim generateur As New Org.BouncyCastle.X509.X509V3CertificateGenerator()
        Dim nom As New Org.BouncyCastle.Asn1.X509.X509Name("CN=" & LOI.serveur_distribution)
        generateur.SetSerialNumber(Org.BouncyCastle.Math.BigInteger.One)
        generateur.SetIssuerDN(nom)
        generateur.SetSubjectDN(nom)
        generateur.SetNotBefore(debut.ToUniversalTime())
        generateur.SetNotAfter(fin.ToUniversalTime())
        generateur.SetPublicKey(cle.Public)
        Dim cert As Byte() = generateur.Generate(New Operators.Asn1SignatureFactory("SHA256WithRSA", cle.Private)).GetEncoded()
        Dim fichier As String = Path.Combine(dossier, If(nomFichier, Guid.NewGuid().ToString("N") & ".loi"))
        Using f As New FileStream(fichier, FileMode.Create), w As New BinaryWriter(f)
            ' Une dLOI porte en plus les références des listes précédente et actuelle, et sa signature.
            w.Write(Text.Encoding.ASCII.GetBytes("0001" & If(dloi, "DLOI", "LOI").PadRight(20) & "01" & "000000000001" & "0801" & If(dloi, "000000000001" & "000000000002" & "0000", "") & liste.Length.ToString("D8")))
            w.Write(liste)
            w.Write(Text.Encoding.ASCII.GetBytes("0000" & "0000" & cert.Length.ToString("D4")))
            w.Write(cert)
        End Using
        Return fichier
    End Function

    <Test>
    Public Sub UneListeAuCertificatExpireNestPasChargee()
        Dim dossier As String = Path.Combine(Path.GetTempPath(), "loi-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        Try
            Dim generateur As New Generators.RsaKeyPairGenerator()
            generateur.Init(New KeyGenerationParameters(New Org.BouncyCastle.Security.SecureRandom(), 2048))
            Dim cle As AsymmetricCipherKeyPair = generateur.GenerateKeyPair()
            Dim donnees As Byte() = Nothing
            ' Certificat du serveur en cours de validité : la liste est chargée.
            LOI.charger_Fichier_LOI(FichierLoi(dossier, cle, Now.AddDays(-1), Now.AddYears(1)), donnees)
            Assert.AreEqual(New Byte() {&HFF, &H1}, donnees)
            ' Certificat du même serveur, expiré depuis un an : la liste est refusée.
            donnees = Nothing
            LOI.charger_Fichier_LOI(FichierLoi(dossier, cle, Now.AddYears(-2), Now.AddYears(-1)), donnees)
            Assert.IsNull(donnees)
        Finally
            Directory.Delete(dossier, True)
        End Try
    End Sub

    <Test>
    Public Sub UneMiseAJourParDLoiGardeLEnTeteDeLaListe()
        Dim dossier As String = Path.Combine(Path.GetTempPath(), "loi-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        Dim courant As String = Environment.CurrentDirectory
        Try
            Dim generateur As New Generators.RsaKeyPairGenerator()
            generateur.Init(New KeyGenerationParameters(New Org.BouncyCastle.Security.SecureRandom(), 2048))
            Dim cle As AsymmetricCipherKeyPair = generateur.GenerateKeyPair()
            ' La liste (FF 01) et sa mise à jour, plus longue d'un octet, dans le dossier courant.
            FichierLoi(dossier, cle, Now.AddDays(-1), Now.AddYears(1), "200804111007.loi")
            FichierLoi(dossier, cle, Now.AddDays(-1), Now.AddYears(1), "190001011000_200804101001.dloi", {&HF, &H0, &H80})
            Environment.CurrentDirectory = dossier
            LOI.charger_LOI()
            LOI.mettre_a_jour_LOI()
            ' La liste écrite se relit : la liste mise à jour, avec son en-tête et son contrôle.
            Dim donnees As Byte() = Nothing
            LOI.charger_Fichier_LOI("200804111007.loi", donnees)
            Assert.AreEqual(New Byte() {&HF0, &H1, &H80}, donnees)
        Finally
            Environment.CurrentDirectory = courant
            Directory.Delete(dossier, True)
        End Try
    End Sub

    <Test>
    Public Sub UneCarteSeVerifieApresUneListeRefusee()
        Dim dossier As String = Path.Combine(Path.GetTempPath(), "loi-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        Dim courant As String = Environment.CurrentDirectory
        Try
            Dim generateur As New Generators.RsaKeyPairGenerator()
            generateur.Init(New KeyGenerationParameters(New Org.BouncyCastle.Security.SecureRandom(), 2048))
            ' La liste du dossier courant porte un certificat expiré : elle n'est pas chargée.
            FichierLoi(dossier, generateur.GenerateKeyPair(), Now.AddYears(-2), Now.AddYears(-1), "200804111007.loi")
            Environment.CurrentDirectory = dossier
            LOI.charger_LOI()
            ' Sans liste, la carte se vérifie comme un numéro au-delà de la liste.
            Assert.IsTrue(LOI.verifier_carte_vitale(9))
        Finally
            Environment.CurrentDirectory = courant
            Directory.Delete(dossier, True)
        End Try
    End Sub

End Class
