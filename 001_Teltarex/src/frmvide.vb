Imports VB = Microsoft.VisualBasic
#Disable Warning BC42105 ' Conversion de fonction fournissant une valeur de retour vers une sous-routine
#Disable Warning BC42106 ' Conversion de fonction fournissant une valeur de retour pour la valeur de retour de l'expression lambda
Friend Class frmvide
	Inherits System.Windows.Forms.Form
    Public FlgArret As Boolean 'Flag arret création BaseSemp
	Public KEcranHorizontal As Double
	Public KEcran As Double
	
	''' <summary>
	''' Only this button sets FlgArret; nothing here clears it.
	''' </summary>
	Private Sub Barret_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Barret.Click
		FlgArret = True
	End Sub
	
	Public Sub factivate()
		
		Me.Top = 0
		Me.Left = 0
		' Parent is the MDI client area because the constructor sets MdiParent, so this fills the
		' main window.
		Me.Width = Parent.ClientRectangle.Width
		Me.Height = Parent.ClientRectangle.Height
		
		Me.BringToFront()
		
		DebutFormActivate(Me)
		
		Call CentreControle(lmessage, Me)
		
		FinFormActivate(Me, False)
		
	End Sub
	
	Private Sub frmvide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
		
		
	End Sub
End Class
