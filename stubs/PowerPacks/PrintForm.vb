' Stand-in for Microsoft.VisualBasic.PowerPacks.Printing.PrintForm, written from its one caller:
' Print draws the form's client area into a bitmap and prints it through a PrintDocument, at its
' screen size, made smaller only if it does not fit within the margins.
Namespace Microsoft.VisualBasic.PowerPacks.Printing

    Public Class PrintForm
        Inherits ComponentModel.Component

        Public Enum PrintOption
            CompatibleModeClientAreaOnly = 1
        End Enum

        Private _reglages As New PrinterSettings

        Public Sub New(container As ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Property DocumentName As String = "document"
        Public Property Form As Form
        Public Property PrintAction As PrintAction = PrintAction.PrintToPrinter
        Public Property PrintFileName As String

        ''' <summary>The printer and page settings; Nothing keeps the current ones.</summary>
        Public Property PrinterSettings As PrinterSettings
            Get
                Return _reglages
            End Get
            Set(value As PrinterSettings)
                If value IsNot Nothing Then _reglages = value
            End Set
        End Property

        ' The control then, from the back to the front, the visible controls it holds (on Mono
        ' DrawToBitmap paints a control without those it holds).
        Private Shared Sub Peindre(c As Control, image As Bitmap, origine As Point)
            c.DrawToBitmap(image, New Rectangle(origine, c.ClientSize))
            For i = c.Controls.Count - 1 To 0 Step -1
                Dim enfant = c.Controls(i)
                If enfant.Visible Then Peindre(enfant, image, origine + CType(enfant.Location, Size))
            Next
        End Sub

        Public Sub Print(form As Form, printFormOption As PrintOption)
            Dim image As New Bitmap(form.ClientSize.Width, form.ClientSize.Height)
            Peindre(form, image, Point.Empty)
            Using doc As New PrintDocument
                doc.DocumentName = DocumentName
                doc.PrintController = New StandardPrintController
                doc.PrinterSettings = _reglages
                doc.DefaultPageSettings = CType(_reglages.DefaultPageSettings.Clone(), PageSettings)
                AddHandler doc.PrintPage,
                    Sub(s, e)
                        ' Drawn in points: screen pixels at 96 per inch; the margins are in 1/100 inch.
                        e.Graphics.PageUnit = GraphicsUnit.Point
                        Dim largeur = image.Width * 72.0F / 96.0F, hauteur = image.Height * 72.0F / 96.0F
                        Dim zone As RectangleF = e.MarginBounds
                        zone = New RectangleF(zone.X * 0.72F, zone.Y * 0.72F, zone.Width * 0.72F, zone.Height * 0.72F)
                        Dim reduction = Math.Min(1.0F, Math.Min(zone.Width / largeur, zone.Height / hauteur))
                        e.Graphics.DrawImage(image, zone.X, zone.Y, largeur * reduction, hauteur * reduction)
                    End Sub
                doc.Print()
            End Using
        End Sub
    End Class
End Namespace
