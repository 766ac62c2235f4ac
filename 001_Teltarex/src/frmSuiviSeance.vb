' Edits one value passed through the shared tampon array. tampon(0) chooses between a free-text
' follow-up panel ("suivi") and a complement/nomenclature picker ("comp/acte"), tampon(1) gives
' the caption, and tampon(2) and tampon(3) hold the starting values. Load fills the controls from
' tampon. OK writes the choice into tampon(5), and in picker mode also tampon(6), before closing.
' Cancel only reloads the text box.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
Friend Class frmSuiviSeance
	Inherits System.Windows.Forms.Form

	Public KEcranHorizontal As Double
	Public KEcran As Double

    ''' <summary>
    ''' Puts tampon(2) back into the text box. It does not close the form or touch tampon(5).
    ''' </summary>
    Private Sub bannule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bannule.Click

        maj_ecran()


    End Sub

    Private Sub BOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bok.Click

        ' The result is stored first, while the controls can still be read. Only then is the form
        ' hidden and closed.
        maj_enr()
        Me.Hide()
        Me.Close()

    End Sub

    Public Sub frmSuiviSeance_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        bascommun_frm.DebutFormActivate(Me)
        ' The note box is loaded once in Load, so text typed by the user survives a change of focus.
        bascommun_frm.FinFormActivate(Me, False)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

	End Sub

	Public Sub frmSuiviSeance_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim tmpcode As Object

		bascommun_frm.DebutFormLoad(Me, False)

		Me.Text = tampon(1)
		' Runs in both modes, so TSuivi gets tampon(2) even when its panel is hidden.
		maj_ecran()

		Select Case tampon(0)
			Case "suivi"
				FrSuivi.Visible = True
				FrCompActe.Visible = False

			Case "comp/acte"
				FrCompActe.Visible = True
				FrSuivi.Visible = False

				bascombo.init_complement(Ccomplement, False)

				basnomen.InitCNomen(cnomenclature, False, False, True)
				' Val turns the code text into a number before it is matched in the combo. For
				' example, "12" gives 12 and non-numeric text gives 0.
				tmpcode = Val(tampon(2))
                bascombo.SelItem(tmpcode, Ccomplement, -1)
				tmpcode = Val(tampon(3))
                bascombo.SelItem(tmpcode, cnomenclature, -1)

			Case Else
				Stop
		End Select

    End Sub

    Private Sub maj_ecran()
        TSuivi.Text = tampon(2)
    End Sub

	Private Sub maj_enr()

		' The mode is read back from panel visibility, which Load set from tampon(0).
		If FrCompActe.Visible Then
			If Ccomplement.SelectedIndex > -1 Then
				tampon(5) = VB6.GetItemData(Ccomplement, Ccomplement.SelectedIndex)
			Else
				' With nothing selected, the incoming code is returned unchanged. For example,
				' tampon(2) = "12" gives tampon(5) = "12".
				tampon(5) = tampon(2)
			End If
			If cnomenclature.SelectedIndex > -1 Then
				tampon(6) = VB6.GetItemData(cnomenclature, cnomenclature.SelectedIndex)
			Else
				tampon(6) = tampon(3)
			End If
		Else
			' Follow-up mode sets only tampon(5), so tampon(6) keeps whatever it held.
			tampon(5) = TSuivi.Text
		End If

	End Sub


    Public Sub frmSuiviSeance_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate

        bascommun_frm.FinFormDeactivate(Me, "")

	End Sub

	Public Sub frmSuiviSeance_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        bascommun_frm.FinFormUnload(Me)

	End Sub

End Class
