' Answers the allergy and LPP lookups of this class by querying Db_med through SqlSelect. The two
' public search methods push matching rows into a list control, and they stop as soon as the
' control's text no longer equals the search string. The private rRecherche helpers return open
' recordsets, and the caller must read and close them. The comparison functions accept equal codes
' outright and otherwise look for a link row, in either order, in t59 or t57. The LPP functions
' read labels and prices from t4e, either by drug number or through a t4k grouping code, and
' return the results through ByRef arguments.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teltarex.DorroRo
Imports Teleservices
Imports Teleservices.fonctionsCommunes
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Class VidalOrdonnanceIntegre
	Implements Vidal_interface

    ''' <summary>
    ''' Walks the t54 rows that match SRecherche and adds each distinct num once, labelled with f2.
    ''' With FlgDev set, f0 is appended in parentheses.
    ''' </summary>
    Public Sub RechercheSubstancePourAllergie(ByRef SRecherche As String, ByRef liste As Object) Implements Vidal_interface.RechercheSubstancePourAllergie
        Dim req, WhereLib As String

        Dim rs As DAO.Recordset
        WhereLib = BBasFrmOrdonnance.CalculWhereLibelle(SRecherche, "t54.f2")
        req = "t54 "
        rs = SqlSelect(Db_med, req, WhereLib, "t54.f2", "t54.f0,t54.f2,t54.num")
        Dim fa As Integer
        Dim fi As Short

        ' fa holds the last num added, so only consecutive duplicates are skipped. For rows with
        ' num 7, 7, 9, items 7 and 9 are added. A row whose num is 0 never passes the test while
        ' fa is still 0.
        fa = 0
        With liste
            For fi = 0 To rs.RecordCount - 1
                ' Option Compare Text makes this a case-insensitive comparison. Filling stops as
                ' soon as the control's Text differs from the search string, so a search whose
                ' input has changed adds no further rows.
                If .Text <> SRecherche Then
                    Exit For
                End If
                If fa <> rs.Fields("num").Value Then
                    Dim [Lib] = CStr(rs.Fields("f2").Value)
                    If FlgDev Then
                        [Lib] = [Lib] & " ( " + rs.Fields("f0").Value + " )"
                    End If
                    ' The item displays the label and carries num as its data value, which is the
                    ' value the caller reads back.
                    .Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem([Lib], rs.Fields("num").Value))
                    fa = CInt(rs.Fields("num").Value)
                End If
                rs.MoveNext()
            Next
        End With
        rs.Close
        rs = Nothing

    End Sub

    ''' <summary>
    ''' Matches SRecherche anywhere in t56.f1 through a LIKE with '*' on both sides, after
    ''' SqlCtrlLike has processed the text. Every row is added with f0 as its item data, with no
    ''' duplicate check. The loop stops early when the control's text changes.
    ''' </summary>
    Public Sub RechercheClassePourAllergie(ByRef SRecherche As String, ByRef liste As Object) Implements Vidal_interface.RechercheClassePourAllergie
        Dim rs As DAO.Recordset

        rs = SqlSelect(Db_med, "t56", "f1 LIKE '*" & SqlCtrlLike(SRecherche) & "*'", "f1", "f0,f1")

        Dim fi As Short
        With liste
            For fi = 0 To rs.RecordCount - 1
                If .Text <> SRecherche Then

                    Exit For
                End If
                .Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(CStr(rs.Fields("f1").Value), rs.Fields("f0").Value))
                rs.MoveNext()
            Next
        End With
        rs.Close
        rs = Nothing

    End Sub


    ''' <summary>
    ''' Returns the open t42 recordset without reading it, so the caller must move through it and
    ''' close it.
    ''' </summary>
    Private Function rRechercheClasseAtc(ByRef SRecherche As String) As DAO.Recordset
        Dim req, WhereLib As String
        Dim rs As DAO.Recordset

        WhereLib = BBasFrmOrdonnance.CalculWhereLibelle(SRecherche, "t42.f0")

        req = "t42"

        rs = SqlSelect(Db_med, req, WhereLib, "t42.f0")

        Return rs
    End Function


    ''' <summary>
    ''' Searches t50 by f1 and asks for f1 and the gé column. The recordset is returned open.
    ''' </summary>
    Private Function rRechercheMotif(ByRef SRecherche As String) As DAO.Recordset
        Dim req, WhereLib As String
        Dim rs As DAO.Recordset

        WhereLib = BBasFrmOrdonnance.CalculWhereLibelle(SRecherche, "f1")

        req = "t50"

        rs = SqlSelect(Db_med, req, WhereLib, "f1", "f1,gé")


        Return rs
    End Function


    Private Function rRechercheVoie(ByRef SRecherche As String) As DAO.Recordset
        Dim req, WhereLib As String
        Dim rs As DAO.Recordset

        ' Unlike the other lookups, the search text gets a leading '*' before CalculWhereLibelle
        ' builds the filter on f1.
        WhereLib = BBasFrmOrdonnance.CalculWhereLibelle("*" & SRecherche, "f1")

        req = "t15"

        rs = SqlSelect(Db_med, req, WhereLib, "f1", "f0,f1")


        Return rs
    End Function
    Private Function rRechercheIntentionTherapeutique(ByRef SRecherche As String) As DAO.Recordset
        Dim req, WhereLib As String
        Dim rs As DAO.Recordset

        ' Adds a condition to the text filter that keeps only t50 rows whose f4 is 2 or 3.
        WhereLib = BBasFrmOrdonnance.CalculWhereLibelle(SRecherche, "f1") & " And ((f4 = 2) Or (f4 = 3))"

        req = "t50"
        rs = SqlSelect(Db_med, req, WhereLib, "f1", "f0,f1")


        Return rs
    End Function

    ''' <summary>
    ''' Left-joins t51 to t50 on t51.f1 = t50.f0 for the given number and the fixed t51.f2 value.
    ''' Because the join is a left join, t51 rows without a t50 match still come back, with null t50
    ''' fields.
    ''' </summary>
    Private Function rRechercheEvocationIntentionTherapeutique(ByVal NumIntentionTherapeutique As Integer) As DAO.Recordset
        Dim req, OrderBy, WhereLib As String
        Dim rs As DAO.Recordset
        OrderBy = "t50.f0, t50.f1"
        req = "t51 LEFT JOIN t50 ON t51.f1 = t50.f0"
        WhereLib = "t51.f0 = " & NumIntentionTherapeutique & " And (t51.f2 = 2992)"
        rs = SqlSelect(Db_med, req, WhereLib, , OrderBy)
        Return rs
    End Function

    ''' <summary>
    ''' Recurperation des substances indiquées pour un traitement specifique
    ''' </summary>
    ''' <returns>
    ''' Objet RecordSet
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Private Function rRechercheVoirAussi(ByRef CodeGI As String) As DAO.Recordset
        Dim req, OrderBy, WhereLib As String
        Dim rs As DAO.Recordset
        OrderBy = "t50.f0, t50.f1"
        req = "t51 LEFT JOIN t50 ON t51.f1 = t50.f0"
        ' CodeGI is concatenated without quotes, so it must hold a numeric literal for the filter
        ' to parse.
        WhereLib = "(t51.f0=" & CodeGI & ") AND (t51.f2 = 2992)"
        rs = SqlSelect(Db_med, req, WhereLib, "t50.f1", OrderBy)
        Return rs
    End Function


    ''' <summary>Lecture et verification de la base Med pour un médicament LPPR
    ''' </summary>
    ''' <param name="NumMed">L'identifiant du medicament</param>
    ''' <param name="Prix">Prix et prix sans remboursement</param>
    '''<returns>
    ''' Le code LPPR si le traitement fait partie de la liste des médicaments LPP référencés par la caisse.
    '''<returns>
    '''<remarks>
    '''Haute Autorité de Santé - HAS
    ''' </remarks>
    Public Function getInfosLppNum(NumMed As Integer, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String Implements Vidal_interface.getInfosLppNum
        Dim Quantite As Integer

        ' NumMed \ 10 drops the last digit. For example, 1234 gives 123, 1235 gives 123 and 1245 gives 124.
        Dim rs As DAO.Recordset = SqlSelect(db_med, "t4e", "t4e.f0 = " & (NumMed \ 10))
        ' Only the first t4e row is read, with quantity fixed at 1. If no row is found, the ByRef
        ' arguments keep their values and "" is returned.
        If Not rs.EOF Then
            Quantite = 1
            ' Null prices become 0 through RemplaceNull. The formatted text is then assigned back
            ' to a Single under Option Strict Off.
            prix = VB6.Format(RemplaceNull(rs.Fields("f9").Value, 0) * Quantite, "0.00 €")
            prixBase = VB6.Format(RemplaceNull(rs.Fields("f5").Value, 0) * Quantite, "0.00 €")
            codeLPP = rs.Fields("f4").Value
            Dim libelle As String = rs.Fields("f1").Value
            rs.Close()
            Return libelle
        End If
        rs.Close()

        Return ""
    End Function

    Public Function getInfosLPP(ByRef CodeRegroupement As String, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String Implements Vidal_interface.getInfosLPP
        Dim Quantite As Integer

        ' Joins the grouping table t4k to t4e on t4k.f1 = t4e.f0 and doubles any quotes in the
        ' code. Only the first joined row is used.
        Dim rs As DAO.Recordset = SqlSelect(db_med, "t4k inner join t4e on (t4k.f1 = t4e.f0)", "t4k.f0 = '" & Replace(CodeRegroupement, "'", "''") & "'")
        If Not rs.EOF Then
            ' The quantity comes from t4k.f2, and a null gives 0, which makes both prices 0. For
            ' example, f9 = 12.5 and f2 = 3 give a prix of 37.50.
            Quantite = CInt(RemplaceNull(rs.Fields("t4k.f2").Value, 0))
            prix = VB6.Format(RemplaceNull(rs.Fields("f9").Value, 0) * Quantite, "0.00")
            prixBase = VB6.Format(RemplaceNull(rs.Fields("f5").Value, 0) * Quantite, "0.00")
            ' videsinull is applied to the code and the label, while the prices go through
            ' RemplaceNull.
            codeLPP = videsinull(rs.Fields("f4"))
            Dim libelle As String = videsinull(rs.Fields("t4e.f1"))
            rs.Close()
            Return libelle
        End If
        rs.Close()

        Return ""
    End Function

    ''' <summary>Va chercher les informations pour déterminer le prix et le libellé du médicament</summary>
    ''' <param name="CodeRegroupement">Le code entré par le Docteur</param>
    ''' <param name="prix">Le TTC</param>
    ''' <param name="prixbase">Le prix Base remboursement</param>
    ''' <remarks></remarks>
    Private Function getLibellePrixLPP(ByRef CodeRegroupement As String, ByRef prix As Single, ByRef prixBase As Single) As String
        Dim RecordsetLPPR As DAO.Recordset
        Dim RecordsetMotsclesLPP As DAO.Recordset
        Dim Libelle As String
        Dim Quantite As Integer
        Dim I As Short
        Dim J As Integer

        Libelle = ""
        RecordsetLPPR = SqlSelect(db_med, "t4k inner join t4e on (t4k.f1 = t4e.f0)", "t4k.f0 = '" & Replace(CodeRegroupement, "'", "''") & "'")
        For J = 0 To RecordsetLPPR.RecordCount - 1
            ' CrLf separates the block of a new row from the previous one. The first block gets no
            ' leading break.
            If Libelle <> "" Then
                Libelle = Libelle & CrLf
            End If
            Quantite = CInt(RemplaceNull(RecordsetLPPR.Fields("t4k.f2").Value, 0))
            Libelle = Libelle & ChaineCadreGauche("Libelle LPPR", 25, ".") + RecordsetLPPR.Fields("t4e.f1").Value + CrLf
            Libelle = Libelle & ChaineCadreGauche("Prix Public LPPR", 25, ".") & VB6.Format(RemplaceNull(RecordsetLPPR.Fields("f9").Value, 0) * Quantite, "0.00 €") & CrLf
            Libelle = Libelle & ChaineCadreGauche("Base Rmbt LPPR", 25, ".") & VB6.Format(RemplaceNull(RecordsetLPPR.Fields("f5").Value, 0) * Quantite, "0.00 €") & CrLf
            ' Only the first row sets the ByRef prices. prix is written only when the caller
            ' passed 0, while prixBase is always overwritten.
            If J = 0 Then
                If prix = 0 Then prix = RemplaceNull(RecordsetLPPR.Fields("f9").Value, 0) * Quantite
                prixBase = RemplaceNull(RecordsetLPPR.Fields("f5").Value, 0) * Quantite
            End If
            ' When fe is true, the keywords are read from t5j joined to t50, with t1c left-joined
            ' on t5j.f2. Each line uses t1c.f1 after DeCompresseChaine as its label and t50.f1 as
            ' its value.
            If CBool(RecordsetLPPR.Fields("fe").Value) Then
                'Recherche des mots clés LPP
                RecordsetMotsclesLPP = SqlSelect(db_med, "((t5j inner join t50 on (t5j.f1 = t50.f0)) left join t1c on t5j.f2 = t1c.f0 )", "t5j.f0 = " & RecordsetLPPR.Fields("t4e.f0").Value & "")
                For I = 0 To RecordsetMotsclesLPP.RecordCount - 1
                    Libelle = Libelle & ChaineCadreGauche(DeCompresseChaine(RecordsetMotsclesLPP.Fields("t1c.f1").Value), 25, ".") & ": " + RecordsetMotsclesLPP.Fields("t50.f1").Value + CrLf
                    RecordsetMotsclesLPP.MoveNext()
                Next I
                RecordsetMotsclesLPP.Close()
            End If
            RecordsetLPPR.MoveNext()
        Next J
        RecordsetLPPR.Close()

        ' An empty string is returned when no row matches, and in that case prix and prixBase are
        ' left unchanged.
        getLibellePrixLPP = Libelle

    End Function

    ''' <summary>
    ''' Compare 2 codes substances (t59)
    ''' </summary>
    ''' <param name="CodeSubstance1">Code substance en cours</param>
    ''' <param name="CodeSubstance2">Code substance allergie</param>
    ''' <returns>
    ''' vrai si les substances sont identques
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function CompareSubstance(ByRef CodeSubstance1 As String, ByRef CodeSubstance2 As String) As Boolean Implements Vidal_interface.CompareSubstance
        Dim rs As DAO.Recordset
        ' The result defaults to True, so codes that are equal without regard to case, such as
        ' "ab123" and "AB123", match without a query. Codes of a length other than 5 only trigger
        ' StopDev and are still compared.
        CompareSubstance = True
        If Len(CodeSubstance1) <> 5 Then
            Dim ca = ""
            StopDev(ca)
        End If
        If Len(CodeSubstance2) <> 5 Then
            Dim ca = ""
            StopDev(ca)
        End If
        If CodeSubstance1 <> CodeSubstance2 Then
            ' Different codes match only if t59 holds the pair in either column order. The quotes
            ' in each code are doubled.
            rs = SqlSelect(db_med, "t59", "( f0 = '" & Replace(CodeSubstance1, "'", "''") & "' AND f1 = '" & Replace(CodeSubstance2, "'", "''") & "' ) OR ( f0 = '" & Replace(CodeSubstance2, "'", "''") & "' AND f1 = '" & Replace(CodeSubstance1, "'", "''") & "' )")
            CompareSubstance = (rs.RecordCount > 0)
            rs.Close()
        End If
    End Function
    ''' <summary>
    ''' Compare 2 codes Classes d'allergie (t57)
    ''' </summary>
    ''' <param name="NumClasse1">Classe allergie 1</param>
    ''' <param name="NumClasse2">Classe allergie 2</param>
    ''' <returns>
    ''' Vrai si les classes d'allergie sont identiques
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Public Function CompareClasseAllergie(ByRef NumClasse1 As Integer, ByRef NumClasse2 As Integer) As Boolean Implements Vidal_interface.CompareClasseAllergie
        ' Equal class numbers match at once. Otherwise a t57 row linking them in either direction
        ' is required.
        CompareClasseAllergie = (NumClasse1 = NumClasse2)
        If Not CompareClasseAllergie Then
            Dim rs As DAO.Recordset

            rs = SqlSelect(db_med, "t57", "( f0 = " & NumClasse1 & " and f1 = " & NumClasse2 & " ) or ( f0 = " & NumClasse2 & " and f1 = " & NumClasse1 & " )")
            CompareClasseAllergie = (rs.RecordCount > 0)
            rs.Close()
        End If
    End Function

    '***************************************************************************
    '*	Fonction : Recherche tous les Code Substance d'une Allergie par les CT  *
    '* 	Date de création : 09/05/2001                                           *
    '*   Retour : la liste des substances concernées mais aussi toutes les     *
    '*            substances ou classes qui sont en lien avec les substances   *
    '*            ou classes listées                                           *
    '*            une liste des substances en lien avec suffit pour avoir le   *
    '*            même résultat                                                *
    '*            la liste est au format SQL :                                 *
    '*            'SC1', 'SC2', 'SC3', 'SC4' ...                               *
    '***************************************************************************
    Private Function rRechercheTousLesCodeSubstance(ByRef CodeSubstance As String) As String
        ' Expands one substance code into every code reachable through t28 links, following both
        ' directions, and returns them as a quoted SQL list starting with the input code.
        Dim TabSubstance() As String
        Dim rs As DAO.Recordset
        Dim I As Short
        Dim J, k, Debut, Max As Short

        ReDim TabSubstance(0)
        TabSubstance(0) = CodeSubstance
        rRechercheTousLesCodeSubstance = "'" & Replace(TabSubstance(0), "'", "''") & "'"
        Max = -1
        ' Each pass queries only the codes added by the previous pass, which lie between Debut and
        ' Max. The loop ends when a pass adds nothing, because Debut then exceeds Max. For
        ' example, starting from A with t28 rows (B, A) and (A, C), pass one adds B and C and
        ' gives "'A', 'B', 'C'". Pass two checks B and C, and if that adds nothing, pass three
        ' exits.
        Do
            Debut = Max + 1
            Max = UBound(TabSubstance)
            If Debut > Max Then Exit Do
            For J = Debut To Max
                rs = SqlSelect(db_med,
                "t28", "f1 = '" & Replace(TabSubstance(J), "'", "''") & "'",
                 , "f0")
                For I = 0 To rs.RecordCount - 1
                    ' This is a linear search, and when no entry matches, k ends at UBound + 1.
                    ' Under Option Compare Text, codes that differ only in case count as already
                    ' present.
                    For k = 0 To UBound(TabSubstance)
                        If rs.Fields("f0").Value = TabSubstance(k) Then Exit For
                    Next k
                    If k > UBound(TabSubstance) Then
                        ReDim Preserve TabSubstance(UBound(TabSubstance) + 1)
                        TabSubstance(UBound(TabSubstance)) = rs.Fields("f0").Value
                        rRechercheTousLesCodeSubstance = rRechercheTousLesCodeSubstance & ", '" + Replace(CStr(rs.Fields("f0").Value), "'", "''") + "'"
                    End If
                    rs.MoveNext()
                Next I
                rs.Close()
            Next J
            ' This loop reuses the Max captured before the first loop. Codes found through f1 just
            ' above therefore wait until the next pass before their own links are followed.
            For J = Debut To Max
                rs = SqlSelect(db_med, "t28", "f0 = '" & Replace(TabSubstance(J), "'", "''") & "'",
                 , "f1")
                For I = 0 To rs.RecordCount - 1
                    For k = 0 To UBound(TabSubstance)
                        If rs.Fields("f1").Value = TabSubstance(k) Then Exit For
                    Next k
                    If k > UBound(TabSubstance) Then
                        ReDim Preserve TabSubstance(UBound(TabSubstance) + 1)
                        TabSubstance(UBound(TabSubstance)) = rs.Fields("f1").Value
                        rRechercheTousLesCodeSubstance = rRechercheTousLesCodeSubstance & ", '" + Replace(CStr(rs.Fields("f1").Value), "'", "''") + "'"
                    End If
                    rs.MoveNext()
                Next I
                rs.Close()
            Next J
        Loop
    End Function


End Class
