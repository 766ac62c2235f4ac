' Keeps per-doctor cache columns, consultation numbers and version stamps consistent across the
' application's DAO databases, and supplies small display helpers. MajCacheDansBase aligns the
' cache columns and indexes of each user table with a doctor list and stores that list in the
' version table, so a later call with the same list stops early. MajNumConsult works through the
' module-level recordsets (bio, dessin, docu, Feuillet, b_image) and moves records from the
' placeholder consultation 1 to a real one. maj_num_serie walks every configured base path and
' stamps each version table through maj_num_serie_version. Option Compare Text makes every '=' and
' default InStr comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ATX45Lib
Imports DAO
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports Teleservices.fonctionsCommunes

Imports System.Windows.Forms

Partial Module BasCommun
    ''' <summary>
    ''' Shared recordset that MajNumConsult updates along with dessin, docu, Feuillet and b_image;
    ''' it must be open before that call.
    ''' </summary>
    Public bio As Recordset
    Public num_consult As Integer


    ''' <summary>
    ''' Full paths that maj_num_serie opens in turn; NomCompletBaseLoc may be empty, and that base
    ''' is then skipped.
    ''' </summary>
    Public NomCompletBasePat As String
    Public NomCompletBaseConsult As String
    Public NomCompletBaseDocu As String
    Public NomCompletBaseVar As String
    Public NomCompletBaseCom As String
    Public NomCompletBaseLoc As String

    ''' <summary>
    ''' Set as a side effect of maj_carnet and read by callers afterwards.
    ''' </summary>
    Public color_carnet As Integer
    ''' <summary>
    ''' Set as a side effect of maj_confidentiel: vbBlue when the field is non-empty, 0 otherwise.
    ''' </summary>
    Public color_confidentiel As Integer

    Public docu As Recordset
    Public dessin As Recordset
    Public b_image As Recordset
    Public Feuillet As Recordset
    Public Cache As Recordset

    ''' <summary>
    ''' Returns a spinner character. The static counters are shared by every caller and hold each
    ''' character for iCoeff + 1 calls. With iCoeff = 2, calls return |,|,|,/,/,/,-, and after '\'
    ''' the cycle wraps back to '|'.
    ''' </summary>
    Public Function Showavance(ByVal iCoeff As Short) As String
        Static iEtape As Short
        Static iAttente As Short
        On Error Resume Next
        If iAttente = 0 Then
            If iEtape < 4 Then
                iEtape = iEtape + 1
            Else
                iEtape = 1
            End If
            iAttente = iCoeff
        Else
            iAttente = iAttente - 1
        End If
        Select Case (iEtape)
            Case 0, 1
                Showavance = "|"
            Case 2
                Showavance = "/"
            Case 3
                Showavance = "-"
            Case 4
                Showavance = "\"
        End Select
    End Function

    ''' <summary>
    ''' Returns False when the file is missing or an error occurs. It returns True when there is no
    ''' version table, when the stored doctor list already matches, or after the columns and indexes
    ''' have been synced.
    ''' </summary>
    Public Function MajCacheDansBase(ByRef NomCompletBase As String, ByRef TbNumMedecin() As Integer, Optional ByRef FlgMsgDefaut As Boolean = True, Optional ByRef serr As String = "") As Boolean
        Dim bd As Database = Nothing, tbd As Recordset = Nothing
        Dim ChaineMed, InfoChamp, NomCache, NomIndex As String, InfoDate As Date, NbGest As Short
        Dim NumIndexASupprimer As Short, nNumMed As Short, i As Short, PosIndex As Short, tbChampDansIndex(5) As String, nb_rec As Short
        Dim vdf As Index
        On Error GoTo MajCacheDansBase_Error
        MajCacheDansBase = False
        serr = ""

        If Not TestPresenceFichier(NomCompletBase, "", Nothing) Then Exit Function
        ' The file date is read before any schema change so that EcritureDateFichier can put it
        ' back at the end.
        InfoDate = LectureDateFichier(NomCompletBase)

        'Identifier le nom du champ cache
        If InStr(NomCompletBase, "basesemp.mdb", CompareMethod.Text) > 0 Then
            NomCache = "fCache"
        Else
            NomCache = "Cache"
        End If

        OuvertureBase(bd, NomCompletBase, False, False, False, "")

        'Cas spécial, si la table version existe mais pas le champ Cache -> Il faut le créer
        '-----------------------------------------------------------------------------------
        If Not TestPresenceTable(bd, "version") Then GoTo MajCacheDansBase_SortieSansErreur
        ' Makes sure the version table has the column that holds the last applied doctor list.
        AjouteChamp(bd, "version", NomCache, 12, Nothing, "")

        'Traitement de la table version
        '------------------------------
        ChaineMed = Sep0
        For i = 1 To TbNumMedecin(0)
            ChaineMed = ChaineMed & CStr(TbNumMedecin(i) \ 100) & Sep0
        Next i
        OuvertureTable(bd, tbd, "version", 0, False, "")
        InfoChamp = tbd.Fields(NomCache).Value
        tbd.Close() : tbd = Nothing
        ' The comparison is case-insensitive under Option Compare Text. A match means the schema
        ' was already synced for this exact list.
        If ChaineMed = InfoChamp Then GoTo MajCacheDansBase_SortieSansErreur

        'Suppression des champs et index de Cache1 à CacheN en fonction du TbNumMed
        '--------------------------------------------------------------------------
        For nb_rec = 0 To bd.TableDefs.Count - 1
            With bd.TableDefs(nb_rec)
                ' Only non-system tables that already have the NomCache & "1" column take part.
                If CBool(.Attributes And TableDefAttributeEnum.dbSystemObject) Then GoTo prochaine_table
                If TestPresenceChamp(bd, .Name, NomCache & "1", Nothing, Nothing) Then
                    'Ajout des champs cache factures
                    '--------------------------------
                    For i = 1 To TbNumMedecin(0)
                        ' '\' binds tighter than '&', so doctor 300 gives the column "Cache3", or
                        ' "fCache3" in basesemp.mdb.
                        AjouteChamp(bd, .Name, NomCache & TbNumMedecin(i) \ 100, 1, Nothing, False)
                    Next i
                    'Recherche de l'index Cache1 pour usage ultérieur
                    '------------------------------------------------
                    For i = 0 To .Indexes.Count - 1
                        ' Looks for the index whose name contains NomCache & "1-". The loop
                        ' variable i is reused below for the field scan.
                        PosIndex = InStr(.Indexes(i).Name, NomCache & "1-", CompareMethod.Text)
                        If PosIndex <> 0 Then Exit For
                    Next i
                    If i < .Indexes.Count Then
                        'Recherche des champs de l'index de caché1 et constitution d'un tableau
                        'pour éviter d'avoir l'index sélectionné.
                        vdf = .Indexes(i)
                        NomIndex = vdf.Name
                        NumIndexASupprimer = -1
                        Array.Clear(tbChampDansIndex, 0, tbChampDansIndex.Length)
                        For i = 0 To vdf.Fields.Count() - 1
                            tbChampDansIndex(i) = vdf.Fields(i).name
                            If tbChampDansIndex(i) = NomCache & "1" Then
                                NumIndexASupprimer = i
                            End If
                        Next i
                        ' StopDev is called when the found index does not include the NomCache &
                        ' "1" column.
                        If NumIndexASupprimer = -1 Then
                            StopDev("")
                        End If
                    End If
                    'Suppression de tous les index commencant par cache
                    '--------------------------------------------------
                    For i = .Indexes.Count - 1 To 0 Step -1
                        With .Indexes(i)
                            'Essai de reconnaissance s'il peut s'agit d'un index sur un champ cache
                            '----------------------------------------------------------------------
                            For NbGest = 0 To .Fields.Count() - 1
                                ' Finds the first field of the index whose name starts with
                                ' NomCache. An index with no such field is left alone.
                                If InStr(.Fields(NbGest).name, NomCache) = 1 Then Exit For
                            Next NbGest
                            If NbGest >= .Fields.Count Then GoTo ProchainIndex
                            ' The column suffix times 100 gives the doctor number: "Cache3" gives
                            ' 300. A non-numeric suffix gives 0 through Val.
                            NumIndexASupprimer = CShort(Val(Mid(.Fields(NbGest).name, Len(NomCache) + 1)) * 100)
                            For nNumMed = 1 To TbNumMedecin(0)
                                If NumIndexASupprimer = TbNumMedecin(nNumMed) Then Exit For
                            Next nNumMed
                            ' The index is kept when the number is in the list or is 100, so
                            ' indexes on the Cache1 column always survive.
                            If nNumMed <= TbNumMedecin(0) Or NumIndexASupprimer = 100 Then GoTo ProchainIndex 'on passe au suivant
                            SupprimeIndex(bd, bd.TableDefs(nb_rec).Name, .Name)
