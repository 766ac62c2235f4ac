Option Strict Off
Option Explicit On

''' <summary>
''' The shift of the invoice numbering (interface_entree_Transmission.decalageFse, host menu
''' "Décalage numéro de facture"): the next stored invoice gets the number it announces.
''' </summary>
<TestFixture>
Public Class NumerotationTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
        db.Execute("CREATE TABLE stockage_DES (SDES_CODE COUNTER, SDES_NOMPATIENT TEXT(50))")
        db.Execute("INSERT INTO stockage_DES (SDES_NOMPATIENT) VALUES ('A')")
        db.Execute("INSERT INTO stockage_DES (SDES_NOMPATIENT) VALUES ('B')")
    End Sub

    <Test>
    Public Sub LaFactureSuivantePrendLeNumeroAnnonce()
        Assert.AreEqual(13, interface_entree_Transmission.decalageFse(10))

        Dim rs As DAO.Recordset = db.OpenRecordset("stockage_DES", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("SDES_NOMPATIENT").Value = "C"
        rs.Update()
        rs.Close()
        Assert.AreEqual(13, CInt(Valeur("select SDES_CODE from stockage_DES where SDES_NOMPATIENT = 'C'")))
        Assert.AreEqual(3, CInt(Valeur("select count(*) from stockage_DES")))
    End Sub
End Class
