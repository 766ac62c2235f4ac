' Closes the print preview dialog with an OK result when a job sent to the printer finishes.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports CTRLTeltarexDotnet.NET

Partial Friend Class frmiris
	Inherits System.Windows.Forms.Form

	Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint

        ' EndPrint also fires after pages are rendered for preview, so only real printing closes
        ' the dialog.
        If e.PrintAction = PrintAction.PrintToPrinter Then
            PrintPreviewDialog1.DialogResult = Windows.Forms.DialogResult.OK
            PrintPreviewDialog1.Close()
        End If
    End Sub

End Class
