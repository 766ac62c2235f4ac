''' <summary>
''' Cadre dessiné avec un bord simple de la couleur du texte (FlatStyle.Flat) : le cadre
''' standard ignore ForeColor pour son bord.
''' </summary>
Public Class GroupBoxStyle
    Inherits GroupBox

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If FlatStyle <> FlatStyle.Flat Then
            MyBase.OnPaint(e)
            Exit Sub
        End If
        Dim taille As SizeF = e.Graphics.MeasureString(Text, Font)
        Dim haut As Integer = CInt(taille.Height / 2)
        e.Graphics.Clear(BackColor)
        Using p As New Pen(ForeColor)
            e.Graphics.DrawRectangle(p, 0, haut, Width - 1, Height - haut - 1)
        End Using
        If Text <> "" Then
            Using fond As New SolidBrush(BackColor), b As New SolidBrush(ForeColor)
                e.Graphics.FillRectangle(fond, 6, 0, taille.Width, taille.Height)
                e.Graphics.DrawString(Text, Font, b, 6, 0)
            End Using
        End If
    End Sub

End Class
