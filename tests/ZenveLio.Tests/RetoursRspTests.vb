Option Strict Off
Option Explicit On

Imports ZenveLio.structures_publiques_librairie

''' <summary>
''' Les retours de paiement (RSP.trtetiq, un enregistrement du fichier à la fois) dans la base modèle
''' sesam32.mdb : l'en-tête (000) donne la norme du fichier, son total (990) corrige ses paiements.
''' </summary>
<TestFixture>
Public Class RetoursRspTests
    Inherits BaseEssai

    Private Shared ReadOnly depot As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))

    Protected Overrides Sub CreerTables()
        db.Close()
        File.Copy(Path.Combine(depot, "001_Teltarex", "data", "bin", "altybase", "sesam32.mdb"), Path.Combine(dossier, "sesam32.mdb"), True)
        db = DAODBEngine_definst.OpenDatabase(Path.Combine(dossier, "sesam32.mdb"))
        ' Les deux paiements déjà reçus du retour 7 : 120,00 en tout.
        db.Execute("INSERT INTO retourpaiements (identRSP, montantact) VALUES (7, 70)")
        db.Execute("INSERT INTO retourpaiements (identRSP, montantact) VALUES (7, 50)")
    End Sub

    ' Un fichier de norme 580 annonce un total de 119,50 : la ligne de correction ramène la somme
    ' des paiements du retour à ce total.
    <Test>
    Public Sub LeTotalDuFichierCorrigeLesPaiements()
        RSP.rsp_courant = New RSPInfos
        RSP.datefic = Today
        Dim retour As String = ""
        Dim niveau, nba, nbf As Short
        Dim entete As String = ("000CS".PadRight(61) & "580").PadRight(69) & "U"
        RSP.trtetiq(entete, retour, niveau, nba, nbf, 7)
        Dim total As String = "99003".PadRight(30) & "00000011950P"
        RSP.trtetiq(total, retour, niveau, nba, nbf, 7)

        Assert.AreEqual(3, CInt(Valeur("select count(*) from retourpaiements where identRSP=7")))
        Assert.AreEqual(119.5, CDbl(Valeur("select sum(montantact) from retourpaiements where identRSP=7")), 0.001)
    End Sub
End Class
