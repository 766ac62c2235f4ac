' Handlers for the main MDI window's menus, most of which open a dialog, launch an external
' program or pass the click to a routine in a teleservice, reader or transmission library. Many of
' them read shared module state such as the current patient, NumMedecinSaisie and the ini file
' paths. Two routines are called from elsewhere to refresh menu icons: retourMaj grades pending
' updates into one of three icons and then starts automatic updates, and retourMajContrat colours
' the support icon by the time left on the contract. The e-prescription search is given a delegate
' back into this form, so a chosen prescription is loaded here into BBasFrmOrdonnance or
' frmdocument. Option Compare Text makes every string comparison in this file case-insensitive,
' including the child-form name match in the timer and the prescription type test.
Option Compare Text

#Region "Imports"

Imports Teleservices.declare32
Imports ZenveLio.structures_publiques_ent
Imports Teleservices.fonctionsCommunes
Imports ZenveLio.interface_lecteur
Imports ZenveLio.structures_publiques_librairie
Imports ZenveLio.interface_entree_Transmission
Imports ZenveLio.interface_entree_lecteur
Imports ZenveLio.interface_entree_generale_librairie
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cps
Imports QRCoder
Imports DMPLibrary.Tools
Imports Teleservices
Imports DMPLibrary.ServicesDMP

#End Region

Partial Friend Class FrmMdi
    Inherits System.Windows.Forms.Form

#Region "Déclarations publiques"
#End Region

#Region "Déclarations privées"

#End Region

#Region "Ouverture de Fenêtre"

    Private Sub PrescriptionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrescriptionToolStripMenuItem.Click
        FrmPrescripteur.ShowDialog()

    End Sub