ProchainIndex: End With
                    Next i
                    'Suppression de tous les champs commencant par cache
                    '---------------------------------------------------
                    For i = .Fields.Count - 1 To 0 Step -1
                        With .Fields(i)
                            'Essai de reconnaissance s'il peut s'agit d'un champ cache
                            '---------------------------------------------------------
                            If InStr(.Name, NomCache) <> 1 Then GoTo ProchainChamp
                            NumIndexASupprimer = CShort(Val(Mid(.Name, Len(NomCache) + 1)) * 100)
                            For NbGest = 1 To TbNumMedecin(0)
                                If NumIndexASupprimer = TbNumMedecin(NbGest) Then Exit For
                            Next NbGest
                            If NbGest <= TbNumMedecin(0) Or NumIndexASupprimer = 100 Then GoTo ProchainChamp
                            SupprimeChamp(bd, bd.TableDefs(nb_rec).Name, .Name)
ProchainChamp: End With
                    Next i
                End If
prochaine_table: End With
        Next nb_rec

        ' Stores the new list so that the next call with the same doctors exits at the comparison
        ' above.
        OuvertureTable(bd, tbd, "version", 0, False, "")
        EditEnr(tbd, Nothing)
        tbd.Fields(NomCache).Value = ChaineMed
        UpdateEnr(tbd, False)
        tbd.Close() : tbd = Nothing

        EcritureDateFichier(NomCompletBase, InfoDate)
