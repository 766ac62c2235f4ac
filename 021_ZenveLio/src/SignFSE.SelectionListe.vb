' Lets the user pick which invoices in the ListeFS grid are marked for transmission, reloads that
' list when a flag asks for it, and sets the filter checkboxes from the ini file. A click in
' column 7 looks up the matching rsfse record, checks whether the row may change, toggles its
' "Oui" marker and copies the new state to the invoice linked through SDES_NO_FSE_ASSOCIEE or
' SDES_NO_DRE_ASSOCIEE. That copy assumes grid rows are in the same order as rsfse records.
' Timer1_Tick polls bSelectChange, which this code only clears. Option Compare Text makes
' comparisons such as = "Oui" case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices

Namespace ZenveLio
Partial Public Class SignFSE
    Inherits System.Windows.Forms.Form

    Private Sub ListeFS_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ListeFS.CellClick

        Dim i As Short
        Dim sValue As String
        Dim lValeur As Integer
        Dim itmp As Integer

        ' Any runtime error jumps to the empty handler at the end, so the click ends silently and
        ' skips ClearSelection and PositionnerBoutons(False).
        On Error GoTo Err_ListFS_click

        ' A RowIndex of -1 is a header click, which has no record behind it.
        If ListeFS.SelectedCells.Count = 0 Or e.RowIndex = -1 Then Exit Sub

        ' Any column other than 7 just selects the whole row and leaves the marker alone.
        If e.ColumnIndex <> 7 Then

            ListeFS.SelectedCells.Item(0).OwningRow.Selected = True
            i = CShort(ListeFS.SelectedRows.Count)
            PositionnerBoutons(True)
            Exit Sub

        Else

            itmp = ListeFS.SelectedCells.Item(0).OwningRow.Index

            itmp = e.RowIndex

            ' The loop runs exactly once, for the clicked row only.
            For i = CShort(itmp) To CShort(itmp)

                rsfse.MoveFirst()

                ' "NO_UPDATE" means nothing changed, so linked invoices are not touched. Both
                ' "Oui" and "" count as a change.
                sValue = "NO_UPDATE"

                ' Val turns column 0 into a number, so a non-numeric code becomes 0 and the search
                ' text is "SDES_CODE=0".
                rsfse.FindFirst("SDES_CODE=" & CStr(Val(ListeFS.Rows(i).Cells(0).Value)))

                If ListeFS.Rows(i).Cells(7).Value = "Oui" Then

                    If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) = 0 Then

                        ' Setting autorisejc=1 in the ini file turns off the time limit on
                        ' deselection.
                        If Not GetPrivateProfileint("signfse", "autorisejc", 0&, tcecini) = 1 Then

                            If IsDate(rsfse.Fields("SDES_DATFSE").Value) Then

                                If videsinull(rsfse.Fields("SDES_TPAMO")) = "O" Then

                                    ' DateDiff counts whole days, so an invoice dated 10 days ago
                                    ' gives 10 > 8 and is locked. One dated exactly 8 days ago can
                                    ' still be deselected.
                                    If DateDiff(DateInterval.Day, CDate(rsfse.Fields("SDES_DATFSE").Value), Now) > 8 Then

                                        MsgBox("Délai de transmission atteint (8 jours pour les feuilles en Tiers payant)" & vbLf & vbCr & "Vous ne pouvez plus désélectionner cette Facture.")
                                        Exit Sub

                                    End If

                                Else

                                    If DateDiff(DateInterval.Day, CDate(rsfse.Fields("SDES_DATFSE").Value), Now) > 3 Then

                                        MsgBox("Délai de transmission atteint (3 jours pour les feuilles en HORS Tiers payant)" & vbLf & vbCr & "Vous ne pouvez plus désélectionner cette Facture.")
                                        Exit Sub

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

                ' This reads column 7 again, so a row that passed the time check is toggled here.
                If ListeFS.Rows(i).Cells(7).Value = "Oui" Then 'desélection

                    ListeFS.Rows(i).Cells(7).Value = ""
                    sValue = ""
                    ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGray

                Else  'sélection

                    ' A record in the TLA tab with a non-zero SDES_ETAT_TLA falls to the Else
                    ' branch and gets the ordinary signed, untransmitted checks.
                    If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) <> 0 And NullDonneZero(rsfse.Fields("SDES_ETAT_TLA")) = 0 Then
                        If TLA_130() Then

                                ' With a 1.3x TLA, only records with SDES_TYPE_FACTURE = 1 and no
                                ' linked DRE can be marked. A refusal sets sValue to "", so the
                                ' link below is cleared as well.
                                If rsfse.Fields("SDES_TYPE_FACTURE").Value = 1 And rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value = 0 Then
                                    ListeFS.Rows(i).Cells(7).Value = "Oui"
                                    ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGreen
                                    sValue = "Oui"
                                Else
                                    MsgBox("Le TLA connecté est un TLA 1.3x et ne permet pas de charger des DRE." & vbCrLf & vbCrLf & "Vous ne pouvez pas sélectionner les FSE+DRE ou les DRE seules.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "TransCAM")
                                    ListeFS.Rows(i).Cells(7).Value = ""
                                    sValue = ""
                                    ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGray
                                End If

                            Else

                            If Not rsfse.Fields("SDES_ANNULEE").Value Then
                                ListeFS.Rows(i).Cells(7).Value = "Oui"
                                sValue = "Oui"
                                ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGreen

                            End If

                        End If
                    Else

                        ' A record is marked only if it is signed, not transmitted, not requested,
                        ' not cancelled, and of type E, I, S or G. Otherwise sValue stays
                        ' "NO_UPDATE" and nothing else happens.
                        If rsfse.Fields("SDES_FSE_SIGNEE").Value And Not rsfse.Fields("SDES_TRANSMISE").Value And Not rsfse.Fields("SDES_TRANS_DEMANDEE").Value And Not rsfse.Fields("SDES_ANNULEE").Value Then
                            If rsfse.Fields("SDES_TYPE_FSE").Value = "E" Or rsfse.Fields("SDES_TYPE_FSE").Value = "I" Or rsfse.Fields("SDES_TYPE_FSE").Value = "S" Or rsfse.Fields("SDES_TYPE_FSE").Value = "G" Then
                                ListeFS.Rows(i).Cells(7).Value = "Oui"
                                sValue = "Oui"
                                ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGreen
                            End If
                        End If
                    End If

                End If

                If sValue <> "NO_UPDATE" Then 'traitement associées

                    lValeur = 0

                    ' A linked FSE takes priority over a linked DRE. A record is assumed to carry
                    ' at most one link that is used.
                    If NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                        lValeur = NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE"))
                    ElseIf NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE")) <> 0 Then
                        lValeur = NullDonneZero(rsfse.Fields("SDES_NO_DRE_ASSOCIEE"))
                    End If

                    If lValeur <> 0 Then
                        rsfse.MoveFirst()
                        rsfse.FindFirst("SDES_CODE=" & CStr(lValeur))

                        If Not rsfse.NoMatch Then

                            If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) <> 0 And NullDonneZero(rsfse.Fields("SDES_ETAT_TLA")) = 0 Then 'selection auto de l'associée

                                ' AbsolutePosition of the linked record is used as the grid row
                                ' index. The colour set below goes on the clicked row i, not on
                                ' the linked row.
                                ListeFS.Rows(rsfse.AbsolutePosition).Cells(7).Value = sValue
                                If ListeFS.Rows(rsfse.AbsolutePosition).Cells(7).Value <> "Oui" Then

                                    ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGray

                                Else

                                    ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGreen

                                End If

                            Else

                                If rsfse.Fields("SDES_FSE_SIGNEE").Value <> 0 And Not rsfse.Fields("SDES_TRANSMISE").Value And Not rsfse.Fields("SDES_TRANS_DEMANDEE").Value And Not rsfse.Fields("SDES_ANNULEE").Value Then
                                    If rsfse.Fields("SDES_TYPE_FSE").Value = "E" Or rsfse.Fields("SDES_TYPE_FSE").Value = "I" Or rsfse.Fields("SDES_TYPE_FSE").Value = "S" Or rsfse.Fields("SDES_TYPE_FSE").Value = "G" Then
                                        ' This check stops a write past the last grid row. For
                                        ' example, AbsolutePosition 5 needs at least 6 rows.
                                        If ListeFS.Rows.Count >= rsfse.AbsolutePosition + 1 Then
                                            ListeFS.Rows(rsfse.AbsolutePosition).Cells(7).Value = sValue
                                            If ListeFS.Rows(rsfse.AbsolutePosition).Cells(7).Value <> "Oui" Then
                                                ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGray
                                            Else
                                                ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGreen
                                            End If
                                        End If
                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

            Next

        End If

        ' Clearing the selection and calling PositionnerBoutons(False) happens only when the
        ' method reaches the end after a column-7 click.
        ListeFS.ClearSelection()
        PositionnerBoutons(False)

        Exit Sub