#End Region


    ''' <summary>
    ''' Makes two passes, one per table, each opening a recordset and walking it to EOF. A row is
    ''' edited only when its identifier is non-empty and the directory lookup returns a record, so
    ''' rows with no match are left untouched.
    ''' </summary>
    Public Sub onMajPsBase()
        Log("Mise à Jour des Correspondants")
        Dim correspondant_rec As DAO.Recordset = Nothing
        correspondant_rec = db_com.OpenRecordset("repertoire_base")
        While Not correspondant_rec.EOF

            ' Rows whose identifier comes back empty are skipped without any lookup.
            Dim numSS As String = videsinull(correspondant_rec.Fields("identifiant"))
            If numSS.Length > 0 Then
                Dim infoPS As CDAReader.annuaireSante = ePrescription.getInfosPSIdent(numSS)

                If Not (infoPS Is Nothing) Then
                    ' Edit must come before the field assignments and Update after them for DAO to
                    ' write the row. Name, first name and address are always overwritten from the
                    ' directory.
                    correspondant_rec.Edit()
                    If FlgDev Then Log("Mise à Jour du Correspondant :" & infoPS.nom.ToUpper & " " & infoPS.prenom)
                    correspondant_rec.Fields("nom").Value = infoPS.nom
                    correspondant_rec.Fields("prenom").Value = infoPS.prenom
                    correspondant_rec.Fields("adr2").Value = infoPS.adresse
                    ' Phone numbers are filled only when the stored value is empty, so existing
                    ' numbers are kept.
                    If videsinull(correspondant_rec.Fields("tel_buro")).Length = 0 Then
                        correspondant_rec.Fields("tel_buro").Value = infoPS.tel
                    End If
                    If videsinull(correspondant_rec.Fields("tel_pers")).Length = 0 Then
                        correspondant_rec.Fields("tel_pers").Value = infoPS.tel2
                    End If
                    correspondant_rec.Update(DAO.UpdateTypeEnum.dbUpdateRegular)
                End If
            End If

            correspondant_rec.MoveNext()
        End While
        correspondant_rec.Close()

        Log("Mise à Jour des Correspondants Terminée")

        Log("Mise à Jour des Utilisateurs")

        correspondant_rec = db_com.OpenRecordset("medecin_base")
        While Not correspondant_rec.EOF

            ' In this pass an empty identifier calls MoveNext itself before Continue While,
            ' because the loop's own MoveNext is skipped by the jump.
            Dim numSS As String = videsinull(correspondant_rec.Fields("NumIdentification"))
            If numSS.Length = 0 Then
                correspondant_rec.MoveNext()
                Continue While
            End If
            Dim infoPS As CDAReader.annuaireSante = ePrescription.getInfosPSIdent(numSS)

            If Not infoPS Is Nothing Then
                correspondant_rec.Edit()
                If FlgDev Then Log("Mise à Jour du Correspondant :" & infoPS.nom.ToUpper & " " & infoPS.prenom)
                correspondant_rec.Fields("adr").Value = infoPS.adresse
                ' SIREN is the first 9 characters of the SIRET, so a 14-character SIRET
                ' 12345678900011 gives 123456789. A value shorter than 9 leaves the field as it
                ' was.
                If infoPS.siret.Length >= 9 Then correspondant_rec.Fields("Siren").Value = Strings.Left(infoPS.siret, 9)
                ' Phone and mail are written to the ini file rather than the table, under a
                ' section named "0" followed by NumIdFacture, so NumIdFacture 12 writes to section
                ' 012. The returned values are not checked.
                Dim ret As Integer = WritePrivateProfileString("0" & correspondant_rec.Fields("NumIdFacture").Value, "telephone", infoPS.tel, fisisv32ini)
                ret = WritePrivateProfileString("0" & correspondant_rec.Fields("NumIdFacture").Value, "mail", infoPS.mailMsSante, fisisv32ini)

                correspondant_rec.Update(DAO.UpdateTypeEnum.dbUpdateRegular)
            End If
            correspondant_rec.MoveNext()
        End While
        correspondant_rec.Close()


        Log("Mise à Jour des Utilisateurs Terminée")
    End Sub

#Region "Mise à Jour"
    ''' <summary>
    ''' When the update assistant reports an error, the error icon is shown and everything else is
    ''' skipped, including the automatic run.
    ''' </summary>
    Public Sub retourMaj()
        Try
            If mAssistantMaj.erreurMaj Then
                mnuMaj.Image = My.Resources.miseajourErreur1
                Exit Sub
            End If

            ' Starting from Addition, the loop keeps the highest priority among applicable
            ' updates. It ignores DocPortail items entirely and Firmware items below Moyenne, and
            ' with an empty list the priority stays at Addition.
            Dim prio As mAssistantMaj.tPriorite = mAssistantMaj.tPriorite.Addition
            For i As Integer = 0 To mAssistantMaj.listeApplicables.Count - 1
                If mAssistantMaj.listeApplicables(i).priorite > prio _
                    And Not (mAssistantMaj.listeApplicables(i).type = mAssistantMaj.typeMaj.Firmware _
                    And mAssistantMaj.listeApplicables(i).priorite < mAssistantMaj.tPriorite.Moyenne) And Not (mAssistantMaj.listeApplicables(i).type = mAssistantMaj.typeMaj.DocPortail) Then
                    prio = mAssistantMaj.listeApplicables(i).priorite
                End If
            Next


            ' There are three icon levels: up to information, up to avecRedemarrage, and anything
            ' above.
            If prio <= mAssistantMaj.tPriorite.information Then
                mnuMaj.Image = My.Resources.miseajour1
            ElseIf prio <= mAssistantMaj.tPriorite.avecRedemarrage Then
                mnuMaj.Image = My.Resources.miseajour2
            Else
                mnuMaj.Image = My.Resources.miseajour3
            End If
            ' The automatic run starts only after the icon is set. An exception here or in the
            ' loop falls back to the error icon and is logged.
            mAssistantMaj.executerMajAuto(Me)
        Catch ex As Exception
            mnuMaj.Image = My.Resources.miseajourErreur1
            Log(ex.Message)
        End Try

    End Sub

#End Region

#Region "Assistance support"
    ''' <summary>
    ''' Does nothing when no correspondence is loaded or its end date does not parse. Otherwise the
    ''' icon turns red once the end date has passed, orange with 30 days or less left, and green
    ''' beyond that, so 20 days left gives orange.
    ''' </summary>
    Sub retourMajContrat()
        Try
            If Not (mAssistantSupport.maCorrespondance Is Nothing) Then

                If IsDate(mAssistantSupport.maCorrespondance.finPeriode) Then
                    If CDate(mAssistantSupport.maCorrespondance.finPeriode) < Date.Now Then
                        mnuAssistance.Image = My.Resources.assistancePetitRouge
                    Else
                        ' TotalDays is fractional, so 30.5 days remaining still gives green.
                        Dim dureeRestante As TimeSpan = CDate(mAssistantSupport.maCorrespondance.finPeriode).Subtract(Date.Now)
                        If dureeRestante.TotalDays <= 30 Then
                            mnuAssistance.Image = My.Resources.assistancePetitOrange
                        Else
                            mnuAssistance.Image = My.Resources.assistancePetitVert
                        End If
                    End If
                End If


            End If
        Catch ex As Exception
            Debug.Print(ex.Message)

        End Try


    End Sub

    Private Sub mnuMaj_Click(sender As Object, e As EventArgs) Handles mnuMaj.Click
        ' Each click opens a new, modeless instance of the update window.
        Call (New DradaVio.Frmmaj).Show()
    End Sub

