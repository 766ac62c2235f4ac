' Dialog that fills the CAssociation combo when loaded, passes tampon(0) to bascombo.SelItem each
' time it is activated, and on OK stores the chosen item's data in tampon(1) before hiding.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmAssociation
	Inherits System.Windows.Forms.Form
	Public KEcran As Double
	Public KEcranHorizontal As Double
	
	Public Sub frmAssociation_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		DebutFormActivate(Me)

		bascombo.SelItem((Val(tampon(0))), Me.CAssociation, 0)
		
		
		FinFormActivate(Me, False)
	End Sub
	
	Public Sub frmAssociation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		DebutFormLoad(Me, False)
		
		basnomen_frm.init_cassociation(Me.CAssociation)
	End Sub
	
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		' With no selection, tampon(1) keeps whatever value it already held.
		If Me.CAssociation.SelectedIndex > - 1 Then tampon(1) = VB6.GetItemData(Me.CAssociation, Me.CAssociation.SelectedIndex)
		' Item data 0, or a non-numeric leftover, gives Val 0, so tampon(1) is cleared.
		If Val(tampon(1)) = 0 Then tampon(1) = ""
        ' Hiding leaves the form loaded, so FormClosed and FinFormUnload do not run here.
        Me.Hide()
    End Sub
	
	Public Sub frmAssociation_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		FinFormDeactivate(Me, "")
	End Sub
	
	Public Sub frmAssociation_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		FinFormUnload(Me)
	End Sub
End Class
