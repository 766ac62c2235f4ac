' Lets the user pick mail or SMS, enter the address or mobile number twice, and ask the DMP
' service to create the patient's access on that channel. Changing the channel relabels both boxes
' and prefills them from email or telMobile. Sending checks the channel, the patient identifier
' and the confirmation before calling the service.
Imports DAO
Imports DMPLibrary

Public Class frmCreerAccesDMP

    Private Sub bt_fermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_fermer.Click
        Me.Close()
    End Sub

    Private Sub btEnvoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEnvoyer.Click
        ' Without a selected channel no OTP type can be chosen, so the click does nothing.
        If rbAccesMail.Checked = False And rbAccesTel.Checked = False Then Exit Sub

        ' The check stops only when both dmp.insc and nir are empty; either one alone lets the
        ' request go ahead.
        If dmp.insc.Length = 0 And (nir.Length = 0) Then
            MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
            Exit Sub

        End If

        If tbMailSms.Text <> tbConfirmer.Text Then
            MsgBox("La confirmation ne correspond pas à la saisie")
            Exit Sub
        End If

        Dim creationPatient As New ServicesDMP.CreationPatient()
        ' The request gets the shared DMP fields first; the access call then adds the channel and
        ' the address typed by the user.
        dmp.fillStandardFields(creationPatient)


        If rbAccesMail.Checked = True Then
            creationPatient.creerAccesPatient(True, DMPLibrary.PatientsSpecificService.otpChannelTypeEnum.MAIL, tbMailSms.Text)
        Else
            creationPatient.creerAccesPatient(True, DMPLibrary.PatientsSpecificService.otpChannelTypeEnum.SMS, tbMailSms.Text)
        End If

    End Sub

    Private Sub frmAjoutAutorisation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rbAccesMail.Checked = True
    End Sub

    Private Sub rbAccesMail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAccesMail.CheckedChanged
        If rbAccesMail.Checked = True Then
            lblMailSms.Text = "Adresse Mail : "
            ' Setting tbMailSms fires its TextChanged handler, which clears tbConfirmer. The
            ' confirmation must therefore be assigned after it, or the prefilled value would be
            ' wiped.
            tbMailSms.Text = email

            lblConfirmer.Text = "Confirmer Mail : "
            tbConfirmer.Text = email

        Else
            lblMailSms.Text = "Tél Portable : "
            tbMailSms.Text = telMobile

            lblConfirmer.Text = "Confirmer Tél : "
            tbConfirmer.Text = telMobile
        End If

    End Sub

    Private Sub tbConfirmer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbConfirmer.KeyDown
        ' Blocking Ctrl+V forces the user to type the confirmation instead of copying it from the
        ' first box.
        If e.Control = True And e.KeyCode = Keys.V Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub tbConfirmer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbConfirmer.TextChanged

    End Sub

    Private Sub tbMailSms_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMailSms.TextChanged
        tbConfirmer.Text = ""
    End Sub
End Class
