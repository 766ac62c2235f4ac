' Answers the Vidal_interface queries of the prescription screen from the local DAO drug database
' db_med, and from db_med_abs for product pages: labels, codes, units, CIM-10 entries, biosimilar
' groups, and the base version and date. Most members are single lookups through basSQL helpers,
' keyed either by a code (SelChampAvecF0) or by a record number (SelChampAvecNum, SelEnrNum). The
' others open recordsets, copy columns into the ByRef TypeMedicament or into WinForms controls,
' and close the recordsets before returning. Several members keyed by a record number choose their
' table from its last digit (Mod 10). Option Compare Text makes the string comparisons written
' with VB operators in this file case-insensitive, and some interface members return fixed values.
Option Compare Text

Imports DAO
Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices


Partial Friend Class VidalOrdonnanceIntegre : Implements Vidal_interface

    ''' <summary>
    ''' Reads column f1 of t56 through SelChampAvecF0, keyed by the class number, and passes
    ''' flgPasEnr through unchanged. The lookups below have the same shape and differ only in table,
    ''' column, key helper and the flag they pass.
    ''' </summary>
    Public Function getLibelleClasse(ByVal numClasse As Integer, ByVal flgPasEnr As Boolean) As String Implements Vidal_interface.getLibelleClasse
        getLibelleClasse = basSQL.SelChampAvecF0(db_med, "t56", "f1", numClasse, flgPasEnr, False)
    End Function

    Public Function getLibelleSubstance(ByVal CodeSubstance As String, ByVal flgPasEnr As Boolean) As String Implements Vidal_interface.getLibelleSubstance
        getLibelleSubstance = basSQL.SelChampAvecF0(db_med, "t27", "f2", CodeSubstance, flgPasEnr, False)
    End Function

    Public Function getLibelleAllergieSubstance(ByVal CodeSubstance As String) As String Implements Vidal_interface.getLibelleAllergieSubstance
        ' Unlike getLibelleSubstance, this keys t54 through SelChampAvecNum and always passes the
        ' flag as True.
        getLibelleAllergieSubstance = basSQL.SelChampAvecNum(db_med, "t54", "f2", CodeSubstance, True, False)
    End Function

    Public Function getLibelleClasseMedicament(ByVal CodeClasse As String) As String Implements Vidal_interface.getLibelleClasseMedicament
        ' Both this member and getLibelleClasseMedicamentDeNum read t4b column f2. This one keys
        ' by code through SelChampAvecF0, and the next one keys by number through SelChampAvecNum.
        getLibelleClasseMedicament = basSQL.SelChampAvecF0(db_med, "t4b", "f2", CodeClasse, True, False)
    End Function

    Public Function getLibelleClasseMedicamentDeNum(ByVal numClasse As String) As String Implements Vidal_interface.getLibelleClasseMedicamentDeNum
        getLibelleClasseMedicamentDeNum = basSQL.SelChampAvecNum(db_med, "t4b", "f2", numClasse, True, False)
    End Function

    Public Function getLibelleClasseUVAllergie(ByVal NumClasse As Integer) As String Implements Vidal_interface.getLibelleClasseUVAllergie
        ' Reads column fg of t00, keyed by record number.
        getLibelleClasseUVAllergie = basSQL.SelChampAvecNum(db_med, "t00", "fg", NumClasse, True, False)
    End Function

    Public Function getLibelleVoie(ByVal NumClasse As Integer) As String Implements Vidal_interface.getLibelleVoie
        getLibelleVoie = basSQL.SelChampAvecF0(db_med, "t15", "f1", NumClasse, True, False)
    End Function

    Public Function getLibelleUnite(ByVal NumUniteQuantite As Integer) As String Implements Vidal_interface.getLibelleUnite
        Dim Unite_Retour As String = ""
        ' Returns "" when PosoUnite has no row for the number. The recordset is closed on both
        ' paths.
        Dim rs As Recordset = basSQL.SelEnrNum(db_med, "PosoUnite", NumUniteQuantite)
        If rs.RecordCount > 0 Then Unite_Retour = rs("nom").Value
        rs.Close()
        rs = Nothing
        Return Unite_Retour
    End Function

    Public Function getCodeCIS_CodeSpecialiteGlobale(ByVal codeSpecialiteGlobale As String) As Integer Implements Vidal_interface.getCodeCIS_CodeSpecialiteGlobale
        ' Reads column f3 of t4b by code, with the flag False, and returns it as an Integer.
        getCodeCIS_CodeSpecialiteGlobale = basSQL.SelChampAvecF0(db_med, "t4b", "f3", codeSpecialiteGlobale, False, False)
    End Function

    Public Function getCodeClasseUVAllergie(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseUVAllergie
        ' This member and getCodeSpecialiteUVAllergie read the same t00 row by number: this one
        ' returns column f1, the next one returns column f0.
        getCodeClasseUVAllergie = basSQL.SelChampAvecNum(db_med, "t00", "f1", numClasse, pasEnrAutorise, False)
    End Function

    Public Function getCodeSpecialiteUVAllergie(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeSpecialiteUVAllergie
        getCodeSpecialiteUVAllergie = basSQL.SelChampAvecNum(db_med, "t00", "f0", numClasse, pasEnrAutorise, False)
    End Function

    Public Function getCodeClasseMedicament(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseMedicament
        getCodeClasseMedicament = basSQL.SelChampAvecNum(db_med, "t4b", "f0", numClasse, pasEnrAutorise, False)
    End Function

    Public Function getCodeClasseMedicamentPourRecherche(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseMedicamentPourRecherche
        ' Runs the same query as getCodeClasseMedicament (t4b, column f0, by number). The two are
        ' kept as separate interface members.
        getCodeClasseMedicamentPourRecherche = basSQL.SelChampAvecNum(db_med, "t4b", "f0", numClasse, pasEnrAutorise, False)
    End Function

    Public Function getCodeClasseSubstance(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseSubstance
        getCodeClasseSubstance = basSQL.SelChampAvecNum(db_med, "t54", "f0", numClasse, pasEnrAutorise, False)
    End Function

    Public Sub ajoutElementCache(ByVal n As Integer, ByVal reqValue As Boolean) Implements Vidal_interface.ajoutElementCache
        ' Starts a statement that adds f_cache with reqValue, then applies it to a table chosen by
        ' the last digit of n: 0 gives t00 and 4 gives t4b. For example, n = 1234 gives 1234 Mod
        ' 10 = 4, so t4b is updated where num = 1234. Any other digit prepares the statement but
        ' runs no update.
        basSQL.SqlInit()
        basSQL.SqlAjout(f_cache, reqValue, False)
        Select Case n Mod 10
            Case 0
                basSQL.SqlUpdate(db_med, "t00", "where num = " & n, 0, False)
            Case 4
                basSQL.SqlUpdate(db_med, "t4b", "where num = " & n, 0, False)
        End Select
    End Sub

    Public Function getInfosSemp(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As Boolean Implements Vidal_interface.getInfosSemp
        ' Returns False and leaves medicament untouched when no recordset comes back or the t00
        ' row for NumMed is missing.
        Dim rs As Recordset = basSQL.SelEnrNum(db_med, "t00", medicament.NumMed)
        If rs Is Nothing Then Return False
        If rs.EOF Then rs.Close() : Return False
        ' CodeSempUv must be set first, because it is the key of the t14 lookup that gives the
        ' label.
        medicament.CodeSempUv = rs("fK").Value
        medicament.LibelleClasseSempUv = basSQL.SelChampAvecF0(BasCommun.db_med, "t14", "f1", medicament.CodeSempUv, True, False)
        rs.Close()
        rs = Nothing
        Return True
    End Function

    Public Function InitWebBrowser(ByRef CodeProduitGlobal As String, ByRef WebBrowser As WebBrowser, Optional ByRef id As Short = -1) As Boolean Implements Vidal_interface.InitWebBrowser
        Dim Initialized As Boolean
        Initialized = False

        ' The control stays hidden unless a page is written and loaded. Every path that returns
        ' False leaves it hidden.
        WebBrowser.Visible = False
        ' Tag may carry a height in twips, either as text or as a Single or Double. An empty
        ' string or 0 keeps the current height; any other value is converted to pixels.
        If TypeOf WebBrowser.Tag Is String Then
            If WebBrowser.Tag <> "" Then WebBrowser.Height = ImprimanteUtil._TwipsToPixelsY(CSng(WebBrowser.Tag))
        ElseIf TypeOf WebBrowser.Tag Is Double Or TypeOf WebBrowser.Tag Is Single Then
            If WebBrowser.Tag <> 0 Then WebBrowser.Height = ImprimanteUtil._TwipsToPixelsY(CSng(WebBrowser.Tag))
        End If
        Dim rs1 As Recordset = Nothing
        Dim rs2 As Recordset = Nothing
        Dim codeSpecialiteGlobal As String
        codeSpecialiteGlobal = ""

        Dim content As String
        Dim fileName As String
        fileName = RepertoireTemp & "file"
        On Error Resume Next
        ' The control name becomes part of the file name, so each browser writes its own file: a
        ' control named wbNotice gives RepertoireTemp & "file_wbNotice.html". If reading the name
        ' fails, the name part is skipped.
        fileName = fileName & "_" & WebBrowser.Name
        On Error GoTo 0
        fileName = fileName & ".html"
        ' Quotes in the code are doubled, so a value such as O'X becomes O''X inside the SQL
        ' literal.
        rs1 = basSQL.SqlSelect(db_med, "t5e inner join t4b on t5e.f0=t4b.f0", "t5e.f0 = '" & Replace(CodeProduitGlobal, "'", "''") & "'", , "t4b.fs , t5e.*")
        If rs1.RecordCount > 0 Then
            ' Column f1 of the first joined row is the key into t5c of the separate base
            ' db_med_abs. It is compared as a number, without quotes.
            rs2 = basSQL.SqlSelect(db_med_abs, "t5c", "f0 = " & rs1("f1").Value)
            If rs2.RecordCount > 0 Then
                content = rs2("f3").Value

                Dim searchText As String
                ' getNomId(id) gives the text to scroll to. An empty result skips the search step
                ' below.
                searchText = getNomId(id)

                Dim fileno As Integer
                ' The old file is deleted first because Binary mode does not truncate. Without
                ' this, a shorter page would keep the trailing bytes of a previous one.
                EffaceFichier(fileName)
                fileno = FreeFile()
                FileOpen(fileno, fileName, OpenMode.Binary)
                FilePut(fileno, content)
                FileClose(fileno)

                WebBrowser.Navigate(New System.Uri(fileName))
                WebBrowser.Visible = True
                ' This waits for the page to reach at least Interactive before its body is read.
                ' DoEvents lets other UI events run during the wait, so this method can be
                ' re-entered. A browser with no engine (Mono's on Linux) never loads the page: after
                ' three seconds it is hidden and False returned, the details open on another page.
                Dim limite As Date = Now.AddSeconds(3)
                While WebBrowser.ReadyState < WebBrowserReadyState.Interactive And Now < limite
                    Application.DoEvents()
                End While
                ' After the timeout, the GoTo skips the search and leaves Initialized False. It
                ' still reaches fin, so rs2 and rs1 are closed.
                If WebBrowser.ReadyState < WebBrowserReadyState.Interactive Then WebBrowser.Visible = False : GoTo fin
                Dim txtRange
                txtRange = WebBrowser.Document.DomDocument.BODY.createTextRange
                ' repositionner la première fois sur l'élément
                If searchText <> "" Then
                    ' If the text is not found, StopDev("") is called, but the page still counts
                    ' as initialized.
                    If txtRange.findText(searchText, 0, 4) = True Then
                        txtRange.ScrollIntoView(False)
                        ' correction de décalage
                        WebBrowser.Document.DomDocument.BODY.doScroll()
                        ' repositionner au début du doc pour que les liens internes ne soient pas perturbés
                        WebBrowser.Document.DomDocument.BODY.text = 16384 ' =Ctrl+Hom (Début de texte)
                    Else
                        StopDev("")
                    End If
                End If
                txtRange = Nothing
                WebBrowser.Visible = True
                Initialized = True
            End If
' Execution also falls through to fin when t5c has no row, so rs2 is closed on every path that
' opened it.
fin:
            rs2.Close()
            rs2 = Nothing
        End If
        rs1.Close()
        rs1 = Nothing

        Return Initialized
    End Function

    Public Function getCim10ParCode(ByVal code As String) As String Implements Vidal_interface.getCim10ParCode
        Dim rs As Recordset
        Dim fields As String
        Dim table As String
        Dim where As String
        Dim retour As String = ""

        fields = "f0 , f2, f3 "
        table = "t4n"
        ' CalculWhereLibelle builds the filter on f3 from code. Only the first returned row is
        ' used: its f2 is returned, or "" when there is no row.
        where = CalculWhereLibelle(code, "f3", False)
        rs = basSQL.SqlSelect(BasCommun.db_med, table, where, retour, fields)
        If rs.EOF Then
            getCim10ParCode = ""
        Else
            getCim10ParCode = rs("f2").Value
        End If
        rs.Close()
    End Function
    Public Function getAllCim10ParCode(ByVal code As String) As ArrayList Implements Vidal_interface.getAllCim10ParCode
        Dim rs As Recordset
        Dim fields As String
        Dim table As String
        Dim where As String
        Dim retour As String = ""
        Dim retourTableau As New ArrayList

        fields = "f0 , f2, f3 "
        table = "t4n"
        where = CalculWhereLibelle(code, "f3", False)
        rs = basSQL.SqlSelect(BasCommun.db_med, table, where, retour, fields)
        While Not rs.EOF
            ' Rows whose f3 contains a hyphen are skipped, so "X1-X2" is dropped and "X1.2" is
            ' kept. Each kept row becomes a KeyValuePair of (f3, f2), in recordset order.
            If Not (rs.Fields("f3").Value.Contains("-")) Then
                retourTableau.Add(New KeyValuePair(Of String, String)(rs.Fields("f3").Value, rs.Fields("f2").Value))
            End If
            rs.MoveNext()
        End While
        rs.Close()

        Return retourTableau

    End Function
    Public Function getCim10Id(ByVal code As String) As Integer Implements Vidal_interface.getCim10Id
        Dim rs As Recordset
        Dim fields As String
        Dim table As String
        Dim where As String
        Dim retour As String = ""

        fields = "f0 , f2, f3 "
        table = "t4n"
        ' Runs the same query as getCim10ParCode, but returns f0 of the first row, or 0 when there
        ' is no row.
        where = CalculWhereLibelle(code, "f3", False)
        rs = basSQL.SqlSelect(BasCommun.db_med, table, where, retour, fields)
        If rs.EOF Then
            getCim10Id = 0
        Else
            getCim10Id = rs("f0").Value
        End If
        rs.Close()
    End Function

    Public Sub rechercheCimParNom(ByRef SRecherche As String, ByRef patho As ComboBox) Implements Vidal_interface.rechercheCimParNom
        Dim IdLib As Short
        Dim Item As Integer
        Dim rs As Recordset = Nothing
        ' The filter here is built on the label column f2, not on the code column f3.
        rs = basSQL.SqlSelect(BasCommun.db_med, "t4n", CalculWhereLibelle(SRecherche, "f2", False), "f2", "f0,f2,f3", , , , False)

        Application.DoEvents()

        ' A search under three characters adds nothing to the list. The query above still runs,
        ' and its recordset is closed below.
        If Not (Len(SRecherche) < 3) Then

            Item = -1
            ' Items are appended without clearing the combo, so the caller must clear it when
            ' needed. Each entry shows f2 and carries f0 as item data. DoEvents keeps the form
            ' responsive while long lists load.
            For IdLib = 0 To rs.RecordCount - 1
                Application.DoEvents()
                Cursor.Current = Cursors.WaitCursor
                Item = patho.Items.Add(rs("f2").Value)
                If Item > -1 Then
                    VB6.SetItemData(patho, Item, rs("f0").Value)
                End If
                rs.MoveNext()
            Next
        End If
        rs.Close()
        rs = Nothing
        ' Restores the cursor on every path, including the short-search path.
        Cursor.Current = Cursors.Default
    End Sub

    Function getInfosBiosimilaires(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As Short Implements Vidal_interface.getInfosBiosimilaires
        Dim rs As RecordSet
        ' First pass: looks up the medicament's own code in t3f with f2 = 11, joined to t4b for
        ' the group label fs. More than one row is reported through StopDev, and the first row's
        ' values are used.
        rs = SqlSelect(db_med, "( ( t3f  inner join t4b on t3f.f1 = t4b.f0 ) left join t1c on t3f.f3 = t1c.f0 )",
                       "( t3f.f0 = '" & Replace(medicament.CodeSpecialiteGlobal, "'", "''") & "' ) AND ( t3f.f2 =11 )", , "t4b.fs , t3f.* , t1c.* ")
        If rs.RecordCount > 1 Then
            StopDev("MajSpecialiteMedicament: +" & medicament.LibelleMed & " - CodeSpecialiteGlobal: " & medicament.CodeSpecialiteGlobal & " plusieurs fois dans t3f")
        End If
        If rs.RecordCount > 0 Then
            medicament.NumGroupBiosimilaire = rs("t3f.f1").Value
            medicament.LibelleGroupeBiosimilaire = rs("fs").Value
        End If
        rs.Close()
        rs = Nothing

        ' Each other member of the group is then tried in list order. The first one with a
        ' matching row overwrites the group number and label and ends the loop, so its values
        ' replace those from the first pass.
        Dim listeBiosimilaires As List(Of KeyValuePair(Of Integer, String)) = getListeMedicamentsBiosimilaires(medicament)

        For Each biosimilaire In listeBiosimilaires
            Dim rs2 As Recordset = SqlSelect(db_med, "( ( t3f  inner join t4b on t3f.f1 = t4b.f0 ) left join t1c on t3f.f3 = t1c.f0 )",
                       "( t3f.f0 = '" & Right("000000" & biosimilaire.Key, 6) & "' ) AND ( t3f.f2 =11 )", , "t4b.fs , t3f.* , t1c.* ")
            If rs2.RecordCount > 1 Then
                StopDev("MajSpecialiteMedicament: +" & medicament.LibelleMed & " - CodeSpecialiteGlobal: " & medicament.CodeSpecialiteGlobal & " plusieurs fois dans t3f")
            End If
            If rs2.RecordCount > 0 Then
                medicament.NumGroupBiosimilaire = rs2("t3f.f1").Value
                medicament.LibelleGroupeBiosimilaire = rs2("fs").Value
                ' The recordset is closed here because Exit For skips the Close at the end of the
                ' loop body.
                rs2.Close()
                Exit For
            End If
            rs2.Close()
            rs2 = Nothing
        Next


    End Function

    Function getListeMedicamentsBiosimilaires(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As List(Of KeyValuePair(Of Integer, String)) Implements Vidal_interface.getListeMedicamentsBiosimilaires
        getListeMedicamentsBiosimilaires = New List(Of KeyValuePair(Of Integer, String))

        ' Only the first t3F row for the code is used. Its f1 identifies the group.
        Dim recordSetMedicaments As RecordSet = SqlSelect(db_med, "t3F", "t3F.f0 = '" & Replace(medicament.CodeSpecialiteGlobal, "'", "''") & "'")

        If Not recordSetMedicaments.EOF Then
            ' Contrairement à l'implémentation de VidalOrdonnanceMSO un groupe de biosimilaires peut avoir plus d'un autre médicament
            Dim recordSetAutresMedicaments As RecordSet = SqlSelect(db_med, "t3F INNER JOIN t00 ON t3F.f0 = t00.f0", "t3F.f1 = '" & recordSetMedicaments("f1").Value & "'")
            Do While Not recordSetAutresMedicaments.EOF()
                ' Rows whose code equals medicament.CodeSpecialiteGlobal are left out.
                If recordSetAutresMedicaments("t00.f0").Value <> medicament.CodeSpecialiteGlobal Then
                    ' The key is t00.f0 converted to Integer, and the value is t00.f3.
                    getListeMedicamentsBiosimilaires.Add(New KeyValuePair(Of Integer, String)(recordSetAutresMedicaments("t00.f0").Value, recordSetAutresMedicaments("t00.f3").Value))
                End If
                recordSetAutresMedicaments.MoveNext()
            Loop
            recordSetAutresMedicaments.Close()
        End If
        recordSetMedicaments.Close()

    End Function

    Function estMedicamentPrisEnChargeAld(ByVal NumMed As Integer) As Boolean Implements Vidal_interface.estMedicamentPrisEnChargeAld
        'Fonction non implémentée : nécessité d'avoir un abonnement Vidal Ordonnance Integre complet (base t36)
        Return False
    End Function

    Private Function RechercheDateBaseMed(ByRef NomCompletBaseMed As String) As Date
        Dim Db As Database = Nothing
        Dim rs As Recordset = Nothing
        ' This 1/1/1900 default is returned when tfb has no row, when the decompressed text is not
        ' exactly seven characters long, or when CDate fails; the error is suppressed.
        RechercheDateBaseMed = CDate("1/1/1900")
        ' Opens its own Database handle on the named file and closes it before returning,
        ' independently of db_med.
        Call BaseUtil.OuvertureBase(Db, NomCompletBaseMed, False, False, False, "")
        Dim date_bdm As String
        ' Unlike RechercheVersionBaseMed, no filter is applied, so the first row of tfb is read.
        rs = basSQL.SqlSelect(Db, "tfb")
        Select Case rs.RecordCount
            Case 0
                StopDev("")
            Case Is > 0
                date_bdm = DeCompresseChaine(rs("f1").Value)
                Dim tchDate() As Char = date_bdm.ToCharArray
                If Len(date_bdm) = 7 Then
                    If date_bdm <> "" Then
                        On Error Resume Next
                        ' Joins characters 6-7, 4-5 and 2-3 with slashes, so "c1c2c3c4c5c6c7"
                        ' becomes "c6c7/c4c5/c2c3". The first character is not used. CDate reads
                        ' the field order according to the current culture.
                        RechercheDateBaseMed = CDate(Mid(date_bdm, 6, 2) & "/" & Mid(date_bdm, 4, 2) & "/" & Mid(date_bdm, 2, 2))
                        On Error GoTo 0
                    End If
                End If
        End Select
        rs.Close()
        rs = Nothing
        Db.Close()
        Db = Nothing
    End Function
    Public Function getVersion() As String Implements Vidal_interface.getVersion
        ' Each call to getVersion or getDateVersion opens the file NomCompletBaseMed again.
        Return RechercheVersionBaseMed(NomCompletBaseMed)
    End Function

    Public Function getDateVersion() As Date Implements Vidal_interface.getDateVersion
        Return RechercheDateBaseMed(NomCompletBaseMed)
    End Function

    Private Function RechercheVersionBaseMed(ByRef NomCompletBaseMed As String) As String
        Dim db As Database = Nothing
        Dim rs As Recordset = Nothing
        Dim fields As String = ""
        RechercheVersionBaseMed = ""
        Call BaseUtil.OuvertureBase(db, NomCompletBaseMed, False, False, False, "")

        ' Reads the tfb row where f0 = 'ods' and decompresses its f1. The result is "" when there
        ' is no such row.
        rs = basSQL.SqlSelect(db, "tfb", "f0 = 'ods'")
        Select Case rs.RecordCount
            Case 0
            Case Is > 0
                RechercheVersionBaseMed = DeCompresseChaine(rs("f1").Value)
                If Len(RechercheVersionBaseMed) > 1 Then
                    ' A leading "8" is removed only when more characters follow: "812" becomes
                    ' "12", while "8" stays "8".
                    If Left(RechercheVersionBaseMed, 1) = "8" Then RechercheVersionBaseMed = Mid(RechercheVersionBaseMed, 2)
                End If
        End Select
        rs.Close()
        rs = Nothing
        db.Close()
        db = Nothing
    End Function

    Public Function CalculInteractionsComplet(ByRef OrdonnanceTraitement As BBasFrmOrdonnance.TypeOrdonnance, ByRef patient As BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short _
        Implements Vidal_interface.CalculInteractionsComplet
        'Non implémentée dans le module Vidal Ordonnance Intégré
        Return -1
    End Function

    Function RechercheCISP2(ByVal sRecherche As String, ByRef liste As Object) As Integer Implements Vidal_interface.RechercheCISP2
        ' Always returns 0 without reading sRecherche or liste.
        Dim Retour As Integer = 0
        Return Retour
    End Function

    Public Sub remplirInfosMedDeNumMed(ByRef medicament As BBasFrmOrdonnance.TypeMedicament, ByVal NumMed As Integer) Implements Vidal_interface.remplirInfosMedDeNumMed
        ' The last digit picks the table: 0 and 5 give t00, 1 gives t0G, 2 gives t0H and 3 gives
        ' t0I. For example, 4570 Mod 10 = 0, so t00 is read. Any other digit, and a negative
        ' number whose Mod result is negative (such as -3), leaves medicament unchanged.
        Dim nimodmed As Integer = NumMed Mod 10

        If {0, 1, 2, 3, 5}.Contains(nimodmed) Then
            basSQL.SqlInit()
            Dim rs As Recordset
            Select Case nimodmed
                Case 0, 5
                    rs = basSQL.SelEnrNum(db_med, "t00", NumMed)
                Case 1
                    rs = basSQL.SelEnrNum(db_med, "t0G", NumMed)
                Case 2
                    rs = basSQL.SelEnrNum(db_med, "t0H", NumMed)
                Case 3
                    rs = basSQL.SelEnrNum(db_med, "t0I", NumMed)
                Case Else
                    Exit Sub
            End Select

            ' When there is no row, the recordset is closed and medicament is left untouched.
            If rs.RecordCount = 0 Then rs.Close() : Exit Sub
            ' The columns are tried in the order fd, fR, f4. The next column is read only while
            ' CIPACL13 still equals "0".
            medicament.CIPACL13 = RemplaceNull(rs("fd").Value, 0)
            If medicament.CIPACL13 = "0" Then
                medicament.CIPACL13 = RemplaceNull(rs("fR").Value, 0)
            End If
            If medicament.CIPACL13 = "0" Then
                medicament.CIPACL13 = RemplaceNull(rs("f4").Value, 0)
            End If
            rs.Close()
        Else
            'Cas non implémentés
        End If
    End Sub

    ' La base de médicaments locale ne contient pas les effets indésirables
    Function getEffetIndesirable(ByVal numEffet As Integer) As String Implements Vidal_interface.getEffetIndesirable
        ' Always returns "", whatever the effect number.
        Return ""
    End Function

    Function getEffetsIndesirablesPourProduits(ByVal numEffetIndesirable As Integer, ByVal NumMed As List(Of Integer)) As List(Of String) Implements Vidal_interface.getEffetsIndesirablesPourProduits
        ' Returns a new, empty list on every call.
        Return New List(Of String)
    End Function

    Public Function RechercheEffetsIndesirable(ByVal sRecherche As String, ByRef liste As ComboBox) As Integer Implements Vidal_interface.RechercheEffetsIndesirable
        ' The combo is cleared and 0 is returned, so callers always see an empty result.
        liste.Items.Clear()
        Return 0
    End Function
End Class
