' Sets up TransCAM's ini files and maintains its Access databases through DAO. InstallTransCAM
' loops until an ini path is accepted or the user gives up. On each pass it either copies a
' reference tcsoin.ini or marks an update, asking through dialogs unless the TELTAREX or quick
' flags are set. It then saves numbered copies of the ini files into the ref folder and, on
' update, clears mailbox files and offers a restart. The other routines read and write name/value
' rows in the parametres table, guess the schema version, purge old data, copy version parameters
' between databases and reload orgadest from a semicolon file in one transaction. Option Compare
' Text makes every = and <> string test here case-insensitive, so "TELTAREX", path equality and
' "VERSION DE LA TABLE" match in any case.
Option Compare Text
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Module TransCAM
    ''' <summary>
    ''' In VB.NET both names take the Boolean type. InstallTransCAM clears okformop and loops until
    ''' it or setupo.abandon becomes True.
    ''' </summary>
    Public okformop, okformmaj As Boolean
    ' Constants for shutdown.
    Const EWX_LogOff As Long = &H0
    Const EWX_SHUTDOWN As Long = &H1
    Const EWX_REBOOT As Long = &H2
    Const EWX_FORCE As Long = &H4
    Const EWX_POWEROFF As Long = &H8
    Const SHTDN_REASON_MAJOR_APPLICATION As Long = &H40000
    ''' <summary>
    ''' Runs the install loop over setupo.filenameini, then does the after-install steps that depend
    ''' on setupo.abandon, setupo.visulog and setupo.miseajour. miseajour is only ever set to True
    ''' here, never reset.
    ''' </summary>
    Public Sub InstallTransCAM()
        Dim ret As Integer, bidon As String, ri As Long, doss As Short
        Wait(1)
        okformop = False
        ' A non-empty tcIni from the command-line state replaces the default tcsoin.ini path built
        ' from the Windows directory.
        If fcDeclar.tcIni.Length > 0 Then
            setupo.filenameini = fcDeclar.tcIni
        Else
            setupo.filenameini = Copie.Getpathini("tcsoin.ini", Copie.GetWindowsDir)
        End If
        setupo.abandon = False
        While Not (okformop Or setupo.abandon)
            ' Left(..., 2) & "\" is the drive root, e.g. "D:\". An existing file or a missing
            ' drive asks for another path, except for TELTAREX or in quick mode.
            If Dir(setupo.filenameini) <> "" Or Not My.Computer.FileSystem.DirectoryExists(Microsoft.VisualBasic.Left(setupo.filenameini, 2) & "\") Then
                ' The empty TELTAREX branch and the empty quick branch keep the current path
                ' without showing Formtcini.
                If fcDeclar.argLogiciel = "TELTAREX" Then
                ElseIf Not fcDeclar.quick Then
                    Formtcini.ShowDialog()
                Else
                End If
            End If
            ' This branch covers the default location only. If transcam.ini also exists there, the
            ' run is treated as an update. If it is absent, nothing is decided here and updbasei
            ' runs with the path unchanged.
            If setupo.filenameini = Copie.GetWindowsDir() & "\tcsoin.ini" Then
                If Dir(Copie.GetWindowsDir() & "\transcam.ini") <> "" Then
                    If fcDeclar.argLogiciel = "TELTAREX" Then
                        setupo.miseajour = True
                    ElseIf fcDeclar.quick Then
                        setupo.miseajour = True
                    Else
                        frmchoix.ShowDialog()
                    End If
                End If
            Else
                ' A bare file name with no backslash is placed in the Windows directory. For
                ' example, "tc.ini" becomes "C:\WINDOWS\tc.ini" when the Windows directory is
                ' C:\WINDOWS.
                If InStr(1, setupo.filenameini, "\") = 0 Then
                    setupo.filenameini = Copie.GetWindowsDir() & "\" & setupo.filenameini
                End If
                If Not My.Computer.FileSystem.DirectoryExists(Microsoft.VisualBasic.Left(setupo.filenameini, 2) & "\") Then
                    MsgBox("Le lecteur  de destination est invalide ou n'est pas prêt : " & vbCrLf & setupo.filenameini & vbCrLf & Microsoft.VisualBasic.Left(setupo.filenameini, 2) & "\")
                Else
                    ' Left up to the last backslash keeps the folder with its trailing backslash.
                    ' For example, "D:\App\tc.ini" gives "D:\App\", and Dir with the Directory
                    ' attribute returns "" when that folder is missing.
                    If Dir(Microsoft.VisualBasic.Left(setupo.filenameini, InStrRev(setupo.filenameini, "\")), FileAttribute.Directory) = "" Then
                        MsgBox("Le dossier de destination est invalide ou n'est pas prêt")
                    Else
                        ' An existing file means an update of a previous install. A missing one is
                        ' created from the reference copy under argDestinationDir\ref, so that
                        ' folder must hold tcsoin.ini.
                        If Dir(setupo.filenameini) <> "" Then
                            If fcDeclar.argLogiciel = "TELTAREX" Then
                                setupo.miseajour = True
                            ElseIf fcDeclar.quick Then
                                setupo.miseajour = True
                            Else
                                frmchoix.ShowDialog()
                            End If
                        Else
                            FileCopy(fcDeclar.argDestinationDir & "\ref\tcsoin.ini", setupo.filenameini)
                        End If
                    End If
                End If
            End If
            ' Runs on every pass, whichever branch was taken, after the path has been settled for
            ' that pass.
            setupo.updbasei()
        End While
        If setupo.abandon Then
            Copie.MauvaisePioche()
        End If
        ' The log viewer opens only when visulog is set, a log file name is configured and that
        ' file exists.
        If setupo.visulog Then
            If Microsoft.VisualBasic.Len(fcDeclar.VBLogFile) > 0 Then
                If Dir(fcDeclar.VBLogFile) <> "" Then
                    fvisulog.ShowDialog()
                End If
            End If
        End If
        ' Sauvegarder les fichiers d'init
        Dim dord, wd As String
        ' cheobj is joined directly to "ref\", so it has to end with a backslash for the copies to
        ' land inside the folder.
        dord = setupo.cheobj & "ref\"
        wd = Copie.GetWindowsDir()
        ' SauverIniDansRef joins ori and ini with no separator, so the Windows directory must end
        ' with a backslash here.
        If Microsoft.VisualBasic.Right(wd, 1) <> "\" Then wd = wd & "\"
        ' Each of the four ini files gets its own numbered backup. A missing source file is
        ' skipped silently because SauverIniDansRef ignores errors.
        SauverIniDansRef(wd, "tcsoin.ini", dord)
        SauverIniDansRef(wd, "transcam.ini", dord)
        SauverIniDansRef(wd, "fisisv32.ini", dord)
        SauverIniDansRef(wd, "galss.ini", dord)

        If setupo.miseajour Then
            ' On supprime tous les fichiers de tous les répertoires balXXX\IN\ETAXXX.TNN et ETRXXX.TNN
            Call TC_Kill_ETx_bal(setupo.filenameini)
            ' Converts the drive letter of the application folder to a number counted from D,
            ' since Asc("D") is 68. D gives 0, E gives 1 and C gives -1.
            doss = Asc(UCase(Microsoft.VisualBasic.Left(My.Application.Info.DirectoryPath, 1))) - 68
            ' With no path in the file name, WritePrivateProfileString writes FISImaj.ini in the
            ' Windows directory. Str gives a leading space for values that are not negative, so
            ' drive E is stored as " 1".
            ret = WritePrivateProfileString("defaut", "emplacement", "0", "FISImaj.ini")
            ret = WritePrivateProfileString("defaut", "cdrom", Str(doss), "FISImaj.ini")
            bidon = "L'installation de TransCAM s'est terminée correctement." & vbCrLf & "Vous devez redemarrer l'ordinateur avant de lancer TransCAM" & vbCrLf & "Voulez-vous redémarrer immédiatement ?"
            ri = MsgBox(bidon, MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Installation FISI")
            If ri = MsgBoxResult.Yes Then
                ' Asks Windows to restart after 2 seconds. Shell returns the process id, not the
                ' outcome of the restart.
                ri = Shell("shutdown /r /t 2")
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Starts at 131 and raises the result to 140 if a PARAMETRES table exists and to 160 if an
    ''' A0T2 table exists. The "&lt;" guards make the order of tables irrelevant: if A0T2 is seen
    ''' first, a later PARAMETRES leaves 160 in place.
    ''' </summary>
    Public Function TC_DeterminerVersion(ByRef db As DAO.Database) As Integer
        Dim Version As Integer
        Dim tbd As DAO.TableDef
        Version = 131
        For Each tbd In db.TableDefs
            If UCase(tbd.Name) = "PARAMETRES" Then
                If Version < 140 Then Version = 140
            End If
            If UCase(tbd.Name) = "A0T2" Then
                If Version < 160 Then Version = 160
            End If
        Next
        Return Version
    End Function
    ''' <summary>
    ''' Deletes the ETA* and ETR* files found in the In subfolder of the mailbox folders under
    ''' balpath, read from tcini. Errors are ignored throughout, so a missing path or a locked file
    ''' just skips that step.
    ''' </summary>
    Public Sub TC_Kill_ETx_bal(ByRef tcini As String)
        On Error Resume Next
        Dim ret As Integer
        Dim res As String
        res = New String(" ", 255)
        ' ret is the number of characters copied into the 255-space buffer. If the key is missing,
        ' the default p:\TransCAM\BAL\ is returned.
        ret = GetPrivateProfileString("general", "balpath", "p:\TransCAM\BAL\", res, 255, tcini)
        Dim base, d, supr As String
        ' Cutting to ret characters drops the unused padding of the buffer before the trailing
        ' backslash is checked.
        base = Microsoft.VisualBasic.Left(res, ret)
        If Microsoft.VisualBasic.Right(base, 1) <> "\" Then
            base = base & "\"
        End If
        d = Dir(base, FileAttribute.Directory)
        If d <> "" Then
            Do
                ' Other directory entries are used as mailbox folder names. A name that is not a
                ' folder simply yields no match in the next Dir.
                If d <> "." And d <> ".." Then
                    supr = base & d & "\In\ETA*.*"
                    ' The Hidden attribute makes Dir match normal and hidden files. Kill with the
                    ' wildcard then removes every match at once.
                    If Dir(supr, FileAttribute.Hidden) <> "" Then Kill(supr)
                    supr = base & d & "\In\ETR*.*"
                    If Dir(supr, FileAttribute.Hidden) <> "" Then Kill(supr)
                End If
                d = Dir()
            Loop Until d = ""
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Copies ori &amp; ini into ref, replacing the last three characters of ini (its extension)
    ''' with the first free three-digit number. For example, tcsoin.ini becomes ref\tcsoin.001, or
    ''' tcsoin.002 when .001 already exists. Errors are ignored.
    ''' </summary>
    Public Sub SauverIniDansRef(ByRef ori As String, ByRef ini As String, ByRef ref As String)
        On Error Resume Next
        Dim k As Short, ff As String
        Dim d As String
        k = 1
        ff = ref & Left(ini, Len(ini) - 3)
        Do
            d = Dir(ff & Microsoft.VisualBasic.Format(k, "000"))
            If Len(d) > 0 Then k = k + 1
        Loop While Len(d) > 0 And k < 1000
        FileCopy(ori & ini, ff & Microsoft.VisualBasic.Format(k, "000"))
    End Sub
    ''' <summary>
    ''' Returns the valeur field of the parametres row whose nom matches, or "" when there is no row
    ''' or any error occurs, including a Null valeur that CStr cannot convert. nom is ByRef, so a
    ''' variable passed in comes back trimmed and uppercased.
    ''' </summary>
    Public Function LireParametre(ByRef db As DAO.Database, ByRef nom As String) As String
        On Error GoTo err
        Dim rs As DAO.Recordset, v As String
        nom = Trim(UCase(nom))
        ' Doubling single quotes keeps a name such as O'X inside the SQL string literal.
        rs = db.OpenRecordset("select * from parametres where nom = '" & Replace(nom, "'", "''") & "'")
        If rs.EOF Then
            rs.Close()
            Return ""
        End If
        v = CStr(rs.Fields("valeur").Value)
        rs.Close()
        Return v
err:
        Return ""
    End Function
    ''' <summary>
    ''' Inserts or updates the parametres row for nom. It returns True on success and False on any
    ''' error. valeur is cut to its first 255 characters. As in LireParametre, nom is normalised in
    ''' place.
    ''' </summary>
    Public Function EcrireParametre(ByRef db As DAO.Database, ByRef nom As String, ByRef valeur As String) As Boolean
        On Error GoTo err
        Dim rs As DAO.Recordset
        nom = Trim(UCase(nom))
        rs = db.OpenRecordset("select * from parametres where nom = '" & Replace(nom, "'", "''") & "'")
        If rs.EOF Then 'Ajouter un enr. 
            rs.AddNew()
            rs.Fields("nom").Value = nom
            rs.Fields("valeur").Value = Left(valeur, 255)
            rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        Else 'Modifier
            rs.Edit()
            rs.Fields("valeur").Value = Left(valeur, 255)
            rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        End If
        rs.Close()
        Return True
