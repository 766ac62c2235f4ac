' The reference-base job (maj_mdb.majref_bd): the working base takes the reference base's data
' sets; HistoriqueMAJ is copied under this station's serial number (019's Flic32c_GetSerialNumber).
<TestFixture>
Public Class ReferenceTests
    Private dossier As String

    <SetUp>
    Public Sub Preparer()
        ' A GUID in "N" form gives each test its own folder, so the two bases never carry rows
        ' over from another test; the teardown deletes the folder and everything in it.
        dossier = Path.Combine(Path.GetTempPath(), "dradavio-ref-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
    End Sub

    <TearDown>
    Public Sub Nettoyer()
        Directory.Delete(dossier, True)
    End Sub

    Private Function Creer(nom As String) As DAO.Database
        ' Both the reference and the working base get these same three tables. The base is
        ' returned open, so the caller adds rows and then closes it.
        Dim db As DAO.Database = DAODBEngine_definst.CreateDatabase(Path.Combine(dossier, nom), ";LANGID=0x0409;CP=1252;COUNTRY=0")
        db.Execute("CREATE TABLE orgadest (regime DOUBLE, caisse LONG, centre TEXT(10), libelle TEXT(50), destinataire TEXT(20), centreinfo TEXT(20), libelleregime TEXT(50), adresse1 TEXT(50), adresse2 TEXT(50), ville TEXT(50), codpost TEXT(5), cedex TEXT(20), telephone TEXT(20), fax TEXT(20))")
        db.Execute("CREATE TABLE A0T2 (convention TEXT(2), coord TEXT(2), qd TEXT(2), declamt TEXT(2), IPS TEXT(2), CMUC TEXT(2), specialite TEXT(2), nonspecialite TEXT(2))")
        db.Execute("CREATE TABLE HistoriqueMAJ (TYPE TEXT(20), Version TEXT(20), idPoste TEXT(20))")
        Return db
    End Function

    <Test>
    Public Sub MetLaBaseAJourDepuisLaReference()
        ' The reference holds two organisms and a history row with no idPoste. The working base
        ' holds organism 131, which the reference lacks, and a history row of another station.
        Dim ref As DAO.Database = Creer("sesam32rf.mdb")
        ref.Execute("INSERT INTO orgadest (regime, caisse, centre, libelle, destinataire, centreinfo, ville) VALUES (1, 751, '0000', 'CPAM PARIS', '01751', '1', 'PARIS')")
        ref.Execute("INSERT INTO orgadest (regime, caisse, centre, libelle, destinataire, centreinfo, ville) VALUES (1, 691, '0000', 'CPAM LYON', '01691', '1', 'LYON')")
        ref.Execute("INSERT INTO A0T2 (convention, coord) VALUES ('1', 'O')")
        ref.Execute("INSERT INTO HistoriqueMAJ (TYPE, Version) VALUES ('TARIFS', '2024.01')")
        ref.Close()
        Dim base As DAO.Database = Creer("sesam32.mdb")
        base.Execute("INSERT INTO orgadest (regime, caisse, centre, libelle) VALUES (1, 131, '0000', 'CPAM SUPPRIMEE')")
        base.Execute("INSERT INTO HistoriqueMAJ (TYPE, Version, idPoste) VALUES ('TARIFS', '2023.01', 'AUTRE')")
        base.Close()

        ' With no answers queued, every box counts as unexpected, so zero means the job ran
        ' without any message.
        Using boites As New Boites()
            majref_bd(Path.Combine(dossier, "sesam32rf.mdb"), Path.Combine(dossier, "sesam32.mdb"))
            Assert.AreEqual(0, boites.Inattendues)
        End Using

        base = DAODBEngine_definst.OpenDatabase(Path.Combine(dossier, "sesam32.mdb"))
        ' Sorting by caisse gives 131, then 691 (LYON), then 751 (PARIS). The first row being LYON
        ' and EOF after two rows shows that the working table now holds only the reference's rows.
        Dim rs As DAO.Recordset = base.OpenRecordset("select libelle, ville from orgadest order by caisse")
        Assert.AreEqual("CPAM LYON", rs.Fields("libelle").Value)
        rs.MoveNext()
        Assert.AreEqual("PARIS", rs.Fields("ville").Value)
        rs.MoveNext()
        Assert.IsTrue(rs.EOF)
        rs = base.OpenRecordset("select convention, coord from A0T2")
        Assert.AreEqual("O", rs.Fields("coord").Value)
        ' Excluding 'AUTRE' picks the row that came from the reference.
        rs = base.OpenRecordset("select Version, idPoste from HistoriqueMAJ where idPoste <> 'AUTRE'")
        Assert.AreEqual("2024.01", rs.Fields("Version").Value)
        ' The check needs only the stored idPoste to begin with the upper-cased machine id.
        Dim serie As String = File.ReadAllText("/etc/machine-id").Trim().ToUpper()
        StringAssert.StartsWith(rs.Fields("idPoste").Value, serie)
        base.Close()
    End Sub

    ' Un organisme de la référence sans numéro de caisse est repris comme les autres : la table de
    ' travail, vidée au départ, reçoit toutes les lignes.
    <Test>
    Public Sub RepriseUnOrganismeSansCaisse()
        Dim ref As DAO.Database = Creer("sesam32rf.mdb")
        ' This organism's caisse stays null.
        ref.Execute("INSERT INTO orgadest (regime, centre, libelle) VALUES (1, '0000', 'SANS CAISSE')")
        ref.Execute("INSERT INTO orgadest (regime, caisse, centre, libelle) VALUES (1, 751, '0000', 'CPAM PARIS')")
        ref.Close()
        ' An empty working base is created and closed at once, so that majref_bd can open it.
        Creer("sesam32.mdb").Close()

        Using New Boites()
            majref_bd(Path.Combine(dossier, "sesam32rf.mdb"), Path.Combine(dossier, "sesam32.mdb"))
        End Using

        Dim base As DAO.Database = DAODBEngine_definst.OpenDatabase(Path.Combine(dossier, "sesam32.mdb"))
        ' A count of 2 shows that the row with a null caisse was copied along with the other one.
        Assert.AreEqual(2, CInt(base.OpenRecordset("select count(*) from orgadest").Fields(0).Value))
        base.Close()
    End Sub

    ' Une convention déjà enregistrée est retrouvée : un second passage ne l'ajoute pas de nouveau
    ' et met à jour son type de contrat.
    <Test>
    Public Sub RetrouveUneConventionEnregistree()
        Dim base As DAO.Database = Creer("sesam32.mdb")
        ' Only the working base gets this table, with no rows in it.
        base.Execute("CREATE TABLE mutuelles4 (numcontrat TEXT(10), typecontrat SHORT, typepresta TEXT(1), presta TEXT(3), stmalpres SHORT, malpres DOUBLE, stnrpres SHORT, nrres DOUBLE)")
        ' Both calls share the contract, type and presta and differ only in typecontrat (89 then
        ' 90). A single row holding 90 shows that the second call updated the existing row.
        majmutuelle(base, "mutuelles4", "88888888", "D", "    ", 89)
        majmutuelle(base, "mutuelles4", "88888888", "D", "    ", 90)
        Dim rs As DAO.Recordset = base.OpenRecordset("select typecontrat from mutuelles4")
        Assert.AreEqual(90, rs.Fields("typecontrat").Value)
        rs.MoveNext()
        Assert.IsTrue(rs.EOF)
        base.Close()
    End Sub
End Class