#End Region
    Private Sub DécalageNuméroDeFactureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DécalageNuméroDeFactureToolStripMenuItem.Click
        ' IsNumeric rejects text such as "abc", then Val checks the range 1 to 10000 inclusive.
        ' Both failures show the same message.
        Dim ret As String = InputBox("Entrez le nombre de fse à décaler (Entre 1 et 10000) : ", "Décalage spécial", "1")

        If IsNumeric(ret) Then
            If Val(ret) >= 1 And Val(ret) <= 10000 Then
                ' The checked input string is passed on as typed. A result of 0 or less shows
                ' nothing, and a positive result is shown as the next sheet number.
                Dim rt As Long = interface_entree_Transmission.decalageFse(ret)

                If rt > 0 Then
                    MsgBox("Prochain numéro de feuille : " & Str(rt))
                End If
            Else
                MsgBox("Entrez un nombre valide")
            End If
        Else
            MsgBox("Entrez un nombre valide")
        End If
    End Sub
    Private Sub RéindexationDuRéférentielCCAMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RéindexationDuRéférentielCCAMToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        ' Indexing runs with the same arguments whether or not initialisation succeeds. On failure
        ' the error box appears only after the indexing attempt.
        If Not ZenveLio.interface_entree_CCAM.initialiserCCAM() Then
            ZenveLio.interface_entree_CCAM.indexerCCAM(True, True)
            MsgBox("Erreur d'ouverture de la base CCAM.", MsgBoxStyle.Critical, "Teltarex")
        Else
            ZenveLio.interface_entree_CCAM.indexerCCAM(True, True)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ExporterLesGroupesDuneFactureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExporterLesGroupesDuneFactureToolStripMenuItem.Click
        ' Val reads the leading digits, so "123abc" becomes 123. Blank or cancelled input gives 0,
        ' which is ignored.
        Dim numFacture As Integer = Val(InputBox("Numéro de facture :"))

        If numFacture <> 0 Then
            ExporterBlocsFacture(numFacture)
        End If
    End Sub
    Private Sub ExporterLesGroupesB2DuneFactureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExporterLesGroupesB2DuneFactureToolStripMenuItem.Click
        Dim numFacture As Integer = Val(InputBox("Numéro de facture :"))

        If numFacture <> 0 Then
            ExporterB2Facture(numFacture)
        End If
    End Sub

    Private Sub VidageMémoireDeLaFactureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VidageMémoireDeLaFactureToolStripMenuItem.Click
        ' The named locals only label the two True arguments passed to DumpFacture.
        Dim vide As Boolean = True
        Dim avertissement As Boolean = True
        DumpFacture(vide, avertissement)
    End Sub

