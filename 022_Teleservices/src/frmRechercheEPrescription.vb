' Lists, once the window is shown, the prescriptions returned by the search, keeping their numbers
' in a list parallel to the list box. The one picked by button or double click is opened through
' ouvrirEPrescription with the shared loading callback.
Option Compare Text

''' <summary>
''' The electronic prescriptions of the patient whose card was read, as the service lists them;
''' the one chosen is opened and handed to the screen that set chargerEPrescriptionFrmMethode.
''' </summary>
Public Class frmRechercheEPrescription
    Inherits Form

    Public Shared chargerEPrescriptionFrmMethode As ePrescription.chargerEPrescriptionDelegue = Nothing
    Public lbPrescriptions As New ListBox With {.Location = New Point(12, 12), .Size = New Size(420, 200)}
    ''' <summary>
    ''' Item i of lbPrescriptions is numeros(i); both are filled together, in the same order.
    ''' </summary>
    Private numeros As New List(Of String)

    Public Sub New()
        Text = "Recherche d'ePrescriptions"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(444, 262)
        Dim ok As New Button With {.Text = "Ouvrir", .Location = New Point(12, 224), .Width = 96}
        Dim annuler As New Button With {.Text = "Fermer", .DialogResult = DialogResult.Cancel, .Location = New Point(336, 224), .Width = 96}
        Dim ouvrir As EventHandler = Sub()
                                         ' SelectedIndex is -1 when nothing is selected. The form
                                         ' closes only when ouvrirEPrescription returns True, so a
                                         ' failed opening leaves the list on screen.
                                         If lbPrescriptions.SelectedIndex >= 0 AndAlso ePrescription.ouvrirEPrescription(numeros(lbPrescriptions.SelectedIndex), chargerEPrescriptionFrmMethode) Then Close()
                                     End Sub
        AddHandler ok.Click, ouvrir
        AddHandler lbPrescriptions.DoubleClick, ouvrir
        Controls.Add(lbPrescriptions) : Controls.Add(ok) : Controls.Add(annuler)
        AcceptButton = ok : CancelButton = annuler
    End Sub

    ''' <summary>
    ''' The search runs here rather than in the constructor so that the window is on screen first.
    ''' It runs on the UI thread, which waits until the service answers.
    ''' </summary>
    Private Sub frmRechercheEPrescription_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor = Cursors.WaitCursor
        Dim liste = ePrescription.rechercherEPrescriptions("")
        Cursor = Cursors.Default
        If liste Is Nothing Then
            MsgBox("Le service ePrescription n'a pas répondu", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        For Each p In liste
            numeros.Add(p.PRESCRIPTION.Numero)
            lbPrescriptions.Items.Add(p.PRESCRIPTION.Date.ToString("dd/MM/yyyy") & "  " & p.PRESCRIPTION.Type & "  " & p.PRESCRIPTION.Numero)
        Next
    End Sub
End Class
