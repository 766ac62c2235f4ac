' Prepares and shows the prescription screen each time it is activated, and handles its save,
' return, duplicate, delete, cancel and side-panel buttons. On activation, factivate clears the
' search lists, timers and current prescription. It then reloads past and standard prescriptions
' and any ePrescriptions, and picks the form mode from the first entry of the shared tampon array.
' Sending to the DMP needs initialiserPrinterDMP to run first: it creates PrintDocumentDMP, whose
' PrintPage handler prints the prescription into a PDF file. envoi_dmp_presc then converts that
' file and sends it through DMP.dmp. OrdonnanceEnCours, OrdonnanceTraitement, MedicamentEnCours
' and patient are shared state that these methods read and replace.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports DAO
Imports DMPLibrary
Imports VB = Microsoft.VisualBasic
Imports DMPLibrary.ServicesDMP
Imports DMPLibrary.Tools
Imports System.Threading
Imports System.Drawing.Printing
Imports Teleservices
Imports Teleservices.ePrescription
Imports System.IO
Imports Teleservices.Newtonsoft.Json

Partial Friend Class FrmOrdonnance
    Inherits System.Windows.Forms.Form


    'cf. BasCommun
    '1= ordo nouvelle
    '2= ordo modif
    '3= ordo edit
    'cf. BasCommun

    'Pour gestion onglet pph DMR + carnet de santé

    Public WithEvents BRetour As System.Windows.Forms.Button

#Region "propriétés DMP"
    'cf. BasCommun