err:
        Return False
    End Function
    ''' <summary>
    ''' Opens the database at base and clears the ENV_BLOC field of accepted lots in state 4 whose
    ''' receipt date is more than 90 days old. It then empties T17BIS and annuairecsv. Any error
    ''' closes the database and returns without a message.
    ''' </summary>
    Public Sub NettoyerBaseTransCAM(ByRef base As String)
        On Error GoTo err
        Dim dbl As DAO.Database
        Dim sql As String, rs As DAO.Recordset, dlim As Date, dts As String
        Call Log("Début nettoyage base TransCAM : " & base)
        dbl = DAODBEngine_definst.OpenDatabase(base)
        dlim = DateAdd(Microsoft.VisualBasic.DateInterval.Day, -90, Today)
        ' Jet reads #...# date literals in month/day/year order whatever the regional settings, so
        ' the limit is formatted that way and not with the local short date.
        dts = VB6.Format(dlim, "mm/dd/yyyy")
        sql = "SELECT * From ENVOI_LOT WHERE ENV_ETAT=4 AND ENV_ACCEPTE=Yes AND ENVOI_LOT.ENV_DATE_RECEPT_ARL < #" & dts & "#;"
        rs = dbl.OpenRecordset(sql)
        While Not rs.EOF
            rs.Edit()
            rs.Fields("ENV_BLOC").Value = ""
            rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
            ' Lets the form repaint while a large table is being updated row by row.
            System.Windows.Forms.Application.DoEvents()
            rs.MoveNext()
        End While
        sql = "DELETE FROM T17BIS"
        dbl.Execute(sql)
        sql = "DELETE FROM annuairecsv"
        dbl.Execute(sql)
        dbl.Close()
        dbl = Nothing
        If setupo.modetest Then
            MsgBox("Nettoyage de " & base & " terminé")
        End If
        Call Log("Fin nettoyage base TransCAM : " & base)
        Exit Sub
err:
        dbl.Close()
        dbl = Nothing
        Exit Sub
    End Sub
    ''' <summary>
    ''' Copies the four VER_ parameters from baseo to based. A parameter missing in the source is
    ''' written as "" in the destination, because LireParametre returns "" for a missing row. Errors
    ''' end the routine silently.
    ''' </summary>
    Public Sub MajParametresTransCAM(ByRef baseo As String, ByRef based As String)
        On Error GoTo err
        Dim db As DAO.Database
        Dim dbd As DAO.Database
        Dim val As String

        db = DAODBEngine_definst.OpenDatabase(baseo)
        dbd = DAODBEngine_definst.OpenDatabase(based)
        val = LireParametre(db, "VER_CENTRESSERVICES") : Call EcrireParametre(dbd, "VER_CENTRESSERVICES", val)
        val = LireParametre(db, "VER_CONVENTIONS") : Call EcrireParametre(dbd, "VER_CONVENTIONS", val)
        val = LireParametre(db, "VER_CORRESPONDANCE") : Call EcrireParametre(dbd, "VER_CORRESPONDANCE", val)
        val = LireParametre(db, "VER_REGROUPEMENTS") : Call EcrireParametre(dbd, "VER_REGROUPEMENTS", val)
        db.Close()
        dbd.Close()
        db = Nothing
        If setupo.modetest Then
            MsgBox("Mise à jour des paramètres de " & based & " terminée")
        End If
        Exit Sub
