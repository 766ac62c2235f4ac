Option Strict Off
Option Explicit On
''' <summary>
''' Message avec une case à cocher (« Ne plus afficher ce message ») : rend l'état de la case.
''' </summary>
Public Class MsgBoxCheckboxFrm

    Public Shared Function MsgBoxCheckbox(ByVal Titre As String, ByVal Message As String, ByVal LibelleCase As String) As Boolean
        Using f As New MsgBoxCheckboxFrm
            f.Text = If(Titre = "", "Teltarex", Titre)
            f.LMessage.Text = Message
            f.CheckBox1.Text = LibelleCase
            f.ShowDialog()
            Return f.CheckBox1.Checked
        End Using
    End Function

End Class
