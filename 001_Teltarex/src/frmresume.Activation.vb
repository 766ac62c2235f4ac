Option Compare Text
Imports Teleservices.BaseUtil

Partial Friend Class frmresume
    Inherits System.Windows.Forms.Form

    'Pour impression
    Private WithEvents timerMotsClefs As Timer

    Private Sub souligne_motcle()
        On Error GoTo L0
        Exit Sub
L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "souligne_motcle")
    End Sub

    Public Sub frmresume_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Call FinFormUnload(Me)

    End Sub


    Public Sub factivate()

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

        Call DebutFormActivate(Me)
        ' Lets pending window messages run before the tables are opened.
        System.Windows.Forms.Application.DoEvents()

        OuvertureTable(db_com, rubrique, "cour_rubrique", 0, False, "")
        OuvertureTable(db_com, var, "var_base", 4, False, "")
        ' Created stopped, with a one second interval.
        timerMotsClefs = New Timer()
        timerMotsClefs.Interval = 1000
        timerMotsClefs.Stop()

        'utiliser dans maj status resume
        n_dossier = -2       'init dossier
        mem_session = session 'mem numero de session


        'appeler depuis un programme ou de l'ecran
        'init: appeler pour init des proprio
        'modif info depuis form declarationsimple: remplacer que proprio concerne par modif info
        'edit: appelez pour creation ou modif nouveau proprio n° = 0)

        If tampon(0) = "" Then tampon(0) = "init"

        f_resume = LecIniVal("init", "f_resume", Nothing, Nothing)
        If bpref(35) Then f_resume = 1

        'affichage onglet à l'ouverture
        f_resume = 1
        ' f_resume is read as bit flags, highest first: 128 dessin, 64 consult, 32 imagerie, 16
        ' maquette, 8 courrier, 4 document, 2 biologie, 1 complet. A set bit colours its button
        ' with id_couleur_resume_actif, and the Else branch subtracts it, so the steps must stay
        ' in descending order. For 130: dessin, then 2 remains, then biologie, then 0.
        If f_resume < 128 Then Me.cdessin.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) Else Me.cdessin.ForeColor = id_couleur_resume_actif : f_resume = f_resume - 128
        If f_resume < 64 Then Me.cconsult.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) Else Me.cconsult.ForeColor = id_couleur_resume_actif : f_resume = f_resume - 64
        If f_resume < 32 Then Me.cimagerie.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) Else Me.cimagerie.ForeColor = id_couleur_resume_actif : f_resume = f_resume - 32
        If f_resume < 16 Then Me.cmaquette.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) Else Me.cmaquette.ForeColor = id_couleur_resume_actif : f_resume = f_resume - 16
        If f_resume < 8 Then Me.ccourrier.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) Else Me.ccourrier.ForeColor = id_couleur_resume_actif : f_resume = f_resume - 8
        If f_resume < 4 Then Me.cdocument.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) Else Me.cdocument.ForeColor = id_couleur_resume_actif : f_resume = f_resume - 4
        If f_resume < 2 Then Me.cbiologie.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) Else Me.cbiologie.ForeColor = id_couleur_resume_actif : f_resume = f_resume - 2
        If f_resume < 1 Then Me.ccomplet.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)) Else Me.ccomplet.ForeColor = id_couleur_resume_actif : f_resume = f_resume - 1
        mot_clef.Text = ""

        'identifier l'utilisateur par rapport au programme appellant
        n_dossier = -1
        Select Case tampon(0)
            Case "" 'sans session
            Case "init" : ModeForm = 1
            Case "modif" : ModeForm = 2
            Case "edit" : ModeForm = 3
            ' An unknown mode falls back to init, ModeForm 1.
            Case Else : tampon(0) = "init" : ModeForm = 1
        End Select

        'initialisation et affichage de la première page,
        'les procédures de click des boutons tes-ment
        ' Shown and the dispatcher both call factivate: the second call would name this screen
        ' itself as the one Retour goes back to.
        Dim retour As Short = FrmMdi.maj_frm(Me, -1, CStr(FrmMdi.menu_medical_resume.Enabled), True)
        If retour <> Val(Me.Tag) Then NumFrmRetour = retour


        n_dossier = 0

        'charger la fiche résumé seulement avec l'onglet
        lDossierRTF.SuspendPainting()
        Try
            maj_ecranRTF()
        Catch ex As Exception
            AjouteJournal("Erreur fActivate " & ex.Message & vbCrLf & ex.StackTrace, True)
            ' If the summary fails to load, the error is logged and the rest of activation is
            ' skipped (zoom, FinFormActivate).
            lDossierRTF.ResumePainting()
            Return
        End Try
        pointe_facture_courante()

        'assigné le status de la dernier facture
        Call FinFormActivate(Me, True)

        Me.Refresh()
        lDossierRTF.Visible = True
        lDossierRTF.Visible = True
        lDossierRTF.Select(0, 0)
        ' Reset to 1 before applying the saved zoom, which defaults to 1 when no value is stored.
        lDossierRTF.ZoomFactor = 1
        lDossierRTF.ZoomFactor = LecIniVal("ZoomFactor", NomFrmControleIndex(lDossierRTF), 1, NomCompletControleIni)
        ' A saved zoom above 5 is reset to 1 and written back, so the bad value is not read again
        ' at the next opening.
        If lDossierRTF.ZoomFactor > 5 Then lDossierRTF.ZoomFactor = 1 : EcritureFichierIni(lDossierRTF.ZoomFactor, "ZoomFactor", NomFrmControleIndex(lDossierRTF), NomCompletControleIni)
        Call lDossierRTF.ResumePainting()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Activation runs when the form is shown, after its first display.
    ''' </summary>
    Private Sub frmresume_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call Me.factivate()
    End Sub
    ''' <summary>
    ''' debutImpression must be True when a print job starts. The first page builds cj from the
    ''' current RTF and font, and later pages reuse that same cj.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim ev As New Teleservices.clImpressionStandard
        ev.ev = e
        If debutImpression Then
            cj = New Teleservices.RtfPrinter
            cj.initialiserImpressionRTF(ev, Me.lDossierRTF.Rtf, Me.lDossierRTF.Font, False)
            debutImpression = False
        End If
        cj.imprRTF(ev, Me.lDossierRTF.Font, False)
    End Sub
    Private Sub lDossierRTF_MouseWheel(sender As Object, e As MouseEventArgs) Handles lDossierRTF.MouseWheel
        If (ModifierKeys And Keys.Control) = Keys.Control Then
            ' Stores the zoom under the same key read in factivate.
            EcritureFichierIni(lDossierRTF.ZoomFactor, "ZoomFactor", NomFrmControleIndex(lDossierRTF), NomCompletControleIni)
        End If
    End Sub
End Class
