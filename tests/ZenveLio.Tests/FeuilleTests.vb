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
End Class
