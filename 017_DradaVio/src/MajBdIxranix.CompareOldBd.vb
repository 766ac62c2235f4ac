' Brings an older Access database in line with a reference database through DAO, table by table,
' and shows progress on the majmdb form. Each reference table whose name does not start with
' "MSys" is looked up by name in the old database. If it is missing, it is added whole through
' ajout_table. Otherwise each field is matched by name: a missing field goes to ajout_field, and a
' field whose reference size is larger triggers modif_table. Indexes missing by name are then
' recreated, and Text2 is written to the log whether the run succeeds or fails.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module MajBdIxranix



    Public Sub compareold_bd(ByRef vpathref As String, ByRef vpathold As String)
        Dim i, j As Object
        Dim flag, fieldchange, l_field As Object
        Dim tdf1, tdf2 As DAO.TableDef
        Dim tdf As New DAO.TableDef
        Dim index2 As DAO.Index
        majmdb.Text2.Text = ""
        ' Any failure from here on jumps to erreur, which closes both databases and sets Errk to
        ' 1.
        On Error GoTo erreur

        ' The two False arguments open each database neither exclusive nor read-only, so the old
        ' one can be altered.
        mydbold = UpgradeSupport.DAODBEngine_definst.OpenDatabase(vpathold, False, False)
        mydbref = UpgradeSupport.DAODBEngine_definst.OpenDatabase(vpathref, False, False)

        ' The gauge allows 100 units per table after the first, so 5 tables give a maximum of 400.
        majmdb.Gauge1.Maximum = (mydbref.TableDefs.Count - 1) * (100)
        majmdb.Gauge1.Value = 0


        ' The loop counter is the shared member maj_mdb.i rather than a local variable.
        For maj_mdb.i = 0 To mydbref.TableDefs.Count - 1
            majmdb.Text1.Text = mydbref.TableDefs(maj_mdb.i).Name
            majmdb.Refresh()


            ' Under Option Compare Text this test is case-insensitive, so "msys" tables are
            ' skipped too, as are the name matches below.
            If Left(mydbref.TableDefs(maj_mdb.i).Name, 4) <> "MSys" Then

                flag = False

                For j = 0 To mydbold.TableDefs.Count - 1
                    If mydbold.TableDefs(j).Name = mydbref.TableDefs(maj_mdb.i).Name Then
                        flag = True
                        Exit For
                    End If
                Next j

                '------------------------Ajout de nouvelles tables----------------------------
                If Not flag Then
                    ' The trimmed reference table name is passed as both of the first two
                    ' arguments.
                    ajout_table(Trim(mydbref.TableDefs(maj_mdb.i).Name), Trim(mydbref.TableDefs(maj_mdb.i).Name), False)
                    '----------------------mise à jour de tables--------------------------
                Else
                    ' Here fieldchange means the field was found by name in the old table, not
                    ' that it changed.
                    For i = 0 To mydbref.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields.Count - 1

                        fieldchange = False

                        For j = 0 To mydbold.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields.Count - 1

                            If mydbold.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields(j).Name = mydbref.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields(i).Name Then
                                fieldchange = True

                                l_field = False

                                ' Sizes are compared as numbers through Val, so a reference size
                                ' of 100 against an old size of 50 calls modif_table. An equal or
                                ' smaller size leaves the table untouched.
                                If Val(CStr(mydbref.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields(i).Size)) > Val(CStr(mydbold.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields(j).Size)) Then
                                    l_field = True
                                End If

                                If l_field Then
                                    modif_table(Trim(mydbref.TableDefs(maj_mdb.i).Name), Trim(mydbref.TableDefs(maj_mdb.i).Name))
                                    ' This reloads the old table definitions after modif_table has
                                    ' restructured the table.
                                    mydbold.TableDefs.Refresh()
                                    j = 0
                                End If

                                Exit For
                            End If
                        Next j

                        If Not fieldchange Then

                            ' The field type, its size as a Short and its attributes as an Integer
                            ' are taken from the reference field.
                            ajout_field(Trim(mydbref.TableDefs(maj_mdb.i).Name), Trim(mydbref.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields(i).Name), _
                                        Trim(CStr(mydbref.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields(i).Type)), _
                                        CShort(Val(CStr(mydbref.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields(i).Size))), _
                                        CInt(Val(CStr(mydbref.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields(i).Attributes))), _
                                        mydbref.TableDefs(mydbref.TableDefs(maj_mdb.i).Name).Fields(i).AllowZeroLength, False)

                        End If
                    Next i
                End If
                '--------------------------------------------------------------------------
                'création des index
                mydbold.TableDefs.Refresh()


                ' The refresh just before this makes tables created by ajout_table visible, so
                ' this lookup can find them.
                tdf1 = mydbref.TableDefs(mydbref.TableDefs(maj_mdb.i).Name)
                tdf2 = mydbold.TableDefs(mydbref.TableDefs(maj_mdb.i).Name)
                ' Indexes are matched by name only, so an existing index with a different
                ' definition is kept as it is.
                For i = 0 To tdf1.Indexes.Count - 1
                    flag = False

                    For j = 0 To tdf2.Indexes.Count - 1
                        If tdf1.Indexes(i).Name = tdf2.Indexes(j).Name Then

                            flag = True
                            Exit For
                        End If
                    Next j

                    If flag = False Then

                        ' The new index copies the Primary, Unique, Required, IgnoreNulls and
                        ' Clustered flags and the field list of the reference index.
                        index2 = tdf2.CreateIndex(tdf1.Indexes(i).Name)

                        If tdf1.Indexes(i).Primary Then index2.Primary = True Else index2.Primary = False
                        If tdf1.Indexes(i).Unique Then index2.Unique = True Else index2.Unique = False
                        If tdf1.Indexes(i).Required Then index2.Required = True Else index2.Required = False
                        If tdf1.Indexes(i).IgnoreNulls Then index2.IgnoreNulls = True Else index2.IgnoreNulls = False
                        If tdf1.Indexes(i).Clustered Then index2.Clustered = True Else index2.Clustered = False

                        index2.Fields = tdf1.Indexes(i).Fields
                        tdf2.Indexes.Append(index2)
                    End If
                Next i
            End If

            ' This step never reaches the maximum itself; the value is filled to the maximum only
            ' after the loop ends.
            If majmdb.Gauge1.Value + 100 < majmdb.Gauge1.Maximum Then
                majmdb.Gauge1.Value = majmdb.Gauge1.Value + 100
                majmdb.Refresh()

            End If
        Next maj_mdb.i
        majmdb.Gauge1.Value = majmdb.Gauge1.Maximum
        mydbold.Close()
        mydbref.Close()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' The log records whatever Text2 has collected during the run, cleared at the start of
        ' this routine.
        writelogFM(majmdb.Text2.Text)
        Exit Sub
erreur:
        MsgBox("Une erreur " & Err.Number & " c'est produite pendant la mise à jour de la base." & vbCrLf & _
               "Supprimer le répertoire et relancer à nouveau l'installation.", MsgBoxStyle.Critical, "Attention")
        writelogFM(majmdb.Text2.Text & Err.Number & "durant mise à jour version " & vnewversion)
        ' Resume clears the error state before cleanup begins.
        Resume fin
fin:
        ' Errors are ignored from here, so closing a database that never opened cannot re-enter
        ' the handler.
        On Error Resume Next
        mydbold.Close()
        mydbref.Close()
        ' Errk set to 1 leaves a failure flag outside this routine.
        Errk = 1


    End Sub


End Module
