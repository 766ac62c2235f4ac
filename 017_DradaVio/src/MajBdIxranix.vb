' Upgrades the application's Access databases, then their stored contents. Each base routine
' compacts a live .mdb into a scratch copy at vardest & "ref\baseref.mdb", passes that copy and
' the matching reference database under vardest & "ref\bd\" to compare_bd_ixranix, then copies the
' result back over the live file. The routines share state through module-level globals: vardest,
' the path variables, version, vtypeinstall and the scratch path vardbold, so these must be set
' before any call. lancemaj_contenu_des_tables then applies data changes gated by version
' thresholds, with progress shown on the Compact, majmdb and fcMain forms and logged through
' writelogFM. Option Compare Text makes the module's string comparisons case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Partial Module MajBdIxranix
	
	
	Public gstrbdpath As String
	Public gwsMainWS As DAO.Workspace
	Public gstrposte As String
	Public mydb1 As DAO.Database
	Public mydb2 As DAO.Database
	Public mydyna1 As DAO.Recordset
	Public mydyna2 As DAO.Recordset
	Public mydyna3 As DAO.Recordset
	Public Fdnew As New DAO.Field
	Public tnew As New DAO.TableDef
	Public fdb() As DAO.Field
	Public mydbold As DAO.Database
	Public mydbref As DAO.Database
	''' <summary>
	''' Install root, with a trailing backslash; every reference and scratch path is built by
	''' appending "ref\..." to it, and lancemaj_contenu_des_tables uses it as the new prefix for
	''' stored letter-type file paths.
	''' </summary>
	Public vardest As String
	Public varmaj As Short
	''' <summary>
	''' Folder of ixranix.mdb and planches.mdb; file names are appended directly, so it must end
	''' with a separator.
	''' </summary>
	Public varpathcdb As String
	''' <summary>
	''' Folder of ixranixc.mdb, joined to the file name in the same way as varpathcdb.
	''' </summary>
	Public varpathcdbc As String
	''' <summary>
	''' Full path of the bio database; unlike the other path variables it goes to CompactDatabase
	''' and FileCopy with no file name appended.
	''' </summary>
	Public varpathcdbbio As String
    Public varpathdbc As String
    Public varpathdata As String
	Public varrepcorres As String
	
	Public varpathcou As String
	Public varpathcertif As String
	Public varpathmod As String
	Public destPathcro As String
	Public destPathflash As String
    ''' <summary>
    ''' Installed version, compared numerically. Below 7150000, compaction forces dbVersion40, and
    ''' the thresholds in lancemaj_contenu_des_tables pick which migrations run: for example 7135000
    ''' runs only the 7140000 block there.
    ''' </summary>
    Public version As Integer
    Public n As Short
    Public vmajbd As Short
    ''' <summary>
    ''' Only written into the log headers in this module.
    ''' </summary>
    Public vnewversion As Integer
	''' <summary>
	''' Scratch target for compaction. Each compacting routine sets it to vardest &amp;
	''' "ref\baseref.mdb" and deletes any existing file first, because DAO's CompactDatabase fails
	''' when the destination already exists.
	''' </summary>
	Public vardbold As String
	Public MonNom As String
	''' <summary>
	''' Zero makes lancemaj_base_donnee, lancemaj_base_planches, lancemaj_base_bio and
	''' lancemaj_contenu_des_tables do nothing; lancemaj_base_compta does not test it.
	''' </summary>
	Public vtypeinstall As Short
	Public netDestDir As String
	Public vposte As String
	Public vtable As Short
	Public WIN_NT As Short
    Public vfichier As String
    Public param1 As String
    Public param2 As String
    Public param3 As Short
    Public distrib As String
	Public setupref As String
	Public setupapli As String
	Public vbz As String
	
	Public ini1 As String
	Public mdb3 As String
	
	Public mdbref As DAO.Database
	Public mdbapli As DAO.Database
	Public dynaref As DAO.Recordset
	Public dynaapli As DAO.Recordset
	Public SQL1 As String
	Public SQL2 As String
	Public vindex As Short
	Public v32 As Short
	Public vannuler As Short

    ''' <summary>
    ''' Updates ixranixc.mdb and returns -1 only when the user picks Abort during compaction.
    ''' Otherwise the return value is never assigned, so it is 0, including after Ignore, which
    ''' leaves without comparing or copying back.
    ''' </summary>
    Function lancemaj_base_compta() As Integer
        Dim essai As Boolean
        Dim myreponse As Integer
        Dim write_log As String
        Dim vtableexist As Boolean
        Dim vchampexist As Boolean
        Dim mydyna5 As DAO.Recordset
        Dim dbn As DAO.Database
        Dim Dyn As DAO.Recordset
        Dim var1 As Short
        essai = False
        myreponse = 0
        vardbold = vardest & "ref\baseref.mdb"
        If Dir(vardbold) <> "" Then Kill(vardbold)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Compact.Show()
        Compact.Label1.Text = "Base de données " & varpathcdbc & "ixranixc.mdb"
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        majmdb.Show()
        'compactage
        If version < 7150000 Then
            ' Below the threshold the copy is written explicitly in Jet 4.0 format; this branch
            ' has no Try, so a compaction error propagates to the caller.
            DAODBEngine_definst.CompactDatabase(varpathcdbc & "ixranixc.mdb", vardbold, , DAO.DatabaseTypeEnum.dbVersion40)
            write_log = majmdb.Text2.Text & "CompactDatabase dbVersion40 " & varpathcdbc & "ixranixc.mdb"
            writelogFM(write_log)
        Else
            ' essai is set True at the start of each pass and only Retry sets it back to False, so
            ' the loop repeats only on Retry; Abort returns -1 and Ignore closes the forms and
            ' exits.
            Do
                essai = True
                Try
                    ' Deleting inside the loop clears a partial file left by a failed attempt
                    ' before the next try.
                    If Dir(vardbold) <> "" Then Kill(vardbold)
                    DAODBEngine_definst.CompactDatabase(varpathcdbc & "ixranixc.mdb", vardbold)
                    write_log = majmdb.Text2.Text & "CompactDatabase  " & varpathcdbc & "ixranixc.mdb"
                    writelogFM(write_log)
                Catch Exception As Exception
                    myreponse = MsgBox("Erreur : " & Err.Description & vbCrLf & "Lors du compactage de " & varpathcdbc & "ixranixc.mdb", MsgBoxStyle.AbortRetryIgnore)
                    write_log = "Erreur : " & Err.Description & vbCrLf & "Lors du compactage de " & varpathcdbc & "ixranixc.mdb"
                    writelogFM(write_log)
                    If myreponse = MsgBoxResult.Abort Then 'abort
                        lancemaj_base_compta = -1
                        Exit Function
                    End If
                    If myreponse = MsgBoxResult.Retry Then 'retry
                        essai = False
                    End If
                    If myreponse = MsgBoxResult.Ignore Then 'ignore
                        Compact.Close()
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        majmdb.Close()
                        Exit Function
                    End If
                End Try

            Loop Until essai = True
        End If
        Compact.Close()

        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        write_log = "MISE A JOUR version " & vnewversion & " DU " & Now & vbCrLf & "Base de donnée : " & varpathcdbc & "ixranixc.mdb" & vbCrLf
        writelogFM(write_log)

        ' Compares the reference structure with the scratch copy; the False flag is the argument
        ' for which lancemaj_base_donnee passes IxraNix.SQL_Base.
        compare_bd_ixranix(vardest & "ref\bd\ixranixc.mdb", vardbold, False)

        ' The live file is overwritten only if the scratch copy still exists, and the scratch is
        ' removed afterwards.
        If Dir(vardbold) <> "" Then FileCopy(vardbold, varpathcdbc & "ixranixc.mdb")
        If Dir(vardbold) <> "" Then Kill(vardbold)
        System.Windows.Forms.Application.DoEvents()

        Dim dbs As DAO.Database
        dbs = DAODBEngine_definst.OpenDatabase(varpathcdbc & "ixranixc.mdb", False, False)
        Dim mondyna2 As DAO.Recordset
        ' A snapshot is enough because only the aggregate is read.
        mondyna2 = dbs.OpenRecordset("select max(identacte) as [maxid] from actes", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        'ajout des actes de 1 A 100 s'ils n'existent pas
        If mondyna2.Fields("maxid").Value < 100 Then
            var1 = 1

            Do
                ' One dynaset per id. Str puts a leading space before positive numbers, so
                ' Trim(Str(5)) gives "5" for the WHERE clause.
                Dyn = dbs.OpenRecordset("select * from actes where identacte=" & Trim(Str(var1)), DAO.RecordsetTypeEnum.dbOpenDynaset)

                ' = binds tighter than And, so this reads EOF And (BOF = True); both true means no
                ' row has this id.
                If Dyn.EOF And Dyn.BOF = True Then
                    Dyn.AddNew()
                    ' Option Strict Off lets the string be converted to the field's type on
                    ' assignment.
                    Dyn.Fields("identacte").Value = Trim(Str(var1))
                    Dyn.Update()

                End If
                ' Each per-id recordset is closed before the next is opened, so at most one is
                ' held at a time.
                Dyn.Close()

                var1 = var1 + 1
            Loop Until var1 > 100

        End If
        mondyna2.Close()
        dbs.Close()

        majmdb.Close()
        System.Windows.Forms.Application.DoEvents()
    End Function

    ''' <summary>
    ''' Updates the main database. When vtypeinstall is 0 nothing runs and the result is 0; -1 is
    ''' returned only on Abort during the purge or the compaction.
    ''' </summary>
    Function lancemaj_base_donnee() As Integer
        Dim essai As Boolean
        Dim myreponse As Integer
        Dim db1 As DAO.Database
        Dim write_log As String
        essai = False
        myreponse = 0
        If vtypeinstall <> 0 Then
            ' With a SQL base the structure comparison runs directly with the SQL flag, with no
            ' compaction and no copy back; vardbold is passed with whatever value earlier code
            ' left in it.
            If IxraNix.SQL_Base = True Then

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                write_log = "MISE A JOUR version " & vnewversion & " DU " & Now & vbCrLf & "Base de donnée : " & IxraNix.SQL_String & "ixranix.mdb" & vbCrLf

                writelogFM(write_log)

                compare_bd_ixranix(vardest & "ref\bd\ixranix.mdb", vardbold, IxraNix.SQL_Base)

            Else
                ' Kill raises an error when the scratch file cannot be deleted, for example while
                ' it is open; the same Abort, Retry and Ignore rule as the compaction loop
                ' applies.
                Do
                    essai = True
                    vardbold = vardest & "ref\baseref.mdb"
                    Try
                        If Dir(vardbold) <> "" Then Kill(vardbold)

                    Catch Exception As Exception
                        myreponse = MsgBox("Erreur : " & Err.Description & vbCrLf & "Lors de la purge de " & vardbold, MsgBoxStyle.AbortRetryIgnore)
                        If myreponse = MsgBoxResult.Abort Then 'abort
                            lancemaj_base_donnee = -1
                            Exit Function
                        End If
                        If myreponse = MsgBoxResult.Retry Then 'retry
                            essai = False
                        End If
                        If myreponse = MsgBoxResult.Ignore Then 'ignore
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                            majmdb.Close()
                            Exit Function
                        End If
                    End Try

                Loop Until essai = True

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Compact.Show()
                Compact.Label1.Text = "Base de données " & varpathcdb & "ixranix.mdb"
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                majmdb.Show()
                'compactage
                If version < 7150000 Then
                    DAODBEngine_definst.CompactDatabase(varpathcdb & "ixranix.mdb", vardbold, , DAO.DatabaseTypeEnum.dbVersion40)
                    write_log = majmdb.Text2.Text & "CompactDatabase dbVersion40 " & varpathcdb & "ixranix.mdb"
                    writelogFM(write_log)
                Else
                    Do
                        essai = True
                        Try
                            ' The log line is written before the attempt, so it appears even when
                            ' compaction then fails and the loop retries.
                            write_log = majmdb.Text2.Text & "CompactDatabase " & varpathcdb & "ixranix.mdb"
                            writelogFM(write_log)
                            DAODBEngine_definst.CompactDatabase(varpathcdb & "ixranix.mdb", vardbold)

                        Catch Exception As Exception
                            myreponse = MsgBox("Erreur : " & Err.Description & vbCrLf & "Lors du compactage de " & varpathcdb & "ixranix.mdb", MsgBoxStyle.AbortRetryIgnore)
                            If myreponse = MsgBoxResult.Abort Then 'abort
                                lancemaj_base_donnee = -1
                                Exit Function
                            End If
                            If myreponse = MsgBoxResult.Retry Then 'retry
                                essai = False
                            End If
                            If myreponse = MsgBoxResult.Ignore Then 'ignore
                                Compact.Close()
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                majmdb.Close()
                                Exit Function
                            End If
                        End Try

                    Loop Until essai = True
                End If
                Compact.Close()
                System.Windows.Forms.Application.DoEvents()
                Dim vtableexist As Boolean
                Dim vchampexist As Boolean
                Dim mydyna5 As DAO.Recordset
                Dim dbn As DAO.Database
                Dim Dyn As DAO.Recordset
                Dim var1 As Short
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                write_log = "MISE A JOUR version " & vnewversion & " DU " & Now & vbCrLf & "Base de donnée : " & varpathcdb & "ixranix.mdb" & vbCrLf
                writelogFM(write_log)

                compare_bd_ixranix(vardest & "ref\bd\ixranix.mdb", vardbold, False)

                ' The scratch file stays in place after the copy; the next compacting routine
                ' deletes it before use.
                If Dir(vardbold) <> "" Then FileCopy(vardbold, varpathcdb & "ixranix.mdb")

            End If

            majmdb.Close()
            System.Windows.Forms.Application.DoEvents()
            ' Runs after both branches and always reads the local file varpathcdb & "ixranix.mdb",
            ' even when the SQL branch was taken.
            giveversion(varpathcdb & "ixranix.mdb")
        End If

    End Function
    ''' <summary>
    ''' Same sequence as the main database, but without prompts: a failure in Kill, CompactDatabase
    ''' or FileCopy propagates to the caller.
    ''' </summary>
    Sub lancemaj_base_planches()
        Dim essai As Boolean
        Dim myreponse As Integer
        Dim write_log As String
        Dim vtableexist As Boolean
        Dim vchampexist As Boolean
        Dim mydyna5 As DAO.Recordset
        Dim dbn As DAO.Database
        Dim numreg As Long
        If vtypeinstall <> 0 Then

            vardbold = vardest & "ref\baseref.mdb"
            ' Clears the scratch path so CompactDatabase can create it.
            If Dir(vardbold) <> "" Then Kill(vardbold)

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Compact.Show()
            Compact.Label1.Text = "Base de données " & varpathcdb & "planches.mdb"
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            'compactage
            If version < 7150000 Then
                DAODBEngine_definst.CompactDatabase(varpathcdb & "planches.mdb", vardbold, , DAO.DatabaseTypeEnum.dbVersion40)
                write_log = majmdb.Text2.Text & "CompactDatabase dbVersion40 " & varpathcdb & "planches.mdb"
                writelogFM(write_log)
            Else
                DAODBEngine_definst.CompactDatabase(varpathcdb & "planches.mdb", vardbold)
                write_log = majmdb.Text2.Text & "CompactDatabase " & varpathcdb & "planches.mdb"
                writelogFM(write_log)
            End If
                'fin du compactage
                Compact.Close()
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                write_log = "MISE A JOUR version " & vnewversion & " DU " & Now & vbCrLf & "Base de donnée : " & varpathcdb & "planches.mdb" & vbCrLf
                writelogFM(write_log)

                ' planches.mdb is compared with its own reference file under ref\bd.
                compare_bd_ixranix(vardest & "ref\bd\planches.mdb", vardbold, False)


                If Dir(vardbold) <> "" Then FileCopy(vardbold, varpathcdb & "planches.mdb")

            majmdb.Close()
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Compacts the bio database at varpathcdbbio into the scratch file, compares it and writes it
    ''' back over the same path.
    ''' </summary>
    Sub lancemaj_base_bio()
        Dim essai As Boolean
        Dim myreponse As Integer
        Dim write_log As String
        Dim vtableexist As Boolean
        Dim vchampexist As Boolean
        Dim mydyna5 As DAO.Recordset
        Dim dbn As DAO.Database
        Dim numreg As Long
        If vtypeinstall <> 0 Then

            vardbold = vardest & "ref\baseref.mdb"
            If Dir(vardbold) <> "" Then Kill(vardbold)

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Compact.Show()
            Compact.Label1.Text = "Base de données " & varpathcdbbio
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
            'compactage
            If version < 7150000 Then
                DAODBEngine_definst.CompactDatabase(varpathcdbbio, vardbold, , DAO.DatabaseTypeEnum.dbVersion40)
                write_log = majmdb.Text2.Text & "CompactDatabase dbVersion40 " & varpathcdbbio
                writelogFM(write_log)
            Else

                DAODBEngine_definst.CompactDatabase(varpathcdbbio, vardbold)
                write_log = majmdb.Text2.Text & "CompactDatabase " & varpathcdbbio
                writelogFM(write_log)
            End If
            Compact.Close()
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' The reference used here is the main ref\bd\ixranix.mdb, not a separate bio
            ' reference.
            compare_bd_ixranix(vardest & "ref\bd\ixranix.mdb", vardbold, False)

            If Dir(vardbold) <> "" Then FileCopy(vardbold, varpathcdbbio)

            majmdb.Close()
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Content migrations. Each block runs when version is below its threshold, so blocks are
    ''' independent and an older install gets several: version 700000 runs every block, in the order
    ''' written.
    ''' </summary>
    Sub lancemaj_contenu_des_tables()

        fcMain.Text = "Mise à jour de IxraNix"
        fcMain.Label1.Text = "mise à jour du contenu des tables..."
        fcMain.Show()
        fcMain.Refresh()
        If vtypeinstall <> 0 Then
            If version < 720000 Then
                'ici copie de la table des types de courrier et mise à jour du nom des fichiers associés
                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "crotype", "crotype", False)
                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "flashtype", "flashtype", False)
                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "courriertype", "courriertype", False)

                'mise à jour des données
                If UCase(vardest) <> UCase("c:\ixranix\") Then
                    mydb1 = DAODBEngine_definst.OpenDatabase(varpathcdb & "ixranix.mdb", False, False, "")
                    For i = 0 To 2
                        ' mydyna1 is a shared global, so the previous table's recordset is closed
                        ' before the next is opened; the last one is closed after the loop.
                        If i > 0 Then mydyna1.Close()
                        Select Case i
                            Case 0
                                mydyna1 = mydb1.OpenRecordset("courriertype", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)

                            Case 1
                                mydyna1 = mydb1.OpenRecordset("crotype", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)

                            Case 2
                                mydyna1 = mydb1.OpenRecordset("flashtype", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)

                        End Select
                        ' An empty table is skipped because MoveFirst would fail on it.
                        If mydyna1.BOF And mydyna1.EOF = True Then
                        Else 'lancement des requetes
                            mydyna1.MoveFirst()
                            ' One transaction per table, covering every row edit, committed once
                            ' the loop reaches EOF.
                            DAODBEngine_definst.BeginTrans()
                            Do While mydyna1.EOF = False
                                mydyna1.Edit()
                                ' Replaces the first 11 characters, the length of "c:\ixranix\",
                                ' with vardest. For example "c:\ixranix\lettre.doc" with vardest
                                ' "d:\appli\" becomes "d:\appli\lettre.doc". Each NomFichier must
                                ' be at least 11 characters long.
                                mydyna1.Fields("NomFichier").Value = vardest & Microsoft.VisualBasic.Right(mydyna1.Fields("NomFichier").Value, Microsoft.VisualBasic.Len(mydyna1.Fields("NomFichier").Value) - 11)
                                mydyna1.Update()
                                mydyna1.MoveNext()

                            Loop
                            DAODBEngine_definst.CommitTrans() 'validation de la mise à jour

                        End If
                    Next i
                    mydyna1.Close()

                    mydb1.Close()
                End If
            End If
            If version < 740000 Then
                ' Both routines run in this order under the same threshold.
                ajoutnewobjet()
                updatetabletypebjet()
            End If
            If version < 770000 Then
                'ti de la table biorapport
                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "biorapports", "biorapports", False)
                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "biofamille", "biofamille", False)

                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "BioExamenType", "BioExamenType", False)
                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "BioLigneExamenType", "BioLigneExamenType", False)

                ' Opened only after the reference tables have been copied, so the rewrite sees the
                ' new biorapports rows.
                mydb1 = DAODBEngine_definst.OpenDatabase(varpathcdb & "ixranix.mdb", False, False, "")
                'copie des bulletins des archives sous le REPERTOIRE IXRANIX
                mydyna1 = mydb1.OpenRecordset("biorapports", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)

                If mydyna1.BOF And mydyna1.EOF = True Then
                Else
                    mydyna1.MoveFirst()
                    DAODBEngine_definst.BeginTrans()
                    'boucle de mise à jour des enregistrements
                    Do While mydyna1.EOF = False
                        mydyna1.Edit()
                        If mydyna1.Fields("Fichier").Value <> "" Then
                            ' Uses the same 11-character prefix swap as the letter types, but with
                            ' IxraNix.ixranixDestDir as the new prefix. Empty values are left as
                            ' they are, yet every row still goes through Edit and Update.
                            mydyna1.Fields("Fichier").Value = IxraNix.ixranixDestDir & Microsoft.VisualBasic.Right(mydyna1.Fields("Fichier").Value, Microsoft.VisualBasic.Len(mydyna1.Fields("Fichier").Value) - 11)

                        End If
                        mydyna1.Update()
                        mydyna1.MoveNext()

                    Loop
                    DAODBEngine_definst.CommitTrans() 'validation de la mise à jour

                End If
                mydyna1.Close()
                mydb1.Close()
            End If
            If version < 790000 Then
                'recherche des anciens certificats
                maj_combocertif(varpathcdb & "ixranix.mdb")

                fcMain.Label1.Text = "mise à jour de la date de modification..."
                fcMain.Show()
                fcMain.Refresh()
                ' The progress label is changed before this call so the form shows which step is
                ' running.
                maj_datemajgene(varpathcdb & "ixranix.mdb")

            End If
            If version < 7130000 Then
                'ti de la table S_Categorie
                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "S_Categorie", "S_Categorie", False)

            End If
            If version < 7140000 Then
                ' These two copies are the only ones in this routine that pass IxraNix.SQL_Base as
                ' the last flag; every earlier copy passes False.
                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "famille_type", "famille_type", IxraNix.SQL_Base)
                copy_table_bd_dif(vardest & "ref\bd\ixranix.mdb", varpathcdb & "ixranix.mdb", "famille_code_hl7", "famille_code_hl7", IxraNix.SQL_Base)

            End If

        End If
    End Sub
End Module