#Region "Menu Fichier"


    Private Sub menu_formation_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles menu_formation.DropDownItemClicked


        Try
            ' The clicked item's Tag names the document to open, with the server documentation
            ' folder as the working directory. Any failure is swallowed, so the menu gives no
            ' feedback.
            Call ShellExecute(Me.Handle.ToInt32, _
                                "open", _
                                CStr(e.ClickedItem.Tag), _
                                "", _
                                RepertoireServeur & "documentation\", _
                                1)


        Catch ex As Exception

        End Try


    End Sub
#End Region

#Region "Menu Logiciels"
    Private Sub menu_logiciels_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles menu_logiciels.DropDownItemClicked

        Dim num_menu As Short
        ' Dispatch is by the item's position in the drop-down, so reordering items in the designer
        ' changes which program each entry starts.
        num_menu = menu_logiciels.DropDownItems.IndexOf(e.ClickedItem)

        Dim chemin As String = ""

        Select Case (num_menu)
            Case 1
                Dim j As Integer
                ' Ini keys are numbered from 1, so position 1 reads key n°2. The stored value is
                ' cut at its last space and trimmed, so "C:\app\prog.exe /x" becomes
                ' "C:\app\prog.exe", and a value with no space becomes empty.
                chemin = LecIniString("logiciel", "chemin_logiciel n°" & Microsoft.VisualBasic.Compatibility.VB6.Support.Format((num_menu + 1), "", Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), Nothing, Nothing)
                j = InStrRev(chemin, " ", , CompareMethod.Text)
                chemin = Trim(Mid$(chemin, 1, j))

                Try
                    ExecFichier(chemin, False, "www.editeur-logiciel.example")
                Catch ex As Exception

                End Try

            ' Positions 0 and 2 to 8 use their stored path unchanged, read from key number
            ' position plus one.
            Case 0, 2 To 8
                chemin = LecIniString("logiciel", "chemin_logiciel n°" & Microsoft.VisualBasic.Compatibility.VB6.Support.Format((num_menu + 1), "", Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), Nothing, Nothing)
                Try
                    ExecFichier(chemin, False, "")
                Catch ex As Exception

                End Try
            Case 9
                ' Position 9 takes the agenda name from the ini and passes it through
                ' MajCheminAvec. Position 10 uses a fixed sub-path under RepertoireLoocal.
                chemin = MajCheminAvec(LecIniString("logiciel", "nom_agenda", Nothing, Nothing))
                Try
                    ExecFichier(chemin, False, "")
                Catch ex As Exception

                End Try
            Case 10
                chemin = RepertoireLoocal & "kermyse\kermyse.exe"
                Try
                    ExecFichier(chemin, False, "")
                Catch ex As Exception

                End Try
            ' Any other position reaches ExecFichier with chemin still empty.
            Case Else
                Try
                    ExecFichier(chemin, False, "")
                Catch ex As Exception

                End Try
        End Select


    End Sub
#End Region

#Region "Menu Zoom"
    Private Sub menu_fichier_zoom_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles menu_fichier_zoom.DropDownItemClicked
        Dim i As Short
        ' NumSousMenuZoom is one-based, so position 0 gives 1.
        i = menu_fichier_zoom.DropDownItems.IndexOf(e.ClickedItem)

        NumSousMenuZoom = i + 1
        maj_menu_zoom()
        ' From here errors are ignored. The active child is late-bound through Object, so a
        ' missing child, or one without ConfigZoom, raises nothing.
        On Error Resume Next
        Dim enfantActif As Object = Me.ActiveMdiChild
        enfantActif.ConfigZoom()
    End Sub
#End Region

#Region "Menu Fenetre"
    Private Sub menu_fenetre_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles menu_fenetre.DropDownItemClicked
        Dim yy As Short
        yy = menu_fenetre.DropDownItems.IndexOf(e.ClickedItem)
        ' Positions above 3 lose one and positions above 8 lose two, so position 10 becomes 8.
        ' With NumMenu 2, the code passed on is 2*100+8 = 208.
        Dim numSousMenu As Short = yy
        If yy > 3 Then
            numSousMenu -= 1
        End If
        If yy > 8 Then
            numSousMenu -= 1
        End If
        Dim num_menu As Short = NumMenu * 100 + numSousMenu
        Call appel_frm_menu(num_menu, False)
    End Sub
