' Builds a small Jet schema with two acts dated two years back and one dated ten days back, then
' runs the one-year act purge. It checks that only the recent act remains, that the removed-record
' count is two with no files, and that the purge reported its progress to the host.
Option Strict Off
Option Explicit On

Imports ZenveLio.structures_publiques_librairie

''' <summary>
''' The purge of old acts (Interface_entree_librairie.purger, type ACTES, one year): acts older
''' than a year go, recent ones stay, and the count comes back.
''' </summary>
<TestFixture>
Public Class PurgeTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
        db.Execute("CREATE TABLE actes (nofse LONG, datefse DATETIME, Prestation TEXT(10))")
        ' Left empty, these tables give the purge nothing else to remove, so the counts come from
        ' actes alone.
        db.Execute("CREATE TABLE reception_arl (REC_CODE LONG, REC_NOM_FICHIER TEXT(100), REC_CHEMIN_FICHIER TEXT(255), REC_DATE_RECEPT DATETIME, REC_CODEBAL TEXT(20))")
        db.Execute("CREATE TABLE arl (ARL_CODE LONG, ARL_CODE_RECEPTION LONG)")
        db.Execute("CREATE TABLE stockage_DES (SDES_CODE LONG, SDES_DATFSE DATETIME)")
        db.Execute("CREATE TABLE stockage_STS (SSTS_CODE_STOCK LONG)")
        Dim ancien As String = Today.AddYears(-2).ToString("yyyy-MM-dd") & " 00:00:00"
        Dim recent As String = Today.AddDays(-10).ToString("yyyy-MM-dd") & " 00:00:00"
        db.Execute("INSERT INTO actes VALUES (1, '" & ancien & "', 'G')")
        ' The differing codes G and VG show that age alone decides which acts go.
        db.Execute("INSERT INTO actes VALUES (2, '" & ancien & "', 'VG')")
        db.Execute("INSERT INTO actes VALUES (3, '" & recent & "', 'G')")
    End Sub

    <Test>
    Public Sub SupprimeLesActesDePlusDUnAn()
        Dim enregistrements As Integer
        Dim fichiers As Integer
        Interface_entree_librairie.purger(PURGEAUTO_TYPE.PURGEAUTO_ACTES, PURGEAUTO_DUREE.PURGEAUTO_DUREE_1a, enregistrements, fichiers)

        Assert.AreEqual(1, CInt(Valeur("select count(*) from actes")))
        Assert.AreEqual(3, CInt(Valeur("select nofse from actes")))
        Assert.AreEqual(2, enregistrements)
        Assert.AreEqual(0, fichiers)
        Assert.Contains("signalerAvancementPurge", hote.Appels)
    End Sub
End Class
