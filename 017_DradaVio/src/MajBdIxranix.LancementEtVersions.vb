' Drives the application's update run and supplies the helpers it uses. destpaths reads folder and
' database locations from an INI file into module-level variables. lancemaj and lancemajAvant710
' then read the stored version and run the update steps in a fixed order, and lancemaj also
' records the new version. DAO databases and recordsets live in shared module-level variables such
' as mydbold, mydyna and mydyna1, so each helper opens and closes its own database and these calls
' must not overlap. Other helpers rebuild tables through a temporary table named tempo, copy or
' delete files and folders, and add progress text to majmdb.Text2 or a log file.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module MajBdIxranix
	
    '==========================================================================================
    ' $procName:copy_table_bd_dif
    ' $description:Description

    ' $input/output:
    '
    '==========================================================================================
    Public Sub copy_table_bd_dif(ByRef bd1 As String, ByRef bd2 As String, ByRef vtable1 As String, ByRef vtable2 As String, Optional ByRef l_SQL As Boolean = False)
        ' Copies every row of vtable1 in the file bd1 into vtable2, but only when the source has
        ' rows and the target table is empty. A non-empty target is left untouched.
        mydb1 = DAODBEngine_definst.OpenDatabase(bd1)
        sqlstr = "SELECT *  FROM " & vtable1
        mydyna1 = mydb1.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' With an empty source, the target database is never opened, and only the source is
        ' closed.
        If Not (mydyna1.EOF And mydyna1.BOF) Then
            ' When l_SQL is set, the target is opened through the connection string SQL_String in
            ' gwsMainWS, and bd2 is ignored.
            If l_SQL Then
                Dim str As String = New String(CChar(" "), 2048)
                str = SQL_String
                mydb2 = gwsMainWS.OpenDatabase("", 0, 0, str)
            Else
                mydb2 = DAODBEngine_definst.OpenDatabase(bd2)
            End If
            sqlstr = "SELECT *  FROM " & vtable2

            mydyna2 = mydb2.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            ' --------- boucle de copie ---------

            If mydyna2.RecordCount = 0 Then
                mydyna1.MoveFirst()
                While Not mydyna1.EOF
                    ' Each row gets its own transaction, so rows committed before a failure stay
                    ' in the target.
                    DAODBEngine_definst.BeginTrans()
                    mydyna2.AddNew()
                    ' Field names come from the source TableDefs and are looked up by name in the
                    ' target. The target must therefore have a field with each source field's
                    ' name, though the field order may differ.
                    For i = 0 To mydb1.TableDefs.Item(vtable1).Fields.Count - 1
                        mydyna2.Fields.Item(mydb1.TableDefs.Item(vtable1).Fields.Item(i).Name).Value = mydyna1.Fields.Item(mydb1.TableDefs.Item(vtable1).Fields.Item(i).Name).Value
                    Next i
                    mydyna2.Update()
                    DAODBEngine_definst.CommitTrans()
                    mydyna1.MoveNext()
                End While 'loop de la table
            End If
            mydyna2.Close()
            mydb2.Close()
        End If
        mydyna1.Close()
        mydb1.Close()
    End Sub
    '==========================================================================================
    ' $procName: delete_db
    ' $description:Description
    ' $input/output:
    '
    '==========================================================================================
    Public Sub delete_db(ByRef vPath As String, ByRef vdb As String)
        ' vPath is concatenated directly with vdb, so it must end with a path separator. Nothing
        ' happens if the file does not exist.
        If Dir(vPath & vdb) <> "" Then Kill(vPath & vdb)
    End Sub

    ''' <summary>
    ''' Deletes the table vtable from mydbold, which the caller must already have open. Names are
    ''' compared ignoring case.
    ''' </summary>
    Public Sub delete_table(ByRef vtable As String)
        'suppression d'une table par son nom
        '--------------------------------
        On Error GoTo errdeleteTable
        Dim vnol As Short
        Dim vdtbd As DAO.TableDef

        ' vnol stays -1 unless an error sends control to errdeleteTable, which sets it to 0.
        vnol = -1
        ' An error during the scan resumes at the next statement, so the sub still goes on to the
        ' log step.
        For Each vdtbd In mydbold.TableDefs
            If UCase(vdtbd.Name) = UCase(vtable) Then
                mydbold.TableDefs.Delete(vtable)
            End If
        Next vdtbd

        ' Option Compare Text makes this comparison ignore case. Dropping tempo is never logged,
        ' and another table is logged only when no error occurred.
        If vtable <> "tempo" Then
            If vnol <> 0 Then	'dans 97 , pb err non declanché
                majmdb.Text2.Text = majmdb.Text2.Text & "supprime table " & vtable & vbCrLf
            End If
        End If
        Exit Sub
        '----------------------------