#End Region
#Region "Gestion Lecteur"
    Private Sub LecteurSESAMVitaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LecteurSESAMVitaleToolStripMenuItem.Click
        Dim infosLecteurSESAM As New ZenveLio.lecteur
        infosLecteurSESAM.ShowDialog()
        infosLecteurSESAM = Nothing
    End Sub
#End Region
#Region "Aide"
    Private Sub AnnuaireSanteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnnuaireSanteToolStripMenuItem.Click
        Dim rechercheAnnuaire As New Teleservices.rechercheAnnuaire
        rechercheAnnuaire.ShowDialog()

    End Sub

    Private Sub mnuAssistance_Click(sender As Object, e As EventArgs) Handles mnuAssistance.Click
        ' The extension form opens only when a support correspondence is loaded, the same
        ' condition retourMajContrat needs before colouring this item.
        If Not (mAssistantSupport.maCorrespondance Is Nothing) Then
            Dim demProlongation As New prolongationAssistanceExpiree
            demProlongation.Show()
        End If
    End Sub
#End Region

    Private Sub RetraitementDesFichiersRSPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RetraitementDesFichiersRSPToolStripMenuItem.Click

        Dim retenterARL As Boolean = True
        ' True is passed as the flag asking the transmission routine to retry ARL processing.
        ZenveLio.Transmit.TransTraiterTousARLetRSP_BALin(retenterARL)
    End Sub

    ''' <summary>
    ''' The timer is one-shot and stops itself first. Unless the main window is minimised, it brings
    ''' forward the first MDI child whose Name equals childToShow, compared case-insensitively.
    ''' </summary>
    Private Sub time_Tick(sender As Object, e As EventArgs) Handles time.Tick
        time.Stop()
        If Not (Me.WindowState = FormWindowState.Minimized) And childToShow.Length > 0 Then
            For Each frm As Form In Me.MdiChildren
                If frm.Name = childToShow Then
                    zzzAffichageFrm(frm, Nothing, Nothing)
                    Exit For
                End If
            Next
        End If
    End Sub


#Region "INS"
    Public Sub appelINS_preparation()
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim sexe As String
            ' Sex codes 4 and 1 map to "M", 6 maps to an empty string, and every other value maps
            ' to "F".
            If patient.sexe = 4 Or patient.sexe = 1 Then
                sexe = "M"
            ElseIf patient.sexe = 6 Then
                sexe = ""
            Else
                sexe = "F"
            End If
            ' The birth name is sent instead of the usage name whenever it is present.
            Dim nom As String = patient.nom
            If patient.nomNaissance.Length > 0 Then
                nom = patient.nomNaissance
            End If
            ' The cursor is restored on both the success and the exception path, and exceptions
            ' are dropped.
            accesINS.appelINS_preparation(patient.NumPatient, nom, patient.prenom, patient.DateNaissance, sexe, "", Nothing, Nothing, Nothing, "", Nothing)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default

        End Try
    End Sub

#End Region

#Region "DMT"
    Public Sub verifINS_preparation()
        Try
            Dim sexe As String
            If patient.sexe = 4 Or patient.sexe = 1 Then
                sexe = "M"
            ElseIf patient.sexe = 6 Then
                sexe = ""
            Else
                sexe = "F"
            End If
            ' Unlike appelINS_preparation, this always sends the usage name and leaves the cursor
            ' unchanged. Exceptions are dropped.
            accesINS.verifINS_preparation(patient.NumPatient, patient.nom, patient.prenom, patient.DateNaissance, sexe, Nothing, Nothing, Nothing)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each call adds a new item with the same name and handler, so two calls give two entries.
    ''' </summary>
    Public Sub initMenuDMT()
        Dim objMenu As New ToolStripMenuItem("Télédéclarer un médecin traitant")
        objMenu.Name = "InterrogerDMTToolStripMenuItem"
        objMenu.Size = New System.Drawing.Size(222, 22)

        AddHandler objMenu.Click, AddressOf AppelDMTToolStripMenuItem_Click

        menu_outil.DropDownItems.Add(objMenu)

    End Sub

    ''' <summary>
    ''' Télédéclaration du médecin traitant du patient dont la carte Vitale a été lue.
    ''' </summary>
    Private Sub AppelDMTToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Teleservices.interface_entree_TLSI.declarationMedecinTraitant(False)
    End Sub


