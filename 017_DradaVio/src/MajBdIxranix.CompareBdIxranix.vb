' Brings an older database's schema up to the level of a reference Access database, and provides a
' helper that copies rows between tables of the older database. compare_bd_ixranix opens the older
' database either by path or, in SQL mode, through a DAO workspace and a connect string. It then
' makes two passes over the reference tables: the first adds missing tables and fields and
' reconciles field sizes, and the second copies missing indexes. All routines share the
' module-level mydbold and mydbref handles, so copy_table only works while mydbold is open. Option
' Compare Text makes every = and Left comparison here case-insensitive, and the table-name
' matching relies on that.
Option Compare Text
Partial Module MajBdIxranix

    ''' <summary>
    ''' Progress goes to the majmdb form: Text1 shows the table being processed, and Text2 collects
    ''' index errors and is written to the logs. On an error other than a duplicate index, both
    ''' databases are closed and IxraNix.Errk is set to 1; the normal path exits before that label.
    ''' </summary>
    Sub compare_bd_ixranix(ByRef vpathref As String, ByRef vpathold As String, Optional ByRef l_SQL As Boolean = False)

        Dim chemin As String
        Dim NomBase As String
        Dim db As DAO.Database
        Dim newtable As DAO.TableDef
        Dim oldtable As DAO.TableDef
        Dim mytable1 As New DAO.TableDef
        Dim mytable2 As DAO.TableDef
        Dim mytable3 As DAO.TableDef
        Dim avant, l1, l2 As Short
        Dim vt1, vt2, vt3, vt4 As String
        Dim y, xold As Short
        Dim x, w As Object
        Dim z As Integer
        Dim N0 As Integer
        Dim s As String
        Dim x9999 As String
        Dim vouinon As Object
        Dim ixold, ix, vouinon1 As Object
        Dim s1, s2 As String
        Dim myfield As DAO.Field
        Dim c, vpos, apres, vinfo As String
        Dim vform As Form
        My.Forms.majmdb.Text1.Text = ""
        On Error GoTo GestionErr

        If l_SQL = True Then
            ' SQL mode reads engine settings from a per-application registry key under
            ' HKEY_CURRENT_USER and opens a workspace as admin with an empty password. The target
            ' comes from IxraNix.SQL_String rather than from vpathold.
            DAODBEngine_definst.IniPath = "HKEY_CURRENT_USER\Software\VB and VBA Program Settings\Microsoft Visual Basic AddIns\" & My.Application.Info.Title
            DAODBEngine_definst.DefaultUser = "admin"
            DAODBEngine_definst.DefaultPassword = vbNullString
            gwsMainWS = DAODBEngine_definst.CreateWorkspace("MainWS", "admin", Nothing)
            ' dbSeeChanges is stored in dbOptions, which copy_table later passes when it opens its
            ' dynasets.
            maj_mdb.dbOptions = DAO.RecordsetOptionEnum.dbSeeChanges                  'AVOIR UNE MODIF EN CELE D UN AUTRE POSTE
            Dim sSQL As String
            sSQL = New String(" ", 2048)
            sSQL = IxraNix.SQL_String
            mydbold = gwsMainWS.OpenDatabase("", 0, 0, sSQL)
        Else
            mydbold = DAODBEngine_definst.OpenDatabase(vpathold, False, False)
        End If

        mydbref = DAODBEngine_definst.OpenDatabase(vpathref, False, False)
        My.Forms.majmdb.Gauge1.Maximum = (mydbref.TableDefs.Count - 1) * 100
        Dim vtempo As String
        My.Forms.majmdb.Gauge1.Value = 0
        Dim x_ As New List(Of String)
        ' Reference names are snapshotted into a list, so the loop walks a fixed set even while
        ' tables are added elsewhere.
        For Each TableDef1 As DAO.TableDef In mydbref.TableDefs
            x_.Add(TableDef1.Name)
        Next
        For Each s In x_
            My.Forms.majmdb.Text1.Text = s
            My.Forms.majmdb.Refresh()
            ' Tables whose names start with "MSys" are skipped here and in the index pass.
            If Left(s, 4) = "MSys" Then GoTo VaySuivant
            vtable = 0
            Dim maj As String
            maj = s
            If l_SQL = True Then
                ' In SQL mode the old tables carry a schema prefix, so "Client" is matched as
                ' "dbo.Client" and avant becomes 10 instead of 6.
                maj = "dbo." + maj
            End If
            avant = Len(maj)
            vtempo = "tempo"
            Call delete_table(vtempo)
            ' This list is rebuilt for each reference table, so it reflects the old database's
            ' TableDefs at that moment.
            Dim y_ As New List(Of String)
            For Each TableDef2 As DAO.TableDef In mydbold.TableDefs
                y_.Add(TableDef2.Name)
            Next
            For Each s1 In y_
                l2 = Len(s1)
                s2 = s1
                x9999 = ""
                ' An old table matches on an exact name or on the name followed by "_". For
                ' example, with maj "Client" (avant 6), "Client_A" matches because Left(s2, 7) =
                ' "Client_", but "Clients" does not. Names no longer than maj can only match
                ' exactly.
                If l2 > avant Then
                    y = (s2 = maj Or Left(s2, avant + 1) = maj & "_")
                    If Left(s2, avant + 1) = maj & "_" Then
                        x9999 = Right(s2, 4)
                    End If
                Else
                    y = (s2 = maj)
                End If
                If y Then
                    vtable = -1
                    ' For each reference field, the matched old table is searched for a field of
                    ' the same name, compared in upper case.
                    For ix = 0 To mydbref.TableDefs(s).Fields.Count - 1
                        vouinon = False
                        For ixold = 0 To mydbold.TableDefs(s2).Fields.Count - 1
                            If UCase(mydbold.TableDefs(s2).Fields(ixold).Name) = UCase(mydbref.TableDefs(s).Fields(ix).Name) Then
                                vouinon = True
                                vouinon1 = False
                                ' Sizes are compared numerically through Val. A reference size of
                                ' 50 against an old size of 20 triggers modif_table, and the
                                ' TableDefs are then refreshed so the following lookups see the
                                ' changed table.
                                If Val(mydbref.TableDefs(s).Fields(ix).Size) > Val(mydbold.TableDefs(s2).Fields(ixold).Size) Then
                                    vouinon1 = True
                                End If
                                If vouinon1 Then
                                    Call modif_table(Trim(s), Trim(s2))
                                    mydbold.TableDefs.Refresh()
                                    ixold = 0
                                End If
                                ' Only in Access mode, text and memo fields in the old table are
                                ' switched to accept zero-length strings.
                                If l_SQL = False Then
                                    If Val(mydbold.TableDefs(s2).Fields(mydbref.TableDefs(s).Fields(ix).Name).Type) = DAO.DataTypeEnum.dbText Or Val(mydbold.TableDefs(s2).Fields(mydbref.TableDefs(s).Fields(ix).Name).Type) = DAO.DataTypeEnum.dbMemo Then
                                        If mydbold.TableDefs(s2).Fields(mydbref.TableDefs(s).Fields(ix).Name).AllowZeroLength = 0 Then
                                            mydbold.TableDefs(s2).Fields(mydbref.TableDefs(s).Fields(ix).Name).AllowZeroLength = True
                                        End If
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                        ' No same-named field exists in the old table, so the reference field's
                        ' name, type, Size (passed as vtype), Attributes (passed as vtail) and
                        ' AllowZeroLength are handed to ajout_field for the old table s2.
                        If Not vouinon Then
                            vtempo = Trim(s2)
                            Dim Noms, Noms1, typ As String
                            Dim vtype As Short
                            Dim vtail As Integer
                            Dim vz As Boolean
                            Noms = Trim(mydbref.TableDefs(s).Fields(ix).Name)
                            Noms1 = Trim(mydbref.TableDefs(s).Fields(ix).Type)
                            vtype = Val(mydbref.TableDefs(s).Fields(ix).Size)
                            vtail = Val(mydbref.TableDefs(s).Fields(ix).Attributes)
                            vz = mydbref.TableDefs(s).Fields(ix).AllowZeroLength
                            Call ajout_field(vtempo, Noms, Noms1, vtype, vtail, vz, l_SQL)
                        End If
                    Next
                End If
                If My.Forms.majmdb.Gauge1.Value + 100 < My.Forms.majmdb.Gauge1.Maximum Then
                    My.Forms.majmdb.Gauge1.Value = My.Forms.majmdb.Gauge1.Value + 100
                    My.Forms.majmdb.Refresh()
                End If
            Next
            ' No old table matched this reference table, so ajout_table is called with the
            ' reference name as both arguments.
            If vtable <> -1 Then
                Dim vtable2, vtable1 As String
                vtable2 = Trim(s)
                vtable1 = Trim(s)
                Call ajout_table(vtable2, vtable1, l_SQL)
            End If
VaySuivant:
        Next
        ' Both collections are refreshed so that tables and fields added in the first pass are
        ' visible to the index pass.
        mydbref.TableDefs.Refresh()
        mydbold.TableDefs.Refresh()
        For i = 0 To mydbref.TableDefs.Count - 1
            My.Forms.majmdb.Text1.Text = mydbref.TableDefs(i).Name
            My.Forms.majmdb.Text1.Text = "Contrôle index table : " & mydbref.TableDefs(i).Name
            My.Forms.majmdb.Refresh()
            If Left(mydbref.TableDefs(i).Name, 4) = "MSys" Then GoTo VaySuivant1
            Dim flag As Object = False
            Dim maj As String
            maj = mydbref.TableDefs(i).Name
            If l_SQL = True Then
                maj = "dbo." + maj
            End If
            avant = Len(maj)
            For z = 0 To mydbold.TableDefs.Count - 1
                l2 = Len(mydbold.TableDefs(z).Name)
                s2 = mydbold.TableDefs(z).Name
                If l2 > avant Then
                    y = (s2 = maj Or Left(s2, avant + 1) = maj & "_")
                Else
                    y = (s2 = maj)
                End If
                If y = True Then
                    ' Despite the names, oldtable is the reference table and newtable is the
                    ' matching table in the old database. Indexes flow from oldtable into
                    ' newtable.
                    oldtable = mydbref.TableDefs(mydbref.TableDefs(i).Name)
                    newtable = mydbold.TableDefs(mydbold.TableDefs(z).Name)
                    Dim found As Object
                    Dim oldindex As DAO.Index
                    Dim newindex As DAO.Index
                    For x = 0 To oldtable.Indexes.Count - 1
                        found = False
                        For w = 0 To newtable.Indexes.Count - 1
                            ' Indexes are matched by name only. An existing index with the same
                            ' name but different fields or flags is left as it is.
                            If oldtable.Indexes.Item(x).Name = newtable.Indexes.Item(w).Name Then
                                found = True
                                Exit For 'Check whether Index is found
                            End If
                        Next w
                        'Index not found, add it into the new table
                        If found = False Then
                            My.Forms.majmdb.Text1.Text = My.Forms.majmdb.Text1.Text & "ajout index " & oldtable.Indexes.Item(x).Name & " dans " & s2 & vbNewLine
                            ' Unique and the field list are always copied. Primary, Required,
                            ' IgnoreNulls and Clustered are only copied in Access mode.
                            newindex = newtable.CreateIndex(oldtable.Indexes.Item(x).Name)
                            If l_SQL = False Then
                                If oldtable.Indexes.Item(x).Primary = True Then
                                    newindex.Primary = True
                                Else
                                    newindex.Primary = False
                                End If
                            End If
                            If oldtable.Indexes.Item(x).Unique = True Then
                                newindex.Unique = True
                            Else
                                newindex.Unique = False
                            End If
                            If l_SQL = False Then
                                If oldtable.Indexes.Item(x).Required = True Then
                                    newindex.Required = True
                                Else
                                    newindex.Required = False
                                End If
                                If oldtable.Indexes.Item(x).IgnoreNulls = True Then
                                    newindex.IgnoreNulls = True
                                Else
                                    newindex.IgnoreNulls = False
                                End If
                                If oldtable.Indexes.Item(x).Clustered = True Then
                                    newindex.Clustered = True
                                Else
                                    newindex.Clustered = False
                                End If
                            End If
                            newindex.Fields = oldtable.Indexes.Item(x).Fields
                            ' If appending fails with error 3022, the handler logs it to Text2,
                            ' warns the user, and Resume Next continues with the next index.
                            newtable.Indexes.Append(newindex)
                        End If
                    Next x
                End If
            Next z
VaySuivant1:
            If My.Forms.majmdb.Gauge1.Value + 100 < My.Forms.majmdb.Gauge1.Maximum Then
                My.Forms.majmdb.Gauge1.Value = My.Forms.majmdb.Gauge1.Value + 100
                My.Forms.majmdb.Refresh()
            End If
        Next i
        My.Forms.majmdb.Gauge1.Value = My.Forms.majmdb.Gauge1.Maximum
        mydbold.Close()
        mydbold = Nothing
        mydbref.Close()
        mydbref = Nothing
        Cursor.Current = Cursors.Default
        ' On success, Text2 is written to the SQL log in SQL mode and to the FM log in every case.
        If l_SQL = True Then
            writelogSQL(My.Forms.majmdb.Text2.Text)
        End If
        writelogFM(My.Forms.majmdb.Text2.Text)

        Exit Sub
GestionErr:
        Select Case Err.Number
            Case "3022"
                ' 3022 is reported as a duplicate in an index. Resume Next continues at the
                ' statement after the one that failed.
                My.Forms.majmdb.Text2.Text = My.Forms.majmdb.Text2.Text & "Erreur ajout index " & oldtable.Indexes.Item(x).Name & " dans " & s2 & vbNewLine & " << doublon dans un index >>" & vbNewLine
                Beep()
                MsgBox("Impossible d'ajouter l'index " & oldtable.Indexes.Item(x).Name & " dans " & s2 & ", Doublon dans un index !" & vbNewLine & "Poursuivre la mise à jour...", MsgBoxStyle.Question, "Information")
                Resume Next
            Case Else
                ' Any other error shows the error description, logs it with vnewversion, closes
                ' whichever databases are open, and ends at FinErr so that Errk flags the failure.
                MsgBox("Une erreur s'est produite pendant la mise à jour de la base." & vbNewLine & "Supprimer le répertoire et relancer à nouveau l'installation." & vbNewLine & vbNewLine & "Détail de l'erreur:" & vbNewLine & Err.Description, MsgBoxStyle.Critical, "Attention, erreur " & Err.Number)
                writelogFM(My.Forms.majmdb.Text2.Text & Err.Description & "durant mise à jour version " & vnewversion)
                If Not mydbold Is Nothing Then mydbold.Close()
                mydbold = Nothing
                If Not mydbref Is Nothing Then mydbref.Close()
                mydbref = Nothing
                Resume FinErr
        End Select
FinErr:
        IxraNix.Errk = 1
    End Sub


    Sub comparesave()

        Dim newtable, mytable1, mytable2, mytable3 As DAO.TableDef
        Dim y, z, xold As Object
        Dim ixold, ix As Object
        Dim s1 As String
        Dim myfield As DAO.Field
        Dim form As Object = My.Forms.majmdb
        Dim Path_Ancien_Base, Path_Reference_Base As String

        Path_Reference_Base = ""
        Path_Ancien_Base = ""

        mytable1 = New DAO.TableDef
        mytable2 = New DAO.TableDef
        mydbold = DAODBEngine_definst.OpenDatabase(Path_Ancien_Base)
        mydbref = DAODBEngine_definst.OpenDatabase(Path_Reference_Base)
        ' The table walk runs inside a single engine transaction that is committed after the loop.
        DAODBEngine_definst.BeginTrans()
        For i = 0 To mydbref.TableDefs.Count - 1
            If Left(mydbref.TableDefs(i).Name, 4) = "MSys" Then GoTo VaySuivant1

            y = False
            ' A reference table counts as present only if an old table has exactly the same name;
            ' no "_" suffix or "dbo." prefix is tried here.
            For xold = 0 To mydbold.TableDefs.Count - 1
                form.Text1.Text = mydbref.TableDefs(i).Name
                If mydbold.TableDefs(xold).Name = mydbref.TableDefs(i).Name Then
                    y = True
                    Exit For
                End If
            Next xold
            If Not y Then
            Else
                z = False
                For ix = 0 To mydbref.TableDefs(mydbref.TableDefs(i).Name).Fields.Count - 1
                    For ixold = 0 To mydbold.TableDefs(mydbref.TableDefs(i).Name).Fields.Count - 1
                        If mydbold.TableDefs(mydbref.TableDefs(i).Name).Fields(ixold).Name = mydbref.TableDefs(mydbref.TableDefs(i).Name).Fields(ix).Name Then
                        Else
                            Dim Noms As String, vtype As Short, Noms1 As Object
                        End If
                    Next ixold
                Next ix
            End If
VaySuivant1:
        Next i
        DAODBEngine_definst.CommitTrans(0)
        mydbold.Close()
        mydbref.Close()

        Cursor.Current = Cursors.Default
        Exit Sub

    End Sub

    Sub copy_table(ByRef vtable1 As String, ByRef vtable2 As String)
        ' Rows are read from and written to tables of mydbold only. The table names are placed
        ' directly into the SELECT text.
        sqlstr = "SELECT *  FROM " & vtable1
        mydyna1 = mydbold.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' When the source dynaset is both at BOF and at EOF it holds no rows, so it is closed and
        ' nothing is copied.
        If (mydyna1.EOF And mydyna1.BOF) Then
            mydyna1.Close()
            Exit Sub
        End If
        ' Moving to the last row and back to the first populates the whole source dynaset before
        ' copying starts.
        mydyna1.MoveLast(0)
        sqlstr = "SELECT *  FROM " & vtable2
        mydyna2 = mydbold.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        mydyna1.MoveFirst()
        While mydyna1.EOF = False
            ' Each row gets its own transaction. If the third of five rows fails, the first two
            ' stay committed.
            DAODBEngine_definst.BeginTrans()
            mydyna2.AddNew()
            ' Fields are copied by the source table's field names. A name that is missing in the
            ' target, or a value that cannot be assigned, is skipped and leaves that target field
            ' unset.
            For i = 0 To mydbold.TableDefs(vtable1).Fields.Count - 1
                Try
                    mydyna2.Fields(mydbold.TableDefs(vtable1).Fields(i).Name).Value = mydyna1.Fields(mydbold.TableDefs(vtable1).Fields(i).Name).Value
                Catch ex As Exception
                    i = i
                End Try
            Next i

            Try
                ' If Update fails, only this row's transaction is rolled back. Both recordsets are
                ' closed before the exception is rethrown to the caller.
                mydyna2.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                DAODBEngine_definst.CommitTrans(0)
            Catch
                DAODBEngine_definst.Rollback()
                mydyna2.Close()
                mydyna1.Close()
                Throw
            End Try
            mydyna1.MoveNext()
        End While
        mydyna2.Close()
        mydyna1.Close()
        Exit Sub
    End Sub
End Module
