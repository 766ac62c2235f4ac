Option Strict Off
Option Explicit On

Imports ZenveLio.structures_publiques_librairie

''' <summary>
''' The purge of accepted care sheets (Interface_entree_librairie.purger, type FSE_ACC, one year),
''' one of those the Sesam Vitale screen's « Archivage des FSE et RSP » runs: a sheet accepted more
''' than a year ago goes, then the FSE and STS rows that no sheet holds any more (Jet's DELETE
''' t.* FROM t LEFT JOIN ... WHERE); a recent sheet and its rows stay.
''' </summary>
<TestFixture>
Public Class PurgeFseTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
        db.Execute("CREATE TABLE stockage_DES (SDES_CODE LONG, SDES_DATFSE DATETIME, SDES_TYPE_FSE TEXT(1), SDES_ACCEPTEE BIT, SDES_DATE_ARL DATETIME)")
        db.Execute("CREATE TABLE stockage_FSE (SFSE_CODE_STOCK LONG)")
        db.Execute("CREATE TABLE stockage_STS (SSTS_CODE_STOCK LONG)")
        db.Execute("CREATE TABLE reception_arl (REC_CODE LONG, REC_NOM_FICHIER TEXT(100), REC_CHEMIN_FICHIER TEXT(255), REC_DATE_RECEPT DATETIME, REC_CODEBAL TEXT(20))")
        db.Execute("CREATE TABLE arl (ARL_CODE LONG, ARL_CODE_RECEPTION LONG)")
        Dim ancien As String = Today.AddYears(-2).ToString("yyyy-MM-dd") & " 00:00:00"
        Dim recent As String = Today.AddDays(-10).ToString("yyyy-MM-dd") & " 00:00:00"
        db.Execute("INSERT INTO stockage_DES VALUES (1, '" & ancien & "', 'E', -1, '" & ancien & "')")
        db.Execute("INSERT INTO stockage_DES VALUES (2, '" & recent & "', 'E', -1, '" & recent & "')")
        For Each code As Integer In {1, 2, 77}
            db.Execute("INSERT INTO stockage_FSE VALUES (" & code & ")")
        Next
        db.Execute("INSERT INTO stockage_STS VALUES (1)")
        db.Execute("INSERT INTO stockage_STS VALUES (2)")
    End Sub

    <Test>
    Public Sub SupprimeLesFeuillesAccepteesDePlusDUnAnEtLeursLignes()
        Dim enregistrements As Integer
        Dim fichiers As Integer
        Interface_entree_librairie.purger(PURGEAUTO_TYPE.PURGEAUTO_FSE_ACC, PURGEAUTO_DUREE.PURGEAUTO_DUREE_1a, enregistrements, fichiers)

        Assert.AreEqual("2", CStr(Valeur("select group_concat(SDES_CODE) from stockage_DES")))
        Assert.AreEqual("2", CStr(Valeur("select group_concat(SFSE_CODE_STOCK) from stockage_FSE")))
        Assert.AreEqual("2", CStr(Valeur("select group_concat(SSTS_CODE_STOCK) from stockage_STS")))
        ' The sheet, its FSE row and the one no sheet held, its STS row.
        Assert.AreEqual(4, enregistrements)
    End Sub
End Class