#End Region

    Private Sub EPrescriptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EPrescriptionsToolStripMenuItem.Click
        ' ShowDialog is modal, so Close and clearing the reference run only after the user
        ' dismisses the dialog.
        Dim dlg As New Teleservices.frmTestEPrescription
        dlg.typePrescription = "PRODUITS_SANTE"
        dlg.ShowDialog()
        dlg.Close()
        dlg = Nothing

    End Sub

    Private Sub RechercheDeEPrescriptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RechercheDeEPrescriptionsToolStripMenuItem.Click
        ' If the library flag is set but vapi is not yet built, the code waits up to 10 seconds
        ' for the loading thread unless it has stopped. If the thread is still running after that,
        ' finPgm is called before the dialog opens.
        If vidal.VidalLibrary Then
            If vidal.vapi Is Nothing Then
                If vidal.threadVidal.ThreadState <> Threading.ThreadState.Stopped Then
                    Dim jointOK As Boolean = vidal.threadVidal.Join(10000)
                    If Not jointOK Then
                        finPgm()
                    End If

                End If
            End If
        End If
        Dim dlg As New Teleservices.frmRechercheEPrescription
        ' The shared delegate is assigned before the dialog opens, so picking a prescription calls
        ' chargerEPrescriptionDirectMethode on this form.
        Teleservices.frmRechercheEPrescription.chargerEPrescriptionFrmMethode = AddressOf chargerEPrescriptionDirectMethode
        dlg.ShowDialog()
        dlg = Nothing
    End Sub
    Public Sub chargerEPrescriptionDirectMethode(ByRef infoPrescription As ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR, ByRef INFOMODIFICATION() As ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF, ByRef INFOEXECUTION() As ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC)
        ' PRODUITS_SANTE prescriptions become BBasFrmOrdonnance.OrdonnanceEnCours and child 95 is
        ' shown. Every other type goes to frmdocument and child 301. Both paths hide menu_acces,
        ' set flg_non_sauve, reset Medecin.NumMedecin to NumMedecinSaisie and reload tables before
        ' showing the child.
        If infoPrescription.PRESCRIPTION.Type = "PRODUITS_SANTE" Then
            BBasFrmOrdonnance.OrdonnanceEnCours = BBasFrmOrdonnance.chargerEPrescription(infoPrescription, INFOMODIFICATION, INFOEXECUTION)

            tampon(0) = "ePresc"
            Me.menu_acces.Visible = False
            flg_non_sauve = True


            Medecin.NumMedecin = NumMedecinSaisie
            communTeltarex.InitTablesEtMedecin(False)
            AffichageFrmChild(95)
        Else
            frmdocument.infoPrescription = infoPrescription
            frmdocument.INFOMODIFICATION = INFOMODIFICATION
            frmdocument.INFOEXECUTION = INFOEXECUTION

            Me.menu_acces.Visible = False
            flg_non_sauve = True

            Medecin.NumMedecin = NumMedecinSaisie
            communTeltarex.InitTablesEtMedecin(False)

            ' This branch also clears tampon(1); the first branch sets only tampon(0).
            tampon(0) = "ePresc"
            tampon(1) = ""
            AffichageFrmChild(301)

        End If


    End Sub

