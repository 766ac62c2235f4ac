' Tests the e-prescription helpers: an ePrescription number is built from an instant, put in QR
' text and read back by the reader form; practitioners are looked up in annuaire extraction files;
' and a CDA document is packed into an IHE XDM zip attachment. Each test gets a GUID-named
' temporary folder with an annuaire subfolder, created in Preparer and removed in Nettoyer.
' ePrescription.basePath is set through the type and points the lookups at that folder.
Imports Teleservices
Imports System.IO.Compression

<TestFixture>
Public Class EPrescriptionMSSanteTests

    Private dossier As String

    <SetUp>
    Public Sub Preparer()
        dossier = Path.Combine(Path.GetTempPath(), "teleservices-eps-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dossier, "annuaire"))
    End Sub

    <TearDown>
    Public Sub Nettoyer()
        Try
            ' A deletion error is swallowed, so a file still held open cannot turn a passing test
            ' into a teardown failure.
            Directory.Delete(dossier, True)
        Catch
        End Try
    End Sub

    <Test>
    Public Sub le_QR_code_imprime_donne_au_lecteur_de_la_pharmacie_le_numero_de_l_ePrescription()
        ' The milliseconds matter because the instant decoded from the number must equal this
        ' value exactly.
        Dim quand As New Date(2024, 3, 5, 14, 7, 9, 123)
        Dim numero As String = ePrescription.creerIdentifiantUniquePrescription(quand)
        Dim texte As String = ePrescription.creerQrCodeEPrescription(numero, "D'ARTAGNAN", "Jean-Paul", "1980-01-15")

        Dim lecteur As New frmLectQrCode()
        lecteur.type = frmLectQrCode.typeLecture.ePrescription
        ' Both parameters receive the same QR text.
        lecteur.LireTexteQrCode(texte, texte)

        Assert.AreEqual(numero, lecteur.idPresc)
        Assert.AreEqual("", lecteur.messageErreur)
        Assert.AreEqual(quand, ePrescription.getDateDeIdentifiantEPrescription(numero))
    End Sub

    ' Un QR code dont les noms ne sont pas complétés à 90 caractères est lu sans erreur ; un QR code
    ' tronqué rend une erreur au lieu d'être perdu en silence.
    <Test>
    Public Sub le_lecteur_prend_des_noms_courts_et_signale_un_QR_code_tronque()
        Dim numero As String = ePrescription.creerIdentifiantUniquePrescription(New Date(2024, 3, 5, 14, 7, 9, 123))
        ' Hand-written version-2 JSON with short names that are not padded.
        Dim texte As String = "{""S"":{""V"":2,""ID"":""" & numero & """,""N"":""DUPONT"",""P"":""JEAN"",""D"":""1980-01-15""}}"
        Dim lecteur As New frmLectQrCode()
        lecteur.type = frmLectQrCode.typeLecture.ePrescription
        lecteur.LireTexteQrCode(texte, texte)
        Assert.AreEqual("", lecteur.messageErreur)
        Assert.AreEqual(numero, lecteur.idPresc)

        Dim tronque As New frmLectQrCode()
        tronque.type = frmLectQrCode.typeLecture.ePrescription
        ' The text is cut just after the opening of S, and the error message must begin with the
        ' expected sentence.
        tronque.LireTexteQrCode("{""S"":{", "{""S"":{")
        StringAssert.StartsWith("Les données du code 2D ne sont pas exploitables", tronque.messageErreur)
    End Sub

    <Test>
    Public Sub getInfosPSIdent_trouve_le_praticien_et_sa_boite_MSSante_dans_l_annuaire()
        ' Pipe-separated lines with a header row, a trailing pipe on each line and LF endings. The
        ' file holds two practitioners, so the lookup must pick the right one by Identifiant PP.
        File.WriteAllText(Path.Combine(dossier, "annuaire", "PS_LibreAcces_Personne_activite_202401.txt"),
            "Type d'identifiant PP|Identifiant PP|Identification nationale PP|Nom d'exercice|Prénom d'exercice|Libellé profession|Raison sociale site|Numéro Voie (coord. structure)|Libellé type de voie (coord. structure)|Libellé Voie (coord. structure)|Code postal (coord. structure)|Libellé commune (coord. structure)|Téléphone (coord. structure)|" & vbLf &
            "8|10001111111|810001111111|MARTIN|Anne|Médecin|Cabinet Martin|3|rue|des Lilas|75011|Paris|0102030405|" & vbLf &
            "8|10001234567|810001234567|DURAND|Paul|Médecin|Cabinet Durand|12|avenue|Foch|69006|Lyon|0472000000|" & vbLf)
        ' The box is linked to the practitioner through the same identifiers. Only the second
        ' practitioner has one.
        File.WriteAllText(Path.Combine(dossier, "annuaire", "Extraction_Correspondance_MSSante_202401.txt"),
            "Type de BAL|Adresse BAL|Type d'identifiant PP|Identifiant PP|Identification nationale PP|" & vbLf &
            "PER|paul.durand@medecin.mssante.fr|8|10001234567|810001234567|" & vbLf)
        ePrescription.basePath = dossier

        Dim ps As CDAReader.annuaireSante = ePrescription.getInfosPSIdent("10001234567")

        Assert.AreEqual("DURAND", ps.nom)
        ' The address joins the number, the type of way and the way's label with spaces: "12",
        ' "avenue", "Foch".
        Assert.AreEqual("12 avenue Foch", ps.adresse)
        Assert.AreEqual("0472000000", ps.tel)
        Assert.AreEqual("paul.durand@medecin.mssante.fr", ps.mailMsSante)
        ' An identifier found in neither file gives Nothing.
        Assert.IsNull(ePrescription.getInfosPSIdent("10009999999"))
    End Sub

    <Test>
    Public Sub creerPjDeCDA_emballe_le_document_CDA_pour_la_messagerie()
        Dim cda As New Xml.XmlDocument()
        cda.LoadXml("<ClinicalDocument xmlns=""urn:hl7-org:v3""><title>Synthèse</title></ClinicalDocument>")
        ' xdsTypeDocumentForce is what must show up in METADATA.XML.
        Dim alim As New DMPLibrary.ServicesDMP.Alimentation With {.titreDocument = "Synthèse", .xdsTypeDocumentForce = "urn:asip:ci-sis:vsm:2012"}

        Dim pj As accesMSSante.pieceJointe = accesMSSante.creerPjDeCDA(cda, alim, New Date(2024, 3, 5))

        Assert.AreEqual("IHE_XDM.ZIP", pj.nomPiece)
        Using archive As New ZipArchive(New MemoryStream(pj.contenu))
            ' The entry paths inside the zip are fixed, and DOC0001.XML must hold the CDA's
            ' OuterXml unchanged.
            Using lu As New StreamReader(archive.GetEntry("IHE_XDM/SUBSET01/DOC0001.XML").Open())
                Assert.AreEqual(cda.OuterXml, lu.ReadToEnd())
            End Using
            Using lu As New StreamReader(archive.GetEntry("IHE_XDM/SUBSET01/METADATA.XML").Open())
                StringAssert.Contains("urn:asip:ci-sis:vsm:2012", lu.ReadToEnd())
            End Using
            Assert.IsNotNull(archive.GetEntry("INDEX.HTM"))
        End Using
    End Sub

End Class
