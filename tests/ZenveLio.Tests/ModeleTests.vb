Option Strict Off
Option Explicit On

''' <summary>
''' The engine on the template base the build makes (001_Teltarex/data/bin/altybase/sesam32.mdb):
''' a care sheet's act C of the demonstration doctor (specialty 01, convention 1, zone 00) gets its
''' Social Security tariff (Interface_entree_librairie.recalculMontantsFse), and the rate the sheet
''' asks for it in the general regime is the act's theoretical rate (Tauremb.tauxremb). The CCAM
''' acts outside the practice of tables\CcamHorsCabinet.tab, beside the program, load with their
''' tariffs.
''' </summary>
<TestFixture>
Public Class ModeleTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
        Dim chemin As String = db.Name
        db.Close()
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "001_Teltarex", "data", "bin", "altybase", "sesam32.mdb"), chemin, True)
        db = DAODBEngine_definst.OpenDatabase(chemin)
    End Sub

    <Test>
    Public Sub TarifEtTauxDeLaConsultation()
        Dim situ As New Structures_publiques_services.SSVBloc
        ReDim situ.Fields(20)
        situ.FieldsCount = 21
        For i As Integer = 0 To 20
            situ.Fields(i) = ""
        Next
        situ.Fields(12) = "1"
        situ.Fields(13) = "01"
        situ.Fields(14) = "00"
        structures_publiques_cps.situcps(1) = situ
        structures_publiques_cps.situec = 1
        vbcartecps.typps = "R"
        ' A beneficiary of the general regime, fund 751.
        structures_publiques_cartevitale.VITALE.Initialize()
        structures_publiques_cartevitale.VITALE.assure = New Structures_publiques_services.SSVBloc
        ReDim structures_publiques_cartevitale.VITALE.assure.Fields(14)
        structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_REGIME) = "01"
        structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE) = "751"
        structures_publiques_cartevitale.benec = 1
        structures_publiques_cartevitale.VITALE.benef(1) = New Structures_publiques_services.SSVBloc
        ReDim structures_publiques_cartevitale.VITALE.benef(1).Fields(18)
        structures_publiques_cartevitale.VITALE.benef(1).FieldsCount = 18
        structures_publiques_cartevitale.VITALE.benef(1).Fields(structures_publiques_cartevitale.VITALE_QUALITE) = "00"
        NouvelleFeuille()
        UnActe("C", Today.ToString("dd/MM/yyyy"), 25, 0, 0)

        Interface_entree_librairie.recalculMontantsFse(True, False, False)
        Assert.AreEqual(25.0, Strfse.facfse.prest(1).baseremb, 0.001)

        ' No ALD, no accident, the act alone, the common coverage (code 00100: the ALD flag 0, then the situation 0100 a Vitale card gives).
        Dim taux As Short, tauxComplementaire As Object = Nothing, justificatif As Short
        Dim dateActe As Date = Today, dateFacture As Date = Today, dateReference As Date = Today
        Assert.AreEqual(1, Tauremb.tauxremb(1, "R", 1, "00100", "N", "N", dateActe, "01/01/1970", "", dateFacture, dateReference, True, "C", 1, "", "N", "N", "N", taux, tauxComplementaire, justificatif))
        Assert.AreEqual(70, taux)
    End Sub

    <Test>
    Public Sub ActesCCAMHorsCabinet()
        ' Read beside the program started, here the test runner.
        Directory.CreateDirectory(Path.Combine(Windows.Forms.Application.StartupPath, "tables"))
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "001_Teltarex", "src", "tables", "CcamHorsCabinet.tab"), Path.Combine(Windows.Forms.Application.StartupPath, "tables", "CcamHorsCabinet.tab"), True)
        mResources.chargerListeCCAM()
        Dim acte As mResources.ligneCCAM = mResources.listeCCAM_HorsCabinet.Single(Function(l) l.code = "JKHD001")
        Assert.AreEqual("1", acte.codeActivite)
        Assert.AreEqual(12.46, acte.tarifSecteur1, 0.001)
        Assert.AreEqual("Prélèvement cervicovaginal", acte.libelle)
    End Sub

    ' La carte du praticien prise de la base, sans lecteur : sa situation porte ses trois agréments,
    ' chacun à sa place.
    <Test>
    Public Sub LaSituationPorteLesTroisAgrements()
        db.Execute("UPDATE praticien SET agrement2 = '1', agrement3 = '2' WHERE IdPS = 1")
        Vitale_declaration.snappass = db.OpenRecordset("select * from praticien where IdPS = 1", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        gmanuelle.charger_cps_manuelle(1)
        Assert.AreEqual("1", structures_publiques_cps.situcps(1).Fields(17))
        Assert.AreEqual("2", structures_publiques_cps.situcps(1).Fields(18))
    End Sub
End Class
