' Handles the HAS search window: loading initializes the embedded HAS control, and printing is
' passed to that control. A search runs the lookup for the current patient's number, enables
' printing only when the control returned text, and appends that text to a timestamped file in the
' search directory.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class RechercheHas
#Region "Fenêtre_HAS"
    Private Sub imprime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imprime.Click
        HasUserControl1.imprime()
    End Sub
    Private Sub rechercher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rechercher.Click
        HasUserControl1.RechercheHasNumPatient(False, patient.NumPatient)
        imprime.Enabled = HasUserControl1.TexteHas.Text <> ""
        Cursor = System.Windows.Forms.Cursors.Default
        Dim n As Integer
        n = FreeFile()
        BasFichier.CreeRepertoire(RepertoireRecherche)
        ' The name carries the date and time to the second, so each search normally writes its own
        ' file, and Append mode creates it when absent.
        FileOpen(n, RepertoireRecherche & "Multicritere Has " & VB6.Format(Now, "yyyymmdd hhmmss") & ".txt", OpenMode.Append)
        PrintLine(n, HasUserControl1.TexteHas.Text)
        FileClose(n)
    End Sub

    Private Sub RechercheHas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HasUserControl1.initControle(True)
    End Sub
#End Region
End Class