Err_ListFS_click:

    End Sub

    ''' <summary>
    ''' Acts only when bSelectChange is set, so a reload is requested by setting the flag and picked
    ''' up on the next tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object,
                            ByVal eventArgs As System.EventArgs) Handles Timer1.Tick

        If bSelectChange Then

            ListeFS.ClearSelection()

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Nothing is checked first, because reading EOF on an unloaded recordset would fail.
            If rsPraticien Is Nothing Then LoadPraticien()

            If rsPraticien.EOF Then LoadPraticien()

            LoadFS()

            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' The ini default of 1 means automatic selection is on unless selectauto=0.
            iSelectAuto = GetPrivateProfileint("signfse", "selectauto", 1, tcecini)

            If iSelectAuto Then bAuto_Click(bAuto, New System.EventArgs())
            ListeFS.ClearSelection()

            PositionnerBoutons(False)
            bSelectChange = False
            ' After a tab change, automatic selection runs again with the routine for that tab. On
            ' a non-TLA tab this means bAuto_Click runs a second time.
            If bTabChanged Then
                bTabChanged = False
                If iSelectAuto Then
                    If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) = 0 Then
                        bAuto_Click(bAuto, New System.EventArgs())
                    Else
                        bTLA1_Click(bTLA1, New System.EventArgs())
                    End If
                End If
            End If
            ListeFS.ClearSelection()
            If Not LoadOK Then LoadOK = True
            ' The flag is cleared only after loading and selection, so the work is not repeated on
            ' later ticks.
            ModeRechercheLot = 0
        End If
    End Sub

    Private Sub Initselect()

        ' Each tab type loads its checkbox defaults only once, guarded by pdt_premiereinitok or
        ' tla_premiereinitok.
        If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) = 0 And pdt_premiereinitok = False Then

            pdt_premiereinitok = True
            ' Option Strict Off lets the ini integer become a CheckState: 0 is unchecked, 1 is
            ' checked, 2 is indeterminate.
            Ckfs1.CheckState = GetPrivateProfileint("signfse", "Check1Def", 0, tcecini)
            CkFS2.CheckState = GetPrivateProfileint("signfse", "Check2Def", 1, tcecini)
            CkFS3.CheckState = GetPrivateProfileint("signfse", "Check3Def", 1, tcecini)
            CkFS4.CheckState = GetPrivateProfileint("signfse", "Check4Def", 1, tcecini)
            ckFS5.CheckState = GetPrivateProfileint("signfse", "Check5Def", 1, tcecini)
            Ckfs6.CheckState = GetPrivateProfileint("signfse", "Check6Def", 1, tcecini)
            CkFS7.CheckState = GetPrivateProfileint("signfse", "Check7Def", 0, tcecini)
            CkFS8.CheckState = GetPrivateProfileint("signfse", "Check8Def", 0, tcecini)
            CkFS9.CheckState = GetPrivateProfileint("signfse", "Check9Def", 1, tcecini)

        End If

        ' InStr returns a position that is combined bitwise with the Boolean. For example, 5 And
        ' True (-1) gives 5, which is non-zero, while anything And False gives 0.
        If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) And tla_premiereinitok = False Then

            tla_premiereinitok = True
            Ckfs1.CheckState = GetPrivateProfileint("signfse", "TLACheck1Def", 0, tcecini)
            CkFS2.CheckState = GetPrivateProfileint("signfse", "TLACheck2Def", 0, tcecini)
            CkFS3.CheckState = GetPrivateProfileint("signfse", "TLACheck3Def", 0, tcecini)
            CkFS4.CheckState = GetPrivateProfileint("signfse", "TLACheck4Def", 0, tcecini)
            ckFS5.CheckState = GetPrivateProfileint("signfse", "TLACheck5Def", 1, tcecini)
            Ckfs6.CheckState = GetPrivateProfileint("signfse", "TLACheck6Def", 1, tcecini)
            CkFS7.CheckState = GetPrivateProfileint("signfse", "TLACheck7Def", 0, tcecini)
            CkFS8.CheckState = GetPrivateProfileint("signfse", "TLACheck8Def", 0, tcecini)
            CkFS9.CheckState = GetPrivateProfileint("signfse", "TLACheck9Def", 0, tcecini)

        End If

        ' Unlike the checkboxes, the default practitioner is read again on every call.
        lDefaultPrat = GetPrivateProfileint("signfse", "PraticienDef", 0, tcecini)

    End Sub

End Class
End Namespace
