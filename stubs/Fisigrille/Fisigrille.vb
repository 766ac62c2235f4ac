' Stand-in for the vendor grid control Fisigrille.Fisigrille: a DataGridView with the members the
' care-sheet screens call (column widths in pixels and the printing of the grid). Written from
' those callers.

Imports System.Drawing.Printing

Public Class Fisigrille
    Inherits DataGridView

    ''' <summary>
    ''' Which rows imprimergrille prints.
    ''' </summary>
    Public Enum typeselectionexport
        exportertout
        selectionneLigne
    End Enum

    ''' <summary>
    ''' Mono raises CellClick at the mouse down before it selects the clicked cell, where Windows has
    ''' selected it (its row, in FullRowSelect) first: the screens' handlers read the selection.
    ''' </summary>
    Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso Not Rows(e.RowIndex).Cells(e.ColumnIndex).Selected Then
            If ModifierKeys = Keys.None Then ClearSelection()
            If SelectionMode = DataGridViewSelectionMode.FullRowSelect Then Rows(e.RowIndex).Selected = True Else Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = True
        End If
        MyBase.OnCellClick(e)
    End Sub

    Public Function Get_ColWidth(ByVal colonne As Integer) As Integer
        Return Columns(colonne).Width
    End Function

    Public Sub Set_ColWidth(ByVal colonne As Integer, ByVal largeur As Integer)
        If largeur > 0 Then Columns(colonne).Width = largeur
    End Sub

    Private lignesAImprimer As List(Of DataGridViewRow)
    Private titreImpression() As String
    Private policeImpression As Font
    Private lignesParPageImpression As Integer
    Private prochaineLigne As Integer
    Private largeursImpression() As Single
    Private largeurImpression As Single
    Private hauteurImpression As Single

    ''' <summary>
    ''' Prints the title lines then the column headers and the rows (all of them, or the selected
    ''' ones, or those flagged in tabsel), lignesParPage rows a page (lignesParPagePaysage when the
    ''' columns are wider than a portrait page). Returns the number of rows printed.
    ''' </summary>
    Public Function imprimergrille(ByVal titre() As String, ByVal lignesParPage As Integer, ByVal lignesParPagePaysage As Integer,
                                   ByVal police As String, ByVal taille As Single, ByVal selection As typeselectionexport,
                                   ByVal tabsel() As Boolean) As Integer
        lignesAImprimer = New List(Of DataGridViewRow)
        For Each r As DataGridViewRow In Rows
            If r.IsNewRow Then Continue For
            Dim prendre As Boolean = True
            If tabsel IsNot Nothing Then
                prendre = r.Index <= UBound(tabsel) AndAlso tabsel(r.Index)
            ElseIf selection = typeselectionexport.selectionneLigne AndAlso SelectedRows.Count > 0 Then
                prendre = r.Selected
            End If
            If prendre Then lignesAImprimer.Add(r)
        Next
        titreImpression = If(titre, New String() {})
        policeImpression = New Font(police, taille)
        ' Each column as wide as its header or its widest cell, measured at 96 dpi: under the scale
        ' that imprimerPage sets, such a pixel is a hundredth of an inch on the page.
        ReDim largeursImpression(Columns.Count - 1)
        largeurImpression = 0
        Using b As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(b)
            hauteurImpression = policeImpression.GetHeight(g)
            For Each c As DataGridViewColumn In Columns
                If Not c.Visible Then Continue For
                largeursImpression(c.Index) = g.MeasureString(c.HeaderText.Trim(), policeImpression).Width
                For Each r As DataGridViewRow In lignesAImprimer
                    largeursImpression(c.Index) = Math.Max(largeursImpression(c.Index), g.MeasureString(texteCellule(r, c), policeImpression).Width)
                Next
                largeursImpression(c.Index) += hauteurImpression / 2
                largeurImpression += largeursImpression(c.Index)
            Next
        End Using
        Dim doc As New PrintDocument
        With doc.DefaultPageSettings
            .Landscape = largeurImpression > .PaperSize.Width - .Margins.Left - .Margins.Right
        End With
        lignesParPageImpression = If(doc.DefaultPageSettings.Landscape, lignesParPagePaysage, lignesParPage)
        If lignesParPageImpression <= 0 Then lignesParPageImpression = 60
        prochaineLigne = 0
        AddHandler doc.PrintPage, AddressOf imprimerPage
        doc.Print()
        Return lignesAImprimer.Count
    End Function

    Private Function texteCellule(ByVal r As DataGridViewRow, ByVal c As DataGridViewColumn) As String
        Dim v As Object = r.Cells(c.Index).FormattedValue
        Return If(v Is Nothing, "", v.ToString())
    End Function

    ' A text at its point, clipped to its column narrowed by echelle (under Mono, a text drawn into
    ' a layout rectangle one line high can print nothing).
    Private Sub imprimerCellule(ByVal e As PrintPageEventArgs, ByVal texte As String, ByVal c As DataGridViewColumn, ByVal echelle As Single, ByRef x As Single, ByVal y As Single)
        e.Graphics.SetClip(New RectangleF(x, y, largeursImpression(c.Index) * echelle, hauteurImpression))
        e.Graphics.DrawString(texte, policeImpression, Brushes.Black, x, y)
        e.Graphics.ResetClip()
        x += largeursImpression(c.Index) * echelle
    End Sub

    Private Sub imprimerPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' Mono's printer Graphics places text in points whatever the page unit and draws fonts 4/3 too
        ' big: in points scaled by 0.72, text goes in hundredths of an inch, the unit of the page's bounds.
        e.Graphics.PageUnit = GraphicsUnit.Point
        e.Graphics.Transform = New Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
        ' The columns narrowed together when they are wider than the page.
        Dim echelle As Single = Math.Min(1.0F, e.MarginBounds.Width / largeurImpression)
        Dim y As Single = e.MarginBounds.Top
        Dim h As Single = hauteurImpression
        For Each t As String In titreImpression
            e.Graphics.DrawString(t, policeImpression, Brushes.Black, e.MarginBounds.Left, y)
            y += h
        Next
        y += h
        Dim x As Single = e.MarginBounds.Left
        For Each c As DataGridViewColumn In Columns
            If Not c.Visible Then Continue For
            imprimerCellule(e, c.HeaderText, c, echelle, x, y)
        Next
        y += h
        Dim n As Integer = 0
        ' A page ends at its bottom margin too: the rows asked per page can be more than it holds.
        Do While prochaineLigne < lignesAImprimer.Count AndAlso n < lignesParPageImpression AndAlso y + h <= e.MarginBounds.Bottom
            x = e.MarginBounds.Left
            For Each c As DataGridViewColumn In Columns
                If Not c.Visible Then Continue For
                imprimerCellule(e, texteCellule(lignesAImprimer(prochaineLigne), c), c, echelle, x, y)
            Next
            y += h
            n += 1
            prochaineLigne += 1
        Loop
        e.HasMorePages = prochaineLigne < lignesAImprimer.Count
    End Sub

End Class
