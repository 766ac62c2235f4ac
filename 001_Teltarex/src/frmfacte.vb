' Edits the attributes of one billed act by moving values between the shared detail_acte record
' and the form's controls. On first display the combos are filled, maj_ecran copies detail_acte
' into the controls and shades the forced fields. retour checks the tooth numbers, copies the
' controls back through maj_enr and hides the form, while annule reloads the record and drops the
' edits. tampon carries the calling screen name in slot 0, the act code in slot 1 and the
' prestation number in slot 2. detail_acte keeps money as strings of centimes, so "2500" displays
' as 25. Option Compare Text makes every string test here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports ZenveLio
Friend Class frmfacte
    Inherits System.Windows.Forms.Form

    'Réceptif de prise en compte de la résolution d'écran

    Public baseHeight As Integer
    ''' <summary>
    ''' Together with baseHeight, holds the form size as laid out by the designer. The constructor
    ''' fills both right after InitializeComponent, before the form is ever resized.
    ''' </summary>
    Public baseWidth As Integer
    Const couleur_defaut As Short = 128
    ''' <summary>
    ''' InitializeComponent must run before Height and Width are read, so that the stored size is
    ''' the designed one and not the default size of an empty form.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        baseHeight = Me.Height
        baseWidth = Me.Width
    End Sub
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Public numPrestaEcran As Integer

    ''' <summary>
    ''' Discards unsaved edits by rewriting every control from detail_acte. The form stays open and
    ''' the record itself is not touched.
    ''' </summary>
    Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        maj_ecran()
    End Sub

    ''' <summary>
    ''' The button caption is the only toggle state: ajust_facte swaps it between these two texts,
    ''' so this literal must match the one set there exactly (case aside, under Option Compare
    ''' Text).
    ''' </summary>
    Private Sub BAffAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BAffAll.Click
        If BAffAll.Text = "Afficher tous les attributs" Then
            Call ajust_facte(True)
        Else
            Call ajust_facte(False)
        End If
    End Sub

    Private Sub BDelRegroupe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BDelRegroupe.Click
        'Suppression des codes regroupements crées

        If MsgBox("Confirmez-vous l'annulation des codes regroupements ajoutés ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            ' Save_Attribut receives the del_regroupe action only after a Yes answer. On No
            ' nothing is sent.
            Call basnomen_frm.Save_Attribut("annulation code regroupement", 1, "", "0", "", "", "del_regroupe", 0, True, "", "", "", False, "", "", "", "", "")
        End If

    End Sub

    ''' <summary>
    ''' Opens the parameter dialog for the AMC formula picked in the first formula combo. Three
    ''' checks run in turn: something must be selected, its item data must be a positive formula
    ''' number, and field 4 of that formula's result row must be above zero. The first two failures
    ''' show a message; the third does nothing and shows no message.
    ''' </summary>
    Private Sub bparamformule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bparamformule.Click
        Dim iformuleAMOActe As Integer
        'UPGRADE_WARNING: Lower bound of collection CFormuleAMCActe has changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.10/commoner/redir/redirect.htm?keyword="0F1C9BE1-003D-47DF-BAA3-0CB9B56CBE53"'
        If CFormuleAMCActe(0).SelectedIndex > -1 Then
            'UPGRADE_WARNING: Lower bound of collection CFormuleAMCActe has changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.10/commoner/redir/redirect.htm?keyword="0F1C9BE1-003D-47DF-BAA3-0CB9B56CBE53"'

            If Val(CStr(VB6.GetItemData(CFormuleAMCActe(0), CFormuleAMCActe(0).SelectedIndex))) > 0 Then

                iformuleAMOActe = VB6.GetItemData(CFormuleAMCActe(0), CFormuleAMCActe(0).SelectedIndex)

                If Val(ssv_ecrans.STS_Resultats_Formules(iformuleAMOActe).Fields(4)) > 0 Then

                    With frmdefFormule

                        ' The dialog receives the formula number and the prestation number read
                        ' from tampon(2). For example, tampon(2) = "3" gives Numprestation 3, and
                        ' a non-numeric slot gives 0 through Val.
                        .numFormule = iformuleAMOActe
                        .Numprestation = Val(tampon(2))

                        ' bBloc stays True exactly for the duration of AffichageFrm and is reset
                        ' right after it. CFormuleAMCActe_SelectedIndexChanged reads the same
                        ' flag.
                        bBloc = True

                        AffichageFrm(frmdefFormule, Nothing, False)

                        bBloc = False

                    End With
                End If
            Else
                MsgBox("Veuillez choisir une formule AMC valide !", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Veuillez choisir une formule AMC !", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub CActivite_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CActivite.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Every KeyPress handler here follows this pattern. After ctrl_texte_keypress the key code
        ' is written back, and a code of 0 marks the key as handled so the control never receives
        ' it. Only the extra arguments passed to ctrl_texte_keypress differ from one box to
        ' another.
        ctrl_texte_keypress(CActivite, KeyAscii, 1, "", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub CModif_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CModif.TextChanged
        ' The control array returns the index of the modifier combo that raised the event. Indexes
        ' 1 to 4 are the ones read and written by maj_enr and maj_ecran.
        Dim Index As Short = CModif.GetIndex(eventSender)
        ToolTip1.SetToolTip(CModif(Index), CModif(Index).Text)
        ' When the combo text is empty the tooltip falls back to "Modificateur" plus the index,
        ' for example "Modificateur 2".
        If ToolTip1.GetToolTip(CModif(Index)) = "" Then
            ToolTip1.SetToolTip(CModif(Index), "Modificateur " & CStr(Index))
        End If
    End Sub

    Private Sub CModif_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CModif.SelectedIndexChanged
        Dim Index As Short = CModif.GetIndex(eventSender)
        ToolTip1.SetToolTip(CModif(Index), CModif(Index).Text)
        If ToolTip1.GetToolTip(CModif(Index)) = "" Then
            ToolTip1.SetToolTip(CModif(Index), "Modificateur " & CStr(Index))
        End If

        ' The recalculation runs only when detail_acte points at an act. With num_acte 0 only the
        ' tooltip is updated.
        If detail_acte.num_acte > 0 Then
            With Strfse.facfse
                ' Only the first character of the combo text is kept as the modifier code. The
                ' same code goes to both the AMO and AMC slots of the prestation and of the CCAM
                ' working line that getNumActeCCAM returns for it.
                .prest(detail_acte.num_acte).modCCAM.modAMO(Index) = Microsoft.VisualBasic.Left(CModif(Index).Text, 1)
                .prest(detail_acte.num_acte).modCCAM.modAMC(Index) = Microsoft.VisualBasic.Left(CModif(Index).Text, 1)

                .wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wmodCCAM.modAMO(Index) = Microsoft.VisualBasic.Left(CModif(Index).Text, 1)
                .wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wmodCCAM.modAMC(Index) = Microsoft.VisualBasic.Left(CModif(Index).Text, 1)

                ' recalculWork works on the CCAM working line and receives the base in units. A
                ' stored base_rbmt of "2500" centimes is therefore passed as "25", with the
                ' invoice date from the FSE header.
                Call interface_entree_CCAM.recalculWork(getNumActeCCAM(detail_acte.num_acte), 1, structures_publiques_librairie.wmaxLignCCAM, CStr(detail_acte.base_rbmt / 100), Strfse.facfse.ident.datfse)

                ' The results are copied back from the working line into the prestation so that
                ' both stay in step, then shown in the amount boxes.
                .prest(detail_acte.num_acte).montantpaye = .wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wmontantpaye
                .prest(detail_acte.num_acte).tauxremb = .wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wtauxremb
                .prest(detail_acte.num_acte).baseremb = .wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wbaseremb
                .prest(detail_acte.num_acte).rembamo = .wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wbaserembthAMO

                TAMO.Text = CStr(.wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wbaserembthAMO)
                TBR.Text = CStr(.wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wbaseremb)
                TTaux.Text = CStr(.wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wtauxremb)
                Tmontant.Text = CStr(.wprestCCAM(getNumActeCCAM(detail_acte.num_acte)).wmontantpaye)

                ' rembamo is in units while detail_acte keeps centimes, so 12.5 is stored as
                ' "1250".
                detail_acte.montant_amo = CStr(.prest(detail_acte.num_acte).rembamo * 100)

            End With

        End If
    End Sub

    Private Sub CModif_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CModif.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = CModif.GetIndex(eventSender)
        ' The same key filter applies to whichever of the four modifier combos raised the event.
        ctrl_texte_keypress(CModif(Index), KeyAscii, 1, "", 0, 0)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    'UPGRADE_WARNING: Event cqualificatif.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.10/commoner/redir/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub cqualificatif_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cqualificatif.SelectedIndexChanged

        ' A cleared selection (-1) leaves num_qualif at its previous value instead of resetting
        ' it.
        If cqualificatif.SelectedIndex > -1 Then
            detail_acte.num_qualif = VB6.GetItemData(cqualificatif, cqualificatif.SelectedIndex)

        End If

    End Sub

    Private Sub CSupplement_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CSupplement.SelectedIndexChanged

    End Sub

    Public Sub frmfacte_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
    End Sub

    Public Sub frmfacte_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        ' Only the shared load hook runs here. Combo filling and data loading happen in
        ' frmfacte_Shown.
        DebutFormLoad(Me, False)
    End Sub

    ''' <summary>
    ''' Copies every control back into detail_acte. Money boxes go through centimes and are stored
    ''' as strings, and an empty box stores an empty string rather than zero. Codes are stored
    ''' exactly as typed.
    ''' </summary>
    Private Sub maj_enr()
        'On met à jour le tableau de détail acte depuis le contenu de l'écran ============================================
        Dim i As Short

        With detail_acte

            .acte = Tacte.Text
            If CActivite.SelectedIndex > -1 Then
                ' A listed activity stores its item data. A typed value that is not in the list
                ' keeps only its first character.
                .activite = VB6.GetItemData(CActivite, CActivite.SelectedIndex)
            Else
                .activite = Microsoft.VisualBasic.Left(CActivite.Text, 1)
            End If

            ' The four modifier combos are indexed 1 to 4, matching detail_acte.modif.
            For i = 1 To 4
                .modif(i) = CModif(i).Text
            Next i
            .remboursement_exeptionnel = CRembourse.Text

            ' The raw CheckState is stored: 0 for unchecked, 1 for checked, 2 for indeterminate.
            ' maj_ecran reads it back through Math.Abs.
            .num_dent = Checkdent.CheckState
            If CSupplement.Text <> "" Then
                .supplement_charge = CSupplement.Text
            Else
                .supplement_charge = ""
            End If

            If TValSuppl.Text <> "" Then
                ' centimes converts the displayed amount to cents before it is stored. maj_ecran
                ' divides by 100 on the way back, so 4.5 round-trips through "450".
                .supplement_charge_val = CStr(centimes(TValSuppl.Text))
            Else
                .supplement_charge_val = ""
            End If
            If Tphase.Text <> "" Then
                .phase = Tphase.Text
            Else
                .phase = ""
            End If
            If TSeuil.Text <> "" Then
                .SeuilTm = CStr(centimes(TSeuil.Text))
            Else
                .SeuilTm = ""
            End If
            'TTaux Via validation taux
            If TTaux.Text <> "" Then
                .taux = TTaux.Text
            Else
                .taux = ""
            End If
            'TBr le taux sert a maj la base de remboursement dans frmNomen

            If TBR.Text <> "" Then
                .base_rbmt = CStr(centimes(TBR.Text))
            Else
                .base_rbmt = ""
            End If
            If TExoFact.Text <> "" Then
                .exo_fact = TExoFact.Text
            Else
                .exo_fact = ""
            End If
            If TExtdocu.Text <> "" Then
                .ext_docu = TExtdocu.Text
            Else
                .ext_docu = ""
            End If
            If Tmontant.Text <> "" Then
                .montant = CStr(centimes(Tmontant.Text))
            Else
                .montant = ""
            End If
            If TmontantAMC.Text <> "" Then
                .AMC = CStr(centimes(TmontantAMC.Text))
            Else
                .AMC = ""
            End If
            If TPrix.Text <> "" Then
                .prix = CStr(centimes(TPrix.Text))
            Else
                .prix = ""
            End If
            .regroupement = TRegroupe.Text
            .code_justif = Tjustif.Text
            ' When the form was opened from frmractes, the association code comes from
            ' sCodeAssociation and the combo is ignored. From any other caller, the first
            ' character of the combo text is kept.
            If tampon(0) = "frmractes" Then
                .association = sCodeAssociation
            Else
                .association = Microsoft.VisualBasic.Left(CAsso.Text, 1)
            End If
            If TPuDom.Text <> "" Then
                .prix_dom = CStr(centimes(TPuDom.Text))
            Else
                .prix_dom = ""
            End If
            .regle_tarif = TRegle.Text

            If TForfaitModif.Text <> "" Then
                .forfait_modif = CStr(centimes(TForfaitModif.Text))
            Else
                .forfait_modif = ""
            End If
            .taux_modif = TTauxModif.Text

            If TForfaitBR.Text <> "" Then
                .forfait_BR = CStr(centimes(TForfaitBR.Text))
            Else
                .forfait_BR = ""
            End If
            .taux_BR = TTauxBR.Text
            If TAMO.Text <> "" Then
                .montant_amo = CStr(centimes(TAMO.Text))
            Else
                .montant_amo = ""
            End If
            .new_regroupe = TNewRegroupe.Text
        End With

        ' Overwriting slot 0 with "ok" must come after the frmractes test above, which reads the
        ' same slot. From now on maj_color also no longer sees "frmractes".
        tampon(0) = "ok"

        'maj des numéros de dents
        Strfse.facfse.prest(CInt(Val(tampon(2)))).detaildent = _dentccam_0.Text
        ' The tooth numbers are written to both the prestation and its CCAM working line. Both are
        ' found from the prestation number in tampon(2).
        Strfse.facfse.wprestCCAM(getNumActeCCAM(CInt(Val(tampon(2))))).wdetaildent = _dentccam_0.Text

    End Sub

    ''' <summary>
    ''' Copies detail_acte into the controls and divides each centimes field by 100 for display. It
    ''' then shades the forced fields and loads the teeth. frmfacte_Shown fills the combos before
    ''' calling this, so the selections below have entries to match.
    ''' </summary>
    Private Sub maj_ecran()
        'On met à jour le contenu de l'écran depuis le tableau de  detail acte===================================


        Dim i As Short
        With detail_acte

            bascombo.SelItem(Val(.activite), CActivite, -1)

            ' If no listed activity matches, a positive code is still shown as typed text, for
            ' example activite "3" shows "3". A zero or empty code leaves the combo as SelItem
            ' left it.
            If CActivite.SelectedIndex = -1 And Val(.activite) > 0 Then
                CActivite.Text = CStr(Val(.activite))
            End If


            ' Math.Abs turns a stored -1 (Visual Basic True) into 1, which is Checked. 0 stays
            ' Unchecked.
            Checkdent.CheckState = Math.Abs(CShort(.num_dent))
            For i = 1 To 4
                CModif(i).Text = .modif(i)
            Next i

            sel_combo(CRembourse, .remboursement_exeptionnel)
            sel_combo(CSupplement, .supplement_charge)

            ' A zero or empty supplement shows an empty box. The other amounts below show "0" in
            ' that case, because CStr(0 / 100) is "0".
            If Val(.supplement_charge_val) = 0 Then
                TValSuppl.Text = ""
            Else
                TValSuppl.Text = CStr(Val(.supplement_charge_val) / 100)
            End If

            Tacte.Text = .acte
            Tphase.Text = .phase
            TSeuil.Text = CStr(Val(.SeuilTm) / 100)

            'TTaux Via validation taux
            TTaux.Text = .taux
            'TBr le taux sert a maj la base de remboursement dans frmNomen
            TBR.Text = CStr(Val(.base_rbmt) / 100)

            TExoFact.Text = .exo_fact
            TExtdocu.Text = .ext_docu

            sel_combo(CAsso, .association)

            ' TBR is filled before Tmontant, so the excess computed through Tmontant_TextChanged
            ' and through this explicit call already uses the new base. For example, montant
            ' "3000" with base "2500" gives an excess of 5.
            Tmontant.Text = CStr(Val(.montant) / 100)
            maj_depass()
            TmontantAMC.Text = CStr(Val(.AMC) / 100)
            TPrix.Text = CStr(Val(.prix) / 100)
            TRegroupe.Text = .regroupement
            Tjustif.Text = .code_justif

            ' A qualifier of 0 leaves the combo on its current selection instead of clearing it.
            If .num_qualif > 0 Then
                Call bascombo.SelItem(.num_qualif, cqualificatif, 0)
            End If

            TPuDom.Text = CStr(Val(.prix_dom) / 100)
            TRegle.Text = .regle_tarif
            TForfaitModif.Text = CStr(Val(.forfait_modif) / 100)
            TTauxModif.Text = .taux_modif
            TForfaitBR.Text = CStr(Val(.forfait_BR) / 100)

            TTauxBR.Text = .taux_BR
            TAMO.Text = CStr(Val(.montant_amo) / 100)
            ' The new grouping code is never loaded back, so each display starts with it empty.
            TNewRegroupe.Text = ""

            ' maj_color works from tampon and ssv_ecrans.Forcage, not from detail_acte, so the
            ' colours follow the prestation in tampon(2).
            Call maj_color()
            _dentccam_0.Text = Strfse.facfse.prest(CInt(Val(tampon(2)))).detaildent

        End With

    End Sub

    Private Sub init_combo_supplement()

        ' Resets the supplement list to a single empty entry before sel_combo selects the stored
        ' supplement.
        CSupplement.Items.Clear()
        CSupplement.Items.Add("")

    End Sub

    Private Sub Init_combo_activite()
        CActivite.Items.Clear()
        ' Each entry carries its number as item data. maj_enr stores that number and maj_ecran
        ' selects by it.
        CActivite.Items.Add(New VB6.ListBoxItem("1 - Appendicectomie par laparotomie", 1))
        CActivite.Items.Add(New VB6.ListBoxItem("2 - Anesthésie pour appendicectomie par laparotomie", 2))
    End Sub

    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        ' The form closes only when CCAM_DentOK accepts the tooth text. Otherwise the box turns
        ' red, nothing is written to detail_acte and the form stays open.
        If interface_entree_CCAM.CCAM_DentOK(_dentccam_0.Text) = False Then
            MessageBox.Show("numeros de dents invalides")
            _dentccam_0.ForeColor = Color.Red
        Else
            _dentccam_0.ForeColor = Color.Black
            Call maj_enr()
            ' Hide keeps the instance and its control values alive instead of disposing them as
            ' Close would.
            Me.Hide()

        End If

    End Sub
    ''' <summary>
    ''' Shades each field by how its value is forced for the displayed prestation: a reference flag
    ''' gives one colour, a non-empty forced value another, and no forcing gives white. Nothing is
    ''' changed when the form was opened from frmractes or when the prestation is not CCAM, so the
    ''' previous colours remain.
    ''' </summary>
    Private Sub maj_color()

        If tampon(0) <> "frmractes" Then
            Dim NumActeAffiche As Short
            ' Val reads the leading digits of tampon(2), so "4" gives 4 and non-numeric text gives
            ' 0.
            NumActeAffiche = Val(tampon(2))
            If Strfse.facfse.prest(NumActeAffiche).prestaCCAM = True Then
                ' The reference flag is tested first, so it decides the colour even when a forced
                ' value is also present.
                If ssv_ecrans.Forcage(NumActeAffiche).force_PU_ref = True Then
                    TPrix.BackColor = ColorTranslator.FromOle(&HFF00)
                ElseIf ssv_ecrans.Forcage(NumActeAffiche).force_PU <> "" Then
                    TPrix.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TPrix.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If
                If ssv_ecrans.Forcage(NumActeAffiche).force_regroupement_ref = True Then
                    TRegroupe.BackColor = ColorTranslator.FromOle(&HFF00)
                ElseIf ssv_ecrans.Forcage(NumActeAffiche).force_regroupement <> "" Then
                    TRegroupe.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TRegroupe.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                ' The threshold box reads the global force_seuil_TM_ref rather than the Forcage
                ' entry of the prestation, and it has only two states.
                If force_seuil_TM_ref = True Then
                    TSeuil.BackColor = ColorTranslator.FromOle(&HFF00)
                Else
                    TSeuil.BackColor = ColorTranslator.FromOle(&HFFFFFF)

                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_supplement_value_ref = True Then
                    TValSuppl.BackColor = ColorTranslator.FromOle(&HFF00)
                ElseIf ssv_ecrans.Forcage(NumActeAffiche).force_supplement_value <> "" Then
                    TValSuppl.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TValSuppl.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                ' The act code, activity, phase and the fields after them up to the DOM price have
                ' no reference flag, so they are shaded only as forced or not.
                If ssv_ecrans.Forcage(NumActeAffiche).force_code_acte <> "" Then
                    Tacte.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    Tacte.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_activite <> "" Then
                    CActivite.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    CActivite.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If


                If ssv_ecrans.Forcage(NumActeAffiche).force_phase <> "" Then
                    Tphase.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    Tphase.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                Dim i As Short
                ' Each of the four modifier combos follows its own entry in force_modificateur.
                For i = 1 To 4
                    If ssv_ecrans.Forcage(NumActeAffiche).force_modificateur(i) <> "" Then
                        CModif(i).BackColor = ColorTranslator.FromOle(&HFF8888)
                    Else
                        CModif(i).BackColor = ColorTranslator.FromOle(&HFFFFFF)
                    End If
                Next i

                If ssv_ecrans.Forcage(NumActeAffiche).force_remboursement <> "" Then
                    CRembourse.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    CRembourse.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If
                'Ajout du 15 04 2007 gestion du dent
                If ssv_ecrans.Forcage(NumActeAffiche).force_dent <> "" Then
                    ' For the tooth check box the text colour changes instead of the background,
                    ' and it returns to OLE colour 0 when the value is not forced.
                    Checkdent.ForeColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    Checkdent.ForeColor = ColorTranslator.FromOle(0)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_Taux_rbmt <> "" Then
                    TTaux.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TTaux.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                ' Only slot 3 of force_BR decides the colour of the base box.
                If ssv_ecrans.Forcage(NumActeAffiche).force_BR(3) <> "" Then
                    TBR.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TBR.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_Exo_Facture <> "" Then
                    TExoFact.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TExoFact.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If


                If ssv_ecrans.Forcage(NumActeAffiche).force_ext_docu <> "" Then
                    TExtdocu.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TExtdocu.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_montant <> "" Then
                    Tmontant.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    Tmontant.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_association <> "" Then
                    CAsso.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    CAsso.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_Code_Exo_TM <> "" Then
                    Tjustif.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    Tjustif.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_prix_dom_ref = True Then
                    TPuDom.BackColor = ColorTranslator.FromOle(&HFF00)
                ElseIf ssv_ecrans.Forcage(NumActeAffiche).force_prix_dom <> "" Then
                    TPuDom.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TPuDom.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If
                If ssv_ecrans.Forcage(NumActeAffiche).force_forfait_modif_ref = True Then
                    TForfaitModif.BackColor = ColorTranslator.FromOle(&HFF00)
                ElseIf ssv_ecrans.Forcage(NumActeAffiche).force_forfait_modif <> "" Then
                    TForfaitModif.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TForfaitModif.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_taux_modif_ref = True Then
                    TTauxModif.BackColor = ColorTranslator.FromOle(&HFF00)
                ElseIf ssv_ecrans.Forcage(NumActeAffiche).force_taux_modif <> "" Then
                    TTauxModif.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TTauxModif.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If


                If ssv_ecrans.Forcage(NumActeAffiche).force_forfait_BR_ref = True Then
                    TForfaitBR.BackColor = ColorTranslator.FromOle(&HFF00)
                ElseIf ssv_ecrans.Forcage(NumActeAffiche).force_forfait_BR <> "" Then
                    TForfaitBR.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TForfaitBR.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_taux_BR_ref = True Then
                    TTauxBR.BackColor = ColorTranslator.FromOle(&HFF00)
                ElseIf ssv_ecrans.Forcage(NumActeAffiche).force_taux_BR <> "" Then
                    TTauxBR.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TTauxBR.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If

                If ssv_ecrans.Forcage(NumActeAffiche).force_regle_tarif_ref = True Then
                    TRegle.BackColor = ColorTranslator.FromOle(&HFF00)
                ElseIf ssv_ecrans.Forcage(NumActeAffiche).force_regle_tarif <> "" Then
                    TRegle.BackColor = ColorTranslator.FromOle(&HFF8888)
                Else
                    TRegle.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                End If
            End If

        End If


    End Sub

    Private Sub maj_depass()
        ' A fee of 0, an empty fee or an empty base leaves the previous excess in place. CDbl on
        ' TBR throws if the base is not a number.
        If Val(Tmontant.Text) > 0 AndAlso TBR.Text <> "" Then
            Tdepass.Text = CStr(CDbl(Tmontant.Text) - CDbl(TBR.Text))
        End If

        ' A negative excess is clipped to zero. For example, amount 20 against base 25 gives -5
        ' and shows 0, while 30 against 25 gives 5.
        If Val(Tdepass.Text) < 0 Then
            Tdepass.Text = "0"
        End If

    End Sub

    Private Sub Tacte_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tacte.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' The act code box passes its own arguments to ctrl_texte_keypress. The codes written back
        ' are handled as in the other key handlers.
        ctrl_texte_keypress(Tacte, KeyAscii, 7, "A", -1, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Casso_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CAsso.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(CAsso, KeyAscii, 1, "A", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TBR_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TBR.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TBR, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Tdepass_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tdepass.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(Tdepass, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TExoFact_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TExoFact.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TExoFact, KeyAscii, 1, "A", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TExtdocu_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TExtdocu.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TExtdocu, KeyAscii, 1, "A", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TForfaitBR_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TForfaitBR.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TForfaitBR, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TForfaitModif_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TForfaitModif.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TForfaitModif, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Tjustif_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tjustif.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(Tjustif, KeyAscii, 1, "A", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Tmontant_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tmontant.TextChanged
        ' Every change of the amount refreshes the excess, whether typed or set by code such as
        ' maj_ecran or the association choice.
        maj_depass()
    End Sub

    Private Sub Tmontant_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tmontant.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Keys are refused while the qualifier starts with G, in either case under Option Compare
        ' Text. The message appears on every key, and KeyAscii 0 swallows the key. Only typing is
        ' blocked: code such as CAsso_SelectionChangeCommitted can still change the amount.
        If Microsoft.VisualBasic.Left(cqualificatif.Text, 1) <> "G" Then
            ctrl_texte_keypress(Tmontant, KeyAscii, 7, "M", 0, 0)

        Else
            MsgBox("Impossible de modifier le montant honoraire de cet acte car le qualificatif = G", MsgBoxStyle.Exclamation)
            KeyAscii = 0

        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub TmontantAMC_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TmontantAMC.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TmontantAMC, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TNewRegroupe_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TNewRegroupe.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TNewRegroupe, KeyAscii, 4, "A", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Tphase_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Tphase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(Tphase, KeyAscii, 1, "N", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TPrix_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TPrix.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TPrix, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TPuDom_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TPuDom.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TPuDom, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TRegle_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TRegle.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TRegle, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TRegroupe_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TRegroupe.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TRegroupe, KeyAscii, 4, "A", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TSeuil_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TSeuil.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TSeuil, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TTaux_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TTaux.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TTaux, KeyAscii, 3, "N", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TTauxBR_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TTauxBR.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TTauxBR, KeyAscii, 3, "N", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TTauxModif_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TTauxModif.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TTauxModif, KeyAscii, 3, "N", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TValSuppl_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TValSuppl.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ctrl_texte_keypress(TValSuppl, KeyAscii, 7, "M", 0, 0)

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the attribute frame and flips the button caption that BAffAll_Click reads.
    ''' Hiding also locks the act code, changes its background and resets it to tampon(1), which
    ''' discards any code typed while it was editable.
    ''' </summary>
    Private Sub ajust_facte(ByRef bAfficheAll As Boolean)

        If bAfficheAll = True Then
            BAffAll.Text = "Masquer les attributs"
            SSFrame1.Visible = True
            Tacte.ReadOnly = False
            Tacte.BackColor = ColorTranslator.FromOle(&HFFFFFF)
            SSFrame1.Visible = True
        Else
            BAffAll.Text = "Afficher tous les attributs"
            SSFrame1.Visible = False
            Tacte.ReadOnly = True
            Tacte.BackColor = ColorTranslator.FromOle(&H808080)
            Tacte.Text = CStr(tampon(1))
        End If
    End Sub

    Public Sub frmfacte_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        ' The form is handed to a shared helper when it loses focus. Closing hands it to
        ' FinFormUnload.
        FinFormDeactivate(Me, "")
    End Sub

    Public Sub frmfacte_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        FinFormUnload(Me)
    End Sub

    ''' <summary>
    ''' Shown is raised only the first time a form instance is displayed. After retour hides the
    ''' form, a later Show does not repeat this setup.
    ''' </summary>
    Private Sub frmfacte_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        DebutFormActivate(Me)

        ' Each of the three listed callers starts with the attributes hidden. Any other caller
        ' keeps the designer layout.
        Select Case tampon(0)
            Case "frmractes"

                Call ajust_facte(False)

            Case "frmNomenCCAM", "frmfse"
                Call ajust_facte(False)

        End Select
        'UPGRADE_WARNING: Couldn't resolve default property of object tampon(). Click for more: 'ms-help://MS.VSCC.10/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.Text = "Attributs de l'acte " & tampon(1)

        ' The combos are filled before maj_ecran so that the stored values can be selected in
        ' them.
        Call Init_combo_activite()
        Call init_cassociation(CAsso)

        Call init_combo_supplement()

        Call init_qualificatif(cqualificatif, Nothing)
        cqualificatif.Visible = True

        Call Affiche_Modificateurs(Me, 0, "", "")

        Call maj_ecran()
        Call Interface_entree_complementaire.InsererStructuresManquantesEntree(Interface_entree_librairie.getNbPrestationsLigne(0) + 1)
        'UPGRADE_WARNING: Couldn't resolve default property of object CFormuleAMCActe(0). Click for more: 'ms-help://MS.VSCC.10/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ChargerChoixFormules(CFormuleAMCActe(0))
        'UPGRADE_WARNING: Couldn't resolve default property of object CFormuleAMCActe(0). Click for more: 'ms-help://MS.VSCC.10/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        chargerChoixFormulesPresta(CFormuleAMCActe(0), detail_acte.num_acte)
        'UPGRADE_WARNING: Couldn't resolve default property of object CFormuleAMCActe(0). Click for more: 'ms-help://MS.VSCC.10/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        CFormuleAMCActe(0).Visible = True
        ' Refresh forces a repaint before FinFormActivate closes the sequence begun by
        ' DebutFormActivate.
        Me.Refresh()

        FinFormActivate(Me, False)

    End Sub

    'UPGRADE_WARNING: Event CFormuleAMCActe.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.10/commoner/redir/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub CFormuleAMCActe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CFormuleAMCActe.SelectedIndexChanged
        ' Reacts to a formula choice in any combo of the array. If field 4 of the chosen formula
        ' row is above zero, the user is first prompted and the parameter dialog opens. Field 1 of
        ' that row is then stored for detail_acte.num_acte, whether or not parameters were asked
        ' for.
        Dim Idx As Short
        Dim NumFormule As Integer
        'UPGRADE_WARNING: Lower bound of collection CFormuleAMCActe has changed from 1 to 0. Click for more: 'ms-help://MS.VSCC.10/commoner/redir/redirect.htm?keyword="0F1C9BE1-003D-47DF-BAA3-0CB9B56CBE53"'
        Idx = CFormuleAMCActe.GetIndex(sender)

        ' All three conditions are needed. A selection with empty text, or an empty list, stores
        ' nothing.
        If CFormuleAMCActe(Idx).SelectedIndex > -1 And CFormuleAMCActe(Idx).Text <> "" And CFormuleAMCActe(Idx).Items.Count > 0 Then
            NumFormule = VB6.GetItemData(CFormuleAMCActe(Idx), CFormuleAMCActe(Idx).SelectedIndex)
            If Val(ssv_ecrans.STS_Resultats_Formules(NumFormule).Fields(4)) > 0 Then


                MessageBox.Show("Veuillez renseigner le(s) paramètre(s) de la formule")
                ' The click handler is called directly, so its own selection checks and its bBloc
                ' handling run as if the button had been pressed.
                bparamformule_Click(bparamformule, New System.EventArgs())

            End If

            Call Interface_entree_complementaire.StockerOuRemplacerFormule(detail_acte.num_acte, ssv_ecrans.STS_Resultats_Formules(NumFormule).Fields(1))

        Else
            If flg_selitem_click = False And CFormuleAMCActe(Idx).SelectedIndex = -1 And bBloc = False Then
            End If
        End If


    End Sub

    Private Sub TPrix_Leave(sender As Object, e As EventArgs) Handles TPrix.Leave


    End Sub

    Private Sub _dentccam_0_Leave(sender As Object, e As EventArgs) Handles _dentccam_0.Leave
        ' The tooltip shows the full tooth text, which may be wider than the box.
        ToolTip1.SetToolTip(_dentccam_0, _dentccam_0.Text)

        ' Leaving the box only colours it red or black and does not hold focus. retour runs the
        ' same check again before anything is saved.
        If interface_entree_CCAM.CCAM_DentOK(_dentccam_0.Text) = False Then
            _dentccam_0.ForeColor = Color.Red
        Else
            _dentccam_0.ForeColor = Color.Black

        End If
    End Sub

    Private Sub _dentccam_0_KeyDown(sender As Object, eventArgs As KeyEventArgs) Handles _dentccam_0.KeyDown

    End Sub


    Private Sub _dentccam_0_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles _dentccam_0.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Each typed character is upper-cased, so "a" becomes "A". Only a NUL character ends up
        ' swallowed.
        KeyAscii = Asc(UCase(Chr(KeyAscii)))


        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' SelectionChangeCommitted is raised only by a user's choice, so sel_combo in maj_ecran does
    ''' not rewrite the amount. The amount is set from the base by index: 0, 1, 4 and 5 copy it, 2
    ''' halves it (40 gives 20) and 3 takes three quarters (40 gives 30). Other indexes leave it
    ''' unchanged. A non-numeric base makes CDbl throw, which the empty Catch absorbs. The new
    ''' amount then updates the excess through Tmontant_TextChanged.
    ''' </summary>
    Private Sub CAsso_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CAsso.SelectionChangeCommitted
        'MAJ montants si changement code asso
        Try
            Select Case CAsso.SelectedIndex
                Case 0, 1, 4, 5
                    Tmontant.Text = TBR.Text
                Case 2
                    Tmontant.Text = CStr(CDbl(TBR.Text) * 0.5)
                Case 3
                    Tmontant.Text = CStr(CDbl(TBR.Text) * 0.75)
            End Select
        Catch ex As Exception

        End Try


    End Sub
End Class
