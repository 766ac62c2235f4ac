Option Strict Off
Option Explicit On

''' <summary>
''' The tariff reference (interface_entree_tarifs.getTarifReference): the conventioned price of an
''' act for the card holder's specialty, convention and tariff zone, at the date of the act.
''' </summary>
<TestFixture>
Public Class TarifsTests
    Inherits BaseEssai

    Protected Overrides Sub CreerTables()
        db.Execute("CREATE TABLE prixpreste (specia LONG, zonetarif LONG, convention LONG, prestation TEXT(10), debutvalid DATETIME, finvalid DATETIME, prixconv DOUBLE, prixnonconv DOUBLE)")
        db.Execute("INSERT INTO prixpreste VALUES (1, 30, 1, 'G', '2017-05-01 00:00:00', '2023-10-31 00:00:00', 25, 23)")
        db.Execute("INSERT INTO prixpreste VALUES (1, 30, 1, 'G', '2023-11-01 00:00:00', '2099-12-31 00:00:00', 26.5, 23)")
        db.Execute("INSERT INTO prixpreste VALUES (1, 30, 1, 'VG', '2023-11-01 00:00:00', '2099-12-31 00:00:00', 0, 0)")
    End Sub

    ''' <summary>A general practitioner's situation: convention 1, specialty 01, zone 30.</summary>
    Private Shared Sub Praticien()
        Dim situ As New Structures_publiques_services.SSVBloc
        ReDim situ.Fields(20)
        situ.FieldsCount = 21
        For i As Integer = 0 To 20
            situ.Fields(i) = ""
        Next
        situ.Fields(12) = "1"
        situ.Fields(13) = "01"
        situ.Fields(14) = "30"
        structures_publiques_cps.situcps(1) = situ
        structures_publiques_cps.situec = 1
    End Sub

    <Test>
    Public Sub LePrixSuitLaDateDeLActe()
        Praticien()
        Assert.AreEqual(26.5, interface_entree_tarifs.getTarifReference("G", "15/03/2024"), 0.001)
        Assert.AreEqual(25.0, interface_entree_tarifs.getTarifReference("G", "15/06/2022"), 0.001)
        ' An act with no price, or a price of 0, has no reference: -1.
        Assert.AreEqual(-1.0, interface_entree_tarifs.getTarifReference("XYZ", "15/03/2024"), 0.001)
        Assert.AreEqual(-1.0, interface_entree_tarifs.getTarifReference("VG", "15/03/2024"), 0.001)
    End Sub

    ' Un acte A sans tarif à la date de base : l'erreur de la recherche (-14) revient, pas une base
    ' de 0 donnée pour bonne.
    <Test>
    Public Sub UnActeASansTarifRendLErreurDuTarif()
        Dim base As Object = Nothing
        Assert.AreEqual(-14, Mbaseremb.traitB14(New Date(2024, 3, 15), 1, 1, "A", 30, 0.0, 20.0, 0.0, base))
    End Sub

    ' Un premier tarif écrit dans une table des prix encore vide (le plus grand numéro est Null) :
    ' la ligne est créée avec le numéro 1.
    <Test>
    Public Sub PremierTarifDansUneTableVide()
        db.Execute("DROP TABLE prixpreste")
        db.Execute("CREATE TABLE prixpreste (numero LONG, prestation TEXT(10), specia LONG, zonetarif LONG, convention LONG, debutvalid DATETIME, finvalid DATETIME, prixconv DOUBLE, prixauto DOUBLE, majornuit DOUBLE, majordjf DOUBLE)")
        structures_publiques_generales.tcecini = Path.Combine(dossier, "tcsoin.ini")
        Try
            interface_entree_tarifs.majbase_majprixprest("G", False, 1, 30, 26.5, 0, 1, 0, 0, New Date(2024, 1, 1), New Date(2099, 12, 31))
            Assert.AreEqual(1, CInt(Valeur("select numero from prixpreste where prestation='G'")))
        Finally
            structures_publiques_generales.tcecini = "tcsoin.ini"
        End Try
    End Sub

    ' Un acte NGAP modifié déjà en tête de la liste (tcsoin.ini actesNGAPModifies) n'y est pas ajouté une seconde fois.
    <Test>
    Public Sub UnActeModifieEnTeteNEstPasAjouteDeNouveau()
        structures_publiques_generales.tcecini = Path.Combine(dossier, "tcsoin.ini")
        Try
            interface_entree_tarifs.majActesModifies("C")
            interface_entree_tarifs.majActesModifies("V")
            interface_entree_tarifs.majActesModifies("C")
            Assert.Contains("actesNGAPModifies=C,V", File.ReadAllLines(structures_publiques_generales.tcecini))
        Finally
            structures_publiques_generales.tcecini = "tcsoin.ini"
        End Try
    End Sub
End Class
