' Keeps the typeobjet and envoyervers tables of a DAO database in step with the screens ticked on
' the setup forms, for the current object type (typobj) and workstation (fposte), and checks the
' paths entered on formop. updbasemajobj and updbasemajenvoyervers copy checkbox states into
' optins or optinsenv and delete this workstation's rows for unticked or reticked screens, leaving
' the value 1 for each screen to be created. They then loop the shared index in1 and call the add
' routines, which read in1 to pick the screen name. mydb, mydyna and dyna2 are module-level: the
' update routine opens them before any add routine runs and closes them at its end. Option Compare
' Text makes every string comparison here case-insensitive, including Select Case on field values.
Option Compare Text
Option Strict Off
Option Explicit On
Module setupo
	''' <summary>
	''' Indices 1 to 7 are used, one per envoyervers screen in add_envoyervers order; index 0 is not
	''' read here. The values 0 and 1 come from CheckState, 2 marks a deleted unticked row, and 1
	''' after the scan means create.
	''' </summary>
	Public optinsenv(7) As Short
	''' <summary>
	''' Indices 1 to 3 stand for fichedescriptive, consultation and ordonnance, with the same value
	''' meanings as optinsenv.
	''' </summary>
	Public optins(3) As Short
	''' <summary>
	''' Filled from instobj checkboxes 3 to 5 and written into the tjs column of new typeobjet rows,
	''' indexed by in1.
	''' </summary>
	Public tjs(3) As Short
	Public langue As Short
	Public vcd As Short
	''' <summary>
	''' Shared loop index: add_object, add_object_loffmed and add_envoyervers read it to choose
	''' nomecran and the tjs entry, so it must hold the current screen number when they are called.
	''' </summary>
	Public in1 As Short
	Public dr1 As Short
	Public dr2 As Short
    Public mydb As DAO.Database
    Public mydyna As DAO.Recordset
    Public abandon As Boolean
	''' <summary>
	''' Whole-table recordset used to find the highest identtypeobjet and to append rows; each add
	''' routine reopens it after adding, so the next id scan sees the new row.
	''' </summary>
	Public dyna2 As DAO.Recordset
	Public destpath As String
	Public vin As Short
	''' <summary>
	''' Only rows whose poste equals this value are deleted, and new rows carry it.
	''' </summary>
	Public fposte As String
	Public cheobj As String
	Public typmat As String
	Public dbase As String
	Public modetest As Boolean
	Public miseajour As Boolean
	Public visulog As Short
	''' <summary>
	''' INI file read, section "path", for the keys UseSQL and connectmdb.
	''' </summary>
	Public filenameini As String
	Public wakiller As String
	''' <summary>
	''' Does nothing when abandon is set. instobj checkboxes 0 to 2 choose the screens and 3 to 5
	''' their tjs values.
	''' </summary>
	Sub updbasemajobj()
		Dim sql As Object
        If abandon Then Exit Sub
        optins(1) = instobj.Check1(0).CheckState
        optins(2) = instobj.Check1(1).CheckState
        optins(3) = instobj.Check1(2).CheckState
        tjs(1) = instobj.Check1(3).CheckState
        tjs(2) = instobj.Check1(4).CheckState
        tjs(3) = instobj.Check1(5).CheckState
		' These types ignore the screen checkboxes: ophtalmo and ophtalm1 keep only consultation,
		' and ophtalm2 and ophtalm3 keep only ordonnance.
		Select Case typobj
			Case "ophtalmo", "ophtalm1" : optins(1) = 0 : optins(2) = 1 : optins(3) = 0
			Case "ophtalm2", "ophtalm3" : optins(1) = 0 : optins(2) = 0 : optins(3) = 1
			Case Else
				
		End Select
        ' SQL_Base is only ever set True here, so a blank or other UseSQL value keeps its earlier
        ' state; an empty connectmdb forces the file database dbase. The second read compares the
        ' string to the number 1, which Option Strict Off converts.
        If ReadIniFile(filenameini, "path", "UseSQL") <> "" Then
            If ReadIniFile(filenameini, "path", "UseSQL") = 1 Then
                SQL_Base = True
            End If
        End If
        SQL_String = ReadIniFile(filenameini, "path", "connectmdb")
        If SQL_String = "" Then
            SQL_Base = False
        End If
        ' If the open fails, the message is shown and the routine exits before any recordset is
        ' opened, so nothing later needs closing.
        Try
            If SQL_Base Then
                mydb = DAODBEngine_definst.OpenDatabase("", False, False, SQL_String)
            Else
                mydb = DAODBEngine_definst.OpenDatabase(dbase, False, False)
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            Exit Sub
        End Try
        If Err.Number Then MsgBox(Str(Err.Number))
		' Opened before the deletions below; the add routines scan it for the next id.
		sql = "select * from typeobjet"
		dyna2 = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
		' Jet's * wildcard makes "offmed" also match the suffixed types offmede, offmeds and
		' offmedo that add_object_loffmed writes, so all of them are cleared. Other types use an
		' exact match, with single quotes doubled.
		If typobj = "offmed" Then
			sql = "select * from typeobjet where typeobjet like '" & typobj & "*'"
		Else
			sql = "select * from typeobjet where typeobjet='" & Replace(typobj, "'", "''") & "'"
		End If
		mydyna = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
		' For each row of this workstation, a ticked or unticked screen is deleted. A screen left
		' at any other value, such as 2, keeps its row and is not recreated.
		If Not mydyna.EOF Then
			mydyna.MoveFirst()
			Do While Not mydyna.EOF
				If mydyna.Fields("poste").Value = fposte Then
					Select Case mydyna.Fields("nomecran").Value
						Case "fichedescriptive"
							Select Case optins(1)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optins(1) = 2 ''lineaire existe plus
								' A reticked screen is deleted too, and optins stays 1 so the add
								' loop rebuilds the row with the current settings. The interim 3
								' is overwritten before anything reads it.
								Case 1 ''recopier
                                    optins(1) = 3
                                    DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optins(1) = 1 ''creation
							End Select
						Case "consultation"
							Select Case optins(2)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
                                    optins(2) = 2 ''lineaire existe plus
                                Case 1 ''recopier
                                    optins(2) = 3
                                    DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
                                    optins(2) = 1 ''creation
                            End Select
						Case "ordonnance"
							Select Case optins(3)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optins(3) = 2 ''lineaire existe plus
								Case 1 ''recopier
                                    optins(3) = 3
                                    DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optins(3) = 1 ''creation
							End Select
						' Rows of this workstation with any other screen name are always deleted.
						Case Else
							DAODBEngine_definst.BeginTrans()
							mydyna.Edit()
							mydyna.Delete()
							DAODBEngine_definst.CommitTrans()
					End Select
				End If
				mydyna.MoveNext()
			Loop 
		End If
		' A grsess install also owns the grcons consultation rows. They follow the same rule, but
		' read optins(2) as the first loop left it, so a value of 2 set there keeps these rows.
		If typobj = "grsess" Then
			sql = "select * from typeobjet where typeobjet='grcons'"
			
			mydyna = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
			If Not mydyna.EOF Then
				mydyna.MoveFirst()
				Do While Not mydyna.EOF
					If mydyna.Fields("poste").Value = fposte Then 
						Select Case mydyna.Fields("nomecran").Value
							Case "consultation"
								Select Case optins(2)
									Case 0 ''desinstaller
										DAODBEngine_definst.BeginTrans()
										mydyna.Edit()
										mydyna.Delete()
										DAODBEngine_definst.CommitTrans()
                                        optins(2) = 2 ''lineaire existe plus
                                    Case 1 ''recopier
                                        optins(2) = 3
                                        DAODBEngine_definst.BeginTrans()
										mydyna.Edit()
										mydyna.Delete()
										DAODBEngine_definst.CommitTrans()
                                        optins(2) = 1 ''creation
                                End Select
						End Select
					End If
					mydyna.MoveNext()
				Loop 
			End If
		End If
		' For offmed, each screen at 1 calls add_object_loffmed, which can add up to three device
		' rows for that screen.
		If typobj = "offmed" Then
			For in1 = 1 To 3
                If optins(in1) = 1 Then
                    add_object_loffmed()
                End If
            Next in1
		Else
			For in1 = 1 To 3
                If optins(in1) = 1 Then
                    ' For grsess, screen 2 gets a grcons consultation row instead of a grsess one.
                    If in1 <> 2 Or typobj <> "grsess" Then
                        add_object()
                    Else
                        add_object_consultation_grossesse()
                    End If
                End If
            Next in1
		End If
		' All three DAO objects are released here, so the add routines can't be called again
		' without reopening them.
		dyna2.Close()
		mydyna.Close()
		mydb.Close()
	End Sub
	''' <summary>
	''' The new id is the highest identtypeobjet plus one: ids 3, 7 and 12 give 13, and an empty
	''' table gives 1. Requery makes the scan include rows added earlier in this run.
	''' </summary>
	Sub add_object()
		Dim sql As Object
		
		' Changes the shared chemindesobjets to end in a backslash, because it is stored as
		' pathdefaut.
		If Right(chemindesobjets, 1) <> "\" Then chemindesobjets = chemindesobjets & "\"
		Dim id_valeur As Object
		id_valeur = 0
		dyna2.Requery()
		If Not dyna2.EOF Then
			dyna2.MoveFirst()
			Do While Not dyna2.EOF
				If dyna2.Fields("identtypeobjet").Value > id_valeur Then id_valeur = dyna2.Fields("identtypeobjet").Value
				dyna2.MoveNext()
			Loop 
		End If
		id_valeur = id_valeur + 1
		' The AddNew and Update pair runs inside a DBEngine transaction committed just after it.
		DAODBEngine_definst.BeginTrans()
		dyna2.AddNew()
		dyna2.Fields("identtypeobjet").Value = id_valeur
		dyna2.Fields("tjs").Value = tjs(in1)
		' Only the fichedescriptive row (in1 = 1) of vaccin and prevent gets Parametre2 set to
		' autolanceur.
		If typobj = "vaccin" And in1 = 1 Then
			dyna2.Fields("Parametre2").Value = "autolanceur"
		End If
		If typobj = "prevent" And in1 = 1 Then
			dyna2.Fields("Parametre2").Value = "autolanceur"
		End If
		dyna2.Fields("soustype").Value = 0
		dyna2.Fields("typeobjet").Value = typobj
		dyna2.Fields("nomcour").Value = nomcour
		dyna2.Fields("nomcomplet").Value = nomcomplet
		' An in1 outside 1 to 3 leaves nomecran unset.
		Select Case in1
			Case 1
				dyna2.Fields("nomecran").Value = "fichedescriptive"
			Case 2
				dyna2.Fields("nomecran").Value = "consultation"
			Case 3
				dyna2.Fields("nomecran").Value = "ordonnance"
		End Select
		' Both executable paths are argDestinationDir, a backslash, then the file name.
		dyna2.Fields("nomexeread").Value = argDestinationDir & "\" & exeread
		dyna2.Fields("nomexecreate").Value = argDestinationDir & "\" & execreate
		dyna2.Fields("modegestion").Value = modegestion
		dyna2.Fields("pathdefaut").Value = chemindesobjets
		dyna2.Fields("extension").Value = extens
		dyna2.Fields("titrewindow").Value = titrewindow
		dyna2.Fields("poste").Value = fposte
		dyna2.Update(,)
		DAODBEngine_definst.CommitTrans()
		' Reopening dyna2 makes the next add routine see this row in its id scan.
		sql = "select * from typeobjet"
		dyna2 = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
	End Sub
	''' <summary>
	''' Scans dyna2 once for the highest id, then numbers each ticked device from there. With a
	''' maximum of 10 and ECG and Oxymètre ticked, offmede gets 11 and offmedo gets 12. Ticking
	''' nothing adds no rows. nomcour and nomcomplet are left holding the last ticked device's
	''' names.
	''' </summary>
	Sub add_object_loffmed()
		Dim sql As Object
		
        If Right(chemindesobjets, 1) <> "\" Then chemindesobjets = chemindesobjets & "\"
        Dim jn As Short, tysuf As String
        Dim id_valeur As Object
        id_valeur = 0
        ' There is no Requery, so the scan relies on dyna2 having just been opened or reopened.
        If Not dyna2.EOF Then
            dyna2.MoveFirst()
            Do While Not dyna2.EOF
                If dyna2.Fields("identtypeobjet").Value > id_valeur Then id_valeur = dyna2.Fields("identtypeobjet").Value
                dyna2.MoveNext()
            Loop 
        End If
        tysuf = ""

        For jn = 0 To 2
            If instobj.CheckOM(jn).CheckState = System.Windows.Forms.CheckState.Checked Then
                Select Case jn
                    Case 0
                        tysuf = "e"
                        nomcour = "ECG"
                        nomcomplet = "ECG"
                    Case 1
                        tysuf = "s"
                        nomcour = "Spiro"
                        nomcomplet = "Spiromètre"
                    Case 2
                        tysuf = "o"
                        nomcour = "Oxymètre"
                        nomcomplet = "Oxymètre"
                End Select
                ' The id is counted locally, so the reopened dyna2 is not scanned again inside the
                ' loop.
                id_valeur = id_valeur + 1
                DAODBEngine_definst.BeginTrans()
                dyna2.AddNew()
                dyna2.Fields("identtypeobjet").Value = id_valeur
                dyna2.Fields("tjs").Value = tjs(in1)
                dyna2.Fields("soustype").Value = 0
                ' The type is typobj plus e, s or o, which the LIKE query in updbasemajobj matches
                ' on the next run.
                dyna2.Fields("typeobjet").Value = typobj & tysuf
                dyna2.Fields("nomcour").Value = nomcour
                dyna2.Fields("nomcomplet").Value = nomcomplet
                Select Case in1
                    Case 1
                        dyna2.Fields("nomecran").Value = "fichedescriptive"
                    Case 2
                        dyna2.Fields("nomecran").Value = "consultation"
                    Case 3
                        dyna2.Fields("nomecran").Value = "ordonnance"
                End Select
                dyna2.Fields("nomexeread").Value = argDestinationDir & "\" & exeread
                dyna2.Fields("nomexecreate").Value = argDestinationDir & "\" & execreate
                dyna2.Fields("modegestion").Value = modegestion
                dyna2.Fields("pathdefaut").Value = chemindesobjets
                dyna2.Fields("extension").Value = extens
                dyna2.Fields("titrewindow").Value = titrewindow
                dyna2.Fields("poste").Value = fposte
                dyna2.Update(,)
                DAODBEngine_definst.CommitTrans()
                sql = "select * from typeobjet"
                dyna2 = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
            End If
        Next jn
    End Sub
    ''' <summary>
    ''' The row is always grcons, consultation, with tjs 1, whatever in1 holds. Like
    ''' add_object_loffmed, it scans dyna2 without Requery.
    ''' </summary>
    Sub add_object_consultation_grossesse()
        'This object add the Grossesse consultation on typeobjet
        Dim sql As Object

        If Right(chemindesobjets, 1) <> "\" Then chemindesobjets = chemindesobjets & "\"
        Dim id_valeur As Object
        id_valeur = 0
        If Not dyna2.EOF Then
            dyna2.MoveFirst()
            Do While Not dyna2.EOF
                If dyna2.Fields("identtypeobjet").Value > id_valeur Then id_valeur = dyna2.Fields("identtypeobjet").Value
                dyna2.MoveNext()
            Loop
        End If
        id_valeur = id_valeur + 1
        DAODBEngine_definst.BeginTrans()
        dyna2.AddNew()
        dyna2.Fields("identtypeobjet").Value = id_valeur
        dyna2.Fields("tjs").Value = 1
        dyna2.Fields("soustype").Value = 0
        dyna2.Fields("typeobjet").Value = "grcons"
        dyna2.Fields("nomcour").Value = nomcour
        dyna2.Fields("nomcomplet").Value = nomcomplet
        dyna2.Fields("nomecran").Value = "consultation"
        dyna2.Fields("nomexeread").Value = argDestinationDir & "\" & exeread
        dyna2.Fields("nomexecreate").Value = argDestinationDir & "\" & execreate
        dyna2.Fields("modegestion").Value = modegestion
        dyna2.Fields("pathdefaut").Value = chemindesobjets
        dyna2.Fields("extension").Value = extens
        dyna2.Fields("titrewindow").Value = titrewindow
        dyna2.Fields("poste").Value = fposte
        dyna2.Update(,)
        DAODBEngine_definst.CommitTrans()
        sql = "select * from typeobjet"
        dyna2 = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
    End Sub
    ''' <summary>
    ''' Sets cheobj, then shows formop modally. The abandon test runs after the dialog closes and
    ''' has nothing left to skip.
    ''' </summary>
    Sub updbasei()
        cheobj = argDestinationDirWithAntislash
        formop.ShowDialog()
        If abandon Then Exit Sub
    End Sub
''' <summary>
''' Returns True only when every check passes and Text1(6) has been normalised. On Error Resume Next
''' makes any runtime error, for example from Dir$ on a malformed path, skip that statement and go
''' on.
''' </summary>
Function controle_ok() As Boolean
        controle_ok = False
        On Error Resume Next
        If formop.Text1(0).Text = "" Then
            MsgBox("Entrez un chemin pour la definition des ecrans") : Exit Function
        ElseIf formop.Text1(4).Text = "" Then
            MsgBox("Entrez un chemin pour la base patients") : Exit Function
        ElseIf (Dir$(formop.Text1(4).Text) = "") And formop.Check1(0).CheckState Then
            MsgBox("Chemin base Ixranix invalide ou Ixranix non installé") : Exit Function
        Else
            ' Fields 0 to 5 whose second character is ":" have their drive root probed. "E:\base"
            ' probes "E:\" both as a directory and as a volume label. If both return empty, the
            ' user is asked: Yes stops checking the remaining fields, No returns False. Paths
            ' without a drive letter are not probed.
            For dr1 = 0 To 5
                If Mid(formop.Text1(dr1).Text, 2, 1) = ":" Then
                    If Dir$(Left(formop.Text1(dr1).Text, 2) & "\", vbHidden Or vbSystem Or vbDirectory) = "" And Dir$(Left(formop.Text1(dr1).Text, 2) & "\", vbVolume) = "" Then
                        vcd = MsgBox("Le lecteur '" & Left(formop.Text1(dr1).Text, 2) & "' ne semble pas disponible, voulez-vous vraiment continuer ?", vbYesNo)
                        If vcd = vbYes Then
                            Exit For
                        Else
                            Exit Function
                        End If
                    End If
                End If
            Next dr1
            ' Text1(6) is written back to the form with a trailing backslash.
            If Right(formop.Text1(6).Text, 1) <> "\" Then formop.Text1(6).Text = formop.Text1(6).Text & "\"
            controle_ok = True
        End If
End Function
	''' <summary>
	''' Works like updbasemajobj for the envoyervers table, with seven screens from instenvoyervers
	''' checkboxes 0 to 6. It always opens the file dbase and ignores the INI SQL settings.
	''' </summary>
	Sub updbasemajenvoyervers()
		Dim sql As Object
		If abandon Then Exit Sub
		For in1 = 1 To 7
			optinsenv(in1) = instenvoyervers.Check1(in1 - 1).CheckState
		Next in1
		
		' The label is reached both by falling through and on failure. On Error GoTo 0 clears Err,
		' so only a failed open leaves Err.Number non-zero.
		On Error GoTo err_init_db
        mydb = DAODBEngine_definst.OpenDatabase(dbase, False, False)
		On Error GoTo 0

		err_init_db: 
		If Err.Number Then
			MsgBox(Str(Err.Number))
			Exit Sub
		End If
		sql = "select * from envoyervers"
		dyna2 = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
		sql = "select * from envoyervers where typeobjet='" & Replace(typobj, "'", "''") & "'"
		mydyna = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
		' Same rule as the typeobjet loop: ticked or unticked screens lose their row, other values
		' keep it, and unknown screen names are always deleted.
		If Not mydyna.EOF Then
			mydyna.MoveFirst()
			Do While Not mydyna.EOF
				If mydyna.Fields("poste").Value = fposte Then
					Select Case mydyna.Fields("nomecran").Value
						Case "fichedescriptive"
							Select Case optinsenv(1)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(1) = 2 ''lineaire existe plus
								Case 1 ''recopier
									optinsenv(1) = 3
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(1) = 1 ''creation
							End Select
						Case "consultation"
							Select Case optinsenv(2)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(2) = 2 ''lineaire existe plus
								Case 1 ''recopier
									optinsenv(2) = 3
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(2) = 1 ''creation
							End Select
						Case "ordonnance"
							Select Case optinsenv(3)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(3) = 2 ''lineaire existe plus
								Case 1 ''recopier
									optinsenv(3) = 3
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(3) = 1 ''creation
							End Select
						Case "certificat"
							Select Case optinsenv(4)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(4) = 2 ''lineaire existe plus
								Case 1 ''recopier
									optinsenv(4) = 3
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(4) = 1 ''creation
							End Select
						Case "courrier"
							Select Case optinsenv(5)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(5) = 2 ''lineaire existe plus
								Case 1 ''recopier
									optinsenv(5) = 3
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(5) = 1 ''creation
							End Select
						Case "CRO"
							Select Case optinsenv(6)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(6) = 2 ''lineaire existe plus
								Case 1 ''recopier
									optinsenv(6) = 3
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(6) = 1 ''creation
							End Select
						Case "correspondance"
							Select Case optinsenv(7)
								Case 0 ''desinstaller
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(7) = 2 ''lineaire existe plus
								Case 1 ''recopier
									optinsenv(7) = 3
									DAODBEngine_definst.BeginTrans()
									mydyna.Edit()
									mydyna.Delete()
									DAODBEngine_definst.CommitTrans()
									optinsenv(7) = 1 ''creation
							End Select
						Case Else
							DAODBEngine_definst.BeginTrans()
							mydyna.Edit()
							mydyna.Delete()
							DAODBEngine_definst.CommitTrans()
					End Select
				End If
				mydyna.MoveNext()
			Loop 
		End If
		
		' Each screen left at 1 gets a new row; add_envoyervers reads in1 to name it.
		For in1 = 1 To 7
			If optinsenv(in1) = 1 Then
				add_envoyervers()
			End If
		Next in1
		dyna2.Close()
		mydyna.Close()
		mydb.Close()
	End Sub
	''' <summary>
	''' Like add_object, but for envoyervers, with no tjs or Parametre2 field. in1 chooses among
	''' seven screens, so in1 = 6 writes CRO. The id comes from the envoyervers identtypeobjet
	''' column.
	''' </summary>
	Sub add_envoyervers()
		Dim sql As Object
		
		If Right(chemindesobjets, 1) <> "\" Then chemindesobjets = chemindesobjets & "\"
		Dim id_valeur As Object
		id_valeur = 0
		' Requery brings in rows added by the previous call before the highest id is taken.
		dyna2.Requery()
		If Not dyna2.EOF Then
			dyna2.MoveFirst()
			Do While Not dyna2.EOF
				If dyna2.Fields("identtypeobjet").Value > id_valeur Then id_valeur = dyna2.Fields("identtypeobjet").Value
				dyna2.MoveNext()
			Loop 
		End If
		id_valeur = id_valeur + 1
		DAODBEngine_definst.BeginTrans()
		dyna2.AddNew()
		dyna2.Fields("identtypeobjet").Value = id_valeur
		dyna2.Fields("soustype").Value = 0
		dyna2.Fields("typeobjet").Value = typobj
		dyna2.Fields("nomcour").Value = nomcour
		dyna2.Fields("nomcomplet").Value = nomcomplet
		Select Case in1
			Case 1
				dyna2.Fields("nomecran").Value = "fichedescriptive"
			Case 2
				dyna2.Fields("nomecran").Value = "consultation"
			Case 3
				dyna2.Fields("nomecran").Value = "ordonnance"
			Case 4
				dyna2.Fields("nomecran").Value = "certificat"
			Case 5
				dyna2.Fields("nomecran").Value = "courrier"
			Case 6
				dyna2.Fields("nomecran").Value = "CRO"
			Case 7
				dyna2.Fields("nomecran").Value = "correspondance"
		End Select
		dyna2.Fields("nomexeread").Value = argDestinationDir & "\" & exeread
		dyna2.Fields("nomexecreate").Value = argDestinationDir & "\" & execreate
		dyna2.Fields("modegestion").Value = modegestion
		dyna2.Fields("pathdefaut").Value = chemindesobjets
		dyna2.Fields("extension").Value = extens
		dyna2.Fields("titrewindow").Value = titrewindow
		dyna2.Fields("poste").Value = fposte
		dyna2.Update(,)
		DAODBEngine_definst.CommitTrans()
		' The reopened recordset gives the next call a fresh view of the table.
		sql = "select * from envoyervers"
		dyna2 = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, maj_mdb.dbOptions)
	End Sub
End Module
