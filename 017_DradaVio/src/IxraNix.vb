' Installs or updates the application on disk and records its settings in an ini file.
' PreInstallIxraNix runs first: it sets vardest and ixranixDestDir from the chosen destination,
' picks the ini file in setupo.filenameini, reads SQL settings and sets vfmaj when an existing ini
' is found. After its dialogs, it wipes old folders and ini files for a fresh install.
' InstallIxraNix then either runs lancemaj or firstinstallIxraNix, which builds folders from the
' ref tree, picks a specialty database, writes keys through saveini and rewrites stored paths in
' the databases. Option Compare Text makes every =, <>, Select Case and InStr default comparison
' here case-insensitive.
Option Compare Text

Module IxraNix
    ''' <summary>
    ''' Folder paths ending in "\" that firstinstallIxraNix derives from ixranixDestDir or
    ''' netDestDir and then writes into the [path] section of the ini file.
    ''' </summary>
    Public destPathbd, destPathcer, destPathcor, destPathcou, destPathmod, destPathdat As String
    ''' <summary>
    ''' Doctor name values written to the [licence] section; nomdoc is stored under both "nom" and
    ''' "consultant".
    ''' </summary>
    Public nomdoc, prenomdoc As String
    ''' <summary>
    ''' Holds a bare ini file name at first, then is reused in PreInstallIxraNix as a full path to
    ''' delete.
    ''' </summary>
    Public varptini As String
    Public vp1dir, vp2dir, vp3dir As String
    ''' <summary>
    ''' Reset to 0 before the risky steps and tested against 1 afterwards; a value of 1 makes the
    ''' installer show a fatal message and end the program.
    ''' </summary>
    Public Errk As String
    Public pathprov As String
    ''' <summary>
    ''' Destination folder, given a trailing "\" so that suffixes such as "bd\" can be appended
    ''' directly; it is typed Object, so string functions on it are late-bound.
    ''' </summary>
    Public ixranixDestDir As Object
    Public gstrTitle As Object
    ''' <summary>
    ''' True when PreInstallIxraNix found an existing ini file, which marks an update; testSQLserver
    ''' asks for confirmation only in that case.
    ''' </summary>
    Public vfmaj As Boolean
    ''' <summary>
    ''' SQL_Base becomes True only when the ini key UseSQL equals 1 and connectmdb is not empty;
    ''' SQL_String then holds that connection string and is written back during install.
    ''' </summary>
    Public SQL_Base As Boolean
    Public SQL_String As String
    '------------------------------
    'PROCEDURE PRINCIPALE D'INSTALLATION
    Sub firstinstallIxraNix()
        ' Builds a fresh install under vardest. It creates the subfolders and fills them from ref,
        ' swaps in the specialty database and writes the ini keys. When the folder is not the
        ' default one, it also rewrites the file paths stored in ixranix.mdb and planches.mdb.
        Dim srctypeinstall As String
        Dim typeinstall As String
        Dim resultget_profilestring As Integer
        Dim Posi As Short
        Dim mydb As DAO.Database
        Dim myrs As DAO.Recordset
        'affiche setup ixranix

        fcMain.Refresh()
        ' DoEvents lets the main form repaint its new caption and label before the long file
        ' operations block the UI thread.
        System.Windows.Forms.Application.DoEvents()

        fcMain.Text = "Installation de IxraNix."
        fcMain.Label1.Text = "Génération des sous répertoires ..."

        System.Windows.Forms.Application.DoEvents()
        fcMain.Refresh()
        '-------------------------------------------------------------------------------------------------------
        'creation des repertoires de ixranix
        'contenu des bd
        MakePath(vardest + "bd")
        ' MakePath creates only the last folder level, so vardest itself must already exist; a
        ' folder that is already there is left as is.
        MakePath(vardest + "certif")
        MakePath(vardest + "corres")
        MakePath(vardest + "courrier")
        MakePath(vardest + "cro")
        MakePath(vardest + "flash")
        MakePath(vardest + "data")
        MakePath(vardest + "modele")
        MakePath(vardest + "tables")

        ' creation sous repertoires CERTIF
        'contenu des certificats

        repfilescopy(vardest + "ref\certif", vardest + "certif")

        'creation des sous repertoires modeles
        'contenu des modeles
        repfilescopy(vardest + "ref\modele", vardest + "modele")

        'creation des sous repertoires courrier
        'contenu des courriers
        repfilescopy(vardest + "ref\courrier", vardest + "courrier")

        'creation des sous repertoires correspondants
        'contenu des courriers
        repfilescopy(vardest + "ref\corres", vardest + "corres")

        'creation des sous repertoires cro
        'contenu des cro

        repfilescopy(vardest + "ref\cro", vardest + "cro")

        'creation des sous repertoires flash
        'suppression du  repertoire DATA
        'creation des sous repertoires DATA
        'contenu des DATA

        repfilescopy(vardest + "ref\flash", vardest + "flash")

        'copie  du contenu de la BD dans c:\ixranix\bd
        repfilescopy(vardest + "ref\data", vardest + "data")

        ' ref\bd holds every specialty variant of the database, so after this copy bd contains all
        ' of them until the selection and clean-up below.
        repfilescopy(vardest + "ref\bd", vardest + "bd")
        repfilescopy(vardest + "ref\tables", vardest + "tables")

        'suppression des bases

        If Dir("c:\fisi\fisimuse.ini") <> "" Then
            ' Old ini copies in c:\fisi, the Windows folder and the location from Getpathini are
            ' removed, so the reference fisim32.ini copied next starts clean.
            Kill("c:\fisi\fisimuse.ini")
        End If
        If Dir("c:\fisi\fisim32.ini") <> "" Then
            Kill("c:\fisi\fisim32.ini")
        End If
        If Dir(GetWindowsDir() & "\fisimuse.ini") <> "" Then
            Kill(GetWindowsDir() & "\fisimuse.ini")
        End If
        If Dir(Getpathini("fisimuse.ini", GetWindowsDir)) <> "" Then
            Kill(Getpathini("fisimuse.ini", GetWindowsDir))
        End If

        If Dir(GetWindowsDir() & "\fisim32.ini") <> "" Then
            Kill(GetWindowsDir() & "\fisim32.ini")
        End If
        If Dir(Getpathini("fisim32.ini", GetWindowsDir)) <> "" Then
            Kill(Getpathini("fisim32.ini", GetWindowsDir))
        End If

        ' The same reference file is copied twice, once into the Windows folder and once to the
        ' path Getpathini returns, which may be a different place.
        If Dir(vardest + "ref\fisim32.ini") <> "" Then
            'copy fisim32.ini dans c:\windows
            FileCopy(vardest + "ref\fisim32.ini", GetWindowsDir() & "\fisim32.ini")
        End If
        If Dir(vardest + "ref\fisim32.ini") <> "" Then
            'copy fisim32.ini dans c:\windows
            FileCopy(vardest + "ref\fisim32.ini", Getpathini("fisim32.ini", GetWindowsDir))
        End If

        '----------------------------------------------------------------------------------------------
        ''' make POSTE ADMIN bases

        fcMain.Label1.Text = "Configuration des bases de données ..."

        typeinstall = ""
        ' The buffer is 255 spaces; the API fills it with the value plus a Chr(0). The default " "
        ' is used when the specia key is missing.
        srctypeinstall = Space(255)
        resultget_profilestring = GetPrivateProfileString("setupixranix", "specia", " ", srctypeinstall, 255, "fisetup2.ini")
        srctypeinstall = Trim(srctypeinstall)
        ' Trim removes the padding spaces and leaves the value with its Chr(0) at the end, which
        ' Left then cuts off. For example, "ORL"+Chr(0)+251 spaces becomes "ORL"; a missing key
        ' gives " "+Chr(0), which ends up as "".
        srctypeinstall = Left(srctypeinstall, Len(srctypeinstall) - 1)
        If srctypeinstall = "" Or IsDBNull(srctypeinstall) Then srctypeinstall = "Généraliste"
        ' Each test is a case-insensitive substring match, and later tests overwrite earlier ones.
        ' For a value naming two specialties, such as "ORL Pédiatre", the one tested last
        ' (Pédiatre) wins; an unmatched value leaves typeinstall empty.
        If InStr(1, srctypeinstall, "Généraliste", vbTextCompare) <> 0 Then typeinstall = "Généraliste"
        If InStr(1, srctypeinstall, "ORL", vbTextCompare) <> 0 Then typeinstall = "ORL"
        If InStr(1, srctypeinstall, "Gynécologue", vbTextCompare) <> 0 Then typeinstall = "Gynécologue"
        If InStr(1, srctypeinstall, "Dermatologue", vbTextCompare) <> 0 Then typeinstall = "Dermatologue"
        If InStr(1, srctypeinstall, "Endocrinologue", vbTextCompare) <> 0 Then typeinstall = "Endocrinologue"
        If InStr(1, srctypeinstall, "Cardiologue", vbTextCompare) <> 0 Then typeinstall = "Cardiologue"
        If InStr(1, srctypeinstall, "Gastro-entérologue", vbTextCompare) <> 0 Then typeinstall = "Gastro-entérologue"
        If InStr(1, srctypeinstall, "Pédiatre", vbTextCompare) <> 0 Then typeinstall = "Pédiatre"
        If InStr(1, srctypeinstall, "Pneumologue", vbTextCompare) <> 0 Then typeinstall = "Pneumologue"
        If InStr(1, srctypeinstall, "Médecine-Interne", vbTextCompare) <> 0 Then typeinstall = "Médecine-Interne"
        If InStr(1, srctypeinstall, "Angiologue", vbTextCompare) <> 0 Then typeinstall = "Angiologue"

        ' Généraliste and any unrecognised value have no case here, so the ixranix.mdb copied
        ' from ref\bd is kept.
        Select Case typeinstall
            ' Each specialty passes its own database file, with ixranix.mdb as the second
            ' argument; ORL and Gynécologue also pass a planche file with planches.mdb.
            Case "Angiologue"
                Call kill_rename(vardest + "bd\fisimeo.mdb", vardest + "bd\ixranix.mdb")
                'bd pour Angiologue
            Case "Endocrinologue"
                Call kill_rename(vardest + "bd\fisimee.mdb", vardest + "bd\ixranix.mdb")
                'bd pour Endocrinologue
            Case "Gastro-entérologue"
                Call kill_rename(vardest + "bd\fisimea.mdb", vardest + "bd\ixranix.mdb")
                'bd pour Gastro
            Case "Cardiologue"
                Call kill_rename(vardest + "bd\fisimec.mdb", vardest + "bd\ixranix.mdb")
                'bd pour Cardiologue
            Case "Pédiatre"
                Call kill_rename(vardest + "bd\fisimep.mdb", vardest + "bd\ixranix.mdb")
                'bd pour Pédiatre
            Case "Médecine-Interne"
                Call kill_rename(vardest + "bd\fisimem.mdb", vardest + "bd\ixranix.mdb")
                'REMIS 28/02/01
                'bd pour Médecine-Interne
            Case "Dermatologue"
                Call kill_rename(vardest + "bd\fisimer.mdb", vardest + "bd\ixranix.mdb")
                'bd pour Dermatologue
            Case "Pneumologue"
                Call kill_rename(vardest + "bd\fisimen.mdb", vardest + "bd\ixranix.mdb")
                'bd pour Pneumologue
            Case "ORL"
                Call kill_rename(vardest + "bd\fisimel.mdb", vardest + "bd\ixranix.mdb")
                Call kill_rename(vardest + "bd\planchel.mdb", vardest + "bd\planches.mdb")
                'bd pour ORL
            Case "Gynécologue"
                Call kill_rename(vardest + "bd\fisimeg.mdb", vardest + "bd\ixranix.mdb")
                Call kill_rename(vardest + "bd\plancheg.mdb", vardest + "bd\planches.mdb")
                'bd pour Gynécologue
        End Select
        'supprimer les fichiers bd de REF et BD
        kill_file(vardest + "ref\bd\plancheg.mdb")
        ' Every specialty variant is deleted from both ref\bd and bd whichever case ran, so only
        ' the file already handed to kill_rename above can carry a specialty forward.
        kill_file(vardest + "ref\bd\planchel.mdb")
        kill_file(vardest + "ref\bd\fisimeg.mdb")
        kill_file(vardest + "ref\bd\fisimel.mdb")
        kill_file(vardest + "ref\bd\fisimee.mdb")
        kill_file(vardest + "ref\bd\fisimea.mdb")
        kill_file(vardest + "ref\bd\fisimec.mdb")
        kill_file(vardest + "ref\bd\fisimep.mdb")
        kill_file(vardest + "ref\bd\fisimem.mdb")
        kill_file(vardest + "ref\bd\fisimer.mdb")
        kill_file(vardest + "ref\bd\fisimen.mdb")
        kill_file(vardest + "ref\bd\fisimeo.mdb")

        kill_file(vardest + "bd\plancheg.mdb")
        kill_file(vardest + "bd\planchel.mdb")
        kill_file(vardest + "bd\fisimeg.mdb")
        kill_file(vardest + "bd\fisimel.mdb")
        kill_file(vardest + "bd\fisimee.mdb")
        kill_file(vardest + "bd\fisimea.mdb")
        kill_file(vardest + "bd\fisimec.mdb")
        kill_file(vardest + "bd\fisimep.mdb")
        kill_file(vardest + "bd\fisimem.mdb")
        kill_file(vardest + "bd\fisimer.mdb")
        kill_file(vardest + "bd\fisimen.mdb")
        kill_file(vardest + "bd\fisimeo.mdb")

        'supprimer des modeles courrier ORL
        If typeinstall <> "ORL" Then

            ' Deletes na000002.rtf to na000021.rtf from courrier; Format pads to six digits, so
            ' Posi 7 gives "na000007.rtf". ORL installs keep these letter models.
            For Posi = 2 To 21
                kill_file(vardest + "courrier\na" + Format(Posi, "000000") + ".rtf")
            Next
        End If

        'copier le medic.mdb
        If vtypeinstall <> 0 Then
            ' Runs for every vtypeinstall except 0, with medic.mdb and ixranix.mdb in the same bd
            ' folder.
            makemdb(vardest + "bd\medic.mdb", vardest + "bd\ixranix.mdb")
        End If


        'mise à jour du ini
        '--------------------

        'affichage
        fcMain.Label1.Text = "Configuration de fisim32.ini ..."
        'licence

        saveini(nomdoc, "nom", "licence")
        ' saveini takes the value first, then the key, then the section, so this writes
        ' prenom=prenomdoc under [licence].
        saveini(prenomdoc, "prenom", "licence")
        saveini(nomdoc, "consultant", "licence")

        'SQL Base
        If SQL_Base Then
            ' The SQL connection string is stored only when PreInstallIxraNix enabled SQL_Base.
            saveini(SQL_String, "connectmdb", "path")
        End If

        'path

        'vérifier contenu

        If Not Right(ixranixDestDir, 1) = "\" Then ixranixDestDir = ixranixDestDir & "\"
        ' The trailing "\" is required because every path below is built by plain concatenation,
        ' e.g. "c:\app" & "bd\" would otherwise give "c:\appbd\".
        If Not Right(netDestDir, 1) = "\" Then netDestDir = netDestDir & "\"
        If Not Right(destPathbd, 1) = "\" Then destPathbd = destPathbd & "\"


        'renseigner destpath************
        If vtypeinstall = -1 Then
            'postes admin
            destPathbd = ixranixDestDir & "bd\"
            ' With vtypeinstall -1 the data folders sit under the local install folder. Any other
            ' value points them at netDestDir; for example, netDestDir "n:\share\" gives
            ' destPathbd "n:\share\bd\".
            destPathcer = ixranixDestDir & "certif\"
            destPathcor = ixranixDestDir & "corres\"
            destPathcou = ixranixDestDir & "courrier\"
            destPathmod = ixranixDestDir & "modele\"
            destPathdat = ixranixDestDir & "data\"
            destPathcro = ixranixDestDir & "cro\"
            destPathflash = ixranixDestDir & "flash\"
        Else
            destPathbd = netDestDir & "bd\"
            destPathcer = netDestDir & "certif\"
            destPathcor = netDestDir & "corres\"
            destPathcou = netDestDir & "courrier\"
            destPathmod = netDestDir & "modele\"
            destPathdat = netDestDir & "data\"
            destPathcro = netDestDir & "cro\"
            destPathflash = netDestDir & "flash\"
        End If

        If vtypeinstall = 0 Then
            ' The poste key is written only for vtypeinstall 0.
            saveini(vposte, "poste", "path")
        End If
        ' Help, executables and the backup set always stay under ixranixDestDir, even when the
        ' data folders are on netDestDir.
        saveini(ixranixDestDir & "fisihelp.hlp", "help", "path")

        saveini(destPathbd & "ixranix.mdb", "mdb", "path")
        saveini(destPathbd & "ixranixc.mdb", "mdbc", "path")
        saveini(destPathcou, "courrier", "path")
        saveini(destPathcor, "corres", "path")
        saveini(destPathcer, "certif", "path")

        saveini(destPathcro, "cro", "path")
        saveini(destPathflash, "flash", "path")
        saveini(destPathmod, "modele", "path")
        saveini(destPathdat, "data", "path")

        saveini(ixranixDestDir & "fisipad.exe", "saisieexe", "EXE")
        saveini(ixranixDestDir & "ixranix.set", "backup", "path")
        saveini(ixranixDestDir & "fisisave.exe", "fisibackup", "path")

        fcMain.Label1.Text = "Mise à jour du 'path' ..."

        myrs = Nothing
        ' The paths in the databases are rewritten only when the install folder differs from
        ' "c:\ixranix\" (compared case-insensitively) and vtypeinstall is non-zero. With the
        ' default folder, the stored values already match.
        If UCase(ixranixDestDir) <> UCase("c:\ixranix\") And vtypeinstall Then
            'ajouter un \ pour le replace
            mydb = DAODBEngine_definst.OpenDatabase(destPathbd & "ixranix.mdb", False, False)
            'certif, courrier, corres, modèle, data, cro, flash
            For Posi = 0 To 3
                ' Each of these four tables stores a full file path in NomFichier, and all are
                ' rewritten by the same loop below.
                Select Case Posi
                    Case 0
                        myrs = mydb.OpenRecordset("combocertif", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
                    Case 1
                        myrs = mydb.OpenRecordset("courriertype", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
                    Case 2
                        myrs = mydb.OpenRecordset("crotype", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
                    Case 3
                        myrs = mydb.OpenRecordset("flashtype", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
                End Select
                ' An empty recordset is skipped, because MoveFirst on a recordset with no rows
                ' raises an error.
                If myrs.BOF And myrs.EOF Then

                Else
                    myrs.MoveFirst()
                    ' One transaction per table, so each table's rows are committed together after
                    ' the last row has been edited.
                    DAODBEngine_definst.BeginTrans()
                    Do While myrs.EOF = False
                        myrs.Edit()
                        ' Each stored path is assumed to start with the 11 characters of
                        ' "c:\ixranix\", which are cut off and replaced by the chosen folder.
                        ' For example, "c:\ixranix\certif\a.rtf" with ixranixDestDir "d:\app\"
                        ' becomes "d:\app\certif\a.rtf". A value shorter than 11 characters
                        ' gives Right a negative length and raises an error.
                        myrs.Fields("NomFichier").Value = ixranixDestDir & Right(myrs.Fields("NomFichier").Value, Len(myrs.Fields("NomFichier").Value) - 11)
                        myrs.Update()
                        myrs.MoveNext()
                    Loop
                    DAODBEngine_definst.CommitTrans()

                End If
            Next
            ' First pass over typeobjet. pathdefaut is cut only when it has at least 11
            ' characters; & "" turns a Null field into "" so Len can measure it. The two exe
            ' fields are rewritten only for alerte, dessin1, fisipad and objinfo rows, matched
            ' case-insensitively.
            myrs = mydb.OpenRecordset("typeobjet", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
            If myrs.BOF And myrs.EOF Then

            Else
                myrs.MoveFirst()
                DAODBEngine_definst.BeginTrans()
                Do While myrs.EOF = False
                    myrs.Edit()

                    If Len(myrs.Fields("pathdefaut").Value & "") >= 11 Then
                        myrs.Fields("pathdefaut").Value = ixranixDestDir & Right(myrs.Fields("pathdefaut").Value, Len(myrs.Fields("pathdefaut").Value) - 11)
                    End If

                    ' The exe paths of these types are cut with no length check, so they must be
                    ' at least 11 characters long.
                    If myrs.Fields("typeobjet").Value = "alerte" Then
                        myrs.Fields("nomexeread").Value = ixranixDestDir & Right(myrs.Fields("nomexeread").Value, Len(myrs.Fields("nomexeread").Value) - 11)

                        myrs.Fields("nomexecreate").Value = ixranixDestDir & Right(myrs.Fields("nomexecreate").Value, Len(myrs.Fields("nomexecreate").Value) - 11)
                    End If
                    If myrs.Fields("typeobjet").Value = "dessin1" Then
                        myrs.Fields("nomexeread").Value = ixranixDestDir & Right(myrs.Fields("nomexeread").Value, Len(myrs.Fields("nomexeread").Value) - 11)

                        myrs.Fields("nomexecreate").Value = ixranixDestDir & Right(myrs.Fields("nomexecreate").Value, Len(myrs.Fields("nomexecreate").Value) - 11)
                    End If
                    If myrs.Fields("typeobjet").Value = "fisipad" Then
                        myrs.Fields("nomexeread").Value = ixranixDestDir & Right(myrs.Fields("nomexeread").Value, Len(myrs.Fields("nomexeread").Value) - 11)

                        myrs.Fields("nomexecreate").Value = ixranixDestDir & Right(myrs.Fields("nomexecreate").Value, Len(myrs.Fields("nomexecreate").Value) - 11)
                    End If
                    If myrs.Fields("typeobjet").Value = "objinfo" Then
                        myrs.Fields("nomexeread").Value = ixranixDestDir & Right(myrs.Fields("nomexeread").Value, Len(myrs.Fields("nomexeread").Value) - 11)

                        myrs.Fields("nomexecreate").Value = ixranixDestDir & Right(myrs.Fields("nomexecreate").Value, Len(myrs.Fields("nomexecreate").Value) - 11)
                    End If
                    myrs.Update()
                    myrs.MoveNext()
                Loop
                DAODBEngine_definst.CommitTrans()

            End If

            ' Second pass over the same rows. For example, with ixranixDestDir "d:\app\", a
            ' pathdefaut already turned into "d:\app\bd\x" starts with those 7 characters and is
            ' skipped.
            myrs = mydb.OpenRecordset("typeobjet ", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
            If myrs.BOF And myrs.EOF Then

            Else
                myrs.MoveFirst()
                DAODBEngine_definst.BeginTrans()
                Do While myrs.EOF = False
                    myrs.Edit()
                    ' Empty, short or already rewritten paths are left untouched, so the
                    ' 11-character cut is applied only once to filled values.
                    If Len(myrs.Fields("pathdefaut").Value & "") >= 11 And Left(myrs.Fields("pathdefaut").Value & "", Len(ixranixDestDir)) <> ixranixDestDir Then
                        myrs.Fields("pathdefaut").Value = ixranixDestDir & Right(myrs.Fields("pathdefaut").Value, Len(myrs.Fields("pathdefaut").Value) - 11)
                    End If
                    myrs.Update()
                    myrs.MoveNext()
                Loop
                DAODBEngine_definst.CommitTrans()

            End If

            ' Chemin in objet and Fichier in biorapports are rewritten only when not empty; a Null
            ' value compares as neither equal nor unequal, so it is skipped too.
            myrs = mydb.OpenRecordset("objet ", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
            If myrs.BOF And myrs.EOF Then

            Else
                myrs.MoveFirst()
                DAODBEngine_definst.BeginTrans()
                Do While myrs.EOF = False
                    myrs.Edit()
                    If myrs.Fields("Chemin").Value <> "" Then
                        myrs.Fields("Chemin").Value = ixranixDestDir & Right(myrs.Fields("Chemin").Value, Len(myrs.Fields("Chemin").Value) - 11)
                    End If
                    myrs.Update()
                    myrs.MoveNext()
                Loop
                DAODBEngine_definst.CommitTrans()

            End If
            myrs = mydb.OpenRecordset("biorapports", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
            If myrs.BOF And myrs.EOF Then

            Else
                myrs.MoveFirst()
                DAODBEngine_definst.BeginTrans()
                Do While myrs.EOF = False
                    myrs.Edit()
                    If myrs.Fields("Fichier").Value <> "" Then
                        myrs.Fields("Fichier").Value = ixranixDestDir & Right(myrs.Fields("Fichier").Value, Len(myrs.Fields("Fichier").Value) - 11)
                    End If
                    myrs.Update()
                    myrs.MoveNext()
                Loop
                DAODBEngine_definst.CommitTrans()

            End If
            ' The ixranix.mdb recordset and database are closed before planches.mdb is opened with
            ' the same variables.
            myrs.Close()
            mydb.Close()
            mydb = DAODBEngine_definst.OpenDatabase(destPathbd & "planches.mdb", False, False)
            myrs = mydb.OpenRecordset("dessin", DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
            If myrs.BOF And myrs.EOF Then

            Else
                myrs.MoveFirst()
                DAODBEngine_definst.BeginTrans()
                Do While myrs.EOF = False
                    myrs.Edit()
                    ' In dessin every row gets the same Chemin, the full data folder, instead of a
                    ' rewritten prefix.
                    myrs.Fields("Chemin").Value = destPathdat
                    myrs.Update()
                    myrs.MoveNext()
                Loop
                DAODBEngine_definst.CommitTrans()

            End If
            myrs.Close()
            mydb.Close()

        End If
        If vtypeinstall = 0 Then
            fcMain.Label1.Text = "Création des modules pour le poste reseau ..."
            ' vtypeinstall 0 adds the objects to the ixranix.mdb found in destPathbd, which for
            ' this type is under netDestDir.
            ajoutobjet(destPathbd + "ixranix.mdb")

        End If

    End Sub

    '------------------------------
    'PROCEDURE initiale D'INSTALLATION
    Sub PreInstallIxraNix()
        ' Prepares the run. It sets the destination, finds the ini file to use and decides between
        ' update and fresh install through Frmmaj and namebox. For a fresh install it deletes
        ' earlier folders and ini files before showing the main form again.
        fcMain.Hide()
        vardest = ""
        gstrTitle = "IxraNix - CDROM d'installation"
        ixranixDestDir = fcDeclar.argDestinationDirWithAntislash
        vardest = fcDeclar.argDestinationDirWithAntislash
        vnewversion = 9030000
        'calcul de la version
        'test si setup ini existe
        varptini = "fisimuse.ini"
        ' The lastini key in the first file may point to another ini file. When that target is
        ' missing or the key is empty, fisim32.ini is used instead.
        setupo.filenameini = Get_Path_Ini(varptini)
        setupo.filenameini = ReadIniFile(setupo.filenameini, "user", "lastini")
        If Not FileExists(setupo.filenameini) Or setupo.filenameini = "" Then
            varptini = "fisim32.ini"
            setupo.filenameini = Get_Path_Ini(varptini)
        End If
        ' Finding an ini file means an earlier install exists: its mdb path, SQL settings and
        ' poste are read, and vfmaj is set.
        If FileExists(setupo.filenameini) Then
            gstrbdpath = ReadIniFile(setupo.filenameini, "path", "mdb")
            If ReadIniFile(setupo.filenameini, "path", "UseSQL") <> "" Then
                ' Only a numeric value equal to 1 switches SQL on; SQL_Base otherwise keeps its
                ' default False.
                If CDbl(ReadIniFile(setupo.filenameini, "path", "UseSQL")) = 1 Then
                    SQL_Base = True
                End If
            End If
            SQL_String = ReadIniFile(setupo.filenameini, "path", "connectmdb")
            ' An empty connection string disables SQL even when UseSQL is 1.
            If SQL_String = "" Then SQL_Base = False

            gstrposte = UCase(ReadIniFile(setupo.filenameini, "path", "poste"))
            vfmaj = True
        Else
            vfmaj = False
        End If

        Dim msg As String
        Dim base_ixranix_poste As Boolean
        base_ixranix_poste = False

        If Not vfmaj Then
            'test si ixranix existe
            If Dir(vardest + "bd\ixranix.mdb") <> "" Then
                Beep()
                Frmmaj.ShowDialog()
            Else
                If Dir(vardest + "bd\FMagenda.mdb") <> "" Then
                    base_ixranix_poste = True
                End If
            End If
        End If
        ' vtypeinstall is set to 2 before Frmmaj is shown again; the form is shown a further time
        ' when an ini file was found.
        vtypeinstall = 2
        Frmmaj.ShowDialog()
        If vfmaj Then
            Frmmaj.ShowDialog()
        End If

        ' varmaj 0 selects a fresh install and asks for the doctor name through namebox; any other
        ' value is treated as an update.
        If varmaj = 0 Then
            gstrTitle = "Installation de IxraNix"
            Shownamebox()
            'afficher nom documentaliste poste
        Else
            gstrTitle = "Mise à jour de IxraNix"
        End If

        Errk = 0
        ' Wipes only for a fresh install without FMagenda.mdb. Subfolders go first, then ref's
        ' subfolders, then ref, and the destination root last.
        If varmaj = 0 And Not base_ixranix_poste Then
            'voir si le répertoire bd existe
            If Dir(vardest + "bd\", vbDirectory) <> "" Then Call killrep(vardest + "bd\")
            If Dir(vardest + "certif\", vbDirectory) <> "" Then Call killrep(vardest + "certif\")
            If Dir(vardest + "corres\", vbDirectory) <> "" Then Call killrep(vardest + "corres\")
            If Dir(vardest + "courrier\", vbDirectory) <> "" Then Call killrep(vardest + "courrier\")
            If Dir(vardest + "cro\", vbDirectory) <> "" Then Call killrep(vardest + "cro\")
            If Dir(vardest + "data\", vbDirectory) <> "" Then Call killrep(vardest + "data\")
            If Dir(vardest + "flash\", vbDirectory) <> "" Then Call killrep(vardest + "flash\")
            If Dir(vardest + "modele\", vbDirectory) <> "" Then Call killrep(vardest + "modele\")
            If Dir(vardest + "tables\", vbDirectory) <> "" Then Call killrep(vardest + "tables\")
            If Dir(vardest + "ref\bd\", vbDirectory) <> "" Then Call killrep(vardest + "ref\bd\")
            If Dir(vardest + "ref\certif\", vbDirectory) <> "" Then Call killrep(vardest + "ref\certif\")
            If Dir(vardest + "ref\corres\", vbDirectory) <> "" Then Call killrep(vardest + "ref\corres\")
            If Dir(vardest + "ref\courrier\", vbDirectory) <> "" Then Call killrep(vardest + "ref\courrier\")
            If Dir(vardest + "ref\cro\", vbDirectory) <> "" Then Call killrep(vardest + "ref\cro\")
            If Dir(vardest + "ref\data\", vbDirectory) <> "" Then Call killrep(vardest + "ref\data\")
            If Dir(vardest + "ref\flash\", vbDirectory) <> "" Then Call killrep(vardest + "ref\flash\")
            If Dir(vardest + "ref\modele\", vbDirectory) <> "" Then Call killrep(vardest + "ref\modele\")
            If Dir(vardest + "ref\tables\", vbDirectory) <> "" Then Call killrep(vardest + "ref\tables\")

            If Dir(vardest + "ref\", vbDirectory) <> "" Then Call killrep(vardest + "ref\")
            If Dir(fcDeclar.argDestinationDirWithAntislash, vbDirectory) <> "" Then Call killrep(fcDeclar.argDestinationDirWithAntislash)

            'kill setup ini
            If setupo.filenameini <> "" Then
                ' The ini file chosen earlier is deleted first, then the copies at the Getpathini
                ' location and in the Windows folder.
                If Dir(setupo.filenameini) <> "" Then Kill(setupo.filenameini)
            End If
            varptini = "fisimuse.ini"

            varptini = Getpathini(varptini, GetWindowsDir)

            If varptini <> "" Then
                If Dir(varptini) <> "" Then Kill(varptini)
            End If

            varptini = GetWindowsDir() & "\fisimuse.ini"
            If varptini <> "" Then
                If Dir(varptini) <> "" Then Kill(varptini)
            End If
            varptini = GetWindowsDir() & "\fisim32.ini"
            If varptini <> "" Then
                If Dir(varptini) <> "" Then Kill(varptini)
            End If

            ' A value of 1 here ends the whole program. Otherwise setupo.filenameini is pointed at
            ' fisim32.ini in the Windows folder, so the saveini calls during install write a new
            ' file there.
            If Errk = 1 Then
                msg = "Erreur FATALE : arrêt de l'installation" & vbCrLf & _
                "Supprimer le dossier IxraNix et essayer à nouveau."
                MsgBox(msg, MsgBoxStyle.Critical, "Installation IxraNix")
                End
            End If
            'kill all ixranix
            setupo.filenameini = GetWindowsDir() & "\fisim32.ini"
            'fin de si varmaj=0
        End If
        fcMain.Show()
    End Sub

    ''' <summary>
    ''' Drops each Chr(13) and replaces each Chr(10) with l_remp, so a CRLF pair yields a single
    ''' replacement. "a"+vbCrLf+"b" gives "a b" by default and "ab" with "rien". Because l_remp is
    ''' ByRef, a variable passed in as "" or "rien" comes back as " " or "".
    ''' </summary>
    Function supp_saut(ByRef l_txt As Object, Optional ByRef l_remp As String = "") As String
        'retourne la valeur du champ enlevant les sauts de ligne et remplacant par l_remp
        'si l_remp="rien" alors on efface tout et si c'est egal à "" mettre un espace

        Select Case l_remp
            Case ""
                l_remp = " "
            Case "rien"
                l_remp = ""
            Case Else
        End Select
        supp_saut = ""
        Dim L As Integer
        L = Len(l_txt)
        For i = 1 To L
            If Mid$(l_txt, i, 1) <> Chr(13) And Mid$(l_txt, i, 1) <> Chr(10) Then
                supp_saut = supp_saut + Mid$(l_txt, i, 1)
            Else
                If Mid$(l_txt, i, 1) <> Chr(13) Then
                    supp_saut = supp_saut + l_remp
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Reads one key with a 255-character buffer and an empty default. A missing key and an empty
    ''' value both return "", because the API then reports zero characters copied.
    ''' </summary>
    Public Function ReadIniFile(ByVal strIniFile As String, _
        ByVal strSection As String, ByVal strKey As String) As String

        Dim lngChars As Integer
        Dim strBuffer As String = Space$(255)

        ' read from correct ini file
        lngChars = GetPrivateProfileString(strSection, strKey, "", strBuffer, 255, strIniFile)

        ' take only characters up to the terminator character (character null)
        If lngChars > 0 Then
            Return RTrim(StripTerminator(strBuffer))
        Else
            Return ""
        End If

    End Function


    ''' <summary>
    ''' Keeps only the text before the first Chr(0); for example, "abc"+Chr(0)+"  " gives "abc". A
    ''' string with no Chr(0) is returned unchanged.
    ''' </summary>
    Public Function StripTerminator(ByVal strString As String) As String

        Dim intZeroPos As Int16

        ' Find Chr(0) character. Remove it and any characters that follow it.
        intZeroPos = InStr(strString, Chr(0))
        If intZeroPos > 0 Then
            ' Chr(0) character was found 
            Return Left(strString, intZeroPos - 1)
        Else
            ' Chr(0) character was not found 
            Return strString
        End If

    End Function
    ''' <summary>
    ''' Sends the key code t as a press followed by a release, the second call passing
    ''' KEYEVENTF_KEYUP.
    ''' </summary>
    Sub envoi_touche(ByRef t As Integer)
        keybd(t, 0, 0, 0)
        keybd(t, 0, KEYEVENTF_KEYUP, 0)
    End Sub

    Private Sub Shownamebox()
        namebox.ShowDialog()
    End Sub

    ''' <summary>
    ''' Creates every missing level of a folder path by walking it one backslash at a time. It tries
    ''' ChDir into each prefix and calls MkDir when that fails. For "c:\a\b" it tests "c:\a" and
    ''' then "c:\a\b". Errors are ignored, the original current folder is restored, and the result
    ''' is always True.
    ''' </summary>
    Function MakePathAux(ByVal strDirName As String) As Boolean
        'Cette fonction permettra de créer une hiérarchie complÈte
        '---------------------------------------

        On Error Resume Next
        Dim strcurrent As String
        Dim intPos As Short
        Dim strPath As String
        Dim endofstring As Short

        If Right(strDirName, 1) <> "\" Then
            strDirName = strDirName & "\"
        End If
        strcurrent = CurDir()
        MakePathAux = False
        intPos = 0
        ' ' 1-ERE passe\
        endofstring = InStr(intPos + 1, strDirName, "\", vbTextCompare)
        ' The first backslash, the one after the drive, is skipped, so the drive root itself is
        ' never tried as a folder to create.
        intPos = endofstring
        Do
            ' - EST CE LA DERNIERE PASSE?
            endofstring = InStr(intPos + 1, strDirName, "\", vbTextCompare)
            intPos = endofstring
            If intPos Then
                strPath = Left(strDirName, endofstring - 1)
                Err.Clear()
                ' - CHANGER DE DIR
                ChDir(strPath)
                ' - ERREUR? ( DIR N'EXISTE?)
                If Err.Number Then
                    ' - OUI, ALORS CREER LE DIR
                    Err.Clear()
                    MkDir(strPath)
                End If
            End If
        Loop Until intPos = 0
        MakePathAux = True
        ' - RETOURNER AU REPERTOIRE COURANT
        ChDir(strcurrent)
        Err.Clear()
    End Function

    ''' <summary>
    ''' Unlike MakePathAux, this creates only the last level, and only when Dir does not already
    ''' find it. The return value is never assigned, so callers get False.
    ''' </summary>
    Function MakePath(ByVal strDir As String) As Boolean

        '-----------------------------
        If Dir$(strDir, vbDirectory) = "" Then MkDir(strDir)

        '-----------------------------

    End Function

    ''' <summary>
    ''' Writes the value pathini under key KeyName in section appnameini of setupo.filenameini; that
    ''' path must already be set, and the API's result is ignored.
    ''' </summary>
    Sub saveini(ByRef pathini As String, ByRef KeyName As String, ByRef appnameini As String)
        'enregistre dans le fichier ini la valeur de pathini
        Dim i As Short

        i = WritePrivateProfileString(appnameini, KeyName, pathini, setupo.filenameini)
    End Sub

    ''' <summary>
    ''' varmaj -1 runs the update through lancemaj and returns after its own message; any other
    ''' value runs the fresh install with the main form visible.
    ''' </summary>
    Sub InstallIxraNix()

        'affichage

        If varmaj = -1 Then

            Errk = 0
            lancemaj()

            If Errk = 1 Then
                MsgBox("Erreur FATALE : arrêt de l'installation", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "FISI - CDROM d'installation")
                End
            End If
            fcMain.Visible = False
            MsgBox("La mise à jour de IxraNix s'est terminée correctement.", MsgBoxStyle.OkOnly, "FISI - CDROM d'installation")
            Exit Sub
        Else
            fcMain.Visible = True
            firstinstallIxraNix()
        End If
        fcMain.Visible = False
        MsgBox("L'installation de IxraNix s'est terminée correctement.", MsgBoxStyle.OkOnly, "FISI - CDROM d'installation")
    End Sub

    ''' <summary>
    ''' Returns k when Dir finds it as a normal file, otherwise returns "". On a miss or an error,
    ''' the caller's ByRef k is also set to "".
    ''' </summary>
    Function isdir(ByRef k As String) As String
        isdir = ""
        On Error GoTo L0
        If Dir(k, vbNormal) <> "" Then
            isdir = k
            Exit Function
        Else
            k = ""
        End If
        Exit Function
L0:
        k = ""
        Resume Next


    End Function

    Function bool2string(ByRef b As Boolean) As String
        'Convertit un boolean en string
        If b Then
            bool2string = "True"
        Else
            bool2string = "False"
        End If
    End Function
    ''' <summary>
    ''' Opens the database through the connection string SQLbd and reads the alerte row for poste
    ''' 'A'. It removes the last 6 characters of pathdefaut to get the network data folder; for
    ''' example, "x:\net\abcdef" gives "x:\net\". During an update the user must confirm that
    ''' folder. Any error shows a message, closes what was opened and returns False.
    ''' </summary>
    Function testSQLserver(ByRef SQLbd As String) As Boolean
        Dim sql As Object
        Dim mydb As DAO.Database
        Dim myrs As DAO.Recordset
        Dim reponse As String
        On Error GoTo aff_err_open

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        mydb = DAODBEngine_definst.OpenDatabase("", False, False, SQLbd)

        sql = "select * from typeobjet where typeobjet.poste='A' and typeobjet.typeobjet ='alerte'"

        myrs = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, DAO.RecordsetOptionEnum.dbSeeChanges)

        If Not myrs.EOF Then
            sql = myrs.Fields("pathdefaut").Value
            sql = Left(sql, Len(sql) - 6)
            If Not vfmaj Then
                netDestDir = sql
                testSQLserver = True
            Else
                reponse = MsgBox("Confirmez vous le dossier suivant pour les données réseau de IxraNix?" & vbCrLf & vbCrLf & _
                "                                         ' " & sql & " ' ", vbYesNo + MsgBoxStyle.Question, "Configuration de 'installation")
                Select Case reponse
                    Case vbYes
                        netDestDir = sql
                        testSQLserver = True
                    Case vbNo
                        testSQLserver = False
                End Select
            End If

        Else
            ' No matching row means the database lacks the expected object setup, so it is
            ' rejected.
            MsgBox("Attention, la base de données de IxraNix est erronée. " & Chr(10) & Chr(13) & "Indiquer une base valide.", MsgBoxStyle.Critical, "Configuration d'installation")
            testSQLserver = False
        End If
        myrs.Close()
        mydb.Close()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Exit Function

