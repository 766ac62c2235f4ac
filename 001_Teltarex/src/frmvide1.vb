Imports VB = Microsoft.VisualBasic
#Disable Warning BC42105 ' Conversion de fonction fournissant une valeur de retour vers une sous-routine
#Disable Warning BC42106 ' Conversion de fonction fournissant une valeur de retour pour la valeur de retour de l'expression lambda
Friend Class frmvide1
	Inherits System.Windows.Forms.Form
    Public KEcran As Double
    Public KEcranHorizontal As Double

    Public Sub frmvide1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        DebutFormLoad(Me, False)
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(12648447)
        ' TMessage sits inside LMessage, so it stays hidden until LMessage is shown.
        Me.LMessage.Visible = False
        Me.TMessage.Visible = True

	End Sub
	
	Public Sub configPourAffichageFSE()
		
		' FlgArret here is a check box, not frmvide's Boolean; ProgressBar1 keeps its visibility.
		Me.FlgArret.Visible= False
		Me.ProgressBar2.Visible= False

	End Sub

    Public Sub frmvide1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Pairs with DebutFormLoad in the Load handler.
        FinFormUnload(Me)
    End Sub
	
	Private Sub frmvide1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
		
		
	End Sub
End Class
