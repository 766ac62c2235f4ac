' Shows a patient's DMP status in a dialog, using the infosdmp field, which is read during Load
' and so must be assigned before the form is shown. Load sets the status label and icon, then
' fills the authorisation and treating-doctor indicators. A closed or not-created DMP shows
' authorisation as not applicable, while other statuses take their icons and labels from the
' authorisation status and doctor flag. Clicking the status icon of a closed DMP opens
' frmCloseInfos with the same data.
Imports DMPLibrary.ServicesDMP
Imports DMPLibrary.ServicesDMP.CreationPatient


Public Class frmStatutDMP

    Public infosdmp As DMPLibrary.ServicesDMP.CreationPatient.tInfosDMP

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any status besides the three listed falls back to the closed icon, the same image Ferme
    ''' gets.
    ''' </summary>
    Public Function getImageFromStatut(ByVal statutDmp As DMPLibrary.ServicesDMP.CreationPatient.tStatutDMP) As Image

        Select Case statutDmp
            Case CreationPatient.tStatutDMP.Actif
                Return My.Resources.BoutonDMP_PSautorise20x20

            Case CreationPatient.tStatutDMP.Ferme
                Return My.Resources.BoutonDMP_ferme_20x20

            Case CreationPatient.tStatutDMP.NonCree
                Return My.Resources.BoutonDMP_nonCree20x20

            Case Else
                Return My.Resources.BoutonDMP_ferme_20x20
        End Select

    End Function

    Private Sub frmStatutDMP_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lblStatut.Text = CreationPatient.getTextFromStatut(infosdmp.statutDMP)
        imgStatut.Image = getImageFromStatut(infosdmp.statutDMP)

        ' This branch never sets lblMedecin, so that label keeps its designer text.
        If infosdmp.statutDMP = CreationPatient.tStatutDMP.Ferme Or infosdmp.statutDMP = CreationPatient.tStatutDMP.NonCree Then
            imgAutorisation.ImageLocation = "BoutonDMP_PSnonAutorise20x20.png"
            imgAutorisation.Image = My.Resources.BoutonDMP_PSnonAutorise20x20
            imgMedecinTraitant.Image = My.Resources.Invalid
            lblAutorisation.Text = "Sans Objet"
        Else
            If infosdmp.statutAutorisation = CreationPatient.tStatutAutorisation.Actif Then
                imgAutorisation.Image = My.Resources.BoutonDMP_PSautorise20x20
            Else
                imgAutorisation.Image = My.Resources.BoutonDMP_PSnonAutorise20x20
            End If

            If infosdmp.autorisationMedecinTraitant Then
                imgMedecinTraitant.Image = My.Resources.valid
                lblMedecin.Text = "Oui"
            Else
                imgMedecinTraitant.Image = My.Resources.Invalid
                lblMedecin.Text = "Non"
            End If

            lblAutorisation.Text = CreationPatient.getAutorisationText(infosdmp.statutAutorisation)

            ' The warning appears only after the labels and icons are set, and it blocks Load
            ' until dismissed.
            If infosdmp.statutAutorisation = CreationPatient.tStatutAutorisation.Supprime Then
                MessageBox.Show("L'autorisation d'accès au DMP est expiré, vos devez effectuer une nouvelle autorisation")
            End If


        End If

    End Sub

    Private Sub imgStatut_Click(sender As System.Object, e As System.EventArgs) Handles imgStatut.Click
        If infosdmp.statutDMP = CreationPatient.tStatutDMP.Ferme Then
            Dim form As frmCloseInfos = New frmCloseInfos
            form.infosdmp = infosdmp
            form.ShowDialog()
            ' A form shown with ShowDialog is not disposed on close, so it is released here.
            form.Dispose()
        End If


    End Sub

End Class
