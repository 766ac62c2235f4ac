Option Strict Off
Option Explicit On

Imports ZenveLio.structures_publiques_librairie

''' <summary>
''' A working base of the engine made for one test (DAO stand-in, Jet DDL), opened as the engine's
''' bdd and base_envoi, with the host window stood in by HoteEssai. No card, reader or server.
''' </summary>
Public MustInherit Class BaseEssai
    Protected dossier As String
    Protected db As DAO.Database
    Protected hote As HoteEssai

    <SetUp>
    Public Sub PreparerBase()
        dossier = Path.Combine(Path.GetTempPath(), "zenvelio-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dossier)
        db = DAODBEngine_definst.CreateDatabase(Path.Combine(dossier, "sesam32.mdb"), ";LANGID=0x0409;CP=1252;COUNTRY=0")
        CreerTables()
        accesbd32.bdd = db
        accesbd32.base_envoi = db
        hote = New HoteEssai()
        interface_librairie = hote
        Structures_publiques_services.teleservices_librairie = New Interface_teleservices_entree()
    End Sub

    <TearDown>
    Public Sub FermerBase()
        accesbd32.bdd = Nothing
        accesbd32.base_envoi = Nothing
        db.Close()
        Try
            Directory.Delete(dossier, True)
        Catch
        End Try
    End Sub

    Protected MustOverride Sub CreerTables()

    ''' <summary>The one value of a query with one row.</summary>
    Protected Function Valeur(sql As String) As Object
        Dim rs As DAO.Recordset = db.OpenRecordset(sql)
        Dim v As Object = If(rs.EOF, Nothing, rs.Fields(0).Value)
        rs.Close()
        Return v
    End Function

    ''' <summary>An empty care sheet (facfse and its entry lines), as the engine starts one.</summary>
    Protected Shared Sub NouvelleFeuille()
        Strfse.facfse.Initialize()
        For i As Integer = 0 To Strfse.saisiefse.Length - 1
            Strfse.saisiefse(i) = Nothing
            Strfse.saisiefse(i).Initialize()
            Strfse.saisiefse(i).prestasaisie = ""
            Strfse.saisiefse(i).datesaisie = ""
        Next
        For i As Integer = 0 To Strfse.facfse.prest.Length - 1
            Strfse.facfse.prest(i).presta_Renamed = ""
        Next
    End Sub

    ''' <summary>Entry line 0 with one act, stored in facfse.prest(1).</summary>
    Protected Shared Sub UnActe(code As String, dateActe As String, montantPaye As Double, baseRemb As Double, taux As Short)
        Strfse.saisiefse(0).datesaisie = dateActe
        Strfse.saisiefse(0).prestasaisie = code
        Strfse.saisiefse(0).prestfac(0) = 1
        With Strfse.facfse.prest(1)
            .presta_Renamed = code
            .quantite = 1
            .coefficient = 1
            .diviseur = 1
            .montantpaye = montantPaye
            .baseremb = baseRemb
            .tauxremb = taux
        End With
    End Sub
End Class
