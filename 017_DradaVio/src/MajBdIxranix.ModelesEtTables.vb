' Copies drug entries filtered by the configured specialty from a reference database into the
' comboordo table of another database, and offers helpers for deleting or renaming files and for
' adding fields or whole tables to a database. makemdb reads the specialty from fisetup2.ini and
' builds an OR'ed WHERE clause from it. It then copies each matching row in its own transaction
' and numbers the copies 1, 2, 3… in the order they are read. It stops early when vannuler becomes
' nonzero, and deletes the reference file only when the copy finished. ajout_field and ajout_table
' append to mydbold, take the structure from mydbref, and log each step to majmdb.Text2.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Module MajBdIxranix
	
	' passge des requetes dans le fichier refere
	
	'ajout de structure de tempo et list grise sur fichier des medicaments
	Public Sub makemdb(ByRef mdb1 As String, ByRef mdb2 As String)
		Dim dbm As Object
		Dim l_spec_old, l_spec_new As String
		Dim i, itempc As Integer
		Dim encours As String = ""
		l_spec_old = ""
		l_spec_new = Space(255)
		' Reads key specia of section setupixranix into the 255-space buffer, with " " as the
		' default when the key is absent.
		i = GetPrivateProfileString("setupixranix", "specia", " ", l_spec_new, 255, "fisetup2.ini")
		l_spec_new = Trim(l_spec_new)
		' The API ends the value with a null character, and Trim strips only spaces, so dropping
		' the last character removes that null: "ORL", a null and spaces become "ORL".
		l_spec_new = Left(l_spec_new, Len(l_spec_new) - 1)
		If l_spec_new = "" Or IsDBNull(l_spec_new) Then
			l_spec_new = "Généraliste"
		End If
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor ' sablier
		' dbm is the destination database (mdb2); dynaapli receives the copied rows, and
		' Modupdvaccin.dbref is the source (mdb1).
		dbm = DAODBEngine_definst.OpenDatabase(mdb2) ' on cree une reference sur la bdd
		dynaapli = dbm.OpenRecordset("select * from comboordo", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
		Modupdvaccin.dbref = DAODBEngine_definst.OpenDatabase(mdb1)
		SQL1 = "SELECT DISTINCTROW comboordo.ident, comboordo.texte, comboordo.cip, comboordo.rmo, comboordo.etat, comboordo.codermo From comboordo WHERE "
		SQL2 = ""
		' Each test is a case-insensitive substring match, so a value naming several specialties
		' ORs their flags: "ORL Cardiologue" gives "((comboordo.orl)=true) OR
		' ((comboordo.cardiolo)=true) ".
		If InStr(1, l_spec_new, "Généraliste", CompareMethod.Text) <> 0 Then
			SQL2 = "((comboordo.generaliste)=true) "
		End If
		If InStr(1, l_spec_new, "ORL", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.orl)=true) "
		End If
		If InStr(1, l_spec_new, "Dermatologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.dermato)=true) "
		End If
		If InStr(1, l_spec_new, "Diététique", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.dietetique)=true) "
		End If
		If InStr(1, l_spec_new, "Endocrinologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.endocrino)=true) "
		End If
		If InStr(1, l_spec_new, "Métabolisme", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.metabolisme)=true) "
		End If
		If InStr(1, l_spec_new, "Hématologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.hemato)=true) "
		End If
		If InStr(1, l_spec_new, "Gastro-entérologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.gastroentero)=true) "
		End If
		If InStr(1, l_spec_new, "Gynécologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.gyneco)=true) "
		End If
		If InStr(1, l_spec_new, "Cardiologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.cardiolo)=true) "
		End If
		If InStr(1, l_spec_new, "Neurologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.neurologie)=true) "
		End If
		If InStr(1, l_spec_new, "Ophtalmologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.ophtalmologie)=true) "
		End If
		If InStr(1, l_spec_new, "Parasitologie", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.parasito)=true) "
		End If
		If InStr(1, l_spec_new, "Pneumologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.pneumologie)=true) "
		End If
		If InStr(1, l_spec_new, "Psychiatre", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.psychiatrie)=true) "
		End If
		If InStr(1, l_spec_new, "Réa-Toxicologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.reatoxico)=true) "
		End If
		If InStr(1, l_spec_new, "Rhumatologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.rhumatologie)=true) "
		End If
		If InStr(1, l_spec_new, "Stomatologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.stomatologie)=true) "
		End If
		If InStr(1, l_spec_new, "Urologue", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.urologie)=true) "
		End If
		If InStr(1, l_spec_new, "Immunologie", CompareMethod.Text) <> 0 Then
			If SQL2 <> "" Then
				SQL2 = SQL2 & "OR "
			End If
			SQL2 = SQL2 & "((comboordo.immuno)=true) "
		End If
		' Autres replaces every term added above with the generaliste flag alone.
		If InStr(1, l_spec_new, "Autres", CompareMethod.Text) <> 0 Then
			SQL2 = "((comboordo.generaliste)=true) "
		End If
		' Keeps the WHERE clause from ending bare when no known specialty matched.
		If SQL2 = "" Then
			SQL2 = "((comboordo.generaliste)=true) "
		End If
		dynaref = Modupdvaccin.dbref.OpenRecordset(SQL1 & SQL2, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
		System.Windows.Forms.Application.DoEvents()
		fcMain.Label1.Text = "Paramétrage de la base de donnée ... "
		System.Windows.Forms.Application.DoEvents()
		' MoveFirst is only called on a non-empty recordset, since DAO raises an error on an empty
		' one.
		If Not dynaref.EOF Then
			dynaref.MoveFirst() ' premier enreg
		End If
		' vindex becomes the new identcomboordo value; itempc is the row count at which the
		' progress bar next grows.
		vindex = 1
		itempc = 25
		'boucle de traitement de chaque enreg
dotancontroleref: 
		' Loop head: it ends at end of data, or after DoEvents lets a cancel set vannuler.
		If dynaref.EOF Then
			GoTo ctrauteur
		End If
		System.Windows.Forms.Application.DoEvents()
		If vannuler <> 0 Then
			GoTo ctrauteur
		End If
		' Each row is committed on its own, so rows copied before a cancel stay in the
		' destination.
		DAODBEngine_definst.BeginTrans()
		dynaapli.AddNew()
		dynaapli.Fields("identcomboordo").Value = vindex
		dynaapli.Fields("texte").Value = dynaref.Fields("texte").Value
		dynaapli.Fields("cip").Value = dynaref.Fields("cip").Value
		dynaapli.Fields("rmo").Value = dynaref.Fields("rmo").Value
		dynaapli.Fields("etat").Value = dynaref.Fields("etat").Value
		' codermo is copied only when v32 is nonzero; otherwise the new row leaves it unset.
		If v32 <> 0 Then
			dynaapli.Fields("codermo").Value = dynaref.Fields("codermo").Value
		End If
		dynaapli.Update()
		DAODBEngine_definst.CommitTrans()
		' affichage dans status
		If itempc >= vindex Then
			GoTo suit
		End If
		itempc = vindex + 25
		encours = encours & Chr(124)
		System.Windows.Forms.Application.DoEvents()
		fcMain.Label1.Text = "Traitement en cours " & vbCrLf & encours
		System.Windows.Forms.Application.DoEvents()
suit: 
		vindex = vindex + 1
		dynaref.MoveNext()
		GoTo dotancontroleref
ctrauteur: 
		' Both paths close the same four objects and restore the cursor; only the completed path
		' deletes the source file.
		If vannuler = 0 Then
			GoTo ok
		End If
		'annuler
		dynaapli.Close()
		dynaref.Close()
		Modupdvaccin.dbref.Close()
		dbm.Close()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
ok: 
		dynaapli.Close()
		dynaref.Close()
		Modupdvaccin.dbref.Close()
		dbm.Close()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' The reference database is removed only after a full copy, so a cancelled run keeps it
		' for another attempt.
		kill_file(mdb1)
	End Sub
	Public Sub HideStaticMessageDialog()
	End Sub
	Public Sub kill_rename(ByRef l_source As String, ByRef l_desti As String)
		' The destination is deleted first so that Rename does not meet an existing target; when
		' the source is missing, the destination is still gone on exit.
		kill_file(l_desti) ' delete the desti file
		If Dir(l_source) = "" Then ' do the file exist?
			Exit Sub
		End If
		Rename(l_source, l_desti)
	End Sub
	Public Sub kill_file(ByRef l_source As String)
		' Dir returns an empty string when no file matches, so a missing file is silently ignored
		' instead of making Kill raise an error.
		If Dir(l_source) = "" Then ' do the file exist?
			Exit Sub
		End If
		Kill(l_source)
	End Sub
	Public Sub ShowStaticMessageDialog(ByVal strMessage As String)
	End Sub
	''' <summary>
	''' Adds one field with the given type, size and attributes to table vtable of mydbold, inside a
	''' transaction.
	''' </summary>
	Public Sub ajout_field(ByRef vtable As String, ByRef vfield As String, ByRef vtype As String, ByRef vsize As Short, ByRef vattributes As Integer, ByRef vallowZeroLength As Boolean, Optional ByRef l_SQL As Boolean = False)
		majmdb.Text2.Text = majmdb.Text2.Text & "ajout champ " & vfield & " dans table " & vtable & vbCrLf
		Fdnew = New DAO.Field
		DAODBEngine_definst.BeginTrans()
		Fdnew.Name = vfield
		Fdnew.Type = vtype
		Fdnew.Size = vsize
		Fdnew.Attributes = vattributes
		If l_SQL = True Then
			' In SQL mode AllowZeroLength is left unset, and a fixed auto-increment Long only
			' produces a note asking for a counter (compteur) to be added for that field.
			If vtype = DAO.FieldTypeEnum.dbLong And vattributes = (DAO.FieldAttributeEnum.dbFixedField Or DAO.FieldAttributeEnum.dbAutoIncrField) Then
				majmdb.Text2.Text = majmdb.Text2.Text & "vous devrez ajouter 'compteur' pour le champ '" & vfield & "' de la table '" & vtable & "'" & vbCrLf
			End If
		Else
			' AllowZeroLength is only set for text and memo fields.
			If Fdnew.Type = DAO.FieldTypeEnum.dbText Or Fdnew.Type = DAO.FieldTypeEnum.dbMemo Then
				Fdnew.AllowZeroLength = vallowZeroLength
			End If
		End If
		mydbold.TableDefs(vtable).Fields.Append(Fdnew)
		DAODBEngine_definst.CommitTrans()
		
	End Sub
	''' <summary>
	''' Builds a new table vtable in mydbold with a copy of every field definition of table vtablem
	''' in mydbref; no rows are copied.
	''' </summary>
	Public Sub ajout_table(ByRef vtablem As String, ByRef vtable As String, Optional ByRef l_SQL As Boolean = False)
		majmdb.Text2.Text = majmdb.Text2.Text & "ajout table " & vtable & vbCrLf
		' fdb holds 201 fields (indexes 0 to 200), which is the largest source table this can
		' copy.
		ReDim fdb(200)
		tnew = New DAO.TableDef
		'  ajoute le tableau temporaire (fdb) dans la struture cree
		DAODBEngine_definst.BeginTrans()
		tnew.Name = Trim(vtable)
		Dim m As Object
		For m = 0 To mydbref.TableDefs(vtablem).Fields.Count - 1
			fdb(m) = New DAO.Field
			fdb(m).Name = mydbref.TableDefs(vtablem).Fields(m).Name
			fdb(m).Type = mydbref.TableDefs(vtablem).Fields(m).Type
			fdb(m).Size = mydbref.TableDefs(vtablem).Fields(m).Size
			fdb(m).Attributes = mydbref.TableDefs(vtablem).Fields(m).Attributes
			If l_SQL = True Then
				' Same SQL-mode rule as ajout_field, except that table tempo never produces the
				' auto-increment note.
				If mydbref.TableDefs(vtablem).Fields(m).Type = DAO.FieldTypeEnum.dbLong And vtablem <> "tempo" And mydbref.TableDefs(vtablem).Fields(m).Attributes = (DAO.FieldAttributeEnum.dbFixedField Or DAO.FieldAttributeEnum.dbAutoIncrField) Then
					majmdb.Text2.Text = majmdb.Text2.Text & "vous devrez ajouter 'compteur' pour le champ '" & mydbref.TableDefs(vtablem).Fields(m).Name & "' de la table '" & vtable & "'" & vbCrLf
				End If
			Else
				If fdb(m).Type = DAO.FieldTypeEnum.dbText Or fdb(m).Type = DAO.FieldTypeEnum.dbMemo Then
					fdb(m).AllowZeroLength = mydbref.TableDefs(vtablem).Fields(m).AllowZeroLength
				End If
			End If
			tnew.Fields.Append(fdb(m))
		Next 
		' After the loop m equals the source field count, so a source table with no fields appends
		' nothing.
		If m = 0 Then
			Exit Sub
		End If
		mydbold.TableDefs.Append(tnew)
		DAODBEngine_definst.CommitTrans()
		Exit Sub
	End Sub
End Module
