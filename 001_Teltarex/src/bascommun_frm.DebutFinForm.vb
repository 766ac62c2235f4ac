' Brackets each form's load, activate, deactivate and unload with start and end helpers. The Ctrl*
' pairs track the form in each phase through four shared name variables. A start call expects all
' four to be empty and then records the form's name in its own slot. The matching end call expects
' its own slot to hold that name and the rest to be empty, then clears it. Any mismatch is written
' to the journal, not raised. The other helpers do the work: sizing and centring on load,
' switching the MDI toolbar off and on around activation, saving pending input on deactivation,
' and updating the memo window.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Printing
Imports Teleservices

Partial Module bascommun_frm
    'Procedure d'affichage des messages
    'Inputs Shift>0 format caract not(0/0/2) pas de bip, sinon bip et affichage du message
    Public Sub message_frm(Optional ByRef Shift As Object = Nothing)
        ' Errors are skipped, so a missing current child or protection control simply ends the
        ' message without an exception.
        On Error Resume Next
        Dim memFlgMessage As Boolean
        memFlgMessage = True
        If Not IsNothing(Shift) Then
            ' Only a Shift that evaluates to 2 silences the beep and message; an omitted Shift or
            ' any other value shows them.
            If Val(Shift) = 2 Then
                memFlgMessage = False
            End If
        End If
        If memFlgMessage Then
            BasSysteme.sp_beep()
            ' Protection enabled and checked means the field can be unlocked. Protection disabled
            ' means the user lacks rights. Enabled but unchecked gets only the beep.
            If frm_child_courante.protection.Enabled And frm_child_courante.protection.value Then
                MsgBox("Pour modifier , appuyer sur la clef rouge en haut à droite", vbCritical)
            Else
                If frm_child_courante.protection.Enabled = False Then
                    MsgBox("Vous n'avez pas les autorisations pour modifier ce champ", vbCritical)
                End If
            End If
        End If
    End Sub
    Public Sub centre_child(ByRef f1 As Form, ByRef f2 As Form)
        If f2.WindowState = FormWindowState.Normal Then
            ' Centres f2 in f1's client area as half the size difference. Example: client height
            ' 600 px and f2 height 200 px give Top 200. Minimised or maximised forms are left
            ' alone.
            f2.Top = ImprimanteUtil._TwipsToPixelsY((ImprimanteUtil._PixelsToTwipsY(f1.ClientRectangle.Height) - ImprimanteUtil._PixelsToTwipsY(f2.Height)) / 2)
            f2.Left = ImprimanteUtil._TwipsToPixelsX((ImprimanteUtil._PixelsToTwipsX(f1.ClientRectangle.Width) - ImprimanteUtil._PixelsToTwipsX(f2.Width)) / 2)
        End If
    End Sub

    Public Sub CtrlFinFormDeactivate(ByRef f As Form)
        ' Deactivate must be the only phase in progress and must name this form.
        If NameFormLoadEnCours <> "" Or NameFormActivateEnCours <> "" Or NameFormUnloadEnCours <> "" Or NameFormDeactivateEnCours <> f.Name Then
            Dim msg As String
            msg = "---   Erreur FinFormDeactivate: " & f.Name & BasChaine.CrLf
            BasSysteme.AjouteJournal(msg, False)
        End If
        ' Cleared even after a logged error, so the next bracket starts from an empty slot.
        NameFormDeactivateEnCours = ""
    End Sub

    Public Sub FinFormDeactivate(ByRef f As Object, Optional ByRef NomMenu As String = "")
        ' appelée lorsque l'on fait le basculement vers une autre fenêtre ou add new,edit
        'valider courant
        Dim enr As Boolean
        enr = False
        'si on est sur un report de collage => passage en VAL pour envoi du contenu dans le tableau du tout
        If CtrlTexte.flg_recopy_permis Then
            If f.name = "FrmControle" Then
                ' For FrmControle with copy-back permitted, the text is processed before the form
                ' is hidden or saved.
                CtrlTexte.TexteActivateTrt()
            End If
        End If
        Dim controle As Object
        ' A form with a control named "enregistre" gets its pending record saved through that
        ' button's click handler when it loses focus.
        If controlsUtil.chercherControle("enregistre", CType(f, Control), Nothing) Then
            enr = True
        End If
        ' Only MDI children are handled. flg_deactive is raised for the duration and lowered again
        ' at the end.
        If f.MdiParent IsNot Nothing Then
            flg_deactive = True
            ' From here, late-bound calls that fail on forms lacking "tout" or enregistre_Click
            ' are skipped, so the flag reset still runs.
            On Error Resume Next
            FrmVide.Refresh()
            f.tout.Visible = False
            If enr Then
                ' The save fires only while the save button is enabled.
                If f.enregistre.Enabled = False Then
                Else
                    f.enregistre_Click()
                End If
            End If
            ' Only the last two digits of the tag select the toolbar entry. Example: a tag of
            ' "1203" gives 3.
            FrmMdi.maj_outil(Val(f.tag) Mod 100, NomMenu, False)
            frmglossaire.maj_glossaire(-5, 0)
            frmpensebete.maj_pensebete(-5)
            If f.Name = "frmedit" Or f.name = "EDITRTF" Then
                BasCommun.flg_retour_edit = True
            End If
            ' Copy-back permission is withdrawn after every MDI-child deactivation.
            CtrlTexte.flg_recopy_permis = False
            flg_deactive = False
        End If

    End Sub

    Public Sub CtrlDebutFormUnload(ByRef f As Form)
        ' Unload may begin only when no other phase is open.
        If NameFormLoadEnCours <> "" Or NameFormActivateEnCours <> "" Or NameFormUnloadEnCours <> "" Or NameFormDeactivateEnCours <> "" Then
            Dim msg As String
            msg = "---   Erreur DebutFormUnload: " & f.Name & BasChaine.CrLf
            BasSysteme.AjouteJournal(msg, False)
        End If
        NameFormUnloadEnCours = f.Name
    End Sub
    Public Sub CtrlDebutFormDeactivate(ByRef f As Form)
        If NameFormLoadEnCours <> "" Or NameFormActivateEnCours <> "" Or NameFormUnloadEnCours <> "" Or NameFormDeactivateEnCours <> "" Then
            Dim msg As String
            msg = "---   Erreur DebutFormDesactivate: " & f.Name & BasChaine.CrLf
            BasSysteme.AjouteJournal(msg, False)
        End If
        NameFormDeactivateEnCours = f.Name
    End Sub
    ' mise à jour des DEBUTFORMLOAD et FINFORMLOAD de la fenetre indiquée par le ["FORM.NAME"]
    Public Sub DebutFormLoad(ByRef f As Object, Optional ByRef FlgSansRedimensionne As Boolean = False)
        memMousePointer = Cursor.Current
        ' A non-empty FormTagLoad replaces the designer tag. FinFormDeactivate later reads this
        ' tag.
        If FormTagLoad <> "" Then
            f.Tag = FormTagLoad
        End If
        With f
            ' Only FrmMdi takes the screen scale factor. Every other form uses 1 and switches to
            ' the configured font name.
            If .Name = "FrmMdi" Then
                .KEcran = Parametres.Ecran.k
            Else
                .KEcran = 1
                .Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeName(.Font, BasSysteme.Parametres.Ecran.NamePolice)

                If Not FlgSansRedimensionne Then
                    ' The second argument is True for a Rapport up to 4/3. Example: 1.25 gives
                    ' True and 1.78 gives False.
                    Redimensionne(f, Parametres.Ecran.Rapport <= 4 / 3)
                End If
                ' MDI children fill the parent's client area from its origin. "tout" stays hidden
                ' until FinFormActivate centres and shows it.
                If .MdiParent IsNot Nothing Then
                    .left = 0
                    .top = 0
                    .width = f.parent.clientRectangle.width
                    .Height = f.parent.clientRectangle.Height
                    On Error Resume Next
                    If .Name <> "frmvide" Then
                        .tout.Visible = False
                    End If
                    .BackColor = System.Drawing.ColorTranslator.FromOle(12648447)
                Else
                    ' Forms outside the MDI parent are centred on the primary screen with the same
                    ' half-difference formula.
                    .Top = ImprimanteUtil._TwipsToPixelsY((ImprimanteUtil._PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - ImprimanteUtil._PixelsToTwipsY(f.Height)) / 2)
                    .Left = ImprimanteUtil._TwipsToPixelsX((ImprimanteUtil._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - ImprimanteUtil._PixelsToTwipsX(.Width)) / 2)
                End If
            End If
            'Tmessage= TextBox non visible utilisé pour saisir la couleur de message mis à la meme position et dimension que lmessage
            On Error Resume Next
            Dim Ctrl As Control
            Dim FlgTex, Flgl As Boolean
            ' Controls are scanned by name so that forms without "lmessage" are not centred. The
            ' late-bound f.lmessage call would otherwise fail.
            For Each Ctrl In f.controls
                If Ctrl.Name = "TMessage" Then
                    FlgTex = True
                End If
                If Ctrl.Name = "lmessage" Then
                    Flgl = True
                End If
            Next
            If Flgl Then
                CentreControle(f.lmessage, f)
            End If
            ' Restores normal error raising after the tolerant block.
            On Error GoTo 0
        End With

    End Sub
    Public Sub CtrlDebutFormLoad(ByRef f As Form)
        'mise à jour des DEBUTFORMLOAD de la fenetre indiquée par le ["FORM.NAME"]
        Dim m As String = "DebutFormLoad: " & f.Name & BasChaine.CrLf
        ' Every load start is journalled, not just the faulty ones.
        BasSysteme.AjouteJournal(m, False)
        If NameFormLoadEnCours <> "" Or NameFormActivateEnCours <> "" Or NameFormUnloadEnCours <> "" Or NameFormDeactivateEnCours <> "" Then
            m = "---   Erreur DebutFormLoad: " & f.Name & BasChaine.CrLf
            BasSysteme.AjouteJournal(m, False)
        End If
        NameFormLoadEnCours = f.Name
    End Sub


    '-----------------------------------------------------------------------------------------------------------------------------------------------------
    '   mise à jour des DEBUTFORMACTIVATE et FINFORMACTIVATE de la fenetre indiquée par le ["FORM.NAME"]
    '   gestion du mode utilisateur en mode expert : activate sur menu outil de chaque
    Public Sub DebutFormActivate(ByRef f As Form)
        memMousePointer = Cursor.Current
        If f.MdiParent IsNot Nothing Then
            ' The MDI toolbar stays disabled between DebutFormActivate and FinFormActivate.
            FrmMdi.FrmMdiOutilEnabled(False)
        End If
        f.Refresh()
    End Sub
    Public Sub CtrlDebutFormActivate(ByRef f As Form)
        ' frmpensebete is skipped here and in CtrlFinFormActivate, so its activation never touches
        ' the shared names.
        If f.Name = "frmpensebete" Then
            Exit Sub
        End If
        Dim m As String = "DebutFormActivate: " & f.Name & BasChaine.CrLf
        BasSysteme.AjouteJournal(m, False)
        If NameFormLoadEnCours <> "" Or NameFormActivateEnCours <> "" Or NameFormUnloadEnCours <> "" Or NameFormDeactivateEnCours <> "" Then
            m = "---   Erreur DebutFormActivate: " & f.Name & BasChaine.CrLf
            BasSysteme.AjouteJournal(m, False)
        End If
        NameFormActivateEnCours = f.Name
    End Sub
    Public Sub FinFormUnload(ByRef f As Form)
    End Sub
    Public Sub CtrlFinFormActivate(ByRef f As Form)
        If f.Name = "frmpensebete" Then
            Exit Sub
        End If
        ' Activate must be the only phase in progress and must name this form.
        If NameFormLoadEnCours <> "" Or NameFormActivateEnCours <> f.Name Or NameFormUnloadEnCours <> "" Or NameFormDeactivateEnCours <> "" Then
            Dim msg As String
            msg = "---   Erreur FinFormActivate: " & f.Name & BasChaine.CrLf
            BasSysteme.AjouteJournal(msg, False)
        End If
        NameFormActivateEnCours = ""
    End Sub
    'appelee lorsque l'on quitte la fiche, soit par add new ou edit, soit par sortie
    Public Sub FinFormActivate(ByRef f As Object, Optional ByRef FlgDemasque As Boolean = False)
        If f.MdiParent IsNot Nothing Then
            FrmMdi.FrmMdiOutilEnabled(True)
        End If

        Dim flg_pensebete As Boolean
        Dim liste As String
        Dim m_control1 As Control = Nothing
        Dim Ctrl As Control
        ' The last control named "tout" found is used. It is centred, and its Left is clamped to 0
        ' so a container wider than the form stays on screen.
        For Each Ctrl In f.controls
            If Ctrl.Name = "tout" Then
                m_control1 = Ctrl
            End If
        Next

        If m_control1 IsNot Nothing Then
            centre_controle(m_control1, f, Nothing)
            If m_control1.Left < 0 Then
                m_control1.Left = 0
            End If
            m_control1.Visible = True
            m_control1.Refresh()
        End If
        ' Mise à jour pensebete
        If frm_mdi_courante Is Nothing Then
        Else
            ' Option Compare Text makes this comparison case-insensitive, so "FrmMdi" matches too.
            If frm_mdi_courante.Name <> "frmmdi" Then
                'traitement concernant la filiation de l'écran
            Else

                If FrmMdi.ActiveMdiChild IsNot Nothing Then 'il y a d'autres fenetres ensuite
                    liste = FrmMdi.ActiveMdiChild.Name
                    If liste <> "" Then

                        ' The memo setting is read per child from the key "<child
                        ' name>-FlgPensebeteActif" in the frmpensebete section. This picks between
                        ' the -2 and -1 updates.
                        flg_pensebete = BasSysteme.LecIniBool("frmpensebete", liste & "-FlgPensebeteActif", Nothing, NomCompletControleIni)
                        If flg_pensebete Then
                            frmpensebete.maj_pensebete(-2)
                        Else
                            frmpensebete.maj_pensebete(-1)
                        End If
                    End If
                    ' FlgDemasque adds the -6 update after the -2 or -1 one.
                    If FlgDemasque Then
                        frmpensebete.maj_pensebete(-6)
                    End If
                End If
            End If

        End If
        ' Resets to the default cursor, not to the memMousePointer saved at the start.
        Cursor.Current = Cursors.Default
    End Sub

    Sub CtrlFinFormLoad(ByRef f As Form)
        ' Load must be the only phase in progress and must name this form.
        If NameFormLoadEnCours <> f.Name Or NameFormActivateEnCours <> "" Or NameFormUnloadEnCours <> "" Or NameFormDeactivateEnCours <> "" Then
            Dim msg As String
            msg = "---   Erreur FinFormLoad: " & f.Name & BasChaine.CrLf
            BasSysteme.AjouteJournal(msg, False)
        End If
        NameFormLoadEnCours = ""
    End Sub
    Sub CtrlFinFormUnload(ByRef f As Form)
        ' Unload must be the only phase in progress and must name this form. The slot is then
        ' cleared regardless.
        If NameFormLoadEnCours <> "" Or NameFormActivateEnCours <> "" Or NameFormUnloadEnCours <> f.Name Or NameFormDeactivateEnCours <> "" Then
            Dim msg As String
            msg = "---   Erreur FinFormUnload: " & f.Name & BasChaine.CrLf
            BasSysteme.AjouteJournal(msg, False)
        End If
        NameFormUnloadEnCours = ""
    End Sub
End Module
