' Keeps the local cache_base table and the boolean cache columns of the medicament and common
' databases in step with each other, and gathers small string, lookup and file helpers.
' MajCacheBasemedEtBaseloc compares the version dates of the three databases. When they differ, or
' when an update is forced, it calls transfertcache once per source table. transfertcache first
' raises the flag for every local row of the class, then clears any flag that has no local row.
' MajV8VarCache works the other way: through transfert, it rebuilds the local rows from the flags
' already set. Both routines need s_cache to be filled first. Option Compare Text makes every
' string = and <> in the module case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Teleservices.BaseUtil
Partial Module BasCommun
    '--- code gérant notre base Medicaments

    Public FlgVersionAuxiliaire As Boolean

    '--- Database commune

    '--- Database médicaments
    '--- Database communes
    '-- Database locale

    Public s_cache As String '--- nom  du champs servant de cache dans les tables bases
    ''' <summary>
    ''' f_cache names the flag column of the medicament tables t00, t4b, t0g, t0h and t0i. s_cache
    ''' names the flag column of bio_base, image_base and para_base.
    ''' </summary>
    Public f_cache As String '--- nom du champs servant de cache dans les tables cp_medicament

    Public Texte As String

    '--- Médecins
    Public tbMedecin As DAO.Recordset

    ''' <summary>
    ''' selenr_var_ext indexes these ten table names through calcul_classe_var to pick the table it
    ''' opens.
    ''' </summary>
    Public classe_base(9) As String

    ''' <summary>
    ''' Adds the NumMed column to the given local database, because transfert writes nummed. It then
    ''' rebuilds classes 13, 16 and 14 from the s_cache flags of the common database. Class 12 rows
    ''' are only deleted here and are not refilled.
    ''' </summary>
    Public Sub MajV8VarCache(ByRef NomBaseLoc As String)
        Dim dbcom As DAO.Database = Nothing
        Dim dbloc As DAO.Database = Nothing
        Dim tb As DAO.Recordset = Nothing
        Dim NomTable As String
        Dim sRequete As String = ""

        Dim i, j As Integer

        '--- Controle de la variable
        If s_cache = "" Then
            ' An empty s_cache would produce a condition reading " = true" with no column, so the
            ' routine stops through sp_arret instead.
            sp_arret(id_arret, "MajCacheBase")
        Else
            '--- Corrige le champs cache_base.nummed
            AjouteChamp_NomBase(NomBaseLoc, "cache_base", "NumMed", DAO.DataTypeEnum.dbLong, Nothing, 0)
            '-------------------------------------------
            OuvertureBase(dbloc, NomBaseLoc, db_exclusif, False, False, "")

            ' The local database comes from the NomBaseLoc argument, not from NomCompletBaseLoc.
            ' Both databases are opened in exclusive mode.
            OuvertureBase(dbcom, NomCompletBaseCom, db_exclusif, False, False, "")

            NomTable = "bio_base"
            j = 13
            transfert(dbloc, dbcom, NomTable, j)

            NomTable = "image_base"
            j = 16
            transfert(dbloc, dbcom, NomTable, j)

            NomTable = "para_base"
            j = 14
            transfert(dbloc, dbcom, NomTable, j)

            NomTable = "med_base"
            j = 12

            ' Deletes each class 12 row by its num, so the class is left empty.
            tb = SqlSelect(dbloc, "cache_base", "num_classe = " & j, "", "", "", "", 0, False)
            For i = 0 To tb.RecordCount - 1
                SqlDelete(dbloc, "cache_base", "num = " & CStr(tb.Fields("num").Value), 0)
                tb.MoveNext()
            Next
            tb.Close()
            tb = Nothing

            dbloc.Close()
            dbloc = Nothing

            dbcom.Close()
            dbcom = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Replaces every cache_base row of num_classe with one row per nomtable record whose s_cache
    ''' column is true. The source num goes into both num_tb and nummed. For example, if bio_base
    ''' nums 5 and 9 are flagged, class 13 ends with two rows: (13,5,5) and (13,9,9). The deletion
    ''' comes first so that repeated calls do not pile up duplicates.
    ''' </summary>
    Public Sub transfert(ByVal dbloc As DAO.Database, ByVal dbcom As DAO.Database, ByVal nomtable As String, ByVal num_classe As Integer)
        Dim tb_com As DAO.Recordset
        Dim i As Integer

        tb_com = SqlSelect(dbloc, "cache_base", "num_classe = " & num_classe, "", "", "", "", 0, False)
        For i = 0 To tb_com.RecordCount - 1
            SqlDelete(dbloc, "cache_base", "num = " & CStr(tb_com.Fields("num").Value), 0)
            tb_com.MoveNext()
        Next
        tb_com.Close()
        tb_com = Nothing

        tb_com = SqlSelect(dbcom, nomtable, s_cache & " = true", "", "", "", "", 0, False)
        For i = 0 To tb_com.RecordCount - 1
            ' Each record starts a fresh field list, so the insert carries only the three SqlAjout
            ' values of that record.
            SqlInit()
            SqlAjout("num_classe", CShort(num_classe), False)
            SqlAjout("num_tb", tb_com.Fields("num").Value, False)
            SqlAjout("nummed", tb_com.Fields("num").Value, False)
            SqlInsert(dbloc, "cache_base", 0)
            tb_com.MoveNext()
        Next
        tb_com.Close()
        tb_com = Nothing
    End Sub

    ''' <summary>
    ''' Nothing except Nothing is ever assigned to the result. It first copies num_tb into nummed on
    ''' rows where nummed is 0. It then runs two independent stages, each decided by a version date
    ''' comparison or by FlgForceMajCacheBase.
    ''' </summary>
    Public Function MajCacheBasemedEtBaseloc(Optional ByRef FlgForceMajCacheBase As Boolean = False)
        '---------------------------------------------------------------------
        '---- Compare si les versions des base locale et base medicaments
        '---- sont les mêmes, modifie si differente la version de base locale, en
        '---- rajoutant les cache de la base medicament
        '---------------------------------------------------------------------
        Dim dbcom As DAO.Database = Nothing
        Dim dbloc As DAO.Database = Nothing

        Dim sDateMed As String
        Dim sDateCom As String
        Dim sDateLoc As String

        Dim tb_version As DAO.Recordset = Nothing
        Dim tbcache As DAO.Recordset = Nothing
        Dim tb As DAO.Recordset = Nothing

        Dim NomTable As String
        Dim NomCache As String
        Dim i, j As Integer

        '--- Compare la version des bases
        MajCacheBasemedEtBaseloc = Nothing
        sDateMed = lec_date_version(NomCompletBaseMed)
        sDateCom = lec_date_version(NomCompletBaseCom)
        sDateLoc = lec_date_version(NomCompletBaseLoc)

        If s_cache = "" Then
            sp_arret(id_arret, "MajCacheBase")
        Else

            OuvertureBase(dbloc, NomCompletBaseLoc, db_exclusif, False, False, "")

            ' Rows whose num_tb is also 0 keep nummed at 0, and transfertcache's nummed > 0 test
            ' later skips them.
            tb = SqlSelect(dbloc, "cache_base", "nummed=0", "", "", "", "", 0, False)
            For i = 0 To tb.RecordCount - 1
                If tb.Fields("num_tb").Value <> 0 Then
                    SqlInit()
                    SqlAjout("nummed", tb.Fields("num_tb").Value, False)
                    SqlUpdate(dbloc, "cache_base", "num=" & CStr(tb.Fields("num").Value), 0, False)
                End If
                tb.MoveNext()
            Next
            tb.Close()
            tb = Nothing

            ' The medicament stage syncs f_cache in all five medicament tables under the single
            ' class 12. A class 12 row therefore raises the flag of that num in each of those
            ' tables.
            If sDateMed <> sDateLoc Or FlgForceMajCacheBase Then
                '--- Copie les caches de la bases medicaments dans la base de cache
                AjouteJournal("Mise a jour des caches bases de la base medicaments" & CrLf, False)
                OuvertureBase(dbcom, NomCompletBaseMed, db_exclusif, False, False, "")

                NomCache = f_cache
                j = 12
                NomTable = "t00"
                transfertcache(dbloc, dbcom, NomTable, NomCache, j)
                NomTable = "t4b"
                transfertcache(dbloc, dbcom, NomTable, NomCache, j)
                NomTable = "t0g"
                transfertcache(dbloc, dbcom, NomTable, NomCache, j)
                NomTable = "t0h"
                transfertcache(dbloc, dbcom, NomTable, NomCache, j)
                NomTable = "t0i" 'GENERIQUES ET IMPORTATIONS PARALLELES
                transfertcache(dbloc, dbcom, NomTable, NomCache, j)

                ' Stamps the last record by num in the medicament database's version table. The
                ' value written is sDateCom, the common database's date.
                OuvertureTable(dbcom, tb_version, "version", 0, False, "")
                IndexEnr(tb_version, "num")
                tb_version.MoveLast(0)
                EditEnr(tb_version, Nothing)
                tb_version.Fields("date").Value = CDate(sDateCom)
                UpdateEnr(tb_version, False)
                tb_version.Close()
                tb_version = Nothing
                dbcom.Close()
                dbcom = Nothing
            End If

            If sDateCom <> sDateLoc Or FlgForceMajCacheBase Then
                '--- Copie les caches de la bases locales
                AjouteJournal("Mise a jour des caches bases de la base locale" & CrLf, False)
                ' Reuses dbcom, which was closed after the first stage. This time the common
                ' database is opened with False in place of db_exclusif.
                OuvertureBase(dbcom, NomCompletBaseCom, False, False, False, "")

                NomCache = s_cache
                '--- Mise a jour base d'installation
                NomTable = "bio_base"
                j = 13
                transfertcache(dbloc, dbcom, NomTable, NomCache, j)
                NomTable = "image_base"
                j = 16
                transfertcache(dbloc, dbcom, NomTable, NomCache, j)
                NomTable = "para_base"
                j = 14
                transfertcache(dbloc, dbcom, NomTable, NomCache, j)

                '--- Copie la version dans la bases locales
                OuvertureTable(dbloc, tb_version, "version", 0, False, "")
                IndexEnr(tb_version, "num")
                tb_version.MoveLast()
                EditEnr(tb_version, Nothing)
                tb_version.Fields("date").Value = CDate(sDateCom)
                UpdateEnr(tb_version, False)
                tb_version.Close()
                tb_version = Nothing
            End If
            ' dbcom is Nothing when neither stage ran, hence the checks. dbloc is always open at
            ' this point.
            If Not dbloc Is Nothing Then
                dbloc.Close()
                dbloc = Nothing
            End If
            If Not dbcom Is Nothing Then
                dbcom.Close()
                dbcom = Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Makes nomtable's NomChampCache flags match the local cache_base rows of num_classe, adding
    ''' the column first when it is absent. Pass one raises flags, and pass two clears flags that
    ''' have no matching local row. Example: local rows with nummed 3 and 7, and t00 flagged on 7
    ''' and 8. Pass one sets 3, provided record 3 exists, and pass two clears 8, so t00 ends flagged
    ''' on 3 and 7.
    ''' </summary>
    Public Sub transfertcache(ByVal dbloc As DAO.Database, ByVal db As DAO.Database, _
        ByVal nomtable As String, ByVal NomChampCache As String, ByVal num_classe As Integer)
        Dim tb_com As DAO.Recordset
        Dim tb2 As DAO.Recordset
        Dim i As Integer
        Dim dbdef As DAO.TableDef
        Dim FlgCacheTrouve As Boolean
        Dim def As DAO.Field
        '--- supprime les nums communiques deja existants
        tb2 = SqlSelect(dbloc, "cache_base", "num_classe = " & num_classe, "", "", "", "", 0, False)

        ' When TestPresenceChamp reports the column missing, the fields are scanned by name. A
        ' match only gets Required set. Otherwise a required Boolean field with default False is
        ' appended, and TableDefs.Refresh makes it visible to later queries.
        If Not TestPresenceChamp(db, nomtable, NomChampCache, Nothing, Nothing) Then
            dbdef = db.TableDefs(nomtable)
            FlgCacheTrouve = False
            For Each def In dbdef.Fields
                If def.Name = NomChampCache Then
                    def.Required = True
                    FlgCacheTrouve = True
                    Exit For
                End If
            Next
            If Not FlgCacheTrouve Then 'cache absent
                Dim nvcache As DAO.Field
                nvcache = dbdef.CreateField(NomChampCache)
                nvcache.Type = DAO.DataTypeEnum.dbBoolean
                nvcache.DefaultValue = False
                nvcache.Required = True
                dbdef.Fields.Append(nvcache)
            End If
            db.TableDefs.Refresh()
        End If

        For i = 0 To tb2.RecordCount - 1
            ' SelEnrNum runs before the nummed > 0 test, so a recordset is opened and closed even
            ' for rows with nummed 0. Those rows, and nums with no record, change no flag.
            tb_com = SelEnrNum(db, nomtable, tb2.Fields("nummed").Value)
            If tb2.Fields("nummed").Value > 0 Then
                If tb_com.RecordCount > 0 Then
                    If tb_com.Fields(NomChampCache).Value = False Then
                        SqlInit()
                        SqlAjout(NomChampCache, True, False)
                        SqlUpdate(db, nomtable, "num = " & CStr(tb_com.Fields("num").Value), 0, False)
                    End If
                End If
            End If
            tb_com.Close()
            tb_com = Nothing
            ' DoEvents lets the window repaint during long loops, and the wait cursor is set again
            ' on every record.
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            tb2.MoveNext()
        Next
        tb2.Close()
        tb2 = Nothing
        '--- insert les enr
        tb_com = SqlSelect(db, nomtable, NomChampCache & " = true", "", "", "", "", 0, False)

        For i = 0 To tb_com.RecordCount - 1
            tb2 = SqlSelect(dbloc, "cache_base", "num_classe = " & num_classe & " and nummed = " & CStr(tb_com.Fields("num").Value), "", "", "", "", 0, False)
            If tb2.RecordCount = 0 Then
                SqlInit()
                SqlAjout(NomChampCache, False, False)
                SqlUpdate(db, nomtable, "num = " & CStr(tb_com.Fields("num").Value), 0, False)
            End If
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            tb2.Close()
            tb2 = Nothing
            tb_com.MoveNext()
        Next
        tb_com.Close()
        tb_com = Nothing
    End Sub

    '---Sélectionne l'enregistrement ayant le numéro num dans tb
    '-----------------------------------------------------------------
    Public Sub selenr_var_ext(ByRef num As Integer, ByRef tb As DAO.Recordset)
        '----------------------------------------------------------------
        OuvertureTable(db_com, tb, classe_base(calcul_classe_var(num)), 4, False, "")
        SelEnrTb(calcul_num_var(num), tb, IdErreurSelEnrTbMessageEtEnr0, "")
    End Sub

    ''' <summary>
    ''' Replaces the first ¤ in s with Valeur. Each "(s)" becomes "s" when the count is above 1, and
    ''' is removed otherwise. The count is ValeurPourParenthese when given, else Valeur. Example:
    ''' Valeur 3 with "¤ comprimé(s)" gives "3 comprimés", and Valeur 1 gives "1 comprimé".
    ''' </summary>
    Public Function Transformer(ByRef Valeur As Object, s As String, Optional ByRef ValeurPourParenthese As Object = Nothing) As String
        Dim Pos As Short
        Dim nombreOccurences As Double
        Transformer = s
        ' A count that cannot convert to Double raises an error that is skipped. nombreOccurences
        ' then stays 0, so "(s)" is removed as for a singular.
        On Error Resume Next
        If IsNothing(ValeurPourParenthese) Then
            nombreOccurences = Valeur
        Else
            nombreOccurences = ValeurPourParenthese
        End If
        On Error GoTo 0
        ' Only the first ¤ is replaced. Any later ¤ stays in the text.
        Pos = InStr(Transformer, "¤", CompareMethod.Text)
        If Pos > 0 Then
            Transformer = Left(Transformer, Pos - 1) & CStr(Valeur) & Mid(Transformer, Pos + 1)
        End If
        ' Each pass shortens the string by at least two characters, so the loop ends even when the
        ' inserted "s" forms a new "(s)", as in "((s))".
        Do
            Pos = InStr(Transformer, "(s)", CompareMethod.Text)
            If Pos = 0 Then Exit Do
            If nombreOccurences <= 1 Then
                Transformer = Left(Transformer, Pos - 1) & Mid(Transformer, Pos + 3)
            Else
                Transformer = Left(Transformer, Pos - 1) & "s" & Mid(Transformer, Pos + 3)
            End If
        Loop
    End Function

    ''' <summary>
    ''' Only the exact trimmed texts 1/4, 1/2 and 3/4 are recognised. Anything else, including "1 /
    ''' 4", returns 0, because Nothing converts to 0 for a Double.
    ''' </summary>
    Public Function ValeurQuart(ByRef sQuart As String) As Double
        '--------------------------------------------------------------
        Dim sintitule As String
        '----------------------------------------------------------------
        ValeurQuart = Nothing
        sintitule = Trim(sQuart)
        If sintitule = "1/4" Then
            ValeurQuart = 0.25
        Else
            If sintitule = "1/2" Then
                ValeurQuart = 0.5
            Else
                If sintitule = "3/4" Then
                    ValeurQuart = 0.75
                End If
            End If
        End If
    End Function
 
    '--- Met une chaine en majuscule-minuscule et efface tous les
    '--- espaces avant de la chaine
    '-------------------------------------------------------------------------------
    Public Function xcase(ByVal s As String) As String
        Dim tstart As Short
        Dim i, r As Short
        '-----------------------------------
        xcase = ""
        For i = 1 To Len(s)
            If Mid(s, i, 1) <> " " Then Exit For
        Next i
        tstart = i
        If tstart > Len(s) Then Exit Function
        If tstart > 1 Then xcase = Left(s, tstart - 1) 'avec les espaces
        xcase = xcase & UCase(Mid(s, tstart, 1))
        If tstart < Len(s) Then xcase = xcase & LCase(Mid(s, tstart + 1))
    End Function

    '--- Fonction renvoyant le nombre de médecin de la base
    Public Function NbMedecinBase() As Short
        Dim num_med As Short
        tbMedecin.MoveLast()
        num_med = tbMedecin.Fields("num").Value
        NbMedecinBase = Val(CStr(Fix(num_med / 100)))
    End Function

    ''' <summary>
    ''' Val reads only the leading number, so "4x" gives "R". Empty or non-numeric text gives 0, and
    ''' therefore "L".
    ''' </summary>
    Public Function identifie_exercice(ByRef sModeExercice As String) As String
        '--------------------------------------------------------------------------
        Select Case Val(sModeExercice)
            Case 0 : identifie_exercice = "L"
            Case 1 : identifie_exercice = "S"
            Case 4 : identifie_exercice = "R"
            Case 7 : identifie_exercice = "N"
            Case Else : identifie_exercice = ""
        End Select
    End Function

    ''' <summary>
    ''' Compares the first character of num from record to record. It returns True at the first
    ''' change, so nums 101, 102 and 201 give True. The recordset is always put back on its first
    ''' record.
    ''' </summary>
    Public Function plusieurs_medecins_remplace(ByRef rMed As DAO.Recordset) As Boolean
        '--- remplacement des médecins en début de mois
        '---------------------------------------------------
        Dim sLibelle As String
        '--- sauvegarde et lecture du medecin remplace
        plusieurs_medecins_remplace = False
        sLibelle = ""
        rMed.MoveFirst()
        Do Until rMed.EOF
            If sLibelle <> "" Then
                If sLibelle <> Left(rMed.Fields("num").Value, 1) Then
                    plusieurs_medecins_remplace = True
                    Exit Do
                End If
            End If
            sLibelle = Left(rMed.Fields("num").Value, 1)
            rMed.MoveNext()
        Loop
        rMed.MoveFirst()
    End Function

    ''' <summary>
    ''' ByRef: a zero or non-numeric number is rewritten to "1" in the caller's variable too. So
    ''' ("0", "x") returns "1¤x".
    ''' </summary>
    Public Function comp_situation(ByRef sNumsituation As String, ByRef sLibsituation As String) As String
        If Val(sNumsituation) = 0 Then sNumsituation = "1"
        comp_situation = sNumsituation & "¤" & sLibsituation
    End Function

    ''' <summary>
    ''' Without bLibelle, only the first character is returned, so "12¤x" gives "1". With bLibelle,
    ''' the text after the first ¤ is returned, or "" when there is no ¤.
    ''' </summary>
    Public Function decomp_situation(ByVal sValueField As String, Optional ByVal bLibelle As Boolean = False) As String
        Dim posit As Short
        If Not bLibelle Then
            decomp_situation = Left(sValueField, 1)
        Else
            decomp_situation = ""
            posit = InStr(1, sValueField, "¤", CompareMethod.Text)
            If posit > 0 Then decomp_situation = Mid(sValueField, posit + 1)
        End If
    End Function

    ''' <summary>
    ''' True only when the current Medecin's code_specialite reads as one of the five listed values.
    ''' </summary>
    Public Function MedecinDentiste() As Boolean
        If Val(Medecin.code_specialite) = 18 Or Val(Medecin.code_specialite) = 19 Or Val(Medecin.code_specialite) = 36 Or Val(Medecin.code_specialite) = 44 Or Val(Medecin.code_specialite) = 45 Then
            MedecinDentiste = True
        Else
            MedecinDentiste = False
        End If
    End Function

    ''' <summary>
    ''' Builds "dd/mm" from characters 1-2 and 4-5 of date1, so a dd/mm/yyyy input is expected and
    ''' the year is ignored. Quotes are doubled before going into the SQL literal.
    ''' </summary>
    Public Function ctrl_jour_ferie(ByRef date1 As String) As Boolean
        Dim tb As DAO.Recordset = Nothing
        tb = SqlSelect(db_com, "ssv_jour_ferie", "date_f = '" & Replace(Left(date1, 2), "'", "''") & "/" & Replace(Mid(date1, 4, 2), "'", "''") & "'", "", "", "", "", 0, False)
        If tb.RecordCount > 0 Then
            ctrl_jour_ferie = True
        Else
            ctrl_jour_ferie = False
        End If
        tb.Close()
        tb = Nothing
    End Function

    '----- fonction de controle avant efface l'enr d'une recette -------------------------------
    Public Function ctrl_efface_recette(ByVal lNumRecette As Integer) As Boolean
        Dim rDetailrecette As DAO.Recordset = Nothing
        Dim tbrecette As DAO.Recordset = Nothing
        If recette Is Nothing Then ctrl_efface_recette = False : Exit Function
        OuvertureTableClone(tbrecette, recette)
        OuvertureTableClone(rDetailrecette, impaye)
        If SelEnrTb(lNumRecette, tbrecette, IdErreurSelEnrTbMessageEtEnr0, "") Then ctrl_efface_recette = ctrl_medecin(tbrecette, lNumRecette, True)
        If lNumRecette <= 1 Or lNumRecette = tbrecette.Properties("sep_demo").Value Then ctrl_efface_recette = False
        If ctrl_efface_recette Then
            '---- controles lies au detail des recettes
            IndexEnr(rDetailrecette, "type_origine-num_origine")
            ' Seeks the first detail row of this recette on the composite index. The loop stops at
            ' EOF, at NoMatch, when the key changes, or when a blocking row is found.
            SeekEnr(rDetailrecette, "=", 2S, lNumRecette, Nothing, Nothing, Nothing)
            Do While Not (rDetailrecette.EOF Or rDetailrecette.NoMatch Or Not ctrl_efface_recette)
                If rDetailrecette.Fields("type_origine").Value <> 2S Or rDetailrecette.Fields("num_origine").Value <> lNumRecette Then Exit Do
                '---- controles lies au detail des recettes
                If rDetailrecette.Fields("num_recette").Value > 0 Then
                    ctrl_efface_recette = False
                End If
                '--- recupere le prochain enr
                rDetailrecette.MoveNext()
            Loop
        End If
        rDetailrecette.Close()
        rDetailrecette = Nothing
        tbrecette.Close()
        tbrecette = Nothing
    End Function

  
    ''' <summary>
    ''' Only numbers above 100 are looked up. Anything else, or a number that is not found, returns
    ''' "".
    ''' </summary>
    Public Function DecodeNomPrestation(ByRef lNumPresta As Integer) As String
        Dim tbPresta As DAO.Recordset
        DecodeNomPrestation = ""
        If lNumPresta > 100 Then
            tbPresta = SqlSelect(db_com, "ssv_prestation_base", "where num = " & lNumPresta, "", "", "", "", 0, False)
            If tbPresta.RecordCount > 0 Then
                DecodeNomPrestation = Trim(tbPresta.Fields("nom").Value)
            End If
            tbPresta.Close()
            tbPresta = Nothing
        End If
    End Function

    '--- Copie le contenu de la variable texte dans la variable nom_fichier et l'enregistre sur disquette
    Public Function enr_disquette(ByRef nom_fichier As String, ByRef Texte As String) As Boolean
        '-------------------------------------------------------------------------------------------------
        Dim Fichier As Short
        Dim lLongueur As Integer
        Dim a As System.Windows.Forms.Cursor
        ' The cursor saved here is restored at both L200 and L300.
        a = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = a

        If MsgBox("Mettre une disquette dans le lecteur a:", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Enregistrement sur une disquette") = MsgBoxResult.Ok Then
L100:
            ' An existing but empty file gives a length of 0, so it is overwritten without asking.
            lLongueur = 0
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' FileLen raises an error when the file is absent. Resume Next leaves lLongueur at 0,
            ' so no overwrite question is asked. A file left open by a failed attempt is closed first.
            On Error Resume Next
            If Fichier <> 0 Then FileClose(Fichier)
            lLongueur = FileLen(nom_fichier)
            On Error GoTo L200
            If lLongueur > 0 Then
                If MsgBox("Le fichier " & nom_fichier & " existe déja" & CrLf & "Voulez l'écraser avec le nouveau fichier", MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Le fichier exite déja") = MsgBoxResult.Yes Then
                    EffaceFichier(nom_fichier)
                Else
                    ' Declining the overwrite leaves through L300 without writing anything.
                    GoTo L300
                End If
            End If
            Fichier = FreeFile
            FileOpen(Fichier, nom_fichier, OpenMode.Output)
            PrintLine(Fichier, Texte)
            FileClose(Fichier)
        End If
        GoTo L300
L200:
        System.Windows.Forms.Cursor.Current = a
        ' Only a Retry answer resumes at L100, where the check and the write start over. Any other
        ' answer resumes at L300.
        If MsgBox("Erreur n°: " & Err.Number & " - " & Err.Description & CrLf & "Voulez vous réessayer ?", MsgBoxStyle.Critical Or MsgBoxStyle.RetryCancel Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Erreur sur la disquette") = MsgBoxResult.Retry Then
            Resume L100
        End If
        Resume L300

L300:
        On Error Resume Next
        ' Fichier still holds its number after the normal FileClose, so this second close can
        ' fail. Resume Next ignores that failure.
        If Fichier <> 0 Then FileClose(Fichier)
        System.Windows.Forms.Cursor.Current = a
    End Function

    ''' <summary>
    ''' Returns the num of a prestation whose name contains sNomPresta and whose num is between 101
    ''' and 109. The pattern uses Jet's * wildcard, and quotes are doubled. An empty name, or no
    ''' match, returns 0. With several matches, the first record of the selection is used.
    ''' </summary>
    Public Function CodeComplement(ByRef sNomPresta As String) As Integer
        Dim rPrestation As DAO.Recordset = Nothing
        CodeComplement = 0
        If sNomPresta <> "" Then
            rPrestation = SqlSelect(db_com, "ssv_prestation_base", "where nom LIKE '*" & Replace(sNomPresta, "'", "''") & "*' and num > 100 and num < 110", "", "", "", "", 0, False)
            If rPrestation.RecordCount > 0 Then
                CodeComplement = rPrestation.Fields("num").Value
            End If
            rPrestation.Close()
            rPrestation = Nothing
        End If
    End Function

    ''' <summary>
    ''' The empty condition makes the auxiliaire update apply to every medecin_base row. In demo
    ''' mode, annule on rows 100 and 200 takes the same value. The module flag is set last.
    ''' </summary>
    Public Sub BasculeModeTeltarex(ByRef bAuxilaire As Boolean)
        '-------------------------------------------------------
        SqlInit()
        SqlAjout("auxiliaire", bAuxilaire, False)
        SqlUpdate(db_com, "medecin_base", "", 0, False)
        Select Case flg_demo
            Case True
                SqlInit()
                SqlAjout("annule", bAuxilaire, False)
                SqlUpdate(db_com, "medecin_base", "where num = 100 or num = 200", 0, False)
        End Select
        FlgVersionAuxiliaire = bAuxilaire
    End Sub

    ''' <summary>
    ''' Any case of "faux", such as "Faux" or "FAUX", returns "False". Other text is returned
    ''' unchanged.
    ''' </summary>
    Public Function falsesifaux(ByVal s As String) As String
        If UCase(s) = "FAUX" Then
            falsesifaux = "False"
        Else
            falsesifaux = s
        End If
    End Function

    '--- transforme per exemple "Chirurgie Générale" en "CHIRURGIEGENERALE" version ssv
    Public Function modif_champ_ssv(ByRef s As String) As String
        Dim s1 As String
        Dim i, x As Short
        modif_champ_ssv = ""
        s1 = EffaceAccent(s)
        For i = 1 To Len(s1)
            x = Asc(Mid(s1, i, 1))
            Select Case x
                Case 0 To 47, 58 To 64, 91 To 96, 123 To 191, 215, 222, 247, 254 : x = 32 '--- espace
                Case 48 To 57, 65 To 90 '---  chiffres et alphabet majuscules
                Case 97 To 122 : x = x - 32 '--- alphabet minuscule
            End Select
            modif_champ_ssv = modif_champ_ssv & Chr(x)
        Next i
        modif_champ_ssv = Trim(modif_champ_ssv)
    End Function

End Module
