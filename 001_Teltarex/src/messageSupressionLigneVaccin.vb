''' <summary>
''' Confirmation dialog whose caller reads result and supprDmp after it closes; only btOui sets
''' result True and copies the checkbox into supprDmp.
''' </summary>
Public Class messageSupressionLigneVaccin
    Public result As Boolean = False
    ''' <summary>
    ''' Stays True when the dialog closes any other way.
    ''' </summary>
    Public supprDmp As Boolean = True

    Private Sub btOui_Click(sender As Object, e As EventArgs) Handles btOui.Click
        result = True
        'supprDmp = vrai sauf si la case est décochée
        supprDmp = cbDmp.Checked
        Me.Close()
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        result = False
        Me.Close()
    End Sub

    Private Sub messageSupressionLigneVaccin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Focuses btOui so pressing Enter confirms.
        btOui.Select()
    End Sub
End Class
