' Brings an existing DAO database (or, in SQL mode, an ODBC connection) into line with a reference
' database. compare_bd opens both into the shared mydbold and mydbref fields. It then adds missing
' tables and fields, rebuilds tables whose reference fields are larger, and adds missing indexes,
' reporting to the given form controls and a log. The helpers ajout_table, ajout_field,
' modif_table, copy_table and delete_table all act on those shared fields, so they only work while
' compare_bd holds both databases open. majref_bd (reference data in batches) and compact_bd
' (compaction through a temporary copy) are separate steps. Option Compare Text makes the = and
' InStr name tests here case-insensitive.
Option Compare Text

Imports DAO

Module maj_mdb

    ''' <summary>
    ''' Databases opened and closed by copy_table_bd_dif for a copy between two separate files.
    ''' </summary>
    Public mydb1 As DAO.Database
    Public mydb2 As DAO.Database
    ''' <summary>
    ''' Source and destination recordsets of the row-copy routines; each routine opens and closes
    ''' them itself.
    ''' </summary>
    Public mydyna1 As DAO.Recordset
    Public mydyna2 As DAO.Recordset
    ''' <summary>
    ''' Reused by ajout_field, which replaces it with a fresh field object on every call before
    ''' filling it in.
    ''' </summary>
    Public Fdnew As DAO.Field = New DAO.FieldClass
    ''' <summary>
    ''' Table definition built by ajout_table; replaced on each call and appended to mydbold once
    ''' all fields are added.
    ''' </summary>
    Public tnew As DAO.TableDef = New DAO.TableDefClass
    ''' <summary>
    ''' Field objects for the table ajout_table is building; ReDim to 151 slots (0 to 150), which
    ''' caps a copied table at 151 fields.
    ''' </summary>
    Public fdb() As DAO.Field
    ''' <summary>
    ''' Database being updated; opened by compare_bd and used by every helper that adds, copies or
    ''' deletes tables.
    ''' </summary>
    Public mydbold As DAO.Database
    ''' <summary>
    ''' Reference database whose tables, fields and indexes mydbold must end up containing; opened
    ''' by compare_bd.
    ''' </summary>
    Public mydbref As DAO.Database

    Public sqlstr As String
    Public i As Integer

    ''' <summary>
    ''' Options passed to OpenRecordset and Execute; compare_bd sets it to dbSeeChanges only in SQL
    ''' mode, otherwise it keeps its prior value.
    ''' </summary>
    Public dbOptions As Integer
    Public n As Short
    Public vmajbd As Short
    Public vardbold As String
    Public MonNom As String


    ''' <summary>
    ''' Flag used by compare_bd: reset to 0 for each reference table and set True (-1) when any
    ''' table in mydbold matches it, so False afterwards means the table must be created.
    ''' ajout_field and ajout_table have parameters of the same name that hide it.
    ''' </summary>
    Public vtable As Short
    Public WIN_NT As Short
    ''' <summary>
    ''' When True, compare_bd first deletes every index of each non-MSys table in mydbold before
    ''' re-adding the reference indexes.
    ''' </summary>
    Public g_ReIndex As Boolean


    ''' <summary>
    ''' Workspace created by compare_bd in SQL mode only; it opens the ODBC database and wraps the
    ''' index deletion pass in a transaction.
    ''' </summary>
    Public gwsMainWS As Workspace
    ''' <summary>
    ''' Win32 call that writes the temp folder path into lpBuffer and returns the number of
    ''' characters written, or 0 on failure.
    ''' </summary>
    Declare Function GetTempPath Lib "kernel32" _
   Alias "GetTempPathA" _
   (ByVal nBufferLength As Integer, _
   ByVal lpBuffer As String) As Integer

    ''' <summary>
    ''' Returns the system temp folder, always ending in a backslash; if GetTempPath returns 0 the
    ''' result is just "\", which compact_bd's Dir check then replaces with c:\.
    ''' </summary>
    Public Function GetWindowsTempDir() As String

        Dim nChars As Integer
        Dim sTempDir As String
        sTempDir = ""

        ' Make a 1000-byte buffer
        Dim sBuffer As String = Space(1000)

        ' Get the temporary path
        nChars = GetTempPath(1000, sBuffer)
        ' A nonzero count means the buffer holds a path followed by a null terminator and padding
        ' spaces.
        If nChars Then


            ' Cuts the 1000-character buffer at the terminator so the trailing padding is dropped.
            sTempDir = StringFromBuffer(sBuffer)

        End If

        ' Make sure it ends in a backslash.
        If (Right$(sTempDir, 1) <> "\") Then
            sTempDir = sTempDir & "\"
        End If

        Return sTempDir
    End Function
    ''' <summary>
    ''' Reads the buffer without changing it, despite ByRef.
    ''' </summary>
    Public Function StringFromBuffer(ByRef buffer As String) As String
        Dim nFirstNullPos As Integer

        ' This function finds the first 0 character in the
        ' string and returns the string up to that point.
        nFirstNullPos = InStr(buffer, vbNullChar)
        ' E.g. "C:\Temp\" followed by a null char at position 9 gives Left$(buffer, 8) =
        ' "C:\Temp\".
        If nFirstNullPos > 0 Then
            ' If a 0 was found, return everything up to that point.
            StringFromBuffer = Left$(buffer, nFirstNullPos - 1)
        Else
            ' If no 0 was found, return the entire string.
            StringFromBuffer = buffer
        End If
    End Function

    ''' <summary>
    ''' Appends one field to table vtable of mydbold. vtype arrives as a string holding the numeric
    ''' DAO type (compare_bd passes CShort of the reference type) and is converted when assigned.
    ''' With no error handler here, a failure goes to the calling routine's handler.
    ''' </summary>
    Public Sub ajout_field(ByRef vtable As String, ByRef vfield As String, ByRef vtype As String, ByRef vsize As Short, ByRef vattributes As Integer, ByRef vallowZeroLength As Boolean, ByRef ztext As Control, Optional ByRef l_SQL As Boolean = False)

        ztext.Text = ztext.Text & "ajout champ " & vfield & " dans table " & vtable & vbCrLf
        ' Moves the caret of majmdb.Text2 to its end so the newest log line is shown.
        majmdb.Text2.SelectionStart = Len(majmdb.Text2.Text)

        Fdnew = New DAO.FieldClass
        ' The field append runs inside a DBEngine transaction that is committed right after the
        ' append.
        DAODBEngine_definst.BeginTrans()
        Fdnew.Name = vfield
        Fdnew.Type = vtype
        Fdnew.Size = vsize
        Fdnew.Attributes = vattributes
        If l_SQL = False Then
            ' In non-SQL mode a dbLong field with attributes 17 is still added, but a note is
            ' written to majmdb.Text2 that 'compteur' must be added by hand.
            If vtype = DataTypeEnum.dbLong And vattributes = 17 Then
                majmdb.Text2.Text = majmdb.Text2.Text & "vous devrez ajouter 'compteur' dans champ " & vfield & " dans table " & vtable & vbCrLf
            End If
        Else
            ' AllowZeroLength is copied only for text and memo fields and only in SQL mode;
            ' compare_bd sets it on existing non-SQL text fields itself.
            If Fdnew.Type = DataTypeEnum.dbText Or Fdnew.Type = DataTypeEnum.dbMemo Then
                Fdnew.AllowZeroLength = vallowZeroLength
            End If

        End If
        ' Requires mydbold to be open and to already contain vtable.
        mydbold.TableDefs(vtable).Fields.Append(Fdnew)
        DAODBEngine_definst.CommitTrans()
    End Sub
    ''' <summary>
    ''' Creates table vtable in mydbold with a copy of each field definition (name, type, size,
    ''' attributes) of table vtablem in mydbref. Indexes are not copied here; compare_bd's index
    ''' pass adds them.
    ''' </summary>
    Public Sub ajout_table(ByRef vtablem As String, ByRef vtable As String, ByRef ztext As Control, Optional ByRef l_SQL As Boolean = False)
        On Error GoTo gestion_erreur
        Dim i As Integer

        ztext.Text = ztext.Text & "ajout table " & vtable & vbCrLf
        ' Resets the 151-slot field array for this table.
        ReDim fdb(150)
        tnew = New DAO.TableDefClass
        DAODBEngine_definst.BeginTrans()
        tnew.Name = Trim(vtable)
        For i = 0 To mydbref.TableDefs(vtablem).Fields.Count - 1
            ' Indexes 0 to 150 fit, so a table of 151 fields is copied; a 152nd field (i = 151)
            ' rolls the transaction back and nothing is created.
            If i > 150 Then
                MsgBox("Trop de champs dans la table " & vtable)
                DAODBEngine_definst.Rollback()
                Exit Sub

            End If
            fdb(i) = New DAO.FieldClass
            fdb(i).Name = mydbref.TableDefs(vtablem).Fields(i).Name
            fdb(i).Type = mydbref.TableDefs(vtablem).Fields(i).Type
            fdb(i).Size = mydbref.TableDefs(vtablem).Fields(i).Size
            fdb(i).Attributes = mydbref.TableDefs(vtablem).Fields(i).Attributes
            If l_SQL = False Then
                If mydbref.TableDefs(vtablem).Fields(i).Type = DataTypeEnum.dbLong And mydbref.TableDefs(vtablem).Fields(i).Attributes = 17 Then
                    ztext.Text = ztext.Text & "vous devrez ajouter 'compteur' dans champ " & mydbref.TableDefs(vtablem).Fields(i).Name & vbCrLf
                End If
            Else
                If fdb(i).Type = DataTypeEnum.dbText Or fdb(i).Type = DataTypeEnum.dbMemo Then
                    fdb(i).AllowZeroLength = mydbref.TableDefs(vtablem).Fields(i).AllowZeroLength
                End If

            End If
            tnew.Fields.Append(fdb(i))


        Next
        ' i is still 0 after the loop only when the reference table has no fields; the routine
        ' then returns without appending the table.
        If i = 0 Then
            Exit Sub
        End If
        mydbold.TableDefs.Append(tnew)
        DAODBEngine_definst.CommitTrans()
        Exit Sub

' Errors are shown in a message box and added to the log text, then Resume Next continues with the
' statement after the failing one, so later fields are still attempted.
gestion_erreur:
        MsgBox("L'erreur # " & Str(Err.Number) & " a été générée par " _
        & Err.Source & Chr(13) & Err.Description & " lors de " & ztext.Text)
        ztext.Text = ztext.Text & "L'erreur # " & Str(Err.Number) & " a été générée par " _
        & Err.Source & Chr(13) & Err.Description
        Resume Next

    End Sub
    Public Sub majref_bd(ByRef dbr As String, ByRef db As String)
        'la base références est toujours à jour, ainis que la base FISI
        On Error Resume Next
        ' With On Error Resume Next above, any failing step, such as a missing file, is skipped
        ' and the routine keeps going.
        Cursor.Current = Cursors.WaitCursor
        Dim numd As Short
        Dim rstmaj As DAO.TableDef

        Dim MegaDB As Integer

        Dim bdref As DAO.Database
        Dim bdcur As DAO.Database
        ' MegaDB records how many batches of reference data apply; it starts at 130 and is raised
        ' by the presence of marker tables in the reference file.
        MegaDB = 130

        bdref = DAODBEngine_definst.OpenDatabase(dbr)
        bdcur = DAODBEngine_definst.OpenDatabase(db)
        ' Each marker only raises MegaDB, so the final value comes from the latest marker present,
        ' whatever the table order.
        For Each rstmaj In bdref.TableDefs
            If UCase(rstmaj.Name) = "PARAMETRES" Then
                If MegaDB < 140 Then MegaDB = 140
            End If
            If UCase(rstmaj.Name) = "A0T2" Then
                If MegaDB < 160 Then MegaDB = 160
            End If
            If UCase(rstmaj.Name) = "HISTORIQUEMAJ" Then
                If MegaDB < 214 Then MegaDB = 214
            End If

        Next
        ' Both files are opened only to read the table list and are closed before the data copy,
        ' which majbasereference performs from the paths.
        bdref.Close()
        bdcur.Close()
        fMajRef.Show()
        fMajRef.Label1.Text = "Mise à jour de la base de données " & db & vbCrLf & _
        "à partir de la base " & dbr
        Application.DoEvents()
        Application.DoEvents()
        If modetest Then
            MsgBox("Début de la mise à jour des données de référence TransCAM")
        End If
        ' 0 is passed to majbasereference through the shared specialitepspourmajbaseref value,
        ' meaning every specialty.
        specialitepspourmajbaseref = 0 ' toutes les specialités
        ' Batches 0 to 15 always run; batches 16 and up depend on MegaDB.
        For numd = 0 To 15
            majbasereference(dbr, db, fMajRef.Label2, numd)
            fMajRef.Refresh()
        Next
        ' Example: with PARAMETRES and A0T2 but no HISTORIQUEMAJ, MegaDB is 160, so batches 16 to
        ' 21 and 22 to 33 run but batch 34 does not, because 160 > 160 is false.
        If MegaDB > 130 Then
            For numd = 16 To 21
                majbasereference(dbr, db, fMajRef.Label2, numd)
                fMajRef.Refresh()
            Next
        End If
        If MegaDB > 140 Then
            For numd = 22 To 33
                majbasereference(dbr, db, fMajRef.Label2, numd)
                fMajRef.Refresh()
            Next
        End If
        If MegaDB > 160 Then
            For numd = 34 To 34
                majbasereference(dbr, db, fMajRef.Label2, numd)
            Next
        End If
        If modetest Then
            MsgBox("Mise à jour des données de référence TransCAM : OK")
        End If
        fMajRef.Close()
        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Compacts the database at dbr in place: copies it to tmp.mdb in the temp folder, deletes the
    ''' original, compacts the copy back to the original path in dbVersion40 format, then deletes
    ''' the copy.
    ''' </summary>
    Public Sub compact_bd(ByRef dbr As String)

        Dim tmppath As String

        tmppath = GetWindowsTempDir()
        ' Falls back to c:\ when Dir returns nothing for the temp path.
        If Dir(tmppath) = "" Then tmppath = "c:\"
        Cursor.Current = Cursors.WaitCursor
        Compact.Show()
        Compact.Label1.Text = "Base de données " & dbr
        Application.DoEvents()
        Application.DoEvents()
        If modetest = True Then MsgBox("Copie de " & dbr & " vers " & tmppath & "tmp.mdb")
        Application.DoEvents()
        ' The copy must exist before the original is deleted, since it becomes the only source for
        ' the compaction.
        FileCopy(dbr, tmppath & "tmp.mdb")
        If modetest = True Then MsgBox("Copie de " & dbr & " terminée")
        Application.DoEvents()
        ' CompactDatabase writes to a new file, so the original path has to be free before the
        ' call.
        Kill(dbr)
        If modetest = True Then MsgBox("Kill de " & dbr & " terminé")
        Application.DoEvents()

        ' If this call throws, the data remains only in tmp.mdb in the temp folder, because the
        ' original was already deleted.
        DAODBEngine_definst.CompactDatabase(tmppath & "tmp.mdb", dbr, , DatabaseTypeEnum.dbVersion40)
        If modetest = True Then MsgBox("Compact de  " & dbr & " terminé")

        Application.DoEvents()
        Kill(tmppath & "tmp.mdb")
        If modetest = True Then MsgBox("kill de temp terminé ")
        Application.DoEvents()
        Cursor.Current = Cursors.Default
        Compact.Close()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Makes the database at vpathold match the structure of vpathref in three passes: tables and
    ''' fields, optional index removal, then index addition. Returns 0 on success and -1 after any
    ''' trapped error; both paths close the databases and the form.
    ''' </summary>
    Public Function compare_bd(ByRef vpathref As String, ByRef vpathold As String, ByRef ecran As Form, ByRef zonetexte As Control, ByRef zonegauge As ProgressBar, ByRef zonemessage As Control, Optional ByRef l_SQL As Boolean = False)
        Dim tftbdef As DAO.TableDef
        Dim tftbdef2 As DAO.TableDef
        Dim v1 As Object
        Dim j As Short
        Dim erreur As Short
        Dim Index As DAO.Index
        Dim fld2 As Short
        Dim fld3 As Short
        Dim exist_fld As Short
        Dim changefldsize As Short
        Dim vfield As String
        Dim tmp As String
        Dim k As Integer
        Dim kkk As Short
        Dim p As Integer
        Dim iref As Integer
        Dim iold As Integer
        Dim ip As Integer
        Dim index_trouve As Short
        Dim OldTableName As String
        Dim NewTableName As String

        Dim vtable2 As String
        Dim tdefOld As TableDef = New TableDefClass
        On Error GoTo gestion_erreur
        zonetexte.Text = ""
        ecran.Show()
        ecran.Text = "Traitement de " & vpathold
        ' In SQL mode vpathold is an ODBC connect string rather than a file path, and it is opened
        ' through a workspace created as admin.
        If l_SQL Then
            DAODBEngine_definst.IniPath =
 "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\Microsoft Visual " &
 "Basic AddIns\" & My.Application.Info.Title
            DAODBEngine_definst.DefaultUser = "admin"
            DAODBEngine_definst.DefaultPassword = Nothing

            ' Connexion à ODBC avec des ID utilisateur différents
            On Error GoTo gestion_erreur
            gwsMainWS = DAODBEngine_definst.CreateWorkspace("MainWS", "admin", Nothing)


            ' dbSeeChanges is then passed by the helpers to OpenRecordset and Execute for the ODBC
            ' tables.
            dbOptions = RecordsetOptionEnum.dbSeeChanges
            Dim strConnect As String = New String(" ", 2048)
            strConnect = vpathold
            ' An empty database name with a connect string opens the ODBC source given by
            ' vpathold.
            mydbold = gwsMainWS.OpenDatabase("", 0, 0, strConnect)


        Else
            mydbold = DAODBEngine_definst.OpenDatabase(vpathold, False, False)
        End If
            ' The reference database is always a DAO file opened by path, in both modes.
            mydbref = DAODBEngine_definst.OpenDatabase(vpathref, False, False)

            ' One step of 100 per table; e.g. 11 reference tables give a maximum of 1000. Steps
            ' are only taken while they stay below the maximum, and the bar is set to full at the
            ' end.
            zonegauge.Maximum = (mydbref.TableDefs.Count - 1) * 100
            zonegauge.Value = 0


            OldTableName = ""
            NewTableName = ""

            ' Pass 1: for each reference table, update the matching tables of mydbold or create
            ' the table when none matches.
            For v1 = 0 To (mydbref.TableDefs.Count - 1)
            If mydbref.TableDefs(v1).Name <> "Table des erreurs" Then
                zonemessage.Text = mydbref.TableDefs(v1).Name
                ecran.Refresh()
                Application.DoEvents()
                ' Names starting with MSys are skipped in both databases.
                If Left(mydbref.TableDefs(v1).Name, 4) <> "MSys" Then
                    vtable = 0
                    If l_SQL Then
                        vtable2 = "dbo." & mydbref.TableDefs(v1).Name
                    Else
                        vtable2 = mydbref.TableDefs(v1).Name
                    End If
                    fld3 = Len(vtable2)
                    ' Clears any tempo table left by an earlier modif_table before this table is
                    ' processed.
                    delete_table("tempo", tmp)
                    ' An old table matches when its name equals the reference name (with "dbo."
                    ' prefixed in SQL mode) or begins with that name plus "_", so one reference
                    ' table can update several old tables.
                    For j = 0 To (mydbold.TableDefs.Count - 1)
                        Application.DoEvents()
                        fld2 = Len(mydbold.TableDefs(j).Name)
                        OldTableName = mydbold.TableDefs(j).Name
                    If OldTableName <> "Table des erreurs" Then
                        If l_SQL Then
                            ' E.g. for reference "Client", "Client" and "Client_old" match but
                            ' "ClientX" does not; the prefix test only applies when the old name
                            ' is longer.
                            If fld2 > fld3 Then
                                kkk = ((mydbold.TableDefs(j).Name = "dbo." & mydbref.TableDefs(v1).Name) Or (Left(mydbold.TableDefs(j).Name, fld3 + 1) = vtable2 & "_"))
                            Else
                                kkk = (mydbold.TableDefs(j).Name = "dbo." & mydbref.TableDefs(v1).Name)
                            End If
                        Else
                            If fld2 > fld3 Then
                                kkk = ((mydbold.TableDefs(j).Name = mydbref.TableDefs(v1).Name) Or (Left(mydbold.TableDefs(j).Name, fld3 + 1) = vtable2 & "_"))
                            Else
                        kkk = (mydbold.TableDefs(j).Name = mydbref.TableDefs(v1).Name)
                    End If
                        End If
                    ' For a matching table every reference field is looked up by name,
                    ' case-insensitively, among the old table's fields.
                    If kkk Then
                        vtable = True
                        For p = 0 To (mydbref.TableDefs(mydbref.TableDefs(v1).Name).Fields.Count - 1)
                            'recherche champ existe dans table
                            exist_fld = False
                            For k = 0 To (mydbold.TableDefs(OldTableName).Fields.Count - 1)
                                If UCase(mydbold.TableDefs(OldTableName).Fields(k).Name) = UCase(mydbref.TableDefs(mydbref.TableDefs(v1).Name).Fields(p).Name) Then
                                    exist_fld = True
                                    changefldsize = False
                                    ' A larger reference size triggers a rebuild of the table; a
                                    ' smaller or equal size leaves the field as it is.
                                    If Val(mydbref.TableDefs(mydbref.TableDefs(v1).Name).Fields(p).Size) > Val(mydbold.TableDefs(OldTableName).Fields(k).Size) Then


                                    changefldsize = True
                                End If
                                If UCase(mydbref.TableDefs(mydbref.TableDefs(v1).Name).Fields(p).Name) = "INS-C" Then
                                    p = p
                                End If
                                ' In non-SQL mode existing fields of type 10 or 12 are made to
                                ' allow zero-length values.
                                If l_SQL = False Then
                                    If Val(mydbold.TableDefs(OldTableName).Fields(k).Type) = 10 Or Val(mydbold.TableDefs(OldTableName).Fields(k).Type) = 12 Then
                                        If Not (mydbold.TableDefs(OldTableName).Fields(k).AllowZeroLength = True) Then
                                            mydbold.TableDefs(OldTableName).Fields(k).AllowZeroLength = True

                                        End If
                                    End If
                                End If
                                    ' modif_table rebuilds the table under the reference name,
                                    ' then the table list is reloaded so later lookups see the new
                                    ' definition.
                                    If changefldsize Then
                                        NewTableName = Trim(mydbref.TableDefs(v1).Name)
                                        modif_table(NewTableName, zonetexte)
                                        mydbold.TableDefs.Refresh()
                                        k = 0
                                    End If

                                    Exit For
                                End If
                            Next k
                            ' A reference field with no name match is added to the old table, with
                            ' type, size, attributes and zero-length setting taken from the
                            ' reference.
                            If exist_fld = False Then
                                NewTableName = Trim(OldTableName)
                                tmp = Trim(mydbref.TableDefs(mydbref.TableDefs(v1).Name).Fields(p).Name)
                                ' The numeric field type is passed as a string, which ajout_field
                                ' converts back when assigning the field type.
                                vfield = Trim(CShort(mydbref.TableDefs(mydbref.TableDefs(v1).Name).Fields(p).Type))
                                Dim vsize As Short = Val(mydbref.TableDefs(mydbref.TableDefs(v1).Name).Fields(p).Size)
                                Dim vattrib As Integer = Val(mydbref.TableDefs(mydbref.TableDefs(v1).Name).Fields(p).Attributes)
                                Dim vallowzeroLen As Boolean = mydbref.TableDefs(mydbref.TableDefs(v1).Name).Fields(p).AllowZeroLength
                                ajout_field(NewTableName, tmp, vfield, vsize, vattrib, vallowzeroLen, zonetexte, l_SQL)
                            End If
                        Next p
                    End If
                End If
                    If (zonegauge.Value + 100) < zonegauge.Maximum Then
                        zonegauge.Value = zonegauge.Value + 100
                    End If
                Next j
                ' No old table matched, so the reference table is created under vtable2, which
                ' carries the "dbo." prefix in SQL mode.
                If vtable = False Then
                    vfield = Trim(mydbref.TableDefs(mydbref.TableDefs(v1).Name).Name)
                    tmp = Trim(vtable2)
                    ajout_table(vfield, tmp, zonetexte, l_SQL)
                End If
            End If
            End If
            Next v1
        Dim vindex As String = ""
        mydbref.TableDefs.Refresh()
        mydbold.TableDefs.Refresh()
        ' Pass 2: every index of each non-MSys table is deleted, last index first.
        If g_ReIndex = True Then
            ' suppression index non référencés dans base originale Transcam
            If l_SQL Then gwsMainWS.BeginTrans()
            For j = 0 To (mydbold.TableDefs.Count - 1)
            Application.DoEvents()
            If Left(mydbold.TableDefs(j).Name, 4) <> "MSys" Then
                tftbdef2 = mydbold.TableDefs.Item(mydbold.TableDefs(j).Name)
                Do While tftbdef2.Indexes.Count > 0
                    ' vindex holds the last index deleted; seeing the same name again at the end
                    ' of the list means the delete did not remove it, so the loop stops for this
                    ' table instead of repeating forever.
                    If vindex = tftbdef2.Indexes(tftbdef2.Indexes.Count - 1).Name & " dans " & mydbold.TableDefs(j).Name Then
                        MsgBox("Impossible de supprimer l'index " & vindex & vbCrLf & "Passage à la table suivante.")
                        zonetexte.Text = zonetexte.Text & "### Impossible de supprimer l'index " & vindex & vbCrLf
                        Exit Do
                    End If
                    vindex = tftbdef2.Indexes(tftbdef2.Indexes.Count - 1).Name & " dans " & mydbold.TableDefs(j).Name
                    tftbdef2.Indexes.Delete(tftbdef2.Indexes(tftbdef2.Indexes.Count - 1).Name)
                    zonetexte.Text = zonetexte.Text & "Suppression de l'index " & vindex & vbCrLf
                Loop
            End If
            Next j
            ' In SQL mode the deletions are committed as one workspace transaction.
            If l_SQL Then gwsMainWS.CommitTrans()
        End If


        '  modif et ajout index dans tous les cas
        For v1 = 0 To (mydbref.TableDefs.Count - 1)
            ' Pass 3 runs whatever g_ReIndex is: each reference index missing from a matching old
            ' table is created there, with tables matched by the same name rule as pass 1.
            Application.DoEvents()
            zonemessage.Text = mydbref.TableDefs.Item(v1).Name
            zonemessage.Text = "Contrôle index table : " & mydbref.TableDefs.Item(v1).Name
            If Left(mydbref.TableDefs(v1).Name, 4) <> "MSys" Then
                erreur = False
                If l_SQL Then
                    vtable2 = "dbo." & mydbref.TableDefs(v1).Name
                Else
                    vtable2 = mydbref.TableDefs(v1).Name

                End If

                fld3 = Len(vtable2)
                For j = 0 To (mydbold.TableDefs.Count - 1)
                    fld2 = Len(mydbold.TableDefs(j).Name)
                    OldTableName = mydbold.TableDefs(j).Name
                    If l_SQL Then
                        If fld2 > fld3 Then
                        kkk = ((mydbold.TableDefs(j).Name = "dbo." & mydbref.TableDefs(v1).Name) Or _
                                (Left(mydbold.TableDefs(j).Name, fld3 + 1) = vtable2 & "_"))
                    Else
                        kkk = (mydbold.TableDefs(j).Name = "dbo." & mydbref.TableDefs(v1).Name)
                    End If
                    Else
                        If fld2 > fld3 Then
                            kkk = ((mydbold.TableDefs(j).Name = mydbref.TableDefs(v1).Name) Or _
                                        (Left(mydbold.TableDefs(j).Name, fld3 + 1) = vtable2 & "_"))
                        Else
                            kkk = (mydbold.TableDefs(j).Name = mydbref.TableDefs(v1).Name)
                        End If
                    End If
                    If kkk = True Then
                            tdefOld = mydbref.TableDefs.Item(mydbref.TableDefs(v1).Name)
                            tftbdef = mydbold.TableDefs.Item(mydbold.TableDefs(j).Name)
                            For iref = 0 To tdefOld.Indexes.Count - 1
                                index_trouve = 0
                                For iold = 0 To tftbdef.Indexes.Count - 1
                                    ' And binds tighter than Or, so an index counts as present
                                    ' when its name equals the reference name, PRIMARYKEY
                                    ' included; with Option Compare Text both branches ignore
                                    ' case.
                                    If UCase(tdefOld.Indexes(iref).Name) = UCase(tftbdef.Indexes(iold).Name) And UCase(tftbdef.Indexes(iold).Name) <> "PRIMARYKEY" Or _
                                        tdefOld.Indexes(iref).Name = tftbdef.Indexes(iold).Name And UCase(tftbdef.Indexes(iold).Name) = "PRIMARYKEY" Then
                                        index_trouve = -1

                                        Exit For
                                    End If
                                Next
                                ' The new index takes its fields from the reference index before
                                ' its flags are set and it is appended.
                                If index_trouve = 0 Then
                                    zonetexte.Text = zonetexte.Text & "ajout index " & tdefOld.Indexes(iref).Name & " dans " & OldTableName & vbCrLf
                                    Index = tftbdef.CreateIndex(tdefOld.Indexes(iref).Name)
                                    Index.Fields = tdefOld.Indexes(iref).Fields
                                    ' In non-SQL mode an existing primary index is deleted first,
                                    ' since a table keeps a single primary index, and the new one
                                    ' is marked primary.
                                    If tdefOld.Indexes(iref).Primary Then
                                        For ip = 0 To tftbdef.Indexes.Count - 1
                                            If l_SQL = False Then
                                                If tftbdef.Indexes(ip).Primary Then
                                                    tftbdef.Indexes.Delete(tftbdef.Indexes(ip).Name)
                                                    Exit For
                                                End If
                                            End If

                                        Next
                                        If l_SQL = False Then
                                            Index.Primary = IIf(tdefOld.Indexes(iref).Primary, True, False)
                                        End If
                                    End If
                                    Index.Unique = IIf(tdefOld.Indexes(iref).Unique, True, False)
                                    ' Required, IgnoreNulls and Clustered are copied except on a
                                    ' primary index in SQL mode.
                                    If l_SQL = False Or tdefOld.Indexes(iref).Primary = False Then
                                        Index.Required = IIf(tdefOld.Indexes(iref).Required, True, False)
                                        Index.IgnoreNulls = IIf(tdefOld.Indexes(iref).IgnoreNulls, True, False)
                                        Index.Clustered = IIf(tdefOld.Indexes(iref).Clustered, True, False)
                                    End If
                                    tftbdef.Indexes.Append(Index)
                                End If
                            Next iref
                        End If
                        Next j
                End If
                If (zonegauge.Value + 100) < zonegauge.Maximum Then
                    zonegauge.Value = zonegauge.Value + 100
                End If
        Next v1
        ' Full bar on completion, since the steps above never reach the maximum.
        zonegauge.Value = zonegauge.Maximum
        mydbold.Close()
        mydbref.Close()
        If l_SQL Then gwsMainWS.Close()
        Cursor.Current = Cursors.Default
        ' The accumulated text of zonetexte becomes the log body; an empty text is logged as no
        ' modification.
        tmp = zonetexte.Text
        writelog(tmp)
        tmp = "Base de référence : " & vpathref
        fcOutils.Log(tmp)
        tmp = "Base mise à jour  : " & vpathold
        fcOutils.Log(tmp)
        ecran.Close()
        Return (0)
' Any trapped error reports its number, logs it and jumps to the cleanup below instead of
' continuing the update.
gestion_erreur:
        MsgBox("Une erreur " & Err.Number & " s'est produite pendant la mise à jour de la base." & vbCrLf & "Supprimer le répertoire et relancer à nouveau l'installation.", MsgBoxStyle.Critical, "Attention")
        tmp = "Erreur " & Err.Number & " (" & ErrorToString() & ")"
        writelog(tmp)
        Resume Resume_traitement

' Cleanup ignores its own errors, so closing a database that was never opened does not stop the -1
' return.
Resume_traitement:
        On Error Resume Next
        mydbold.Close()
        mydbref.Close()
        If l_SQL Then gwsMainWS.Close()
        ecran.Close()


        Return (-1)
    End Function

    ''' <summary>
    ''' Copies every row of vtable1 into vtable2, both in mydbold, column by column using vtable1's
    ''' field names, so vtable2 must contain each of those fields.
    ''' </summary>
    Public Sub copy_table(ByRef vtable1 As String, ByRef vtable2 As String, ByRef ztext As Object)
        Dim sqlstr As String

        sqlstr = "SELECT *  FROM " & vtable1
        mydyna1 = mydbold.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' BOF and EOF are both true only for an empty table, in which case nothing is opened or
        ' copied.
        If mydyna1.EOF And mydyna1.BOF Then
            'la table est vide
        Else
            mydyna1.MoveLast()
            sqlstr = "SELECT *  FROM " & vtable2
            mydyna2 = mydbold.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            mydyna1.MoveFirst()
            Do Until mydyna1.EOF 'remplissage table temp
                ' Each row is added and committed in its own transaction, so rows copied before a
                ' failure stay in vtable2.
                DAODBEngine_definst.BeginTrans() ' ouverture transaction locale
                mydyna2.AddNew()
                For i As Integer = 0 To (mydbold.TableDefs(vtable1).Fields.Count - 1)
                    mydyna2.Fields(mydbold.TableDefs(vtable1).Fields(i).Name).Value = mydyna1.Fields(mydbold.TableDefs(vtable1).Fields(i).Name).Value
                Next i
                Try
                    mydyna2.Update(UpdateTypeEnum.dbUpdateRegular, False)
                    DAODBEngine_definst.CommitTrans() ' validation transaction locale
                Catch
                    ' A failing row is rolled back, both recordsets are closed and the error is
                    ' rethrown to the caller.
                    DAODBEngine_definst.Rollback()
                    mydyna2.Close()
                    mydyna1.Close()
                    Throw
                End Try
                mydyna1.MoveNext()
            Loop
            mydyna2.Close()
        End If
        mydyna1.Close()
    End Sub
    ''' <summary>
    ''' Same row copy as copy_table, but from vtable1 in file bd1 to vtable2 in file bd2, opening
    ''' and closing both databases itself.
    ''' </summary>
    Public Sub copy_table_bd_dif(ByRef bd1 As String, ByRef bd2 As String, ByRef vtable1 As String, ByRef vtable2 As String)
        mydb1 = DAODBEngine_definst.OpenDatabase(bd1)
        sqlstr = "SELECT *  FROM " & vtable1
        mydyna1 = mydb1.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If mydyna1.EOF And mydyna1.BOF Then
            'la table est vide
        Else
            mydyna1.MoveLast()

            mydb2 = DAODBEngine_definst.OpenDatabase(bd2)
            sqlstr = "SELECT *  FROM " & vtable2
            mydyna2 = mydb2.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

            mydyna1.MoveFirst()
            Do Until mydyna1.EOF 'remplissage table temp
                DAODBEngine_definst.BeginTrans() ' ouverture transaction locale
                mydyna2.AddNew()
                For i = 0 To (mydb1.TableDefs(vtable1).Fields.Count - 1)
                    mydyna2.Fields(mydb1.TableDefs(vtable1).Fields(i).Name).Value = mydyna1.Fields(mydb1.TableDefs(vtable1).Fields(i).Name).Value
                Next i
                Try
                    mydyna2.Update(UpdateTypeEnum.dbUpdateRegular, False)
                    DAODBEngine_definst.CommitTrans() ' validation transaction locale
                Catch
                    DAODBEngine_definst.Rollback()
                    mydb2.Close()
                    mydb1.Close()
                    Throw
                End Try
                ' Lets the user interface repaint between rows during a long copy.
                System.Windows.Forms.Application.DoEvents()
                mydyna1.MoveNext()
            Loop
            mydyna2.Close()
            mydb2.Close()
        End If
        mydyna1.Close()
        mydb1.Close()
    End Sub
    ''' <summary>
    ''' vPath is joined directly to vdb, so it must end with a path separator; a missing file is
    ''' left alone.
    ''' </summary>
    Public Sub delete_db(ByRef vPath As String, ByRef vdb As String)
        ' effacement du fichier database si il existe

        If Dir(vPath & vdb) <> "" Then
            Kill(vPath & vdb)
        End If
    End Sub

    ''' <summary>
    ''' Deletes table vtable from mydbold if present and adds a log line to ztext, which may be a
    ''' String or a control with a text property.
    ''' </summary>
    Public Sub delete_table(ByRef vtable As String, ByRef ztext As Object)
        Dim j As Integer
        Dim vtabname As String
        Dim kk As Short = -1
        On Error GoTo gestion_erreur


        For j = 0 To (mydbold.TableDefs.Count - 1)
            vtabname = mydbold.TableDefs(j).Name
            ' The name test is case-insensitive under Option Compare Text, and only the first
            ' match is deleted.
            If vtabname = vtable Then
                DAODBEngine_definst.BeginTrans()
                mydbold.TableDefs.Delete(vtable)
                DAODBEngine_definst.CommitTrans()
                Exit For
            End If
        Next
        ' No log line is written for tempo; for other names the line is written even when no table
        ' of that name existed, unless an error cleared kk.
        If vtable <> "tempo" Then
            If TypeOf ztext Is String Then
                If kk Then ztext = ztext & "supprime table " & vtable & vbCrLf
            Else
                If kk Then ztext.text = ztext.text & "supprime table " & vtable & vbCrLf
            End If
        End If
        Exit Sub
' Any error sets kk to 0, which suppresses the log line, and execution resumes with the next
' statement.
gestion_erreur:
        kk = 0
        Resume Next
    End Sub
    ''' <summary>
    ''' SQL-mode table removal: runs DROP TABLE on vtable, deletes each TableDef whose name contains
    ''' "tempo", then creates and drops a tempo table through a TableDef, a QueryDef and direct
    ''' Execute calls.
    ''' </summary>
    Public Sub delete_table_SQL(ByRef vtable As String, ByRef ztext As Object)

        Dim qdf As DAO.QueryDef
        Dim vtabname As String
        Dim tdef As DAO.TableDef
        Dim tdefnew As DAO.TableDef = New DAO.TableDefClass


        Dim kk As Short = -1
        On Error GoTo gestion_erreur

        ' With the handler below, a failing statement only clears kk and the following statements
        ' still run.
        Dim sqlstr = "DROP TABLE " & vtable
        mydbold.Execute(sqlstr, dbOptions)

        'supression table TEMPO
        DAODBEngine_definst.BeginTrans()
        ' Walks backwards so deleting a table does not shift the positions of tables not yet
        ' visited.
        For j As Integer = mydbold.TableDefs.Count - 1 To 0 Step -1
            vtabname = mydbold.TableDefs(j).Name
            If InStr(1, vtabname, "tempo", vbTextCompare) Then
                mydbold.TableDefs.Delete(vtabname)
            End If
        Next
        DAODBEngine_definst.CommitTrans()

        ' Creates dbo.tempo with a single integer column col1.
        tdefnew = New DAO.TableDefClass
        tdefnew.Name = "dbo.tempo"
        tdefnew.Fields.Append(tdefnew.CreateField("col1", DataTypeEnum.dbInteger))
        mydbold.TableDefs.Append(tdefnew)



        ' An empty name makes a temporary query definition that is not saved in the database.
        qdf = mydbold.CreateQueryDef("")


        ' Set the SQL property and execute the query.
        qdf.SQL = "CREATE TABLE tempo (col1 int null);"
        MsgBox(qdf.SQL)
        qdf.Execute("CREATE TABLE tempo (col1 int null);")
        qdf.Close()
        mydbold.Execute("CREATE TABLE tempo (col1 int null);")
        mydbold.Execute("DROP TABLE [tempo];")

        If vtable <> "tempo" Then
            If TypeOf ztext Is String Then
                If kk Then ztext = ztext & "supprime table " & vtable & vbCrLf
            Else
                If kk Then ztext.text = ztext.text & "supprime table " & vtable & vbCrLf
            End If
        End If
        Exit Sub
gestion_erreur:
        kk = 0
        Resume Next
    End Sub


    ''' <summary>
    ''' Deletes c:\maj.log before appending, so the file ends up holding only this text; file number
    ''' 1 is used.
    ''' </summary>
    Public Sub filelog(ByRef ztext)
        If Dir("c:\maj.log") <> "" Then
            Kill("c:\maj.log")
        End If
        FileOpen(1, "c:\maj.log", OpenMode.Append)
        PrintLine(1, ztext)
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Always logs a start line with the application's major, minor and revision numbers, then
    ''' either txt or a no-change line when txt is empty.
    ''' </summary>
    Public Sub writelog(ByRef txt As String)
        Dim tmplog As String
        tmplog = "Démarrage de la mise à jour de la base de données version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
        fcOutils.Log(tmplog)
        If Len(txt) = 0 Then
            tmplog = "Aucune modification effectuée dans la base de données"
            fcOutils.Log(tmplog)
    Else
            fcOutils.Log(txt)
    End If

    End Sub

    ''' <summary>
    ''' Rebuilds table vtref in mydbold with the reference definition: tempo is created from
    ''' mydbref's vtref, the old rows are copied in, vtref is deleted and then recreated from tempo.
    ''' The order matters, since the rows live only in tempo between the delete and the SELECT INTO.
    ''' </summary>
    Public Sub modif_table(ByRef vtref As String, ByRef ztext As Control)
        delete_table(Trim("tempo"), ztext)      'dbold
        ajout_table(Trim(vtref), Trim("tempo"), ztext)  'dbref
        copy_table(Trim(vtref), Trim("tempo"), ztext)       'dbref->dbold
        ztext.Text = ztext.Text & "copie des données " & vtref & " dans tempo" & vbCrLf
        delete_table(Trim(vtref), ztext)            'dbold
        ' SELECT INTO builds the new table from tempo's columns only, so its indexes come from
        ' compare_bd's later index pass.
        sqlstr = "SELECT * INTO  " & vtref & " FROM TEMPO"
    mydbold.Execute(sqlstr, dbOptions)
    ztext.Text = ztext.Text & "recréation de table " & vtref & " à partir de tempo" & vbCrLf
    delete_table(Trim("tempo"), ztext)      'dbold
    Cursor.Current = Cursors.Default
    End Sub

End Module