#Region "Outil - V.S.M"

    Private Sub VersDMPPatientToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersDMPPatientToolStripMenuItem.Click
        EnvoyerVSM_DMP_Patient(BasCommun.tbPatient)
    End Sub
    Private Sub VersAdresseMSSantéToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersAdresseMSSantéToolStripMenuItem.Click
        ' A Nothing result means no recipient was chosen, and the method ends with nothing sent.
        Dim destinataire = destinataireMsSante.recupererDestinataireMsSante("SYNTH", True, "")
        If destinataire Is Nothing Then Exit Sub
        dmp.setDMPParameter("titreDocument", "Synthèse Médicale")
        dmp.setDMPParameter("commentaireDocument", "Synthèse Médicale")
        ' This single UTC timestamp is shared by the alimentation, the CDA attachment, the PDF
        ' name (converted to local time) and the journal entry.
        Dim datdoc As DateTime = DateTime.UtcNow

        Dim svDatenaiss As String = ""
        ' The birth date is added as yyyyMMdd only when it parses. Otherwise the subject ends with
        ' a trailing space.
        If IsDate(DMP.structures_publiques_dmp.date_naissance) Then
            svDatenaiss = CDate(DMP.structures_publiques_dmp.date_naissance).ToString("yyyyMMdd")
        End If

        Dim mailSujet As String = "XDM/1.0/DDM+Synthèse " & DMP.structures_publiques_dmp.nom.ToUpper() & " " & DMP.structures_publiques_dmp.prenom & " " & svDatenaiss

        Dim alimentation = mCommunication.creerAlim(datdoc, "SYNTH")
        If alimentation Is Nothing Then Exit Sub

        ' The order of steps is: build the synthesis data, then the CDA, then its attachment;
        ' store a document row; print the PDF under that document number; fetch the INS-C; read
        ' the PDF; send both attachments; record the sending. Each failing step exits without a
        ' message.
        Dim vsm As CDAReader.clPathologies = mCommunication.creerStructureDonneesVSM(BasCommun.tbPatient)
        If Not (vsm Is Nothing) Then
            Dim xmlVSM = alimentation.creerDocumentSynthese(vsm, datdoc, Nothing)
            alimentation.xdsTypeDocumentForce = "urn:asip:ci-sis:vsm:2012"
            Dim pj As accesMSSante.pieceJointe = accesMSSante.creerPjDeCDA(xmlVSM, alimentation, datdoc)
            If (pj Is Nothing) Then Exit Sub
            syntheseImpression = vsm
            Dim nomPJ As String = datdoc.ToLocalTime.ToString("yyyyMMdd") & "_Synthèse_" & DMP.structures_publiques_dmp.nom.ToUpper() & "_" & DMP.structures_publiques_dmp.prenom & ".pdf"
            Dim doc As Integer = mCommunication.integrerDocumentVSM(BasCommun.tbPatient.Fields("num").Value)
            ' For example, document number 57 gives basedoc\57.pdf under
            ' RepertoireAltybaseServeur.
            Dim cheminPDF = RepertoireAltybaseServeur & "basedoc\" & doc & ".pdf"


            If imprVSM_Pdf(cheminPDF, vsm) Then

                Sleep(2000)
                If dmp.estNouveauPatientDansDMP Then
                    dmp.estNouveauPatient = True
                Else
                    dmp.estNouveauPatient = False
                End If
                dmp.afficherMessagesDMP = False
                ' Messages are silenced for the INS-C fetch and turned back on only when it fails.
                ' On success, afficherMessagesDMP stays False.
                If Not dmp.recupererINSC Then
                    dmp.afficherMessagesDMP = True
                    Exit Sub
                End If


                Dim streamPJ As IO.FileStream = IO.File.Open(cheminPDF, IO.FileMode.Open)


                Dim pjPDF As New accesMSSante.pieceJointe
                pjPDF.nomPiece = nomPJ
                pjPDF.type = "application/pdf"
                pjPDF.contenu = StreamUtil.getBytesFromStream(streamPJ)

                streamPJ.Close()

                ' The PDF is attached first, followed by the CDA attachment.
                Dim pjs As New List(Of accesMSSante.pieceJointe)
                pjs.Add(pjPDF)
                pjs.Add(pj)
                ' The shared destinataireDocument and typeDocument are set before sending and are
                ' not reset afterwards.
                Structures_publiques_services.destinataireDocument = destinataire.destinataire
                Structures_publiques_services.typeDocument = destinataire.typeDocRole.code
                If accesMSSante.envoyerPJVersMsSante(NumMedecinSaisie, destinataire.typeDocRole.code, destinataire.destinataire, mailSujet, pjs, destinataire.accuseReception, "", "", False) Then
                    'Enregistrement de l'accès en cours
                    Structures_publiques_services.teleservices_lib_dmp.ajouterDocumentMsSante(datdoc, "60", doc, destinataire.destinataire, mailSujet)
                    ' Success is reported only after the journal entry, which is recorded under
                    ' type "60" with the document number.
                    MsgBox("Message Envoyé")
                End If


            End If
        End If


    End Sub
