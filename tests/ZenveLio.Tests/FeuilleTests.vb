Option Strict Off
Option Explicit On

''' <summary>
''' The totals of a care sheet (Interface_entree_librairie.recalculMontantsFse): with no card holder
''' the bases and rates stay as entered, and the totals follow them.
''' </summary>
<TestFixture>
Public Class FeuilleTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
    End Sub

    <Test>
    Public Sub RecalculeLesMontants()
        structures_publiques_cps.situec = 0
        structures_publiques_sts.utilisationSTS = False
        NouvelleFeuille()
        ' Paid 30, base 25 at 70 %: the AMO pays 17.50 and 12.50 remain due.
        UnActe("G", "15/03/2024", 30, 25, 70)

        Interface_entree_librairie.recalculMontantsFse(True, False, False)

        Assert.AreEqual(30.0, Strfse.facfse.ident.mttotal, 0.001)
        Assert.AreEqual(12.5, Strfse.facfse.ident.mtdu, 0.001)
        Assert.AreEqual(17.5, Strfse.globtotalao, 0.001)
        Assert.Contains("miseAJourTotal_Fse", hote.Appels)

        ' Without third-party payment by the AMO the patient owes everything.
        Interface_entree_librairie.recalculMontantsFse(False, False, False)
        Assert.AreEqual(30.0, Strfse.facfse.ident.mtdu, 0.001)
    End Sub

    ' Le tableau des actes du reçu d'honoraires : chaque ligne a autant de cellules que l'en-tête
    ' de sept colonnes, le montant payé en dernière compris.
    <Test>
    Public Sub LesLignesDuRecuOntSeptCellules()
        NouvelleFeuille()
        UnActe("G", "15/03/2024", 30, 25, 70)
        Dim lignes As String = "", nbcell As Short
        gmanuelle.editionactesfacture(lignes, nbcell)
        Assert.AreEqual(7, (lignes.Length - lignes.Replace("\cell", "").Length) \ 5, lignes)
    End Sub

    ' Soin dentaire d'une victime d'attentat, payé 60 pour une base de 20 : le supplément ATD est
    ' plafonné à la moitié de la base (10), le DDT à la moitié du seuil de 1,5 fois la base (15).
    <Test>
    Public Sub LeDepassementDentaireEstPlafonne()
        NouvelleFeuille()
        UnActe("SC", "15/03/2024", 60, 20, 100)
        ssvfse.atgenereprestaatd(0, 0)
        ssvfse.generePrestaPriseEnChargeMontantRestant(0, 0, typeprestaagenererenum.ddt)
        With Strfse.facfse.prest(1)
            Assert.AreEqual(2, UBound(.prestaauto))
            Assert.AreEqual(typeprestaagenererenum.atd, .prestaauto(1).typepresta)
            Assert.AreEqual(10.0, .prestaauto(1).montantfacture, 0.001)
            Assert.AreEqual(15.0, .prestaauto(2).montantfacture, 0.001)
            Assert.AreEqual(15.0, .prestaauto(2).baseremb, 0.001)
        End With
    End Sub

    ' Le groupe 1620 d'un déplacement (ID) porte le mtm de la ligne du déplacement, non celui de
    ' l'acte de la même ligne de saisie.
    <Test>
    Public Sub Le1620PorteLeMtmDuDeplacement()
        structures_publiques_sts.utilisationSTS = False
        NouvelleFeuille()
        UnActe("G", "15/03/2024", 30, 25, 70)
        Strfse.saisiefse(0).prestfac(1) = 2
        With Strfse.facfse.prest(2)
            .presta_Renamed = "ID"
            .quantite = 1
            .montantpaye = 2.5
            .mtm = 2
        End With
        ReDim Strfse.fsessv(0)
        ssvfse.indfsessv = 0
        ssvfse.indfse1 = 0
        ssvfse.indfse2 = 0
        ssvfse.deplafse2 = 1
        ssvfse.mef_1620()
        Assert.AreEqual("200", Strfse.fsessv(ssvfse.indfsessv).Fields(11))
    End Sub

    ' Le forçage "N" retiré de la facture (son nombre remis à 0, le tableau gardé) : le vidage de
    ' la facture laisse ce nombre à 0.
    <Test>
    Public Sub LeVidageNeRemetPasLeForcageRetire()
        NouvelleFeuille()
        UnActe("G", "15/03/2024", 30, 25, 70)
        Strfse.facfse.ident.forcageFACAMO = {"", "N"}
        Strfse.facfse.ident.nbforcageFACAMO = 0
        NotesTLB.DumpFacture(False, False)
        Assert.AreEqual(0, Strfse.facfse.ident.nbforcageFACAMO)
    End Sub

    ' L'acte de la ligne 0 recopié un jour de plus alors que la grille défile (première ligne
    ' visible : 1, un autre acte) : la nouvelle ligne reprend l'acte de la ligne 0, à sa date + 1.
    <Test>
    Public Sub LaRecopieReprendLActeDeLaLigne0()
        db.Execute("CREATE TABLE saisie_actes" & posteuro & " (specialite TEXT(3), acte_saisi TEXT(10), ANCIEN_PRIX_DATE_FIN DATETIME, ANCIEN_PRIX_ACTE DOUBLE, PRIX_ACTE DOUBLE)")
        db.Execute("CREATE TABLE jourferies (dateferie DATETIME)")
        Dim situ As New Structures_publiques_services.SSVBloc
        situ.Fields = Enumerable.Repeat("", 21).ToArray()
        situ.Fields(13) = "01"
        structures_publiques_cps.situcps(1) = situ
        structures_publiques_cps.situec = 1
        NouvelleFeuille()
        UnActe("G", "15/03/2024", 30, 25, 70)
        Strfse.saisiefse(1).datesaisie = "15/03/2024"
        Strfse.saisiefse(1).prestasaisie = "VG"
        Strfse.saisiefse(1).prestfac(0) = 2
        Strfse.facfse.prest(2).presta_Renamed = "VG"
        Dim changerTarif As Boolean
        Interface_entree_librairie.recopierXFoisPrestation(1, 1, 10, changerTarif)
        With Strfse.saisiefse(2)
            Assert.AreEqual("G", .prestasaisie)
            Assert.AreEqual(New Date(2024, 3, 16), CDate(.datesaisie))
            Assert.AreEqual("G", Strfse.facfse.prest(.prestfac(0)).presta_Renamed)
        End With
    End Sub
End Class
