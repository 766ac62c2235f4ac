' Edits reference data held in shared DAO recordsets: security regimes (regime), their
' caisse/centre codes (CaisseCentre), specialties with their night and Sunday amounts
' (specialite), and specialty-to-prestation links (liaison). Picking an entry in Cregime, CCaisse
' or cspecialite moves the matching recordset to that row and copies its fields into the text
' boxes. BAjouter and BSupprimer write those boxes back or delete the row, then rebuild the combos
' so they match the tables. Cregime drives CCaisse, because choosing a regime reloads the caisse
' list for that regime number. Most handlers end with maj_boutons so button states follow every
' change.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Imports ZenveLio.accesbd32
Imports ZenveLio.Tarif_UtilisateurNameSpace


Partial Friend Class frmdefssv
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared Click handler for both add buttons, wired in frmdefssv_Load. The regime row is
    ''' written first, then the caisse/centre row. The caisse part only runs when the regime was
    ''' accepted, so a refused regime leaves CaisseCentre untouched.
    ''' </summary>
    Private Sub BAjouter_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = bascommun_frm.getindex(Sender)
        Dim Record As Integer

        ' Linear scan for a regime whose num equals the typed code, for example "01" gives Val 1.
        ' When the loop ends with EOF, no regime has that code.
        BaseUtil.IndexEnr(regime, "num")
        Do Until regime.EOF
            If regime.Fields.Item("num").Value = Val(TCodeRegime.Text) Then Exit Do
            regime.MoveNext()
        Loop

        ' Combo entry 0 is the creation entry. Creating a code that already exists is refused,
        ' while a match reached from any other entry is treated as an edit of that row.
        If Not regime.EOF And Cregime.SelectedIndex = 0 Then
            MsgBox("Ce code régime existe deja dans la base" + CrLf + "Impossible d'ajouter ce nouveau regime ")
            ' Going through -1 before 0 makes SelectedIndexChanged fire again even when 0 was
            ' already selected. The -1 call exits early in the handler, and the 0 call reloads the
            ' text boxes.
            Cregime.SelectedIndex = -1
            Cregime.SelectedIndex = 0
        Else

            If Not regime.EOF Then
                BaseUtil.EditEnr(regime, Nothing)
            Else
                ' A new row gets perso = True. An edited row keeps whatever perso value it already
                ' had.
                BaseUtil.AddNewEnr(regime, 0)
                regime.Fields.Item("perso").Value = True
            End If

            regime.Fields.Item("phase").Value = True
            regime.Fields.Item("num").Value = Val(TCodeRegime.Text)
            regime.Fields.Item("nom").Value = TNomRegime.Text
            regime.Fields.Item("type_destinataire").Value = TTypeRegime.Text
            BaseUtil.UpdateEnr(regime, False)

            BaseUtil.IndexEnr(CaisseCentre, "num_regime-num_caisse-num_centre")
            ' Seeks on the three-part index (regime, caisse, centre), so the same caisse and
            ' centre numbers may exist under another regime.
            BaseUtil.SeekEnr(CaisseCentre, "=", Val(TCodeRegime.Text), Val(TCodeCaisse.Text), Val(TCodeCentre.Text), Nothing, Nothing)
            If Not NoMatch(CaisseCentre) And CCaisse.SelectedIndex = 0 Then
                MsgBox("Ces codes caisse et centre existent deja dans la base" + CrLf + "Impossible d'ajouter cec nouveaux caisse et centre")
                CCaisse.SelectedIndex = -1
                CCaisse.SelectedIndex = 0
            Else
                If Not NoMatch(CaisseCentre) Then
                    BaseUtil.EditEnr(CaisseCentre, Nothing)
                Else
                    BaseUtil.AddNewEnr(CaisseCentre, 0)
                End If
                CaisseCentre.Fields.Item("num_regime").Value = Val(TCodeRegime.Text)
                CaisseCentre.Fields.Item("num_caisse").Value = Val(TCodeCaisse.Text)
                CaisseCentre.Fields.Item("num_centre").Value = Val(TCodeCentre.Text)
                CaisseCentre.Fields.Item("num_organisme").Value = Val(TCodeDestinataire.Text)
                CaisseCentre.Fields.Item("num_informatique").Value = Val(TCodeinformatique.Text)
                CaisseCentre.Fields.Item("libelle").Value = TNomCaisseCentre.Text
                BaseUtil.UpdateEnr(CaisseCentre, False)
                ' Each key is read before the combo is rebuilt. The rebuild re-lists the tables,
                ' and the key is then passed to SelItem with the rebuilt list.
                Record = regime.Fields.Item("num").Value
                InitComboRegime()
                SelItem(Record, Cregime, 0)
                Record = CaisseCentre.Fields.Item("num").Value
                ' The caisse list is rebuilt for the regime just written, so a new regime's caisse
                ' appears straight away.
                InitComboCaisse(Val(TCodeRegime.Text))
                SelItem(Record, CCaisse, 0)
            End If

        End If

    End Sub


    Private Sub BAnnuleTousForcage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAnnuleTousForcage.Click
        AnnuleTousForcage()
    End Sub


    Private Sub BConfig_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BConfig.Click

    End Sub


    Private Sub BMajDateHeure_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BMajDateHeure.Click
        maj_config()
    End Sub

    ''' <summary>
    ''' Shared Click handler for both delete buttons. The sender's index selects the table: 0 means
    ''' regime, any other index means caisse/centre. After the delete, the matching combo is rebuilt
    ''' and SelItem gets a key of 0.
    ''' </summary>
    Private Sub BSupprimer_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Index As Short = bascommun_frm.getindex(Sender)
        Dim Record As Integer
        Select Case Index
            Case 0 'régime de sécu
                DeleteEnr(regime, Nothing, 0)
                Record = 0
                InitComboRegime()
                SelItem(Record, Cregime, 0)

            Case Else ' caisse centre
                ' Only a CaisseCentre row with a positive num is deleted.
                If CaisseCentre.Fields.Item("num").Value > 0 Then
                    DeleteEnr(CaisseCentre, Nothing, 0)
                    Record = 0
                    InitComboCaisse(Val(TCodeRegime.Text))
                    SelItem(Record, CCaisse, 0)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Soft delete. The reader stays in the TLA table and is only flagged supprime, so it drops out
    ''' of the list that maj_liste_tla reloads.
    ''' </summary>
    Private Sub BSupprTLA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BSupprTLA.Click
        If GridTla.RowSel > 0 Then
            If MsgBox("Confirmez-vous la suppression de ce lecteur de votre cabinet ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Dim rs As DAO.Recordset
                ' The query must use the same filter and order as the grid. This is because column
                ' 0 of the selected row is used as an offset from the first record, not as a key.
                rs = bdd.OpenRecordset("select * from TLA where supprime = false order by enteteNumeroFse desc")
                rs.MoveFirst()
                ' For example, a grid value of 2 moves two records past the first one, to the
                ' third non-deleted reader by descending enteteNumeroFse.
                rs.Move(CInt(Val(GridTla.TextMatrix(GridTla.RowSel, 0))))
                rs.Edit()
                rs.Fields("supprime").Value = True
                rs.Update()
                rs.Close()
                rs = Nothing
                maj_liste_tla()
            End If
        End If
    End Sub

    Private Sub BTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTest.Click
        Dim id As Double
        id = Shell(RepertoireServeur & "odifsv\odifsv.exe", AppWinStyle.NormalFocus)
        On Error GoTo 0
    End Sub

    Private Sub btn_tarif_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        If MsgBox("Voulez-vous mettre à jour vos tarifs par rapport à l'Etalon (suite à une mise à jour par internet) ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.WaitCursor

            Cursor.Current = Cursors.Default
            MsgBox("Mise à jour terminée !")
        End If

    End Sub

    Private Sub BToutesSpecialite_Click()


    End Sub

    ''' <summary>
    ''' Links the current prestation to every specialty that does not have it yet, and leaves
    ''' existing links as they are. Nothing happens when n_prestation is 1 or less.
    ''' </summary>
    Private Sub BToutesSpecialites_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If n_prestation > 1 Then

            specialite.MoveFirst()
            liaison.Index = "num_specialite-num_prestation"
            Do While Not specialite.EOF
                ' Seeks on the composite key (specialty, prestation) to test whether that pair
                ' already exists before adding it.
                liaison.Seek("=", specialite.Fields.Item("num").Value, n_prestation)
                If liaison.NoMatch Then
                    BaseUtil.AddNewEnr(liaison, 0)
                    liaison.Fields.Item("num_specialite").Value = specialite.Fields.Item("num").Value
                    liaison.Fields.Item("num_prestation").Value = n_prestation
                    BaseUtil.UpdateEnr(liaison, False)
                End If
                specialite.MoveNext()
            Loop

        End If
    End Sub

    ''' <summary>
    ''' Loads the CaisseCentre row whose key is stored as item data on the chosen entry, then shows
    ''' its codes zero-padded to fixed widths.
    ''' </summary>
    Private Sub Ccaisse_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CCaisse.SelectedIndexChanged
        If CCaisse.SelectedIndex = -1 Then Exit Sub

        Dim Record As Integer
        Record = VB6.GetItemData(CCaisse, CCaisse.SelectedIndex)

        SelEnrTb(Record, CaisseCentre, 0, "")

        ' Entry 0 stands for a new caisse, so the code boxes are cleared and only the libelle of
        ' the loaded row is shown.
        If CCaisse.SelectedIndex = 0 Then
            TCodeCaisse.Text = ""
            TCodeCentre.Text = ""
            TCodeDestinataire.Text = ""
            TCodeinformatique.Text = ""
            TNomCaisseCentre.Text = CaisseCentre.Fields.Item("libelle").Value
        Else
            ' Padding examples: num_caisse 1 shows as "001", and num_centre 12 shows as "0012".
            TCodeCaisse.Text = VB6.Format(CaisseCentre.Fields.Item("num_caisse").Value, "000")
            TCodeCentre.Text = VB6.Format(CaisseCentre.Fields.Item("num_centre").Value, "0000")
            TNomCaisseCentre.Text = CaisseCentre.Fields.Item("libelle").Value
            TCodeDestinataire.Text = "000"
            ' A negative num_organisme or num_informatique keeps the "000" default instead of
            ' being formatted.
            If CaisseCentre.Fields.Item("num_organisme").Value >= 0 Then TCodeDestinataire.Text = VB6.Format(CaisseCentre.Fields.Item("num_organisme").Value, "000")
            TCodeinformatique.Text = "000"
            If CaisseCentre.Fields.Item("num_informatique").Value >= 0 Then TCodeinformatique.Text = VB6.Format(CaisseCentre.Fields.Item("num_informatique").Value, "000")
        End If

        maj_boutons()

    End Sub
    Private Sub clecteur_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles clecteur.SelectedIndexChanged
        On Error Resume Next
    End Sub


    Public Sub CNom_Click()
        commun_cnom_click(Me)
        maj_ecran()
    End Sub

    Private Sub cnom_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_cnom_keydown(Me, KeyCode)
    End Sub
    ''' <summary>
    ''' Loads the chosen regime into the boxes and rebuilds CCaisse so it only lists the caisses of
    ''' that regime. A regime num of 1 shows as "01".
    ''' </summary>
    Private Sub cregime_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cregime.SelectedIndexChanged
        If Cregime.SelectedIndex = -1 Then Exit Sub

        Dim Record As Integer
        Record = VB6.GetItemData(Cregime, Cregime.SelectedIndex)
        SelEnrTb(Record, regime, 0, "")
        TCodeRegime.Text = VB6.Format(regime.Fields.Item("num").Value, "00")
        TNomRegime.Text = regime.Fields.Item("nom").Value
        TTypeRegime.Text = regime.Fields.Item("type_destinataire").Value

        InitComboCaisse(regime.Fields.Item("num").Value)
        maj_boutons()

    End Sub

    ''' <summary>
    ''' Switches the displayed specialty. It first saves pending edits of the previous one, then
    ''' fills the amounts and reselects its linked prestations in lprestation.
    ''' </summary>
    Sub Cspecialite_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cspecialite.SelectedIndexChanged
        Dim i As Short

        Cursor.Current = Cursors.WaitCursor
        ' The save has to run before n_specialite is overwritten so the edits go to the specialty
        ' being left. It only runs on tab 0 when enregistre is enabled.
        If n_specialite > 0 And ssv.SelectedIndex = 0 And enregistre.Enabled Then maj_enr()
        If cspecialite.SelectedIndex > -1 Then
            n_specialite = VB6.GetItemData(cspecialite, cspecialite.SelectedIndex)
        Else
            n_specialite = 0
        End If
        ' With no entry selected, n_specialite is 0 and SelEnrTb is called with key 0.
        SelEnrTb(n_specialite, specialite, 0, "")

        nom_specialite.Text = specialite.Fields.Item("nom").Value
        ' Amounts are stored in hundredths: a stored 2500 is passed as 25 to PrixCadre.
        nuit_av.Text = PrixCadre(specialite.Fields.Item("nuit_av").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
        nuit_ap.Text = PrixCadre(specialite.Fields.Item("nuit_ap").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
        dimanche_av.Text = PrixCadre(specialite.Fields.Item("dimanche_av").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
        dimanche_ap.Text = PrixCadre(specialite.Fields.Item("dimanche_ap").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
        date_ssv_pr.Text = CStr(specialite.Fields.Item("date_ssv").Value)

        DirectCast(agree, System.Windows.Forms.CheckBox).Checked = specialite.Fields.Item("cps_valide").Value
        ' The list is hidden while every entry is deselected and the links are reapplied one by
        ' one. It is shown again afterwards.
        lprestation.Visible = False

        System.Windows.Forms.Application.DoEvents()
        For i = 0 To lprestation.Items.Count - 1
            lprestation.SetSelected(i, False)
        Next i
        BaseUtil.IndexEnr(liaison, "num_specialite")

        ' The liaison index is ordered by num_specialite, so the loop below walks the specialty's
        ' links one after another and stops at the first row for another specialty.
        BaseUtil.SeekEnr(liaison, "=", n_specialite, Nothing, Nothing, Nothing, Nothing)

        Do While Not liaison.EOF And Not liaison.NoMatch
            If liaison.Fields.Item("num_specialite").Value <> n_specialite Then Exit Do

            Dim Position As Integer
            ' SelItemNew returns -1 when the linked prestation is not in the list, and such links
            ' are skipped.
            Position = SelItemNew(liaison.Fields.Item("num_prestation").Value, lprestation, -1)
            If Position > -1 Then lprestation.SetSelected(Position, True)

            liaison.MoveNext()
        Loop


        lprestation.Visible = True
        lprestation.Refresh()
        If lprestation.Items.Count > 0 Then
            ' The first entry is made the current item once the links have been reapplied.
            lprestation.SelectedIndex = 0
        End If
        Cursor.Current = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        maj_boutons()

    End Sub

    ''' <summary>
    ''' Keeps the text as it was when the field gained focus in its Tag.
    ''' </summary>
    Private Sub date_ssv_pr_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_ssv_pr.Enter
        date_ssv_pr.Tag = date_ssv_pr.Text
    End Sub
    Private Sub date_ssv_pr_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles date_ssv_pr.KeyPress
        ' The date helper can change or reject the typed character. A KeyAscii set to 0 means the
        ' key is rejected, so Handled stops the TextBox from inserting it. The same pattern is
        ' used by the other KeyPress handlers here.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        date_keypress(date_ssv_pr, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub date_ssv_pr_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_ssv_pr.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Keys.Shift, Control and Alt sit above bit 16, so dividing KeyData by &H10000 gives 1, 2
        ' and 4 for those modifiers, for example Ctrl+A gives 2.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        date_keyup(date_ssv_pr)
    End Sub

    ''' <summary>
    ''' Sunday and night amount boxes pass their keystrokes to the shared prix_ helpers. KeyDown,
    ''' KeyPress and KeyUp are each forwarded, with the same box as target.
    ''' </summary>
    Private Sub dimanche_ap_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles dimanche_ap.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        prix_keydown(dimanche_ap, KeyCode)
    End Sub


    Private Sub dimanche_ap_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles dimanche_ap.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        prix_keypress(dimanche_ap, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub


    Private Sub dimanche_ap_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles dimanche_ap.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        prix_keyup(dimanche_ap, KeyCode, Nothing, "")
    End Sub


    Private Sub dimanche_av_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles dimanche_av.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        prix_keydown(dimanche_av, KeyCode)
    End Sub


    Private Sub dimanche_av_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles dimanche_av.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        prix_keypress(dimanche_av, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub


    Private Sub dimanche_av_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles dimanche_av.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        prix_keyup(dimanche_av, KeyCode, Nothing, "")

    End Sub


    Private Sub File_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File.SelectedIndexChanged
        maj_boutons()
    End Sub
    Sub maj_ecran()

        ' activation des boutons
        maj_boutons()
    End Sub
    Sub frmdefssv_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
    End Sub
    Sub frmdefssv_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        FinFormDeactivate(Me, FrmMdi.menu_vide.Name)
    End Sub

    ''' <summary>
    ''' Calls maj_pensebete only when FlgPensebeteActif is False.
    ''' </summary>
    Private Sub Form_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        If FlgPensebeteActif = False Then frmpensebete.maj_pensebete(-5)
    End Sub
    ''' <summary>
    ''' Both button pairs are wired here instead of with Handles. BAjouter_Click and
    ''' BSupprimer_Click use the sender's index to tell the pair apart.
    ''' </summary>
    Sub frmdefssv_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)

        AddHandler _BAjouter_0.Click, AddressOf BAjouter_Click
        AddHandler _BAjouter_1.Click, AddressOf BAjouter_Click
        AddHandler _BSupprimer_0.Click, AddressOf BSupprimer_Click
        AddHandler _BSupprimer_1.Click, AddressOf BSupprimer_Click
    End Sub

    Private Sub Lprestation_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lprestation.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
        Dim y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)


    End Sub


    Private Sub maj_soft_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles maj_soft.Click

    End Sub
    Private Sub nuit_ap_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nuit_ap.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        prix_keydown(nuit_ap, KeyCode)

    End Sub


    Private Sub nuit_ap_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles nuit_ap.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        prix_keypress(nuit_ap, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub


    Private Sub nuit_ap_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nuit_ap.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        prix_keyup(nuit_ap, KeyCode, Nothing, "")

    End Sub


    Private Sub nuit_av_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nuit_av.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        prix_keydown(nuit_av, KeyCode)

    End Sub


    Private Sub nuit_av_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles nuit_av.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        prix_keypress(nuit_av, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub


    Private Sub nuit_av_KeyUp(ByVal Sender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nuit_av.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        prix_keyup(nuit_av, KeyCode, Nothing, "")

    End Sub


    ''' <summary>
    ''' Returns to the menu form whose number is held in NumFrmRetour.
    ''' </summary>
    Sub retour_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        basaltyse.appel_frm_menu(NumFrmRetour, False)
    End Sub


    ''' <summary>
    ''' Parameterless entry point that runs the same save as a click on enregistre.
    ''' </summary>
    Sub enregistre_Click()

        enregistre_Click1(enregistre, New System.EventArgs())
    End Sub
    Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
        commun_enregistre_click(Me, True, Nothing)
    End Sub



    Private Sub ssv_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ssv.SelectedIndexChanged
        Static prec_ssv As Short = ssv.SelectedIndex

        ' On tab 0, the doctor's specialty code is converted with Val (for example "12" gives 12)
        ' and passed to SelItem with cspecialite.
        If ssv.SelectedIndex = 0 Then
            Dim CodeSpecialite As Object = Val(BasCommun.Medecin.code_specialite)
            SelItem(CodeSpecialite, cspecialite, -1)
        End If

        maj_boutons()
        prec_ssv = ssv.SelectedIndex
    End Sub


    Private Sub tadresse_Change()
        maj_boutons()
    End Sub
    Private Sub TCodeCaisse_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TCodeCaisse.TextChanged
        maj_boutons()
    End Sub

    Private Sub TCodeCaisse_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TCodeCaisse.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The limit of 3 matches the three-digit "000" format used when the caisse code is
        ' displayed.
        ctrl_texte_keypress(TCodeCaisse, KeyAscii, 3, "N", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub TCodeCentre_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TCodeCentre.TextChanged
        maj_boutons()
    End Sub


    Private Sub TCodeCentre_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TCodeCentre.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The limit of 4 matches the four-digit "0000" format used for the centre code.
        ctrl_texte_keypress(TCodeCentre, KeyAscii, 4, "N", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Changes to the destination code also refresh the button states, like the caisse and centre
    ''' code boxes.
    ''' </summary>
    Private Sub TCodeDestinataire_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TCodeDestinataire.TextChanged
        maj_boutons()
    End Sub

End Class
