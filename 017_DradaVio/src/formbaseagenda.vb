' Dialog for a database path and an update flag. On load it fills the text box from frmbacurdb and
' the checkbox from majbase. Command4 browses for a file, and Command1 stores the path in
' frmbacurdb and the flag in FMagenda.majbase, then closes.
Option Compare Text
Friend Class formbaseagenda
    Inherits System.Windows.Forms.Form
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        frmbacurdb = Text1.Text
        ' The checkbox is the inverse of the flag: checked stores False, unchecked stores True.
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            FMagenda.majbase = False
        Else
            FMagenda.majbase = True
        End If
        Me.Close()
    End Sub
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        cd1Open.FileName = Text1.Text
        cd1Open.ShowDialog()
        ' An empty file name leaves the text box unchanged.
        If cd1Open.FileName <> "" Then Text1.Text = cd1Open.FileName
    End Sub
    Private Sub formbaseagenda_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'base de données
        Text1.Text = frmbacurdb
        If majbase Then
            Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            Check1.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub
End Class
