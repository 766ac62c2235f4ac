Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Globalization

''' <summary>
''' Requêtes sur les bases DAO. SqlInit vide la liste des champs, SqlAjout y met un champ et sa
''' valeur, SqlInsert et SqlUpdate l'écrivent : les valeurs passent en paramètres d'une requête
''' (PARAMETERS), jamais dans le texte SQL. Les clauses where, order by, group by et having sont
''' reprises telles que l'appelant les donne, avec ou sans leur mot clé.
''' </summary>
Module basSQL

    Private ChampsSql As New List(Of String)
    Private ValeursSql As New List(Of Object)

    Public Sub SqlInit()
        ChampsSql.Clear()
        ValeursSql.Clear()
    End Sub

    ' Flg : aucun appelant ne le met à vrai.
    Public Sub SqlAjout(ByVal NomChamp As String, ByVal Valeur As Object, Optional ByVal Flg As Boolean = False)
        Dim i As Integer = ChampsSql.FindIndex(Function(c) String.Compare(c, NomChamp, True) = 0)
        If i >= 0 Then
            ValeursSql(i) = Valeur
        Else
            ChampsSql.Add(NomChamp)
            ValeursSql.Add(Valeur)
        End If
    End Sub

    ' Ajoute le mot clé devant une clause qui ne l'a pas déjà.
    Private Function Clause(ByVal MotCle As String, ByVal s As Object) As String
        Dim t As String = Trim(CStr(RemplaceNull(s, "")))
        If t = "" Then Return ""
        If t.StartsWith(MotCle & " ", StringComparison.OrdinalIgnoreCase) Then Return " " & t
        Return " " & MotCle & " " & t
    End Function

    Private Function TypeParametre(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return "Text (255)"
        Select Case Type.GetTypeCode(v.GetType())
            Case TypeCode.Boolean : Return "Bit"
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32 : Return "Long"
            Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double : Return "Double"
            Case TypeCode.Decimal : Return "Currency"
            Case TypeCode.DateTime : Return "DateTime"
            Case TypeCode.String : Return If(Len(v) > 255, "LongText", "Text (255)")
        End Select
        If TypeOf v Is Byte() Then Return "LongBinary"
        Return "Text (255)"
    End Function

    ' Requête temporaire dont les valeurs sont les paramètres pSql0, pSql1...
    Private Function RequeteParametree(ByVal db As DAO.Database, ByVal sql As String, ByVal Valeurs As List(Of Object)) As DAO.QueryDef
        Dim entete As String = ""
        For i As Integer = 0 To Valeurs.Count - 1
            entete &= If(i = 0, "PARAMETERS ", ", ") & "pSql" & i & " " & TypeParametre(Valeurs(i))
        Next
        If entete <> "" Then sql = entete & "; " & sql
        Dim qd As DAO.QueryDef = db.CreateQueryDef("", sql)
        For i As Integer = 0 To Valeurs.Count - 1
            qd.Parameters("pSql" & i).Value = If(Valeurs(i) Is Nothing, DBNull.Value, Valeurs(i))
        Next
        Return qd
    End Function

    Private Function Chrono(ByVal debut As Date) As Integer
        Return CInt((Now - debut).TotalMilliseconds)
    End Function

    ' Ecrit les champs collectés dans un nouvel enregistrement ; rend son num (calculé quand la
    ' table a un champ num que l'appelant n'a pas donné).
    Public Function SqlInsert(ByVal db As DAO.Database, ByVal NomTable As String, Optional ByRef TempsExecuteSql As Integer = 0) As Integer
        Dim debut As Date = Now
        Dim champs As New List(Of String)(ChampsSql)
        Dim valeurs As New List(Of Object)(ValeursSql)
        Dim i As Integer = champs.FindIndex(Function(c) String.Compare(c, "num", True) = 0)
        If i < 0 AndAlso TestPresenceChampNum(db, NomTable) Then
            champs.Add("num")
            valeurs.Add(SqlAutoNum(db, NomTable, "num"))
            i = champs.Count - 1
        End If
        Dim noms As String = "", marques As String = ""
        For k As Integer = 0 To champs.Count - 1
            noms &= If(k = 0, "", ", ") & "[" & champs(k) & "]"
            marques &= If(k = 0, "", ", ") & "pSql" & k
        Next
        RequeteParametree(db, "INSERT INTO [" & NomTable & "] (" & noms & ") VALUES (" & marques & ")", valeurs).Execute(DAO.RecordsetOptionEnum.dbFailOnError)
        TempsExecuteSql = Chrono(debut)
        If i >= 0 Then Return CInt(valeurs(i))
        Return 0
    End Function

    ' Flg : gardé pour les appelants, sans effet sur l'écriture.
    Public Sub SqlUpdate(ByVal db As DAO.Database, ByVal NomTable As String, ByVal Where As String, Optional ByRef TempsExecuteSql As Integer = 0, Optional ByVal Flg As Boolean = False)
        If ChampsSql.Count = 0 Then Exit Sub
        Dim debut As Date = Now
        Dim sets As String = ""
        For k As Integer = 0 To ChampsSql.Count - 1
            sets &= If(k = 0, "", ", ") & "[" & ChampsSql(k) & "] = pSql" & k
        Next
        RequeteParametree(db, "UPDATE [" & NomTable & "] SET " & sets & Clause("WHERE", Where), ValeursSql).Execute(DAO.RecordsetOptionEnum.dbFailOnError)
        TempsExecuteSql = Chrono(debut)
    End Sub

    Public Sub SqlDelete(ByVal db As DAO.Database, ByVal NomTable As String, ByVal Where As String, Optional ByRef TempsExecuteSql As Integer = 0)
        Dim debut As Date = Now
        db.Execute("DELETE FROM [" & NomTable & "]" & Clause("WHERE", Where), DAO.RecordsetOptionEnum.dbFailOnError)
        TempsExecuteSql = Chrono(debut)
    End Sub

    Public Sub SqlExecute(ByVal db As DAO.Database, ByVal Requete As String, Optional ByRef TempsExecuteSql As Integer = 0, Optional ByVal Options As Integer = 0, Optional ByVal Flg As Boolean = False)
        Dim debut As Date = Now
        db.Execute(Requete, DAO.RecordsetOptionEnum.dbFailOnError Or Options)
        TempsExecuteSql = Chrono(debut)
    End Sub

    ' Table est un nom de table ou une expression de jointure ; bFirstSolo ne rend que le premier
    ' enregistrement. Rend Nothing quand la requête échoue.
    Public Function SqlSelect(ByVal db As DAO.Database, ByVal Table As String, Optional ByVal Where As String = "", Optional ByVal OrderBy As String = "", Optional ByVal Champs As String = "", Optional ByVal GroupBy As String = "", Optional ByVal Having As String = "", Optional ByRef TempsExecuteSql As Integer = 0, Optional ByVal bFirstSolo As Boolean = False) As DAO.Recordset
        If Trim(Champs) = "" Then Champs = "*"
        ' Une jointure vient avec son FROM.
        Dim sql As String = "SELECT " & If(bFirstSolo, "TOP 1 ", "") & Champs & If(Table.TrimStart().StartsWith("FROM ", StringComparison.OrdinalIgnoreCase), " ", " FROM ") & Table & Clause("WHERE", Where) & Clause("GROUP BY", GroupBy) & Clause("HAVING", Having) & Clause("ORDER BY", OrderBy)
        Return SqlRecordset(db, sql, TempsExecuteSql)
    End Function

    Public Function SqlRecordset(ByVal db As DAO.Database, ByVal Requete As String, Optional ByRef TempsExecuteSql As Integer = 0, Optional ByVal Flg As Boolean = False) As DAO.Recordset
        Dim debut As Date = Now
        Try
            SqlRecordset = db.OpenRecordset(Requete, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' Les appelants parcourent RecordCount lignes : il les compte toutes.
            If Not SqlRecordset.EOF Then SqlRecordset.MoveLast() : SqlRecordset.MoveFirst()
        Catch ex As Exception
            AjouteJournal("SqlRecordset : " & Requete & vbCrLf & ex.Message, True)
            SqlRecordset = Nothing
        End Try
        TempsExecuteSql = Chrono(debut)
    End Function

    ' Enregistrements dont le champ vaut Valeur, la valeur passant en paramètre.
    Private Function SelParChamp(ByVal db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String, ByVal Valeur As Object, Optional ByVal Selection As String = "*") As DAO.Recordset
        Return RequeteParametree(db, "SELECT " & Selection & " FROM [" & NomTable & "] WHERE [" & NomChamp & "] = pSql0", New List(Of Object) From {Valeur}).OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
    End Function

    Public Function SelEnrNum(ByVal db As DAO.Database, ByVal NomTable As String, ByVal Num As Object) As DAO.Recordset
        Return SelParChamp(db, NomTable, "num", Num)
    End Function

    Public Function SelEnrF0(ByVal db As DAO.Database, ByVal NomTable As String, ByVal F0 As Object) As DAO.Recordset
        Return SelParChamp(db, NomTable, "f0", F0)
    End Function

    ' Valeur du champ de l'enregistrement trouvé, Nothing s'il n'y en a pas (noté au journal sauf
    ' si FlgPasEnr dit que l'absence est attendue).
    Private Function SelChamp(ByVal db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String, ByVal ChampCle As String, ByVal Cle As Object, ByVal FlgPasEnr As Boolean) As Object
        Dim rs As DAO.Recordset = SelParChamp(db, NomTable, ChampCle, Cle, "[" & NomChamp & "]")
        SelChamp = Nothing
        If rs.EOF Then
            If Not FlgPasEnr Then AjouteJournal("Enregistrement absent : " & NomTable & "." & ChampCle & " = " & CStr(RemplaceNull(Cle, "")), True)
        ElseIf Not IsDBNull(rs.Fields(0).Value) Then
            SelChamp = rs.Fields(0).Value
        End If
        rs.Close()
    End Function

    Public Function SelChampAvecNum(ByVal db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String, ByVal Num As Object, Optional ByVal FlgPasEnr As Boolean = False, Optional ByVal Flg As Boolean = False) As Object
        Return SelChamp(db, NomTable, NomChamp, "num", Num, FlgPasEnr)
    End Function

    Public Function SelChampAvecF0(ByVal db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String, ByVal F0 As Object, Optional ByVal FlgPasEnr As Boolean = False, Optional ByVal Flg As Boolean = False) As Object
        Return SelChamp(db, NomTable, NomChamp, "f0", F0, FlgPasEnr)
    End Function

    Public Function SqlTestPresenceEnr(ByVal db As DAO.Database, ByVal NomTable As String, ByVal Num As Object) As Boolean
        Dim rs As DAO.Recordset = SelParChamp(db, NomTable, "num", Num, "[num]")
        SqlTestPresenceEnr = Not rs.EOF
        rs.Close()
    End Function

    ' Prochain numéro libre du champ (1 pour une table vide).
    Public Function SqlAutoNum(ByVal db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String) As Integer
        Dim rs As DAO.Recordset = db.OpenRecordset("SELECT Max([" & NomChamp & "]) FROM [" & NomTable & "]", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        SqlAutoNum = If(rs.EOF OrElse IsDBNull(rs.Fields(0).Value), 1, CInt(rs.Fields(0).Value) + 1)
        rs.Close()
    End Function

    Private Function TestPresenceChampNum(ByVal db As DAO.Database, ByVal NomTable As String) As Boolean
        Try
            Return db.TableDefs(NomTable).Fields("num") IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Texte à placer entre quotes dans une requête.
    Public Function SqlStr(ByVal s As Object) As String
        Return Replace(CStr(RemplaceNull(s, "")), "'", "''")
    End Function

    ' Texte cherché tel quel dans un LIKE : les jokers deviennent littéraux ; les quotes sont
    ' doublées pour SQL (FlgSql), pas pour l'opérateur Like de VB.
    Public Function SqlCtrlLike(ByVal s As Object, Optional ByVal FlgSql As Boolean = True) As String
        Dim t As String = CStr(RemplaceNull(s, ""))
        t = Replace(t, "[", "[[]")
        t = Replace(t, "*", "[*]")
        t = Replace(t, "?", "[?]")
        t = Replace(t, "#", "[#]")
        If FlgSql Then t = Replace(t, "'", "''")
        Return t
    End Function

    ' Date pour un littéral #...# de Jet (mois/jour/année).
    Public Function SqlCtrlDate(ByVal d As Object) As String
        Dim dt As Date = CDate(d)
        SqlCtrlDate = dt.ToString("MM\/dd\/yyyy", CultureInfo.InvariantCulture)
        If dt.TimeOfDay.Ticks <> 0 Then SqlCtrlDate &= dt.ToString(" HH\:mm\:ss", CultureInfo.InvariantCulture)
    End Function

    ' Nombre écrit avec le point décimal de SQL.
    Public Function SqlCtrlSepDecimal(ByVal v As Object) As String
        Return CDbl(v).ToString(CultureInfo.InvariantCulture)
    End Function

End Module
