''' <summary>
''' Liste déroulante dessinée par le programme : la liste dépliée s'élargit au plus long
''' libellé, pour les libellés plus longs que la zone (mentions spéciales, codes CIM).
''' </summary>
Public Class AdvancedCombobox
    Inherits ComboBox

    Public Sub New()
        MyBase.New()
        DrawMode = DrawMode.OwnerDrawFixed
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        If e.Index >= 0 Then
            Using b As New SolidBrush(If((e.State And DrawItemState.Selected) <> 0, SystemColors.HighlightText, ForeColor))
                e.Graphics.DrawString(GetItemText(Items(e.Index)), Font, b, e.Bounds.Left + 1, e.Bounds.Top + 1)
            End Using
        End If
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub

    Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
        Dim largeur As Integer = Width
        Using g As Graphics = CreateGraphics()
            For Each item As Object In Items
                largeur = Math.Max(largeur, CInt(g.MeasureString(GetItemText(item), Font).Width) + SystemInformation.VerticalScrollBarWidth + 4)
            Next
        End Using
        DropDownWidth = largeur
        MyBase.OnDropDown(e)
    End Sub

End Class
