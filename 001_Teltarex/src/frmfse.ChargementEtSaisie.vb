' Loads and edits the electronic care sheet. Most handlers write the user's choice straight into
' the shared facfse invoice or into ssv_ecrans, then call Recalcule to recompute the amounts and
' refresh the buttons. Two flags stop programmatic changes from feeding back: enchargement during
' Load, and flg_maj_ecran while the screen is being refreshed. Recalcule and most handlers return
' at once while either flag is set. Shown reads tampon(0) to set the lock, fills the screen and
' only then marks the sheet as loaded. The caller gets its answer through tampon: Return sets
' tampon(1) True; Cancel sets tampon(1) False and tampon(2) True.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports ZenveLio
Imports ZenveLio.Strfse
Imports ZenveLio.Interface_entree_librairie
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

' Feuille de soins électronique (facfse de la librairie SESAM-Vitale) ouverte depuis la
' consultation : la saisie change la facture, puis les montants sont recalculés.
Partial Friend Class frmfse

    ' ---------------------------------------------------------------- fenêtre
    Public Sub frmfse_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' enchargement stays raised for the whole load, so handlers fired while the combos are
        ' filled return early instead of writing to facfse or recalculating.
        enchargement = True
        DebutFormLoad(Me, False)
        ' The designer controls are copied into the cprestation and cidk arrays so that shared
        ' routines such as init_combos_prestation can reach them by index.
        cprestation(0) = _Cprestation_0
        cprestation(1) = _Cprestation_1
        cprestation(2) = _Cprestation_2
        cprestation(3) = _Cprestation_3
        cprestation(4) = _Cprestation_4
        cprestation(5) = _Cprestation_5
        cidk(0) = _cidk_0
        cidk(1) = _cidk_1
        cidk(2) = _cidk_2
        init_combos_prestation(cprestation, sDateJour)
        init_complement(Ccomplement, True)
        init_qualificatif(cqualificatif, Nothing)
        init_cexo(cexo_tmCCAM)
        For Each cexo As ComboBox In cexo_tm
            init_cexo(cexo)
        Next
        init_idk(Me, True)
        init_idf(cidf, True)
        init_combo_entente(centente, True)
        init_combo_AT(Me)
        ' The SNCF prescriber specialty list stays disabled until Check5 is ticked.
        speciaprescrip.Enabled = False
        enchargement = False
    End Sub

    ' La facture est affichée une fois la fenêtre montrée (maj_ecran lit toute la facture).
    Private Sub frmfse_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown
        ' tampon(0) : la saisie est permise (consultation non protégée).
        flg_verrou = Not (TypeOf tampon(0) Is Boolean AndAlso CBool(tampon(0)))
        ' The sheet is unlocked only when tampon(0) holds a Boolean True; a string, Nothing or
        ' False leaves flg_verrou set, and maj_ecran then fills the screen under that lock.
        maj_ecran()
        ' Les actes CCAM de la facture dans leur onglet (grille, nom de la nomenclature).
        If ssv_ecrans.nb_presta(2) > 0 Then maj_ecran_nomen(Me)
        ' Les onglets, cachés pendant le remplissage, sont montrés la feuille affichée.
        ss_fse.Visible = True
        ' Until this is set, Activated skips maj_bouton_frm, so the buttons are not evaluated on a
        ' half-filled screen.
        feuillechargee = True
    End Sub

    Private Sub frmfse_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        If feuillechargee Then maj_bouton_frm()
    End Sub

    Public Sub frmfse_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Cleared so that Activated does not refresh the buttons again before the next Shown has
        ' filled the sheet.
        feuillechargee = False
        ' tampon(0), lu ici comme Booléen, est relu comme texte par les écrans activés ensuite.
        tampon(0) = ""
        FinFormUnload(Me)
    End Sub

    Private Sub frmfse_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Call gestion_clavier(KeyCode, Me)
    End Sub

    ' Retour : la facture saisie est gardée (tampon(1) pour l'appelant).
    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        If Not retour.Enabled Then Exit Sub
        ' The accident number, key, date and day count are copied from their boxes into the
        ' invoice here, just before returning, and only for nature 2.
        refreshNumAt()
        ' True tells the caller to keep the entered invoice.
        tampon(1) = True
        Me.Close()
    End Sub

    Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click
        ' Cancel is told apart from Return by tampon(1) False together with tampon(2) True.
        tampon(1) = False
        tampon(2) = True
        Me.Close()
    End Sub

    ' Montants et boutons après un changement de la facture.
    Private Sub Recalcule()
        ' While the screen is refreshing or loading nothing is recomputed; otherwise
        ' gereTopParcours runs before the amounts, and the third argument is True only when the
        ' accident regime code is "08".
        If flg_maj_ecran Or enchargement Then Exit Sub
        gereTopParcours()
        recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")
        maj_bouton_frm()
    End Sub

    ' ---------------------------------------------------------------- nature et droits
    ' Ecran selon la nature d'assurance de la facture : dates de maternité, d'accident, onglet AT.
    Private Sub maj_nature()
        ' id is both the index of the nature option button and, for 0 to 2, of the matching date
        ' box in ddate.
        Dim id As Integer = ssv_ecrans.getIdNatureAssurance()
        Dim sauve As Boolean = flg_maj_ecran
        ' The flag is raised while nature(id) is checked so that nature_CheckedChanged returns
        ' without calling setNatureAssurance again; the saved value is restored, not set to False,
        ' so a caller already inside a refresh keeps its flag.
        flg_maj_ecran = True
        nature(id).Checked = True
        ' Example: nature 0 enables the accident date only when accident_droit is ticked, nature 1
        ' the maternity date and forcing, nature 2 the AT frame; natures 3 and 4 disable all of
        ' them.
        ddate(0).Enabled = (id = 0) And accident_droit.Checked
        ddate(1).Enabled = (id = 1)
        ddate(2).Enabled = (id = 2)
        accident_droit.Enabled = (id = 0)
        force_droits.Visible = (id = 1)
        btForcageMaternite.Enabled = (id = 1)
        FrAT.Enabled = (id = 2)
        tnbjours.Enabled = (id = 2)
        flg_maj_ecran = sauve
        majBoutonRetour()
    End Sub

    ' Nature d'assurance choisie (0 maladie, 1 maternité, 2 accident du travail, 3 prévention, 4 SMG).
    Private Sub nature_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nature.CheckedChanged
        ' CheckedChanged fires for the button being unchecked as well as for the one being
        ' checked; only the newly checked one goes on, so the nature is set once per change.
        If flg_maj_ecran Or enchargement Or Not eventSender.Checked Then Exit Sub
        ssv_ecrans.setNatureAssurance(nature.GetIndex(eventSender))
        maj_nature()
        Recalcule()
    End Sub

    ' Accident de droit commun : facture marquée, date de l'accident demandée.
    Private Sub accident_droit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles accident_droit.Click
        ' The invoice stores the accident flag as "O" or "N".
        facfse.ident.accfse = If(accident_droit.Checked, "O", "N")
        ddate(0).Enabled = accident_droit.Checked And ssv_ecrans.getIdNatureAssurance() = 0
        ' A date already held by the invoice prefills an empty accident date box.
        If accident_droit.Checked And ddate(0).Text = "" Then ddate(0).Text = facfse.ident.dateaccmat
        majBoutonRetour()
        Recalcule()
    End Sub

    ' Date de l'accident (0) ou de la maternité (1) de la nature en cours : prise par la facture.
    Private Sub ddate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ddate.Leave
        Dim Index As Short = ddate.GetIndex(eventSender)
        date_lostfocus(ddate(Index), True, Nothing, Nothing)
        ' Accident and maternity dates share the single dateaccmat field, so only the box of the
        ' current nature is written; e.g. with nature 1, leaving ddate(0) stores nothing.
        If Index = ssv_ecrans.getIdNatureAssurance() And IsDate(ddate(Index).Text) Then facfse.ident.dateaccmat = ddate(Index).Text
        majBoutonRetour()
    End Sub

    ' Forçage de la date de fin de droits à exonération au titre de la maternité (code M).
    Private Sub force_droits_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles force_droits.Click
        ' The click has already toggled the box, so Checked gives the new state: ticked adds the
        ' "M" forcing, unticked removes it.
        If force_droits.Checked Then
            ajouteForcageAMO_Lib("M")
        Else
            supprimeForcageAMO_Lib("M")
        End If
        Recalcule()
    End Sub

    ' « F » : facture en maternité avec le forçage des droits.
    Private Sub btForcageMaternite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btForcageMaternite.Click
        ' Nature 1 is set first so that maj_nature enables force_droits before it is ticked.
        ssv_ecrans.setNatureAssurance(1)
        maj_nature()
        ' Setting Checked from code does not raise Click, so the handler is called directly to add
        ' the forcing; it ends with Recalcule, which is why only the other branch recalculates
        ' itself.
        If Not force_droits.Checked Then
            force_droits.Checked = True
            force_droits_Click(force_droits, New System.EventArgs())
        Else
            Recalcule()
        End If
    End Sub

    ' Situation particulière (victime d'attentat, origine de la prescription).
    Private Sub CasParticuliersBt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CasParticuliersBt.Click
        ' The dialog works on copies of the two invoice values; they are written back whatever way
        ' the dialog was closed.
        Dim f As New ZenveLio.CasParticuliers
        f.victimeAttentat = facfse.ident.victimeAttentat
        f.OriginePrescription = facfse.ident.origine_prescription
        f.ShowDialog()
        facfse.ident.victimeAttentat = f.victimeAttentat
        facfse.ident.origine_prescription = f.OriginePrescription
        Recalcule()
    End Sub

    ' Cases de remboursement : 0 ALD, 4 tiers payant S.S., 5 tiers payant mutuelle.
    Private Sub choix_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles choix.CheckedChanged
        Dim Index As Short = choix.GetIndex(eventSender)
        ' Indexes other than 0, 4 and 5 change nothing in facfse but still trigger Recalcule.
        If flg_maj_ecran Or enchargement Then Exit Sub
        Select Case Index
            Case 0
                facfse.ident.aldfse = If(choix(0).Checked, "O", "N")
            Case 4
                ' The "O"/"N" text and the Boolean copy of each third-party payment flag are kept
                ' in step.
                facfse.ident.tpamo = If(choix(4).Checked, "O", "N")
                facfse.ident.tpAmo_b = choix(4).Checked
            Case 5
                facfse.ident.tpcomp = If(choix(5).Checked, "O", "N")
                facfse.ident.tpAmc_b = choix(5).Checked
        End Select
        Recalcule()
    End Sub

    Private Sub avance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles avance.Click
        facfse.ident.avance_de_frais = avance.Checked
        Recalcule()
    End Sub

    Private Sub domicile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles domicile.Click
        ' CheckState as a number: 0 unchecked, 1 checked, 2 indeterminate.
        facfse.ident.lieuexecfse = CShort(domicile.CheckState)
        Recalcule()
    End Sub

    Private Sub dreSsFse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dreSsFse.Click
        facfse.ident.en_dreSsFse = dreSsFse.Checked
        Recalcule()
    End Sub

    ' Action de prévention commune AMO/AMC sur toutes les lignes de la facture.
    Private Sub preventioncommune_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles preventioncommune.CheckStateChanged
        Dim i As Short
        If flg_maj_ecran Or enchargement Then Exit Sub
        ' Only lines whose prestation combo holds text take the flag; empty lines keep their own
        ' value.
        For i = 0 To Prev.Count() - 1
            If cprestation(i) IsNot Nothing AndAlso cprestation(i).Text <> "" Then saisiefse(i).preventioncommune = preventioncommune.Checked
        Next
        Recalcule()
    End Sub

    ' Prescription par un médecin SNCF : sa spécialité est demandée.
    Private Sub Check5_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check5.CheckStateChanged
        speciaprescrip.Enabled = Check5.Checked
        If Check5.Checked Then
            ' The SNCF specialty list is loaded once, at the first tick; unticking clears the
            ' selection and passes -1 to the library.
            If speciaprescrip.Items.Count = 0 Then speciaprescrip.Items.AddRange(Interface_entree_cps.getListeSpecialitePrescripteursSNCF().ToArray())
        Else
            speciaprescrip.SelectedIndex = -1
            Interface_entree_cps.selectSpecialitePrescripteurSNCF(-1)
        End If
        Recalcule()
    End Sub

    Private Sub speciaprescrip_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles speciaprescrip.SelectedIndexChanged
        ' The -1 index set by Check5 is ignored here, because Check5 already reported the
        ' deselection.
        If speciaprescrip.SelectedIndex < 0 Then Exit Sub
        Interface_entree_cps.selectSpecialitePrescripteurSNCF(speciaprescrip.SelectedIndex)
        Recalcule()
    End Sub

    ' ---------------------------------------------------------------- cotation
    Private Sub Ccomplement_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ccomplement.SelectionChangeCommitted
        maj_ccomplement_click(Me)
        Recalcule()
    End Sub

    Private Sub Ccomplement_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Ccomplement.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        maj_keydown(KeyCode, Ccomplement)
    End Sub

    Private Sub cqualificatif_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cqualificatif.SelectedIndexChanged
        If flg_maj_ecran Or enchargement Then Exit Sub
        maj_cqualificatif_click(Me)
        Recalcule()
    End Sub

    Private Sub cqualificatif_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cqualificatif.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        maj_keydown(KeyCode, cqualificatif)
    End Sub

    Private Sub cidf_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cidf.SelectionChangeCommitted
        maj_cidk_click(Me, -1, cidf)
    End Sub

    Private Sub cidf_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cidf.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        maj_keydown(KeyCode, cidf)
    End Sub

    Private Sub cappareil_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cappareil.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 keeps the modifier bits as a small number: Shift 1, Ctrl 2,
        ' Alt 4, so Shift+Ctrl gives 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        boite_keydown(KeyCode, Shift, cappareil)
    End Sub

    ' Motif d'exonération des actes CCAM ; un double clic sur son libellé les efface.
    Private Sub cexo_tmCCAM_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cexo_tmCCAM.SelectedIndexChanged
        If flg_maj_ecran Or enchargement Then Exit Sub
        frmcexo_tmCCAM_Click(Me)
        Recalcule()
    End Sub

    Private Sub labexo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles labexo.DoubleClick
        frmcexo_tmCCAM_DblClick(Me)
        Recalcule()
    End Sub

    ' Tarif de la sécurité sociale : les montants sont recalculés sans forçage de l'écran.
    Private Sub b_tarif_ss_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_tarif_ss.Click
        Dim i As Short
        ' All three forced values of every forcing slot are emptied, so the next recalculation
        ' uses only the computed amounts.
        For i = 0 To UBound(ssv_ecrans.Forcage)
            ssv_ecrans.Forcage(i).force_remboursement_amo = ""
            ssv_ecrans.Forcage(i).force_remboursement_amc = ""
            ssv_ecrans.Forcage(i).force_Taux_rbmt = ""
        Next
        Recalcule()
    End Sub

    ' 100 % AMC : la mutuelle prend le reste de chaque acte.
    Private Sub Bt100pAMC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bt100pAMC.Click
        Dim i As Short
        Dim reste As Double
        For i = 1 To getNbPrestationsLigne(0)
            If facfse.prest(i).num_prestation > 0 Then
                ' Example: paid 30.00 with 21.00 from the AMO leaves 9.00, stored as "900" in
                ' Forcage and passed as 9 at index i-1; a negative remainder is clamped to 0.
                reste = facfse.prest(i).montantpaye - facfse.prest(i).rembamo
                If reste < 0 Then reste = 0
                ssv_ecrans.Forcage(i).force_remboursement_amc = CStr(CInt(reste * 100))
                Interface_entree_complementaire.ajouteForcageAMC(0, i - 1, reste)
            End If
        Next
        Recalcule()
    End Sub

    ' Une date par acte, dans l'ordre des actes ; les lignes de la facture suivent ces dates.
    Private Sub datesActesBt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles datesActesBt.Click
        Dim j As Short
        Dim s As String
        Dim dates As New List(Of Date)
        ' Each of the 99 prestation slots that has a number and a name asks for one date,
        ' defaulting to the invoice date; a non-date answer, Cancel included, leaves before the
        ' list is touched.
        For j = 1 To 99
            If facfse.prest(j).num_prestation > 0 AndAlso facfse.prest(j).presta_Renamed.Length > 0 Then
                s = InputBox("Date de l'acte " & facfse.prest(j).presta_Renamed, "Dates des actes", VB6.Format(facfse.ident.datfse, "dd/mm/yyyy"))
                If Not IsDate(s) Then Exit Sub
                dates.Add(CDate(s))
            End If
        Next
        ' The list is replaced as a whole, in slot order, before the two ssv_ecrans calls that use
        ' it.
        ssv_ecrans.listeDatesActes.Clear()
        ssv_ecrans.listeDatesActes.AddRange(dates)
        ssv_ecrans.mettreAPlatPrestations()
        ssv_ecrans.appliquerDatesPrestations()
        Recalcule()
    End Sub

    ' Visualisation ou modification de l'acte CCAM choisi dans la grille.
    Private Sub modifie_acte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modifie_acte.Click
        Dim ligne As Short = GridCCAM.RowSel
        ' Row 0 is the header and the last row is refused, so with 5 rows only rows 1 to 3 are
        ' accepted.
        If ligne <= 0 Or ligne >= GridCCAM.Rows - 1 Then
            MsgBox("Veuillez sélectionner un acte !", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Init_Details_structure(ligne, True)
        ' frmfacte gets its input through tampon: this form's name, the code in column 0 and the
        ' grid row.
        tampon(0) = Me.Name
        tampon(1) = GridCCAM.get_TextMatrix(ligne, 0)
        tampon(2) = ligne
        Dim f As New frmfacte
        f.ShowDialog()
        ' The edited details are saved back only when the sheet is not locked; the amounts are
        ' recalculated either way.
        If Not flg_verrou Then Sauve_details_Presta(ligne, True, 1)
        Recalcule()
    End Sub

    ' ---------------------------------------------------------------- détail de la facture
    ' Grille « Détails facture » : une ligne par ligne de saisie, la dernière en haut (GridFse_DblClick
    ' retrouve la ligne par ce même ordre).
    Private Sub refresh_grid_fse()
        Dim nb, r, l As Integer
        Dim p As Short
        Dim titres() As String = {"Date", "Acte", "Honoraire", "Prix", "Taux", "AMO", "AMC", "Exo", "Prév.", "Qualif.", "Formule"}
        nb = getNbPrestationsLigne(0)
        With GridFse
            .Clear()
            .Cols = titres.Length
            ' One header row plus one row for each l from 0 to nb.
            .Rows = nb + 2
            .FixedRows = 1
            For r = 0 To titres.Length - 1
                .set_TextMatrix(0, r, titres(r))
            Next
            For l = 0 To nb
                ' Example: nb = 3 gives rows 4, 3, 2, 1 for l = 0 to 3, so the highest l sits just
                ' under the header; entries with no prestation index leave their row empty.
                r = nb + 1 - l
                p = facfse.wprest(l).wnoprestfac
                If p > 0 Then
                    .set_TextMatrix(r, id_col_date, VB6.Format(facfse.ident.datfse, "dd/mm/yyyy"))
                    .set_TextMatrix(r, id_col_acte, facfse.prest(p).presta_Renamed & " " & facfse.prest(p).coefficient)
                    .set_TextMatrix(r, id_col_honoraire, VB6.Format(facfse.prest(p).montantpaye, "0.00"))
                    .set_TextMatrix(r, id_col_prix, VB6.Format(facfse.prest(p).prixunitaire, "0.00"))
                    .set_TextMatrix(r, id_col_taux, CStr(facfse.prest(p).tauxremb))
                    .set_TextMatrix(r, id_col_amo, VB6.Format(facfse.prest(p).rembamo, "0.00"))
                    .set_TextMatrix(r, id_col_AMC, VB6.Format(facfse.prest(p).rembcomp, "0.00"))
                    .set_TextMatrix(r, id_col_exo, CStr(facfse.prest(p).codjustif))
                    ' Entry l of wprest is saisie l-1, the same offset maj_prevention_amo_amc
                    ' uses.
                    .set_TextMatrix(r, id_col_prev, If(saisiefse(l - 1).preventioncommune, "O", "N"))
                    .set_TextMatrix(r, id_col_qualif, facfse.prest(p).qualifdep)
                    .set_TextMatrix(r, id_col_formule, If(facfse.prest(p).nbChoixFormuleSTSacte > 0, "...", ""))
                End If
            Next
        End With
    End Sub

    ' Forçage du montant remboursé par l'AMO d'une ligne (vide : montant calculé).
    Private Sub forcage_montant_amo(ByRef num_presta As Short, ByRef sMontant As String)
        ' wprest maps a screen line to its prestation index; a line without one is ignored.
        Dim p As Short = facfse.wprest(num_presta).wnoprestfac
        Dim s As String
        If p <= 0 Then Exit Sub
        s = InputBox("Montant remboursé par l'AMO :" & BasChaine.CrLf & "Pour retrouver la valeur calculée, vider le champ", "Forçage AMO", sMontant)
        ' An empty answer, Cancel included, removes the forcing and passes the current AMO amount;
        ' an unchanged or non-numeric answer skips both branches, but Recalcule still runs.
        If s = "" Then
            forcageMontantPresta(False, "", structures_publiques_librairie.eTypePresta.modeNGAP, p, num_presta, facfse.prest(p).rembamo)
            ssv_ecrans.Forcage(p).force_remboursement_amo = ""
        ElseIf IsNumeric(s) And s <> sMontant Then
            forcageMontantPresta(True, StringUtil.VerifSepDeci(s), structures_publiques_librairie.eTypePresta.modeNGAP, p, num_presta, 0)
            ' The library gets the amount with its decimal separator passed through VerifSepDeci,
            ' while Forcage keeps the value from centimes as text.
            ssv_ecrans.Forcage(p).force_remboursement_amo = CStr(centimes(s))
        End If
        Recalcule()
    End Sub

    ' Forçage du montant remboursé par la mutuelle d'une ligne (vide : plus de forçage).
    Private Sub forcage_montant_amc(ByRef num_presta As Short, ByRef sMontant As String)
        Dim p As Short = facfse.wprest(num_presta).wnoprestfac
        Dim s As String
        If p <= 0 Then Exit Sub
        s = InputBox("Montant remboursé par l'AMC :" & BasChaine.CrLf & "Pour retrouver la valeur calculée, vider le champ", "Forçage AMC", sMontant)
        If s = "" Then
            ' Clearing the field resets only rembcomp and the Forcage text here.
            facfse.prest(p).rembcomp = 0
            ssv_ecrans.Forcage(p).force_remboursement_amc = ""
        ElseIf IsNumeric(s) And s <> sMontant Then
            ssv_ecrans.Forcage(p).force_remboursement_amc = CStr(centimes(s))
            ' The library indexes prestations from 0, hence p-1.
            Interface_entree_complementaire.ajouteForcageAMC(0, p - 1, CDbl(StringUtil.VerifSepDeci(s)))
        End If
        Recalcule()
    End Sub

    ' Prévention commune AMO/AMC d'une ligne (la ligne 1 de la facture est la saisie 0).
    Private Sub maj_prevention_amo_amc(ByRef num_presta As Short, ByVal flg As Boolean)
        saisiefse(num_presta - 1).preventioncommune = flg
        Recalcule()
    End Sub

    ' ---------------------------------------------------------------- entente préalable
    Private Sub centente_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles centente.SelectedIndexChanged
        ' The date is enabled for any agreement choice but the first and gets today's date when
        ' empty; this runs even while loading, and only the button refresh is skipped.
        tdate.Enabled = centente.SelectedIndex > 0
        If tdate.Enabled And tdate.Text = "" Then tdate.Text = sDateJour
        If flg_maj_ecran Or enchargement Then Exit Sub
        maj_bouton_frm()
    End Sub

    Private Sub tdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Enter
        tdate.Tag = tdate.Text
    End Sub

    Private Sub tdate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tdate.KeyDown
        ' Delete with the whole text selected empties the field at once and the key is marked
        ' handled.
        If eventArgs.KeyCode = Keys.Delete And tdate.SelectionLength = Len(tdate.Text) Then
            tdate.Text = ""
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub tdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tdate.KeyPress
        ' date_keypress may change KeyAscii; 0 means the character is refused, so the key is
        ' marked handled.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        date_keypress(tdate, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub tdate_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tdate.KeyUp
        date_keyup(tdate)
    End Sub

    Private Sub tdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Leave
        Call date_lostfocus(tdate, True, Nothing, Nothing)
        If Not (flg_maj_ecran Or enchargement) Then maj_bouton_frm()
    End Sub

    Private Sub tdate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.TextChanged
        majBoutonRetour()
    End Sub

    ' Demande d'entente préalable imprimée (aperçu BPrintDEP).
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim police As New Font("Arial", 10)
        Dim titre As New Font("Arial", 14, FontStyle.Bold)
        Dim x As Single = e.MarginBounds.Left
        Dim y As Single = e.MarginBounds.Top
        Dim h As Single = police.GetHeight(e.Graphics)
        Dim i As Short
        e.Graphics.DrawString("DEMANDE D'ENTENTE PREALABLE", titre, Brushes.Black, x, y)
        ' Lines start at the top-left margin; the title is followed by twice its height, and each
        ' later line by one body line height.
        y = y + titre.GetHeight(e.Graphics) * 2
        For Each ligne As String In New String() {
                "Praticien : Dr " & Medecin.nom & " " & Medecin.prenom & "   N° " & Medecin.num_identification_ps & Medecin.cle_num_identification_ps,
                "Assuré : " & facfse.ident.nom_assure & " " & facfse.ident.prenom_assure,
                "Date : " & tdate.Text & "   " & centente.Text,
                "", "Actes soumis à entente préalable :"}
            e.Graphics.DrawString(ligne, police, Brushes.Black, x, y)
            y = y + h
        Next
        ' Only lines with an agreement code are listed, all on a single page.
        For i = 1 To getNbPrestationsLigne(0)
            If facfse.prest(i).num_prestation > 0 And facfse.prest(i).ep <> "" Then
                e.Graphics.DrawString("   " & facfse.prest(i).presta_Renamed & " " & facfse.prest(i).coefficient & "   " & VB6.Format(facfse.prest(i).montantpaye, "0.00") & " €", police, Brushes.Black, x, y)
                y = y + h
            End If
        Next
        e.HasMorePages = False
    End Sub

    ' ---------------------------------------------------------------- accident du travail
    ' Numéro, clé et date de l'accident du travail de l'écran dans la facture.
    Private Sub refreshNumAt()
        ' The accident boxes are read only for nature 2; any other nature leaves these invoice
        ' fields alone.
        If ssv_ecrans.getIdNatureAssurance() <> 2 Then Exit Sub
        facfse.ident.noacc = num_accident.Text
        facfse.ident.cleacct = cle_accident.Text
        If IsDate(ddate(2).Text) Then facfse.ident.dateaccmat = ddate(2).Text
        facfse.ident.atnbjours = tnbjours.Text
    End Sub

    Private Sub Numero_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles num_accident.KeyPress, cle_accident.KeyPress, tnbjours.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' num_keypress filters the key; a KeyAscii of 0 means it was refused.
        bascontrole.num_keypress(CType(eventSender, Control), KeyAscii, False)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ' Organisme destinataire de l'AT choisi : son identifiant, son code et son régime.
    Private Sub C_AT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C_AT.SelectedIndexChanged
        Dim trouve As Boolean
        If C_AT.SelectedIndex < 0 Then Exit Sub
        For Each o As structures_publiques_cartevitale.organismeAt In interface_entree_vitale.getOrganismesAt()
            ' The entry matches on either its AT number or its organism number; the first match
            ' fills the boxes, the code being number, space and key.
            If o.numeroAt = C_AT.Text Or o.numeroOrganisme = C_AT.Text Then
                TIdAT.Text = o.numeroAt
                TCodeAT.Text = o.numeroAt & " " & o.cleNumeroOrganisme
                organismeAT.Text = o.numeroOrganisme
                trouve = True
                Exit For
            End If
        Next
        ' Text with no match still becomes the identifier, and organismeAT keeps its previous
        ' value.
        If Not trouve Then TIdAT.Text = C_AT.Text
        BModifAT.Enabled = True
        BSupprAT.Enabled = True
        maj_organisme_at()
    End Sub

    Private Sub maj_organisme_at()
        Dim s As String = organismeAT.Text
        ' A value of at least 9 characters splits as regime = first 2, caisse = characters 3 to 5,
        ' centre = last 4; anything shorter leaves the invoice fields as they were but still
        ' recalculates.
        If Len(s) >= 9 Then
            facfse.ident.regime_accident_de_travail = Strings.Left(s, 2)
            facfse.ident.caisse_accident_de_travail = Mid(s, 3, 3)
            facfse.ident.centre_accident_de_travail = Strings.Right(s, 4)
        End If
        Recalcule()
    End Sub

    Private Sub CPieceAT_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CPieceAT.SelectedIndexChanged
        If CPieceAT.SelectedIndex < 0 Then Exit Sub
        ' Only VB6.ListBoxItem entries carry item data; other items leave the code unchanged.
        If TypeOf CPieceAT.SelectedItem Is VB6.ListBoxItem Then facfse.ident.code_piece_justificative = VB6.GetItemData(CPieceAT, CPieceAT.SelectedIndex)
        Recalcule()
    End Sub

    ' Ajout d'un organisme destinataire : son identifiant est saisi (validé en quittant la zone).
    Private Sub BAddAT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAddAT.Click
        ' -1 marks an addition: TIdAT_Leave fails its range test and appends; the organism is
        ' prefilled from the Vitale card.
        n_dataAT = -1
        C_AT.SelectedIndex = -1
        TIdAT.Text = ""
        TCodeAT.Text = ""
        organismeAT.Text = getOrganismeAtVitale()
        TIdAT.Enabled = True
        TCodeAT.Enabled = True
        TIdAT.Focus()
    End Sub

    Private Sub BModifAT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BModifAT.Click
        If C_AT.SelectedIndex < 0 Then Exit Sub
        ' The index of the item TIdAT_Leave will replace.
        n_dataAT = C_AT.SelectedIndex
        TIdAT.Enabled = True
        TCodeAT.Enabled = True
        TIdAT.Focus()
    End Sub

    Private Sub BSupprAT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BSupprAT.Click
        If C_AT.SelectedIndex < 0 Then Exit Sub
        ' Removing the organism also clears the three AT fields of the invoice.
        C_AT.Items.RemoveAt(C_AT.SelectedIndex)
        TIdAT.Text = ""
        TCodeAT.Text = ""
        organismeAT.Text = ""
        facfse.ident.regime_accident_de_travail = ""
        facfse.ident.caisse_accident_de_travail = ""
        facfse.ident.centre_accident_de_travail = ""
        Recalcule()
    End Sub

    ' L'identifiant saisi devient un organisme de la liste (nouveau ou modifié).
    Private Sub TIdAT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIdAT.Leave
        ' The box is editable only after Add or Modify, so leaving it at any other time does
        ' nothing.
        If Not TIdAT.Enabled Then Exit Sub
        If Trim(TIdAT.Text) <> "" Then
            ' A valid index replaces that item, while -1 or an index past the end appends; an
            ' empty identifier adds nothing.
            If n_dataAT >= 0 And n_dataAT < C_AT.Items.Count Then
                C_AT.Items(n_dataAT) = Trim(TIdAT.Text)
            Else
                C_AT.Items.Add(Trim(TIdAT.Text))
            End If
        End If
        TIdAT.Enabled = False
        TCodeAT.Enabled = False
        ' The index goes back to 0; Add and Modify each set it again before editing.
        n_dataAT = 0
        maj_organisme_at()
    End Sub

    Private Sub TIdAT_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIdAT.TextChanged
        ' Modify and Delete follow whether a list item is selected.
        BModifAT.Enabled = C_AT.SelectedIndex >= 0
        BSupprAT.Enabled = C_AT.SelectedIndex >= 0
        majBoutonRetour()
    End Sub

End Class