#End Region

    Public Sub factivate()
        If MdiParent Is Nothing Then
            My.Forms.FrmMdi.childToShow = ""
        Else
            ' If the MDI parent is minimized, the form's name is left in childToShow and
            ' activation stops here. Every other path clears childToShow before continuing.
            If MdiParent.WindowState = FormWindowState.Minimized Then
                My.Forms.FrmMdi.childToShow = Me.Name
                Exit Sub
            End If
            My.Forms.FrmMdi.childToShow = ""
        End If

        Dim numOrdoCourant As Integer
        Dim i As Short
        ' The mode choice further down reads this copy rather than tampon, so it sees the values
        ' left after the "ePresc" marker has been handled.
        Dim tamponCopie() As Object

        ' Tout slid to the right by BDecale4_3 slides back with its button, before the activation
        ' puts Tout back in place (the button would stay where the slide put it, off the screen).
        If BDecale4_3.Text = "<" Then BDecale4_3_Click(BDecale4_3, EventArgs.Empty)

        ' The key is the sheet control's name followed by "-Feuille", with 1 as the default.
        Kfeuille = LecIniVal("Font.Size", NomFrmControleIndex(Feuille) & "-Feuille", 1, NomCompletControleIni)

        time = New System.Windows.Forms.Timer
        ' Each activation creates new timers that replace the ones held in these fields. The
        ' typing delay comes from the TempsAttenteCaractere setting, with a default of 500 ms.
        ' Both timers start out stopped.
        time.Interval = CInt(LecIniString("Ordonnance", "TempsAttenteCaractere", 500, Nothing))
        time.Stop()

        timeRafraichitApresFinOrdo = New System.Windows.Forms.Timer
        timeRafraichitApresFinOrdo.Interval = 1000
        timeRafraichitApresFinOrdo.Stop()

        ' Stays True through the whole reload and is only set back to False just before the single
        ' MajBoutonsFrm call near the end.
        bloqueMajBoutonsFrm = True
        TopMost = True

        Me.Top = 0
        Me.Left = 0
        ' The form fills its parent's client area, and a direct Parent takes precedence over the
        ' MDI parent.
        If Me.Parent IsNot Nothing Then
            Me.Width = Me.Parent.ClientRectangle.Width
            Me.Height = Me.Parent.ClientRectangle.Height
        ElseIf MdiParent IsNot Nothing Then
            Me.Width = MdiParent.ClientRectangle.Width
            Me.Height = MdiParent.ClientRectangle.Height
        End If
        MyBase.Show()
        Me.BringToFront()

        DebutFormActivate(Me)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        CentreControle(LMessage, Me)
        TMessage.Text = "Teltarex analyse les ordonnances du patient . . . ."
        LMessage.Visible = True

        Dim rs As DAO.Recordset
        Try
            Feuille.Refresh()
            LRubrique.Items.Clear()
            lnom.Items.Clear()
            TNom.Text = ""
            RazCClasse()
            COrdoAnc.Items.Clear()
            itemDataOrdoAnc.Clear()
            COrdoAnc.couleurs.Clear()
            COrdoStandard.Items.Clear()
            FlgRechercheEnCours = False

            My.Forms.FrmMdi.NumSousMenuZoom = CInt(Imprimante.zoom * 10) - 6
            My.Forms.FrmMdi.menu_option_listecomplete.Checked = FlgListeComplete

            ' After an ePrescription the marker is cleared and lignesModifications is kept.
            ' Because the copy then holds "", the form falls into mode 1. Any other entry empties
            ' the modification list.
            If tampon(0) = "ePresc" Then
                tampon(0) = ""
            Else
                lignesModifications.Clear()
            End If

            ReDim tamponCopie(UBound(tampon, 1))
            For i = 0 To UBound(tampon, 1)
                tamponCopie(i) = tampon(i)
            Next

            InitSSRecherche(Nothing)
            InitSSOption(Nothing)
            InitSSClasseSemp(Nothing)
            InitSSResultat(Nothing)
            InitSStri(Nothing)
            CalculSw()

            InitPatientOrdo(patient.NumPatient, patient)
            ' ModeForm here still holds the previous activation's mode. Edit mode (3) resets the
            ' current prescription before its medications are refreshed.
            If ModeForm = 3 Then OrdonnanceEnCours = RazOrdonnanceEnCours()

            pharmacieHabilitee = ""
            btPharmacie.Visible = False

            With OrdonnanceEnCours
                ' Each medication of the current prescription is refreshed against the patient.
                For i = 0 To .NbMedicament - 1
                    MajMedicament(.Medicament(i), patient)
                Next
            End With

            ' A loader thread still alive from an earlier activation is aborted before the
            ' prescriptions are reset below. The 200 ms pause gives it time to unwind before
            ' OrdonnanceTraitement is replaced.
            If thrChargeOrdo IsNot Nothing Then
                If thrChargeOrdo.IsAlive Then
                    thrChargeOrdo.Abort()
                    Thread.Sleep(200)
                End If
            End If

            OrdonnanceTraitement = RazOrdonnance()
            MedicamentEnCours = RazMedicament()

            COrdoAnc.Enabled = True
            COrdoStandard.Enabled = True
            FlgChronique.Enabled = True

            ' The real number is saved here. NumOrdo stays at -2 while the ePrescriptions are
            ' loaded, then -1 while the lists are built and the mode is chosen. It is then set to
            ' the saved number or to whatever a case below computes.
            numOrdoCourant = OrdonnanceEnCours.NumOrdo
            OrdonnanceEnCours.NumOrdo = -2

            ' A new session turns an empty marker into "init", which makes the mode choice start
            ' from prescription number 1.
            If mem_session <> session Then
                mem_session = session
                If tamponCopie(0) = "" Then tamponCopie(0) = "init"
            End If

            ' The ePrescription lookup runs only for patient numbers above 1 when flg_cps is set.
            ' In DAO, LIKE '*' matches rows whose ePrescription column holds any text.
            If patient.NumPatient > 1 And Medecin.flg_cps Then
                rs = SqlSelect(db_docu, "docu_data", "where num_patient= " & CStr(patient.NumPatient) & " AND titre = 'Ordonnance' AND ePrescription LIKE '*'", "", "", "", "", 0, False)
                If rs IsNot Nothing Then
                    If Not rs.EOF Then
                        ' A new search runs only when the patient differs from the last one
                        ' searched. For the same patient, the cached results are copied back and
                        ' added to the past-prescriptions list without another call.
                        If Teleservices.ePrescription.numPatientEnCoursEPrescriptionMed <> patient.NumPatient Then
                            Teleservices.ePrescription.AppelerRechercheEPrescription(Me, "PRODUITS_SANTE")
                            Teleservices.ePrescription.numPatientEnCoursEPrescriptionMed = patient.NumPatient
                        ElseIf Teleservices.ePrescription.ePrescriptionsPatientEnCoursMed IsNot Nothing Then
                            Teleservices.ePrescription.ePrescriptionsPatientEnCours = Teleservices.ePrescription.ePrescriptionsPatientEnCoursMed
                            ajouterEPrescriptionOrdoAnc()
                        End If
                    End If
                    rs.Close()
                    rs = Nothing
                End If
            End If

            Teleservices.frmTestEPrescription.chargerEPrescriptionFrmMethode = AddressOf chargerEPrescriptionMethode
            clearBtModificationsEPrescription()
            chargerModificationsExecutionEPrescription()

            InitOrdoAnc()
            InitOrdoStandard()

            OrdonnanceEnCours.NumOrdo = -1

            ' For example, tampon ("modif", "12") resets the current prescription, takes
            ' calcul_num_doc(12) as the number and sets mode 2. "edit" does the same, then falls
            ' back to 0 when SelItemNew returns -1 for that number, and locks both prescription
            ' lists. Any other marker goes to gestion_arret.
            Select Case tamponCopie(0)
                Case ""
                    ModeForm = 1
                Case "init"
                    numOrdoCourant = 1
                    ModeForm = 1
                Case "modif"
                    OrdonnanceEnCours = RazOrdonnanceEnCours()
                    numOrdoCourant = calcul_num_doc(CInt(Val(tamponCopie(1))))
                    ModeForm = 2
                Case "edit"
                    OrdonnanceEnCours = RazOrdonnanceEnCours()
                    OrdonnanceEnCours.FlgEnCours = False
                    StopDev("")
                    numOrdoCourant = calcul_num_doc(CInt(Val(tamponCopie(1))))
                    If SelItemNew(numOrdoCourant, COrdoAnc, -1) = -1 Then numOrdoCourant = 0
                    COrdoAnc.Enabled = False
                    COrdoStandard.Enabled = False
                    ModeForm = 3
                Case Else
                    gestion_arret(Form.ActiveForm.Name, "form_activate", CStr(tamponCopie(0)))
            End Select

            OrdonnanceEnCours.NumOrdo = numOrdoCourant

            maj_med_chronique()

            If base_med_obselete Then
                MsgBox("ATTENTION" & CrLf & CrLf & "Votre base de médicaments est obsolète" & CrLf & "Vous ne pouvez plus utiliser cette base " & CrLf & CrLf & "Contactez la hot line", MsgBoxStyle.Critical, "Date base médicaments")
            End If

            NumFrmRetour = My.Forms.FrmMdi.maj_frm(Me, -1, "menu_prescription_ordo", True)

            If FlgVersionAuxiliaire Then tssrecherche(1).Enabled = False

            bloqueMajBoutonsFrm = False
            MajBoutonsFrm()

            ' In edit mode the treatment is not rebuilt, but interactions are recalculated in
            ' every mode.
            If tamponCopie(0) <> "edit" Then
                InitOrdonnanceTraitement(Me, OrdonnanceTraitement, patient, FlgToutesLesAlertes.Checked)
            End If
            CalculInteractionsOrdonnance(Me, OrdonnanceTraitement, patient)

            Feuille.Refresh()
            TransfertMedicamentMemoireEcran(MedicamentEnCours)

            ' The sort choice is applied only when tsstri has more than one element. Preference 68
            ' selects the second option instead of the first.
            If UBound(tsstri, 1) > 0 Then
                If bpref(68) Then
                    tsstri(1).checked = True
                Else
                    tsstri(0).checked = True
                End If
            End If
            ' The class search fills its class lists again (RazCClasse emptied them above).
            RelanceRecherche()

            FinFormActivate(Me, False)

            If TNom.Enabled And TNom.Visible Then
                TNom.Focus()
                TNom.SelectionStart = 999
            End If

            My.Forms.FrmMdi.menu_option.Visible = True

            ' In test mode this simulates typing "a", picking the first result and clicking the
            ' sheet at its origin.
            If My.Forms.frmconsult.FlgTestPrescription Then
                TNom.Text = "a"
                TNom.SelectionStart = 1
                Tnom_TextChanged(TNom, New System.EventArgs())
                lnom.SelectedIndex = 0
                lnom_SelectedIndexChanged(lnom, New System.EventArgs())
                feuille_MouseDown(Feuille, New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 0, 0, 0, 0))
                feuille_MouseUp(Feuille, New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 0, 0, 0, 0))
            End If

            FlgAccesDirectFrm = False
            LMessage.Visible = False
            LMessage.Refresh()
        Catch ex As Exception
            AjouteJournal("erreur factivate ordonnnance : " & ex.Message & vbCrLf & ex.StackTrace, True)
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' Zero means "not yet recorded": the first activation stores Tout's position and later
        ' ones put Tout back there. A position that really is 0 is simply recorded again.
        If touttop = 0 Then
            touttop = Tout.Top
        Else
            Tout.Top = touttop
        End If
        If toutleft = 0 Then
            toutleft = Tout.Left
        Else
            Tout.Left = toutleft
        End If

        TopMost = True
        cbSansEntete.Checked = False
    End Sub

    ''' <summary>
    ''' After saving, both lists are rebuilt so they include the saved prescription. A chronic or
    ''' standard prescription is then cleared from the form through the cancel handler.
    ''' </summary>
    Private Sub BEnregistrer_Click(sender As System.Object, e As System.EventArgs) Handles BEnregistrer.Click


        EnregistreEtMajOrdonnance(OrdonnanceEnCours, False)

        'génération partition
        InitOrdoAnc()
        InitOrdoStandard()

        'permet de revenir dans le frm appelant si utilisi en mode preview
        If (OrdonnanceEnCours.FlgChronique Or OrdonnanceEnCours.FlgStandard) Then
            BAnnuler_Click(BAnnuler, New System.EventArgs())
        End If
    End Sub

    Private Sub BRetour_Click(sender As System.Object, e As System.EventArgs) Handles BRetour.Click
        appel_frm_menu(NumFrmRetour, False)
    End Sub

    ''' <summary>
    ''' MouseDown fires before Click, so the flag is already False when the save runs.
    ''' </summary>
    Private Sub BEnregistrer_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles BEnregistrer.MouseDown
        OrdonnanceEnCours.FlgOrdoAValiderALaSortie = False
    End Sub

    ''' <summary>
    ''' "&gt;" moves Tout to the right edge, with Tout.Left = form width minus Tout width. Both
    ''' buttons are moved left by that same amount. For example, with a form 1280 pixels wide and
    ''' Tout 1024 wide, Tout.Left becomes 256 and each button moves 256 to the left. "&lt;" reverses
    ''' this. The buttons must be shifted by the current Tout.Left before it is reset to 0, or the
    ''' offset would be lost. Tout is hidden while it moves.
    ''' </summary>
    Private Sub BDecale4_3_Click(sender As System.Object, e As System.EventArgs) Handles BDecale4_3.Click
        Tout.Visible = False
        If BDecale4_3.Text = ">" Then

            BDecale4_3.Text = "<"

            Tout.Left = _TwipsToPixelsX(_PixelsToTwipsX(Me.Width) - _PixelsToTwipsX(Tout.Width))

            BDecale4_3.Left = _TwipsToPixelsX(_PixelsToTwipsX(BDecale4_3.Left) - _PixelsToTwipsX(Tout.Left))
            BRetour.Left = _TwipsToPixelsX(_PixelsToTwipsX(BRetour.Left) - _PixelsToTwipsX(Tout.Left))
            Tout.Refresh()
            Me.Refresh()
            Me.Show()

        Else
            BDecale4_3.Text = ">"

            BDecale4_3.Left = _TwipsToPixelsX(_PixelsToTwipsX(BDecale4_3.Left) + _PixelsToTwipsX(Tout.Left))
            BRetour.Left = _TwipsToPixelsX(_PixelsToTwipsX(BRetour.Left) + _PixelsToTwipsX(Tout.Left))

            Tout.Left = 0

        End If
        Tout.Visible = True

    End Sub

    ''' <summary>
    ''' Does something only when a saved prescription (number above 0) is loaded, and then runs the
    ''' print handler.
    ''' </summary>
    Private Sub BDupliquer_Click(sender As System.Object, e As System.EventArgs) Handles BDupliquer.Click
        If OrdonnanceEnCours.NumOrdo > 0 Then
            'pour appel version simplifiée
            BImprimer_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Simulates the Delete key on each list that has a selection, so both lists can be handled in
    ''' one click.
    ''' </summary>
    Private Sub BSupprimer_Click(sender As System.Object, e As System.EventArgs) Handles BSupprimer.Click
        If COrdoAnc.SelectedIndex > -1 Then
            COrdoAnc_KeyDown(COrdoAnc, New System.Windows.Forms.KeyEventArgs(Keys.Delete))
        End If
        If COrdoStandard.SelectedIndex > -1 Then
            COrdoStandard_KeyDown(COrdoStandard, New System.Windows.Forms.KeyEventArgs(Keys.Delete))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the treatment and empties the current prescription, the pharmacy button, the five
    ''' class boxes and the current medication. It also clears both list selections, then
    ''' recalculates interactions and button states.
    ''' </summary>
    Private Sub BAnnuler_Click(sender As System.Object, e As System.EventArgs) Handles BAnnuler.Click
        InitOrdonnanceTraitement(Me, OrdonnanceTraitement, patient, FlgToutesLesAlertes.Checked)
        OrdonnanceEnCours = RazOrdonnanceEnCours()

        pharmacieHabilitee = ""
        btPharmacie.Visible = False

        Feuille.Refresh()

        tcclasse(0).text = ""
        tcclasse(1).text = ""
        tcclasse(2).text = ""
        tcclasse(3).text = ""
        tcclasse(4).text = ""

        MedicamentEnCours = RazMedicament()
        TransfertMedicamentMemoireEcran(MedicamentEnCours)

        COrdoAnc.SelectedIndex = -1
        COrdoStandard.SelectedIndex = -1

        CalculInteractionsOrdonnance(Me, OrdonnanceTraitement, patient)
        MajBoutonsFrm()
    End Sub

#Region "commande_dmp"

    ''' <summary>
    ''' Any earlier PDF is deleted first. A failed delete stops the send, so a stale file is never
    ''' sent. Deleting a file that does not exist does not throw. Printing then writes the file
    ''' through PrintDocumentDMP. After a 1.5 s wait it is converted to PDF/A-1a before the DMP
    ''' steps begin.
    ''' </summary>
    Public Sub envoi_dmp_presc(args As String)
        Try
            'on efface s'il existe le fichier temporaire pdf 
            Try
                File.Delete(PrintDocumentDMP.PrinterSettings.PrintFileName)
            Catch ex As Exception
                If FlgDev Then
                    MessageBox.Show("envoi_dmp_presc" & ex.Message)
                Else
                    AjouteJournal("envoi_dmp_presc" & ex.Message, False)
                End If
                Exit Sub
            End Try

            graphicsIndex = 0
            debutImpression = True
            impressionPourDMP = True
            PrintDocumentDMP.Print()

            sleep(1500)
            convertToPdfA1A(printDocName)

            'verifications nouveau patient dans le DMP
            If DMP.dmp.estNouveauPatientDansDMP() Then
                DMP.dmp.estNouveauPatient = True
            Else
                DMP.dmp.estNouveauPatient = False
            End If

            'bug affichage boite de dialogue apres recuperation INSC quand le document est valide
            DMP.dmp.afficherMessagesDMP = False
            If DMP.dmp.recupererINSC() = False Then
                DMP.dmp.afficherMessagesDMP = True
                Exit Sub
            End If

            DMP.dmp.setDMPParameter("document", printDocName)
            DMP.dmp.setDMPParameter("idTableDocument", 20)
            DMP.dmp.setDMPParameter("idDocumentDansTable", OrdonnanceEnCours.NumOrdo)
            DMP.dmp.verifierDocumentBdd(Teleservices.typeDocumentDMP.DMPdocOrdonnance, OrdonnanceEnCours.NumOrdo)

            DMP.dmp.setDMPParameter("titreDocument", "ordonnance")
            DMP.dmp.setDMPParameter("commentaireDocument", "")

            Dim dateHeureCourante As Date = Date.Now
            ' The timestamp is twelve digits: day, month, two-digit year, hours, minutes, seconds.
            Dim timestampDocument As String = dateHeureCourante.ToString("ddMMyyHHmmss")
            Teleservices.destinataireDocument = "DMP Patient"
            Teleservices.typeDocument = "57833-6"
            Dim alim As ServicesDMP.Alimentation = DMP.dmp.initialiserEnvoiDocument(timestampDocument, "57833-6", Nothing, False, True, True, False, Nothing, "")

            ' A Nothing result is logged as an invalid NIR and nothing is sent.
            If alim Is Nothing Then
                DMP.dmp.afficherMessagesDMP = True
                AjouteJournal("Nir invalide pour envoi vers DMP", False)
                Exit Sub
            End If

            Dim err As ServicesDMP.tErreursDMP = alim.initialiserService(DMP.dmp.getInfosDocumentLocal())

            ' The CDA document is loaded and sent only when the service initialises with "DMPOk".
            ' Whichever step failed, its error label is written to the log below.
            If err.CodeErreur = "DMPOk" Then
                Dim document As System.Xml.XmlDocument = alim.loadCDADocument(alim.documentPath, dateHeureCourante.ToUniversalTime, Nothing, False)
                err = DMP.dmp.envoyerDocumentCDADansDMP(alim, document, dateHeureCourante)
            End If


            DMP.dmp.afficherMessagesDMP = True

            If err.CodeErreur = "DMPOk" Then
            Else

                AjouteJournal(err.LibelleErreur, False)
            End If

        Catch ex As Exception
            DMP.dmp.afficherMessagesDMP = True
            AjouteJournal("envoi_dmp_presc" & ex.Message, False)
        End Try

    End Sub


    ''' <summary>
    ''' Runs its body only while PrintDocumentDMP is Nothing, so the settings and the PrintPage
    ''' handler are set up once. If no printer named "Microsoft Print to PDF" is found, it returns
    ''' and leaves PrintDocumentDMP Nothing.
    ''' </summary>
    Public Sub initialiserPrinterDMP(Optional ByRef prTmp As PrinterSettings = Nothing)

        If PrintDocumentDMP Is Nothing Then
            printDocName = "c:/teltarex/tmpDMP.pdf"

            Dim num As Integer
            num = RechercheNumImprimanteParNom("Microsoft Print to PDF")
            If num < 0 Then Exit Sub

            PrintDocumentDMP = New PrintDocument
            Dim printerSettings As PrinterSettings
            If prTmp Is Nothing Then
                printerSettings = New PrinterSettings

                ' Imprimante.num is pointed at the PDF printer only for the InitPrinter_new call
                ' and then restored. Errors from that call are ignored.
                Dim num0 = Imprimante.num
                Imprimante.num = num
                Try
                    If InitPrinter_new(printerSettings, Imprimante) Then
                    End If
                Catch ex As Exception

                End Try
                Imprimante.num = num0
            Else
                ' When settings are passed in, a clone is used, so the caller's object is not
                ' altered by the changes below.
                printerSettings = CType(prTmp.Clone, PrinterSettings)
            End If

            printerSettings.PrinterName = "Microsoft Print to PDF"
            printerSettings.PrintFileName = printDocName
            'pour ne jamais passer par la boite de dialogue de sauvegarde
            printerSettings.PrintToFile = True
            PrintDocumentDMP.PrinterSettings = printerSettings
            AddHandler PrintDocumentDMP.PrintPage, AddressOf ImprimOrdonnance_new_main
        End If
    End Sub
#End Region

End Class
