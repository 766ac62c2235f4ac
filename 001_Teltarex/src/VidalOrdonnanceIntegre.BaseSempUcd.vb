' Keeps a local drug database up to date and reads dispensing units, prices and contents from it.
' ModificationBaseSemp upgrades the schema when the version table is missing or an update is
' forced. It numbers rows, adds fields and indexes, and then appends "Information" and "Conseil"
' rows to t00 and t4b through the two AjoutEnrdansTable routines. The readers
' zzzCalculUniteContenu, LectureUcd, CalculLibelleContenu and CalculCodeProduitGlobalSiDci query
' the shared db_med database with SqlSelect and close each recordset they open. The upgrade
' instead works on the database passed to it.
Option Compare Text
Option Explicit On

Imports Teleservices.FonctionsDates
Imports Teleservices.SpecificYear
Imports Teleservices.FonctionsTextes
Imports Teleservices.Types
Imports Teleservices.Impression
Imports Teleservices.FonctionsDivers
Imports Teleservices.Formulaire
Imports Teleservices.FonctionsBases
Imports Teleservices.BaseUtil
Imports Teleservices.PrescriptionRayon
Imports Teleservices.V11Code
Imports Teleservices.fonctionsCommunes
Imports Teltarex.ModuleApicrypt

Imports Teleservices.Patient


Imports CATALOGUEVIDALLib
Imports ANALYSEORDOLib
Imports System.Web


