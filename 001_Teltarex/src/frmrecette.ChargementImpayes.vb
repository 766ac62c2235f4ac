' Fills and drives the receipt screen for the current patient's unpaid items. maj_limpaye_perso
' reads the shared impaye recordset by patient index and writes header and detail lines into a
' list box, with each record's num kept as item data; a negative value marks a row linked to a
' consultation with a code. limpaye_SelectedIndexChanged reads that item data back to total the
' selected amounts and to fill the Tmontant slots that maj_lpaiement displays.
' lpaiement_SelectedIndexChanged moves values between the current Tmontant slot (pt) and the
' screen. init_combo lists the patient's receipts in cnom. The enchargement and encoursdeselect
' flags stop handlers from reacting while the form itself changes the controls.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports DAO
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Teleservices.DateUtil
Imports Teleservices.RecordsetUtil
Imports Teleservices.StringUtil

Partial Friend Class frmrecette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two passes over the patient's impaye records: first unpaid lines of the current doctor,
    ''' then those of other doctors. When flag is set, only records that pass CompareDatePlus3Ans
    ''' against today are listed. A line counts as unpaid when num_recette is 0 and montant is
    ''' non-zero. Each pass adds its header once, when i is still 0. Headers get no item data, so
    ''' the selection handler deselects them.
    ''' </summary>
    Sub maj_limpaye_perso(ByRef c As ListBox, ByRef flag As Boolean)

        Dim i As Short
        Dim e As Integer
        Dim consult1 As DAO.Recordset = Nothing
        ' The seeks below match on num_patient, so the index must be chosen before the first
        ' SeekEnr.
        Teleservices.BaseUtil.IndexEnr(BasCommun.impaye, "num_patient")

        ' A separate clone lets set_consult move to the linked consultation without moving the
        ' impaye cursor that the loops depend on.
        BasBase.OuvertureTableClone(consult1, BasCommun.consult)

        i = 0

        Teleservices.BaseUtil.SeekEnr(BasCommun.impaye, "=", BasCommun.patient.NumPatient, Nothing, Nothing, Nothing, Nothing)
        If flag Then
            ' Records are read in index order from the seek position, and the loop stops at the
            ' first record of another patient. NoMatch covers a patient with no records.
            Do Until BasCommun.impaye.EOF Or BasCommun.impaye.NoMatch
                If BasCommun.impaye.Fields("num_patient").Value <> BasCommun.patient.NumPatient Then
                    Exit Do
                Else

                    If BasCommun.impaye.Fields("num_recette").Value = 0 And BasCommun.impaye.Fields("montant").Value <> 0 And BasCommun.Medecin.NumMedecin = BasCommun.impaye.Fields("num_medecin").Value Then

                        If CompareDatePlus3Ans(BasCommun.impaye.Fields("date").Value, BasSysteme.sDateJour) Then
                            If i = 0 Then e = c.Items.Add("--- Non réglé de moins de 3 ans de " + BasCommun.tbPatient.Fields("nom").Value + " " + BasCommun.tbPatient.Fields("prenom").Value + " ---")
                            ' e still holds the header index, so each new line goes in directly
                            ' under the header. With the header at 4, every record is inserted at
                            ' 5, which puts later records above earlier ones.
                            i = e + 1
                            c.Items.Insert(i, add_ligne_impaye())
                            BasCommun.set_consult(BasCommun.impaye, consult1)
                            ' A consultation with a positive code stores num as a negative number.
                            ' limpaye_SelectedIndexChanged treats negative data as a line with
                            ' AMO/AMC parts and uses Math.Abs to recover num.
                            If consult1.Fields("code_consult").Value > 0 Then
                                Compatibility.VB6.SetItemData(c, i, -BasCommun.impaye.Fields("num").Value)
                            Else
                                Compatibility.VB6.SetItemData(c, i, BasCommun.impaye.Fields("num").Value)
                            End If

                        End If

                    End If
                End If
                BasCommun.impaye.MoveNext()
            Loop
        Else
            Do Until BasCommun.impaye.EOF Or BasCommun.impaye.NoMatch
                If BasCommun.impaye.Fields("num_patient").Value <> BasCommun.patient.NumPatient Then
                    Exit Do
                Else

                    If BasCommun.impaye.Fields("num_recette").Value = 0 And BasCommun.impaye.Fields("montant").Value <> 0 And BasCommun.Medecin.NumMedecin = BasCommun.impaye.Fields("num_medecin").Value Then

                        If i = 0 Then e = c.Items.Add("--- Non réglé de  " + BasCommun.tbPatient.Fields("nom").Value + " " + BasCommun.tbPatient.Fields("prenom").Value + " ---")
                        ' Same insertion rule as the dated branch: the line goes just below the
                        ' header because e is not advanced.
                        i = CShort(e + 1)
                        c.Items.Insert(i, add_ligne_impaye())
                        BasCommun.set_consult(BasCommun.impaye, consult1)
                        If consult1.Fields("code_consult").Value > 0 Then
                            Compatibility.VB6.SetItemData(c, i, -BasCommun.impaye.Fields("num").Value)
                        Else
                            Compatibility.VB6.SetItemData(c, i, BasCommun.impaye.Fields("num").Value)
                        End If

                    End If
                End If
                BasCommun.impaye.MoveNext()
            Loop
        End If

        ' Resetting i lets the second pass add its own header for other doctors.
        i = 0

        Teleservices.BaseUtil.SeekEnr(BasCommun.impaye, "=", BasCommun.patient.NumPatient, Nothing, Nothing, Nothing, Nothing)
        If flag Then
            Do Until BasCommun.impaye.EOF Or BasCommun.impaye.NoMatch
                If BasCommun.impaye.Fields("num_patient").Value <> BasCommun.patient.NumPatient Then
                    Exit Do
                Else
                    If BasCommun.impaye.Fields("num_recette").Value = 0 And BasCommun.Medecin.NumMedecin <> BasCommun.impaye.Fields("num_medecin").Value And BasCommun.impaye.Fields("montant").Value <> 0 Then

                        If CompareDatePlus3Ans(BasCommun.impaye.Fields("date").Value, BasSysteme.sDateJour) Then
                            If i = 0 Then e = c.Items.Add("--- Impayés de moins de 3 ans " + BasCommun.tbPatient.Fields("nom").Value + " " + BasCommun.tbPatient.Fields("prenom").Value + " ( Autre medecin ) ---")
                            i = CShort(e + 1)

                            c.Items.Insert(i, add_ligne_impaye())

                            ' And binds tighter than Or, so this reads ((current doctor is
                            ' titulaire Or bpref(27)) And the record's titulaire matches) Or the
                            ' record's doctor is the desynchronised one. If none holds, the line
                            ' is shown but keeps no item data and cannot stay selected.
                            If (BasCommun.Medecin.NumMedecin = BasCommun.Medecin.NumMedecinTitulaire Or bascommun_frm.bpref(27)) And BasCommun.CalculNumMedecinTitulaire(BasCommun.impaye.Fields("num_medecin").Value) = BasCommun.Medecin.NumMedecinTitulaire Or ssv_ecrans.Medecin_desynchro.NumMedDesynchro = BasCommun.impaye.Fields("num_medecin").Value Then
                                Compatibility.VB6.SetItemData(c, i, BasCommun.impaye.Fields("num").Value)
                            End If

                        End If
                    End If
                End If
                BasCommun.impaye.MoveNext()
            Loop
        Else
            Do Until BasCommun.impaye.EOF Or BasCommun.impaye.NoMatch
                If BasCommun.impaye.Fields("num_patient").Value <> BasCommun.patient.NumPatient Then
                    Exit Do
                Else
                    If BasCommun.impaye.Fields("num_recette").Value = 0 And BasCommun.Medecin.NumMedecin <> BasCommun.impaye.Fields("num_medecin").Value And BasCommun.impaye.Fields("montant").Value <> 0 Then

                        If i = 0 Then e = c.Items.Add("--- Impayés de  " + BasCommun.tbPatient.Fields("nom").Value + " " + BasCommun.tbPatient.Fields("prenom").Value + " ( Autre medecin ) ---")
                        i = CShort(e + 1)


                        c.Items.Insert(i, add_ligne_impaye())

                        ' Setting e to the inserted index means the next line goes below this one,
                        ' so this branch keeps reading order (header at 4, lines at 5, 6, 7).
                        e = i

                        If (BasCommun.Medecin.NumMedecin = BasCommun.Medecin.NumMedecinTitulaire Or bascommun_frm.bpref(27)) And BasCommun.CalculNumMedecinTitulaire(BasCommun.impaye.Fields("num_medecin").Value) = BasCommun.Medecin.NumMedecinTitulaire Or ssv_ecrans.Medecin_desynchro.NumMedDesynchro = BasCommun.impaye.Fields("num_medecin").Value Then
                            Compatibility.VB6.SetItemData(c, e, BasCommun.impaye.Fields("num").Value)
                        End If
                    End If
                End If
                BasCommun.impaye.MoveNext()
            Loop
        End If
        i = 0
        ' Re-seeking leaves impaye on the patient's first record under the num_patient index once
        ' the list is built.
        Teleservices.BaseUtil.SeekEnr(BasCommun.impaye, "=", BasCommun.patient.NumPatient, Nothing, Nothing, Nothing, Nothing)
        ' Only the clone opened above is closed; the shared impaye recordset stays open.
        consult1.Close()
    End Sub

    Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub

    Private Sub banque_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles banque.TextChanged

        ' enchargement is True while frmrecette_Load fills the combos, so button state is not
        ' recomputed part way through loading.
        If Not enchargement Then
            maj_bouton()
        End If
    End Sub

    Private Sub banque_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles banque.SelectedIndexChanged

        If Not enchargement Then
            maj_bouton()
        End If
    End Sub


    Private Sub banque_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles banque.Enter
        ' When protection is on, entering the field only shows the common message and nothing else
        ' happens.
        If protection.value Then
            Dim MEE As Object = Nothing  'nothing
            bascommun_frm.message_frm(MEE)
        End If
    End Sub

    Private Sub banque_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles banque.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' The modifier keys sit in the high word of KeyData. Integer division by &H10000 turns
        ' Shift, Control and Alt into 1, 2 and 4. For example, Control+Shift gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        bascontrole.boite_keydown(KeyCode, Shift, Me.banque)
    End Sub


    ''' <summary>
    ''' init_combo inserts each receipt at index 0, so the last index holds the first receipt read,
    ''' and index 0 holds the pending-payment entry.
    ''' </summary>
    Private Sub bouton_doc_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_debut.Click
        cnom.SelectedIndex = cnom.Items.Count - 1
    End Sub

    Private Sub bouton_doc_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_fin.Click
        cnom.SelectedIndex = 0
    End Sub
    Private Sub bouton_doc_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_precedent.Click

        If cnom.SelectedIndex < cnom.Items.Count - 1 Then
            cnom.SelectedIndex = cnom.SelectedIndex + 1
        End If
    End Sub
    Private Sub bouton_doc_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bouton_doc_suivant.Click

        ' The lower bound is 1, so stepping stops at the newest receipt and never moves onto the
        ' pending-payment entry at index 0.
        If cnom.SelectedIndex > 1 Then
            cnom.SelectedIndex = cnom.SelectedIndex - 1
        End If
    End Sub

    Private Sub caisse_amo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles caisse_amo.TextChanged

        If Not enchargement Then
            maj_bouton()
        End If
    End Sub

    Private Sub caisse_amo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles caisse_amo.SelectedIndexChanged

        If Not enchargement Then
            maj_bouton()
        End If
    End Sub


    Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged

        ' The common handler runs before maj_ecran so the screen is redrawn for the entry just
        ' chosen.
        bascommun_frm.commun_cnom_click(Me)
        maj_ecran()
    End Sub

    Private Sub date_depot_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_depot.TextChanged
        maj_bouton()
    End Sub

    Private Sub date_depot_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_depot.Enter
        If protection.value Then
            Dim xxx As Object = Nothing 'nothing
            bascommun_frm.message_frm(xxx)
        Else
            ' Keeps the text as it was on entry in Tag. date_lostfocus is given the control when
            ' focus leaves.
            Me.date_depot.Tag = Me.date_depot.Text
        End If
    End Sub
    Private Sub date_depot_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_depot.Leave
        bascontrole.date_lostfocus(Me.date_depot, Nothing, Nothing, Nothing)
    End Sub

    Sub config_impri()
        ' The current settings are copied out, edited through frmconfig, then copied back.
        ' InitPrinter then applies them to printer.
        ImprimanteConfig = Imprimante
        bascommun_frm.AffichageFrm(frmconfig, Nothing, 0)
        Imprimante = ImprimanteConfig
        InitPrinter(printer, Imprimante)
    End Sub

    Sub frmrecette_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

    End Sub

    Sub frmrecette_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        ' The menu item's Enabled state is passed as a string to the common deactivate routine.
        bascommun_frm.FinFormDeactivate(Me, CType(FrmMdi.menu_administratif_recette.Enabled, String))

    End Sub

    Private Sub Form_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)

        ' The memo is refreshed with -5 only when it is not already active.
        If Not FlgPensebeteActif Then
            frmpensebete.maj_pensebete(-5)
        End If
    End Sub


    Private Sub frmrecette_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Only the key code goes to the common keyboard handler; the Shift value worked out above
        ' is not passed on.
        BasCommun.gestion_clavier(KeyCode, Me)

    End Sub


    Sub frmrecette_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Set until the end of Load, so TextChanged and SelectedIndexChanged handlers skip
        ' maj_bouton while combos are filled.
        enchargement = True
        ' Slots 1, 3, 4 and 5 are filled with the form's controls; 0, 2 and 6 stay empty.
        ReDim tzz(6)
        tzz(1) = _zz_1
        tzz(3) = _zz_3
        tzz(4) = _zz_4
        tzz(5) = _zz_5

        bascommun_frm.DebutFormLoad(Me, False)

        InitImprimante(Imprimante, Me.Name)
        ' A font size of 0 from the stored settings falls back to 12.
        If Imprimante.FontSize = 0 Then
            Imprimante.FontSize = 12
        End If

        boite_load(Me.banque, "rec_b_banque")


        ' The blank first entry in banque allows no bank to be chosen.
        Me.banque.Items.Insert(0, "")
        boite_load(Me.caisse_amo, "pat_b_caisse")
        boite_load(Me.caisse_amc, "pat_b_amg")

        mem_session = 0
        ModeForm = 0
        n_data = 0

        date_depot.Text = ""
        num_cheque.Text = ""

        enchargement = False

    End Sub


    Private Sub limpaye_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles limpaye.SelectedIndexChanged
        Dim i As Short
        Dim n, montant, MontantFse, MontantAmo, MontantAmc, k As Integer
        Dim SFse, SAmo, SAmc As String

        ' SetSelected calls below raise this event again, so the flag turns those nested calls
        ' into no-ops until the handler ends.
        If encoursdeselect Then Exit Sub

        If limpaye.SelectedIndex = -1 Then
            lpaiement.Items.Clear()
            Exit Sub
        End If

        encoursdeselect = True

        k = 0
        ' The loop runs backwards because deselecting an item shrinks SelectedIndices. Items with
        ' data 0 (headers and lines kept without a record number) cannot stay selected.
        For i = limpaye.SelectedItems.Count - 1 To 0 Step -1
            If Compatibility.VB6.GetItemData(limpaye, limpaye.SelectedIndices(i)) = 0 Then
                eventSender.SetSelected(limpaye.SelectedIndices(i), False)
                k = k + 1
            End If
        Next

        If limpaye.SelectedItems.Count = 0 Then
            encoursdeselect = False
            Exit Sub
        End If

        For i = 0 To limpaye.Items.Count - 1
            ' A line whose 53rd character is € is deselected while the euro phase flag is off.
            If limpaye.GetSelected(i) And (Mid(Compatibility.VB6.GetItemString(limpaye, i), 53, 1) = "€" And Not BasChaine.FlgPhaseEuro) Then

                limpaye.SetSelected(i, 0)
            End If
        Next

        maj_tmontant()

        transfert_tmontant_ecran()

        ' SelEnrTb below looks records up by num, so the index changes from num_patient to num.
        Teleservices.BaseUtil.IndexEnr(BasCommun.impaye, "num")
        montant_recette = 0


        For i = 0 To limpaye.Items.Count - 1
            If limpaye.GetSelected(i) Then


                n = Math.Abs(Compatibility.VB6.GetItemData(limpaye, i))
                BasBase.SelEnrTb(n, BasCommun.impaye, IdErreurSelEnrTbMessageEtEnr0, "")
                montant = BasCommun.impaye.Fields("montant").Value
                ' When the euro phase flag is set, amounts dated before 2002 are converted from
                ' francs before being added.
                If Year(BasCommun.impaye.Fields("date").Value) < 2002 And BasChaine.FlgPhaseEuro Then montant = ConvFrancEuro(montant)

                montant_recette = montant_recette + montant
            End If
        Next i


        _mode_5.Enabled = True
        _mode_2.Enabled = True
        _paye_5.Enabled = True
        _paye_2.Enabled = True

        For i = 0 To limpaye.Items.Count - 1
            ' Only negative item data (lines with a coded consultation) get AMO and AMC slots in
            ' Tmontant.
            If limpaye.GetSelected(i) And Compatibility.VB6.GetItemData(limpaye, i) < 0 Then
                n = -Compatibility.VB6.GetItemData(limpaye, i)
                BasBase.SelEnrTb(n, BasCommun.impaye, IdErreurSelEnrTbMessageEtEnr0, "")

                SFse = BasCommun.impaye.Fields("montant_fse").Value
                MontantFse = ExtrNum(SFse, 0)
                If BasChaine.FlgPhaseEuro And Year(BasCommun.impaye.Fields("date").Value) < 2002 Then MontantFse = ConvFrancEuro(MontantFse)

                MontantAmo = ExtrNum(SFse, 0)
                If BasChaine.FlgPhaseEuro And Year(BasCommun.impaye.Fields("date").Value) < 2002 Then MontantAmo = ConvFrancEuro(MontantAmo)

                MontantAmc = ExtrNum(SFse, 0)
                If BasChaine.FlgPhaseEuro And Year(BasCommun.impaye.Fields("date").Value) < 2002 Then MontantAmc = ConvFrancEuro(MontantAmc)

                'important garder cette ordre
                MontantFse = ExtrNum(SFse, 0)

                'important garder cette ordre
                SAmo = Extr(SFse, 0)
                SAmc = Extr(SFse, 0)

                If MontantAmo > 0 Then
                    ' Each list index owns two slots: 2i+1 for AMO in mode 5 and 2i+2 for AMC in
                    ' mode 2. A line at index 3 uses slots 7 and 8.
                    With Tmontant((2 * i) + 1)
                        .mode = 5
                        .montant = MontantAmo
                        .paye = False
                        .s(5) = SAmo
                    End With
                End If
                If MontantAmc > 0 Then
                    With Tmontant((2 * i) + 2)
                        .mode = 2
                        .montant = MontantAmc
                        .paye = False
                        .s(4) = SAmc
                    End With
                End If

                ' Once a coded line is selected, the user can no longer choose modes 5 and 2 by
                ' hand, because their slots were filled above.
                _mode_5.Enabled = False
                _mode_2.Enabled = False
            End If
        Next

        maj_lpaiement()
        maj_bouton()
        enregistre.Enabled = False
        ' Recording is allowed when the selected payment slot is not in mode 6, or when several
        ' lines are selected and their total is zero or less.
        If lpaiement.SelectedIndex > -1 Then
            If Tmontant(Math.Abs(Compatibility.VB6.GetItemData(lpaiement, lpaiement.SelectedIndex))).mode <> 6 Then
                enregistre.Enabled = True
            End If
        End If

        If limpaye.SelectedItems.Count > 1 And montant_recette <= 0 Then enregistre.Enabled = True

        encoursdeselect = False
    End Sub

    Private Sub limpaye_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles limpaye.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim i As Short
        Dim m As Integer

        ' Nothing happens without a selected line. With several selected, SelectedIndex gives the
        ' first.
        If limpaye.SelectedIndex = -1 Then Exit Sub

        Select Case KeyCode
            Case Keys.Delete '  touche delete
                m = Math.Abs(Compatibility.VB6.GetItemData(limpaye, limpaye.SelectedIndex))
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Voulez_vous effacer cet impaye ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then

                    i = BasBase.SelEnrTb(m, BasCommun.impaye, IdErreurSelEnrTbMessageEtEnr0, "")
                    If i Then
                        ' A line already linked to a receipt has that receipt erased before the
                        ' unpaid record is deleted.
                        If BasCommun.impaye.Fields("num_recette").Value > 0 Then efface_recette(CInt(BasCommun.impaye.Fields("num_recette").Value))

                        BasBase.DeleteEnr(BasCommun.impaye, m, 1)
                        ' The screen is rebuilt so the list no longer shows the deleted line.
                        maj_ecran()
                    End If

                End If
                KeyCode = 0
        End Select
    End Sub

    Sub lpaiement_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lpaiement.SelectedIndexChanged

        If BasCommun.flg_selitem_click Then Exit Sub
        ' Before the selection changes, screen values are saved to the slot being left (pt), so
        ' edits to that slot are kept.
        If pt > -1 Then transfert_ecran_tmontant() ' vers la ou on est sans condrainte.
        If lpaiement.SelectedIndex > -1 Then
            ' Item data in lpaiement holds a Tmontant index, possibly negative, so Math.Abs gives
            ' the slot to show. pt becomes -1 when nothing is selected.
            pt = CShort(Math.Abs(Compatibility.VB6.GetItemData(lpaiement, lpaiement.SelectedIndex)))
        Else
            pt = -1
        End If
        transfert_tmontant_ecran()
        maj_bouton()

    End Sub

    Private Sub init_combo()

        Dim strOrder As String

        cnom.Items.Clear()

        ' Only a table-type recordset gets the two-part index and the seek from 1/1/1900. Other
        ' types use a simple seek on num_patient.
        If BasCommun.recette.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
            strOrder = "num_patient-date"
            Teleservices.BaseUtil.IndexEnr(BasCommun.recette, strOrder)
            Teleservices.BaseUtil.SeekEnr(BasCommun.recette, ">=", BasCommun.patient.NumPatient, "1/1/1900", Nothing, Nothing, Nothing)
        Else
            Teleservices.BaseUtil.IndexEnr(BasCommun.recette, "num_patient")
            Teleservices.BaseUtil.SeekEnr(BasCommun.recette, "=", BasCommun.patient.NumPatient, Nothing, Nothing, Nothing, Nothing)
        End If

        Do Until BasCommun.recette.EOF Or BasCommun.recette.NoMatch
            If BasCommun.recette.Fields("num_patient").Value <> BasCommun.patient.NumPatient Then
                Exit Do
            Else
                ' With bpref(30) set, receipts whose doctor maps to a different titulaire are left
                ' out. Otherwise every receipt of the patient is listed.
                If Not (bascommun_frm.bpref(30) And BasCommun.CalculNumMedecinTitulaire(BasCommun.recette.Fields("num_medecin").Value) <> BasCommun.Medecin.NumMedecinTitulaire) Then
                    ' Inserting at 0 reverses the read order: the last receipt read ends up first,
                    ' just under the entry added next.
                    cnom.Items.Insert(0, New VB6.ListBoxItem(item_combo(cnom), CInt(BasCommun.recette.Fields("num").Value)))
                End If
            End If
            BasCommun.recette.MoveNext()
        Loop

        ' The pending-payment entry always goes to index 0 with item data 1. It is added last so
        ' that it sits above every receipt.
        cnom.Items.Insert(0, New VB6.ListBoxItem(sItemReglementEnAttente, 1))

    End Sub


End Class
