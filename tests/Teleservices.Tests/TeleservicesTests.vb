' Unit tests for Teleservices helpers: reading fields from ¤-separated strings, DAO seeks on a
' two-column index, RTF printing, parsing CDA results and attachments, QR and datamatrix texts,
' bar-code keyboard translation, VSM integration, and the validity of a PS assertion across time
' zones. SetUp gives each test a GUID-named temporary folder, and TearDown removes it, ignoring
' errors. The nested EnregistreurImpression sits between RtfPrinter and the standard printing
' surface and records each drawn string with a bold marker, so the RTF tests assert on text and
' style without a printer.
Imports Teleservices
Imports System.Drawing
Imports System.Drawing.Printing

<TestFixture>
Public Class TeleservicesTests

    Private dossier As String

    <SetUp>
    Public Sub Preparer()
        dossier = Path.Combine(Path.GetTempPath(), "teleservices-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
    End Sub

    <TearDown>
    Public Sub Nettoyer()
        Try
            Directory.Delete(dossier, True)
        Catch
        End Try
    End Sub

    <Test>
    Public Sub Extr_lit_les_champs_un_a_un_et_saute_ceux_demandes()
        ' The calls share s, and each one returns the next field: 3, then Dupont, then the empty
        ' field, then with a skip of 1 it passes Jean and returns ALD, and finally an empty string
        ' at the end.
        Dim s As String = "¤3¤Dupont¤¤Jean¤ALD¤"
        Assert.AreEqual(3.0, StringUtil.ExtrNum(s))
        Assert.AreEqual("Dupont", StringUtil.Extr(s))
        Assert.AreEqual("", StringUtil.Extr(s))
        Assert.AreEqual("ALD", StringUtil.Extr(s, 1))
        Assert.AreEqual("", StringUtil.Extr(s))
    End Sub

    <Test>
    Public Sub BaseUtil_cherche_une_ligne_par_un_index_de_deux_colonnes()
        Dim nomBase As String = Path.Combine(dossier, "bio.mdb")
        Dim db As DAO.Database = UpgradeSupport.DAODBEngine_definst.CreateDatabase(nomBase, ";LANGID=0x0409;CP=1252;COUNTRY=0")
        Dim tdf As DAO.TableDef = db.CreateTableDef("variable")
        tdf.Fields.Append(tdf.CreateField("num_patient", DAO.DataTypeEnum.dbLong))
        tdf.Fields.Append(tdf.CreateField("num_var", DAO.DataTypeEnum.dbLong))
        tdf.Fields.Append(tdf.CreateField("valeur", DAO.DataTypeEnum.dbText, 50))
        db.TableDefs.Append(tdf)
        ' The index name contains a hyphen, and its fields are separated by a semicolon as DAO
        ' expects.
        Dim idx As DAO.Index = db.TableDefs("variable").CreateIndex("num_patient-num_var")
        idx.Fields = "num_patient;num_var"
        db.TableDefs("variable").Indexes.Append(idx)
        Dim rs As DAO.Recordset = db.OpenRecordset("variable", DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' Rows (1,7) and (2,8) each share one column with (2,7), so a seek that matched on only
        ' one column would return the wrong row.
        For Each ligne In {Tuple.Create(1, 7, "a"), Tuple.Create(2, 7, "b"), Tuple.Create(2, 8, "c")}
            rs.AddNew()
            rs.Fields("num_patient").Value = ligne.Item1
            rs.Fields("num_var").Value = ligne.Item2
            rs.Fields("valeur").Value = ligne.Item3
            rs.Update()
        Next
        rs.Close()
        db.Close()

        Dim base As DAO.Database = Nothing
        Dim tb As DAO.Recordset = Nothing
        Assert.IsTrue(BaseUtil.OuvertureBase(base, nomBase, False, False, False, ""))
        Assert.IsTrue(BaseUtil.OuvertureTable(base, tb, "variable", 0, False, ""))
        ' The index has to be chosen before SeekEnr. The seek then matches both key values against
        ' num_patient and num_var in order.
        BaseUtil.IndexEnr(tb, "num_patient-num_var")
        Assert.IsTrue(BaseUtil.SeekEnr(tb, "=", 2, 7))
        Assert.AreEqual("b", fonctionsCommunes.videsinull(tb.Fields("valeur")))
        ' Both 1 and 8 exist separately, but the pair (1,8) does not.
        Assert.IsFalse(BaseUtil.SeekEnr(tb, "=", 1, 8))
        tb.Close()
        base.Close()
    End Sub

    <Test>
    Public Sub RtfPrinter_imprime_le_gras_et_un_tableau_sur_un_PrintDocument()
        ' One paragraph of normal text with bold switched on for one word and off again by \b0,
        ' followed by a table of two rows with two cells each.
        Dim rtf As String = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
            "\viewkind4\uc1\pard\f0\fs20 Normal \b Gras\b0  fin\par" & vbCrLf &
            "\trowd\cellx2000\cellx4000\pard\intbl A1\cell B1\cell\row" & vbCrLf &
            "\trowd\cellx2000\cellx4000\pard\intbl A2\cell B2\cell\row" & vbCrLf & "\pard\par" & vbCrLf & "}" & vbCrLf
        Dim pages As Integer = 0
        Dim textes As New List(Of String)
        Dim doc As New PrintDocument()
        ' The preview controller renders into memory, so no printer is needed.
        doc.PrintController = New PreviewPrintController()
        Dim printer As New RtfPrinter()
        Dim premiere As Boolean = True
        AddHandler doc.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                      Dim impr As New EnregistreurImpression(e, textes)
                                      ' The RTF is parsed only on the first page, so a later page
                                      ' would continue where printing stopped. printerY goes back
                                      ' to 0 on every page so drawing starts at the top.
                                      If premiere Then
                                          printer.initialiserImpressionRTF(impr, rtf, New Font("Arial", 10))
                                          premiere = False
                                      End If
                                      printer.printerY = 0
                                      printer.imprRTF(impr, New Font("Arial", 10), False)
                                      pages += 1
                                  End Sub
        doc.Print()
        ' The text fits on one page, so the PrintPage handler runs once.
        Assert.AreEqual(1, pages)
        ' The "|B" suffix added by Noter shows that "Gras" was drawn in bold.
        Assert.IsTrue(textes.Exists(Function(t) t.Contains("Gras") AndAlso t.EndsWith("|B")), String.Join(" / ", textes))
        Assert.IsTrue(textes.Exists(Function(t) t.Contains("A2")), String.Join(" / ", textes))
        Assert.IsTrue(textes.Exists(Function(t) t.Contains("B2")), String.Join(" / ", textes))
    End Sub

    ''' <summary>
    ''' Draws through the standard printing surface and notes every text drawn with its style.
    ''' </summary>
    Private Class EnregistreurImpression
        Inherits clImpressionStandard
        Implements clImpression
        Private ReadOnly textes As List(Of String)
        Public Sub New(e As PrintPageEventArgs, textes As List(Of String))
            ' The page event is handed to the inherited ev for the base drawing calls.
            Me.ev = e
            Me.textes = textes
        End Sub
        Private Sub Noter(s As String, ft As Font)
            ' For example, "Gras" drawn in a bold font is noted as "Gras|B".
            textes.Add(s & If(ft.Bold, "|B", ""))
        End Sub
        ''' <summary>
        ''' Calls made through clImpression reach this method. It records the text and then passes
        ''' the call to MyBase, so the printed output is unchanged.
        ''' </summary>
        Public Overloads Sub drawString(str As String, ft As Font, br As clBrush, rect As RectangleF) Implements clImpression.drawString
            Noter(str, ft) : MyBase.drawString(str, ft, br, rect)
        End Sub
        Public Overloads Sub drawStringPos(str As String, ft As Font, br As clBrush, x As Single, y As Single) Implements clImpression.drawStringPos
            Noter(str, ft) : MyBase.drawStringPos(str, ft, br, x, y)
        End Sub
        Public Overloads Sub drawStringFormat(str As String, ft As Font, br As clBrush, x As Single, y As Single, f As StringFormat) Implements clImpression.drawStringFormat
            Noter(str, ft) : MyBase.drawStringFormat(str, ft, br, x, y, f)
        End Sub
    End Class

    <Test>
    Public Sub CDAReader_lit_le_patient_les_resultats_et_le_fichier_joint()
        ' These bytes are base64-encoded into the CDA, so contenuFichier can be compared with them
        ' byte for byte.
        Dim pdf As Byte() = System.Text.Encoding.ASCII.GetBytes("%PDF-1.4 compte rendu")
        ' The patient id extension is read as the NIR, the family name has qualifier BR, and
        ' birthTime is in yyyyMMdd form. There is one observation with a reference range, and an
        ' observationMedia carrying the PDF.
        Dim cda As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<ClinicalDocument><recordTarget><patientRole><id root=""1.2.250.1.213.1.4.8"" extension=""180017512345638""/>" &
            "<patient><name><given>Jean</given><family qualifier=""BR"">DUPONT</family></name><administrativeGenderCode code=""M""/><birthTime value=""19800115""/></patient></patientRole></recordTarget>" &
            "<component><structuredBody><component><section><title>Biologie</title>" &
            "<component><section><entry><act><code code=""X"" displayName=""Hémato""/><entryRelationship><organizer><component>" &
            "<observation><code code=""718-7"" displayName=""Hémoglobine""/><value value=""13.5"" unit=""g/dL""/>" &
            "<referenceRange><observationRange><value><low value=""12""/><high value=""16""/></value></observationRange></referenceRange></observation>" &
            "</component></organizer></entryRelationship></act></entry></section></component>" &
            "<entry><organizer><component><observationMedia><value mediaType=""application/pdf"">" & Convert.ToBase64String(pdf) & "</value></observationMedia></component></organizer></entry>" &
            "</section></component></structuredBody></component></ClinicalDocument>"
        Dim fichier As String = Path.Combine(dossier, "cr.xml")
        File.WriteAllText(fichier, cda)

        Dim lu As CDAReader.CDAFile = CDAReader.getBinaryFileFromCDA(fichier)

        Assert.AreEqual("application/pdf", lu.typeFichier)
        CollectionAssert.AreEqual(pdf, lu.contenuFichier)
        Assert.AreEqual("DUPONT", lu.patient.nom)
        Assert.AreEqual(New Date(1980, 1, 15), lu.patient.dateNaissance)
        Assert.AreEqual("180017512345638", lu.nirPatient)
        Assert.AreEqual("Biologie", lu.titre)
        Assert.AreEqual(1, lu.variables.Count)
        ' variables(0).uniteVariable(0) holds the value, the unit and the high reference of the
        ' single observation.
        Assert.AreEqual("13.5", lu.variables(0).uniteVariable(0).valeurVariable)
        Assert.AreEqual("g/dL", lu.variables(0).uniteVariable(0).uniteVariable)
        Assert.AreEqual("16", lu.variables(0).uniteVariable(0).highRef)
    End Sub

    ' Un résultat en texte (valeur sans attribut value, code sans displayName) ne doit pas faire
    ' perdre tout le compte rendu.
    <Test>
    Public Sub CDAReader_garde_le_compte_rendu_quand_un_resultat_est_du_texte()
        ' The first observation has neither a displayName nor a value attribute and carries plain
        ' text. The second observation is complete.
        Dim cda As String = "<ClinicalDocument><component><structuredBody><component><section><title>Biologie</title>" &
            "<component><section><entry><act><code code=""X""/><entryRelationship><organizer><component>" &
            "<observation><code code=""5196-1""/><value>Négatif</value></observation>" &
            "<observation><code code=""718-7"" displayName=""Hémoglobine""/><value value=""13.5"" unit=""g/dL""/></observation>" &
            "</component></organizer></entryRelationship></act></entry></section></component>" &
            "<entry><organizer><component><observationMedia><value mediaType=""application/pdf"">JVBERg==</value></observationMedia></component></organizer></entry>" &
            "</section></component></structuredBody></component></ClinicalDocument>"
        Dim fichier As String = Path.Combine(dossier, "cr-texte.xml")
        File.WriteAllText(fichier, cda)
        ' Sans la correction, une boîte de message s'ouvre : on la ferme pour que le test échoue.
        Dim minuteur As New System.Windows.Forms.Timer With {.Interval = 200}
        ' The tick runs on the message loop, which also runs inside a modal message box. Any
        ' window whose type name contains MessageBox is closed, so the run cannot hang and the
        ' assertions decide the result.
        AddHandler minuteur.Tick, Sub()
                                      For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                          If f.GetType().Name.Contains("MessageBox") Then f.Close() : Exit For
                                      Next
                                  End Sub
        minuteur.Start()
        Dim lu As CDAReader.CDAFile = CDAReader.getBinaryFileFromCDA(fichier)
        ' Disposing the timer also stops it.
        minuteur.Dispose()

        Assert.AreEqual("Biologie", lu.titre)
        Assert.IsNotNull(lu.variables)
        ' Both observations are kept in document order. The text result has an empty label, and
        ' the second keeps its value.
        Assert.AreEqual(2, lu.variables.Count)
        Assert.AreEqual("", lu.variables(0).libelleVariable)
        Assert.AreEqual("13.5", lu.variables(1).valeurVariable)
    End Sub

    ' \b0 hors du gras ne met pas le gras, et \'80 est l'euro de Windows-1252.
    <Test>
    Public Sub RtfPrinter_b0_sans_gras_et_euro_en_1252()
        ' \b0 appears without any \b before it. \'80 is a hex escape read under ansicpg1252.
        Dim rtf As String = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
            "\viewkind4\uc1\pard\f0\fs20 Debut \b0 Suite 30 \'80\par" & vbCrLf & "}" & vbCrLf
        Dim textes As New List(Of String)
        Dim doc As New PrintDocument()
        doc.PrintController = New PreviewPrintController()
        Dim printer As New RtfPrinter()
        AddHandler doc.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                      Dim impr As New EnregistreurImpression(e, textes)
                                      printer.initialiserImpressionRTF(impr, rtf, New Font("Arial", 10))
                                      printer.printerY = 0
                                      printer.imprRTF(impr, New Font("Arial", 10), False)
                                  End Sub
        doc.Print()
        ' "Suite" must not carry the bold marker.
        Assert.IsTrue(textes.Exists(Function(t) t.Contains("Suite") AndAlso Not t.EndsWith("|B")), String.Join(" / ", textes))
        Assert.IsTrue(textes.Exists(Function(t) t.Contains("30 €")), String.Join(" / ", textes))
    End Sub

    ' Le libellé étendu « libellé [consigne] / code » garde le libellé simple, pas un texte vide.
    <Test>
    Public Sub getLibellePlusLisibleVarBio_garde_le_libelle_avant_le_crochet()
        ' The text before " [" is kept. The bracketed instruction and the code after "/" are
        ' dropped.
        Assert.AreEqual("1 Canal Carpien oui non", CommunBiologie.getLibellePlusLisibleVarBio("1 Canal Carpien oui non [Rechercher le signe de Tinel] / C28280"))
    End Sub

    ' Un message urgent qui finit par un lien s'ouvre.
    <Test>
    Public Sub MessageUrgent_accepte_un_lien_en_fin_de_texte()
        ' Creating and disposing the form is enough: the test passes as long as the constructor
        ' does not throw on the trailing bracketed link.
        Using f As New MessageUrgent("Mise à jour : [http://exemple.fr]")
        End Using
    End Sub

    ' Une douchette en clavier AZERTY tape é, è, ç pour 2, 7, 9 et A, Z pour Q, W.
    <Test>
    Public Sub traduirecodebarre_rend_les_chiffres_et_les_majuscules_d_un_clavier_AZERTY()
        Assert.AreEqual("279", frmLectQrCode.traduirecodebarre("éèç"))
        ' A and Z are swapped with Q and W, and the other letters stay as they are, so AZERTY
        ' gives QWERTY.
        Assert.AreEqual("QWERTY", frmLectQrCode.traduirecodebarre("AZERTY"))
    End Sub

    ''' <summary>
    ''' Holds the record that the VSM form hands to IntegrerMethode, so it can be read after the
    ''' form has been disposed.
    ''' </summary>
    Private vsmIntegre As CDAReader.CDAFile

    Private Sub Integrer(ByRef cda As CDAReader.CDAFile)
        vsmIntegre = cda
    End Sub

    ' Un traitement au long cours repris d'un VSM garde sa durée, son unité et sa forme.
    <Test>
    Public Sub VSM_integre_un_traitement_avec_sa_duree_et_sa_forme()
        Dim cda As New CDAReader.CDAFile With {.pathologies = New CDAReader.clPathologies}
        cda.pathologies.traitementAuLongCours.Add(New CDAReader.clTraitementAuLongCours With {.code = "3400930000001", .medicament = "DOLIPRANE", .period = "30", .periodUnit = "J", .codeForme = "3400930000002"})
        Using f As New VSM
            f.cda = cda
            ' The form gets an empty pathologies object from this function instead of building its
            ' own.
            f.creerStructureDonneesVSM_Methode = Function() New CDAReader.clPathologies
            f.IntegrerMethode = AddressOf Integrer
            f.Show()
            ' The form is shown first so its load has run, then the button is clicked while the
            ' form is still inside the Using block.
            CType(f.Controls.Find("btIntegrer", True)(0), System.Windows.Forms.Button).PerformClick()
        End Using
        Dim t As CDAReader.clTraitementAuLongCours = vsmIntegre.pathologies.traitementAuLongCours(0)
        ' The four fields are joined with |, so one assertion reports all of them on a mismatch.
        Assert.AreEqual("DOLIPRANE|30|J|3400930000002", t.medicament & "|" & t.period & "|" & t.periodUnit & "|" & t.codeForme)
    End Sub

    <Test>
    Public Sub creerQrCodeINS_donne_le_texte_du_datamatrix()
        Dim ins As New Structures_publiques_services.INDIVIDU_INS
        ' The 13-digit number followed by the 2-digit key gives the 15 characters after S1.
        ins.ins_histo.Add(New Structures_publiques_services.INS With {.num_identifiant = "1800175123456", .cle = "38", .OID = "1.2.250.1.213.1.4.8"})
        ins.prenoms = "Jean Hélène"
        ins.nom_naissance = "Dupont"
        ins.sexe = "M"
        ins.LieuNaissance = "75056"
        Dim texte As String = INSservice.creerQrCodeINS(ins, New Date(1980, 1, 15))
        ' ASCII group separator, placed after the variable-length fields S2, S3 and S4.
        Dim gs As String = Chr(29)
        ' A header of "IS01" and 22 zeros comes first. Then come S1 with number and key, S2 with
        ' the OID, S3 with the given names in upper case without accents, S4 with the birth name,
        ' S5 with the sex, S6 with the birth date in dd-MM-yyyy, and S7 with the birthplace. The
        ' fixed-length fields have no separator.
        Assert.AreEqual("IS01" & New String("0"c, 22) & "S1180017512345638S21.2.250.1.213.1.4.8" & gs & "S3JEAN HELENE" & gs & "S4DUPONT" & gs & "S5MS615-01-1980S775056", texte)
    End Sub

    ' Une assertion PS enregistrée avec son instant UTC (« Z »), lue sur un poste à l'heure de Tokyo
    ' (UTC+9) : émise il y a une demi-heure elle vaut encore, émise il y a une heure et demie elle a
    ' passé son heure de validité.
    <Test>
    Public Sub isAssertionPsValide_compte_l_heure_de_validite_en_UTC_dans_un_fuseau_en_avance()
        ' The file is written under the test directory's TLSI folder, where isAssertionPsValide
        ' reads it according to this test.
        Dim fichier As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "TLSI", "assertionPS.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(fichier))
        Dim fuseau As String = Environment.GetEnvironmentVariable("TZ")
        ' TZ makes local time UTC+9. ClearCachedData forces TimeZoneInfo.Local to read it again.
        Environment.SetEnvironmentVariable("TZ", "Asia/Tokyo")
        TimeZoneInfo.ClearCachedData()
        Try
            For Each minutes As Integer In {30, 90}
                ' A UTC instant with a literal Z, formatted with the invariant culture so the
                ' digits and separators do not depend on the machine.
                Dim instant As String = Date.UtcNow.AddMinutes(-minutes).ToString("yyyy-MM-dd'T'HH:mm:ss.fff'Z'", Globalization.CultureInfo.InvariantCulture)
                File.WriteAllText(fichier, "<Assertion IssueInstant=""" & instant & """><Subject>899700012345</Subject></Assertion>")
                ' If the Z were ignored and the instant read as Tokyo time, the 30-minute
                ' assertion would look nine and a half hours old and come back invalid.
                Assert.AreEqual(minutes = 30, ServiceCommon.isAssertionPsValide("899700012345"), minutes & " min")
            Next
        Finally
            ' TZ is restored even after a failure; a value of Nothing removes the variable if it
            ' was unset before. The cache is cleared again so later tests see the real zone.
            Environment.SetEnvironmentVariable("TZ", fuseau)
            TimeZoneInfo.ClearCachedData()
            File.Delete(fichier)
        End Try
    End Sub

End Class
