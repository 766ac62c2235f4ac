Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Module MajBdIxranix
    ''' <summary>
    ''' Copies every typeobjet row of the reference database to workstation vposte in the target
    ''' database, with consecutive new ids and the chosen storage path. Nothing happens when the
    ''' reference table is empty.
    ''' </summary>
    Public Sub ajoutobjet(ByRef vdatabase As String)

        Dim vpathdefaut As String
        Dim vidtypeobjet As String
        Dim vchemin As String
        Dim i As Integer
        'UPGRADE_WARNING: DBEngine object was upgraded to DAODBEngine_definst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        mydbref = DAODBEngine_definst.OpenDatabase(vardest & "ref\bd\ixranix.mdb")
        mydyna1 = mydbref.OpenRecordset("typeobjet", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If mydyna1.BOF And mydyna1.EOF Then Exit Sub
		' on recup?re le num?ro de l'objet
		If (IxraNix.SQL_Base) Then
			' With SQL_Base set, the target is opened through the connection string in
			' IxraNix.SQL_String instead of a file path; the reference database is still an .mdb
			' file.
			mydbold = DAODBEngine_definst.OpenDatabase("", False, False, IxraNix.SQL_String)
		Else
			mydbold = DAODBEngine_definst.OpenDatabase(netDestDir & "bd\ixranix.mdb")
		End If
		mydyna2 = mydbold.OpenRecordset("typeobjet", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
		If Not (mydyna2.BOF And mydyna2.EOF) Then
			' The next id comes from the last row in recordset order, so this relies on that row
			' holding the highest identtypeobjet.
			mydyna2.MoveLast(0)
			' Str puts a leading space before a positive number, so a last id of 41 gives " 42";
			' CDbl below reads it back, and three reference rows get 42, 43 and 44.
			vidtypeobjet = Str(mydyna2.Fields("identtypeobjet").Value + 1)
			vpathdefaut = Trim(CStr(mydyna2.Fields("pathdefaut").Value))
		Else
			vidtypeobjet = Str(1)
			vpathdefaut = ""
		End If

		' The storage path comes from the "Alerte" row of workstation "A"; C:\IXRANIX\DATA\ is
		' used when that row is missing.
		sqlstr = "select * from typeobjet where typeobjet.typeobjet =""Alerte""" & "   and typeobjet.poste = ""A"""
		mydyna2 = mydbold.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
		If Not (mydyna2.BOF And mydyna2.EOF) Then
			vpathdefaut = Trim(CStr(mydyna2.Fields("pathdefaut").Value))
		Else
			vpathdefaut = "C:\IXRANIX\DATA\"
		End If

		' Paths on the three standard IXRANIX\DATA folders are kept as they are; any other path is
		' shown to the user for confirmation.
		If UCase(vpathdefaut) <> "C:\IXRANIX\DATA\" And UCase(vpathdefaut) <> "P:\IXRANIX\DATA\" And UCase(vpathdefaut) <> "L:\IXRANIX\DATA\" Then
			' A stored path that points at a database file is cut back to its drive, e.g.
			' "D:\base\ixranix.mdb" becomes "D:\ixranix\data\".
			If Right(vpathdefaut, 3) = "mdb" Or Right(vpathdefaut, 4) = "mdb\" Then
				vpathdefaut = Left(vpathdefaut, 2) & "\ixranix\data\"
			End If
			' Repeats until Dir finds the entered folder; a trailing backslash is added so file
			' names can be joined to it.
			Do 
				vchemin = InputBox("Confirmez le chemin de stockage des objets de ce nouveau poste :", "Installation Ixranix", vpathdefaut)
				If Right(vchemin, 1) <> "\" Then vchemin = vchemin & "\"
			Loop Until Dir(vchemin, vbDirectory) <> ""
			vpathdefaut = vchemin
		End If

		' Rows are copied only when this workstation has none yet, so a second call for the same
		' vposte adds nothing. Embedded double quotes are doubled to keep the Jet string literal
		' intact.
		sqlstr = "select * from typeobjet where typeobjet.poste = """ & Replace(Trim(vposte), """", """""") & """"
		mydyna2 = mydbold.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
		If mydyna2.BOF And mydyna2.EOF Then
			' The filtered set is empty here; the whole table is reopened to take the new rows.
			mydyna2 = mydbold.OpenRecordset("typeobjet", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
			mydyna1.MoveFirst()
			While Not mydyna1.EOF
                'UPGRADE_WARNING: DBEngine object was upgraded to DAODBEngine_definst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                DAODBEngine_definst.BeginTrans()
				' Empty reference fields are not written, so the new row keeps the table defaults
				' for them; poste always receives vposte.
				mydyna2.AddNew()
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                mydyna2.Fields("identtypeobjet").Value = vidtypeobjet
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If mydyna1.Fields("typeobjet").Value <> "" Then mydyna2.Fields("typeobjet").Value = mydyna1.Fields("typeobjet").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If mydyna1.Fields("nomcour").Value <> "" Then mydyna2.Fields("nomcour").Value = mydyna1.Fields("nomcour").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If mydyna1.Fields("nomcomplet").Value <> "" Then mydyna2.Fields("nomcomplet").Value = mydyna1.Fields("nomcomplet").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If mydyna1.Fields("nomecran").Value <> "" Then mydyna2.Fields("nomecran").Value = mydyna1.Fields("nomecran").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If mydyna1.Fields("nomexecreate").Value <> "" Then mydyna2.Fields("nomexecreate").Value = mydyna1.Fields("nomexecreate").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If mydyna1.Fields("nomexeread").Value <> "" Then mydyna2.Fields("nomexeread").Value = mydyna1.Fields("nomexeread").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If videsinull(mydyna1.Fields("nomicone")) <> "" Then mydyna2.Fields("nomicone").Value = mydyna1.Fields("nomicone").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If mydyna1.Fields("tjs").Value <> 0 Then mydyna2.Fields("tjs").Value = mydyna1.Fields("tjs").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If mydyna1.Fields("soustype").Value <> 0 Then mydyna2.Fields("soustype").Value = mydyna1.Fields("soustype").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If mydyna1.Fields("modegestion").Value <> "" Then mydyna2.Fields("modegestion").Value = mydyna1.Fields("modegestion").Value
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If vpathdefaut <> "" Then mydyna2.Fields("pathdefaut").Value = vpathdefaut
				If videsinull(mydyna1.Fields("Extension")) <> "" Then mydyna2.Fields("Extension").Value = mydyna1.Fields("Extension").Value
				If videsinull(mydyna1.Fields("parametre1")) <> "" Then mydyna2.Fields("parametre1").Value = mydyna1.Fields("parametre1").Value
				If videsinull(mydyna1.Fields("parametre2")) <> "" Then mydyna2.Fields("parametre2").Value = mydyna1.Fields("parametre2").Value
				If videsinull(mydyna1.Fields("titrewindow")) <> "" Then mydyna2.Fields("titrewindow").Value = mydyna1.Fields("titrewindow").Value
				If videsinull(mydyna1.Fields("classwindow")) <> "" Then mydyna2.Fields("classwindow").Value = mydyna1.Fields("classwindow").Value
				If videsinull(mydyna1.Fields("modele")) <> "" Then mydyna2.Fields("modele").Value = mydyna1.Fields("modele").Value
				mydyna2.Fields("poste").Value = vposte
                mydyna2.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                'UPGRADE_WARNING: DBEngine object was upgraded to DAODBEngine_definst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                DAODBEngine_definst.CommitTrans(0)
				vidtypeobjet = CStr(CDbl(vidtypeobjet) + 1)
				mydyna1.MoveNext()
			End While
		End If
		' on ferme le jeu et la base
		mydyna1.Close()
		mydyna2.Close()
		mydbref.Close()
		mydbold.Close()


	End Sub


    ' ajoute les nouveaux objets M?TIER
    Public Sub ajoutnewobjet()

        Dim vpathdefaut As String
        Dim vidtypeobjet As String
        Dim i As Integer
        Dim vposteexist As Boolean
        'UPGRADE_WARNING: DBEngine object was upgraded to DAODBEngine_definst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        mydbref = DAODBEngine_definst.OpenDatabase(vardest & "ref\bd\ixranix.mdb")

        mydyna1 = mydbref.OpenRecordset("typeobjet", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If mydyna1.BOF And mydyna1.EOF Then Exit Sub
        ' on recup?re le num?ro de l'objet
        'UPGRADE_WARNING: DBEngine object was upgraded to DAODBEngine_definst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        mydbold = DAODBEngine_definst.OpenDatabase(vardest & "bd\ixranix.mdb")

        mydyna2 = mydbold.OpenRecordset("typeobjet", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)


        ' r?cup?re la alste des postes distincts
        sqlstr = "SELECT DISTINCTROW First([poste]) AS posteChamps, Count([poste]) AS NombreDeDbls " & _
            "From typeobjet " & _
            "GROUP BY [poste]" & _
            "HAVING Count([poste])>1"

        mydyna3 = mydbold.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' Without such a workstation nothing is added.
        If mydyna3.BOF And mydyna3.EOF Then
            mydyna1.Close()
            mydyna2.Close()
            mydyna3.Close()
            mydbref.Close()
            mydbold.Close()
            Exit Sub
        End If
        ' The id and the storage path come from the last row; that one path is written into every
        ' new row.
        If Not (mydyna2.BOF And mydyna2.EOF) Then
            mydyna2.MoveLast(0)
            'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            vidtypeobjet = Str(mydyna2.Fields("identtypeobjet").Value)
            'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            vpathdefaut = Trim(CStr(mydyna2.Fields("pathdefaut").Value))
            ' on remet au d?but
            mydyna2.MoveFirst()
        Else
            vidtypeobjet = Str(0)
            vpathdefaut = ""
        End If
        ' on parcours et on cherche dans le cible
        mydyna1.MoveFirst()
        ' Each reference row is checked for each workstation against the whole target table, so
        ' work grows as reference rows times workstations times target rows.
        While Not mydyna1.EOF

            mydyna3.MoveFirst()
            While Not mydyna3.EOF
                ' on teste les entr?es d?j? saisies pour voir si " pas une doublure
                vposteexist = False
                mydyna2.MoveFirst()
                ' A type counts as present for a workstation when typeobjet, nomecran and poste
                ' all match; only then is the insert skipped.
                While Not mydyna2.EOF
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If (mydyna2.Fields("typeobjet").Value = mydyna1.Fields("typeobjet").Value) And _
                      (mydyna2.Fields("nomecran").Value = mydyna1.Fields("nomecran").Value) And _
                      (mydyna2.Fields("poste").Value = mydyna3.Fields("posteChamps").Value) Then
                        vposteexist = True
                    End If
                    mydyna2.MoveNext()
                End While
                If Not vposteexist Then
                    'UPGRADE_WARNING: DBEngine object was upgraded to DAODBEngine_definst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                    DAODBEngine_definst.BeginTrans()
                    mydyna2.AddNew()
                    vidtypeobjet = CStr(CDbl(vidtypeobjet) + 1)
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    mydyna2.Fields("identtypeobjet").Value = vidtypeobjet
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("typeobjet").Value <> "" Then mydyna2.Fields("typeobjet").Value = mydyna1.Fields("typeobjet").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("nomcour").Value <> "" Then mydyna2.Fields("nomcour").Value = mydyna1.Fields("nomcour").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("nomcomplet").Value <> "" Then mydyna2.Fields("nomcomplet").Value = mydyna1.Fields("nomcomplet").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("nomecran").Value <> "" Then mydyna2.Fields("nomecran").Value = mydyna1.Fields("nomecran").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("nomexecreate").Value <> "" Then mydyna2.Fields("nomexecreate").Value = mydyna1.Fields("nomexecreate").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("nomexeread").Value <> "" Then mydyna2.Fields("nomexeread").Value = mydyna1.Fields("nomexeread").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("nomicone").Value <> "" Then mydyna2.Fields("nomicone").Value = mydyna1.Fields("nomicone").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("tjs").Value <> 0 Then mydyna2.Fields("tjs").Value = mydyna1.Fields("tjs").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("soustype").Value <> 0 Then mydyna2.Fields("soustype").Value = mydyna1.Fields("soustype").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("modegestion").Value <> "" Then mydyna2.Fields("modegestion").Value = mydyna1.Fields("modegestion").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If vpathdefaut <> "" Then mydyna2.Fields("pathdefaut").Value = vpathdefaut
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("Extension").Value <> "" Then mydyna2.Fields("Extension").Value = mydyna1.Fields("Extension").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("parametre1").Value <> "" Then mydyna2.Fields("parametre1").Value = mydyna1.Fields("parametre1").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("parametre2").Value <> "" Then mydyna2.Fields("parametre2").Value = mydyna1.Fields("parametre2").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("titrewindow").Value <> "" Then mydyna2.Fields("titrewindow").Value = mydyna1.Fields("titrewindow").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("classwindow").Value <> "" Then mydyna2.Fields("classwindow").Value = mydyna1.Fields("classwindow").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna1.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna1.Fields("modele").Value <> "" Then mydyna2.Fields("modele").Value = mydyna1.Fields("modele").Value
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna3.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna2.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    mydyna2.Fields("poste").Value = mydyna3.Fields("posteChamps").Value
                    ' on ecrit
                    mydyna2.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                    'UPGRADE_WARNING: DBEngine object was upgraded to DAODBEngine_definst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
                    DAODBEngine_definst.CommitTrans(0)
                End If
                ' on pase au suivant
                mydyna3.MoveNext()
            End While
            mydyna1.MoveNext()
        End While
        ' on ferme le jeu et la bases
        mydyna1.Close()
        mydyna2.Close()
        mydyna3.Close()
        mydbref.Close()
        mydbold.Close()

    End Sub


    ''' <summary>
    ''' Returns the distinct non-empty poste values of typeobjet in l_path joined by ", ", e.g. "A,
    ''' B". Empty when l_path is empty or the file is absent.
    ''' </summary>
    Public Function check_list_poste(ByRef l_path As String) As String
        On Error GoTo test
        Dim res As String = ""
        'UPGRADE_WARNING: Dir has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DEDAF088CC7"'
        If Dir(l_path) <> "" And l_path <> "" Then
            'UPGRADE_WARNING: DBEngine object was upgraded to DAODBEngine_definst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
            mydbold = DAODBEngine_definst.OpenDatabase(l_path)
            ' base des postes
            sqlstr = "SELECT DISTINCTROW First([poste]) AS posteChamps " & _
             "From typeobjet " & _
             "GROUP BY [poste]"

            ' 4 opens a read-only snapshot, enough since the list is only read.
            mydyna3 = mydbold.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

            While Not mydyna3.EOF
                'UPGRADE_WARNING: Couldn't resolve default property of object mydyna3.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If IsDBNull(mydyna3.Fields("posteChamps").Value) Then
                Else
                    'UPGRADE_WARNING: Couldn't resolve default property of object mydyna3.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    If mydyna3.Fields("posteChamps").Value <> "" Then
                        If res <> "" Then res = res & ", "
                        'UPGRADE_WARNING: Couldn't resolve default property of object mydyna3.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        res = res & mydyna3.Fields("posteChamps").Value
                    End If
                End If
                mydyna3.MoveNext()
            End While
            mydyna3.Close()
            mydbold.Close()
        End If
        check_list_poste = res
        On Error GoTo 0
sortie:
        Exit Function

' On any error, Resume clears the error and jumps to the exit, so the function returns without its
' list being assigned; the String default is Nothing, which VB string comparison treats as "".
test:
        Resume sortie
    End Function

	' routine d'attribution le r?pertoire is r'read only et visible
	Public Sub attribdir0(ByRef MonChemin As String)
		If Right(MonChemin, 1) <> "\" Then MonChemin = MonChemin & "\"
        'UPGRADE_WARNING: Dir has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DEDAF088CC7"'
		MonNom = Dir(MonChemin & "*.*", vbReadOnly Or vbHidden Or vbSystem Or vbNormal Or vbArchive)
		While MonNom <> ""
			' The "." and ".." entries are skipped because they are not files of this folder.
			If MonNom <> ".." And MonNom <> "." Then SetAttr(MonChemin & MonNom, vbNormal)
            'UPGRADE_WARNING: Dir has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DEDAF088CC7"'
			MonNom = Dir()
		End While
	End Sub
	

	''' <summary>
	''' dbr must not be open anywhere, because the file is copied, deleted and rebuilt under the
	''' same name.
	''' </summary>
	Public Sub compact_bd_ixranix(ByRef dbr As String)

		' CompactDatabase will not write over an existing file, so the database is copied aside
		' and deleted first, then compacted from the copy back to its own path. If compaction
		' raises, dbr no longer exists and the data survives only in c:\tmp.mdb.
		FileCopy(dbr, "c:\tmp.mdb")
		Kill(dbr)
        'UPGRADE_WARNING: DBEngine object was upgraded to DAODBEngine_definst. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		DAODBEngine_definst.CompactDatabase("c:\tmp.mdb", dbr)
		Kill("c:\tmp.mdb")

	End Sub
End Module
