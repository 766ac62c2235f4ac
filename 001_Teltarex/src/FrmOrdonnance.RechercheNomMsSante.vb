' Runs the drug search for the prescription form and handles several of its buttons. A timer tick
' starts the search, which shows a wait cursor, stops re-entry through a shared in-progress flag,
' and fills the drug list or the substance/therapeutic-intent list according to IndexRecherche,
' then writes the result count into the frame title. The MSSanté button builds a CDA attachment
' and a printed PDF of the current prescription, raises the version number when the prescription
' was sent before, sends both files, and records the sending. The other handlers open dialogs and
' copy edited values back into MedicamentEnCours or the form.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Teleservices
Imports DMPLibrary
Imports DMPLibrary.DMP
Imports DMPLibrary.ServicesDMP
Imports System.Drawing.Printing
Imports DMPLibrary.Tools
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Class FrmOrdonnance
    Inherits System.Windows.Forms.Form

    '' *****************************************************************
    '' Recherche
    '' *****************************************************************
    Sub rechercheNom()
        ' Holds the result count of whichever search runs; it stays 0 in class mode when no level
        ' is selected, so the title then shows zero results.
        Dim i As Integer
        ' Only the difference of these two counter readings is used, and only in debug mode, where
        ' it is converted to milliseconds.
        Dim t0, t1 As Decimal
        Dim curs As System.Windows.Forms.Cursor

        ' The saved cursor is put back on both exit paths, the early return and the normal end.
        curs = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The flag and text are stored before the in-progress check, so a call made while a search
        ' is running still records the latest text before it returns.
        BBasFrmOrdonnance.FlgNewRecherche = True
        BBasFrmOrdonnance.SRecherche = TNom.Text ' en cas de perte du focus

        ' DebutRechercheEnCours and FinRechercheEnCours bracket the search, and no early exit sits
        ' between them, so the in-progress flag is cleared again after each search.
        If BBasFrmOrdonnance.FlgRechercheEnCours Then
            System.Windows.Forms.Cursor.Current = curs
            Exit Sub
        End If
        DebutRechercheEnCours()

        QueryPerformanceCounter(t0)
        BugControl3DVisible(FNom)

        ' The ATC class combos are reset in every mode except class mode, because there their
        ' current selections drive the search.
        If BBasFrmOrdonnance.IndexRecherche <> 2 Then
            RazCClasse()
        End If
        lnom.Items.Clear() ' drogue => la liste Bdm doit être à "" pour la reconstruire
        lnom.Tag = "" ' Pour empecher le controle de désectivation des listbox
        TransfertMedicament(IdPtAbandonSaisie, IdPtCorbeille)

        ' The search routines may set listCountMax; a positive value that the filled list reaches
        ' marks the result as truncated.
        BBasFrmOrdonnance.listCountMax = 0
        BBasFrmOrdonnance.FlgRetire = SSRetire.Checked
        BBasFrmOrdonnance.FlgHopital = SSHopital.Checked

        Select Case BBasFrmOrdonnance.IndexRecherche
            Case 1 ' par Produit
                FNom.Text = "Recherche par Nom ( Recherche en cours . . . . . )"
                FNom.Refresh()

                ' When tsstri has only element 0, True is passed instead of reading tsstri(1);
                ' otherwise the checked state of element 1 is passed.
                If UBound(tsstri) = 0 Then
                    i = BBasFrmOrdonnance.RechercheMedicament(BBasFrmOrdonnance.SRecherche, lnom, BBasFrmOrdonnance.IdTypeMed, True)
                Else
                    i = BBasFrmOrdonnance.RechercheMedicament(BBasFrmOrdonnance.SRecherche, lnom, BBasFrmOrdonnance.IdTypeMed, tsstri(1).checked)
                End If

                FNom.Text = "Recherche par Nom ( " & AfficheNbRecord(i) & " " & BBasFrmOrdonnance.LibelleTypeResultat(BBasFrmOrdonnance.IdTypeMed, i) & " )"
                ' Example: with listCountMax at 500 and 500 items in lnom, the title ends with
                ' LISTE INCOMPLETE; a listCountMax of 0 never adds it.
                If BBasFrmOrdonnance.listCountMax > 0 And
                lnom.Items.Count >= BBasFrmOrdonnance.listCountMax Then
                    FNom.Text = FNom.Text & "   LISTE INCOMPLETE"
                End If

            Case 2 ' par classe
                ' Les cinq niveaux de la classe ATC, remplis une fois ; la plus fine classe choisie
                ' liste ses médicaments, du type de résultat choisi (unité de vente, spécialité, D.C.).
                If _CClasse_0.Items.Count = 0 Then MajCClasse(MedicamentEnCours.CodeClasseATC)
                ' The loop starts at the finest level and walks back to the first combo with a
                ' selection. With levels 0 to 2 chosen and 3 and 4 empty, n stops at 2; with none
                ' chosen, n ends at -1 and no search runs.
                Dim n As Short = UBound(tcclasse)
                Do While n >= 0 AndAlso tcclasse(n).SelectedIndex = -1
                    n = n - 1
                Loop
                ' The item data of the selected entry is the class id. Choose is 1-based on
                ' IdTypeMed, so values 1 to 4 map to the four types listed. This branch reads
                ' tsstri(1) directly, unlike the product search.
                If n >= 0 Then i = vidal.interface_vidal.RechercheMedicamentParClasseId(Support.GetItemData(tcclasse(n), tcclasse(n).SelectedIndex), lnom, Choose(BBasFrmOrdonnance.IdTypeMed, DotnetTYPEGENERALEANESTHESIE, DotnetTYPESERINGUE, DotnetTYPEMEDICAMENT, DotnetTYPEGENERALEANESTHESIE), tsstri(1).checked)
                FNom.Text = "Recherche par Classe ATC ( " & AfficheNbRecord(i) & " " & BBasFrmOrdonnance.LibelleTypeResultat(BBasFrmOrdonnance.IdTypeMed, i) & " )"

            Case 3 ' substance
                FNom.Text = "Recherche Substances ( Recherche en cours . . . . . )"
                FNom.Refresh()
                i = BBasFrmOrdonnance.RechercheSubstance(BBasFrmOrdonnance.SRecherche, LRubrique)
                FNom.Text = "Liste des Substances ( " & AfficheNbRecord(i) & " Substances )"
                If BBasFrmOrdonnance.listCountMax > 0 And
                LRubrique.Items.Count >= BBasFrmOrdonnance.listCountMax Then
                    FNom.Text = FNom.Text & "   LISTE INCOMPLETE"
                End If

            Case 4 ' par I.T.
                FNom.Text = "Recherche Intentions Thérapeutiques ( Recherche en cours . . . . . )"
                FNom.Refresh()
                i = vidal.interface_vidal.RechercheIntentionTherapeutique(BBasFrmOrdonnance.SRecherche, LRubrique)
                FNom.Text = "Liste des Intentions Thérapeutiques ( " & AfficheNbRecord(i) & " Intentions Thérapeutiques )"
                If BBasFrmOrdonnance.listCountMax > 0 And
                LRubrique.Items.Count >= BBasFrmOrdonnance.listCountMax Then
                    FNom.Text = FNom.Text & "   LISTE INCOMPLETE"
                End If
            Case Else
                StopDev("")
        End Select
        ' Substances, intentions thérapeutiques : leur liste en haut, celle des médicaments dessous.
        Dim bas As Integer = lnom.Bottom
        ' lnom keeps its bottom edge. In modes 3 and 4 its top moves under LRubrique, so both
        ' lists are visible; otherwise it starts at LRubrique's top and covers it. IntegralHeight
        ' is turned off so the new height is not rounded to whole items.
        lnom.IntegralHeight = False
        lnom.Top = If(BBasFrmOrdonnance.IndexRecherche >= 3, LRubrique.Bottom, LRubrique.Top)
        lnom.Height = bas - lnom.Top

        ' The elapsed time is added to the title only in debug mode.
        If flg_debug Then
            QueryPerformanceCounter(t1)
            FNom.Text = FNom.Text & "   (" & CalculTempsEnMs(t1 - t0) & " ms)"
        End If

        FinRechercheEnCours()
        System.Windows.Forms.Cursor.Current = curs
    End Sub

    Private Sub time_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles time.Tick
        ' Stopping the timer first makes each start of the timer trigger exactly one search.
        time.Stop()
        Call rechercheNom()
    End Sub

    Private Sub FlgNs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlgNs.CheckedChanged
        ' The NS mention combo is shown only while FlgNs is checked; closing its dropdown hides it
        ' again.
        ComboMentionNS.Visible = FlgNs.Checked
    End Sub

    Private Sub btPharmacie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPharmacie.Click
        Dim tso As Boolean = False

        ' Any one drug flagged TSO is enough for the pharmacy dialog to open in TSO mode.
        For i As Integer = 0 To OrdonnanceEnCours.NbMedicament - 1
            If OrdonnanceEnCours.Medicament(i).Posologie.FlgTSO Then
                tso = True
                Exit For
            End If
        Next

        Dim fenetre As New pharmacieOrdonnanceTSO
        fenetre.pourTSO = tso
        fenetre.ShowDialog()
        Dim pharmacieChoisie As CDAReader.annuaireSante = fenetre.pharmacieHabilitee
        ' The stored pharmacy name changes only when the dialog returns a choice, so cancelling
        ' keeps the previous name.
        If pharmacieChoisie Is Nothing Then
        Else
            pharmacieHabilitee = pharmacieChoisie.raisonSociale
        End If
    End Sub

    Private Sub btMsSante_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMsSante.Click
        ' choix destinataire (famille, medecin traitant, autre)

        Dim destinataire As destinataireMsSante = destinataireMsSante.recupererDestinataireMsSante("57833-6", True, "")
        If destinataire Is Nothing Then Exit Sub

        ' enregistrement document DMP (pdf a1 à partir de data)
        Dim dateCreation As DateTime = DateTime.UtcNow

        Dim dreService As ServicesDMP.Alimentation = mCommunication.creerAlim(dateCreation, "57833-6")
        If dreService Is Nothing Then Exit Sub

        initialiserPrinterDMP(Nothing)


        Dim docState As DMP.infosDocumentMssante
        Dim version As Integer = 0
        ' gestion d'une nouvelle version
        If OrdonnanceEnCours.NumOrdo > 1 Then
            docState = dmpInterface.getInfosDocumentMssante(CStr(20), OrdonnanceEnCours.NumOrdo)
            version = docState.version
        End If

        dreService.numeroVersion = 0
        If version > 0 Then
            dreService.numeroVersion = version  ' On met à jour la version actuelle
            dreService.ancienneInstanceDocumentId = OrdonnanceEnCours.NumOrdo ' Dans ce cas on met à jour le lien vers le document précédent

        End If

        dreService.numeroVersion += 1 ' On incrémente le numéro de version dans tous les cas

        ' The CDA attachment is built first, and the PDF attachment is later read back from the
        ' same printDocName path after printing.
        Dim documentCDA As System.Xml.XmlDocument = dreService.loadCDADocument(printDocName, dateCreation, Nothing, True)
        dreService.xdsTypeDocumentForce = XDSDocumentBaseService.getXDSTypeFromExtension(".pdf")

        Dim pj As accesMSSante.pieceJointe = accesMSSante.creerPjDeCDA(documentCDA, dreService, dateCreation)
        If pj Is Nothing Then Exit Sub

        ' The file name is the local creation date as yyyyMMdd, the role name cut to 40
        ' characters, the surname in upper case and the first name, joined by underscores.
        Dim nomfichier As String = dateCreation.ToLocalTime.ToString("yyyyMMdd") & "_" & Strings.Left(destinataire.typeDocRole.displayName, 40) & "_" & DMP.structures_publiques_dmp.nom.ToUpper & "_" & DMP.structures_publiques_dmp.prenom & ".pdf"
        Dim dateNaissance As String = ""

        ' The birth date goes into the subject only when it parses as a date; otherwise the
        ' subject ends with an empty date part.
        If IsDate(DMP.structures_publiques_dmp.date_naissance) Then
            dateNaissance = CDate(DMP.structures_publiques_dmp.date_naissance).ToString("yyyyMMdd")
        End If

        '' création du sujet du mail
        Dim sujet As String = "XDM/1.0/DDM+" & Strings.Left(destinataire.typeDocRole.displayName, 40) & " " & DMP.structures_publiques_dmp.nom.ToUpper & " " & DMP.structures_publiques_dmp.prenom & " " & dateNaissance


        If version > 0 Then
            _nouvelleVersion = True
        Else
            _nouvelleVersion = False
        End If

        ' Impression du document afin d'avoir l'aperçu sur l'imprimante
        ' Impression pour enregistrement PDF

        graphicsIndex = 0
        ' These fields, with graphicsIndex reset just above, are set before Print so that this
        ' print pass runs in DMP mode from the start. The 1500 ms pause comes before the PDF/A
        ' conversion of the printed file.
        debutImpression = True
        impressionPourDMP = True
        PrintDocumentDMP.Print()
        Sleep(1500)

        ImprimanteUtil.convertToPdfA1A(printDocName) ' Impression pour PDFish


        Dim fs As System.IO.FileStream = Nothing

        Try

            ' If the printed file cannot be opened, the user is told and nothing is sent, and the
            ' CDA attachment built earlier goes unused.
            fs = System.IO.File.Open(printDocName, IO.FileMode.Open)
        Catch ex As Exception
            MessageBox.Show("Impossible d'envoyer le fichier via mssanté" & vbCrLf & ex.Message)
            Exit Sub
        End Try


        Dim pjImprime As New Teleservices.accesMSSante.pieceJointe

        pjImprime.nomPiece = nomfichier
        pjImprime.type = "application/pdf"
        ' The whole file is read into memory before the stream is closed.
        pjImprime.contenu = StreamUtil.getBytesFromStream(fs)
        fs.Close()

        Dim pjs As New List(Of accesMSSante.pieceJointe)

        ' The printed PDF is attached first, then the CDA attachment.
        pjs.Add(pjImprime)
        pjs.Add(pj)

        ' The recipient and document type are stored in the shared structure before sending.
        structures_publiques_services.destinataireDocument = destinataire.destinataire
        structures_publiques_services.typeDocument = destinataire.typeDocRole.code
        ' The sending is recorded, with the prescription number and subject, only when the send
        ' succeeds; a failed send shows no message here.
        If accesMSSante.envoyerPJVersMsSante(NumMedecinSaisie, destinataire.typeDocRole.code, destinataire.destinataire, sujet, pjs, destinataire.accuseReception, "", "", False) Then
            '' Enregistrement dans table DMP.
            Teleservices.Structures_publiques_services.teleservices_lib_dmp.ajouterDocumentMsSante(dateCreation, CStr(20), OrdonnanceEnCours.NumOrdo, destinataire.destinataire, sujet)

            MsgBox("Message Envoyé")
        Else
        End If


    End Sub

    Private Sub ComboMentionNS_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboMentionNS.DropDownClosed
        ComboMentionNS.Visible = False
    End Sub

    Private Sub btDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDetails.Click
        ' The dialog is filled with the current drug's codes, and its fields are copied back
        ' without checking how it was closed.
        Dim fenetre As New FrmDetailsMedicament
        fenetre.tbACL.Text = MedicamentEnCours.CIPACL13
        fenetre.tbRef13.Text = MedicamentEnCours.CodeRef13
        fenetre.tbMedicabase.Text = MedicamentEnCours.CodeMedicabase
        fenetre.ShowDialog()
        MedicamentEnCours.CIPACL13 = fenetre.tbACL.Text
        MedicamentEnCours.CodeRef13 = fenetre.tbRef13.Text
        MedicamentEnCours.CodeMedicabase = fenetre.tbMedicabase.Text
    End Sub

    Private Sub btGenerique_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGenerique.Click
        ' Both a missing group number and an empty one stop the handler before the biosimilar
        ' query runs.
        If MedicamentEnCours.NumGroupBiosimilaire Is Nothing Then Exit Sub
        If MedicamentEnCours.NumGroupBiosimilaire.Length = 0 Then Exit Sub
        Dim listeMedicaments As List(Of KeyValuePair(Of Integer, String)) = vidal.interface_vidal.getListeMedicamentsBiosimilaires(MedicamentEnCours)
        Dim message As String = "Medicaments biosimilaires du groupe " + MedicamentEnCours.LibelleGroupeBiosimilaire + vbCrLf
        For Each t As KeyValuePair(Of Integer, String) In listeMedicaments
            message += t.Value + vbCrLf
        Next
        MsgBox(message)
    End Sub

    Public Sub majFrequenceSlider(tf As FrmFrequencePoso.typeFrequence, Optional valeur As Integer = 0)
        Dim fenetre As New FrmFrequencePoso()
        fenetre.tf = tf
        fenetre.valeur = valeur
        fenetre.ShowDialog()
        ' The chosen unit and count go back into the combo and text box and into the first intake
        ' of the first posology.
        bascombo.SelItem(fenetre.tf, CFrequencePoso, -1)
        NbFrequencePoso.Text = fenetre.valeur
        MedicamentEnCours.Posologie.poso(0).Prise(0).NumUniteFrequence = fenetre.tf
        MedicamentEnCours.Posologie.poso(0).Prise(0).FrequencePrise = fenetre.valeur
    End Sub

    Private Sub btFrequence_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFrequence.Click
        If (CFrequencePoso.SelectedIndex < 0) Then
            majFrequenceSlider(FrmFrequencePoso.typeFrequence.jours, 0)
            Exit Sub
        End If
        ' Only item data from 117 to 121 is passed on as the dialog's frequency type, together
        ' with the current count run through zerosivide; any other entry opens the dialog on days
        ' with 0.
        If GetItemData(CFrequencePoso, CFrequencePoso.SelectedIndex) >= 117 And GetItemData(CFrequencePoso, CFrequencePoso.SelectedIndex) <= 121 Then
            majFrequenceSlider(GetItemData(CFrequencePoso, CFrequencePoso.SelectedIndex), CInt(zerosivide(NbFrequencePoso.Text)))
        Else
            majFrequenceSlider(FrmFrequencePoso.typeFrequence.jours, 0)
        End If
    End Sub

    Private Sub btAutre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAutre.Click
        Dim fenetre As New DetailsAutreMedecin
        fenetre.ShowDialog()
    End Sub

    Private Sub ComboMentionsSpeciales_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboMentionsSpeciales.SelectedIndexChanged
        ' Index 6 appends a grey prompt to the patient comment. Choosing another entry later
        ' clears the whole comment, not just the prompt, if the prompt is still there, and sets
        ' the text colour back to black.
        If sender.SelectedIndex = 6 Then
            TCommentairePat.Text += "Préciser la condition liée à la biologie"
            TCommentairePat.ForeColor = System.Drawing.Color.Gray
        Else
            If TCommentairePat.Text.Contains("Préciser la condition liée à la biologie") Then
                TCommentairePat.Text = ""
                TCommentairePat.ForeColor = System.Drawing.Color.Black
            End If
        End If
    End Sub

End Class
