' Acts as a picker whose mode and inputs come from the shared tampon array: tampon(0) chooses
' between a CPS card situation, a holder doctor and any doctor. Load saves the cursor and
' positions the form, Activated fills the csituation combo for the mode, and ok_Click writes the
' chosen item's data back into tampon(1) before closing. Option Compare Text makes the tampon(0)
' mode tests case-insensitive.
Option Compare Text

Friend Class frmsituation
	Inherits System.Windows.Forms.Form
	
	Private mem_mouse As System.Windows.Forms.Cursor
	Public KEcran As Double
	Public KEcranHorizontal As Double
	
	Public Sub frmsituation_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		Call DebutFormActivate(Me)
		
		Select Case tampon(0)
			Case "situation"
				Me.Text = "Choix d'une situation"
				' tampon(2) and tampon(3) are passed to init_csituation unchanged; a non-empty
				' tampon(1) supplies the item to preselect.
				Call init_csituation(Me.csituation,Val(tampon(2)),tampon(3))
				If tampon(1) <> "" Then
					Call SelItem(Val(tampon(1)),Me.csituation,0)
				Else
					Call SelItem(0,Me.csituation,- 1)
				End If
				Me.csituation.Focus()
				' With exactly one entry whose item data is within Medecin.Situations, the choice
				' is confirmed automatically: for example, item data 2 with UBound 3 selects it
				' and closes the form through ok_Click.
				If Me.csituation.Items.Count = 1 AndAlso Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemData(Me.csituation,0) <= UBound(Medecin.Situations) Then
					Me.csituation.SelectedIndex = 0
					Call ok_Click(Me.ok,New System.EventArgs())
				End If
			Case "medecin_titulaire"
				Me.Text = "Choix d'un médecin titulaire"
				Call init_cmed(Me.csituation,tampon(1),False)
			Case "medecin_base"
				Me.Text = "Choix d'un médecin"
				Call init_cmed(Me.csituation,0,True)
		End Select
	End Sub
	
	Public Sub frmsituation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call DebutFormLoad(Me,False)
		System.Windows.Forms.Application.DoEvents()
		mem_mouse = System.Windows.Forms.Cursor.Current
		
		Select Case tampon(0)
			Case "situation", "medecin_titulaire"
				' Only BoundsSpecified.Location applies, so the zero width and height are ignored;
				' the twips offsets are screen-adjusted and then converted to pixels.
				Me.SetBounds((CInt(Teleservices.ImprimanteUtil._TwipsToPixelsX(ajust_screen("w",4400,False)))),(CInt(Teleservices.ImprimanteUtil._TwipsToPixelsY(ajust_screen("h",6160,False)))),0,0,System.Windows.Forms.BoundsSpecified.Location)
		End Select
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	Public Sub frmsituation_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Restores the cursor that Load saved.
		System.Windows.Forms.Cursor.Current = mem_mouse
		System.Windows.Forms.Application.DoEvents()
		Call FinFormUnload(Me)
	End Sub
	
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		If Me.csituation.SelectedIndex > - 1 Then
			' The caller reads the result from tampon(1); closing the form without OK leaves its
			' previous value.
			tampon(1) = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemData(Me.csituation,Me.csituation.SelectedIndex)
			Dim controle As Boolean = True
			If tampon(0) = "situation" Then
				' An out-of-range situation keeps the form open so the user can choose again.
				If Val(tampon(1)) > UBound(Medecin.Situations) Then
					MsgBox("La situation n° " & tampon(1) & " n'existe pas sur votre carte CPS", MsgBoxStyle.Critical)
					controle = False
				End If
			End If
			If controle Then
				System.Windows.Forms.Cursor.Current = mem_mouse
				Me.Refresh()
				Me.Close()
			End If
		Else
			If tampon(0) = "situation" Then
				MsgBox("Veuillez sélectionner une situation", MsgBoxStyle.Exclamation)
			Else
				MsgBox("Veuillez sélectionner le médecin à remplacer", MsgBoxStyle.Exclamation)
			End If
		End If
	End Sub
	
	''' <summary>
	''' Lists the doctors that share the name of record NumMedRemplacant, or with flg_All every
	''' active doctor; the record number of each listed doctor is stored as the item's data.
	''' </summary>
	Private Sub init_cmed(ByRef cMedecin As System.Windows.Forms.ComboBox, ByRef NumMedRemplacant As Integer, Optional ByRef flg_All As Boolean = False)
		cMedecin.Items.Clear()
		Dim med As DAO.Recordset
		Dim num As DAO.Recordset
		If Not flg_All Then
			med = SqlSelect(db_com,"medecin_base","where num = " & NumMedRemplacant,"","","","",0,False)
			If med.RecordCount > 0 Then
				Dim nom As String = med.Fields("nom").Value
				Dim prenom As String = med.Fields("prenom").Value
				med.Close()
				med = SqlSelect(db_com,"medecin_base","where nom = '" & SqlStr(nom) & "' and prenom = '" & SqlStr(prenom) & "' and annule = false","order by num","","","",0,False)
				If med.RecordCount > 0 Then
					med.MoveFirst()
					Dim num_mem As Integer = 0
					Do While Not med.EOF
						' Records are grouped by hundred: num 305 gives 300. Because rows are
						' ordered by num, only the first record in each hundred is added. The item
						' shows the name and situation of record 300 but stores 305 as its data.
						If (Int(med.Fields("num").Value / 100) * 100) <> num_mem Then
							num_mem = Int(med.Fields("num").Value / 100) * 100
							num = SqlSelect(db_com,"medecin_base","where num = " & num_mem,"","","","",0,False)
							If num.RecordCount > 0 Then
								cMedecin.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(affiche_nom_medecin(num.Fields("nom").Value,num.Fields("prenom").Value,num.Fields("situation").Value),med.Fields("num").Value))
							End If
							num.Close()
						End If
						med.MoveNext()
					Loop 
				End If
				med.Close()
				If cMedecin.Items.Count > 0 Then
					cMedecin.SelectedIndex = 0
					cMedecin.Focus()
				End If
			Else
				med.Close()
			End If
		Else
			' In this mode only non-cancelled doctors whose auxiliaire flag matches
			' FlgVersionAuxiliaire are listed, and none is preselected.
			med = SqlSelect(db_com,"medecin_base","where annule = false and auxiliaire = " & FlgVersionAuxiliaire,"","","","",0,False)
			If med.RecordCount > 0 Then
				med.MoveFirst()
				Do While Not med.EOF
					cMedecin.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(affiche_nom_medecin(med.Fields("nom").Value,med.Fields("prenom").Value,med.Fields("situation").Value),med.Fields("num").Value))
					med.MoveNext()
				Loop 
			End If
			med.Close()
		End If
	End Sub
	
	Public Sub frmsituation_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		Call FinFormDeactivate(Me,"")
	End Sub
End Class
