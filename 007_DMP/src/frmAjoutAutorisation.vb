Option Compare Text
Imports DMPLibrary.ServicesDMP
Imports System.IO
Imports DMPLibrary

Public Class frmAjoutAutorisation
    Public infosdmp As DMPLibrary.ServicesDMP.CreationPatient.tInfosDMP
    Private Sub bt_fermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_fermer.Click
        Me.Close()
    End Sub
    Private Sub btEnvoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEnvoyer.Click

        '' Est ce qu' on a un INS patient ?
        If (dmp.insc.Length = 0 And nir.Length = 0) Then
            MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
            Exit Sub
        End If

        If (infosdmp Is Nothing) Then
            MsgBox("Les informations du DMP patient n'ont pas pu être chargées")
            Exit Sub
        End If

        Dim readSet As New SetAuthorization

        FillStandardFields(readSet)

        Try
            Dim choixUtilisateur As DMPLibrary.HabilitationService.actionType
            ' Emergency access sends the authorisation in break-glass mode with the typed reason;
            ' neither button checked sends interdiction.
            If (rbAutorisationAcces.Checked) Then
                choixUtilisateur = DMPLibrary.HabilitationService.actionType.[autorisation]
            ElseIf (rbBrisDeGlace.Checked) Then
                choixUtilisateur = DMPLibrary.HabilitationService.actionType.[autorisation]
                readSet.purposeOfUseDMP = DMPLibrary.VIHF.tPurposeOfUse.EMERGENCY
                readSet.modeAccesRaison = tbBrisDeGlace.Text
            Else
                choixUtilisateur = DMPLibrary.HabilitationService.actionType.[interdiction]
            End If


            ' This reuses infosdmp loaded when the form opened.
            If (readSet.launchExample(True, choixUtilisateur, infosdmp.autorisationMedecinTraitant, False)) Then
                MessageBox.Show("Autorisation modifiée avec Succès")
            End If

        Catch ex As IOException
            MsgBox("Erreur lors de l'enregistrement de l'autorisation : " & ex.Message)
        End Try


    End Sub

    Private Sub frmAjoutAutorisation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Est ce qu' on a un INS patient ?
        If (dmp.insc.Length = 0 And nir.Length = 0) Then
            MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
            Exit Sub
        End If

        Dim getServInfo As New CreationPatient

        FillStandardFields(getServInfo)

        Try
            ' Stored on the form so the send step can pass its autorisationMedecinTraitant. If
            ' anything here throws, the heading keeps its designer text.
            infosdmp = getServInfo.getInfosPatient(True)
            Dim titre = "Mme"
            ' Option Compare Text makes this case-insensitive, so "m" also gives "M."; any other
            ' value gives "Mme".
            If (structures_publiques_dmp.sexe = "M") Then
                titre = "M."
            End If
            GroupBox1.Text = "Confirmez-vous que " & titre & " " & structures_publiques_dmp.nom & " (ou son représentant légal) vous autorise à accéder à son DMP ?"
        Catch ex As Exception
            MsgBox("Erreur lors de la récupération des informations du DMP patient : " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The reason label and box are shown only while emergency access is selected.
    ''' </summary>
    Private Sub rbBrisDeGlace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBrisDeGlace.CheckedChanged
        If (rbBrisDeGlace.Checked) Then
            lblBrisDeGlace.Visible = True
            tbBrisDeGlace.Visible = True
        Else
            lblBrisDeGlace.Visible = False
            tbBrisDeGlace.Visible = False
        End If
    End Sub
End Class