' The early exits land here as well, so they also return True and close the database.
MajCacheDansBase_SortieSansErreur:
        MajCacheDansBase = True
        bd.Close() : bd = Nothing
        Exit Function
MajCacheDansBase_Error:
        ' The error number and description are appended to serr, and MsgDefaut is told through
        ' FlgMsgDefaut whether to show them. The function value stays False.
        serr = serr & CrLf & CrLf & "Erreur n° " & CStr(Err.Number) & CrLf & Err.Description
        MsgDefaut(serr, "", "Erreur MajCacheDansBase", FlgMsgDefaut, True, True, False)
    End Function

    Public Function calcul_num_doc(ByVal num As Integer) As Integer
        ' Pads to at least four digits and drops the first two characters. 1234 gives 34, 12 gives
        ' "0012" and then 12, and 12345 gives 345. This undoes calcul_num_doc_ext.
        calcul_num_doc = Val(Mid(VB6.Format(num, "#0000"), 3))
    End Function

    Public Function calcul_num_doc_ext(ByVal num_classe As Short, ByVal num_doc As Integer) As Integer
        ' Joins a two-digit class to a document number of at least two digits: class 12 and
        ' document 5 give "1205", which is 1205.
        calcul_num_doc_ext = Val(VB6.Format(num_classe, "00") & VB6.Format(num_doc, "#00"))
    End Function

    Public Function calcul_num_var(ByVal num As Integer) As Integer
        ' Pads to at least three digits and drops the first character: 7 gives "007" and then 7,
        ' and 1234 gives 234.
        calcul_num_var = Val(Mid(VB6.Format(num, "#000"), 2))
    End Function

    ''' <summary>
    ''' Moves the selection to the next ("bas") or previous ("haut") '@' marker in a TextBox or
    ''' RichTextBox, wrapping around the text. After two wraps with no marker found, the selection
    ''' is left as it was.
    ''' </summary>
    Public Sub recherche_sep(ByRef Direction As String, ByRef t As Control)
        Dim i, n_cur, n_sep As Short
        Dim txt As String
        Dim nPos1, nPos2 As Integer
        Dim tb As System.Windows.Forms.TextBox = Nothing
        Dim rtb As System.Windows.Forms.RichTextBox = Nothing

        If TypeOf t Is System.Windows.Forms.TextBox Then
            tb = t
        ElseIf TypeOf t Is ATX45Lib.ATX45 Then
            MsgBox("ATX45 n'est plus géré")
            Exit Sub
        ElseIf TypeOf t Is System.Windows.Forms.RichTextBox Then
            rtb = t
        End If
        txt = t.Text
        If txt = "" Then Exit Sub
        Select Case Direction
            Case "bas"
                If TypeOf t Is System.Windows.Forms.TextBox Then
                    n_cur = tb.SelectionStart + 1
                    ' n_cur is the 1-based position of the character at the caret. If that
                    ' character is an '@' that is already selected, the search starts past it so
                    ' the same marker is not found again.
                    If Mid(txt, n_cur, 1) = "@" And tb.SelectionLength = 1 Then n_cur = n_cur + 1
                ElseIf TypeOf t Is System.Windows.Forms.RichTextBox Then
                    n_cur = rtb.SelectionStart + 1
                    If Mid(txt, n_cur, 1) = "@" And rtb.SelectionLength = 1 Then n_cur = n_cur + 1
                End If
                While n_sep <> 2
                    If n_cur > Len(txt) Then n_cur = 1 : n_sep = n_sep + 1
                    ' Checks the character after n_cur, so on exit n_cur is already the 0-based
                    ' index of the '@'. With "ab@cd@" and the caret at 0, it stops at n_cur = 2
                    ' and selects the first '@'.
                    If Mid(txt, n_cur + 1, 1) = "@" Then Exit While
                    n_cur = n_cur + 1
                End While

                If n_sep < 2 Then
                    If TypeOf t Is System.Windows.Forms.TextBox Then
                        tb.SelectionLength = 0
                        tb.SelectionStart = n_cur
                        tb.SelectionLength = 1
                    ElseIf TypeOf t Is System.Windows.Forms.RichTextBox Then
                        rtb.SelectionLength = 0
                        rtb.SelectionStart = n_cur
                        rtb.SelectionLength = 1
                    End If
                End If
            Case "haut"
                If TypeOf t Is System.Windows.Forms.TextBox Then
                    ' Starts two characters before the caret, so a marker that is currently
                    ' selected is skipped. With "ab@cd@" and SelectionStart 5, the scan tests 'c'
                    ' at position 4, then finds '@' at position 3 and selects index 2.
                    n_cur = tb.SelectionStart - 1
                ElseIf TypeOf t Is System.Windows.Forms.RichTextBox Then
                    n_cur = rtb.SelectionStart - 1
                End If
                While n_sep <> 2
                    If n_cur <= 0 Then n_cur = Len(t.Text) : n_sep = n_sep + 1
                    If Mid(txt, n_cur, 1) = "@" Then Exit While
                    n_cur = n_cur - 1
                End While
                If n_sep < 2 Then
                    If TypeOf t Is System.Windows.Forms.TextBox Then
                        tb.SelectionLength = 0
                        tb.SelectionStart = n_cur - 1
                        tb.SelectionLength = 1
                    ElseIf TypeOf t Is System.Windows.Forms.RichTextBox Then
                        rtb.SelectionLength = 0
                        rtb.SelectionStart = n_cur - 1
                        rtb.SelectionLength = 1
                    End If
                End If
        End Select
        ' Only the RichTextBox is scrolled to make the new selection visible.
        If TypeOf t Is System.Windows.Forms.TextBox Then
        ElseIf TypeOf t Is System.Windows.Forms.RichTextBox Then
            rtb.ScrollToCaret()
        End If
    End Sub

    ''' <summary>
    ''' The first record in "num" order receives the serial number and Version_soft, and the last
    ''' receives Sous_Version_soft. When the table has a single record, both writes hit it, so its
    ''' version ends as Sous_Version_soft.
    ''' </summary>
    Public Sub maj_num_serie_version(ByRef db As Database)
        Dim tb_version As Recordset = Nothing
        OuvertureTable(db, tb_version, "version", 0, False, "")
        IndexEnr(tb_version, "num")
        tb_version.MoveFirst()
        EditEnr(tb_version, Nothing)
        'num_serie
        tb_version.Fields("commentaire").Value = num_serie
        tb_version.Fields("version").Value = Version_soft
        UpdateEnr(tb_version, False)
        'sous_version
        If Not tb_version.EOF Then
            tb_version.MoveLast()
            EditEnr(tb_version, Nothing)
            tb_version.Fields("version").Value = Sous_Version_soft
            UpdateEnr(tb_version, False)
        End If
        tb_version.Close() : tb_version = Nothing
    End Sub

    Public Function FlgMedecinRemplacant(ByRef lNumMed As Integer) As Boolean
        ' True when the last two digits are nonzero: 301 gives True, 300 gives False. The doctor
        ' itself is number \ 100, as in MajCacheDansBase.
        FlgMedecinRemplacant = (lNumMed Mod 100) <> 0
    End Function


    ''' <summary>
    ''' Clears both patient counters in every medecin_base record, then stamps the version table of
    ''' each base in turn. Every base is opened with db_exclusif.
    ''' </summary>
    Public Sub maj_num_serie()
        Dim db As Database = Nothing
        Dim tb As Recordset = Nothing
        OuvertureBase(db, NomCompletBaseCom, db_exclusif, False, False, "")
        OuvertureTable(db, tb, "medecin_base", 0, False, "")
        tb.MoveFirst()
        While Not tb.EOF
            EditEnr(tb, Nothing)
            tb.Fields("num_patient").Value = 0
            tb.Fields("num_patient_double").Value = 0
            UpdateEnr(tb, False)
            tb.MoveNext()
        End While
        tb.Close() : tb = Nothing
        db.Close() : db = Nothing

        OuvertureBase(db, NomCompletBaseCom, db_exclusif, False, False, "")
        maj_num_serie_version(db)
        db.Close() : db = Nothing

        OuvertureBase(db, NomCompletBasePat, db_exclusif, False, False, "")
        maj_num_serie_version(db)
        db.Close() : db = Nothing

        OuvertureBase(db, NomCompletBaseConsult, db_exclusif, False, False, "")
        maj_num_serie_version(db)
        db.Close() : db = Nothing

        OuvertureBase(db, NomCompletBaseDocu, db_exclusif, False, False, "")
        maj_num_serie_version(db)
        db.Close() : db = Nothing

        OuvertureBase(db, NomCompletBaseVar, db_exclusif, False, False, "")
        maj_num_serie_version(db)

        If NomCompletBaseLoc <> "" Then
            db.Close() : db = Nothing
            OuvertureBase(db, NomCompletBaseLoc, db_exclusif, False, False, "")
            maj_num_serie_version(db)
        End If

        db.Close() : db = Nothing

        OuvertureBase(db, NomCompletBaseMed, db_exclusif, False, False, "")
        maj_num_serie_version(db)

        ' Error trapping starts here, so only the final close tolerates a failure. Errors in the
        ' earlier steps go back to the caller.
        On Error Resume Next
        db.Close() : db = Nothing
    End Sub

    'Analyse le champ 'confidentiel' de la table 'patient'
    'retourne :  1 si toute une consult être confidentielle
    '           -1 si aucune consult ne doit être affichée
    Public Function maj_confidentiel(ByVal s As String) As Short
        If s <> "" Then
            maj_confidentiel = 1
            color_confidentiel = vbBlue
        Else
            maj_confidentiel = -1
            color_confidentiel = 0
        End If
    End Function

    'Analyse le champ 'disp' de la table 'patient'
    'retourne : -1 si une date est trouvée, 0 sinon
    Public Function maj_carnet(ByVal s As String) As Integer
        Dim t, result, DatePar As String
        Dim res As Short
        res = 0 : t = s
        result = Extr(t, 0)
        result = Extr(t, 0)
        result = Extr(t, 0)
        result = Extr(t, 0)
        DatePar = Extr(t, 0)
        result = Extr(t, 0)
        result = Extr(t, 0)
        result = Extr(t, 0)
        'récupère comm
        result = Extr(t, 0)
        If result <> "" Then DatePar = result
        ' res is only ever 0 or -1 here, so color_carnet ends as vbBlue when a date is found and
        ' vbBlack otherwise. The fifth Extr result is the default date, and a non-empty ninth
        ' result overrides it.
        If IsDate(DatePar) Then res = -1
        Select Case res
            Case -2
                color_carnet = vbMagenta
            Case -1
                color_carnet = vbBlue
            Case 0
                color_carnet = vbBlack
            Case 1
                color_carnet = vbRed
            Case Else
                If flg_debug Then
                    sp_arret(id_arret, "")
                End If
        End Select
        maj_carnet = res
    End Function

    'Remplace les '??' de la date de naissance par '01'
    Public Function complete_date_nais(ByVal Sdate As String) As String
        Dim i As Short
        complete_date_nais = Sdate
        ' An empty date becomes fully unknown and therefore ends as "01/01/0101".
        If complete_date_nais = "" Then complete_date_nais = "??/??/????"
        ' Each replacement keeps the length, so the bound fixed at loop start stays valid.
        ' "??/05/1980" becomes "01/05/1980", and "??/??/????" becomes "01/01/01??" and then
        ' "01/01/0101".
        For i = 1 To Len(complete_date_nais) - 1
            If Mid(complete_date_nais, i, 2) = "??" Then
                complete_date_nais = Mid(complete_date_nais, 1, i - 1) & "01" & Mid(complete_date_nais, i + 2)
            End If
        Next i
    End Function

    Private Sub MajNumConsultDansTable(ByRef NumPatient As Integer, ByRef Numconsult As Integer, ByRef Table As Recordset)
        Dim TableTrav As Recordset = Nothing
        Dim LibDoc As String
        Dim EditOK As Boolean

        ' A clone has its own cursor and index, so the shared recordset keeps its current
        ' position.
        OuvertureTableClone(TableTrav, Table)
        IndexEnr(TableTrav, "num_patient")
        ' Seek lands on the first matching key, and the loop ends at the first record whose key
        ' differs, since records follow the index order.
        SeekEnr(TableTrav, "=", NumPatient, Nothing, Nothing, Nothing, Nothing)
        While (Not TableTrav.EOF) And (Not TableTrav.NoMatch)
            If TableTrav.Fields("num_patient").Value <> NumPatient Then Exit While
            ' The patient's records still on placeholder consultation 1 are attached to
            ' Numconsult.
            If TableTrav.Fields("num_consult").Value = 1 Then
                EditEnr(TableTrav, Nothing)
                TableTrav.Fields("num_consult").Value = Numconsult
                EditOK = False : UpdateEnr(TableTrav, EditOK)
            End If
            TableTrav.MoveNext()
        End While
        ' This second pass must run after the first, so that records just moved to Numconsult
        ' belong to the patient and are not reset. Records of other patients carrying Numconsult
        ' are logged and sent back to 1.
        IndexEnr(TableTrav, "num_consult")
        SeekEnr(TableTrav, "=", Numconsult, Nothing, Nothing, Nothing, Nothing)
        While (Not TableTrav.EOF) And (Not TableTrav.NoMatch)
            If TableTrav.Fields("num_consult").Value <> Numconsult Then Exit While
            If TableTrav.Fields("num_patient").Value <> NumPatient Then
                LibDoc = "MajNumConsultDansTable : document modifié dans : " & TableTrav.Name & " - " & TableTrav.Fields("num").Value & " - " & TableTrav.Fields("num_patient").Value & " - " & TableTrav.Fields("num_consult").Value & CrLf
                AjouteJournal(LibDoc, False)
                EditEnr(TableTrav, Nothing)
                TableTrav.Fields("num_consult").Value = 1
                EditOK = False : UpdateEnr(TableTrav, EditOK)

            End If
            TableTrav.MoveNext()
        End While
        TableTrav.Close() : TableTrav = Nothing
    End Sub

    Public Sub MajNumConsult(ByRef NumPatient As Integer, ByRef Numconsult As Integer)
        ' Consultation 1 is the placeholder itself, so a target of 1 or less would have nothing to
        ' reassign.
        If NumPatient <= 1 Or Numconsult <= 1 Then Exit Sub
        MajNumConsultDansTable(NumPatient, Numconsult, bio)

        MajNumConsultDansTable(NumPatient, Numconsult, dessin)
        MajNumConsultDansTable(NumPatient, Numconsult, docu)
        MajNumConsultDansTable(NumPatient, Numconsult, Feuillet)
        MajNumConsultDansTable(NumPatient, Numconsult, b_image)
    End Sub

End Module