aff_err_open:
        MsgBox("Erreur de connexion n° " & Err.Number & Chr(10) & Chr(13) & Err.Description & Chr(10) & Chr(13) & "Vérifier votre chaîne de connection et l'acces reseau.",
               MsgBoxStyle.Critical, "Attention")
        If Not myrs Is Nothing Then myrs.Close()
        If Not mydb Is Nothing Then mydb.Close()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Exit Function
    End Function

    ''' <summary>
    ''' Returns "c:\FISI\"+fileini when that file exists. Otherwise it looks in the user's
    ''' VirtualStore Windows folder, then in the real Windows folder, and copies the first file
    ''' found into c:\FISI, returning that path. If nothing is found or the copy fails, the bare
    ''' name is returned, which the profile API resolves in the Windows folder.
    ''' </summary>
    Public Function Get_Path_Ini(ByVal fileini As String) As String
        'cette fonction retourne la valeur du path du fichier fileini
        'dans le répértoire c:\fisi s'il existe
        'sinon dans le windows courant de l'utilisateur
        Dim sPath As String
        Dim path_user As String
        Dim result_get_windows As Integer
        Dim src As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(255)

        If Not System.IO.File.Exists("c:\FISI\" & fileini) Then
            ' 1. copie in fisi directory if not exists fileini
            'dans c:\FISI alors le copier si ce repertoire existe ou le creer
            ' 2. get path windows user profiles Ã  partir ou on lance l'appli
            Try
                sPath = ""
                path_user = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "VirtualStore\Windows\" & fileini)

                If System.IO.File.Exists(path_user) Then
                    sPath = path_user
                Else
                    result_get_windows = GetWindowsDirectory(src.Value, 255)
                    ' GetWindowsDirectory returns the path length, which Left uses to drop the
                    ' unused part of the fixed 255-character buffer.
                    sPath = Left(src.Value, result_get_windows)
                    sPath = System.IO.Path.Combine(sPath, fileini)
                End If

                If System.IO.File.Exists(sPath) Then
                    'copier dans c:\FISI
                    System.IO.File.Copy(sPath, "c:\FISI\" & fileini)
                    fileini = "c:\FISI\" & fileini
                End If
            Catch ex As Exception
            End Try

        Else
            fileini = "c:\FISI\" & fileini
        End If
        Return fileini
    End Function


End Module
