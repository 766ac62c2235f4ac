''' <summary>
''' Draws each item itself: the item's background is filled with the colour at the same index in
''' couleurs, falling back to LightYellow past the list's end, and its text is written in the
''' control's ForeColor.
''' </summary>
Public Class ColoredCombobox
    Inherits ComboBox

    Public couleurs As New List(Of System.Drawing.Color)

    Public Sub New()
        MyBase.New()
        ' DrawItem is only raised once the control is owner-drawn, so without this the colours
        ' would never appear.
        Me.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
    End Sub

    Private Sub ColoredCombobox_DrawItem(sender As Object, e As DrawItemEventArgs) Handles Me.DrawItem
        If e.Index < 0 Then Exit Sub
        Dim Couleur As Color = Color.LightYellow
        If e.Index < couleurs.Count Then
            Couleur = couleurs(e.Index)
        End If

        ' draw box
        Using fond As New SolidBrush(Couleur)
            e.Graphics.FillRectangle(fond, e.Bounds)
        End Using

        ' draw text 
        Using texte As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(Me.Items.Item(e.Index).ToString(), Me.Font, texte, e.Bounds.Left + 1, e.Bounds.Top + 1)
        End Using
    End Sub

End Class
