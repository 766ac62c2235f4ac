' Shows listePatients in a five-column details list, one row per patient. A bottom button closes
' the window as Cancel, and Escape does the same.
Option Compare Text

''' <summary>
''' The patients whose records got documents lately; the caller fills listePatients before
''' showing the window.
''' </summary>
Public Class ListeDerniersPatientsDMP
    Inherits Form

    Public listePatients As New List(Of DMPLibrary.ServicesDMP.CreationPatient.tPatientDMP)
    Private ListView1 As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}

    Public Sub New()
        Text = "Derniers patients alimentés dans le DMP"
        ClientSize = New Size(640, 400)
        Dim btFermer As New Button With {.Text = "Fermer", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.Cancel}
        Controls.Add(ListView1)
        Controls.Add(btFermer)
        CancelButton = btFermer
    End Sub

    Private Sub ListeDerniersPatientsDMP_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ListView1.Columns.Add("Nom", 150)
        ListView1.Columns.Add("Prénom", 120)
        ListView1.Columns.Add("Date de Naissance", 100)
        ListView1.Columns.Add("INS", 150)
        ListView1.Columns.Add("Dernier dépôt", 100)
        For Each p As DMPLibrary.ServicesDMP.CreationPatient.tPatientDMP In listePatients
            ' Rows keep the order of listePatients and are built only once, at Load, so patients
            ' added after the window opens do not appear. The five values follow the column order.
            ListView1.Items.Add(New ListViewItem(New String() {p.nom, p.prenom, p.dateNaissance, p.ins, p.dateDepot}))
        Next
    End Sub
End Class
