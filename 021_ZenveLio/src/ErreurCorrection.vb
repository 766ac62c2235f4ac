Option Strict Off
Option Explicit On

Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
''' <summary>
''' Correction of the processing error selected in the errors screen (erreurstrans): its remarks
''' and corrected flag are written to ERREURS_RSP (the correction date is today when corrected),
''' then the screen's list is reloaded.
''' </summary>
Partial Public Class ErreurCorrection
	Inherits System.Windows.Forms.Form

	Public erreurstrans As ErreursTrans
	Private ident As Integer

	Private Sub ErreurCorrection_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim grille As Fisigrille.Fisigrille = erreurstrans.getListeErreur()
		If grille.SelectedRows.Count = 0 Then Exit Sub
		' Columns as ErreursTrans.InitGrid lays them: 0 lot or sheet, 2 label, 3 "Oui"/"Non",
		' 5 remarks, 7 the hidden identifier.
		Dim ligne As System.Windows.Forms.DataGridViewRow = grille.SelectedRows(0)
		ident = CInt(Val(CStr(ligne.Cells(7).Value)))
		Label1.Text = CStr(ligne.Cells(0).Value) & " : " & CStr(ligne.Cells(2).Value)
		Text1.Text = CStr(ligne.Cells(5).Value)
		Check1.Checked = CStr(ligne.Cells(3).Value) = "Oui"
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		If ident <> 0 Then
			Dim qd As DAO.QueryDef = accesbd32.base_envoi.CreateQueryDef("", "PARAMETERS pIdent Long; SELECT * FROM ERREURS_RSP WHERE ERSP_IDENT = pIdent")
			qd.Parameters("pIdent").Value = ident
			Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
			If Not rs.EOF Then
				rs.Edit()
				rs.Fields("ERSP_REMARQUES").Value = Text1.Text
				rs.Fields("ERSP_CORRIGEE").Value = Check1.Checked
				If Check1.Checked Then
					rs.Fields("ERSP_DATE_CORR").Value = Now
				Else
					rs.Fields("ERSP_DATE_CORR").Value = System.DBNull.Value
				End If
				rs.Update()
			End If
			rs.Close()
			erreurstrans.LoadErreur()
		End If
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
End Class
End Namespace
