' Lets the user confirm a patient's consent to DMP access and request attending-physician status,
' sending each choice through ServicesDMP.SetAuthorization. On load, the prompt and checkbox
' labels are built from the shared patient name and sex. Both send buttons refuse to run without a
' patient identifier. They then fill the request's standard fields through dmp, turn a checkbox
' into code 0 or 1 and call launchExample. Only the access button then refreshes the DMP document
' search.
Option Compare Text

Imports DMPLibrary

Public Class frmMajAutorisation
    Private Sub btEnvoyer_Click(sender As Object, e As EventArgs) Handles btEnvoyer.Click
        ' Stops only when both the INS-C and the NIR are empty; either identifier alone lets the
        ' call go ahead.
        If dmp.insc.Length = 0 And structures_publiques_dmp.nir.Length = 0 Then
            MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
            Exit Sub
        End If

        Dim oWebMethodCallas As New ServicesDMP.SetAuthorization
        dmp.fillStandardFields(oWebMethodCallas)
        ' Only IOException is caught; it is reported to the user.
        Try
            Dim oresultat As Integer
            If cbAutorisationAcces.Checked Then
                oresultat = 0
            Else
                oresultat = 1
            End If
            ' Passes the attending-physician checkbox and False as the last two arguments, unlike
            ' btEnvoyerMT, which always passes True, True.
            If oWebMethodCallas.launchExample(True, oresultat, cbMedecinTraitant.Checked, False) Then            ' 0 -> AJOUT = Accept

                MessageBox.Show("Autorisation modifiée avec Succès")
                ' Runs only after a successful call, so the document list reflects the new
                ' authorization.
                RechercheDocumentsDMP.rechercheDerniersDocumentsDMPAsynchrone()

            End If

        Catch ioex As System.IO.IOException
            MsgBox("Erreur lors de la modification de l'autorisation : " & ioex.Message)
        End Try

    End Sub

    Private Sub frmMajAutorisation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim civilite = "Mme"
        ' Option Compare Text makes this comparison case-insensitive, so "m" also gives "M."; any
        ' other value keeps "Mme".
        If structures_publiques_dmp.sexe = "M" Then
            civilite = "M."
        End If
        TextBox1.Text = "Confirmez-vous que " & civilite & " " & structures_publiques_dmp.nom & " (ou son représentant légal) vous autorise à accéder à son DMP ?"
        cbMedecinTraitant.Text = "M’attribuer le statut de médecin traitant pour le DMP de " & civilite & " " & structures_publiques_dmp.nom & "."

    End Sub

    Private Sub btEnvoyerMT_Click(sender As Object, e As EventArgs) Handles btEnvoyerMT.Click


        If dmp.insc.Length = 0 And structures_publiques_dmp.nir.Length = 0 Then
            MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
            Exit Sub
        End If

        Dim oWebMethodCallas As New ServicesDMP.SetAuthorization
        dmp.fillStandardFields(oWebMethodCallas)
        Try
            Dim oresultat As Integer
            If cbMedecinTraitant.Checked Then
                oresultat = 0
            Else
                oresultat = 1 'INUTILE
            End If

            If oWebMethodCallas.launchExample(True, oresultat, True, True) Then            ' 0 -> AJOUT = Accept

                MessageBox.Show("Autorisation modifiée avec Succès")

            End If

        Catch ioex As System.IO.IOException
            MsgBox("Erreur lors de l'attribution du statut de médecin traitant : " & ioex.Message)
        End Try



    End Sub

    Private Sub bt_fermer_Click(sender As Object, e As EventArgs) Handles bt_fermer.Click
        Me.Close()

    End Sub
End Class
