''' <summary>
''' Liste à saisie directe : les lettres tapées à la suite (moins d'une seconde d'écart)
''' amènent sur le premier élément qui commence par elles.
''' </summary>
Public Class ListBoxTypeAhead
    Inherits ListBox

    Private saisie As String = ""
    Private derniereTouche As Date = Date.MinValue

    ' Le clic donne le clavier à la liste, comme sous Windows (Mono le laisse au contrôle d'avant).
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Focus()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        If e.Handled OrElse Char.IsControl(e.KeyChar) Then Exit Sub
        If (Now - derniereTouche).TotalMilliseconds > 1000 Then saisie = ""
        derniereTouche = Now
        saisie &= e.KeyChar
        Dim i As Integer = FindString(saisie)
        If i = ListBox.NoMatches Then Exit Sub
        If SelectionMode = SelectionMode.One Then
            SelectedIndex = i
        Else
            ' En sélection multiple, la sélection reste celle de l'utilisateur.
            TopIndex = i
        End If
        e.Handled = True
    End Sub

End Class
