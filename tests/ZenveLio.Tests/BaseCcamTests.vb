Option Strict Off
Option Explicit On

''' <summary>
''' The template CCAM base the build makes (001_Teltarex/data/bin/altybase/CCAM.mdb), opened as the
''' engine's CCAM_db: the practitioner's saved entries that the start lists after an NGAP act's
''' change, and the reindexation from the SESAM-Vitale engine's stand-in and its referential.
''' </summary>
<TestFixture, NonParallelizable>
Public Class BaseCcamTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
        Dim chemin As String = Path.Combine(dossier, "CCAM.mdb")
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "001_Teltarex", "data", "bin", "altybase", "CCAM.mdb"), chemin, True)
        CCAMmod.CCAM_db = DAODBEngine_definst.OpenDatabase(chemin)
    End Sub

    <TearDown>
    Public Sub FermerCcam()
        CCAMmod.CCAM_db.Close()
        CCAMmod.CCAM_db = Nothing
        structures_publiques_generales.tcecini = "tcsoin.ini"
    End Sub

    ' An entry saved with its act C; once C is changed (tcsoin.ini actesNGAPModifies), the start's
    ' check lists it.
    <Test>
    Public Sub SaisieListeeApresChangementDUnActeNGAP()
        Directory.CreateDirectory(Path.Combine(Windows.Forms.Application.StartupPath, "tables"))
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "001_Teltarex", "src", "tables", "CcamHorsCabinet.tab"), Path.Combine(Windows.Forms.Application.StartupPath, "tables", "CcamHorsCabinet.tab"), True)
        structures_publiques_generales.tcecini = Path.Combine(dossier, "tcsoin.ini")
        structures_publiques_cps.identtableprat = 1
        NouvelleFeuille()
        Dim id As Integer = interface_entree_CCAM.ajouterSaisiePraticien("Consultation")
        interface_entree_CCAM.ajouterSaisieLigne(0, 0, id, "C")
        interface_entree_tarifs.majActesModifies("C")
        Dim liste As Dictionary(Of Integer, String) = CCAMmod.getListeSaisies(True, "", Date.MinValue)
        Assert.AreEqual("C", liste(id))
    End Sub

    ' "Réindexation du référentiel CCAM": the acts, their chapters and keywords come back from the
    ' referential, with its versions.
    <Test>
    Public Sub ReindexationRefaitLesActes()
        Assert.IsTrue(CCAMmod.CCAM_Indexation(True, False))
        Dim rs As DAO.Recordset = CCAMmod.CCAM_db.OpenRecordset("SELECT a.acte, a.libelle_court, r.libelle FROM CCAM_Acte a INNER JOIN CCAM_Arborescence r ON a.parent = r.id ORDER BY a.acte")
        Dim lu As New List(Of String)
        Do While Not rs.EOF
            lu.Add(rs.Fields(0).Value & "|" & rs.Fields(1).Value & "|" & rs.Fields(2).Value)
            rs.MoveNext()
        Loop
        rs.Close()
        Assert.AreEqual({"DEQP003|ECG sur au moins 12 dérivations|Système circulatoire", "JKHD001|Prélèvement cervicovaginal|Appareil génital féminin"}, lu.ToArray())
        rs = CCAMmod.CCAM_db.OpenRecordset("SELECT count(*) FROM CCAM_MotsCles")
        Assert.AreEqual(2, rs.Fields(0).Value)
        rs.Close()
    End Sub
End Class
