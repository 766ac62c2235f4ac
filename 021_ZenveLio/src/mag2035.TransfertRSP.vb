' Exports payment-return rows as comma-separated lines and looks up configuration and accounting
' values. transfertRSP reads every row for one return identifier, builds a label and a reference
' from the ini option optionrspag, and writes one line per row to file number 3. The caller must
' have opened that file. When gerecodetpamo is set, the payer code comes from codetpamo, which
' matches regime, caisse and centre against numbered ini entries. OuvrirBaseAg7 opens the Jet
' database that CompteHonorairesParDefautAg7 reads its nomenclature setting from.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports VB = Microsoft.VisualBasic

Namespace ZenveLio
Partial Public Module mag2035
	
	Public Function transfertRSP(ByVal norsp As Integer, ByVal marquertraites As Short) As Integer
		
		Dim datepaiement, nature, montant, reserve, nompatient As String
		Dim dateremise, codeacte, codetarification, coefkg, forfait, montantorigine, codesignif As String
		Dim positionassietteremise, totalcoeffontprescription As String
		Dim signeinfuo As String
		Dim numadherenteampc, codeexoneration As String
		Dim valeurldsi, codemonnaie As String
		Dim rsp As DAO.Recordset
		Dim optionrsp As Integer = 0
		' Chooses which Case below builds the reference and the label; an unlisted value leaves
		' both unset.
		optionrsp = GetPrivateProfileint("general", "optionrspag", 0, tcecini)
		
		sqlstr = "select * from retourpaiements inner join reception_ARL on reception_ARL.rec_code=retourpaiements.identrsp where identrsp=" & Trim(Str(norsp))
		rsp = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset)
		Try
		
		' Exiting here returns the default 0, and the Finally block still closes the recordset.
		If (rsp.EOF And rsp.BOF) Then Exit Function
		
		Do Until rsp.EOF
			reserve = videsinull(rsp.Fields("rec_nom_fichier"))
			' The four amounts are summed and negated, so 12.50 plus 3.00 gives -15.50.
			montant = VB6.Format(-1 * (zerorsinull(rsp.Fields("montantact")) + zerorsinull(rsp.Fields("montantsup")) + zerorsinull(rsp.Fields("mtalsace")) + zerorsinull(rsp.Fields("mtcomp"))), "#####0.00")
			If GetPrivateProfileint("options", "gerecodetpamo", 0, tcecini) = 0 Then
				codetarification = "CPAM"
			Else
				codetarification = codetpamo(videsinull(rsp.Fields("regimeemetteur")), videsinull(rsp.Fields("caisseemetteur")), videsinull(rsp.Fields("centreemetteur")))
			End If
			' Forces a dot in the third-from-last position whatever separator the locale's Format
			' produced, so -15,50 becomes -15.50.
			Mid(montant, Len(montant) - 2, 1) = "."
			dateremise = VB6.Format(videsinull(rsp.Fields("Datedessoins")), "dd/mm/yyyy")
			signeinfuo = "90"
			positionassietteremise = "9"
			forfait = "9000"
			
			If videsinull(rsp.Fields("detcodif")) <> "" Then
				' The period text is followed by the start date as ddMMyy.
				datepaiement = Trim(videsinull(rsp.Fields("detperiode")) & CDate(videsinull(rsp.Fields("detdeb"))).ToString("ddMMyy"))
				' The label is shortened to make room for the file name in parentheses. A file
				' name of 34 characters or more leaves no room for the label.
				nompatient = Left(videsinull(rsp.Fields("detlibelle")), Math.Max(0, 34 - Len(reserve))) & " " & "(" & reserve & ")"
			Else
				
				Select Case optionrsp
					Case 0
						If zerosinull(rsp.Fields("fsecreation")) = 0 Then
							datepaiement = "0"
						Else
							If zerosinull(rsp.Fields("fsecreation")) < 100000 Then
								' Below 100000 the number fits the 8-character field after "FSE",
								' up to FSE99999.
								datepaiement = "FSE" & VB6.Format(zerosinull(rsp.Fields("fsecreation")), "####0")
							Else
								' Larger numbers keep only their last seven digits, so 123456789
								' gives F3456789.
								datepaiement = "F" & Right(VB6.Format(zerosinull(rsp.Fields("fsecreation")), "########0"), 7)
							End If
						End If
						nompatient = videsinull(rsp.Fields("nompatient")) & " " & videsinull(rsp.Fields("prenompatient"))
						
					Case 1
						If zerosinull(rsp.Fields("fsecreation")) = 0 Then
							datepaiement = "0"
						Else
							datepaiement = "FSE" & VB6.Format(zerosinull(rsp.Fields("fsecreation")), "####0")
						End If
						nompatient = Left(videsinull(rsp.Fields("nompatient")) & " " & videsinull(rsp.Fields("prenompatient")), Math.Max(0, 34 - Len(reserve))) & " " & "(" & reserve & ")"
					Case 2
						datepaiement = Left(reserve, 8)
						nompatient = videsinull(rsp.Fields("nompatient")) & " " & videsinull(rsp.Fields("prenompatient"))
					Case 3
						datepaiement = Left(reserve, 8)
						If zerosinull(rsp.Fields("fsecreation")) = 0 Then
							nompatient = videsinull(rsp.Fields("nompatient")) & " " & videsinull(rsp.Fields("prenompatient"))
						Else
							' The name is cut so that the suffix still fits in 36 characters: for
							' number 42 the suffix " (FSE 42)" is 9 characters, leaving 27 for the
							' name.
							nompatient = Left(videsinull(rsp.Fields("nompatient")) & " " & videsinull(rsp.Fields("prenompatient")), 36 - Len(" " & "(FSE " & Trim(Str(zerosinull(rsp.Fields("fsecreation")))) & ")")) & " " & "(FSE " & Trim(Str(zerosinull(rsp.Fields("fsecreation")))) & ")"
						End If
					Case 4
						If zerosinull(rsp.Fields("fsecreation")) = 0 Then
							' Without a creation number this mode falls back to the file-name
							' prefix, as in mode 2.
							datepaiement = Left(reserve, 8)
							nompatient = videsinull(rsp.Fields("nompatient")) & " " & videsinull(rsp.Fields("prenompatient"))
						Else
							If zerosinull(rsp.Fields("fsecreation")) < 100000 Then
								datepaiement = "FSE" & VB6.Format(zerosinull(rsp.Fields("fsecreation")), "####0")
							Else
								datepaiement = "F" & Right(VB6.Format(zerosinull(rsp.Fields("fsecreation")), "########0"), 7)
							End If
							nompatient = Left(videsinull(rsp.Fields("nompatient")) & " " & videsinull(rsp.Fields("prenompatient")), Math.Max(0, 34 - Len(reserve))) & " " & "(" & reserve & ")"
						End If
				End Select
			End If
			
			' Only "E" gives code 2; any other value, including an empty one, gives 1.
			If videsinull(rsp.Fields("devise")) = "E" Then
				codemonnaie = 2
			Else
				codemonnaie = 1
			End If
			
			'Cotation presentee
			coefkg = "0"
			nature = "A"
			codeacte = "REG"
			totalcoeffontprescription = "1.0"
			montantorigine = "0.00"
			codeexoneration = " "
			codesignif = ""
			valeurldsi = " "
			
			' Each field is cut with Left to its fixed width, and the text fields are quoted; the
			' label is limited to 36 characters and the reference to 8.
			PrintLine(3, dateremise & "," & Chr(34) & Left(signeinfuo, 2) & Chr(34) & "," & Chr(34) & Left(positionassietteremise, 1) & Chr(34) & "," & Left(montant, 10) & "," & Left(coefkg, 3) & "," & Chr(34) & Left(nompatient, 36) & Chr(34) & "," & Chr(34) & Left(datepaiement, 8) & Chr(34) & "," & Chr(34) & Left(nature, 1) & Chr(34) & "," & Chr(34) & Left(codeacte, 8) & Chr(34) & "," & Left(montantorigine, 10) & "," & Chr(34) & Left(forfait, 4) & Chr(34) & "," & Chr(34) & Left(Trim(codetarification), 8) & Chr(34) & "," & Left(totalcoeffontprescription, 8) & "," & Chr(34) & Left(codeexoneration, 1) & Chr(34) & "," & Chr(34) & Left(numadherenteampc, 8) & Chr(34) & "," & Chr(34) & Left(codesignif, 1) & Chr(34) & "," & Chr(34) & Left(valeurldsi, 1) & Chr(34) & ",," & Chr(34) & Left(codemonnaie, 1) & Chr(34))

			' Only the value 6 marks each exported row as processed.
			If marquertraites = 6 Then
				rsp.Edit()
				rsp.Fields("retourtraite").Value = "T"
				rsp.Update()
			End If
			
			rsp.MoveNext()
			
		Loop 
		
		Return 0
		Finally
			rsp.Close()
		End Try
	End Function
	
	Function acteregroupementccam(ByRef entree As Object) As Boolean
		Select Case entree
			' Under Option Compare Text these matches ignore case.
			Case "ACO", "ADA", "ADC", "ADI", "ADE", "ADP", "ATM", "AXI", "DEN", "ADI", "IMP", "PAR", "PDA", "PFE", "PFM", "SDE", "TOR"
				Return True
			Case Else
				Return False
		End Select
	End Function
	
	Function OuvrirBaseAg7(ByRef base As String) As ADODB.Connection
		
		Try
			Try
				' A missing file, or a failed open, leaves the function returning Nothing.
				If Dir(base) <> "" Then
					Dim CN As New ADODB.Connection
					CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & base
					CN.Open()
					OuvrirBaseAg7 = CN
					Exit Function
				End If
			Catch ex As Exception
			End Try
		Catch ex2 As Exception
		End Try
		
	End Function
	
	
	Public Function CompteHonorairesParDefautAg7(ByRef base As String) As String
		
		' If the open returned Nothing, reading cn.State raises an error that jumps to the exit,
		' keeping the default "7000".
		On Error GoTo outofthere
		
		CompteHonorairesParDefautAg7 = "7000"
		
		Dim cn As New ADODB.Connection
		cn = OuvrirBaseAg7(base)
		
		Dim rs As New ADODB.Recordset
		If cn.State Then
			rs.Open("select * from agfsys where cle = 'VNC' and code = 'NOMENC' order by libelle", cn)
			If Not rs.EOF Then
				' Only the first row, ordered by libelle, is read; any value other than "3" keeps
				' 7000.
				Select Case rs.Fields.Item("VALEUR").Value
					Case "1"   'ancienne nomenclature
						CompteHonorairesParDefautAg7 = "7000"
					Case "2"   'nomenclature nouvelle
						CompteHonorairesParDefautAg7 = "7000"
					Case "3"   'DRE
						CompteHonorairesParDefautAg7 = "7060"
				End Select
			End If
			rs.Close()
			
			cn.Close()
			
		End If
		