errdeleteTable:
        ' Records the failure, then resumes after the line that failed.
        vnol = 0
        Resume Next
    End Sub

    '==========================================================================================
    ' $procName: filelog
    ' $description:Description
    ' $input/output:
    '
    '==========================================================================================
    Public Sub filelog()
        ' Replaces c:\maj.log with the full current content of majmdb.Text2. The file holds only
        ' the latest run, not a history.
        If Dir("c:\maj.log") <> "" Then Kill("c:\maj.log")
        ' File number 1 is also used by writelogFM. Both close it before returning, so neither
        ' leaves it open for the other.
        FileOpen(1, "c:\maj.log", OpenMode.Append)
        PrintLine(1, majmdb.Text2.Text)
        FileClose(1)
    End Sub


    '==========================================================================================
    ' $procName: killrep
    ' $description:Suppression d'un répertoire
    ' $input/output: rep (In) = Nom du répertoire
    '
    '==========================================================================================
    Public Sub killrep(ByRef rep As String)
        ' Errors are ignored. A file that cannot be deleted, or a subfolder left inside, makes
        ' RmDir fail without notice.
        On Error Resume Next
        Dim vdir As String
        ' rep must end with a backslash. The attribute mask adds read-only, hidden and system
        ' files to the normal files Dir already lists.
        vdir = Dir(rep & "*.*", FileAttribute.ReadOnly Or FileAttribute.Hidden Or FileAttribute.System)

        While Len(vdir) > 0
            SetAttr(rep & vdir, FileAttribute.Normal)
            Kill(rep & vdir)
            vdir = Dir()
        End While
        ' The folder can be removed only after the loop has emptied it.
        RmDir(rep)
    End Sub

    '==========================================================================================
    ' $procName: repfilescopy
    ' $description:Copy de tous les fichiers d'un répertoire sans les sous repertoires
    ' $input/output: filessource (In) = Nom du répertoire source
    '                filesdest   (In) = Nom du répertoire destination
    '
    '==========================================================================================
    Public Sub repfilescopy(ByRef filessource As String, ByRef filesdest As String)
        Try
            ' The parameters are ByRef, so the caller's strings also gain the trailing backslash.
            If Right(filessource, 1) <> "\" Then filessource = filessource & "\"
            If Right(filesdest, 1) <> "\" Then filesdest = filesdest & "\"
            For Each file As String In System.IO.Directory.GetFiles(filessource)
                Try
                    ' Dir on an existing full path returns just its file name, which is then
                    ' joined to the destination folder.
                    Dim Filenameinrep As String = Dir(file)
                    ' Existing destination files are never overwritten. Errors on one file are
                    ' swallowed, so the remaining files are still copied.
                    If Not FileIO.FileSystem.FileExists(filesdest & Filenameinrep) Then
                        FileIO.FileSystem.CopyFile(file, filesdest & Filenameinrep)
                    End If
                Catch ex As Exception

                Finally
                End Try
            Next file
        Catch ex As Exception

        Finally
        End Try
    End Sub

    '==========================================================================================
    ' $procName: findversion
    ' $description:Recuperation du numero du fichier
    ' $input/output: db (in) = full path
    '==========================================================================================
    Public Function findversion(ByRef vbd As String) As Integer
        ' Returns the value of the version field in the first row of the version table. An empty
        ' table returns 0, the function's default.
        On Error GoTo findversionId
        If SQL_Base Then
            mydbold = DAODBEngine_definst.OpenDatabase("", False, False, SQL_String)
        Else
            mydbold = DAODBEngine_definst.OpenDatabase(vbd, False, False)
        End If
        ' mydbold and mydyna are the shared module variables, so this call closes them before
        ' returning. With SQL_Base set, the connection string is used and vbd is ignored.
        mydyna = mydbold.OpenRecordset("version ", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If Not (mydyna.BOF And mydyna.EOF) Then
            mydyna.MoveFirst()
            DAODBEngine_definst.BeginTrans()
            findversion = mydyna.Fields.Item("version").Value
            DAODBEngine_definst.CommitTrans()
        End If
        mydyna.Close()
        mydbold.Close()
        Exit Function
findversionId:
        ' Error 3078 makes the result 0 and the caller carries on. Any other error shows its
        ' description and ends the program.
        Select Case Err.Number

            Case 3078
                findversion = 0
                mydbold.Close()
            Case Else
                MsgBox(Err.Description, MsgBoxStyle.Critical, "Erreur : " & Err.Number)
                End
        End Select
    End Function

    '==========================================================================================
    ' $procName: lancemajAvant710
    ' $description: Lance la mise à jour de patients (qui doit etre < à la version 710)
    ' $input/output:
    '
    '==========================================================================================
    Public Sub lancemajAvant710()
        Dim vmsg As String
        Dim vret As Integer
        ' Fills vardest, varpathcdb and varpathcdbbio, which every following step relies on.
        destpaths() ' donne le path et nom de la base de données actuelles

        ' Going on requires either the program file in vardest or the database in varpathcdb.
        If Dir(vardest & "ixranix.exe") <> "" Or Dir(varpathcdb & "ixranix.mdb") <> "" Then
            Dim vvdb As String = (varpathcdb & "ixranix.mdb")
            ' Stores the current version in the module-level version variable that the later
            ' update steps read.
            version = findversion(vvdb)
            fcMain.Hide()

            'fichier de compta pour maj < version 710
            lancemaj_base_compta()

            ' A result of -1 ends the program. Any other negative result runs the database update
            ' again, and 0 or more moves on.
            Do
                vret = lancemaj_base_donnee()
                If vret = -1 Then
                    End
                End If
            Loop While vret < 0 'donne version à lancemaj_base_donnee
            ' The bio update runs only when the INI file gave an mdbbio path.
            If varpathcdbbio <> "" Then lancemaj_base_bio()

            lancemaj_contenu_des_tables()


            lancemaj_des_fichiers()

            lancemaj_fichier_ini()


        Else
            vmsg = "Mise à jour annulée, chemin incorrect."
            GoTo lancemajErr
        End If

        Exit Sub
lancemajErr:
        If vmsg = "" Then vmsg = "Erreur N° " & Err.Number
        MsgBox(Err.Description, MsgBoxStyle.Critical, vmsg)
        End
    End Sub
    '==========================================================================================
    ' $procName: lancemaj
    ' $description: lance la mise à jour dans l"ordre
    ' $input/output:
    '
    '==========================================================================================
    Public Sub lancemaj()
        Dim vmsg As String
        Dim vret As Integer
        destpaths() ' donne le path et nom de la base de données actuelles

        If Dir(vardest & "ixranix.exe") <> "" Or Dir(varpathcdb & "ixranix.mdb") <> "" Then
            Dim vvdb As String = (varpathcdb & "ixranix.mdb")
            ' Same start as lancemajAvant710, but the patient database comes first and the
            ' accounting update comes later.
            version = findversion(vvdb)
            fcMain.Hide()

            'mise à jour de la base de patients
            vmsg = "mise à jour de la base de donnée patient"
            ' The same retry rule applies: -1 ends the program, other negatives repeat, and 0 or
            ' more continues.
            Do
                vret = lancemaj_base_donnee()
                If vret = -1 Then
                    End
                End If
            Loop While vret < 0
            'le fichier var doit etre mis à jour apres maj  de la base de patients
            vmsg = "mise à jour du contenu de la base de donnée patient"
            'puis mise à jour des tables
            lancemaj_contenu_des_tables()

            ' giveversion writes vnewversion only after the structure and table contents are
            ' updated. A run that stops earlier keeps the old number, so the next run repeats the
            ' steps.
            vvdb = (varpathcdb & "ixranix.mdb")
            giveversion(vvdb)
            vmsg = "mise à jour  de la base de donnée bio"
            If varpathcdbbio <> "" Then lancemaj_base_bio()
            vmsg = "mise à jour des fichiers"
            lancemaj_des_fichiers()


            'puis la compta
            vmsg = "mise à jour  de la base de donnée compta"
            lancemaj_base_planches()
            ' The accounting update loops on its result using the same -1 and negative rules as
            ' the database update.
            Do
                vret = lancemaj_base_compta()
                If vret = -1 Then
                    End
                End If
            Loop While vret < 0
            lancemaj_des_fichiers_modeles()
            vmsg = "mise à jour des fichiers modèles"

            'puis les autres
            vmsg = "mise à jour du fichier INI"
            lancemaj_fichier_ini()
            vmsg = "mise à jour des fichiers INI"
            lancemaj_doc_uti()
        Else
            vmsg = "Mise à jour annulée, chemin incorrect."
            GoTo lancemajerr
        End If

        Exit Sub
' This label is reached only from the path check, and no On Error is set. vmsg therefore always
' holds the cancel message here, and the program then ends.
lancemajerr:
        If vmsg = "" Then vmsg = "Erreur N° " & Err.Number
        MsgBox(Err.Description, MsgBoxStyle.Critical, vmsg)
        End
    End Sub

    '==========================================================================================
    ' $procName: modif_table
    ' $description:Description
    ' $input/output:
    '
    '==========================================================================================
    Public Sub modif_table(ByVal vtref As String, ByVal vtold As String)
        'copie d"une table existante  dans un table tempo puis delete de la table
        'creation de la table à partir de la recupation des donnnees sur vtref
        Dim vt, vt1, vt2 As String
        vt = Trim("tempo")
        ' Rebuilds table vtold with the structure of vtref while keeping vtold's data. mydbold
        ' must already be open, because delete_table and Execute use it. Any leftover tempo is
        ' dropped first.
        delete_table(vt)
        'copie d"une table existante  dans une table tempo
        '-----------------------------------------------
        'copie de la table de reference dans tempo
        vt1 = Trim(vtref)
        vt2 = Trim("tempo")
        ' ajout_table is given vtref and tempo, the reference table and the name of the table to
        ' create.
        ajout_table(vt1, vt2)
        'copie des donnees de la table existante dans tempo
        vt1 = Trim(vtold)
        vt2 = Trim("tempo")
        ' The data is copied into tempo before vtold is deleted. Reversing this order would lose
        ' the rows.
        copy_table(vt1, vt2)
        majmdb.Text2.Text = majmdb.Text2.Text & "copie des données " & vtref & " dans tempo" & vbCrLf
        'suppression de la table existante
        '----------------------------------
        vt1 = Trim(vtold)
        delete_table(vt1)
        'creation de la table à partir de la recupation des donnnees sur vtref
        '--------------------------------------------------------------
        sqlstr = "SELECT * INTO  " & vtold & " FROM TEMPO"

        ' SELECT INTO recreates vtold from tempo's structure and rows. The old table must already
        ' be gone for the name to be free.
        mydbold.Execute(sqlstr)
        majmdb.Text2.Text = majmdb.Text2.Text & "recréation de table " & vtref & " à partir de tempo" & vbCrLf
        'suppression de la table tempo
        vt = Trim("tempo")
        delete_table(vt)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    '==========================================================================================
    ' $procName: destpaths
    ' $description:Description
    ' $input/output:
    '
    '==========================================================================================

    Public Function destpaths() As Short
        Dim varpathprog As String
        Dim varpathflash As String
        Dim varpathcro As String
        Dim varvolume As String = ""
        Dim longStr As Integer
        Dim StrTmp As String
        Dim sResult As String

        ' Reads the INI file named by setupo.filenameini. Returns 0 if the user gives no valid
        ' file, otherwise -1 after the path variables are set.
        If Not FileExists(setupo.filenameini) Then
            MsgBox("Impossible de trouver le fichier:" & vbCrLf & _
                   setupo.filenameini & vbCrLf & _
                   "Le chemin n'est pas valide." & vbCrLf & _
                   "Indiquer un chemin valide pour ce fichier.", MsgBoxStyle.Exclamation, "Attention")
            ' Keeps asking until the chosen file exists and its name ends with varptini, compared
            ' ignoring case. An empty answer gives up.
            Do
                setupo.filenameini = fcOutils.findpath(varvolume, varptini)
                If setupo.filenameini = "" Then
                    Return 0
                End If
            Loop Until FileExists(setupo.filenameini) AndAlso UCase(VB.Right(setupo.filenameini, Len(varptini))) = UCase(varptini)
        End If

        sResult = Space(255)
        ' GetPrivateProfileString returns the number of characters copied, so Left with that count
        ' keeps exactly the value. A missing key gives the default "error".
        longStr = fcDeclar.GetPrivateProfileString("path", "help", "error", sResult, 255, setupo.filenameini)
        vardest = Left(sResult, longStr)
        ' Cuts after the last backslash. For example, "C:\app\help.chm" becomes "C:\app\".
        vardest = jusquainverse(vardest, "\")


        '----------chemin de la base de donnees---------------------------------------------
        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "mdb", "error", sResult, 255, setupo.filenameini)
        StrTmp = Trim(sResult) 'cherche le chemin de la base de donnee pat
        ' The buffer holds the value, a terminating null, then padding spaces, so Trim stops at
        ' the null and this drops it. Dropping the 11 characters of "ixranix.mdb" then keeps the
        ' folder, e.g. "C:\app\bd\ixranix.mdb" gives "C:\app\bd\".
        StrTmp = Left(StrTmp, Len(StrTmp) - 1)
        varpathcdb = Left(StrTmp, Len(StrTmp) - 11)

        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "mdbc", "error", sResult, 255, setupo.filenameini)
        StrTmp = Trim(sResult)
        StrTmp = Left(StrTmp, Len(StrTmp) - 1)
        ' Same as the mdb entry, but 12 characters are dropped to remove the file name and keep
        ' the folder.
        varpathcdbc = Left(StrTmp, Len(StrTmp) - 12)

        varpathcdbbio = ""
        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "mdbbio", "", sResult, 255, setupo.filenameini)
        StrTmp = Trim(sResult) ' idem pour base de donnee BIO
        StrTmp = Left(StrTmp, Len(StrTmp) - 1)
        ' Unlike mdb and mdbc, the bio entry keeps its full value, file name included. If the key
        ' is missing or blank, varpathcdbbio stays "".
        If Trim(StrTmp) <> "" Then varpathcdbbio = StrTmp

        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "data", "", sResult, 255, setupo.filenameini)
        ' The remaining keys default to "" when absent.
        varpathdata = Left(sResult, longStr)

        '---------------path courrier, corres certif , cro, flash, modeles, progs-------
        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "corres", "", sResult, 255, setupo.filenameini)
        varrepcorres = Left(sResult, longStr)

        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "courrier", "", sResult, 255, setupo.filenameini)
        varpathcou = Left(sResult, longStr)

        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "certif", "", sResult, 255, setupo.filenameini)
        varpathcertif = Left(sResult, longStr)

        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "modele", "", sResult, 255, setupo.filenameini)
        varpathmod = Left(sResult, longStr)


        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "cro", "", sResult, 255, setupo.filenameini)
        varpathcro = Left(sResult, longStr)

        sResult = Space(255)
        longStr = fcDeclar.GetPrivateProfileString("path", "flash", "", sResult, 255, setupo.filenameini)
        varpathflash = Left(sResult, longStr)

        Return -1

    End Function

    '==========================================================================================
    ' $procName:jusquainverse
    ' $description: renvoie la chaine jusqu'à l'inverse de lt
    ' $input/output:
    '
    '==========================================================================================
    Public Function jusquainverse(ByRef txt As String, ByRef lt As String) As String
        ' Returns txt up to and including its last lt character. For "C:\app\help.chm" with "\",
        ' the letters are dropped one by one until position 7 holds "\", which gives "C:\app\".
        ' With no lt, everything is dropped and "" is returned.
        If txt = "" Then jusquainverse = ""
        Dim r As Integer
        Dim txtr As String
        txtr = Trim(txt)

        For r = 1 To Len(Trim(txt))
            ' The position is taken from the trimmed copy but read from txt itself, so the two
            ' agree only when txt has no leading spaces.
            If Mid(txt, Len(txtr), 1) <> lt Then
                txtr = Left(txtr, Len(txtr) - 1)
            Else
                Exit For
            End If
        Next r
        jusquainverse = Trim(txtr)
        Exit Function
    End Function

    ''' <summary>
    ''' Joins the trimmed ini values of all users, separated by ";". Null values are skipped, so
    ''' "a", Null, "b" gives "a;b". An empty table gives "".
    ''' </summary>
    Public Function LoadListIniSplit() As String
        Dim sRes As String = ""

        mydbold = DAODBEngine_definst.OpenDatabase(varpathcdb & "ixranix.mdb", False, False)
        Dim mydyna As DAO.Recordset = mydbold.OpenRecordset("select * from utilisateurs ", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If Not (mydyna.BOF And mydyna.EOF) Then
            mydyna.MoveFirst()
            While Not mydyna.EOF
                ' The separator is added only before the second and later values, so the result
                ' never starts or ends with ";".
                If Not (IsDBNull(mydyna.Fields.Item("ini").Value)) Then
                    If sRes <> "" Then
                        sRes = sRes & ";"
                    End If
                    sRes = sRes & Trim(mydyna.Fields.Item("ini").Value)
                End If
                mydyna.MoveNext()
            End While
        End If
        mydyna.Close()
        mydbold.Close()
        Return sRes
    End Function

    '==========================================================================================
    ' $procName: giveversion
    ' $description:Description
    ' $input/output:
    '
    '==========================================================================================
    Public Sub giveversion(ByRef vvdb As String)
        ' Writes vnewversion into the first row of the version table, or adds that row when the
        ' table is empty.
        On Error GoTo givevErr
        If SQL_Base Then
            mydbold = DAODBEngine_definst.OpenDatabase("", False, False, SQL_String)
        Else
            mydbold = DAODBEngine_definst.OpenDatabase(vvdb, False, False)
        End If
        mydyna = mydbold.OpenRecordset("version ", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If Not (mydyna.BOF And mydyna.EOF) Then
            mydyna.MoveFirst()
            DAODBEngine_definst.BeginTrans()
            mydyna.Edit()
            mydyna.Fields.Item("version").Value = vnewversion
            mydyna.Update()
            DAODBEngine_definst.CommitTrans()
        Else
            'on cree l'enregistrement version
            DAODBEngine_definst.BeginTrans()
            ' An empty table gets a new row, so after this call the table always holds the
            ' version.
            mydyna.AddNew()
            mydyna.Fields.Item("version").Value = vnewversion
            mydyna.Update()
            DAODBEngine_definst.CommitTrans()
        End If
        mydyna.Close()
        mydbold.Close()
        Exit Sub
' Any error shows a generic message and ends the program.
givev:
        MsgBox("Erreur lors de l'enregistrement de la version dans base de données")
        End
givevErr:
        GoTo givev
    End Sub


    '==========================================================================================
    ' $procName: updatetabletypebjet
    ' $description: update de la tabletypeobjet
    ' $input/output:
    '
    '==========================================================================================

    Public Sub updatetabletypebjet()
        ' Uses vardest followed by bd\ rather than varpathcdb, so destpaths must have run first.
        mydbold = DAODBEngine_definst.OpenDatabase(vardest & "bd\ixranix.mdb", False, False)
        '-----------typeobjet dessin1 ---> dessin pour tous
        sqlstr = "select * from typeobjet where typeobjet.typeobjet=  " & Chr(34) & "dessin1" & Chr(34)
        mydyna1 = mydbold.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' Every typeobjet row equal to "dessin1" gets titrewindow set to "DESSIN" inside one
        ' transaction.
        If Not (mydyna1.BOF And mydyna1.EOF) Then
            mydyna1.MoveFirst()
            DAODBEngine_definst.BeginTrans()
            While Not mydyna1.EOF
                mydyna1.Edit()
                mydyna1.Fields.Item("titrewindow").Value = "DESSIN"
                mydyna1.Update()
                mydyna1.MoveNext()
            End While
            DAODBEngine_definst.CommitTrans()
        End If
        mydyna1.Close()
        mydbold.Close()

    End Sub
    '============================================================================================================
    ' $Name:writelogFM
    ' $Description: Escriture dans le fichier log
    ' $Input/output: txt la chaine à ecrire (c'est une copie)
    ' 
    '============================================================================================================
    Public Sub writelogFM(ByRef txt As String)
        On Error GoTo writelogErr
        ' txt is ByRef, so the caller's empty string is replaced with this message too.
        If txt = "" Then txt = " Aucune modification effectuée"
        ' Unlike filelog, this appends to the existing ixranix.log. It is opened shared, and
        ' errors are skipped over.
        FileOpen(1, Trim(vardest & "ixranix.log"), OpenMode.Append, OpenAccess.Default, OpenShare.Shared)
        ' The leading vbCrLf writes a blank line before each entry.
        PrintLine(1, vbCrLf & txt)
        FileClose(1)
        Exit Sub
writelogErr:
        Resume Next
    End Sub
End Module
