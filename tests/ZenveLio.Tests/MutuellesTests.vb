' Calls the start-up loading of complementary data twice on an empty mutuelles4 table, then checks
' that the table holds six rows and that contract 22222228 with benefit type D carries contract
' type 92.
Option Strict Off
Option Explicit On

''' <summary>
''' The CMU/ACS agreements that every start registers (charger_donnees_complementaires): a second
''' start finds them and adds none.
''' </summary>
<TestFixture>
Public Class MutuellesTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
        ' numero is a COUNTER, so Jet numbers each inserted row itself.
        db.Execute("CREATE TABLE mutuelles4 (numero COUNTER, numcontrat TEXT(10), typecontrat SHORT, typepresta TEXT(1), presta TEXT(3), aiguillagests TEXT(2), stmalpres SHORT, malpres DOUBLE, stnrpres SHORT, nrres DOUBLE)")
    End Sub

    <Test>
    Public Sub UnSecondDemarrageNAjouteAucuneConvention()
        interface_entree_generale_librairie.charger_donnees_complementaires()
        interface_entree_generale_librairie.charger_donnees_complementaires()
        Assert.AreEqual(6, CInt(Valeur("select count(*) from mutuelles4")))
        Assert.AreEqual(92, CInt(Valeur("select typecontrat from mutuelles4 where numcontrat = '22222228' and typepresta = 'D'")))
    End Sub
End Class
