' Reads an ePrescription number typed by the user, trims it and opens it through
' ouvrirEPrescription, closing only when that returns True.
Option Compare Text

''' <summary>
''' Opens an electronic prescription by its number and hands it to the screen that set
''' chargerEPrescriptionFrmMethode.
''' </summary>
Public Class frmTestEPrescription
    Inherits Form

    ''' <summary>
    ''' This field is Shared and separate from the field of the same name on the search form, so
    ''' each form's callback is set on its own.
    ''' </summary>
    Public Shared chargerEPrescriptionFrmMethode As ePrescription.chargerEPrescriptionDelegue = Nothing
    Public typePrescription As String = ""
    ''' <summary>
    ''' MaxLength limits a typed number to at most 18 characters.
    ''' </summary>
    Public tbNumero As New TextBox With {.Width = 200, .Location = New Point(12, 32), .MaxLength = 18}

    Public Sub New()
        Text = "ePrescription"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(330, 100)
        Controls.Add(New Label With {.Text = "N° de l'ePrescription", .Location = New Point(12, 10), .AutoSize = True})
        Controls.Add(tbNumero)
        Dim ok As New Button With {.Text = "Ouvrir", .Location = New Point(12, 64), .Width = 96}
        Dim annuler As New Button With {.Text = "Fermer", .DialogResult = DialogResult.Cancel, .Location = New Point(222, 64), .Width = 96}
        AddHandler ok.Click, Sub()
                                 ' Trim drops spaces pasted around the number, and a failed
                                 ' opening keeps the dialog up for another try.
                                 If ePrescription.ouvrirEPrescription(Trim(tbNumero.Text), chargerEPrescriptionFrmMethode) Then Close()
                             End Sub
        Controls.Add(ok) : Controls.Add(annuler)
        AcceptButton = ok : CancelButton = annuler
    End Sub
End Class
