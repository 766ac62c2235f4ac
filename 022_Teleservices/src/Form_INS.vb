' Shows the identity traits for an INSi call and the identity document seen, and writes the edited
' traits back when the dialog is accepted. The constructor lays out one label and control per row,
' then fills the boxes from traits (editable) or else from individu (read-only). The first names
' are not taken from traits but from the shared INSservice.prenoms, which OnFormClosing
' overwrites. The caller reads Combo_Doc after the dialog closes.
Option Compare Text

''' <summary>
''' Before a call to the INSi service: the identity traits to search with (mode "interrogation",
''' editable) or the stored identity to check (mode "verification"), and the identity document
''' the practitioner has seen (Combo_Doc). OK runs the call.
''' </summary>
Public Class Form_INS
    Inherits Form

    Public Combo_Doc As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 260}
    Private ReadOnly tNom As New TextBox With {.Width = 260}
    Private ReadOnly tPrenoms As New TextBox With {.Width = 260}
    Private ReadOnly tSexe As New TextBox With {.Width = 40}
    Private ReadOnly tDateNaissance As New TextBox With {.Width = 100}
    Private ReadOnly tLieuNaissance As New TextBox With {.Width = 100}
    Private ReadOnly traits As ServiceICIR.TraitsDIdentite1
    Private ReadOnly individu As ServiceIDIR.Individu

    ''' <summary>
    ''' The order matters: Form_INS_CHOIX.getNiveauDoc gives trust 3 to indexes 0 to 2 and 6 of this
    ''' list and 1 to the others.
    ''' </summary>
    Public Shared ReadOnly DocumentsIdentite As String() = {"Passeport", "Carte d'identité", "Titre de séjour", "Livret de famille", "Extrait d'acte de naissance", "Acte de naissance", "Carte d'identité européenne"}

    Public Sub New(ByVal traits As ServiceICIR.TraitsDIdentite1, ByVal mode As String, ByVal individu As ServiceIDIR.Individu)
        Me.traits = traits
        Me.individu = individu
        ' The mode only picks the title, and any value other than "verification" gives the search
        ' title.
        Text = If(mode = "verification", "Vérification de l'INS", "Recherche de l'INS")
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(420, 250)
        Combo_Doc.Items.AddRange(DocumentsIdentite)
        Dim y As Integer = 12
        ' The six rows start at y = 12, 30 apart, so the last sits at 162 and y ends at 192, which
        ' places the buttons at 202.
        For Each ligne In {Tuple.Create("Nom de naissance", CType(tNom, Control)), Tuple.Create("Prénom(s)", CType(tPrenoms, Control)), Tuple.Create("Sexe", CType(tSexe, Control)), Tuple.Create("Date de naissance", CType(tDateNaissance, Control)), Tuple.Create("Lieu de naissance", CType(tLieuNaissance, Control)), Tuple.Create("Justificatif d'identité", CType(Combo_Doc, Control))}
            Controls.Add(New Label With {.Text = ligne.Item1, .Location = New Point(12, y + 3), .AutoSize = True})
            ligne.Item2.Location = New Point(140, y)
            Controls.Add(ligne.Item2)
            y += 30
        Next
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(230, y + 10)}
        Dim annuler As New Button With {.Text = "Annuler", .DialogResult = DialogResult.Cancel, .Location = New Point(320, y + 10)}
        Controls.Add(ok) : Controls.Add(annuler)
        AcceptButton = ok : CancelButton = annuler
        ' traits wins when both are given; with neither, the boxes stay empty.
        If traits IsNot Nothing Then
            tNom.Text = traits.NomNaissance
            ' Joined with spaces, so the split on closing gives back the same list.
            If INSservice.prenoms IsNot Nothing Then tPrenoms.Text = Join(INSservice.prenoms, " ")
            tSexe.Text = traits.Sexe
            tDateNaissance.Text = traits.DateNaissance
            tLieuNaissance.Text = traits.LieuNaissance
        ElseIf individu IsNot Nothing Then
            tNom.Text = individu.TraitsIdentiteIndividu.NomNaissance
            tPrenoms.Text = individu.TraitsIdentiteIndividu.ListePrenom
            tSexe.Text = individu.TraitsIdentiteIndividu.Sexe
            tDateNaissance.Text = individu.TraitsIdentiteIndividu.DateNaissance
            tLieuNaissance.Text = individu.TraitsIdentiteIndividu.LieuNaissance
            For Each t As TextBox In {tNom, tPrenoms, tSexe, tDateNaissance, tLieuNaissance}
                t.ReadOnly = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' On OK, the traits typed are those of the search, the first names one by one.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' Without traits nothing is written back, even on OK, so the read-only verification mode
        ' changes nothing.
        If DialogResult = DialogResult.OK AndAlso traits IsNot Nothing Then
            traits.NomNaissance = Trim(tNom.Text)
            traits.Sexe = Trim(tSexe.Text)
            traits.DateNaissance = Trim(tDateNaissance.Text)
            traits.LieuNaissance = Trim(tLieuNaissance.Text)
            ' Repeated or trailing spaces make no empty names: "Jean  Marie " gives {"Jean",
            ' "Marie"}, and an empty box gives an empty array, not Nothing.
            INSservice.prenoms = Trim(tPrenoms.Text).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        End If
        MyBase.OnFormClosing(e)
    End Sub
End Class