outofthere:
		' Closes the connection only when it is still open after an error path.
		If cn IsNot Nothing AndAlso cn.State Then cn.Close()
	End Function
	
	Function codetpamo(ByRef regime As String, ByRef caisse As String, ByRef centre As String) As String
		Dim i As Integer
		Dim retvalue As Integer
		Dim tcectemp As String
		Dim nombre As Integer
		Dim ligne As String
		
		codetpamo = "CPAM"
		tcectemp = Space(255)
		' A count of zero or less skips the lookup and keeps "CPAM".
		If GetPrivateProfileint("options", "nbparcodetpamo", 0, tcecini) > 0 Then
			nombre = GetPrivateProfileint("options", "nbparcodetpamo", 0, tcecini)
			For i = 1 To nombre
				retvalue = GetPrivateProfileString("options", "parcodetpamo" & CStr(i), "", tcectemp, 255, tcecini)
				ligne = Left(tcectemp, retvalue)
				' Each pattern must be exactly 9 characters: regime in positions 1-2, caisse in
				' 3-5 and centre in 6-9, e.g. "011750000". Entries of any other length are
				' ignored.
				If Len(ligne) = 9 Then
					'recherche de la caisse
					If compinterro(Left(ligne, 2), regime) Then
						If compinterro(caisse, Mid(ligne, 3, 3)) Then
							If compinterro(centre, Mid(ligne, 6, 4)) Then
								' The buffer is refilled with spaces before reading the matching
								' corcodetpamo entry, and only retvalue characters are kept. The
								' loop does not stop at a match, so the last matching entry wins.
								tcectemp = Space(255)
								retvalue = GetPrivateProfileString("options", "corcodetpamo" & CStr(i), "", tcectemp, 255, tcecini)
								codetpamo = Left(tcectemp, retvalue)
							End If
						End If
					End If
				End If
			Next 
		End If
	End Function
	
	Function codetpcomp(ByRef modegestion As Object, ByRef regime As Object, ByRef caisse As Object, ByRef centre As Object) As String
		codetpcomp = "CPAM"
		' Any mode other than 1 returns "CPAM" without a lookup.
		If modegestion = 1 Then
			codetpcomp = codetpamo(regime, caisse, centre)
		Else
			
		End If
	End Function
End Module
End Namespace
