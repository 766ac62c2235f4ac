Option Compare Text

''' <summary>
''' History of the reimbursements of the beneficiary (service HR of the health insurance), asked
''' with the Vitale card or with the app card (avecAPCV).
''' </summary>
Public Class HRForm
    Inherits Form

    Public avecAPCV As Boolean = False
    Public ReadOnly liste As New ListView With {.View = View.Details, .Dock = DockStyle.Fill, .FullRowSelect = True}

    Public Sub New()
        Text = "Historique des remboursements"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(640, 400)
        liste.Columns.Add("Date", 100)
        liste.Columns.Add("Acte", 120)
        liste.Columns.Add("Professionnel", 260)
        liste.Columns.Add("Montant", 100)
        Controls.Add(liste)
    End Sub
End Class
