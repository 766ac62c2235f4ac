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

    ''' <summary>
    ''' Prints the title lines then the column headers and the rows (all of them, or the selected
    ''' ones, or those flagged in tabsel), lignesParPage rows a page (lignesParPagePaysage when the
    ''' grid is wider than a portrait page). Returns the number of rows printed.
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
        Dim largeur As Integer = 0
        For Each c As DataGridViewColumn In Columns
            If c.Visible Then largeur += c.Width
        Next
        Dim doc As New PrintDocument
        doc.DefaultPageSettings.Landscape = largeur > 750
        lignesParPageImpression = If(doc.DefaultPageSettings.Landscape, lignesParPagePaysage, lignesParPage)
        If lignesParPageImpression <= 0 Then lignesParPageImpression = 60
        prochaineLigne = 0
        AddHandler doc.PrintPage, AddressOf imprimerPage
        doc.Print()
        Return lignesAImprimer.Count
    End Function

    Private Sub imprimerPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim y As Single = e.MarginBounds.Top
        Dim h As Single = policeImpression.GetHeight(e.Graphics)
        For Each t As String In titreImpression
            e.Graphics.DrawString(t, policeImpression, Brushes.Black, e.MarginBounds.Left, y)
            y += h
        Next
        y += h
        Dim x As Single = e.MarginBounds.Left
        For Each c As DataGridViewColumn In Columns
            If Not c.Visible Then Continue For
            e.Graphics.DrawString(c.HeaderText, policeImpression, Brushes.Black, x, y)
            x += c.Width
        Next
        y += h
        Dim n As Integer = 0
        Do While prochaineLigne < lignesAImprimer.Count AndAlso n < lignesParPageImpression
            x = e.MarginBounds.Left
            For Each c As DataGridViewColumn In Columns
                If Not c.Visible Then Continue For
                Dim v As Object = lignesAImprimer(prochaineLigne).Cells(c.Index).Value
                e.Graphics.DrawString(If(v Is Nothing, "", v.ToString()), policeImpression, Brushes.Black, New RectangleF(x, y, c.Width, h))
                x += c.Width
            Next
            y += h
            n += 1
            prochaineLigne += 1
        Loop
        e.HasMorePages = prochaineLigne < lignesAImprimer.Count
    End Sub

End Class