err:
        Exit Sub
    End Sub
    ''' <summary>
    ''' Replaces all rows of orgadest with the lines of Fichier inside one DBEngine transaction. The
    ''' delete and the inserts are therefore committed or rolled back together. If the file is
    ''' missing, nothing happens.
    ''' </summary>
    Public Sub ImportOrgadest(ByRef BdD As DAO.Database, ByRef Fichier As String)
        Dim fd As String, ch As String
        Dim reg As Integer, caisse As Integer, cx As Integer, ct As Integer
        Dim centrec As String = ""
        Dim libellec As String = ""
        Dim destinat, centinfo As Integer
        Dim libelleregime As String = ""
        Dim adresse1 As String = ""
        Dim adresse2 As String = ""
        Dim ville As String = ""
        Dim codpost As String = ""
        Dim cedex As String = ""
        Dim telephone As String = ""
        Dim fax As String = ""
        Dim importer As Boolean
        Dim versiontable As String = ""
        Dim sql As String
        Dim reg21 As Boolean

        fd = Fichier
        If Dir(fd) = "" Then Exit Sub

        FileOpen(111, fd, OpenMode.Input)
        Cursor.Current = Cursors.WaitCursor
        DAODBEngine_definst.BeginTrans()
        Dim i As Integer
        Dim rs As DAO.Recordset
        ' Deletes every existing row first. These deletions are undone if the import is rolled
        ' back.
        rs = BdD.OpenRecordset("select * from orgadest", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rs.EOF And rs.BOF Then
        Else
            rs.MoveFirst()
            While Not rs.EOF
                rs.Delete()
                rs.MoveFirst()
            End While
        End If
        ' The field variables are declared outside the loop. A field missing from a line keeps the
        ' value read on the previous line, and the address fields stay "" unless the header named
        ' a régime column.
        Do
            importer = True
            ch = LineInput(111)
            If Len(ch) > 0 Then
                ' The header line starts with a quote followed by cod. If it has a "régime"
                ' column, the file uses the wider layout: libellé du régime after the libellé,
                ' then address, town, postcode, cedex, phone and fax after the centre d'info.
                If Microsoft.VisualBasic.Left(ch, 4) = """cod" Then
                    importer = False
                    If InStr(1, ch, """régime""", CompareMethod.Text) > 0 Then reg21 = True
                Else
                    cx = 0
                    ct = 1
                    ' Récupérer le code régime
                    cx = InStr(ct, ch, ";", CompareMethod.Text)
                    If cx > 0 Then
                        ' Quotes are stripped before the numeric test. A non-numeric régime always
                        ' rejects the line.
                        If IsNumeric(enlevequotes(Mid(ch, ct, cx - ct))) Then
                            reg = CInt(enlevequotes(Mid(ch, ct, cx - ct)))
                        Else
                            importer = False
                        End If
                        ct = cx + 1
                    End If
                    ' Récupérer le numéro de caisse
                    cx = InStr(ct, ch, ";", CompareMethod.Text)
                    If cx > 0 Then
                        If IsNumeric(enlevequotes(Mid(ch, ct, cx - ct))) Then
                            caisse = CInt(enlevequotes(Mid(ch, ct, cx - ct)))
                        Else
                            If UCase(libellec) <> "VERSION DE LA TABLE" Then
                                importer = False
                            End If
                        End If
                        ct = cx + 1
                    End If
                    ' Récupérer le code centre
                    cx = InStr(ct, ch, ";", CompareMethod.Text)
                    If cx > 0 Then
                        centrec = enlevequotes(Mid(ch, ct, cx - ct))
                        ct = cx + 1
                    End If
                    ' Récupérer le libellé
                    cx = InStr(ct, ch, ";", CompareMethod.Text)
                    If cx > 0 Then
                        libellec = enlevequotes(Mid(ch, ct, cx - ct))
                        ct = cx + 1
                    End If
                    If reg21 = True Then
                        ' Récupérer le libellé du régime
                        cx = InStr(ct, ch, ";", CompareMethod.Text)
                        If cx > 0 Then
                            libelleregime = enlevequotes(Mid(ch, ct, cx - ct))
                            ct = cx + 1
                        End If

                    Else
                        libelleregime = ""
                    End If
                    ' Récupérer le destinataire
                    cx = InStr(ct, ch, ";", CompareMethod.Text)
                    If cx > 0 Then
                        If IsNumeric(enlevequotes(Mid(ch, ct, cx - ct))) Then
                            destinat = CInt(enlevequotes(Mid(ch, ct, cx - ct)))
                        Else
                            If UCase(libellec) <> "VERSION DE LA TABLE" Then
                                importer = False
                            End If
                        End If
                        ct = cx + 1
                    End If
                    ' Récupérer le centre d'info
                    cx = InStr(ct, ch, ";", CompareMethod.Text)
                    ' The centre d'info may be the last field with no closing semicolon, so the
                    ' end of the line serves as its delimiter.
                    If cx = 0 Then
                        cx = Microsoft.VisualBasic.Len(ch) + 1
                    End If
                    If cx > 0 Then
                        If IsNumeric(enlevequotes(Mid(ch, ct, cx - ct))) Then
                            centinfo = CInt(enlevequotes(Mid(ch, ct, cx - ct)))
                        Else
                            If UCase(libellec) <> "VERSION DE LA TABLE" Then
                                importer = False
                            End If
                        End If
                        ct = cx + 1
                    End If
                    If reg21 = True Then
                        ' Récupérer l'adresse
                        cx = InStr(ct, ch, ";", CompareMethod.Text)
                        If cx > 0 Then
                            adresse1 = enlevequotes(Mid(ch, ct, cx - ct))
                            ct = cx + 1
                        End If
                        cx = InStr(ct, ch, ";", CompareMethod.Text)
                        If cx > 0 Then
                            adresse2 = enlevequotes(Mid(ch, ct, cx - ct))
                            ct = cx + 1
                        End If
                        cx = InStr(ct, ch, ";", CompareMethod.Text)
                        If cx > 0 Then
                            ville = enlevequotes(Mid(ch, ct, cx - ct))
                            ct = cx + 1
                        End If
                        cx = InStr(ct, ch, ";", CompareMethod.Text)
                        If cx > 0 Then
                            codpost = enlevequotes(Mid(ch, ct, cx - ct))
                            ct = cx + 1
                        End If
                        cx = InStr(ct, ch, ";", CompareMethod.Text)
                        If cx > 0 Then
                            cedex = enlevequotes(Mid(ch, ct, cx - ct))
                            ct = cx + 1
                        End If
                        ' Récupérer le téléphone
                        cx = InStr(ct, ch, ";", CompareMethod.Text)
                        If cx > 0 Then
                            telephone = enlevequotes(Mid(ch, ct, cx - ct))
                            ct = cx + 1
                        End If
                        ' Récupérer le fax
                        cx = InStr(ct, ch, ";", CompareMethod.Text)
                        ' In the wide layout, fax plays the same last-field role as the centre
                        ' d'info in the short one.
                        If cx = 0 Then
                            cx = Microsoft.VisualBasic.Len(ch) + 1
                        End If
                        If cx > 0 Then
                            fax = enlevequotes(Mid(ch, ct, cx - ct))
                            ct = cx + 1
                        End If

                    End If
                End If
            Else
                importer = False
            End If
            If importer Then
                If UCase(libellec) = "VERSION DE LA TABLE" Then
                    ' The table-version row may have an empty centre, which is stored as "0".
                    If centrec = "" Then centrec = "0"
                End If
                If reg = Val("3") And centrec = "2100" Then
                    reg = CInt("03")
                End If
                ' Only the first line for a given régime, caisse and centre is inserted. Later
                ' duplicates are skipped and not counted in i.
                sql = "select * from orgadest where regime=" & reg & " and caisse=" & caisse & " and centre='" & Replace(centrec, "'", "''") & "'"
                rs = BdD.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
                If rs.EOF And rs.BOF Then
                    rs.AddNew()
                    rs.Fields("regime").Value = reg
                    rs.Fields("caisse").Value = caisse
                    rs.Fields("centre").Value = centrec
                    rs.Fields("libelle").Value = libellec
                    rs.Fields("destinataire").Value = destinat
                    rs.Fields("centreinfo").Value = centinfo
                    ' The libellé du régime is kept to at most 70 characters.
                    If Microsoft.VisualBasic.Len(libelleregime) < 71 Then
                        rs.Fields("libelleregime").Value = libelleregime
                    Else
                        rs.Fields("libelleregime").Value = Microsoft.VisualBasic.Left(libelleregime, 70)
                    End If
                    rs.Fields("adresse1").Value = adresse1
                    rs.Fields("adresse2").Value = adresse2
                    rs.Fields("ville").Value = ville
                    rs.Fields("codpost").Value = codpost
                    rs.Fields("cedex").Value = cedex
                    rs.Fields("telephone").Value = telephone
                    rs.Fields("fax").Value = fax
                    rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                    i = i + 1
                End If
            Else
                ' A rejected line is tolerated only if it is the version row or the header (its
                ' text after the opening quote begins with "code régime"). Any other bad line
                ' rolls back the whole import and closes the file.
                If UCase(libellec) = "VERSION DE LA TABLE" Or Microsoft.VisualBasic.Mid(ch, 2, 11) = "code régime" Then

                Else
                    Log("ERREUR pendant la mise à jour des organismes destinataires avec le fichier " & Fichier)
                    MsgBox("ATTENTION : Une erreur s'est produite pendant la mise à jour de la table des organismes destinataires. Il est conseillé de recharger cette table manuellement.", MsgBoxStyle.Critical, "Mise à jour des organismes destinataires")
                    DAODBEngine_definst.Rollback()
                    FileClose(111)
                    Exit Sub
                End If
            End If
            If UCase(libellec) = "VERSION DE LA TABLE" Then
                If reg < 0 Then reg = 0 - reg
                ' Str puts a leading space before each non-negative number. For example, régime 5,
                ' caisse 12 and centre "0" give " 5. 12.0".
                versiontable = Str(reg) & "." & Str(caisse) & "." & centrec
            End If
            System.Windows.Forms.Application.DoEvents()
        Loop Until EOF(111)
        FileClose(111)
        Cursor.Current = Cursors.Default
        ' The import is committed only when more than 100 rows were inserted. A file with 100 or
        ' fewer distinct valid rows is rolled back, and the old table contents are restored.
        If i > 100 Then
            Log("Mise à jour des organismes destinataires avec le fichier " & Fichier)
            DAODBEngine_definst.CommitTrans()
        Else
            Log("ERREUR pendant la mise à jour des organismes destinataires avec le fichier " & Fichier)
            MsgBox("ATTENTION : Une erreur s'est produite pendant la mise à jour de la table des organismes destinataires. Il est conseillé de recharger cette table manuellement.", MsgBoxStyle.Critical, "Mise à jour des organismes destinataires")
            DAODBEngine_definst.Rollback()
        End If
    End Sub
    ''' <summary>
    ''' Returns the input with every double-quote character removed, wherever it appears. For
    ''' example, "75" in quotes gives 75, and a"b gives ab.
    ''' </summary>
    Public Function enlevequotes(ByRef entree As Object) As String
        Dim b As String, c As Integer
        b = ""
        For c = 1 To Microsoft.VisualBasic.Len(entree)
            If Microsoft.VisualBasic.Mid(CStr(entree), c, 1) = """" Then

            Else
                b = b & Microsoft.VisualBasic.Mid(CStr(entree), c, 1)
            End If
        Next
        enlevequotes = b
    End Function
End Module