Partial Friend Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    ''' <summary>
    ''' Appends one row to t4b. Its num is the highest num plus 10 and its gé is the highest gé plus
    ''' 1. Every other field is zeroed, and the label goes into both f2 and f8. Both maxima come
    ''' from MoveLast on an index, so the table is expected to hold rows already.
    ''' </summary>
    Private Sub AjoutEnrdansTableT4b(ByRef db As DAO.Database, ByRef libelle As String, ByRef f0 As String)
        Dim rs As DAO.Recordset = Nothing
        Dim NewNum As Integer
        Dim NewGe As Integer
        Dim i As Short

        OuvertureTable(db, rs, "t4b")

        ' Switching to the "num" index before MoveLast makes the last record the one with the
        ' largest num. For example, a highest num of 4510 gives a new row numbered 4520.
        rs.Index = "num"
        rs.MoveLast()
        NewNum = rs.Fields("num").Value + 10

        ' The same MoveLast trick runs on a second index to find the highest gé. Both values must
        ' be read before AddNewEnr, because the new row has no values yet.
        rs.Index = "gé"
        rs.MoveLast()
        NewGe = rs.Fields("gé").Value + 1

        AddNewEnr(rs, False)

        ' Each field is set first to the number 0 and then to the text "0". Whichever assignment
        ' the field's type accepts takes effect, and the other error is ignored. gé is assigned
        ' inside this tolerant block, so a failure there is skipped silently. Errors on num and
        ' the following fields are raised normally.
        On Error Resume Next
        For i = 0 To db.TableDefs("t4b").Fields.Count - 1
            rs.Fields(i).Value = 0
            rs.Fields(i).Value = "0"
        Next i
        rs.Fields("gé").Value = NewGe
        On Error GoTo 0
        rs.Fields("num").Value = NewNum
        rs.Fields("f2").Value = libelle
        rs.Fields("f8").Value = libelle
        ' The code is padded to six characters with leading zeros. For example, "1" becomes
        ' "000001". An input longer than six characters keeps only its last six.
        rs.Fields("f0").Value = Right("000000" & f0, 6)
        rs.Fields("fClassesemp").Value = "1"   'pour faire en sorte que toutes les tables passent  l'admin sur la synchro

        UpdateEnr(rs)
        rs.Close()


    End Sub

    ''' <summary>
    ''' Numérote les lignes de NomTable dans le champ num : dizaines suivies du chiffre de la table
    ''' (t00 : 0, t0g : 1, t0h : 2, t0i : 3), que remplirInfosMedDeNumMed relit par NumMed Mod 10.
    ''' </summary>
    Private Sub CreationNumTable(ByRef db As DAO.Database, ByVal NomTable As String)
        Dim rs As DAO.Recordset = Nothing
        Dim NewNum As Integer

        Select Case NomTable
            Case "t0g" : NewNum = 10 + IdTypeBaseT0g
            Case "t0h" : NewNum = 10 + IdTypeBaseT0h
            Case "t0i" : NewNum = 10 + IdTypeBaseT0i
            Case Else : NewNum = 10 + IdTypeBaseT00
        End Select
        ' The num field is added as a Long before the loop, so a table without it can be numbered
        ' on the first upgrade.
        AjouteChamp(db, NomTable, "num", DB_LONG)

        OuvertureTable(db, rs, NomTable)
        ' Rows are numbered in the order the recordset returns them. Any existing num values are
        ' overwritten on each call.
        Do While Not rs.EOF
            EditEnr(rs)
            rs.Fields("num").Value = NewNum
            UpdateEnr(rs)
            ' Stepping by 10 leaves the last digit unchanged. That digit still identifies the
            ' table after every row has been numbered.
            NewNum = NewNum + 10
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ''' <summary>
    ''' Appends one row to t00 with num set to the highest num plus 10, every other field zeroed
    ''' as in AjoutEnrdansTableT4b, and the label in f3, the name the searches read.
    ''' </summary>
    Private Sub AjoutEnrdansTableT00(ByRef db As DAO.Database, ByRef libelle As String)
        Dim rs As DAO.Recordset = Nothing
        Dim NewNum As Integer
        Dim i As Short

        OuvertureTable(db, rs, "t00")
        ' The highest num is read through the "num" index, which the upgrade creates on t00.
        ' Adding 10 keeps the last digit that CreationNumTable assigned to t00.
        rs.Index = "num"
        rs.MoveLast()
        NewNum = rs.Fields("num").Value + 10

        AddNewEnr(rs, False)
        On Error Resume Next
        For i = 0 To db.TableDefs("t00").Fields.Count - 1
            rs.Fields(i).Value = 0
            rs.Fields(i).Value = "0"
        Next i
        On Error GoTo 0
        rs.Fields("num").Value = NewNum
        rs.Fields("f3").Value = libelle

        UpdateEnr(rs)
        rs.Close()
    End Sub

    '-----------------------------------------------------
    Public Sub zzzCalculUniteContenu(ByRef Medicament As TypeMedicament) Implements Vidal_interface.zzzCalculUniteContenu
        ' Finds the content quantity and unit of a grouping code from t39, then converts the unit
        ' through up to two AjouteK steps. The first step uses the quantity and unit stored in
        ' t3b. The second uses the medication's own dose unit.
        Dim rChampsSupplementaires As DAO.Recordset = Nothing
        Dim SelectChampsSupplementaires As String
        Dim FromChampsSupplementaires As String
        Dim WhereChampsSupplementaires As String
        Dim OrderChampsSupplementaires As String

        Dim LibUniteContenu As String
        Dim QuantiteContenu As Double
        Dim UniteContenu As TypeUnite

        ' Without a grouping code, the medication is left unchanged.
        If Medicament.CodeRegroupement = "" Then Exit Sub

        '----------- Recherche unite ------------------
        SelectChampsSupplementaires = "t00.f7 , t00.f8 , t39.* , t5b.f2 , t3b.* "

        ' Jet SQL requires nested parentheses when joins are chained. Because every join is an
        ' inner join, a t39 row with no match in t5b, t3b or t00 yields no result.
        FromChampsSupplementaires = "( ( ( t39"
        FromChampsSupplementaires = FromChampsSupplementaires & " inner JOIN t5B ON ( t39.f3 = t5B.f0 ) ) "
        FromChampsSupplementaires = FromChampsSupplementaires & " inner JOIN t3b ON ( t39.f1 = t3b.f0 ) ) "
        FromChampsSupplementaires = FromChampsSupplementaires & " inner JOIN t00 ON ( t39.f0 = t00.f1 ) ) "

        ' Single quotes are doubled so the code stays inside the SQL string literal.
        WhereChampsSupplementaires = "t39.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'"

        OrderChampsSupplementaires = "t39.f1"

        rChampsSupplementaires = SqlSelect(db_med, FromChampsSupplementaires, WhereChampsSupplementaires, OrderChampsSupplementaires, SelectChampsSupplementaires)

        ' Only the first row is used, which is the one with the lowest t39.f1 in the ORDER BY.
        If rChampsSupplementaires.RecordCount > 0 Then
            QuantiteContenu = CDbl(CStr(rChampsSupplementaires.Fields("t39.f2").Value))
            LibUniteContenu = rChampsSupplementaires.Fields("t5b.f2").Value
            ' The content unit is resolved from its label in t5b.f2, not from a number.
            UniteContenu = AjouteUniteQuantiteParLibelle(LibUniteContenu, Medicament, True)

            'Si nb unité de prise est renseigné et unité de prise pour l'unité de contenu est renseignée et différente de l'unité de prise renseignée, 
            '      on utilise cette information pour ajuster l'unité de contenu
            '          --> ainsi exceptionnel avec 2 dosins de deux doses = 4 dosins à 2 doses = 1 boite de 100 prise de 2 doses 

            Dim QuantiteUniteDeClassement As Double = RemplaceNull(rChampsSupplementaires.Fields("t3b.f2").Value, "0")
            Dim UniteDeClassement As TypeUnite = AjouteUniteQuantiteParNum(rChampsSupplementaires.Fields("t3b.f3").Value, Medicament, False)
            ' The t3b conversion is applied only when its quantity is positive and its unit number
            ' resolves to a valid unit. A null quantity is read as 0, so it is skipped.
            If QuantiteUniteDeClassement > 0 And UniteDeClassement.FlgValide = True Then
                AjouteK(UniteContenu, QuantiteUniteDeClassement, UniteDeClassement, Medicament)
            End If

            ' The dose-unit conversion needs three things: a valid dose unit, a dose unit
            ' different from the content unit after the first conversion, and a positive dose
            ' count. VB's And evaluates all three conditions.
            If Medicament.UnitePrise.FlgValide = True And Not (Medicament.UnitePrise.NumUnite = UniteContenu.NumUnite) And
                Medicament.NbUnitePrise > 0 Then

                AjouteK(UniteContenu, Medicament.NbUnitePrise, Medicament.UnitePrise, Medicament)
            End If

        End If

        ' The recordset is closed even when no row was found.
        rChampsSupplementaires.Close()
        rChampsSupplementaires = Nothing

    End Sub

    '------------------------------------------------------------------------------------
    '----------------- Detail ucd ----------------------------------
    Private Function LectureUcd(ByVal CodeUcd As String) As TypeUcd
        Dim i As Short
        Dim rUcd As DAO.Recordset = Nothing
        Dim rTarifs As DAO.Recordset = Nothing
        Dim SqlFrom As String
        Dim SqlSelection As String
        Dim SqlWhere As String
        Dim SqlOrder As String
        Dim CodeSig As String

        ' Starting from RazUcd means an empty code, or a code with no row, returns a reset
        ' structure with FlgValide False.
        LectureUcd = RazUcd()

        If CodeUcd = "" Then
            Exit Function
        End If

        ' The left join keeps a UCD that has no t0l tariff row. Its tariff fields then come back
        ' null, and RemplaceNull turns them into 0 or "".
        SqlFrom = "( t0j left join t0l on t0j.f0 = t0l.f0 )"
        SqlWhere = "t0j.f0 = '" & Replace(CodeUcd, "'", "''") & "'"
        SqlSelection = ""
        SqlOrder = ""
        rUcd = SqlSelect(db_med, SqlFrom, SqlWhere, SqlOrder, SqlSelection)
        ' Any count other than exactly one is reported through StopDev. The first row is still
        ' read when there is one.
        If rUcd.RecordCount <> 1 Then
            SqlOrder = ""
            StopDev("")
        End If

        If rUcd.RecordCount > 0 Then

            LectureUcd.FlgValide = True

            '-----------  Ucd 
            LectureUcd.CodeUcd = rUcd.Fields("t0j.f0").Value
            LectureUcd.LibelleUcd = RemplaceNull(rUcd.Fields("fs").Value, "")
            LectureUcd.Ucd7 = RemplaceNull(rUcd.Fields("t0j.f2").Value, "")
            LectureUcd.Ucd13 = RemplaceNull(rUcd.Fields("t0j.f3").Value, "")
            CodeSig = RemplaceNull(rUcd.Fields("t0j.f4").Value, "")
            ' The t0j.f4 code becomes a label through CalculLibelleTypeUcd. The same code selects
            ' the price further down.
            LectureUcd.LibelleTypeUcd = CalculLibelleTypeUcd(CodeSig)
            LectureUcd.UniteDispensation = LectureUniteParNum(RemplaceNull(rUcd.Fields("t0j.f6").Value, 0))

            LectureUcd.QuantiteDispensation = RemplaceNull(rUcd.Fields("t0j.f7").Value, 0)
            LectureUcd.UnitequantiteDispensation = LectureUniteParNum(RemplaceNull(rUcd.Fields("t0j.f8").Value, 0))

            '------------  Tarifs t0l 
            LectureUcd.PrixT2A = CSng(RemplaceNull(rUcd.Fields("t0l.f1").Value, 0))
            LectureUcd.PrixRetrocession = CSng(RemplaceNull(rUcd.Fields("t0l.f2").Value, 0))
            LectureUcd.TauxPriseEnCharge = CSng(RemplaceNull(rUcd.Fields("t0l.f3").Value, 0))
            LectureUcd.CodeNatureT2A = RemplaceNull(rUcd.Fields("t0l.f4").Value, "")
            LectureUcd.CodeNatureRetrocession = RemplaceNull(rUcd.Fields("f5").Value, "")
            ' The t0l price labels are stored as keys into t1c, and SelChampAvecF0 turns each key
            ' into its f1 text.
            LectureUcd.LibellePrixT2A = SelChampAvecF0(db_med, "t1c", "f1", RemplaceNull(rUcd.Fields("t0l.f6").Value, 0))
            LectureUcd.LibellePrixRetrocession = SelChampAvecF0(db_med, "t1c", "f1", RemplaceNull(rUcd.Fields("t0l.f7").Value, 0))
            LectureUcd.commentaire = RemplaceNull(rUcd.Fields("t0l.f8").Value, "")

            LectureUcd.PrixMin = CSng(RemplaceNull(rUcd.Fields("f9").Value, 0))
            LectureUcd.PrixMax = CSng(RemplaceNull(rUcd.Fields("fA").Value, 0))

            '------------  Indicateurs

            rTarifs = SqlSelect(db_med, "t0o", " t0o.f0 ='" & Replace(CodeUcd, "'", "''") & "'", "", "", "")
            If rTarifs.RecordCount > 0 Then
                ' The two arrays are sized to the row count, so index i of Indicateur matches
                ' index i of TypeIndicateur.
                ReDim LectureUcd.Indicateur(rTarifs.RecordCount - 1)
                ReDim LectureUcd.TypeIndicateur(rTarifs.RecordCount - 1)
                For i = 0 To rTarifs.RecordCount - 1
                    LectureUcd.Indicateur(i) = BasChaine.DeCompresseChaine(SelChampAvecF0(db_med, "t1c", "f1", RemplaceNull(rTarifs.Fields("f1").Value, 0)))
                    LectureUcd.TypeIndicateur(i) = BasChaine.DeCompresseChaine(SelChampAvecF0(db_med, "t1c", "f1", RemplaceNull(rTarifs.Fields("f2").Value, 0)))
                    rTarifs.MoveNext()
                Next i
            End If
            rTarifs.Close()
            rTarifs = Nothing

            ' The codes that include T2A according to CalculLibelleTypeUcd (1, 3, 5 and 7) take
            ' the T2A price. The codes 2 and 6, which include retrocession without T2A, take the
            ' retrocession price. Code 4, an empty code and any other code leave the price at 0.
            Select Case RemplaceNull(rUcd.Fields("t0j.f4").Value, "")
                Case ""

                Case "1", "3", "5", "7"
                    LectureUcd.PrixUcd = LectureUcd.PrixT2A
                Case "2", "6"
                    LectureUcd.PrixUcd = LectureUcd.PrixRetrocession
            End Select
            ' A price of 0 falls back to PrixMin. For example, code "6" with PrixRetrocession 0
            ' and PrixMin 12.5 gives PrixUcd 12.5.
            If LectureUcd.PrixUcd = 0 Then LectureUcd.PrixUcd = LectureUcd.PrixMin
        End If
        rUcd.Close()
        rUcd = Nothing

    End Function

    ''' <summary>
    ''' Builds a multi-line text of a grouping's contents. Each product line shows its quantity and
    ''' a pluralised unit, followed by its components from t3b. Each component shows its amount and
    ''' unit from t24 and its substance name from t4b.
    ''' </summary>
    Private Function CalculLibelleContenu(ByRef CodeRegroupement As String) As String
        Dim rProduitsDeLUv As DAO.Recordset
        Dim rCompPresUv As DAO.Recordset
        Dim i As Short
        Dim j As Short
        Dim CompWhere As String
        Dim CompOrder As String
        Dim CompSelect As String
        Dim CompFrom As String

        rProduitsDeLUv = rRechercheProduitsDansUv(CodeRegroupement)

        CalculLibelleContenu = ""
        For i = 0 To rProduitsDeLUv.RecordCount - 1
            ' CrLf is inserted only between products, so the text has no leading line break.
            If CalculLibelleContenu <> "" Then
                CalculLibelleContenu = CalculLibelleContenu & CrLf
            End If
            CalculLibelleContenu = CalculLibelleContenu & rProduitsDeLUv.Fields("t39.f2").Value
            CalculLibelleContenu = CalculLibelleContenu & " " & GestionPluriel(rProduitsDeLUv.Fields("t5b.f2").Value, rProduitsDeLUv.Fields("t39.f2").Value)

            CompSelect = "t3b.*,t24.f5,t24.f1,t4b.f2,t4b.f0"
            CompFrom = " ( ( t3B"
            CompFrom = CompFrom & " left JOIN t24 ON ( t3B.f3 = t24.f0 ) )"
            CompFrom = CompFrom & " left JOIN t4b ON ( t3b.f1 = t4b.f0 ) )"

            ' The product key is concatenated without quotes, so t3b.f0 is compared as a number.
            CompWhere = "t3b.f0 = " & rProduitsDeLUv.Fields("f1").Value
            CompOrder = "t3b.f2"
            rCompPresUv = SqlSelect(db_med, CompFrom, CompWhere, CompOrder, CompSelect)

            For j = 0 To rCompPresUv.RecordCount - 1
                ' When a product has several components, each one starts on its own line prefixed
                ' with "   - ". A single component stays on the product line.
                If rCompPresUv.RecordCount > 1 Then
                    CalculLibelleContenu = CalculLibelleContenu & CrLf & "   - "
                End If
                ' The amount is right-aligned in three characters. An amount above 1 takes the
                ' plural unit label from t24.f5, and otherwise the singular label from t24.f1.
                If IsDBNull(rCompPresUv.Fields("t3b.f2").Value) = False Then
                    CalculLibelleContenu = CalculLibelleContenu & " de " & ChaineCadreDroite(rCompPresUv.Fields("t3b.f2"), 3, " ")
                    If rCompPresUv.Fields("t3b.f2").Value > 1 Then
                        CalculLibelleContenu = CalculLibelleContenu & " " + (RemplaceNull(rCompPresUv.Fields("f5").Value, ""))
                    Else
                        CalculLibelleContenu = CalculLibelleContenu & " " + rCompPresUv.Fields("t24.f1").Value
                    End If
                End If
                CalculLibelleContenu = CalculLibelleContenu & " de " + rCompPresUv.Fields("t4b.f2").Value
                ' In development mode the t4b code is appended in parentheses after the substance
                ' name.
                If FlgDev = True Then
                    CalculLibelleContenu = CalculLibelleContenu & "  ( " + rCompPresUv.Fields("t4b.f0").Value + " )"
                End If
                rCompPresUv.MoveNext()
            Next j
            rCompPresUv.Close()
            rCompPresUv = Nothing
            rProduitsDeLUv.MoveNext()
        Next i

        rProduitsDeLUv.Close()
        rProduitsDeLUv = Nothing

    End Function

    ''' <summary>
    ''' Maps a UCD type code to its display label. "0" and "" give an empty label. An unknown code
    ''' gives "??????" and is reported through StopDev.
    ''' </summary>
    Private Function CalculLibelleTypeUcd(ByRef TypeUcd As String) As String

        Select Case TypeUcd
            Case "0", ""
                CalculLibelleTypeUcd = ""
            Case "1"
                CalculLibelleTypeUcd = "T2A"
            Case "2"
                CalculLibelleTypeUcd = "Rétrocession"
            Case "3"
                CalculLibelleTypeUcd = "T2A Rétrocession"
            Case "4"
                CalculLibelleTypeUcd = "SSR"
            Case "5"
                CalculLibelleTypeUcd = "T2A + SSR"
            Case "6"
                CalculLibelleTypeUcd = "Rétrocession + SSR"
            Case "7"
                CalculLibelleTypeUcd = "T2A Rétrocession + SSR"
            Case Else
                CalculLibelleTypeUcd = "??????"
                StopDev("CalculLibelleTypeUcd - TypeUcd = " + TypeUcd)
        End Select

    End Function


    ''' <summary>
    ''' Fills the array with the given global code, followed by the t3f.f0 of each t3f row whose f1
    ''' equals that code and whose f2 is 8. Returns True when the array ends with more than one
    ''' entry.
    ''' </summary>
    Private Function CalculCodeProduitGlobalSiDci(ByRef CodeProduitGlobal As String, ByRef CodeProduitGlobalSiDci() As String) As Boolean
        Dim rProduitsGlobaux As DAO.Recordset
        Dim i As Short

        CalculCodeProduitGlobalSiDci = False
        ReDim CodeProduitGlobalSiDci(0)
        CodeProduitGlobalSiDci(0) = CodeProduitGlobal

        rProduitsGlobaux = SqlSelect(db_med, "t3f ", "t3f.f1 = '" & Replace(CodeProduitGlobal, "'", "''") & "'")


        If rProduitsGlobaux.RecordCount > 0 Then
            For i = 0 To rProduitsGlobaux.RecordCount - 1
                If rProduitsGlobaux.Fields("f2").Value = 8 Then
                    ' The array grows only when the last slot is non-empty, so an empty input code
                    ' is overwritten by the first match. For example, input "A" with matches X and
                    ' Y gives {A, X, Y} and True. Input "" with a single match X gives {X} and
                    ' False.
                    If CodeProduitGlobalSiDci(UBound(CodeProduitGlobalSiDci)) <> "" Then
                        ReDim Preserve CodeProduitGlobalSiDci(UBound(CodeProduitGlobalSiDci) + 1)
                    End If
                    CodeProduitGlobalSiDci(UBound(CodeProduitGlobalSiDci)) = rProduitsGlobaux.Fields("f0").Value
                End If
                rProduitsGlobaux.MoveNext()
            Next i
        End If
        rProduitsGlobaux.Close()

        CalculCodeProduitGlobalSiDci = (UBound(CodeProduitGlobalSiDci) > 0)

    End Function

    '-----------------------------------------------------------------------
    Private Sub ModificationBaseSemp(ByRef db As DAO.Database, Optional ByRef FlgForceMaj As Boolean = False)
        ' Upgrades the schema when the version table is absent or FlgForceMaj is set. Outside that
        ' check, every call appends the "Information" and "Conseil" rows.
        Dim rs As DAO.Recordset = Nothing
        Dim i As Short

        '---------- Maj base Semp
        If TestPresenceTable(db, "version") = False Or FlgForceMaj = True Then

            ' A newly created version table gets a unique index on num and a single row with
            ' version 0 and num 0.
            If TestPresenceTable(db, "version") = False Then
                AjouteChamp(db, "Version", "num", DB_LONG, , 0)
                AjouteChamp(db, "Version", "version", DB_TEXT, 20, "0")
                AjouteChamp(db, "Version", "date", DB_DATE, , CDate("1/1/2000"))
                AjouteChamp(db, "Version", "commentaire", DB_MEMO, , "")
                AjouteChamp(db, "Version", "commentaire", DB_MEMO, , "")
                AjouteChamp(db, "Version", "flg", DB_LONG, , 0)
                AjouteChamp(db, "Version", "euro", DB_LONG, , 0)
                AjouteIndex(db, "Version", "num", True, , , , , , )

                OuvertureTable(db, rs, "version")
                AddNewEnr(rs)
                rs.Fields("version").Value = 0
                rs.Fields("num").Value = 0
                UpdateEnr(rs)
                rs.Close()
                rs = Nothing
            End If


            '------------- Modification homeophatie
            ModifieHomeophatie(db)

            '------------- Modification table t00

            CreationNumTable(db, "t00")

            ' DoEvents lets the window process messages between the long table rewrites.
            System.Windows.Forms.Application.DoEvents()

            ' The numeric type arguments are DAO field types: 6 is Single, 1 is Boolean and 10 is
            ' Text. fClasseSemp is a Text field of length 6.
            AjouteChamp(db, "t00", "fPrix", 6, , -1)
            AjouteChamp(db, "t00", "fPrixRmbt", 6, , -1)
            AjouteChamp(db, "t00", "fPrixUcd", 6, , -1)
            AjouteChamp(db, "t00", "fNbUcd", 6, , -1)
            AjouteChamp(db, "t00", "fHopital", 1)
            AjouteChamp(db, "t00", "fRetire", 1)
            AjouteChamp(db, "t00", "fClasseSemp", 10, 6, "")

            ' Ten Boolean flag fields are added, named fCache0 to fCache9. The same set is added
            ' to t0g, t0h, t0i and t4b.
            For i = 0 To 9
                AjouteChamp(db, "t00", "fCache" & i, 1)
            Next i

            ' These indexes are not unique. The "num" index is the one that AjoutEnrdansTableT00
            ' selects.
            AjouteIndex(db, "t00", "f0", False)
            AjouteIndex(db, "t00", "f1", False)
            AjouteIndex(db, "t00", "f3", False)
            AjouteIndex(db, "t00", "fg", False)
            AjouteIndex(db, "t00", "fk", False)
            AjouteIndex(db, "t00", "num", False)

            AjouteIndex(db, "t01", "f0", False)


            '-------------  Maj tale t0g
            CreationNumTable(db, "t0g")
            System.Windows.Forms.Application.DoEvents()

            For i = 0 To 9
                AjouteChamp(db, "t0g", "fCache" & i, 1)
            Next i

            Sleep(1000)

            '-------------  Maj table t0h
            CreationNumTable(db, "t0h")
            System.Windows.Forms.Application.DoEvents()

            For i = 0 To 9
                AjouteChamp(db, "t0h", "fCache" & i, 1)
            Next i

            Sleep(1000)

            '-------------  Maj table t0i
            CreationNumTable(db, "t0i")
            System.Windows.Forms.Application.DoEvents()

            For i = 0 To 9
                AjouteChamp(db, "t0i", "fCache" & i, 1)
            Next i


            '-------------  Maj table t4b
            CreationNumTablet4b(db)
            AjouteChamp(db, "t4b", "fPrixUcd", 6, , -1)
            AjouteChamp(db, "t4b", "fLibelleDci", 10, 255, "")
            AjouteChamp(db, "t4b", "fFlgDci", 1)
            AjouteChamp(db, "t4b", "fHopital", 1)
            AjouteChamp(db, "t4b", "fRetire", 1)
            AjouteChamp(db, "t4b", "fClasseSemp", 10, 6, "")


            For i = 0 To 9
                AjouteChamp(db, "t4b", "fCache" & i, 1)
            Next i

            AjouteIndex(db, "t4b", "f0", False)
            AjouteIndex(db, "t4b", "f2", False)
            AjouteIndex(db, "t4b", "fa", False)
            AjouteIndex(db, "t4b", "fb", False)
            AjouteIndex(db, "t4b", "fLibelleDci", False)
            AjouteIndex(db, "t4b", "fFlgDci", False)

            '-------------  Maj table t07
            AjouteIndex(db, "t07", "f0", False)


            '-------------  Maj table t25
            AjouteIndex(db, "t25", "f0", False)

            '-------------  Maj table t26
            AjouteIndex(db, "t26", "f0", False)

            '-------------  Maj table t37
            AjouteIndex(db, "t37", "f0", False)
            AjouteIndex(db, "t37", "f1", False)

            '-------------  Maj table t56
            AjouteIndex(db, "t56", "f0", False)

            '-------------  Maj table t58
            AjouteIndex(db, "t58", "f0", False)
            AjouteIndex(db, "t58", "f1", False)

            '-------------  Maj table t27
            CreationNumTablet27(db)
            AjouteIndex(db, "t27", "f0", False)

            '-------------  Maj table t54
            AjouteIndex(db, "t54", "f2", False)

            '-------------  Maj table t2p
            AjouteIndex(db, "t2p", "f0", False)
            AjouteIndex(db, "t2p", "f1", False)

            '-------------  Maj table t24
            ModifTablet24(db)
            AjouteIndex(db, "t24", "f0", False)
            AjouteIndex(db, "t24", "f1", False)
            '-------------  Maj table t15
            AjouteIndex(db, "t15", "f0", False)

            '-------------  Maj table t2a
            AjouteIndex(db, "t2a", "f0", False)

            '-------------  Maj table t2l
            AjouteIndex(db, "t2l", "f4", False)

            '-------------  Maj table t2m
            AjouteIndex(db, "t2m", "f1", False)

            '-------------  Maj table t52
            AjouteIndex(db, "t52", "f1", False)
            AjouteIndex(db, "t52", "f2", False)

            '-------------  Maj table t42
            AjouteChampIndexNum(db, "t42", 1)

            '-------------  Maj table t54

            AjouteChampIndexNum(db, "t54", 1)

        End If


        ' These appends run outside the upgrade check, so each call adds another pair of rows.
        ' They depend on the "num" index on t00 and the "num" and "gé" indexes on t4b already
        ' existing.
        AjoutEnrdansTableT00(db, "Information")
        AjoutEnrdansTableT00(db, "Conseil")

        ' The codes "1" and "2" are stored as "000001" and "000002" in t4b.f0.
        AjoutEnrdansTableT4b(db, "Information", "1")
        AjoutEnrdansTableT4b(db, "Conseil", "2")


    End Sub





End Class
