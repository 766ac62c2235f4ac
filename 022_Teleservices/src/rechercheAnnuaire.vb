' Lets the user look up a practitioner in the health directory and pick one. The caller may preset
' nomMedecin and prenomMedecin before showing the form; on Shown they fill the two boxes and, if a
' name was given, a search runs at once. Each search replaces resultats with what
' ePrescription.rechercherAnnuaire returns and lists one row per entry in the same order, so a
' selected row index is also an index into resultats. Choosing a row stores that entry in
' infosMedecin and closes the form; closing any other way leaves infosMedecin as it was.
Option Compare Text

''' <summary>
''' Searches the health directory by name and first name; infosMedecin is the practitioner chosen
''' (Nothing when none was).
''' </summary>
Public Class rechercheAnnuaire
    Inherits Form

    Public nomMedecin As String = ""
    Public prenomMedecin As String = ""
    Public infosMedecin As CDAReader.annuaireSante = Nothing

    Public tbNom As New TextBox With {.Location = New Point(12, 28), .Width = 180}
    Public tbPrenom As New TextBox With {.Location = New Point(200, 28), .Width = 150}
    Public lvResultats As New ListView With {.Location = New Point(12, 60), .Size = New Size(600, 260), .View = View.Details, .FullRowSelect = True, .MultiSelect = False}
    Private resultats As New List(Of CDAReader.annuaireSante)

    Public Sub New()
        Text = "Annuaire santé"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(624, 366)
        Controls.Add(New Label With {.Text = "Nom", .Location = New Point(12, 8), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Prénom", .Location = New Point(200, 8), .AutoSize = True})
        For Each colonne As String In {"Nom", "Prénom", "Adresse", "CP", "Ville", "Identifiant"}
            lvResultats.Columns.Add(colonne, 96)
        Next
        Dim rechercher As New Button With {.Text = "Rechercher", .Location = New Point(360, 26), .Width = 96}
        Dim ok As New Button With {.Text = "Choisir", .Location = New Point(12, 330), .Width = 96}
        Dim annuler As New Button With {.Text = "Fermer", .DialogResult = DialogResult.Cancel, .Location = New Point(516, 330), .Width = 96}
        AddHandler rechercher.Click, AddressOf rechercher_Click
        Dim choisir As EventHandler = Sub()
                                          ' Without a selection the click or double-click does
                                          ' nothing and the form stays open.
                                          If lvResultats.SelectedIndices.Count = 0 Then Exit Sub
                                          infosMedecin = resultats(lvResultats.SelectedIndices(0))
                                          Close()
                                      End Sub
        AddHandler ok.Click, choisir
        AddHandler lvResultats.DoubleClick, choisir
        Controls.AddRange({tbNom, tbPrenom, rechercher, lvResultats, ok, annuler})
        ' Enter starts a search rather than a choice, and Escape closes the form through the
        ' Cancel result of the Fermer button.
        AcceptButton = rechercher : CancelButton = annuler
    End Sub

    Private Sub rechercheAnnuaire_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        tbNom.Text = nomMedecin
        tbPrenom.Text = prenomMedecin
        ' Done here rather than in New, since the caller can only set the two fields once the form
        ' has been constructed.
        If nomMedecin.Length > 0 Then rechercher_Click(Nothing, Nothing)
    End Sub

    Private Sub rechercher_Click(sender As Object, e As EventArgs)
        ' A blank name leaves the previous results listed, while the first name may be empty.
        If Trim(tbNom.Text).Length = 0 Then Exit Sub
        Cursor = Cursors.WaitCursor
        resultats = ePrescription.rechercherAnnuaire(tbNom.Text, tbPrenom.Text)
        lvResultats.Items.Clear()
        For Each ps As CDAReader.annuaireSante In resultats
            lvResultats.Items.Add(New ListViewItem({ps.nom, ps.prenom, ps.adresse, ps.cp, ps.ville, ps.IdentificationNationalePP}))
        Next
        Cursor = Cursors.Default
    End Sub
End Class
