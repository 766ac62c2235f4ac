' Lets the user pick a fixed-width text file, list the codes in it that match a typed code prefix
' and label text and that CCAM_ActeExiste does not report as already existing, then save the
' checked rows. Load stores the chosen file name, or starts Timer1 to close the form. Command1
' runs lecturefichier, which fills ListView1. Command2 sets actccamarret, which the read loop
' polls between lines through DoEvents. Command3 writes each checked row to ActesCCAM and
' CCAM_Praticien.
Option Compare Text
Namespace ZenveLio
Friend Class CCAMhorscab
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Checked at the top of each loop pass in lecturefichier; when True the read closes file 1 and
	''' stops.
	''' </summary>
	Public actccamarret As Boolean
	
	Private rs As DAO.Recordset
	''' <summary>
	''' Stays empty unless Load got an existing file, and Command1 does nothing while it is empty.
	''' </summary>
	Private nomfichierccam As String
	
	''' <summary>
	''' Only the stop button is enabled while the read runs, and the buttons are restored however
	''' lecturefichier returns.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If nomfichierccam <> "" And Dir(nomfichierccam) <> "" Then
			actccamarret = False
			Command1.Enabled = False
			Command2.Enabled = True
			Command3.Enabled = False
			lecturefichier(nomfichierccam, Trim(Text1.Text), Trim(Text2.Text))
			Command1.Enabled = True
			Command2.Enabled = False
			Command3.Enabled = True
		End If
	End Sub
	
	''' <summary>
	''' Because codea and libellea are ByRef, uppercasing them also changes a caller's variables;
	''' Command1 passes expressions, so its text boxes are untouched.
	''' </summary>
	Public Sub lecturefichier(ByRef fichier As Object, ByRef codea As Object, ByRef libellea As Object)
		
		Dim ligne As String
		Dim icp As Integer
		Dim item As System.Windows.Forms.ListViewItem
		Dim dtme As String
		Dim i As Integer
		Dim ok As Boolean
		Dim n As Integer
		
		ligne = ""
		dtme = ""
		icp = 1
		codea = UCase(codea)
        libellea = UCase(libellea)
        ListView1.Items.Clear()
		' File number 1 is hard-coded, and each exit path below closes it.
		FileOpen(1, fichier, OpenMode.Input)
		Do While Not (EOF(1))
			If actccamarret Then
				FileClose(1)
				Exit Sub
			End If
			icp = icp + 129
			ligne = LineInput(1)
			
			' A header line gives the code in columns 8-14 and the label in columns 21-70; the
			' following lines fill columns 2 and 3 of the last listed item.
			If Mid(ligne, 1, 7) = "1010101" Then
				n = n + 1
				' Shows how many rows have matched so far out of the header lines seen.
				Label1.Text = "Au code " & Mid(ligne, 8, 7) & " " & i & "/" & n & " lignes"
				' Only the first Len(codea) characters are compared; with codea "AB", codes
				' "AB12345" and "ab99999" match because of Option Compare Text, and an empty codea
				' matches every code.
				If Microsoft.VisualBasic.Left(Mid(ligne, 8, 7), Len(codea)) = codea Then
					' InStr returns a position, and any non-zero value counts as True; an empty
					' libellea gives 1, so every label matches.
					If InStr(1, UCase(Mid(ligne, 21, 50)), libellea, CompareMethod.Text) Then
						If interface_entree_CCAM.CCAM_ActeExiste(Now, Mid(ligne, 8, 7)) = False Then
							ok = True
							i = i + 1
							item = ListView1.Items.Add("")
							item.Text = Mid(ligne, 8, 7)
							If item.SubItems.Count > 1 Then
								item.SubItems(1).Text = Trim(Mid(ligne, 21, 50))
							Else
								item.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, Trim(Mid(ligne, 21, 50))))
							End If
							' Clearing dtme lets the first qualifying date line for this new item
							' fill its column 2.
							dtme = ""
						Else
							ok = False
						End If
					Else
						If Microsoft.VisualBasic.Left(Mid(ligne, 8, 7), Len(codea)) > codea Then
							FileClose(1)
							Exit Sub
						End If
						ok = False
					End If
				Else
					' Setting ok to False makes the date and price lines after this header be
					' ignored until another header line matches.
					ok = False
				End If
			End If
            If ok Then
                If Mid(ligne, 1, 7) = "2100101" Then
                    If dtme = "" Then
                        ' Year, month and day come from columns 8-11, 12-13 and 14-15 and are
                        ' joined day/month/year for CDate. Only a date before today counts, and
                        ' only the first such line sets column 2 from columns 64-66.
                        If DateDiff(DateInterval.Day, Now, CDate(Mid(ligne, 14, 2) & "/" & Mid(ligne, 12, 2) & "/" & Mid(ligne, 8, 4))) < 0 Then
                            dtme = Mid(ligne, 14, 2) & "/" & Mid(ligne, 12, 2) & "/" & Mid(ligne, 8, 4)
                            If item.SubItems.Count > 2 Then
                                item.SubItems(2).Text = Mid(ligne, 64, 3)
                            Else
                                item.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, Mid(ligne, 64, 3)))
                            End If
                        End If
                    End If
                End If
            End If

			If ok Then
				If Mid(ligne, 1, 7) = "3100101" Then
					' The price is columns 44-47 plus columns 48-49 as decimals, joined with the
					' culture's separator; "0012" and "50" give 12.5, shown with two decimals. In
					' this branch only the first price is kept, while the other branch overwrites
					' it with each later line.
					If System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," AndAlso IsNumeric(Mid(ligne, 44, 4) & "," & Mid(ligne, 48, 2)) Then
						If item.SubItems.Count > 3 Then
							If item.SubItems(3).Text = "" Then
								item.SubItems(3).Text = CDbl(Mid(ligne, 44, 4) & "," & Mid(ligne, 48, 2)).ToString("0.00")
							End If
						Else
							' Padding column 2 when no date line filled it keeps Insert at index 3
							' valid.
							If item.SubItems.Count < 3 Then item.SubItems.Add("")
							item.SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, CDbl(Mid(ligne, 44, 4) & "," & Mid(ligne, 48, 2)).ToString("0.00")))
						End If
					Else
						If IsNumeric(Mid(ligne, 44, 4) & "." & Mid(ligne, 48, 2)) Then
							If item.SubItems.Count > 3 Then
								item.SubItems(3).Text = CDbl(Mid(ligne, 44, 4) & "." & Mid(ligne, 48, 2)).ToString("0.00")
							Else
								If item.SubItems.Count < 3 Then item.SubItems.Add("")
								item.SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, CDbl(Mid(ligne, 44, 4) & "." & Mid(ligne, 48, 2)).ToString("0.00")))
							End If
						End If
					End If
				End If
			End If
			' Without DoEvents a Command2 click could not run during the read, and actccamarret
			' would never change mid-file.
			System.Windows.Forms.Application.DoEvents()
		Loop 
		FileClose(1)
	End Sub
	
	''' <summary>
	''' Only sets the flag; the read loop closes the file itself on its next pass.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		actccamarret = True
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		
		Dim i As Integer
		Dim rsp As DAO.Recordset
		
		For i = 0 To ListView1.Items.Count - 1
			If ListView1.Items.Item(i).Checked Then
				' Single quotes are doubled so the code stays inside the SQL literal; an existing
				' row is edited, otherwise one is added.
				rs = accesbd32.bdd.OpenRecordset("select * from ActesCCAM where CodeActeCCAM = '" & Replace(ListView1.Items.Item(i).Text, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
				If Not rs.EOF Then
					rs.Edit()
				Else
					rs.AddNew()
					rs.Fields("codeacteccam").Value = ListView1.Items.Item(i).Text
				End If
				rs.Fields("libelle").Value = ListView1.Items.Item(i).SubItems(1).Text
                ' Ensures column 3 exists and is non-empty, so the CDbl below never sees an empty
                ' string, and padding also guarantees SubItems(2) exists for coderegroupement.
                If ListView1.Items.Item(i).SubItems.Count <= 3 OrElse ListView1.Items.Item(i).SubItems(3).Text = "" Then
                    If ListView1.Items.Item(i).SubItems.Count > 3 Then
                        ListView1.Items.Item(i).SubItems(3).Text = "0"
                    Else
                        If ListView1.Items.Item(i).SubItems.Count < 3 Then ListView1.Items.Item(i).SubItems.Add("")
                        ListView1.Items.Item(i).SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "0"))
                    End If
                End If
                rs.Fields("PrixUnitaire").Value = CDbl(ListView1.Items.Item(i).SubItems(3).Text)
				rs.Fields("coderegroupement").Value = ListView1.Items.Item(i).SubItems(2).Text
				rs.Update()
				rs.Close()
				rs = Nothing
				' The lookup includes the amount, so a row for the same code with another price is
				' not found and a new row is added.
				rsp = CCAM_db.OpenRecordset("select * from CCAM_Praticien where idps = " & CStr(Teleservices.structures_publiques_cps.identtableprat) & " and code_acte = '" & Replace(ListView1.Items.Item(i).Text, "'", "''") & "' and montant = " & Mt2SQl(CDec(ListView1.Items.Item(i).SubItems(3).Text)) & " and activite = '1' and phase = '0' ", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
				If rsp.EOF Then
					rsp.AddNew()
					rsp.Fields("idps").Value = Teleservices.structures_publiques_cps.identtableprat
					rsp.Fields("code_acte").Value = ListView1.Items.Item(i).Text
					rsp.Fields("libelle").Value = ListView1.Items.Item(i).SubItems(1).Text
					rsp.Fields("libelle_long").Value = ListView1.Items.Item(i).SubItems(1).Text
					rsp.Fields("montant").Value = CDbl(ListView1.Items.Item(i).SubItems(3).Text)
					rsp.Fields("activite").Value = "1"
					rsp.Fields("phase").Value = "0"
					rsp.Fields("acteperso").Value = True
					rsp.Update()
				Else
					rsp.Edit()
					rsp.Fields("acteperso").Value = True
					rsp.Update()
				End If
				rsp.Close()
				rsp = Nothing
			End If
		Next 
		Me.Close()
	End Sub

	Private Sub CCAMhorscab_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Errors are ignored from here, so the dialog failure is detected by reading Err.Number
        ' below.
        On Error Resume Next
        If CCAM_Init(Teleservices.structures_publiques_generales.tcecini, "general", "baseccam") = False Then
            MsgBox("Erreur d'ouverture de la base CCAM.", MsgBoxStyle.Critical, "TransCAM")
            Me.Close()
            Exit Sub
        End If
		
		nomfichierccam = ""
		With dlgCommonDialogOpen
			.FileName = "cam*.*"
			.Filter = "Fichiers CCAM|cam*.*"
			.InitialDirectory = My.Application.Info.DirectoryPath
			' Every failure path enables Timer1, which closes the form on its first tick.
			If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
				Timer1.Enabled = True
				Exit Sub
			End If
			If Err.Number = 32755 Then
				Timer1.Enabled = True
				Exit Sub
			End If
			
			If Len(.FileName) = 0 Then
				Timer1.Enabled = True
				Exit Sub
			End If
			
			If Dir(.FileName) = "" Then
				Timer1.Enabled = True
				Exit Sub
			End If
			nomfichierccam = .FileName
		End With
	End Sub
	
	Private Sub CCAMhorscab_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		
		' Sizes are compared in twips, with a minimum of 3000 tall and 9000 wide; at 4000 twips
		' tall the list is 2300 high and the label sits 1000 above the bottom.
		If Teleservices.ImprimanteUtil._PixelsToTwipsY(Me.Height) < 3000 Then
			Me.Height = Teleservices.ImprimanteUtil._TwipsToPixelsY(3000)
		End If
		If Teleservices.ImprimanteUtil._PixelsToTwipsX(Me.Width) < 9000 Then
			Me.Width = Teleservices.ImprimanteUtil._TwipsToPixelsX(9000)
		End If
		
		ListView1.Height = Teleservices.ImprimanteUtil._TwipsToPixelsY(Teleservices.ImprimanteUtil._PixelsToTwipsY(Me.Height) - 1700)
		ListView1.Width = Teleservices.ImprimanteUtil._TwipsToPixelsX(Teleservices.ImprimanteUtil._PixelsToTwipsX(Me.Width) - 300)
		
		Label1.Top = Teleservices.ImprimanteUtil._TwipsToPixelsY(Teleservices.ImprimanteUtil._PixelsToTwipsY(Me.Height) - 1000)
		Command3.Top = Label1.Top
	End Sub
	
	''' <summary>
	''' Enabled only by the failure paths in Load.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Me.Close()
	End Sub
End Class
End Namespace
