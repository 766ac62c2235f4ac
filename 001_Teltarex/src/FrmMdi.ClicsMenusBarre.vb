' Handles clicks and pointer events for the main MDI window's menu bar and toolbar, plus two
' timers that drive the toolbar's alert colors. Many menu handlers first check that their
' top-level menu is visible. They then open a screen through appel_frm_menu or AffichageFrm. Other
' handlers act on the active child form through late binding, or through AppelFenetreActive, which
' finds a child method by name with reflection. State passes between handlers through shared
' fields such as NumMenu, mem_outil and FlgOutilMouseUp, so outil_click depends on what
' outil_MouseDown or the menu handlers last left in mem_outil. Option Compare Text makes the
' form-name and type-name comparisons here case-insensitive.
Option Compare Text


Imports System.Data.OleDb
Imports System.IO.Path
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports ZenveLio

Partial Friend Class FrmMdi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes the Edit menu each time it opens. The child form is reached late-bound, so a
    ''' child that lacks a control such as annule or ajoute raises an error that Resume Next skips.
    ''' Because everything is reset first, the matching item then stays disabled.
    ''' </summary>
    Public Sub menu_edition_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition.Click
        'UPGRADE_NOTE: Le lecteur d'erreurs est ignoré. Cliquez ici pour plus d'informations. 'ON ERROR GOTO L0'
        On Error Resume Next
        ' Resetting every item first is what makes a skipped late-bound assignment leave the item
        ' disabled rather than stale from the previous child.
        menu_edition_copier.Enabled = False
        menu_edition_coller.Enabled = False
        menu_edition_couper.Enabled = False
        menu_edition_select_tout.Enabled = False
        menu_edition_deselect_tout.Enabled = False
        menu_edition_annuler.Enabled = False
        menu_edition_ajouter.Enabled = False
        menu_edition_masquer.Enabled = False
        menu_edition_enregistrer.Enabled = False
        menu_edition_effacer.Enabled = False
        menu_edition_alerte.Enabled = False
        With CObj(ActiveMdiChild)
            menu_edition_annuler.Enabled = .annule.Enabled
            ' The patient file screen never enables the Add item, even when its ajoute button is
            ' usable.
            If .name <> "frmfpatient" Then
                menu_edition_ajouter.Enabled = .ajoute.Enabled And .ajoute.Visible
            End If
            menu_edition_masquer.Enabled = .masque.Enabled And .masque.Visible
            menu_edition_enregistrer.Enabled = .enregistre.Enabled And .enregistre.Visible
            menu_edition_effacer.Enabled = .efface.Enabled And .efface.Visible
            menu_edition_alerte.Enabled = .alerte.Enabled And .alerte.Visible
            If ActiveMdiChild.Name = "frmrecherche" Then
                menu_edition_effacer_recherche.Enabled = True
            Else
                menu_edition_effacer_recherche.Enabled = False
            End If
            ' From here, an error such as an active control without SelectionLength jumps straight
            ' to L0. That leaves copy, cut, paste and select-all disabled.
            On Error GoTo L0
            If .ActiveControl IsNot Nothing Then
                If .ActiveControl.SelectionLength > 0 Then
                    menu_edition_copier.Enabled = True
                Else
                    menu_edition_copier.Enabled = False
                End If
            End If
        End With
        ' Paste is enabled only when the clipboard holds non-empty text.
        If My.Computer.Clipboard.GetText <> "" Then
            menu_edition_coller.Enabled = True
        End If
        ' Cut follows copy, so both depend on a non-empty selection in the active control.
        menu_edition_couper.Enabled = menu_edition_copier.Enabled
        menu_edition_select_tout.Enabled = True
L0:
        ' The summary screen always gets select-all and deselect-all, even when an error jumped
        ' here. AndAlso guards against having no child at all.
        If ActiveMdiChild IsNot Nothing AndAlso ActiveMdiChild.Name = "frmresume" Then
            Me.menu_edition_select_tout.Enabled = True
            Me.menu_edition_deselect_tout.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The Enabled test runs after menu_fichier_Click, so it sees whatever that handler leaves on
    ''' the item. The second call refreshes the File menu after the child has saved.
    ''' </summary>
    Public Sub menu_fichier_enregistrer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_enregistrer.Click
        menu_fichier_Click(eventSender, eventArgs)
        If Not menu_fichier_enregistrer.Enabled Then Exit Sub
        ' Late-bound call, so the active child must expose a public menu_fichier_enregistrer
        ' method.
        CObj(ActiveMdiChild).menu_fichier_enregistrer()
        menu_fichier_Click(menu_fichier, eventArgs)
    End Sub

    Public Sub menu_document_bio_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_document_bio.Click
        If menu_document.Visible Then appel_frm_menu(305, False)
    End Sub

    Public Sub menu_administratif_etat_civil_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_administratif_etat_civil.Click
        If menu_administratif.Visible Then appel_frm_menu(200, False)
    End Sub

    Public Sub menu_outil_glossaire_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_glossaire.Click
        ' The toggle is stored before opening, and the opened screen follows mem_outil. NumMenu
        ' values other than 2 and 3 do nothing.
        mem_outil = Not FlgGlossaireActif
        If NumMenu = 2 Then appel_frm_menu(214, False)
        If NumMenu = 3 Then appel_frm_menu(314, False)
    End Sub

    Public Sub menu_document_image_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_document_image.Click
        If menu_document.Visible Then appel_frm_menu(306, False)
    End Sub

    Public Sub menu_administratif_impayé_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_administratif_impayé.Click
        If menu_administratif.Visible Then AffichageFrm(frmimpaye, Nothing, False)
    End Sub

    Public Sub menu_fichier_imprimer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_imprimer.Click
        ' Same pattern as save: refresh the File menu, stop if printing is disabled, then forward
        ' to the child's imprime_Click. Errors raised by the invoked handler are ignored.
        menu_fichier_Click(eventSender, eventArgs)
        If Not menu_fichier_imprimer.Enabled Then Exit Sub
        'UPGRADE_NOTE: Le lecteur d'erreurs est ignoré. Cliquez ici pour plus d'informations. 'ON ERROR GOTO L
        On Error Resume Next
        AppelFenetreActive("imprime_Click", eventSender, eventArgs)
    End Sub

    ''' <summary>
    ''' Appelle sur la fenêtre fille active la méthode de ce nom, publique ou non (le gestionnaire
    ''' d'un bouton), avec les arguments donnés quand elle les prend, sinon sans argument.
    ''' </summary>
    Private Sub AppelFenetreActive(ByVal NomMethode As String, ByVal ParamArray Arguments() As Object)
        ' With no child window, the call does nothing.
        If ActiveMdiChild Is Nothing Then Exit Sub
        ' There are two passes: first with the caller's arguments, then with none. For example,
        ' "imprime_Click" with (sender, e) matches a two-parameter handler in the first pass. A
        ' child with only a parameterless imprime_Click is reached in the second pass. If neither
        ' pass finds a method, nothing is called.
        For Each args As Object() In {Arguments, New Object() {}}
            For Each m As Reflection.MethodInfo In ActiveMdiChild.GetType().GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ' The name match ignores case, and the parameter count must equal the pass's
                ' argument count. The first such method reflection returns is invoked, and the
                ' search stops there.
                If String.Compare(m.Name, NomMethode, True) = 0 And m.GetParameters().Length = args.Length Then
                    m.Invoke(ActiveMdiChild, args)
                    Exit Sub
                End If
            Next
        Next
    End Sub

    Public Sub menu_medical_interdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_interdit.Click
        If menu_medical.Visible Then AffichageFrm(frminterdit, Nothing, False)
    End Sub

    Public Sub menu_outil_loupetexte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_loupetexte.Click
        ' Toggles the note text between font sizes 10 and 8, then calls menu_outil_Click to
        ' refresh the Tools menu.
        f_loupe_texte = Not f_loupe_texte
        If f_loupe_texte Then
            frmpensebete.texte.Font = VB6.FontChangeSize(frmpensebete.texte.Font, 10)
        Else
            frmpensebete.texte.Font = VB6.FontChangeSize(frmpensebete.texte.Font, 8)
        End If
        menu_outil_Click(menu_outil, eventArgs)
    End Sub

    Public Sub menu_option_listecomplete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_option_listecomplete.Click
        ' La liste complète (les médicaments masqués compris) : l'indicateur de l'écran (ordonnance
        ' ou document) s'inverse, puis sa liste de médicaments se refait.
        CObj(ActiveMdiChild).FlgListeComplete = Not CObj(ActiveMdiChild).FlgListeComplete
        ' No arguments are given, so both passes look for a parameterless maj or RelanceRecherche
        ' on the child.
        AppelFenetreActive(If(ActiveMdiChild.Name = "frmdocument", "maj", "RelanceRecherche"))
        menu_option_Click(menu_option, eventArgs)
    End Sub

    Public Sub menu_medical_maquette_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_maquette.Click
        If menu_medical.Visible Then appel_frm_menu(205, False)
    End Sub

    Private Sub menu_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)
        ' Moving over the menu clears the status line that outil_MouseMove fills with button help.
        comm.Text = " "
    End Sub

    Public Sub menu_prescription_para_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_prescription_para.Click
        appel_frm_menu(303, False)
    End Sub

    Public Sub menu_outil_pensebete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_pensebete.Click
        mem_outil = Not FlgPensebeteActif
        If NumMenu = 2 Then appel_frm_menu(213, False)
        If NumMenu = 3 Then appel_frm_menu(313, False)
    End Sub

    Public Sub menu_administratif_profession_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_administratif_profession.Click
        If menu_administratif.Visible Then AffichageFrm(frmprofession, Nothing, False)
    End Sub

    Public Sub menu_administratif_recette_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_administratif_recette.Click
        ' Any NumMenu other than 2, including 1, opens code 308.
        If menu_administratif.Visible Then
            If NumMenu = 2 Then
                appel_frm_menu(208, False)
            Else
                appel_frm_menu(308, False)
            End If
        End If
    End Sub

    Public Sub menu_medical_resume_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_resume.Click
        If menu_medical.Visible Then appel_frm_menu(203, False)
    End Sub

    Public Sub menu_fichier_retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_retour.Click
        If menu_fichier.Visible Then
            'UPGRADE_NOTE: Le lecteur d'erreurs est ignoré. Cliquez ici pour plus d'informations. 'ON ERROR GOTO L
            On Error Resume Next
            AppelFenetreActive("retour_Click", eventSender, eventArgs)
        End If
    End Sub

    Public Sub menu_edition_select_tout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_select_tout.Click
        ' On the summary screen, selection is handed to frmresume.SelectTout. Elsewhere, the
        ' active control's selection is set from 0 with length 30000, which covers any text up to
        ' that length. Errors from controls without these properties are ignored.
        With CObj(ActiveMdiChild)
            If ActiveMdiChild.Name = "frmresume" Then
                frmresume.SelectTout()
            Else
                'UPGRADE_NOTE: Le lecteur d'erreurs est ignoré. Cliquez ici pour plus d'informations. 'ON ERROR GOTO L
                On Error Resume Next
                .ActiveControl.SelectionStart = 0
                .ActiveControl.SelectionLength = 30000
            End If
        End With
    End Sub

    Public Sub menu_administratif_ss_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_administratif_ss.Click
        frmfpatient.ModifDansEcranIris("amo", False)
    End Sub

    Public Sub menu_medical_terrain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_terrain.Click
        AffichageFrm(frmterrain, Nothing, False)
    End Sub

    Public Sub menu_outil_sesam_config_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_config.Click
    End Sub


    Public Sub menu_sesam_rsp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Public Sub menu_outil_sesam_vitale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_vitale.Click
        ' Lit la carte Vitale du lecteur et liste ses bénéficiaires.
        Dim minuterie As System.Windows.Forms.Timer = Nothing
        ' Stops if the card read fails or no card is present. The date is passed as dd/MM/yyyy
        ' text, and the timer argument is left as Nothing.
        If Not interface_entree_vitale.lectureCarteVitale(minuterie, Today.ToString("dd/MM/yyyy"), False, False, True) Then Exit Sub
        If Not structures_publiques_cartevitale.vitale_presente Then Exit Sub
        Dim texte As String = "  Bénéficiaires de la carte Vitale" & vbCrLf & vbCrLf
        ' Builds one line per beneficiary: name, first name and birth date.
        For Each b As interface_entree_vitale.infosGeneralesBeneficiaire In interface_entree_vitale.getListBeneficiairesVitale()
            texte &= " " & b.nom & " " & b.prenom & "   né(e) le " & b.dateNaissance & vbCrLf
        Next
        ' The three shared tampon slots are filled before frmtexte is shown, because that is how
        ' the text, its kind and its title reach it.
        tampon(0) = "vitale"
        tampon(1) = texte
        tampon(2) = "Informations Carte Vitale"
        AffichageFrm(frmtexte, Nothing, False)
    End Sub

    Public Sub menu_fichier_zoom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_zoom.Click
        maj_menu_zoom()
    End Sub

    Public Sub menu_acces_PassageOrdoV8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' DoEvents lets the progress form paint before the long conversion. FlgArret is cleared so
        ' a previous stop request does not end this run. The data bases are initialised before
        ' MajToutesLesOrdoVersion8, and the tables and doctor are reloaded after it.
        frmvide.Show()
        System.Windows.Forms.Application.DoEvents()
        frmvide.FlgArret = False
        frmvide.Barret.Visible = True
        InitBases(False)
        MajToutesLesOrdoVersion8(frmvide)
        InitTablesEtMedecin(False)
        frmvide.Barret.Visible = False
        frmvide.Hide()
    End Sub

    Public Sub Menu_prescription_Site_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Menu_prescription_site.Click
        'UPGRADE_NOTE: Le lecteur d'erreurs est ignoré. Cliquez ici pour plus d'informations. 'ON ERROR'
        On Error Resume Next
        ' Opens a web page with the shell's "open" verb and a normal window (show flag 1). Any
        ' failure is ignored.
        ShellExecute(Me.Handle.ToInt32, "open", "https://signalement.social-sante.gouv.fr/psig_ihm_utilisateurs/index.html#/accueil3860", 0, 0, 1)
    End Sub

    Private Sub outil_DragDrop(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
    End Sub
    Private Sub outil_MouseDown(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim num As Short
        ' The button number is the digits from character 16 of the control's name. For example, a
        ' name with a 15-character prefix followed by "14" gives 14, and Val returns 0 when no
        ' digits follow.
        num = Val(Mid(Sender.name, 16, Len(Sender.name) - 15))
        ' mem_outil is set only by a press that does not come while outil_click is still running.
        If Not FlgOutilMouseUp Then
            mem_outil = True
        End If
    End Sub

    Private Sub outil_MouseMove(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim num As Short
        num = Val(Mid(sender.name, 16, Len(sender.name) - 15))
        ' Both indexes are checked against defoutil's bounds before the lookup. For example,
        ' NumMenu 2 and button 5 read the help text at defoutil(1, 4, 1).
        If NumMenu > 0 And NumMenu - 1 <= UBound(defoutil) Then
            If num > 0 And num - 1 <= UBound(defoutil, 2) Then
                comm.Text = defoutil(NumMenu - 1, num - 1, 1)
            End If
        End If
        comm.ForeColor = System.Drawing.Color.Black
        ' The help text is also copied to the button's tooltip through a late-bound property.
        sender.tooltiptext = comm.Text
    End Sub

    Private Sub outil_click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim num As Short
        num = Val(Mid(sender.name, 16, Len(sender.name) - 15))
        ' While the click runs, FlgOutilMouseUp stops outil_MouseDown from changing mem_outil, and
        ' the toolbar is disabled. Every exception is caught, so the flag reset and re-enable
        ' below always run.
        FlgOutilMouseUp = True
        Try
            FrmMdiOutilEnabled(False)
            If mem_outil Then
                ' The action code is NumMenu * 100 + button - 1. For example, NumMenu 3 and button
                ' 14 give 313, the same code the notes menu item uses. For those codes the toggle
                ' flag is recomputed from the tool's current active state.
                Select Case NumMenu * 100 + num - 1
                    Case 213, 313
                        mem_outil = Not FlgPensebeteActif
                    Case 114, 214, 314
                        mem_outil = Not FlgGlossaireActif
                End Select
                ' Before code 312, the active child's _deactivate handler is called directly, and
                ' any error there is ignored.
                If NumMenu = 3 And num = 13 Then
                    Try
                        With CObj(ActiveMdiChild)
                            ._deactivate(ActiveMdiChild, New EventArgs)
                        End With
                    Catch ex As Exception

                    End Try
                End If
                appel_frm_outil(NumMenu * 100 + num - 1)
            Else
                ' When mem_outil is false, no tool action runs and child screen 92 is shown
                ' instead.
                AffichageFrmChild(92)
            End If
        Catch ex As System.Exception
        End Try
        FlgOutilMouseUp = False
        FrmMdiOutilEnabled(True)
    End Sub

    Public Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        MajDateEtHeureJour()
        MajStatut()
        maj_FrmMdi_caption()
        ' While Timer2 is not flashing, a DarkGreen date label turns the toolbar &H8000 and beeps
        ' on each tick unless bpref(10) is set. Otherwise the toolbar returns to the menu color.
        If Not Timer2.Enabled And Tdate.ForeColor = System.Drawing.Color.DarkGreen Then
            outils.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000)
            If Not bpref(10) Then sp_beep()
        Else
            outils.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(couleur_menu))
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        ' bx counts ticks, so the color flips once every 11 ticks. Switching to &HFF beeps unless
        ' bpref(12) is set, and switching back restores couleur_menu.
        bx = bx + 1
        If bx > 10 Then
            bx = 0
            If System.Drawing.ColorTranslator.ToOle(outils.BackColor) = &HFF Then
                outils.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(couleur_menu))
            Else
                outils.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                If Not bpref(12) Then sp_beep()
            End If
        End If
        'UPGRADE_WARNING: La couleur ForeColor a une nouvelle valeur de comportement. Cliquez pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        If Tdate.ForeColor <> System.Drawing.Color.Black And System.Drawing.ColorTranslator.ToOle(outils.BackColor) = couleur_menu Then
            outils.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000)
        End If
    End Sub


    Public Sub menu_administratif_TransfertPatient_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_administratif_TransfertPatient.Click
        Dim savepat As Integer
        ' The current patient is kept so it can be restored. flg_not_init_var_debut is raised only
        ' while frmRPatient picks the target patient.
        savepat = patient.NumPatient
        flg_not_init_var_debut = True
        frmfpatient.enregistre.Enabled = False
        AffichageFrm(frmRPatient, Nothing, False)
        flg_not_init_var_debut = False
        ' A result of 1 or less means no target was chosen. For example, current patient 57 with
        ' result 0 transfers nothing and reloads 57. With result 80, patient 57's record is moved
        ' to 80, and 80 is then loaded.
        If NumPatientSaisie <= 1 Then
            NumPatientSaisie = savepat
        Else
            transfert_dossier_patient(savepat, NumPatientSaisie)
        End If
        ' The loaded patient's number replaces NumPatientSaisie, then screen 200 is reopened for
        ' it.
        NumPatientSaisie = InitPatient(NumPatientSaisie, Medecin.NumMedecin, False)
        appel_frm_menu(200, False)
    End Sub

    Private Sub MainMenu1_ItemAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemEventArgs) Handles MainMenu1.ItemAdded
        Dim s As String
        s = e.Item.GetType.ToString
        ' The item's runtime type name decides what is hidden. Menu items with empty text are
        ' hidden, and the system-menu item of a maximised MDI child is always hidden.
        Select Case s
            Case "System.Windows.Forms.ToolStripMenuItem"
                If e.Item.Text = "" Then e.Item.Visible = False
            Case "System.Windows.Forms.MdiControlStrip+SystemMenuItem"
                e.Item.Visible = False
            Case Else
                s = s
        End Select
    End Sub
    Public Sub factivate()
        Me.BringToFront()
        ' Logs the height of the first toolbar button each time the window is activated.
        AjouteJournal("mdi factivate ToolStripButton1.height = " & CStr(ToolStripButton1.Height), True)
        MajDateEtHeureJour()
        MajStatut()
        ' The remote-assistance item is enabled only when its executable exists in
        ' RepertoireLoocal.
        menu_aide_Telemaintenance.Enabled = TestPresenceFichier(RepertoireLoocal & "Tele_Assistance_Teltarex.exe", "", Nothing)
    End Sub

    Private Sub RelireCarteCPSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelireCarteCPSToolStripMenuItem.Click
        If Not verifier_cps_relecture_manuelle() Then
            Exit Sub
        End If
        ' The setting comes from the "general" section of tcecini and defaults to 0. The reread
        ' happens only when this setting is not 1 and a reader is present.
        codepinlecteur = GetPrivateProfileint("general", "codepinlecteur", 0, tcecini)
        If ((Not codepinlecteur = 1)) And (Not pasdelecteur) Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim nom_old As String
            ' The holder name (field 5, upper-cased) is saved before the reread so a swapped card
            ' can be detected afterwards.
            nom_old = ucasejc(bloc1cps.Fields(5))
            ' The stored PIN is cleared, so demanderCodePinSimple asks for it again before the
            ' card is reread.
            codepin = Chr(0)
            interface_librairie.demanderCodePinSimple()
            interface_librairie.lire_carte_ps_interface()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' A missing card or a zero situec warns twice and marks the card as absent.
            If ((Not cpspresente) Or (situec = 0)) Then
                MsgBox("Erreur carte CPS : relisez la carte puis enregistrez à nouveau la feuille de soins")
                MsgBox("ATTENTION !! Vous DEVEZ relire votre carte CPS : ou bien passez en mode désynchronisé !!")
                cpspresente = 0
            End If
            ' A readable card whose upper-cased holder name differs from the saved one counts as
            ' swapped and is also marked absent.
            If ((situec <> 0) And (ucasejc(bloc1cps.Fields(5)) <> nom_old)) Then
                MsgBox("Erreur la carte CPS a été échangée : vérifiez puis enregistrez à nouveau la feuille de soins")
                MsgBox("ATTENTION !! Vous DEVEZ relire votre carte CPS : ou bien passez en mode désynchronisé !!")
                cpspresente = 0
            End If
        End If
    End Sub

    Shared Sub octItem_Click()
        ' Each call opens a new, non-modal exchanges window.
        Dim OCT As New ZenveLio.frmEchangesOCT
        OCT.Show()
    End Sub

    Private Sub DREDAnnulationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DREDAnnulationToolStripMenuItem.Click
        ZenveLio.Interface_entree_librairie.envoyerDreAnnulation()
    End Sub

    Private Sub ParamètresTransmissionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParamètresTransmissionToolStripMenuItem.Click
        Dim frm As New ZenveLio.pinternet()
        ' The transmission settings dialog is modal, so this handler waits until it closes.
        frm.ShowDialog()
        frm = Nothing

    End Sub
End Class
