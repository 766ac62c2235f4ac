' Maintains per-specialty settings. A list box is filled from the specialites table, and for the
' selected specialty the form edits an exclusion flag, two optional age ranges, and two durations
' stored in table T18 under contexte 1 and 2. Loading adds a leading "Toutes spécialités" entry
' with code 0 and preselects the current specialty, which fires List1_SelectedIndexChanged to fill
' the controls. While that handler writes to the controls, encours stops the change handlers from
' enabling Command2, so only later user edits enable it. Command2 runs controle, runs enregistre
' only if validation passed, then reloads the selection.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports Teleservices.Structures_publiques_services.teleservices_librairie
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales
Imports Teleservices.fonctionsCommunes

Namespace ZenveLio
Partial Public Class frmparspecia
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set True by every change handler and reset to False each time a selection is loaded.
	''' </summary>
	Private modif As Boolean
	''' <summary>
	''' True only while List1_SelectedIndexChanged is writing to the controls, so their change
	''' events do not count as user edits.
	''' </summary>
	Private encours As Boolean
    ''' <summary>
    ''' Holds the specialty codes in step with List1.Items, so entry i is the code of list item i
    ''' and is looked up with List1.SelectedIndex.
    ''' </summary>
    Public list1ItemData As New List(Of Integer)

    ''' <summary>
    ''' Adds the display text and its code at the same index, which keeps both lists aligned; a
    ''' string argument such as "00" is converted to the Integer 0.
    ''' </summary>
    Public Sub addItemList1(ByVal itemstring As String, ByVal itemdata As Integer)
        List1.Items.Add(itemstring)
        list1ItemData.Add(itemdata)
    End Sub
    ''' <summary>
    ''' Writes the selected specialty's settings back to specialites and T18, assuming controle has
    ''' already accepted the text boxes.
    ''' </summary>
    Public Sub enregistre()
        Dim sql As String
        ' The Integer code is compared numerically with "00", so only the code 0 entry ("Toutes
        ' spécialités") skips the specialites update.
        If list1ItemData(List1.SelectedIndex) <> "00" Then
            sql = "select * from specialites where code=" & list1ItemData.Item(List1.SelectedIndex)
            Dim rs As DAO.Recordset
            rs = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rs.EOF = True And rs.EOF = True Then
            Else
                If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
                    ' The flag is written only when it differs from the checkbox, so an unchanged
                    ' flag causes no Edit/Update.
                    If Not rs.Fields("excluparc").Value Then
                        rs.Edit()
                        rs.Fields("excluparc").Value = True
                        rs.Update()
                    End If
                Else
                    If rs.Fields("excluparc").Value Then
                        rs.Edit()
                        rs.Fields("excluparc").Value = False
                        rs.Update()
                    End If
                End If

                ' Any state other than Unchecked counts as set; controle has already replaced
                ' blank bounds with 0 and 999.
                If Check2.CheckState Then
                    rs.Edit()
                    rs.Fields("adsagemin").Value = Text3.Text
                    rs.Fields("adsagemax").Value = Text4.Text
                    rs.Update()
                Else
                    rs.Edit()
                    rs.Fields("adsagemin").Value = System.DBNull.Value
                    rs.Fields("adsagemax").Value = System.DBNull.Value
                    rs.Update()
                End If

                ' Here Text6 holds the minimum and Text5 the maximum, the reverse of the order of
                ' their names.
                If Check3.CheckState Then
                    rs.Edit()
                    rs.Fields("hadsagemin").Value = Text6.Text
                    rs.Fields("hadsagemax").Value = Text5.Text
                    rs.Update()
                Else
                    rs.Edit()
                    rs.Fields("hadsagemin").Value = System.DBNull.Value
                    rs.Fields("hadsagemax").Value = System.DBNull.Value
                    rs.Update()
                End If

            End If
        End If

        'enregistre la spécialité concernée dans la table contextes particuliers (T18)
        sql = "select * from T18 where contexte=1 and specialite=" & list1ItemData.Item(List1.SelectedIndex)
        Dim rsT As DAO.Recordset
        rsT = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' A missing row with an empty box does nothing, a missing row with a value inserts one, an
        ' existing row with an empty box deletes it, and an existing row with a value updates
        ' durval. This block also runs for code 0.
        If rsT.EOF = True And rsT.EOF = True Then
            If Text1.Text = "" Then
            Else
                rsT.AddNew()
                rsT.Fields("contexte").Value = 1
                rsT.Fields("specialite").Value = Val(list1ItemData.Item(List1.SelectedIndex))
                ' CDbl is reached only after controle has confirmed the text is numeric.
                rsT.Fields("durval").Value = CDbl(Text1.Text)
                rsT.Update()
            End If
        Else
            If Text1.Text = "" Then
                rsT.Delete()
            Else
                rsT.Edit()
                rsT.Fields("durval").Value = CDbl(Text1.Text)
                rsT.Update()
            End If
        End If

        ' Applies the same four cases to contexte 2, using Text2.
        sql = "select * from T18 where contexte=2 and specialite=" & list1ItemData.Item(List1.SelectedIndex)
        rsT = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rsT.EOF = True And rsT.EOF = True Then
            If Text2.Text = "" Then
            Else
                rsT.AddNew()
                rsT.Fields("contexte").Value = 2
                rsT.Fields("specialite").Value = Val(list1ItemData.Item(List1.SelectedIndex))
                rsT.Fields("durval").Value = CDbl(Text2.Text)
                rsT.Update()
            End If
        Else
            If Text2.Text = "" Then
                rsT.Delete()
            Else
                rsT.Edit()
                rsT.Fields("durval").Value = CDbl(Text2.Text)
                rsT.Update()
            End If
        End If

        'forçage du visuel 
        If Not EcrireParametre(bdd, "FORCAGET", 1) Then
        End If
    End Sub
    ''' <summary>
    ''' Returns False and shows a warning at the first invalid entry. It also fills blank bounds of
    ''' a checked range with 0 and 999 and clears both bounds of an unchecked range. Because encours
    ''' is False at this point, these assignments fire the TextChanged handlers.
    ''' </summary>
    Public Function controle() As Boolean
		controle = True
		If Text1.Text <> "" Then
			If Not IsNumeric(Text1.Text) Then
				teleservices_librairie.afficherPopUp("Entrez une durée valide pour le contexte particulier", popupErreurType.warning)
				controle = False
				Exit Function
			End If
		End If
		If Text2.Text <> "" Then
			If Not IsNumeric(Text2.Text) Then
				teleservices_librairie.afficherPopUp("Entrez une durée valide pour le contexte particulier", popupErreurType.warning)
				controle = False
				Exit Function
			End If
		End If
		If Check2.CheckState = 1 Then
			' Example: Check2 checked with both boxes blank becomes the range 0 to 999, which
			' passes the numeric tests.
			If Text3.Text = "" Then Text3.Text = 0
			If Text4.Text = "" Then Text4.Text = 999
			If Not IsNumeric(Text3.Text) Then
				teleservices_librairie.afficherPopUp("Entrez un age valide", popupErreurType.warning)
				controle = False
				Exit Function
			End If
			If Not IsNumeric(Text4.Text) Then
                teleservices_librairie.afficherPopUp("Entrez un age valide", popupErreurType.warning)
                controle = False
                Exit Function
            End If
        Else
            Text3.Text = ""
            Text4.Text = ""
        End If
        If Check3.CheckState = 1 Then
            If Text6.Text = "" Then Text6.Text = 0
            If Text5.Text = "" Then Text5.Text = 999
            ' Unlike the Check2 block, these failures do not exit early, but nothing follows them,
            ' so the returned value is the same.
            If Not IsNumeric(Text5.Text) Then
                teleservices_librairie.afficherPopUp("Entrez un age valide", popupErreurType.warning)
                controle = False
            Else
                If Not IsNumeric(Text6.Text) Then
                    teleservices_librairie.afficherPopUp("Entrez un age valide", popupErreurType.warning)
                    controle = False
                Else

                End If
            End If
        Else
            Text5.Text = ""
            Text6.Text = ""
        End If
    End Function
    ''' <summary>
    ''' Fills List1 from specialites in code order and selects the entry matching the current
    ''' situcps specialty; with no specialties it warns and closes the form.
    ''' </summary>
    Public Sub chargespecia()
        List1.Items.Clear()
        ' This entry gets code 0, which enregistre and List1_SelectedIndexChanged treat as index
        ' 0.
        addItemList1("   Toutes spécialités", "00")
        Dim sql As String
        sql = "select * from specialites order by code"
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        Dim idx As Short
        If rs.EOF = True And rs.EOF = True Then
            teleservices_librairie.afficherPopUp("Aucune spécialité n'existe", popupErreurType.warning)
            Me.Close()
            Exit Sub
        Else
            While Not rs.EOF
                ' The code is shown padded to two digits (7 is shown as "07 " followed by the
                ' label) and stored as an Integer.
                addItemList1(CInt(rs.Fields("code").Value).ToString("00") & " " & Trim(rs.Fields("libelle").Value), CInt(CInt(rs.Fields("code").Value).ToString("00")))
                ' Both codes are compared as two-digit strings, and the index of the last match is
                ' kept.
                If CInt(rs.Fields("code").Value).ToString("00") = CInt(situcps(situec).Fields(CPS_CODE_SPECIALITE)).ToString("00") Then
                    idx = List1.Items.Count - 1
                End If
                rs.MoveNext()
            End While
            ' idx stays 0 when nothing matches, so no item is selected. Setting SelectedIndex
            ' raises List1_SelectedIndexChanged, which fills the controls.
            If idx > 0 Then List1.SelectedIndex = idx
        End If
    End Sub
	
	''' <summary>
	''' Ignored during loading; otherwise marks the form modified and enables the Save button,
	''' Command2.
	''' </summary>
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
		If encours Then Exit Sub
		
		modif = True
		Command2.Enabled = True
	End Sub
	
	Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
		If encours Then Exit Sub
		
		modif = True
		Command2.Enabled = True
	End Sub
	
	Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.CheckStateChanged
		If encours Then Exit Sub
		
		modif = True
		Command2.Enabled = True
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' The reload runs whether or not validation passed, so the fields are refilled from the
	''' database and Command2 is disabled again either way.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		If controle() Then enregistre()
		List1_SelectedIndexChanged(List1, New System.EventArgs())
	End Sub
	
    ''' <summary>
    ''' Loading the list triggers the first selection load.
    ''' </summary>
    Private Sub frmparspecia_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        chargespecia()
    End Sub

    ''' <summary>
    ''' Loads the selected entry's settings into the controls, with encours raised so the writes do
    ''' not enable Command2.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
        modif = False
        encours = True
        Command2.Enabled = False
        If List1.SelectedIndex > -1 Then
            Dim sql As String
            Dim rs As DAO.Recordset
            ' Index 0 is "Toutes spécialités", which has no exclusion flag or age ranges to load.
            If List1.SelectedIndex > 0 Then
                Check1.Visible = True
                Frame1.Visible = True
                Frame2.Visible = True
                Frame3.Visible = True

                sql = "select * from specialites where code=" & list1ItemData.Item(List1.SelectedIndex)
                rs = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rs.EOF = True And rs.EOF = True Then
                    Else
                        ' An excluded specialty hides all three frames; otherwise they are shown.
                        If rs.Fields("excluparc").Value Then
                            Check1.CheckState = System.Windows.Forms.CheckState.Checked

                            Frame1.Visible = False
                            Frame2.Visible = False
                            Frame3.Visible = False
                        Else
                            Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
                            Frame1.Visible = True
                            Frame2.Visible = True
                            Frame3.Visible = True
                        End If
                        ' Each checkbox reflects whether the minimum bound is null, and videsinull
                        ' fills the matching text boxes.
                        If IsDBNull(rs.Fields("adsagemin").Value) Then
                            Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                            Text3.Text = ""
                            Text4.Text = ""
                        Else
                            Check2.CheckState = System.Windows.Forms.CheckState.Checked
                            Text3.Text = videsinull(rs.Fields("adsagemin"))
                            Text4.Text = videsinull(rs.Fields("adsagemax"))
                        End If

                        If IsDBNull(rs.Fields("hadsagemin").Value) Then
                            Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
                            Text6.Text = ""
                            Text5.Text = ""
                        Else
                            Check3.CheckState = System.Windows.Forms.CheckState.Checked
                            Text6.Text = videsinull(rs.Fields("hadsagemin"))
                            Text5.Text = videsinull(rs.Fields("hadsagemax"))
                        End If
                    End If
                Else
                    ' For "Toutes spécialités" only Check1 is hidden, and the frames keep their
                    ' previous visibility.
                    Check1.Visible = False
                End If

                'gestion durée de validite des contextes paticuliers (T18)
                If list1ItemData.Item(List1.SelectedIndex) = "1" Then
                    ' The contexte 1 duration field is shown only for specialty code 1.
                    Label1.Visible = True
                    Label2.Visible = True
                    Text1.Visible = True

                    ' petit controle pour éviter d'avoir des rs vide sur le recordset
                    sql = "select * from T18 where contexte=1 and specialite=" & list1ItemData.Item(List1.SelectedIndex)
                    rs = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                    If rs.EOF = True And rs.EOF = True Then
                        Text1.Text = ""
                    Else
                        ' The duration is shown with two decimals, for example 3 becomes "3.00".
                        Text1.Text = CDbl(rs.Fields("durval").Value).ToString("0.00")
                    End If
                Else
                    Label1.Visible = False
                    Label2.Visible = False
                    Text1.Visible = False
                    ' Text1 is emptied for every other code, so saving such a specialty finds
                    ' Text1 empty and enregistre deletes any contexte 1 row it has.
                    Text1.Text = ""
                End If

                ' The contexte 2 duration is loaded for every selection, including code 0.
                sql = "select * from T18 where contexte=2 and specialite=" & list1ItemData.Item(List1.SelectedIndex)
                rs = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                If rs.EOF = True And rs.EOF = True Then
                    Text2.Text = ""
                Else
                    Text2.Text = CDbl(rs.Fields("durval").Value).ToString("0.00")
                End If
            End If
            ' Clearing the flag lets later user edits enable Command2 again.
            encours = False
    End Sub
	
	''' <summary>
	''' The text boxes follow the same rule as the checkboxes: changes made during loading are
	''' ignored, and any other change enables Command2.
	''' </summary>
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		If encours Then Exit Sub
		
		modif = True
		Command2.Enabled = True
	End Sub
	
	Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
		If encours Then Exit Sub
		
		modif = True
		Command2.Enabled = True
	End Sub
	
	Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
		If encours Then Exit Sub
		
		modif = True
		Command2.Enabled = True
	End Sub
	
	Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
		If encours Then Exit Sub
		
		modif = True
		Command2.Enabled = True
	End Sub
	
	Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
		If encours Then Exit Sub
		
		modif = True
		Command2.Enabled = True
	End Sub
	
	Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
		If encours Then Exit Sub
		
		modif = True
		Command2.Enabled = True
	End Sub
End Class
End Namespace
