Option Strict Off
Option Explicit On

''' <summary>
''' A CCAM act kept in the local ActesCCAM table (acts outside the SESAM-Vitale reference): it is
''' found by its code, with its price, label and grouping code.
''' </summary>
<TestFixture>
Public Class CcamTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
        db.Execute("CREATE TABLE ActesCCAM (CodeActeCCAM TEXT(13) COLLATE NOCASE, Libelle TEXT(255) COLLATE NOCASE, PrixUnitaire CURRENCY, CodeRegroupement TEXT(3) COLLATE NOCASE)")
        db.Execute("INSERT INTO ActesCCAM VALUES ('DEQP003', 'Électrocardiographie sur au moins 12 dérivations', 14.52, 'ATM')")
        db.Execute("INSERT INTO ActesCCAM VALUES ('QZFA031', 'Exérèse de lésion superficielle de la peau', 41.8, 'ADC')")
    End Sub

    <Test>
    Public Sub TrouveLActeEtSonPrix()
        Assert.IsTrue(CCAMmod.CCAM_ActeExisteHorsReferentiel("DEQP003"))
        Assert.IsFalse(CCAMmod.CCAM_ActeExisteHorsReferentiel("ZZZZ999"))
        Assert.AreEqual(41.8D, CCAMmod.CCAM_RecupMontantHR("QZFA031"))
        Assert.AreEqual("Électrocardiographie sur au moins 12 dérivations", CCAMmod.CCAM_RecupLibelleHR("DEQP003"))
        Assert.AreEqual("ADC", CCAMmod.CCAM_RecupCodeRegroupementHR("QZFA031"))
        Assert.AreEqual(0D, CCAMmod.CCAM_RecupMontantHR("ZZZZ999"))
    End Sub

    ' Le tarif de DEQP003 lu au référentiel, qui ne le donne pas pour modifié : l'indicateur de
    ' l'appelant revient à faux.
    <Test>
    Public Sub LeMontantRendLIndicateurDActeModifie()
        Dim modifie As Boolean = True
        Assert.AreEqual(14.26D, CCAMmod.CCAM_RecupMontant("DEQP003", "1", "0", Today, modifie))
        Assert.IsFalse(modifie)
    End Sub

    ' Le référentiel ne répond rien pour la caisse 751 et le modificateur A au 01/05/2024 : ni
    ' férié (avec l'erreur levée), ni acte incompatible.
    <Test>
    Public Sub JourFerieEtCompatibiliteSansReponseDuReferentiel()
        Dim erreur As Boolean
        interface_entree_CCAM.setDonneesGenerales("751", #5/1/2024#)
        interface_entree_CCAM.setTypeModificateurs("A")
        Assert.IsFalse(interface_entree_CCAM.estJourFerie("01/05/2024", erreur))
        Assert.IsTrue(erreur)
        Assert.IsTrue(interface_entree_CCAM.getCompatibiliteActe("DEQP003", "01/05/2024", erreur))
    End Sub
End Class
