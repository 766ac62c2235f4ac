Option Strict Off
Option Explicit On

Imports ZenveLio.structures_publiques_librairie

''' <summary>
''' Recording a payment (interface_entree_reglement.enregistrerReglement): the acts of the sheet go
''' to actes and the patient's payment to paiements, with no accounting export.
''' </summary>
<TestFixture>
Public Class ReglementTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
        db.Execute("CREATE TABLE actes (nofse LONG, DateFSE DATETIME, IdPS LONG, idpatient LONG, prixacte DOUBLE, monnaie TEXT(1), coefficient DOUBLE, quantite DOUBLE, diviseur DOUBLE, Prestation TEXT(10) COLLATE NOCASE, patient TEXT(50) COLLATE NOCASE)")
        db.Execute("CREATE TABLE paiements (identpaiement LONG, nofse LONG, montantpaye DOUBLE, montantdu DOUBLE, montanttotal DOUBLE, novisite LONG, patient TEXT(50) COLLATE NOCASE, payeur TEXT(50) COLLATE NOCASE, hp TEXT(1), identps LONG, identpatient LONG, devise TEXT(1), datefds TEXT(10), datepaiement TEXT(10), datevisite TEXT(10), remisenbanque TEXT(10), banquepayeur TEXT(20), modereglement TEXT(2), typetierspayant TEXT(10))")
        db.Execute("INSERT INTO paiements (identpaiement, nofse, montantpaye, patient) VALUES (7, 41, 23, 'MARTIN PAUL')")
        db.Execute("CREATE TABLE stockage_FSE (SFSE_CODE COUNTER PRIMARY KEY, SFSE_CODE_STOCK LONG, SFSE_SIGNEE BIT, SFSE_SSVBLOC MEMO)")
    End Sub

    <Test>
    Public Sub EnregistreActesEtPaiement()
        NouvelleFeuille()
        UnActe("G", "15/03/2024", 26.5, 26.5, 70)
        Strfse.facfse.ident.nofse(1) = 42
        Strfse.facfse.ident.mttotal = 26.5
        ssvfse.nombrefse = 1
        ' One payment by the patient, in cash (mode 0, stored as mode 1).
        mreglement.listeIdentifiantsReglements.Clear()
        mreglement.listeIdentifiantsReglements.AddRange(New Short() {1, 2, 3})
        mreglement.ereglement.Initialize()
        mreglement.ereglement.nbpai = 1
        mreglement.ereglement.pai(1).montantpaye = 26.5
        mreglement.ereglement.pai(1).payeur = "DUPONT JEANNE"
        mreglement.ereglement.pai(1).modereg = 0
        mreglement.ereglement.pai(1).monnaie = "E"
        Dim params As New parametresSauvegardeReglement
        params.nomCompletPatient = "DUPONT JEANNE"
        params.dateFeuilleDeSoins = "15/03/2024"

        interface_entree_reglement.enregistrerReglement(params, False, False)

        Assert.AreEqual(1, CInt(Valeur("select count(*) from actes where nofse=42")))
        Assert.AreEqual("G", Valeur("select Prestation from actes where nofse=42"))
        Assert.AreEqual(26.5, CDbl(Valeur("select prixacte from actes where nofse=42")), 0.001)
        Assert.AreEqual(8, CInt(Valeur("select identpaiement from paiements where nofse=42")))
        Assert.AreEqual("DUPONT JEANNE", Valeur("select payeur from paiements where nofse=42"))
        Assert.AreEqual(26.5, CDbl(Valeur("select montantpaye from paiements where nofse=42")), 0.001)
        Assert.AreEqual("1", CStr(Valeur("select modereglement from paiements where nofse=42")))
    End Sub

    ' Deux feuilles réglées ensemble, avec la part complémentaire en tiers payant : la ligne COMP
    ' de la seconde feuille porte son propre numéro et le patient, pas ceux de la première.
    <Test>
    Public Sub LigneComplementaireDeLaSecondeFeuille()
        NouvelleFeuille()
        Strfse.facfse.ident.nofse(1) = 42
        Strfse.facfse.ident.nofse(2) = 43
        Strfse.facfse.ident.mttotal = 26.5
        ssvfse.nombrefse = 2
        ssvfse.montantc1910 = 5.3
        Vitale_declaration.identpatient = 17
        mreglement.ereglement.Initialize()
        mreglement.ereglement.nbpai = 0
        Dim params As New parametresSauvegardeReglement
        params.nomCompletPatient = "DUPONT JEANNE"
        params.dateFeuilleDeSoins = "15/03/2024"
        params.tpComp = True
        Try
            interface_entree_reglement.enregistrerReglement(params, False, False)
            Assert.AreEqual(1, CInt(Valeur("select count(*) from paiements where nofse=43 and typetierspayant='COMP'")))
            Assert.AreEqual(17, CInt(Valeur("select identpatient from paiements where nofse=43")))
        Finally
            ssvfse.montantc1910 = 0
            Vitale_declaration.identpatient = 0
        End Try
    End Sub

    ' L'export vers Ag2035 des retours de paiement d'un RSP (interface_entree_reglement.ev79exportrsp) :
    ' une ligne payée sans date comptable est écrite à sa date de soins, puis la ligne de règlement.
    <Test>
    Public Sub ExportRspSansDateComptable()
        Dim ini As String = structures_publiques_generales.tcecini
        structures_publiques_generales.tcecini = Path.Combine(dossier, "tcsoin.ini")
        Try
            declare32.WritePrivateProfileString("general", "lienag2035", "1", structures_publiques_generales.tcecini)
            mag2035.varag2035n = Path.Combine(dossier, "ag2035.txt")
            db.Execute("CREATE TABLE retourpaiements (ident LONG, identRSP LONG, fsecreation LONG, nompatient TEXT(50), prenompatient TEXT(50), payeur TEXT(50), regimeemetteur TEXT(2), caisseemetteur TEXT(3), libellevir1 TEXT(255), libellevir2 TEXT(255), detlibelle TEXT(80), datecomptable DATETIME, datedessoins DATETIME, montantact DOUBLE, montantsup DOUBLE, mtcomp DOUBLE, mtalsace DOUBLE)")
            db.Execute("INSERT INTO retourpaiements (ident, identRSP, fsecreation, nompatient, prenompatient, payeur, datedessoins, montantact) VALUES (1, 3, 42, 'DUPONT', 'JEANNE', 'CPAM', #03/15/2024#, 23)")
            Dim retmsg As String = "", nb As Integer
            Assert.IsTrue(interface_entree_reglement.ev79exportrsp(3, True, True, retmsg, nb), retmsg)
            Assert.AreEqual(2, nb)
            Dim lignes As String() = File.ReadAllLines(mag2035.varag2035n)
            StringAssert.StartsWith("15/03/2024,", lignes(0))
            StringAssert.StartsWith("15/03/2024,", lignes(1))
        Finally
            structures_publiques_generales.tcecini = ini
        End Try
    End Sub

    ' L'export vers Ag2035 d'une feuille à deux actes payée par le patient (mag2035.savfse2035) :
    ' la ligne unique porte le total des actes, 31.50, et non le montant du dernier acte.
    <Test>
    Public Sub ExportAg2035DUneFeuilleADeuxActes()
        Dim lignes As String() = ExporterAg2035("1", "3150<#F>0<#F>0<#F>0<#F>0")
        Assert.AreEqual("31.50", lignes(0).Split(","c)(3))
    End Sub

    ' Avec une part patient et une part complémentaire en tiers payant, sans part AMO : la ligne
    ' de règlement de la complémentaire (10.00) suit celle du patient (21.50).
    <Test>
    Public Sub ExportAg2035DeLaPartComplementaire()
        Dim lignes As String() = ExporterAg2035("4", "3150<#F>0<#F>0<#F>0<#F>1000")
        Assert.AreEqual(4, lignes.Length)
        Assert.AreEqual("21.50", lignes(2).Split(","c)(3))
        Assert.AreEqual("10.00", lignes(3).Split(","c)(3))
    End Sub

    ' La feuille 42 (deux actes du 15/03/2024, G 26.50 et MCG 5.00) exportée, puis les lignes écrites.
    Private Function ExporterAg2035(npp As String, totaux As String) As String()
        Dim ini As String = structures_publiques_generales.tcecini
        structures_publiques_generales.tcecini = Path.Combine(dossier, "tcsoin.ini")
        Try
            db.Execute("CREATE TABLE stockage_DES (SDES_CODE LONG, SDES_NO_FACT_TLA LONG, SDES_NOMPATIENT TEXT(50), SDES_PRENOMPATIENT TEXT(50), SDES_NOPATIENT LONG)")
            db.Execute("INSERT INTO stockage_DES VALUES (42, 0, 'DUPONT', 'JEANNE', 5)")
            Dim blocs As String() = {"001110<#F>1<#F>2<#F>20240315<#F>", "001410<#F>" & npp & "<#F>",
                "001610<#F>1<#F>20240315<#F>2<#F>G<#F>4<#F>2650<#F>6<#F>100<#F>1<#F>",
                "001610<#F>1<#F>20240315<#F>2<#F>MCG<#F>4<#F>500<#F>6<#F>100<#F>1<#F>",
                "001910<#F>1<#F>" & totaux & "<#F>"}
            For Each b As String In blocs
                db.Execute("INSERT INTO stockage_FSE (SFSE_CODE_STOCK, SFSE_SIGNEE, SFSE_SSVBLOC) VALUES (42, False, '" & b & "')")
            Next
            mag2035.varag2035b = Path.Combine(dossier, "ag2035.mdb")
            mag2035.varag2035c = Path.Combine(dossier, "ag2035.ag")
            Assert.IsTrue(interface_entree_reglement.savfse2035(42, CObj(0), "01", "001", "0000"))
            Return File.ReadAllLines(mag2035.varag2035c)
        Finally
            structures_publiques_generales.tcecini = ini
            mag2035.varag2035b = ""
            mag2035.varag2035c = ""
        End Try
    End Function

    ' La feuille 12 retirée du fichier d'échange Ag2035 (mag2035.delfseag2035) : la ligne de la
    ' feuille 123, dont le numéro commence par 12, reste.
    <Test>
    Public Sub SuppressionAg2035GardeLaFeuilleDontLeNumeroLaProlonge()
        mag2035.varag2035b = Path.Combine(dossier, "ag2035.mdb")
        mag2035.varag2035c = Path.Combine(dossier, "ag2035.ag")
        File.WriteAllText(mag2035.varag2035c, "15/03/2024,""DUPONT JEANNE"",""FSE12""" & vbCrLf & "15/03/2024,""MARTIN PAUL"",""FSE123""" & vbCrLf)
        Try
            mag2035.delfseag2035(12)
            Assert.AreEqual({"15/03/2024,""MARTIN PAUL"",""FSE123"""}, File.ReadAllLines(mag2035.varag2035c))
        Finally
            mag2035.varag2035b = ""
            mag2035.varag2035c = ""
        End Try
    End Sub

    ' Une feuille sans groupe non signé stocké (la liste des lots en affiche le montant) : 0, sans erreur.
    <Test>
    Public Sub MontantDUneFeuilleSansGroupeStocke()
        Assert.AreEqual(0.0, interface_entree_reglement.getMontantTotalFacture(42), 0.001)
    End Sub
End Class
