Public Class frmDocument
    'Descriptif
    'Fenêtre traitant du document.
    'Il y a d'un coté, la transmission du typage du document vers la couche intermédiaire, vers le service web,
    'puis vers le service DMP, seul celui-ci peut répondre de la justesse de l'information renvoyée.
    'De l'autre, il y a le stockage très provisoire du document dans la base du SI,
    'le changement d'état de celui-ci, et la reprise pour d'autres opérations (mise à jour ... ).

    Public documentPath As String = ""
    Public raisonBrisDeGlace As String = ""

    ''' <summary>
    ''' This reads dmp.etatDmp, so call it after verifierDocumentBdd, as Load and btUpdate do.
    ''' </summary>
    Sub majLblEtatDocument()
        lblEtatDocument.Text = "Etat Document : "
        lblEtatDocument.Text = lblEtatDocument.Text & Teleservices.Structures_publiques_services.teleservices_lib_dmp.getLibelleEtat(dmp.etatDmp)
    End Sub

    'Lance la requête de mise à jour du statut du document.
    Private Sub updateBt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles updateBt.Click

        If dmp.recupererINSC() = False Then
            Exit Sub
        End If

        majStatutDocumentDmp_Interne(tbDocument.Text, txtBase.Text, txtDoc.Text, Me.cbBrisDeGlace.Checked, raisonBrisDeGlace, Me)
    End Sub

    'Determine si le patient est présent dans le DMP
    Private Sub btEnvoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEnvoyer.Click

        'on test si le nouveau patient est présent sur le DMP
        If dmp.estNouveauPatientDansDMP() Then
            ' This flag is set before the INSC check, so it changes even when the send stops
            ' there.
            dmp.estNouveauPatient = True
        Else
            dmp.estNouveauPatient = False
        End If

        If dmp.recupererINSC() = False Then
            Exit Sub
        End If

        envoyerDocumentDMP_Interne("", tbDocument.Text, txtBase.Text, txtDoc.Text, Me.cbBrisDeGlace.Checked, raisonBrisDeGlace, "")
    End Sub

    Private Sub frmDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtBase.Text = dmp.getDMPParameter("idTableDocument")
        txtDoc.Text = dmp.getDMPParameter("idDocumentDansTable")


        ' The stored table code must be a whole number, since CInt throws on empty or non-numeric
        ' text.
        dmp.verifierDocumentBdd(CInt(txtBase.Text), Me.txtDoc.Text)
        majLblEtatDocument()
    End Sub

    'Renvoi le chemin du document à publier
    Private Sub btDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDocument.Click
        OpenFileDialog1.ShowDialog()
        ' The dialog result is not checked, so on Cancel the box keeps the dialog's last FileName.
        documentPath = OpenFileDialog1.FileName
        tbDocument.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        ' These keys are saved first, so the next Load restores what was typed here.
        dmp.setDMPParameter("document", Me.tbDocument.Text)
        dmp.setDMPParameter("idTableDocument", Me.txtBase.Text)
        dmp.setDMPParameter("idDocumentDansTable", txtDoc.Text)
        dmp.verifierDocumentBdd(CInt(txtBase.Text), txtDoc.Text)
        If dmp.recupererINSC() = False Then
            Exit Sub
        End If
        majLblEtatDocument()
    End Sub

    Private Sub cbBrisDeGlace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBrisDeGlace.CheckedChanged
        If Me.cbBrisDeGlace.Checked = True Then
            ' InputBox returns an empty string on Cancel. Unchecking keeps the last reason, but
            ' both sends pass the checkbox state along with it.
            raisonBrisDeGlace = InputBox("Raison d'Invocation du Mode Bris de Glace")
            If Trim(raisonBrisDeGlace).Length = 0 Then Me.cbBrisDeGlace.Checked = False
        End If
    End Sub

    Private Sub bt_fermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bt_fermer.Click
        'Nettoyage des ressources utilisées par le composant après sa fermeture
        MyBase.Dispose()
    End Sub
End Class
