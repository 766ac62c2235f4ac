' Shows a modal dialog that asks where to send a document by secure health mail, its document type
' and whether a read receipt is wanted. recupererDestinataireMsSante builds the dialog, sets the
' proposed address, preselects the type through forcerTypeDocument and shows it. Shown copies
' destinataire into the text box, and FormClosing copies the choices back into the public fields.
' The document types are loaded into structures_publiques_generales.typesDoc when a dialog finds
' them absent, and later dialogs reuse them.
Option Compare Text

''' <summary>
''' Who a document goes to by the secure health mail (addresses separated by commas), its type
''' (DMP document types) and whether a read receipt is asked for. destinataire is "" when the
''' user cancelled.
''' </summary>
Public Class destinataireMsSante
    Inherits Form

    Public destinataire As String = ""
    Public accuseReception As Boolean = False
    Public typeDocRole As New DMPLibrary.VIHF.Role("", "")

    Public tbDestinataire As New TextBox With {.Location = New Point(12, 28), .Width = 420}
    Public cbTypeDocument As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 76), .Width = 420}
    Public cbAccuseReception As New CheckBox With {.Text = "Accusé de réception", .Location = New Point(12, 108), .AutoSize = True}

    Public Sub New()
        Text = "Envoi MSSanté"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(444, 176)
        Controls.Add(New Label With {.Text = "Destinataire(s)", .Location = New Point(12, 8), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Type de document", .Location = New Point(12, 56), .AutoSize = True})
        ' The types are read only when not yet loaded and the DMP library exists; a failed load is
        ' only logged, so the list stays empty and the next dialog tries again.
        If structures_publiques_generales.typesDoc Is Nothing AndAlso Structures_publiques_services.teleservices_lib_dmp IsNot Nothing Then
            Try
                structures_publiques_generales.typesDoc = Structures_publiques_services.teleservices_lib_dmp.chargerTable("JDV_J66-TypeCode-DMP.xml")
            Catch ex As Exception
                interneTeleservice.Log("destinataireMsSante : " & ex.Message)
            End Try
        End If
        If structures_publiques_generales.typesDoc IsNot Nothing Then
            cbTypeDocument.FormattingEnabled = True
            ' Format shows each Role's displayName while the items stay Role objects, which
            ' forcerTypeDocument and FormClosing cast back.
            AddHandler cbTypeDocument.Format, Sub(s, ev) ev.Value = CType(ev.ListItem, DMPLibrary.VIHF.Role).displayName
            cbTypeDocument.Items.AddRange(structures_publiques_generales.typesDoc)
        End If
        Dim ok As New Button With {.Text = "Envoyer", .DialogResult = DialogResult.OK, .Location = New Point(12, 140), .Width = 96}
        Dim annuler As New Button With {.Text = "Annuler", .DialogResult = DialogResult.Cancel, .Location = New Point(336, 140), .Width = 96}
        Controls.AddRange({tbDestinataire, cbTypeDocument, cbAccuseReception, ok, annuler})
        AcceptButton = ok : CancelButton = annuler
    End Sub

    ''' <summary>
    ''' Chooses the document type of that code; modifiable False leaves the user no other choice.
    ''' </summary>
    Public Sub forcerTypeDocument(ByVal code As String, ByVal modifiable As Boolean)
        For i As Integer = 0 To cbTypeDocument.Items.Count - 1
            ' There is no Exit For, so with duplicate codes the last match is selected; an unknown
            ' code leaves SelectedIndex at -1 on a new dialog.
            If CType(cbTypeDocument.Items(i), DMPLibrary.VIHF.Role).code = code Then cbTypeDocument.SelectedIndex = i
        Next
        ' The list stays enabled when the code was not found, even if modifiable is False, so a
        ' type can still be chosen.
        cbTypeDocument.Enabled = modifiable OrElse cbTypeDocument.SelectedIndex < 0
    End Sub

    Private Sub destinataireMsSante_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' This is done at Shown rather than in the constructor because the caller assigns
        ' destinataire only after constructing the dialog.
        tbDestinataire.Text = destinataire
    End Sub

    Private Sub destinataireMsSante_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Escape or the close box gives Cancel, and the empty destinataire is how the caller sees
        ' the refusal.
        If DialogResult <> DialogResult.OK Then
            destinataire = ""
            Exit Sub
        End If
        destinataire = Trim(tbDestinataire.Text)
        accuseReception = cbAccuseReception.Checked
        ' With no selection, typeDocRole keeps its empty Role("", "").
        If cbTypeDocument.SelectedItem IsNot Nothing Then typeDocRole = CType(cbTypeDocument.SelectedItem, DMPLibrary.VIHF.Role)
    End Sub

    ''' <summary>
    ''' Asks who a document of type codeType goes to (destinataireParDefaut proposed); Nothing when
    ''' the user cancelled or gave no address.
    ''' </summary>
    Public Shared Function recupererDestinataireMsSante(ByVal codeType As String, ByVal typeModifiable As Boolean, ByVal destinataireParDefaut As String) As destinataireMsSante
        Dim dialogue As New destinataireMsSante()
        dialogue.destinataire = destinataireParDefaut
        dialogue.forcerTypeDocument(codeType, typeModifiable)
        dialogue.ShowDialog()
        ' OK with a blank address also returns Nothing, since FormClosing trims it to "".
        If dialogue.destinataire.Length = 0 Then Return Nothing
        Return dialogue
    End Function
End Class
