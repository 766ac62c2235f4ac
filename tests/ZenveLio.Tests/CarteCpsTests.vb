Option Strict Off
Option Explicit On

Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales

''' <summary>
''' The CPS card read by the engine (Interface_entree_cps.lire_carte_ps, as Teltarex's start reads it)
''' through the SESAM-Vitale engine's stand-in: the card is stubs/CpsPkcs11/carte-cps-demo.p12 (code
''' 1234) in the reader the settings name, the base the template's sesam32.mdb.
''' </summary>
<TestFixture, NonParallelizable>
Public Class CarteCpsTests
    Inherits BaseEssai

    Private Shared ReadOnly depot As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))

    Protected Overrides Sub CreerTables()
        db.Close()
        File.Copy(Path.Combine(depot, "001_Teltarex", "data", "bin", "altybase", "sesam32.mdb"), Path.Combine(dossier, "sesam32.mdb"), True)
        db = DAODBEngine_definst.OpenDatabase(Path.Combine(dossier, "sesam32.mdb"))
        ' The practitioner of the card's situation, as a first read left him, with his options.
        Dim rs As DAO.Recordset = db.OpenRecordset("praticien", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        For Each c As String() In {({"nomps", "DEMONSTRATION"}), ({"prenomps", "DOCTEUR"}), ({"typcarteps", "0"}), ({"typidentnat", "8"}),
                                   ({"noidentnat", "99700000001"}), ({"cleidentnat", "1"}), ({"noidentfac", "99100001"}), ({"cleidentfac", "3"}),
                                   ({"specialite", "01"}), ({"zonetarifaire", "00"}), ({"zoneik", "00"}),
                                   ({"caisseexecutant", "751"}), ({"optioncoordination", "N"})}
            rs.Fields(c(0)).Value = c(1)
        Next
        rs.Update()
        rs.Close()
        ' A supplementary insurer of his specialty.
        rs = db.OpenRecordset("mutuelles4", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("numcontrat").Value = "11111119"
        rs.Fields("specialite").Value = 1
        rs.Update()
        rs.Close()
        Environment.SetEnvironmentVariable("LECTEUR_CPS", "Lecteur CPS")
        Environment.SetEnvironmentVariable("LECTEUR_VITALE", "Lecteur Vitale")
        Environment.SetEnvironmentVariable("CARTE_CPS", Path.Combine(depot, "stubs", "CpsPkcs11", "carte-cps-demo.p12"))
        G_resCPS = "Lecteur CPS"
        G_resVitale = "Lecteur Vitale"
        Vitale_declaration.pasdelecteur = 0
        cpspresente = False
        enlecturecps = False
        nomcps = ""
    End Sub

    <TearDown>
    Public Sub RetirerLaCarte()
        For Each v As String In {"LECTEUR_CPS", "LECTEUR_VITALE", "CARTE_CPS"}
            Environment.SetEnvironmentVariable(v, Nothing)
        Next
        codepin = Chr(0)
    End Sub

    ' The right code: the holder and his one situation are loaded, and the practitioner of that
    ' situation takes the card's data.
    <Test>
    Public Sub LaCarteEstLueAvecSonCode()
        codepin = "1234"
        Dim nbSitu As Integer
        Assert.IsTrue(Interface_entree_cps.lire_carte_ps(False, False, nbSitu))
        Assert.AreEqual(2, nbSitu)
        Assert.AreEqual(1, situec)
        Assert.AreEqual("DEMONSTRATION", bloc1cps.Fields(CPS_NOM))
        Assert.AreEqual("99700000001", bloc1cps.Fields(CPS_NUMERO_IDENT))
        Assert.AreEqual("99100001", situcps(1).Fields(CPS_IDENT_FACTURATION))
        Assert.AreEqual("01", situcps(1).Fields(CPS_CODE_SPECIALITE))
        Assert.AreEqual("CABINET DE DEMONSTRATION", Valeur("select raisonsocstruc from praticien where noidentfac = '99100001'"))
    End Sub

    ' A wrong code, then no card: nothing is read.
    <Test>
    Public Sub UnCodeFauxPuisSansCarte()
        codepin = "0000"
        Assert.IsFalse(Interface_entree_cps.lire_carte_ps(False, False, 0))
        StringAssert.Contains("code porteur que vous avez saisi est faux", Teleservices.Fisisv32.SSV_LibelleDerniereErreur)
        Environment.SetEnvironmentVariable("CARTE_CPS", Nothing)
        codepin = "1234"
        Assert.IsFalse(Interface_entree_cps.lire_carte_ps(False, False, 0))
        StringAssert.Contains("absente du lecteur", Teleservices.Fisisv32.SSV_LibelleDerniereErreur)
        Assert.IsFalse(CBool(cpspresente))
    End Sub
End Class
