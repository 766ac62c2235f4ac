' Brings the program's Access databases up to the current schema at startup by widening or adding
' columns, creating missing tables, adding an index and rewriting rows whose column type changed.
' initNewChampsBase does this work. Most steps go through BaseUtil.CheckChamp or build DAO
' TableDefs, either on the module's already-open connections (db_pat, db_loc, db_com, db_docu,
' db_med, bdd) or on databases it opens by path and closes itself. InitTablesEtMedecin shows a
' wait cursor and calls InitBases, then this schema pass, then InitTableCommun, then the screen
' setup for the current doctor. Most steps test for the column, table or index first, so later
' runs skip them once they are done.
Option Compare Text

Imports System.IO
Imports System.Math
Imports System.Web.HttpUtility
Imports Microsoft.Office.Interop
Imports Teleservices
Imports ZenveLio
Imports DAO.DataTypeEnum

Partial Module communTeltarex
    ''' <summary>
    ''' One outer Try covers every step, so the first exception ends the pass there and is only
    ''' shown in a message box. Steps after the failing one stay undone until the next call.
    ''' </summary>
    Public Sub initNewChampsBase()
        Try


            ' Unlike the other steps, this ALTER has no presence check and runs on every call,
            ' even when IMC is already DOUBLE.
            db_pat.Execute("alter table patient_data ALTER COLUMN IMC DOUBLE")

            ' CheckChamp takes database, table, column, DAO type and size. Its return value is
            ' ignored here, except in the docu_data, consult_b_code and med_posologie steps
            ' further down.
            BaseUtil.CheckChamp(bdd, "remplacant", "datesremplacement", dbText, 24)

            BaseUtil.CheckChamp(db_pat, "patient_data", "fact_famil", dbMemo, 255)
            BaseUtil.CheckChamp(db_pat, "patient_data", "fact_pro", dbMemo, 255)

            BaseUtil.CheckChamp(db_pat, "patient_data", "nomUtilise", dbText, 30)

            BaseUtil.CheckChamp(db_pat, "patient_data", "dateMAJ_VSM", dbDate, 255)

            ' When codeALD is missing, the column is added and pat_b_ald is then copied from the
            ' reference baseloc.mdb in RepertoireEtalon into the local base. On later runs the
            ' column exists, so the copy happens only once.
            If Not BaseUtil.FieldExist(db_loc, "pat_b_ald", "codeALD") Then
                BaseUtil.CheckChamp(db_loc, "pat_b_ald", "codeALD", dbInteger, 255)
                BaseUtil.CopieTable(RepertoireEtalon & "baseloc.mdb", "pat_b_ald", NomCompletBaseLoc, "pat_b_ald")
            End If

            ' vaccin_data is built on its own connection opened from NomCompletBasePat rather than
            ' through db_pat, and that connection is closed once the table, index and property are
            ' appended.
            If Not BaseUtil.TableExistByName(NomCompletBasePat, "vaccin_data") Then


                Dim dbs As DAO.Database = Nothing

                OuvertureBase(dbs, NomCompletBasePat)

                Dim tdf As DAO.TableDef
                tdf = dbs.CreateTableDef("vaccin_data")

                Dim fld29 As DAO.Field
                ' num is required with default 0 and becomes the primary key below. It is not an
                ' AutoNumber, so whoever inserts rows must supply a unique value.
                fld29 = tdf.CreateField("num", DAO.DataTypeEnum.dbLong)
                fld29.Required = True
                fld29.DefaultValue = 0
                tdf.Fields.Append(fld29)
                tdf.Fields.Append(tdf.CreateField("num_medecin", DAO.DataTypeEnum.dbInteger))
                tdf.Fields.Append(tdf.CreateField("num_patient", DAO.DataTypeEnum.dbInteger))
                tdf.Fields.Append(tdf.CreateField("libelle", DAO.DataTypeEnum.dbText, 255))
                tdf.Fields.Append(tdf.CreateField("DateInjection", DAO.DataTypeEnum.dbDate))
                Dim f3 As DAO.Field
                f3 = tdf.CreateField("Commentaire", DAO.DataTypeEnum.dbText, 255)
                ' Optional text columns accept zero-length strings and default to "", so rows can
                ' store an empty value instead of being rejected.
                f3.AllowZeroLength = True
                f3.DefaultValue = ""
                tdf.Fields.Append(f3)
                Dim f4 As DAO.Field
                f4 = tdf.CreateField("CodeCIS", DAO.DataTypeEnum.dbText, 20)
                f4.AllowZeroLength = True
                f4.DefaultValue = ""
                tdf.Fields.Append(f4)
                tdf.Fields.Append(tdf.CreateField("NumInj", DAO.DataTypeEnum.dbInteger))
                Dim f5 As DAO.Field
                f5 = tdf.CreateField("NumLot", DAO.DataTypeEnum.dbText, 10)
                f5.AllowZeroLength = True
                f5.DefaultValue = ""
                tdf.Fields.Append(f5)
                Dim f6 As DAO.Field
                f6 = tdf.CreateField("ZoneInj", DAO.DataTypeEnum.dbText, 50)
                f6.AllowZeroLength = True
                f6.DefaultValue = ""
                tdf.Fields.Append(f6)
                Dim f7 As DAO.Field
                f7 = tdf.CreateField("ModeInj", DAO.DataTypeEnum.dbText, 50)
                f7.AllowZeroLength = True
                f7.DefaultValue = ""
                tdf.Fields.Append(f7)
                tdf.Fields.Append(tdf.CreateField("DateExpiration", DAO.DataTypeEnum.dbDate))
                Dim f8 As DAO.Field
                f8 = tdf.CreateField("identDMP", DAO.DataTypeEnum.dbText, 50)
                f8.AllowZeroLength = True
                f8.DefaultValue = ""
                tdf.Fields.Append(f8)
                tdf.Fields.Append(tdf.CreateField("statut", DAO.DataTypeEnum.dbByte))

                ' The TableDef is appended before its index is created. The index field built with
                ' CreateField("num") refers to the existing num column by name.
                dbs.TableDefs.Append(tdf)

                Dim idx As DAO.Index
                idx = tdf.CreateIndex("num")
                idx.Fields.Append(tdf.CreateField("num", DAO.DataTypeEnum.dbLong))
                idx.Primary = True
                tdf.Indexes.Append(idx)
                Dim prp As DAO.Property
                ' A custom property sep_demo (Long, value 0) is attached to the table definition.
                ' The same property is added to each table this method creates.
                prp = tdf.CreateProperty("sep_demo", DAO.DataTypeEnum.dbLong, 0)
                tdf.Properties.Append(prp)


                dbs.Close()
            End If

            ' sam lives in the local base. After the empty structure is created, its contents are
            ' copied from the reference baseloc.mdb.
            If Not BaseUtil.TableExistByName(NomCompletBaseLoc, "sam") Then


                Dim dbs As DAO.Database = Nothing

                OuvertureBase(dbs, NomCompletBaseLoc)

                Dim tdf As DAO.TableDef
                tdf = dbs.CreateTableDef("sam")

                Dim fld29 As DAO.Field
                fld29 = tdf.CreateField("num", DAO.DataTypeEnum.dbLong)
                fld29.Required = True
                fld29.DefaultValue = 0
                tdf.Fields.Append(fld29)
                tdf.Fields.Append(tdf.CreateField("strSAM", DAO.DataTypeEnum.dbMemo))
                tdf.Fields.Append(tdf.CreateField("patients", DAO.DataTypeEnum.dbMemo))
                tdf.Fields.Append(tdf.CreateField("pageALancer", DAO.DataTypeEnum.dbMemo))
                dbs.TableDefs.Append(tdf)

                Dim idx As DAO.Index
                idx = tdf.CreateIndex("num")
                idx.Fields.Append(tdf.CreateField("num", DAO.DataTypeEnum.dbLong))
                idx.Primary = True
                tdf.Indexes.Append(idx)
                Dim prp As DAO.Property
                prp = tdf.CreateProperty("sep_demo", DAO.DataTypeEnum.dbLong, 0)
                tdf.Properties.Append(prp)

                BaseUtil.CopieTable(RepertoireEtalon & "baseloc.mdb", "sam", NomCompletBaseLoc, "sam")

                dbs.Close()
            End If

            If Not BaseUtil.TableExistByName(NomCompletBasePat, "BioLigneExamen") Then

                Dim dbs As DAO.Database = Nothing

                OuvertureBase(dbs, NomCompletBasePat)

                Dim tdf As DAO.TableDef
                tdf = dbs.CreateTableDef("BioLigneExamen")

                Dim fld29 As DAO.Field
                fld29 = tdf.CreateField("id_lign_ex", DAO.DataTypeEnum.dbLong)
                ' Adding dbAutoIncrField makes id_lign_ex an AutoNumber, unlike the manually
                ' numbered num keys of vaccin_data and sam.
                fld29.Attributes = fld29.Attributes + DAO.FieldAttributeEnum.dbAutoIncrField
                fld29.Required = True
                fld29.DefaultValue = 0
                tdf.Fields.Append(fld29)
                tdf.Fields.Append(tdf.CreateField("id_lign_ex_type", DAO.DataTypeEnum.dbDouble))
                Dim f3 As DAO.Field
                f3 = tdf.CreateField("libelle_lign_ex", DAO.DataTypeEnum.dbText, 50)
                f3.AllowZeroLength = True
                tdf.Fields.Append(f3)
                tdf.Fields.Append(tdf.CreateField("valeur_lign_ex", DAO.DataTypeEnum.dbText, 50))
                Dim f5 As DAO.Field
                f5 = tdf.CreateField("unite_lign_ex", DAO.DataTypeEnum.dbText, 50)
                f5.AllowZeroLength = True
                tdf.Fields.Append(f5)
                Dim f6 As DAO.Field
                f6 = tdf.CreateField("max_lign_ex", DAO.DataTypeEnum.dbText, 50)
                f6.AllowZeroLength = True
                tdf.Fields.Append(f6)
                Dim f7 As DAO.Field
                f7 = tdf.CreateField("min_lign_ex", DAO.DataTypeEnum.dbText, 50)
                f7.AllowZeroLength = True
                tdf.Fields.Append(f7)
                tdf.Fields.Append(tdf.CreateField("comment_lign_ex", DAO.DataTypeEnum.dbMemo))
                tdf.Fields.Append(tdf.CreateField("id_exam", DAO.DataTypeEnum.dbDouble))
                tdf.Fields.Append(tdf.CreateField("id_lign_ex_liee", DAO.DataTypeEnum.dbInteger))
                Dim f8 As DAO.Field
                f8 = tdf.CreateField("code_loinc", DAO.DataTypeEnum.dbText, 8)
                f8.AllowZeroLength = True
                tdf.Fields.Append(f8)

                dbs.TableDefs.Append(tdf)

                Dim idx As DAO.Index
                idx = tdf.CreateIndex("id_lign_ex")
                idx.Fields.Append(tdf.CreateField("id_lign_ex", DAO.DataTypeEnum.dbLong))
                idx.Primary = True
                tdf.Indexes.Append(idx)
                Dim prp As DAO.Property
                prp = tdf.CreateProperty("sep_demo", DAO.DataTypeEnum.dbLong, 0)
                tdf.Properties.Append(prp)

                dbs.Close()

            Else
                ' For a BioLigneExamen table that already exists, this only makes sure code_loinc
                ' accepts empty strings. The property is changed only when it is currently False.
                Dim f9 As DAO.Field = db_pat.TableDefs("BioLigneExamen").Fields("code_loinc")
                If (Not f9.AllowZeroLength) Then
                    f9.AllowZeroLength = True
                End If
            End If


            ' The column checks shared with FonctionsCommunesIxraNixTeltarex run on db_pat here,
            ' inside the same error handler.
            FonctionsCommunesIxraNixTeltarex.checkChampsCommunsTeltarexIxraNix(db_pat)

            ' This runs only when VidalLibrary is False. It ensures table t4b in db_med has a
            ' non-unique, non-primary index named f3 on column f3. Because of Option Compare Text,
            ' the name test in the loop ignores case.
            If Not VidalLibrary Then
                Dim flg8 = False
                For Each Idx15 As DAO.Index In db_med.TableDefs("t4b").Indexes
                    If Idx15.Name = "f3" Then flg8 = True
                Next
                If Not flg8 Then
                    Dim Idx15 As DAO.Index
                    Idx15 = db_med.TableDefs("t4b").CreateIndex("f3")
                    Idx15.Fields.Append(Idx15.CreateField("f3"))
                    Idx15.Primary = False
                    Idx15.Unique = False
                    db_med.TableDefs("t4b").Indexes.Append(Idx15)
                End If
            End If

            BaseUtil.CheckChamp(db_pat, "patient_data", "auto_trans_MSS_pat", dbBoolean, 255)
            BaseUtil.CheckChamp(db_pat, "patient_data", "auto_trans_MSS_med", dbBoolean, 255)

            BaseUtil.CheckChamp(db_com, "repertoire_base", "identifiant", dbText, 20)

            BaseUtil.CheckChamp(db_com, "cour_base", "typeDoc", dbText, 20)

            ' The Kermyse base is optional and is opened exclusively. The Finally block closes it
            ' only when OuvertureBase reported success.
            If File.Exists(NomcompletBaseKermyse) Then
                Dim db As DAO.Database = Nothing
                Dim okBase As Boolean = OuvertureBase(db, NomcompletBaseKermyse, db_exclusif)
                If okBase Then
                    Try
                    ' This uses the unqualified CheckChamp, not BaseUtil's. The block runs only
                    ' when its result for hprim.lu is non-zero. It then ensures the other hprim
                    ' columns and resets every existing row.
                    If CheckChamp(db, "hprim", "lu", dbBoolean) <> 0 Then

                        CheckChamp(db, "hprim", "id", dbText, 64)
                        CheckChamp(db, "hprim", "criticite", dbByte)
                        CheckChamp(db, "hprim", "typeCode", dbText, 64)
                        CheckChamp(db, "hprim", "commentaires", dbMemo)
                        CheckChamp(db, "hprim", "uuid", dbText, 128)
                        CheckChamp(db, "hprim", "date_maj", dbDate)
                        ' Each row is set to lu = True, and id, criticite, typeCode and
                        ' commentaires are cleared. uuid and date_maj are left untouched.
                        Dim rsk As DAO.Recordset = db.OpenRecordset("Select * FROM hprim")
                        While Not rsk.EOF
                            rsk.Edit()
                            rsk.Fields("lu").Value = True
                            rsk.Fields("id").Value = ""
                            rsk.Fields("criticite").Value = 0
                            rsk.Fields("typeCode").Value = ""
                            rsk.Fields("commentaires").Value = ""
                            rsk.Update()
                            rsk.MoveNext()
                        End While
                        rsk = Nothing
                    End If
                    Finally
                        db.Close()
                    End Try
                End If
            End If

            BaseUtil.CheckChamp(db_pat, "patient_data", "dateDerniereVerifDMP", dbDate, 255)

            BaseUtil.CheckChamp(db_com, "medecin_base", "RGPD", dbMemo, 255)

            ' When CheckChamp reports changé, an explicit ALTER COLUMN converts num_destinataire
            ' to TEXT(50) in place, keeping existing data.
            If BaseUtil.CheckChamp(db_docu, "docu_data", "num_destinataire", dbText, 50) = BaseUtil.checkChampEnum.changé Then
                Dim sql As String = "alter table docu_data " & "ALTER COLUMN num_destinataire TEXT(50)"
                db_docu.Execute(sql)
            End If
            If BaseUtil.CheckChamp(db_loc, "consult_b_code", "nom", dbText, 50) = BaseUtil.checkChampEnum.changé Then
                Dim sql As String = "alter table consult_b_code " & "ALTER COLUMN nom TEXT(50)"
                db_loc.Execute(sql)
            End If
            ' Here NumMed becomes TEXT(13), and its stored product numbers are then rewritten as
            ' 13-character codes.
            If BaseUtil.CheckChamp(db_loc, "med_posologie", "NumMed", dbText, 13) = BaseUtil.checkChampEnum.changé Then
                Try
                    ' A copy of the local base is written to "<name>.old" before the conversion.
                    ' File.Copy throws if that file already exists, and the empty Catch ignores
                    ' this, so an earlier backup is kept.
                    File.Copy(db_loc.Name, db_loc.Name & ".old")
                Catch ex As Exception

                End Try

                Dim sql As String = "alter table med_posologie " & "ALTER COLUMN NumMed TEXT(13)"
                db_loc.Execute(sql)

                Dim rs01 As DAO.Recordset = db_loc.OpenRecordset("Select * FROM med_posologie")
                Dim numProduit As String
                Dim numPS As Long
                While Not rs01.EOF
                    numProduit = videsinull(rs01.Fields("NumMed"))
                    ' Only non-empty, numeric values shorter than 13 characters are treated as
                    ' product numbers. For example, "12345" becomes 12345 and is looked up with
                    ' getCIP13parNumProduit. The result replaces the value only if it is longer
                    ' than 8 characters, otherwise the original is kept.
                    If numProduit.Length < 13 And numProduit.Length > 0 And IsNumeric(numProduit) Then

                        numPS = CLng(numProduit)
                        numProduit = vidal.interface_vidal_old.getCIP13parNumProduit(numPS)
                        If numProduit.Length > 8 Then
                            rs01.Edit()
                            rs01.Fields("NumMed").Value = numProduit
                            rs01.Update()
                        End If
                    End If
                    rs01.MoveNext()
                End While
                rs01.Close()

            End If

            BaseUtil.CheckChamp(db_com, "bio_base", "code", dbText, 20)


            ' AutorisationINS is added as a required Boolean defaulting to True. The UPDATE sets
            ' existing rows to Yes, because a default only applies to new records. db_com is then
            ' closed and reopened on NomCompletBaseCom, so later steps use a fresh connection that
            ' includes the new column.
            If Not TestPresenceChamp(db_com, "medecin_base", "AutorisationINS") Then
                With db_com.TableDefs("medecin_base")
                    Dim fld As DAO.Field = .CreateField("AutorisationINS", dbBoolean)

                    fld.DefaultValue = True
                    fld.Required = True
                    .Fields.Append(fld)
                End With
                SqlExecute(db_com, "UPDATE medecin_base SET AutorisationINS = Yes")
                db_com.Close()
                OuvertureBase(db_com, NomCompletBaseCom)
            End If

            ' AutorisationServiceINS goes through the same add, back-fill and reopen sequence as
            ' AutorisationINS.
            If Not TestPresenceChamp(db_com, "medecin_base", "AutorisationServiceINS") Then
                With db_com.TableDefs("medecin_base")
                    Dim fld As DAO.Field = .CreateField("AutorisationServiceINS", dbBoolean)

                    fld.DefaultValue = True
                    fld.Required = True
                    .Fields.Append(fld)
                End With
                SqlExecute(db_com, "UPDATE medecin_base SET AutorisationServiceINS = Yes")
                db_com.Close()
                OuvertureBase(db_com, NomCompletBaseCom)
            End If
            'modif 1.0.5.6
            BaseUtil.CheckChamp(db_com, "medecin_base", "subPSC", dbText, 10)

            BaseUtil.CheckChamp(db_pat, "patient_data", "prenomUtilise", dbText, 30)

        Catch ex As Exception
            ' The message includes the stack trace. Execution then returns to the caller, with
            ' every remaining step of this pass skipped.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try


    End Sub

    ''' <summary>
    ''' FlgControleBases is passed by reference to InitBases, so any change InitBases makes to it
    ''' reaches the caller. The previous cursor is saved so it can be restored at the end.
    ''' </summary>
    Public Sub InitTablesEtMedecin(Optional ByRef FlgControleBases As Boolean = False)


        Dim oldCursor As Cursor = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        Try

            ' An InitBases failure is only reported, and the sequence continues with the schema
            ' pass.
            InitBases(FlgControleBases)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        ' The schema pass has to come after InitBases, because it works on the module's
        ' connections (db_pat, db_com, db_loc and so on) and reopens db_com.
        initNewChampsBase()

        InitTableCommun()

        ' The screen setup for Medecin.NumMedecin runs last, after every table and column step has
        ' been attempted.
        ssv_ecrans.InitMedecin(Medecin.NumMedecin)

        Cursor.Current = oldCursor
    End Sub

End Module
