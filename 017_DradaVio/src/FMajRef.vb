' Centres the form when it loads, and swaps Image1 for a logo from resources when argLogiciel
' matches TELTAREX.
Option Compare Text

Friend Class fMajRef

    Private Sub fMajRef_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        fcOutils.CenterForm(Me)

        ' Option Compare Text makes this match case-insensitive.
        If argLogiciel = "TELTAREX" Then
            Image1.Image = My.Resources.Teltarex_logo_couleur
        End If

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
