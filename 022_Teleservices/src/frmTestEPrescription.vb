Option Compare Text

''' <summary>
''' Opens an electronic prescription by its number (typed or read from its QR code) and hands it
''' to the screen that set chargerEPrescriptionFrmMethode.
''' </summary>
Public Class frmTestEPrescription
    Inherits Form

    Public Shared chargerEPrescriptionFrmMethode As ePrescription.chargerEPrescriptionDelegue = Nothing
    Public typePrescription As String = ""
    Public tbNumero As New TextBox With {.Width = 200, .Location = New Point(12, 32), .MaxLength = 18}

    Public Sub New()
        Text = "ePrescription"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False : MaximizeBox = False
        ClientSize = New Size(330, 100)
        Controls.Add(New Label With {.Text = "N° de l'ePrescription", .Location = New Point(12, 10), .AutoSize = True})
        Controls.Add(tbNumero)
        Dim qr As New Button With {.Text = "QR code", .Location = New Point(222, 30), .Width = 96}
        Dim ok As New Button With {.Text = "Ouvrir", .Location = New Point(12, 64), .Width = 96}
        Dim annuler As New Button With {.Text = "Fermer", .DialogResult = DialogResult.Cancel, .Location = New Point(222, 64), .Width = 96}
        AddHandler qr.Click, Sub()
                                 Dim lecteur As New frmLectQrCode(frmLectQrCode.typeLecture.ePrescription)
                                 lecteur.ShowDialog()
                                 If lecteur.idPresc.Length = 18 Then tbNumero.Text = lecteur.idPresc
                             End Sub
        AddHandler ok.Click, Sub()
                                 If ePrescription.ouvrirEPrescription(Trim(tbNumero.Text), chargerEPrescriptionFrmMethode) Then Close()
                             End Sub
        Controls.AddRange({qr, ok, annuler})
        AcceptButton = ok : CancelButton = annuler
    End Sub
End Class
