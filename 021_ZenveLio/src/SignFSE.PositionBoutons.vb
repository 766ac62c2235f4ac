Option Compare Text

Imports Teleservices.SESAM_Vitale
Imports System.Data.OleDb

Namespace ZenveLio
Partial Public Class SignFSE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the toolbar state from the selected tab, the selected row and the practitioner. When
    ''' bClickOnListe is False, the row-dependent steps are skipped and only the general rules below
    ''' apply. An empty recordset exits right after the first enabling block, so those buttons stay
    ''' enabled.
    ''' </summary>
    Private Sub PositionnerBoutons(ByRef bClickOnListe)
        'cette procedure permet de rendre accessible les boutons de la barre d'outil en fonction 
        'de leur utilisation

        If rsfse Is Nothing Then Exit Sub

        Dim w_index As Short
        Dim i As Short

        If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) Then 'cas des factures TLA
            ' Any runtime error in the TLA branch jumps to cmdGereTLA, which disables only bTLA4,
            ' bTLA6 and bTLA8. bTLA3 and bTLA5 keep whatever state they had reached.
            On Error GoTo cmdGereTLA

            bTLA3.Enabled = True
            bTLA4.Enabled = True
            bTLA5.Enabled = True
            bTLA6.Enabled = True
            bTLA8.Enabled = True

            If bClickOnListe Then
                'on va rechercher la ligne selectionnée
                If rsfse.EOF And rsfse.BOF Then Exit Sub

                w_index = ListeFS.SelectedCells(0).OwningRow.Index
                ' The cell value is reduced to a whole number, so "0125" gives "SDES_CODE = 125".
                ' Non-numeric text gives 0. FindFirst moves the current record, and every field
                ' read below comes from it.
                rsfse.FindFirst("SDES_CODE = " & Format(Val(ListeFS.Rows(w_index).Cells(0).Value), "0"))

                If NullDonneZero(rsfse.Fields("SDES_ETAT_TLA")) = 0 Then
                    bTLA8.Enabled = True
                Else
                    bTLA8.Enabled = False
                End If

                ' A cancelled invoice re-enables the button even when SDES_ETAT_TLA is non-zero,
                ' so restoring is always possible.
                If rsfse.Fields("SDES_ANNULEE").Value Then
                    bTLA8.Text = "Restaurer la facture"
                    bTLA8.Enabled = True
                Else
                    bTLA8.Text = "Annuler la facture"
                End If

            Else
                bTLA8.Enabled = False
            End If

            If ListeFS.SelectedRows.Count = 0 Then bTLA8.Enabled = False


            'on n'affiche le bouton de revoyure que lors de la premiere vacation de TLA en donnant prise en charge
            'et on ne l'affiche pas s'il s'agit de la revoyure
            For i = 0 To ListeFS.Rows.Count - 1
                If ListeFS.Rows(i).Cells(7).Value = "Oui" Then Exit For
            Next
            ' If no row has "Oui" in column 7, the loop ends with i = Rows.Count, which is also
            ' true for an empty grid. Option Compare Text makes the match case-insensitive.
            If i >= ListeFS.Rows.Count Then bTLA4.Enabled = False : bTLA6.Enabled = False

            If comboPrat.SelectedIndex > 0 Then
                ' Index 0 of the combo is not a practitioner, so the index is shifted down by one.
                ' Results other than 0, 1 or 2 leave the buttons as already set.
                Select Case TLAmod.TLA_FonctionsAutorisees(comboPrat.SelectedIndex - 1, False, False)
                    Case 0
                        'donneur : pas de prise en charge et pas de validation
                        bTLA3.Enabled = False
                        bTLA4.Enabled = False
                        bTLA5.Enabled = True
                    Case 1
                        'pas de prise en charge
                        bTLA4.Enabled = False
                        bTLA5.Enabled = True
                    Case 2
                        'tout peut être fait
                End Select
            Else
                bTLA3.Enabled = False
                bTLA4.Enabled = False
                bTLA5.Enabled = False
                bTLA6.Enabled = False
            End If

        Else 'cas des factures classiques (feuille de soins)
            ' Any runtime error here jumps to cmdGestion, which disables all eight buttons.
            On Error GoTo cmdGestion

            'premiere initialisation pour tout autoriser
            bAuto.Enabled = True
            bRien.Enabled = True
            bSigner.Enabled = True
            bEnvoi.Enabled = True
            bTrans.Enabled = True
            bARL.Enabled = True
            bImpARL.Enabled = True
            bDelete.Enabled = True

            If bClickOnListe Then
                'on va rechercher la ligne selectionnée
                If rsfse.EOF And rsfse.BOF Then Exit Sub

                w_index = ListeFS.SelectedCells(0).OwningRow.Index
                rsfse.FindFirst("SDES_CODE = " & Format(Val(ListeFS.Rows(w_index).Cells(0).Value), "0"))

                If (rsfse.Fields("SDES_TYPE_FSE").Value = "E" Or
                    rsfse.Fields("SDES_TYPE_FSE").Value = "I" Or
                    rsfse.Fields("SDES_TYPE_FSE").Value = "S" Or
                    rsfse.Fields("SDES_TYPE_FSE").Value = "G") And
                    rsfse.Fields("SDES_FSE_SIGNEE").Value <> 0 Then
                    'cas des fact Espèces, Gratuites, Intermédiaires, Spéciales et subrogations signées : on peut supprimer les factures
                    bDelete.Enabled = True
                End If
                ' This runs after the type check, so a transmitted, pending or acknowledged
                ' invoice cannot be deleted. The relabelling below can re-enable the button.
                If rsfse.Fields("SDES_TRANS_DEMANDEE").Value Or rsfse.Fields("SDES_TRANSMISE").Value Or rsfse.Fields("SDES_ARL").Value Then
                    'on ne peut pas supprimer une FSE transmise ou envoyée pour transmission
                    bDelete.Enabled = False
                End If
                ' With a non-zero SDES_ARL, bImpARL stays enabled from the first block.
                If rsfse.Fields("SDES_ARL").Value = 0 Then
                    'cas des FSE sans ARL, on peut les mettre en attente de reponse ou on peut demander de les re-transmettre
                    bARL.Enabled = True
                    bImpARL.Enabled = False
                End If

                ' A signed dental invoice keeps signing enabled. Otherwise signing stays enabled
                ' only for unsigned E, D, I, S or G invoices.
                If Not (rsfse.Fields("SDES_TYPE_FSE").Value = "D" And rsfse.Fields("SDES_FSE_SIGNEE").Value) Then
                    If (rsfse.Fields("SDES_TYPE_FSE").Value <> "E" And
                        rsfse.Fields("SDES_TYPE_FSE").Value <> "D" And
                        rsfse.Fields("SDES_TYPE_FSE").Value <> "I" And
                        rsfse.Fields("SDES_TYPE_FSE").Value <> "S" And
                        rsfse.Fields("SDES_TYPE_FSE").Value <> "G") Or
                        rsfse.Fields("SDES_FSE_SIGNEE").Value <> 0 Then

                        'cas des fact differentes de dentaires, Espèces, Gratuites, Intermédiaires, Spéciales ou des factures déjà signées
                        bSigner.Enabled = False
                    End If
                End If

                If rsfse.Fields("SDES_ANNULEE").Value Then 'cas des factures annulées
                    ' The checks run in priority order: manual handling done, then manual handling
                    ' pending, then restore.
                    If rsfse.Fields("SDES_TRAITEMAN").Value Then
                        bDelete.Text = "Imprimer la facture"
                        bDelete.Enabled = True
                    Else
                        If rsfse.Fields("SDES_ATRAITERMAN").Value Then
                            bDelete.Text = "Traitement manuel de la facture"
                            bDelete.Enabled = True
                        Else
                            bDelete.Text = "Restaurer la facture"
                            bDelete.Enabled = True
                        End If
                    End If
                Else
                    If rsfse.Fields("SDES_FSE_SIGNEE").Value Then
                        'la facture doit deja avoir été transmise lorsqu'elle est annulée
                        '(ligne ARL obligatoire)
                        If rsfse.Fields("SDES_ARL").Value And
                           Not rsfse.Fields("SDES_ACCEPTEE").Value And
                           Transmit.RecupEtatLot(bdd, CInt(rsfse.Fields("sdes_no_lot").Value)) = EtatLot.ETATLOT_ARLRECU Then
                            'cas des fact transmises mais rejetées dans l'arl
                            bDelete.Text = "Traitement manuel de la facture"
                            bDelete.Enabled = True
                        Else
                            ' Only the label changes here. The enabled state comes from the
                            ' earlier checks.
                            bDelete.Text = "Annuler la facture"
                        End If
                    Else
                        bDelete.Text = "Supprimer la facture"
                    End If
                End If
            End If

            'on a change la ligne ou enleve toutes les lignes
            If ListeFS.SelectedRows.Count = 0 Then
                ' This applies whether or not the call came from a list click.
                bSigner.Enabled = False
                bDelete.Enabled = False
                bARL.Enabled = False
                bImpARL.Enabled = False
            End If

            'Voyons s'il existe une FSE à envoyer pour desactiver le bouton?
            For i = 0 To ListeFS.Rows.Count - 1
                If ListeFS.Rows(i).Cells(7).Value = "Oui" Then Exit For
            Next
            If i >= ListeFS.Rows.Count Then bEnvoi.Enabled = False : bTrans.Enabled = False

        End If

        Exit Sub

cmdGestion:
        bAuto.Enabled = False
        bRien.Enabled = False
        bSigner.Enabled = False
        bEnvoi.Enabled = False
        bTrans.Enabled = False
        bARL.Enabled = False
        bImpARL.Enabled = False
        bDelete.Enabled = False

        Exit Sub

cmdGereTLA:

        bTLA4.Enabled = False
        bTLA6.Enabled = False
        bTLA8.Enabled = False

    End Sub

End Class
End Namespace