#End Region

    Private Sub ImprimerPourLePatientToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimerPourLePatientToolStripMenuItem.Click
        Dim dialogue As New System.Windows.Forms.PrintDialog
        res = dialogue.ShowDialog()
        ' res is a field outside this method, and only Cancel stops printing.
        If res = vbCancel Then Exit Sub

        Dim vsm As CDAReader.clPathologies = mCommunication.creerStructureDonneesVSM(BasCommun.tbPatient)
        If Not (vsm Is Nothing) Then


            Dim PrintDoc As New System.Drawing.Printing.PrintDocument
            PrintDoc.PrinterSettings = dialogue.PrinterSettings

            syntheseImpression = vsm
            ' mVSM's shared options come from the doctor's RGPD text and preference flags. They
            ' are set just before imprimeVSMPatient, which reads them.
            Teleservices.mVSM.texteRGPDRtf = videsinull(tbMedecin.Fields("RGPD"))
            Teleservices.mVSM.afficherCodeLieuDeNaissance = bpref(81)
            Teleservices.mVSM.afficherPrenomsDeNaissance = bpref(82)
            Teleservices.mVSM.afficherMrMmeMlle = bpref(22)
            Teleservices.mVSM.PrenomPuisNom = bpref(23)
            Teleservices.mVSM.afficherNomPrenomUtilises = bpref(80)
            Teleservices.mVSM.afficherDateDeNaissanceAdultes = bpref(31)
            Teleservices.mVSM.vsmfont = ZenveLio.modimp.default_font

            mVSM.imprimeVSMPatient(PrintDoc, vsm, patient.NumPatient)

        End If
    End Sub

    Private Sub MiseÀJourManuelleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MiseÀJourManuelleToolStripMenuItem.Click
        ePrescription.chargerFichierAnnuaire()
    End Sub

    Private Sub TableauDeBordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TableauDeBordToolStripMenuItem.Click
        Dim tableauBord As TableauDeBordTeltarex = New TableauDeBordTeltarex()
        tableauBord.ShowDialog()
    End Sub

    Private Sub ImprimerToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub teleAM_Click(sender As Object, e As EventArgs) Handles teleAM.Click
        Dim l As Integer
        Dim S As String
        Dim aml As String
        aml = Space$(255)
        ' The buffer holds at most 255 characters, and the returned length cuts away its space
        ' padding.
        l = GetPrivateProfileString("general", "siteTS", "", aml, 255, tcecini)
        S = Strings.Left(aml, l)

        ' In agreement mode or with a test card, a fixed demo address replaces the configured one.
        If encoursagrement = 1 Or carte_de_test Then S = "https://espaceprodemo.ameli.fr"

        ' The length test uses the ini value, so the address opens only when the configured entry
        ' is longer than 10 characters, even in demo mode.
        If l > 10 Then
            l = ShellExecute(Me.Handle.ToInt32, _
                                "Open", _
                                S, _
                                vbNullString, _
                                vbNullString, _
                                1)

        End If

    End Sub
End Class
