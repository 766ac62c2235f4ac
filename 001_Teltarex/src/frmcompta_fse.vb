' Screen that shows the state of electronic care sheets (FSE) and DRE held by the ZenveLio
' transmission library as groups in the plan TreeView, and runs the transmission, signing, purge
' and paper-fallback actions. factivate prepares it: it opens the DAO tables, fills TbNumFacture
' and TbNumAffichage from the doctor table through InitTbNumFacture and InitTbNumAffichage, and
' checks for desynchronized sheets. The tree routines loop over TbNumAffichage, so that array must
' be filled before they run. Every numbered button goes through bouton_Click, which clears the
' tree and calls TraitementBouton first for FSE and then for DRE, so each action gets two passes.
' Each getFeuillesDeSoins call here stores its result in the library-wide recordset
' ZenveLio.structures_publiques_fse.rsfse, so a new query replaces the cursor an earlier routine
' was reading.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

''' <summary>
''' MDI child form attached to Teltarex.FrmMdi in its constructor; the DAO tables it reads are
''' opened in factivate, not in Load.
''' </summary>
Friend Class frmcompta_fse
	Inherits System.Windows.Forms.Form
	Public n_data As Integer
	Const frm_efface As Boolean = True
	''' <summary>
	''' Set by factivate from the command in tampon(0): 1 for "init" and "modif", 2 for "edit"; any
	''' other command leaves the previous value in place.
	''' </summary>
	Public ModeForm As Short
	''' <summary>
	''' Form number returned by FrmMdi.maj_frm in factivate; a zero result is replaced by 98, the
	''' same number termine_Click passes to appel_frm_menu.
	''' </summary>
	Dim NumFrmRetour As Short
	''' <summary>
	''' DAO tables opened from db_pat in factivate and not before. The lot handlers read LotFse and
	''' LotDre, and afficherMessagesDeService reads FichierSmtp, so factivate must have run before
	''' any of those is used.
	''' </summary>
	Dim Hprim, FichierSmtp, LotFse, LotDre, FichierFse, FichierDre, FichierArlFse, FichierArlDre, ArlFse, ArlDre, FichierRspFse, RspFse, FichierRspDre, RspDre As DAO.Recordset

    Dim mem_session As Short '1-> facture ; -1 -> Devis
    ''' <summary>
    ''' Printer settings: filled by InitImprimante in Load and replaced through config_impri.
    ''' PassageFseDreEnPapier receives this field ByRef and writes the frmconsult page setup into
    ''' it, so that setup stays for later prints too.
    ''' </summary>
    Dim Imprimante As Teleservices.ImprimanteUtil.TypeImprimante
    Public KEcran, KEcranHorizontal As Double
    ''' <summary>
    ''' Sheet number set by factivate: 1 for the "init" command, the value in tampon(1) for "modif"
    ''' and "edit".
    ''' </summary>
    Dim n_fse As Integer
    Dim n_paiement As Integer
    Dim n_medecin As Short
    Dim flg_Secu As Boolean '1-> feuilles sécurisés  0-> feuilles non securises
    ''' <summary>
    ''' Captions of the state groups in the plan tree. A group becomes a top-level node only if at
    ''' least one sheet was placed under it, so an empty state never shows.
    ''' </summary>
    Const sFseEnAttenteTransmission As String = "en attente de transmission"
    Const sFseEmisTransitoire As String = "emis (transitoire)"
    Const sFseEnAttenteReponse As String = "en attente de réponse"
    Const sFseEnAttenteReponseARL As String = "en attente de réponse ARL"
    Const sFseAccepte As String = "acceptée(s)"
    Const sFseRejetRsp As String = "acceptée(s) avec rejet RSP"
    Const sFseEnErreur As String = "en erreur"
    Const sFseNonSignee As String = "non signée(s)"
    Const sFseEnAttenteRecette As String = "en attente de saisie du réglement"
    Const sFseEnAttente As String = "en attente de saisie du réglement"
    Const sFseATransformerPapier As String = "en erreur ( FSE à transformer en Feuille de Soins Papier )"
    Const sFseTransformeePapier As String = "transformée(s) en Feuille de Soins Papier"
    Const sFseArchivee As String = "archivée(s)"
    Const sFseAttenteSecu As String = "en attente de sécurisation"
    Const sFseAttenteSecuReglement As String = "en attente de sécurisation et de saisie du règlement"
    Const sConsultEnCours As String = "Consultation(s) en cours"
    Const sConsultAttenteReglement As String = "Consultation(s) en attente de règlement"
    Const sFactureAttenteReglement As String = "Facture(s) électronique(s) en attente de règlement"
    Const sFseARefaire As String = "à refaire"
    Const sFseAttenteChargePdt As String = "en attente de chargement dans le TLA"
    Const sFseAttenteDeChargePdt As String = "chargée(s) dans le TLA (en attente de déchargement)"

    ''' <summary>
    ''' True while archives are shown: button 11 toggles it and factivate resets it to False.
    ''' affichageFseEnCours creates the archived group only when it is True, so otherwise annulled
    ''' sheets with neither manual flag are left out of the tree.
    ''' </summary>
    Public mode_archive As Boolean
    Private indexnode As Integer
    ''' <summary>
    ''' Index in plan.Nodes of the last list header added by affichageFseEnCours.
    ''' </summary>
    Private indexnodeg As Integer

    ''' <summary>
    ''' Printer used by PassageFseDreEnPapier and config_impri; BImprimeListe and imprime_Click
    ''' declare their own local Printer with the same name and do not touch this one.
    ''' </summary>
    Dim Printer As New Printer
    ''' <summary>
    ''' Number of filled entries in TbNumFacture. The array keeps one empty slot when this is 0, so
    ''' callers must loop on this count rather than on UBound.
    ''' </summary>
    Public NbNumFacture As Short
    ''' <summary>
    ''' One billing number from the group of doctor records that starts at a titular record and runs
    ''' up to 99 above it; the Titulaire fields hold the billing number and RaisonSociale of the
    ''' record taken as titular.
    ''' </summary>
    Structure SsvNumFactureAffichage
        Dim NumMedecin As Integer
        Dim NumFacturation As String
        Dim NumFacturationTitulaire As String
        Dim RaisonSocialeTitulaire As String
    End Structure
    ''' <summary>
    ''' Grown one slot at a time with ReDim Preserve, in the order the records are walked, which is
    ''' forward from the titular record.
    ''' </summary>
    Public TbNumFacture() As SsvNumFactureAffichage 'liste des 99 medecins associés au medecin titulaire
    ''' <summary>
    ''' Number that signs lot files: the replacing practitioner's identifier and key when
    ''' num_identification_ps_remplacant is not empty, otherwise the practitioner's own identifier
    ''' and key. Only InitTbNumFacture sets it.
    ''' </summary>
    Public NumFacturationSignataireLotFichier As String
    ''' <summary>
    ''' Number of filled entries in TbNumAffichage. The tree routines and Affiche_Bordereau run once
    ''' per entry, so with 0 they build no per-number group.
    ''' </summary>
    Public NbNumAffichage As Short
    ''' <summary>
    ''' Filled by the same selection of doctor records as TbNumFacture, but only num and the billing
    ''' number are stored; the Titulaire fields stay empty.
    ''' </summary>
    Public TbNumAffichage() As SsvNumFactureAffichage 'liste des 99 medecins associés au medecin titulaire
    ''' <summary>
    ''' Set by both Init methods. For a card of type "02" it is "1" followed by the national
    ''' identifier and key, with the first "/" turned into ".". Otherwise it is "0" followed by
    ''' NumIdentification of the first doctor record at or above the titular number, and it is left
    ''' unchanged when there is none.
    ''' </summary>
    Public NumIdentificationRss As String
    ''' <summary>
    ''' Created the first time button 6 is used and kept afterwards; if that instance is already
    ''' visible, it is brought to the front instead of being shown again.
    ''' </summary>
    Private ecranGestionFSE As ZenveLio.gestionFSE = Nothing

    ''' <summary>
    ''' Writes journal entries around InitializeComponent and makes this form an MDI child before
    ''' showing Teltarex.FrmMdi, so building the form also makes the main window visible.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        Call BasSysteme.AjouteJournal("avt cpt fse InitializeComponent", True)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = Teltarex.FrmMdi
        Call BasSysteme.AjouteJournal("avt cpt fse  Teltarex.FrmMdi.Show", True)
        Teltarex.FrmMdi.Show()
        Call BasSysteme.AjouteJournal("apr cpt fse  Teltarex.FrmMdi.Show", True)
    End Sub

    ''' <summary>
    ''' Fills TbNumFacture and NbNumFacture from a clone of tbMedecin and sets
    ''' NumFacturationSignataireLotFichier and NumIdentificationRss. For a card of type "02" it
    ''' probes every multiple of 100 up to the last num; otherwise it walks the records from
    ''' Medecin.NumMedecinTitulaire up to that number plus 99.
    ''' </summary>
    Public Sub InitTbNumFacture(ByRef Medecin As TypeMedecin)
        Dim i As Integer
        Dim mNumLieu As Short
        Dim sNumFacture As String = ""
        Dim sRaisonSociale As String = ""
        Dim NumMedecinTitulaire As Integer
        Dim rMed As DAO.Recordset = Nothing
        ' The count and the array are reset on each call, so a new activation rebuilds the list
        ' instead of appending to the previous one; slot 0 exists but stays empty until the first
        ' entry.
        NbNumFacture = 0
        ReDim TbNumFacture(0)
        'tablemedecinclone
        OuvertureTableClone(rMed, tbMedecin)
        If Medecin.num_identification_ps_remplacant <> "" Then
            NumFacturationSignataireLotFichier = Medecin.num_identification_ps_remplacant & Medecin.cle_num_identification_remplacant
        Else
            NumFacturationSignataireLotFichier = Medecin.num_identification_ps & Medecin.cle_num_identification_ps
        End If

        If Medecin.type_carte = "02" Then
            ' The num of the last record in the clone is the upper bound of the probe; for
            ' example, a last num of 350 probes 100, 200 and 300.
            rMed.MoveLast()
            NumMedecinTitulaire = rMed.Fields("num").Value
            For i = 100 To NumMedecinTitulaire Step 100
                If SelEnrTb(i, rMed, IdErreurSelEnrTbMessageEtEnr0) Then
                    ' Only a record with AutorisationCpe set, not annulled and without flg_cpe is
                    ' taken as titular. Its billing number and company name are copied into every
                    ' entry collected after it.
                    If rMed.Fields("AutorisationCpe").Value And rMed.Fields("annule").Value = False And rMed.Fields("flg_cpe").Value = False Then
                        sNumFacture = rMed.Fields("NumIdFacture").Value
                        sRaisonSociale = rMed.Fields("RaisonSociale").Value
                        Do Until rMed.EOF
                            ' The walk goes forward from the record SelEnrTb selected. Its stop
                            ' bound uses Medecin.NumMedecinTitulaire + 99 whichever block i was
                            ' probed, so a titular number of 200 stops at the first num above 299.
                            If rMed.Fields("num").Value > Medecin.NumMedecinTitulaire + 99 Then Exit Do
                            ' Annulled records and records without a billing number are passed
                            ' over by MoveNext without taking a slot.
                            If rMed.Fields("annule").Value = False And rMed.Fields("NumIdFacture").Value <> "" Then
                                NbNumFacture = NbNumFacture + 1
                                ReDim Preserve TbNumFacture(NbNumFacture - 1)
                                With TbNumFacture(NbNumFacture - 1)
                                    .NumMedecin = rMed.Fields("num").Value
                                    .NumFacturation = rMed.Fields("NumIdFacture").Value
                                    .NumFacturationTitulaire = sNumFacture
                                    .RaisonSocialeTitulaire = sRaisonSociale
                                End With
                            End If
                            rMed.MoveNext()
                        Loop
                    End If
                End If
            Next i
            'mettre le num lieu sur le medecin titulaire
            NumIdentificationRss = "1" & Medecin.num_identification_national & Medecin.cle_num_identification_national
            ' InStr gives the 1-based position of the first "/", or 0 when there is none. For
            ' example, "112/345" has it at 4 and becomes "112.345"; only the first "/" is
            ' replaced.
            mNumLieu = InStr(NumIdentificationRss, "/", CompareMethod.Text)
            If mNumLieu > 0 Then
                NumIdentificationRss = Strings.Left(NumIdentificationRss, mNumLieu - 1) & "." & Strings.Mid(NumIdentificationRss, mNumLieu + 1)
            End If
        Else
            ' Indexes the clone on num, so the Seek below lands on the first record at or above
            ' the titular number and the walk follows num order.
            IndexEnr(rMed, "num")
            SeekEnr(rMed, ">=", Medecin.NumMedecinTitulaire)
            ' Stops when Seek found nothing, at the end of the table, or past titular + 99. For
            ' example, titular 200 collects the valid records numbered 200 to 299.
            Do Until rMed.NoMatch = True Or rMed.EOF = True
                If rMed.Fields("num").Value > Medecin.NumMedecinTitulaire + 99 Then Exit Do
                If rMed.Fields("annule").Value = False And rMed.Fields("NumIdFacture").Value <> "" Then
                    NbNumFacture = NbNumFacture + 1
                    ReDim Preserve TbNumFacture(NbNumFacture - 1)
                    With TbNumFacture(NbNumFacture - 1)
                        .NumMedecin = rMed.Fields("num").Value
                        .NumFacturation = rMed.Fields("NumIdFacture").Value
                        ' The titular's billing number and company name are captured when its own
                        ' record is reached. If that record is annulled or has no billing number,
                        ' the Titulaire fields stay empty in all entries.
                        If .NumMedecin = Medecin.NumMedecinTitulaire Then
                            sNumFacture = rMed.Fields("NumIdFacture").Value
                            sRaisonSociale = rMed.Fields("RaisonSociale").Value
                        End If
                        .NumFacturationTitulaire = sNumFacture
                        .RaisonSocialeTitulaire = sRaisonSociale
                    End With
                End If
                rMed.MoveNext()
            Loop
            ' Seeks again because the walk above moved the cursor; the record found supplies
            ' NumIdentificationRss.
            SeekEnr(rMed, ">=", Medecin.NumMedecinTitulaire)
            If Not NoMatch(rMed) Then
                NumIdentificationRss = "0" + rMed.Fields("NumIdentification").Value
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same selection as InitTbNumFacture, but it fills TbNumAffichage and NbNumAffichage with num
    ''' and billing number only. It also recomputes NumIdentificationRss by the same rules, so for
    ''' the same data it yields the same value.
    ''' </summary>
    Public Sub InitTbNumAffichage(ByRef Medecin As TypeMedecin)
        Dim mNumLieu As Short
        Dim i, NumMedecinTitulaire As Integer
        Dim rMed As DAO.Recordset = Nothing
        NbNumAffichage = 0
        ReDim TbNumAffichage(0)
        'tablemedecinclone
        OuvertureTableClone(rMed, tbMedecin)
        If Medecin.type_carte = "02" Then
            rMed.MoveLast()
            NumMedecinTitulaire = rMed.Fields("num").Value
            For i = 100 To NumMedecinTitulaire Step 100
                If SelEnrTb(i, rMed, IdErreurSelEnrTbMessageEtEnr0) Then
                    If rMed.Fields("AutorisationCpe").Value And rMed.Fields("annule").Value = False And rMed.Fields("flg_cpe").Value = False Then
                        Do Until rMed.EOF
                            If rMed.Fields("num").Value > Medecin.NumMedecinTitulaire + 99 Then Exit Do
                            If rMed.Fields("annule").Value = False And rMed.Fields("NumIdFacture").Value <> "" Then
                                NbNumAffichage = NbNumAffichage + 1
                                ReDim Preserve TbNumAffichage(NbNumAffichage - 1)
                                With TbNumAffichage(NbNumAffichage - 1)
                                    .NumMedecin = rMed.Fields("num").Value
                                    .NumFacturation = rMed.Fields("NumIdFacture").Value
                                End With
                            End If
                            rMed.MoveNext()
                        Loop
                    End If
                End If
            Next i
            NumIdentificationRss = "1" & Medecin.num_identification_national & Medecin.cle_num_identification_national
            mNumLieu = InStr(NumIdentificationRss, "/", CompareMethod.Text)
            If mNumLieu > 0 Then
                NumIdentificationRss = Strings.Left(NumIdentificationRss, mNumLieu - 1) & "." & Strings.Mid(NumIdentificationRss, mNumLieu + 1)
            End If
        Else
            IndexEnr(rMed, "num")
            SeekEnr(rMed, ">=", Medecin.NumMedecinTitulaire)
            Do Until rMed.NoMatch = True Or rMed.EOF = True
                If rMed.Fields("num").Value > Medecin.NumMedecinTitulaire + 99 Then Exit Do
                If rMed.Fields("annule").Value = False And rMed.Fields("NumIdFacture").Value <> "" Then
                    NbNumAffichage = NbNumAffichage + 1
                    ReDim Preserve TbNumAffichage(NbNumAffichage - 1)
                    With TbNumAffichage(NbNumAffichage - 1)
                        .NumMedecin = rMed.Fields("num").Value
                        .NumFacturation = rMed.Fields("NumIdFacture").Value
                    End With
                End If
                rMed.MoveNext()
            Loop
            SeekEnr(rMed, ">=", Medecin.NumMedecinTitulaire)
            If Not NoMatch(rMed) Then
                NumIdentificationRss = "0" + rMed.Fields("NumIdentification").Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shown only when FlgSimuTLAPDT is set (see maj_boutons and factivate). Loads the sheets of
    ''' practitioner identtableprat into the shared rsfse, hands them to the library, then replays
    ''' the _bouton_2 click through bouton_Click to rebuild the view.
    ''' </summary>
    Private Sub BChargePDT_Click(eventSender As Object, eventArgs As EventArgs) Handles BChargePdt.Click
        TMessage.Text = "Teltarex charge les factures Pdt dans le TLA  . . ."
        lmessage.Visible = True 'message du chargement
        lmessage.Refresh()
        Dim o As New ZenveLio.structures_publiques_fse.optionsSelectionFseStr
        o.pour_praticien = Teleservices.structures_publiques_cps.identtableprat
        ZenveLio.structures_publiques_fse.rsfse = ZenveLio.Interface_entree_cps.getFeuillesDeSoins(o)
        If ZenveLio.structures_publiques_fse.rsfse.EOF = False Then
            Dim listeBoolTLA As List(Of Boolean)
            ZenveLio.structures_publiques_fse.rsfse.MoveFirst()
            listeBoolTLA = New List(Of Boolean)
            Do Until ZenveLio.structures_publiques_fse.rsfse.EOF = True
                ' Builds one flag per record, in recordset order; under Option Compare Text a
                ' lower-case "t" counts as "T" as well.
                If ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value = "T" Then
                    listeBoolTLA.Add(True)
                Else
                    listeBoolTLA.Add(False)
                End If
                ZenveLio.structures_publiques_fse.rsfse.MoveNext()
            Loop
            ' Rewinds after the flag walk left the cursor at EOF, so the library receives the
            ' recordset at its first record, and that record lines up with listeBoolTLA item 0.
            ZenveLio.structures_publiques_fse.rsfse.MoveFirst()
            'charger factures en attente dans le TLA
            ZenveLio.interface_entree_Transmission.chargerLesFacturesTLA(ZenveLio.structures_publiques_fse.rsfse, Teleservices.structures_publiques_cps.identtableprat, listeBoolTLA)
        End If
        lmessage.Visible = False 'message du chargement
        bouton_Click(_bouton_2, New System.EventArgs())
    End Sub

    Private Sub BCreationFichier_Click(eventSender As Object, eventArgs As EventArgs) Handles BCreationFichier.Click


    End Sub

    Private Sub BCreationLot_Click(eventSender As Object, eventArgs As EventArgs) Handles BCreationLot.Click


    End Sub


    Private Sub BCtrlSSV_Click(eventSender As Object, eventArgs As EventArgs) Handles BCtrlSSV.Click


    End Sub
    ''' <summary>
    ''' Detaches one FSE or DRE record from its lot, then prints the paper sheet. The record is
    ''' saved with num_lot 0 and a dated line appended to commentaire before any printing, so a
    ''' failed InitPrinter still leaves it outside its lot. Page setup is read with
    ''' LecIniString/LecIniVal from section frmconsult; the defaults are an A4 page (297 by 210 mm)
    ''' with a 20 mm top margin and 10 mm on the other sides, converted to twips.
    ''' </summary>
    Public Sub PassageFseDreEnPapier(ByRef rFseDre As DAO.Recordset, _
        ByVal message As String, _
        ByVal flg_fse As Boolean, _
        ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante)
        Dim Txt As String

        ' Txt only labels the comment line; for example, an FSE writes "Passage FSE en mode
        ' Papier".
        If flg_fse Then
            Txt = "fse"
        Else
            Txt = "dre"
        End If
        EditEnr(rFseDre)
        ' num_lot 0 puts the record outside any lot. LotFseDreReconstitue relies on this when it
        ' re-reads the lot's members after a paper pass.
        rFseDre.Fields("num_lot").Value = 0
        rFseDre.Fields("commentaire").Value = rFseDre.Fields("commentaire").Value + sDateJourHeure + " - Passage " & UCase(Txt) & " en mode Papier" & CrLf
        UpdateEnr(rFseDre)

        ' Imprimante is the caller's variable passed ByRef, so these values stay in it after the
        ' call.
        With Imprimante
            .FontName = LecIniString("frmconsult", "FontName", "Arial")
            .FontSize = LecIniVal("frmconsult", "FontSize", 10)
            .HauteurPapier = LecIniVal("frmconsult", "HauteurPapier", CvMmTwips(297))
            .LargeurPapier = LecIniVal("frmconsult", "LargeurPapier", CvMmTwips(210))
            .MargeHaut = LecIniVal("frmconsult", "MargeHaut", CvMmTwips(20))
            .MargeBas = LecIniVal("frmconsult", "MargeBas", CvMmTwips(10))
            .MargeGauche = LecIniVal("frmconsult", "MargeGauche", CvMmTwips(10))
            .MargeDroite = LecIniVal("frmconsult", "MargeDroite", CvMmTwips(10))
        End With


        ' edition_feuille_soins runs only when InitPrinter accepts the printer; the record was
        ' updated above either way.
        If InitPrinter(Printer, Imprimante) Then
            edition_feuille_soins(Imprimante)
        End If

    End Sub


    ''' <summary>
    ''' Acts on the record rDre is currently positioned on, then replays the _bouton_5 click, whose
    ''' action rebuilds the anomalies view.
    ''' </summary>
    Private Sub BDrePapier_Click(eventSender As Object, eventArgs As EventArgs) Handles BDrePapier.Click
        PassageFseDreEnPapier(rDre, "Passage DRE en mode papier", False, Imprimante)
        bouton_Click(_bouton_5, New System.EventArgs())
    End Sub


    ''' <summary>
    ''' Deletes the consultation the consult clone is positioned on, after a confirmation and only
    ''' when its num is positive. The prescriber version deletes through efface_consult, the other
    ''' versions through efface_facture_serie. A successful delete replays the _bouton_2 click to
    ''' refresh, and the clone is closed before returning.
    ''' </summary>
    Private Sub BEffaceFacture_Click(eventSender As Object, eventArgs As EventArgs) Handles BEffaceFacture.Click
        Dim rConsult As DAO.Recordset = Nothing

        OuvertureTableClone(rConsult, consult)
        IndexEnr(rConsult, "num")
        If rConsult.Fields("num").Value > 0 Then
            If MsgBox("Confirmez-vous la suppression de cette facture ?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then
                If FlgVersionPrescripteur Then
                    If efface_consult(rConsult.Fields("num").Value, True) Then
                        bouton_Click(_bouton_2, New System.EventArgs())
                    End If
                Else
                    If efface_facture_serie(rConsult.Fields("num").Value) Then
                        bouton_Click(_bouton_2, New System.EventArgs())
                    End If
                End If
            End If
        End If
        rConsult.Close()
        rConsult = Nothing
    End Sub


    ''' <summary>
    ''' Shows the redo procedure after confirming the patient's card is present; whatever the
    ''' answers, the _bouton_5 view is rebuilt afterwards.
    ''' </summary>
    Private Sub BFseARefaire_Click(eventSender As Object, eventArgs As EventArgs) Handles BFseARefaire.Click
        If MsgBox("Attention, la carte vitale du Patient est nécessaire pour continuer la procédure" & vbCrLf & "Voulez-vous continuer ?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then

            If MsgBox("Voici la procédure à suivre pour refaire votre FSE : " & CrLf & CrLf & _
                "1. Mettre la date du jour à la date de la FSE à refaire" & CrLf & _
                "2. Cliquer sur 'Consultation'" & CrLf & _
                "3. Supprimer le règlement associé" & CrLf & _
                "4. Retirer la clé de protection pour cette consultation" & CrLf & _
                "5. Enregistrer à nouveau la consultation" & CrLf & CrLf & _
                "   CONFIRMEZ-VOUS LE DEBUT DE CETTE PROCEDURE ?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.Yes Then
            End If
        End If
        bouton_Click(_bouton_5, New System.EventArgs())
    End Sub


    ''' <summary>
    ''' Same as BDrePapier_Click, but acts on the record rFse is positioned on and prints it as an
    ''' FSE.
    ''' </summary>
    Private Sub BFsePapier_Click(eventSender As Object, eventArgs As EventArgs) Handles BFsePapier.Click
        PassageFseDreEnPapier(rFse, "Passage FSE en mode papier", True, Imprimante)
        bouton_Click(_bouton_5, New System.EventArgs())
    End Sub


    Private Sub BImprimeListe_Click(eventSender As Object, eventArgs As EventArgs) Handles BImprimeListe.Click
        Dim i As Short
        Dim Printer As New Printer
        If InitPrinter(Printer, Imprimante) = False Then Exit Sub
        For i = 0 To plan.Nodes.Count - 1
            MsgBox("a traiter")
        Next i
        Printer.EndDoc()
    End Sub

    Private Sub BLotDrePapier_Click(eventSender As Object, eventArgs As EventArgs) Handles BLotDrePapier.Click
        Dim NumLot As Integer

        ' The lot number comes from the Tag of the selected tree node, so a node must be selected.
        ' TraitementBouton clears the selection in its Finally, so after any button the user has
        ' to click a node first.
        NumLot = plan.SelectedNode.Tag
        If SelEnrTb(NumLot, LotDre, IdErreurSelEnrTbMessageEtEnr0) Then
            IndexEnr(rDre, "num_lot")
        End If
        bouton_Click(_bouton_5, New System.EventArgs())
    End Sub


    Private Sub BLotDreReconstitue_Click(eventSender As Object, eventArgs As EventArgs) Handles BLotDreReconstitue.Click
        Dim flg_fse As Boolean
        flg_fse = False
        ' Rebuilds the DRE lot chosen from the selected node (see LotFseDreReconstitue), then
        ' rebuilds the _bouton_5 view.
        LotFseDreReconstitue(flg_fse, Me)
        bouton_Click(_bouton_5, New System.EventArgs())
    End Sub


    Private Sub BLotFsePapier_Click(eventSender As Object, eventArgs As EventArgs) Handles BLotFsePapier.Click
        Dim NumLot As Integer

        ' Same precondition as BLotDrePapier_Click: a selected node whose Tag holds the lot
        ' number.
        NumLot = plan.SelectedNode.Tag
        If SelEnrTb(NumLot, LotFse, IdErreurSelEnrTbMessageEtEnr0) Then
            IndexEnr(rFse, "num_lot")
            Do
                SeekEnr(rFse, "=", LotFse.Fields("num").Value)
                If NoMatch(rFse) Then Exit Do
                rFse.MoveNext()
            Loop
        End If
        bouton_Click(_bouton_5, New System.EventArgs())
    End Sub


    Private Sub BLotFseReconstitue_Click(eventSender As Object, eventArgs As EventArgs) Handles BLotFseReconstitue.Click
        Dim flg_fse As Boolean
        flg_fse = True
        ' Same as BLotDreReconstitue_Click, but for the FSE lot tables.
        LotFseDreReconstitue(flg_fse, Me)
        bouton_Click(_bouton_5, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Hides the SESAM menu that factivate showed and closes the message window before
    ''' FinFormUnload.
    ''' </summary>
    Public Sub frmcompta_fse_FormClosed(eventSender As Object, eventArgs As FormClosedEventArgs) Handles Me.FormClosed
        FrmMdi.menu_sesam.Visible = False
        close_tmessage()

        FinFormUnload(Me)

    End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)
    End Sub
    ''' <summary>
    ''' Seeds ImprimanteConfig with this form's settings as defaults for frmconfig and shows it. It
    ''' then takes back whatever ImprimanteConfig holds when AffichageFrm returns and re-initialises
    ''' the form's Printer with it.
    ''' </summary>
    Public Sub config_impri()
        ImprimanteConfig = Imprimante 'defini les valeurs par defaut
        AffichageFrm(frmconfig, Nothing, False)
        Imprimante = ImprimanteConfig
        InitPrinter(Printer, Imprimante)
    End Sub

    ''' <summary>
    ''' Masks amounts when fisc is checked by writing one "*" per character, so the length is kept:
    ''' "12,50" becomes "*****". When fisc is unchecked, the text is returned as is.
    ''' </summary>
    Private Function decode_fisc(ByRef s1 As String) As String
        Dim i As Short
        Dim s As String = ""

        If fisc.Checked Then
            For i = 1 To Len(s1)
                s = s & "*"
            Next i
        Else
            s = s1
        End If

        decode_fisc = s

    End Function

    ''' <summary>
    ''' Does nothing while flg_maj_ecran is set. Otherwise it applies CommunMajBoutonsFrm, enables
    ''' buttons 1 to 3, and shows BChargePdt only when FlgSimuTLAPDT is set.
    ''' </summary>
    Private Sub maj_boutons()

        If flg_maj_ecran = True Then Exit Sub
        Dim bool As Boolean
        CommunMajBoutonsFrm(Me)

        bool = True
        _bouton_1.Enabled = bool
        _bouton_2.Enabled = bool
        _bouton_3.Enabled = bool

        If FlgSimuTLAPDT Then
            BChargePdt.Visible = True
        Else
            BChargePdt.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Builds lot groups for each entry of TbNumAffichage. getLots returns the lots of that billing
    ''' number in the six listed states; each lot goes under a group chosen from ENV_ETAT, and its
    ''' sheets, read by lot code with modeRechercheLot 1, go under the lot. Lot nodes carry ENV_CODE
    ''' in Tag and sheet nodes carry SDES_CODE. The ByRef s is reused as scratch and ends holding
    ''' the last mode label, not the caller's value.
    ''' </summary>
    Sub affichageLotEnCours(ByRef s As String, ByVal nom As String)
        Dim rLotEnvoi As DAO.Recordset
        Dim i As Short
        Dim traitement As String
        Dim codeLot As Integer
        Dim numLot As String
        Dim treenode, treeNodeLot, treeNodeFse, treenodeAccepte, treeNodeAttenteTraitement As TreeNode
        Dim montant As Double
        Dim nbResultats As Integer
        Dim i_import As Integer
        Dim l_etatlot As New List(Of ZenveLio.structures_publiques_fse.EtatLot)

        l_etatlot.Add(ZenveLio.structures_publiques_fse.EtatLot.transf_cps_envoi)
        l_etatlot.Add(ZenveLio.structures_publiques_fse.EtatLot.cree)
        l_etatlot.Add(ZenveLio.structures_publiques_fse.EtatLot.acquitte)
        l_etatlot.Add(ZenveLio.structures_publiques_fse.EtatLot.cps_arl)
        l_etatlot.Add(ZenveLio.structures_publiques_fse.EtatLot.traite_manuellement)
        l_etatlot.Add(ZenveLio.structures_publiques_fse.EtatLot.atraiter_manuel)
        nbResultats = 0

        For i = 0 To NbNumAffichage - 1
            numLot = TbNumAffichage(i).NumFacturation
            codeLot = TbNumAffichage(i).NumMedecin
            ' Group nodes are rebuilt for each billing number, so groups of different numbers are
            ' added to plan as separate top-level nodes with the same captions.
            treenode = New TreeNode("à émettre")
            Dim treeNodeReEnvois As TreeNode = New TreeNode("à réémettre")
            Dim treeNodeEnvois As TreeNode = New TreeNode("émis")
            Dim treeNodeReEnvoisRealises As TreeNode = New TreeNode("réémis")
            treeNodeAttenteTraitement = New TreeNode("en attente de traitement de " & ULCase(nom) & " (transitoire)")
            Dim treeNodeAcquittees As TreeNode = New TreeNode("acquité(s)")
            Dim treeNodeRefusees As TreeNode = New TreeNode("refusé")
            Dim treeNodeAtraiter As TreeNode = New TreeNode("à traiter manuellement")
            Dim treeNodeTraiteesParLeMedecin As TreeNode = New TreeNode("traité(s) manuellement")
            Dim treeNodeEnAttente As TreeNode = New TreeNode("en attente")

            ' numLot is passed here before the loop below overwrites it with the display number,
            ' so the query uses the billing number.
            rLotEnvoi = ZenveLio.Interface_entree_cps.getLots(l_etatlot, True, True, "", numLot, "")
            Do Until rLotEnvoi.EOF = True

                traitement = ZenveLio.Interface_entree_cps.getModeLot(rLotEnvoi)
                'lot iris ou demo

                s = ""
                ' Option Compare Text makes these tests case-insensitive, so "t" and "d" match
                ' too. A blank mode gives "Iris", and any other value leaves s empty.
                If Trim(traitement) = "" Then
                    s = s & "Iris"
                End If

                If traitement = "T" Then
                    s = s & "Test"
                End If


                If traitement = "D" Then
                    s = s & "Demo"
                End If

                ' The displayed number is ENV_CODE, "/", then the ARL lot number, falling back to
                ' the DRE ARL lot number when that is null or 0. For example, ENV_CODE 12 with a
                ' null ARL number and a DRE number of 7 shows "12/7".
                If ZenveLio.interface_entree_generale_librairie.NullDonneZero(rLotEnvoi.Fields("ENV_ARL_NO_LOT")) = 0 Then
                    numLot = rLotEnvoi.Fields("ENV_CODE").Value & "/" & ZenveLio.interface_entree_generale_librairie.NullDonneVide(rLotEnvoi.Fields("ENV_ARL_NO_LOT_DRE"))
                Else
                    numLot = rLotEnvoi.Fields("ENV_CODE").Value & "/" & ZenveLio.interface_entree_generale_librairie.NullDonneVide(rLotEnvoi.Fields("ENV_ARL_NO_LOT"))
                End If

                treeNodeLot = New TreeNode(" Lot" & s & ULCase(nom) & " n°" & numLot & " du " & Microsoft.VisualBasic.Compatibility.VB6.Format(rLotEnvoi.Fields("ENV_DATE_ENVOI").Value, "dd/mm/yyyy"))
                treenodeAccepte = Nothing

                ' transf_cps_envoi goes to "à émettre" when NB_TRANS is null or 0, and to "à
                ' réémettre" otherwise. acquitte goes to the transitional group when ENV_ARL_PROV
                ' is True, to "émis" when NB_TRANS is exactly 1, and to "réémis" otherwise.
                ' ar_refus splits on ENV_ACCEPTE. Each lot must match one of these cases for the
                ' Add below to get a group.
                Select Case rLotEnvoi.Fields("ENV_ETAT").Value
                    Case ZenveLio.structures_publiques_fse.EtatLot.E_Inconnu
                        treenodeAccepte = treeNodeEnvois
                    Case ZenveLio.structures_publiques_fse.EtatLot.transf_cps_envoi
                        If ZenveLio.interface_entree_generale_librairie.NullDonneZero(rLotEnvoi.Fields("NB_TRANS")) = 0 Then
                            treenodeAccepte = treenode
                        Else
                            treenodeAccepte = treeNodeReEnvois
                        End If
                    Case ZenveLio.structures_publiques_fse.EtatLot.cps_arl
                        treenodeAccepte = treenode
                    Case ZenveLio.structures_publiques_fse.EtatLot.cree
                        treenodeAccepte = treeNodeEnAttente
                    Case ZenveLio.structures_publiques_fse.EtatLot.acquitte
                        If rLotEnvoi.Fields("ENV_ARL_PROV").Value = True Then
                            treenodeAccepte = treeNodeAttenteTraitement
                        Else
                            If ZenveLio.interface_entree_generale_librairie.NullDonneZero(rLotEnvoi.Fields("NB_TRANS")) = 1 Then
                                treenodeAccepte = treeNodeEnvois
                            Else
                                treenodeAccepte = treeNodeReEnvoisRealises
                            End If

                        End If
                    Case ZenveLio.structures_publiques_fse.EtatLot.ar_refus
                        If CBool(rLotEnvoi.Fields("ENV_ACCEPTE").Value) Then
                            treenodeAccepte = treeNodeAcquittees
                        Else
                            treenodeAccepte = treeNodeRefusees
                        End If
                    Case ZenveLio.structures_publiques_fse.EtatLot.atraiter_manuel
                        treenodeAccepte = treeNodeAtraiter
                    Case ZenveLio.structures_publiques_fse.EtatLot.traite_manuellement
                        treenodeAccepte = treeNodeTraiteesParLeMedecin
                End Select

                ' Nodes.Add returns the index of the new node, which is used to set the Tag on
                ' that same node.
                i_import = treenodeAccepte.Nodes.Add(treeNodeLot)
                treenodeAccepte.Nodes.Item(i_import).Tag = rLotEnvoi.Fields("ENV_CODE").Value
                Dim structure_lecture As New ZenveLio.structures_publiques_fse.optionsSelectionFseStr()
                structure_lecture.numFse = ""
                structure_lecture.numLot = rLotEnvoi.Fields("ENV_CODE").Value
                structure_lecture.numSecSoc = ""
                structure_lecture.nomPatient = ""
                structure_lecture.dateFse = ""
                structure_lecture.pour_praticien = -1
                structure_lecture.modeRechercheLot = 1
                structure_lecture.selectionToutesFse = True
                structure_lecture.selectionSecuriseOuSsVitale = False
                structure_lecture.selectionNonSecuriseOuDegrades = False
                structure_lecture.selectionDesynchronisees = False
                structure_lecture.selectionNonSignees = False
                structure_lecture.selectionSignees = False
                structure_lecture.selectionTransEnCours = False
                structure_lecture.selectionTraitees = False
                structure_lecture.selectionRefusees = False
                'permet de savoir pour qui la fse a été envoyée (auxiliaire ou son titulaire)
                ZenveLio.structures_publiques_fse.rsfse = ZenveLio.Interface_entree_cps.getFeuillesDeSoins(structure_lecture)
                ' Each lot's sheet query replaces the shared rsfse, so any cursor obtained before
                ' it is no longer the current one.
                Do Until ZenveLio.structures_publiques_fse.rsfse.EOF Or ZenveLio.structures_publiques_fse.rsfse.NoMatch
                    s = ""
                    ' Unlike the lot caption, any mode other than T or D, blank included, shows as
                    ' Iris here.
                    Select Case ZenveLio.Interface_entree_cps.getModeFse(ZenveLio.structures_publiques_fse.rsfse)
                        Case "T"
                            s = s & "Test"
                        Case "D"
                            s = s & "Demo"
                        Case Else
                            s = s & "Iris"
                    End Select

                    ' The caption shows the total twice: once as the raw Double and once as the
                    ' text PrixCadre builds for it with the sheet date.
                    montant = ZenveLio.interface_entree_reglement.getMontantTotalFacture(CInt(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value))
                    treeNodeFse = New TreeNode(" " & ULCase(nom) & s & " n°" & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value & "/" & ZenveLio.Interface_entree_cps.getCodeAssocieFse(ZenveLio.structures_publiques_fse.rsfse) & " du " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_DATFSE").Value & " " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_NOMPATIENT").Value & " " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_PRENOMPATIENT").Value & " - " & videsinull(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ACTES_FACTURE")) & " " & montant & " " & PrixCadre(montant, , , ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_DATFSE").Value))
                    i_import = treeNodeLot.Nodes.Add(treeNodeFse)
                    treeNodeLot.Nodes.Item(i_import).Tag = ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value
                    ZenveLio.structures_publiques_fse.rsfse.MoveNext()
                Loop
                nbResultats = nbResultats + 1
                rLotEnvoi.MoveNext()
            Loop
            ' Groups are attached only when they are not empty, and always in this fixed order,
            ' whatever order the lots came in.
            If treenode.Nodes.Count > 0 Then plan.Nodes.Add(treenode)
            If treeNodeReEnvois.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeReEnvois)
            If treeNodeEnvois.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeEnvois)
            If treeNodeReEnvoisRealises.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeReEnvoisRealises)
            If treeNodeAttenteTraitement.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeAttenteTraitement)
            If treeNodeAcquittees.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeAcquittees)
            If treeNodeRefusees.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeRefusees)
            If treeNodeAtraiter.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeAtraiter)
            If treeNodeTraiteesParLeMedecin.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeTraiteesParLeMedecin)
            If treeNodeEnAttente.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeEnAttente)
        Next i
    End Sub

    ''' <summary>
    ''' Replaces the shared rsfse with the signed sheets (selectionSignees only) of practitioner
    ''' identtableprat; affichageFseEnCours and button 4 read the result right after calling it.
    ''' </summary>
    Public Sub refreshListeFse()
        Dim structure_lecture As New ZenveLio.structures_publiques_fse.optionsSelectionFseStr()
        structure_lecture.numFse = ""
        structure_lecture.numLot = ""
        structure_lecture.numSecSoc = ""
        structure_lecture.nomPatient = ""
        structure_lecture.dateFse = ""
        structure_lecture.pour_praticien = Teleservices.structures_publiques_cps.identtableprat
        structure_lecture.modeRechercheLot = 0
        structure_lecture.selectionToutesFse = False
        structure_lecture.selectionSecuriseOuSsVitale = False
        structure_lecture.selectionNonSecuriseOuDegrades = False
        structure_lecture.selectionDesynchronisees = False
        structure_lecture.selectionNonSignees = False
        structure_lecture.selectionSignees = True
        structure_lecture.selectionTransEnCours = False
        structure_lecture.selectionTraitees = False
        structure_lecture.selectionRefusees = False
        ZenveLio.structures_publiques_fse.rsfse = ZenveLio.Interface_entree_cps.getFeuillesDeSoins(structure_lecture)
    End Sub
    ''' <summary>
    ''' Builds up to two sections from one read of the signed sheets. When flgFse is True, the first
    ''' section lists consultations or electronic invoices grouped by SDES_TYPE_FSE; the second,
    ''' titled with nom, groups sheets by transmission state. memPlan receives the plan index of the
    ''' last header added. With no signed sheets, memPlan is set to the last existing index (-1 for
    ''' an empty tree) and nothing is added.
    ''' </summary>
    Sub affichageFseEnCours(ByRef memPlan As Short, ByVal nom As String, flgFse As Boolean)
        Dim texte As String

        Dim i As Short
        Dim codeLot As Integer
        Dim numLot As String
        Dim treeNodeListe As TreeNode
        Dim treeNodeEnAttenteTransmission, treeNodeSansReponse, treeNodeEnAttenteReponseARL, treenodeAtransformerPapier, treenodeTransformeePapier, treeNodeAttenteSecu, treenodeAttenteChargePdt, treeNodeAttenteDeChargePdt As TreeNode
        Dim treenodeEnAttenteReponse, treenodeAccepte, treenodeRejetRsp, treeNodeTransAFaire As TreeNode
        Dim treenodeARefaire As New TreeNode
        Dim treeNodeArchivee As New TreeNode
        Dim montant, montantParFSE As Double '---MONTANT

        flg_Secu = False
        plan.Indent = 20

        refreshListeFse()

        If ZenveLio.structures_publiques_fse.rsfse.EOF Or ZenveLio.structures_publiques_fse.rsfse.BOF Then
            memPlan = plan.Nodes.Count - 1
            Exit Sub
        End If

        If flgFse = True Then
            'creation du noeud Fse
            If FlgVersionAuxiliaire = False Then
                treeNodeListe = New TreeNode("Liste des consultations")
            Else
                treeNodeListe = New TreeNode("Liste des factures électroniques en cours")
            End If
            indexnodeg = plan.Nodes.Add(treeNodeListe)
            memPlan = plan.Nodes.Count - 1
            For i = 0 To NbNumAffichage - 1
                numLot = TbNumAffichage(i).NumFacturation
                If FlgVersionAuxiliaire = False Then
                    treeNodeTransAFaire = New TreeNode(sConsultAttenteReglement)
                Else
                    treeNodeTransAFaire = New TreeNode(sFactureAttenteReglement)
                End If
                treeNodeAttenteSecu = New TreeNode(sFseAttenteSecuReglement)
                treenodeAttenteChargePdt = New TreeNode(sFseAttenteChargePdt)
                treeNodeAttenteDeChargePdt = New TreeNode(sFseAttenteDeChargePdt)

                Do Until ZenveLio.structures_publiques_fse.rsfse.EOF Or ZenveLio.structures_publiques_fse.rsfse.NoMatch
                    ' A "T" sheet shows no amount. When SDES_ETAT_TLA is 1 and the serial stored
                    ' with the sheet differs from what TLA_RecupererNoSerie returns, " (Autre
                    ' TLA)" is appended.
                    If ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value = "T" Then
                        texte = " FSE n°" & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value & " du " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_DATFSE").Value & " pour le patient " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_NOMPATIENT").Value & " " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_PRENOMPATIENT").Value
                        If ZenveLio.Interface_entree_generale_librairie.NullDonneZero(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ETAT_TLA")) = 1 Then
                            ' vérification que le TLa est identique à celui que l’on a, si autre, informer l'assuré
                            If videsinull(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_NO_SERIE_TLA")) <> ZenveLio.interface_entree_Transmission.TLA_RecupererNoSerie() Then
                                texte = texte + " (Autre TLA)"
                            End If
                        End If
                    Else
                        montantParFSE = ZenveLio.interface_entree_reglement.getMontantTotalFacture(CInt(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value))
                        texte = " FSE n°" & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value & " du " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_DATFSE").Value & " pour le patient " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_NOMPATIENT").Value & " " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_PRENOMPATIENT").Value & " - " & PrixCadre(montantParFSE, , , ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_DATFSE").Value)
                    End If
                    treeNodeSansReponse = Nothing
                    ' Types I, S, D and G go to the awaiting-securing group and E to the
                    ' awaiting-payment group. T goes to the load group when SDES_ETAT_TLA is 0 and
                    ' to the unload group when it is 1. Each record must fall in one of these
                    ' cases for the Add below to get a group.
                    Select Case ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value
                        Case "I"
                            treeNodeSansReponse = treeNodeAttenteSecu
                        Case "S"
                            treeNodeSansReponse = treeNodeAttenteSecu
                        Case "T"
                            Select Case ZenveLio.Interface_entree_generale_librairie.NullDonneZero(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ETAT_TLA"))
                                Case 0
                                    treeNodeSansReponse = treenodeAttenteChargePdt
                                Case 1
                                    treeNodeSansReponse = treeNodeAttenteDeChargePdt
                            End Select

                        Case "E" 'multi sesam
                            treeNodeSansReponse = treeNodeTransAFaire

                        Case "D"
                            treeNodeSansReponse = treeNodeAttenteSecu 'Normalement les DRE ne sont pas concernées par cette fonction
                        Case "G"
                            treeNodeSansReponse = treeNodeAttenteSecu 'Normalement les DRE ne sont pas concernées par cette fonction
                        Case Else
                            'on ne traite pas ce cas
                    End Select
                    Dim TreeLigne As TreeNode = New TreeNode(texte)
                    TreeLigne.Tag = ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value
                    treeNodeSansReponse.Nodes.Add(TreeLigne)
                    ZenveLio.structures_publiques_fse.rsfse.MoveNext()
                Loop
                If treeNodeAttenteSecu.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeAttenteSecu)
                If treeNodeTransAFaire.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeTransAFaire)
                If treenodeAttenteChargePdt.Nodes.Count > 0 Then plan.Nodes.Add(treenodeAttenteChargePdt)
                If treeNodeAttenteDeChargePdt.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeAttenteDeChargePdt)

            Next i

            ' Expands the header only when at least one group was added after it. For example, a
            ' header at index 2 with two groups added gives a last index of 4; since 2 differs
            ' from 4, Expand runs.
            If memPlan <> (plan.Nodes.Count - 1) Then plan.Nodes.Item(memPlan).Expand()
        End If

        ' Rewinds the shared rsfse because the consultation section above, when it ran, read it
        ' through to EOF.
        ZenveLio.structures_publiques_fse.rsfse.MoveFirst()
        'creation du noeud Fse
        treeNodeListe = New TreeNode("  Liste des " & ULCase(nom))
        indexnodeg = plan.Nodes.Add(treeNodeListe)
        memPlan = plan.Nodes.Count - 1
        For i = 0 To NbNumAffichage - 1
            numLot = TbNumAffichage(i).NumFacturation
            codeLot = TbNumAffichage(i).NumMedecin
            treeNodeEnAttenteTransmission = New TreeNode(sFseEnAttenteTransmission)
            treeNodeEnAttenteReponseARL = New TreeNode(sFseEnAttenteReponseARL)
            treenodeAccepte = New TreeNode(sFseAccepte)
            treenodeRejetRsp = New TreeNode(sFseRejetRsp)
            treenodeAtransformerPapier = New TreeNode(sFseATransformerPapier)
            treenodeTransformeePapier = New TreeNode(sFseTransformeePapier)
            treeNodeAttenteSecu = New TreeNode(sFseAttenteSecu)
            treenodeARefaire = New TreeNode(sFseARefaire)
            treenodeAttenteChargePdt = New TreeNode(sFseAttenteChargePdt)

            ' The archived group exists only in archive mode. Otherwise it is Nothing, and
            ' annulled sheets with neither manual flag are dropped by the Is Nothing test below.
            treeNodeArchivee = Nothing
            If mode_archive Then treeNodeArchivee = New TreeNode(sFseArchivee)
            Do Until ZenveLio.structures_publiques_fse.rsfse.EOF Or ZenveLio.structures_publiques_fse.rsfse.NoMatch
                treenodeEnAttenteReponse = Nothing
                ' Each sheet is placed by the first matching rule. A T sheet not yet loaded
                ' (SDES_ETAT_TLA 0) goes to the load group. For an annulled sheet: TRAITEMAN gives
                ' transformed to paper, else ATRAITERMAN gives to be transformed, else archived.
                ' For a sheet not annulled: SDES_ARL splits into accepted or RSP rejection; else
                ' SDES_TRANSMISE gives awaiting ARL; else SDES_TRANS_DEMANDEE gives awaiting
                ' transmission. Otherwise a signed type D sheet awaits securing, other signed
                ' sheets await transmission, and unsigned sheets are to redo.
                If (ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value = "T") And (ZenveLio.Interface_entree_generale_librairie.NullDonneZero(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ETAT_TLA")) = 0) Then
                    treenodeEnAttenteReponse = treenodeAttenteChargePdt
                Else
                    If CBool(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ANNULEE").Value) Then
                        If CBool(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TRAITEMAN").Value) Then
                            treenodeEnAttenteReponse = treenodeTransformeePapier
                        Else
                            If CBool(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ATRAITERMAN").Value) Then
                                treenodeEnAttenteReponse = treenodeAtransformerPapier
                            Else
                                treenodeEnAttenteReponse = treeNodeArchivee
                            End If
                        End If
                    Else
                        If CBool(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ARL").Value) Then
                            If CBool(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ACCEPTEE").Value) Then
                                treenodeEnAttenteReponse = treenodeAccepte
                            Else
                                treenodeEnAttenteReponse = treenodeRejetRsp
                            End If
                        Else
                            If CBool(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TRANSMISE").Value) Then
                                treenodeEnAttenteReponse = treeNodeEnAttenteReponseARL
                            Else
                                If CBool(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TRANS_DEMANDEE").Value) Then
                                    treenodeEnAttenteReponse = treeNodeEnAttenteTransmission
                                Else
                                    If CBool(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_FSE_SIGNEE").Value) = True Then 'FSE signee
                                        If ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value = "D" Then
                                            treenodeEnAttenteReponse = treeNodeAttenteSecu
                                        Else
                                            treenodeEnAttenteReponse = treeNodeEnAttenteTransmission
                                        End If
                                    Else
                                        treenodeEnAttenteReponse = treenodeARefaire
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                If Not (treenodeEnAttenteReponse Is Nothing) Then
                    Dim titreRejet As String = ""
                    ' Mode label as in affichageLotEnCours: T gives Test, D gives Demo, and
                    ' anything else gives Iris.
                    Dim mode As String = ZenveLio.Interface_entree_cps.getModeFse(ZenveLio.structures_publiques_fse.rsfse)
                    Select Case mode
                        Case "T"
                            titreRejet = titreRejet & "Test"
                        Case "D"
                            titreRejet = titreRejet & "Demo"
                        Case Else
                            titreRejet = titreRejet & "Iris"
                    End Select
                    montant = ZenveLio.interface_entree_reglement.getMontantTotalFacture(CInt(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value))
                    Dim TreeLigne As TreeNode = New TreeNode(" " & ULCase(nom) & titreRejet & " n°" & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value & (" du " + ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_DATFSE").Value) & " " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_NOMPATIENT").Value & " " & ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_PRENOMPATIENT").Value & " - " & videsinull(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ACTES_FACTURE")) & " " & montant & " " & PrixCadre(montant, , , ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_DATFSE").Value))
                    treenodeEnAttenteReponse.Nodes.Add(TreeLigne)
                    ' The node just added is the last child, so its Tag is set through Count - 1
                    ' to the sheet's SDES_CODE.
                    treenodeEnAttenteReponse.Nodes.Item(treenodeEnAttenteReponse.Nodes.Count - 1).Tag = ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value
                End If
                ZenveLio.structures_publiques_fse.rsfse.MoveNext()
            Loop
            If treeNodeEnAttenteTransmission.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeEnAttenteTransmission)
            If treeNodeEnAttenteReponseARL.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeEnAttenteReponseARL)
            If treenodeAccepte.Nodes.Count > 0 Then plan.Nodes.Add(treenodeAccepte)
            If treenodeRejetRsp.Nodes.Count > 0 Then plan.Nodes.Add(treenodeRejetRsp)
            If treenodeAtransformerPapier.Nodes.Count > 0 Then plan.Nodes.Add(treenodeAtransformerPapier)
            If treenodeTransformeePapier.Nodes.Count > 0 Then plan.Nodes.Add(treenodeTransformeePapier)
            If treeNodeAttenteSecu.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeAttenteSecu)
            If treenodeARefaire.Nodes.Count > 0 Then plan.Nodes.Add(treenodeARefaire)
            If treenodeAttenteChargePdt.Nodes.Count > 0 Then plan.Nodes.Add(treenodeAttenteChargePdt)
            If Not treeNodeArchivee Is Nothing Then
                If treeNodeArchivee.Nodes.Count > 0 Then
                    plan.Nodes.Add(treeNodeArchivee)
                End If
            End If

        Next i

    End Sub

    ''' <summary>
    ''' Adds a received-messages header and, for each billing entry, places the returned messages
    ''' from selectionRetour under groups. Each message is matched to its sheet by numFse through a
    ''' new getFeuillesDeSoins query, which replaces the shared rsfse. A message whose sheet is not
    ''' found is skipped. memPlan receives the header's index.
    ''' </summary>
    Sub afficherMessagesDeService(ByRef memPlan As Short)
        Dim liste As List(Of ZenveLio.structures_publiques_fse.infosRetour)
        Dim treeNodeMess As New TreeNode("  Liste des messages reçus ")
        plan.Nodes.Add(treeNodeMess)
        memPlan = plan.Nodes.Count - 1

        For i = 0 To NbNumAffichage - 1
            Dim treeNodeEnAttenteReponseARL As New TreeNode("Accusé de reception en attente (transitoire)")
            Dim treenodeAccepte As New TreeNode("""Accusé de reception"" acquité(s)")
            Dim treenodeAccusereceptionNonRapproche As New TreeNode("""Accusé de reception"" non rapproché")
            Dim treeNodeNonReceptionReponseARL As New TreeNode("""Accusé de Non Reception"" en attente (transitoire)")
            Dim treenodeNNonReceptionaccepte As New TreeNode("""Accusé de Non Reception"" rapproché(s)")
            Dim treenodeAccusenoNReceptionNonRapproche As New TreeNode("""Accusé de Non Reception"" non rapproché(s)")
            Dim treeNodeServiceReponseARL As New TreeNode("de service en  attente (transitoire)")
            Dim treenodeAccepteservice As New TreeNode("de service rapproché(s)")
            Dim treenodeMsgServiceErreur As New TreeNode("de service en erreur")
            Dim treenodeServiceNonRapproche As New TreeNode("de service non rapproché(s)")
            Dim treenodeAutre As New TreeNode("autre(s)")

            'obtient la liste des ar et msgs reçus avec un numéro de lot   (true par defaut pour les arl )
            liste = ZenveLio.interface_entree_Transmission.selectionRetour(False, False, True, True, True, True, "01/01/1900", "31/12/2999")
            For li = 0 To liste.Count - 1
                Dim structure_lecture As New ZenveLio.structures_publiques_fse.optionsSelectionFseStr()
                structure_lecture.numFse = liste(li).numFse
                structure_lecture.numLot = ""
                structure_lecture.numSecSoc = ""
                structure_lecture.nomPatient = ""
                structure_lecture.dateFse = ""
                structure_lecture.pour_praticien = -1
                structure_lecture.modeRechercheLot = 1
                structure_lecture.selectionToutesFse = True
                structure_lecture.selectionSecuriseOuSsVitale = False
                structure_lecture.selectionNonSecuriseOuDegrades = False
                structure_lecture.selectionDesynchronisees = False
                structure_lecture.selectionNonSignees = False
                structure_lecture.selectionSignees = False
                structure_lecture.selectionTransEnCours = False
                structure_lecture.selectionTraitees = False
                structure_lecture.selectionRefusees = False
                ZenveLio.structures_publiques_fse.rsfse = ZenveLio.Interface_entree_cps.getFeuillesDeSoins(structure_lecture)
                If ZenveLio.structures_publiques_fse.rsfse.EOF Or ZenveLio.structures_publiques_fse.rsfse.BOF Then
                Else
                    Dim treeNodeChoisi As TreeNode = Nothing
                    ' Only a T sheet with SDES_ETAT_TLA 0 selects a group here; for any other
                    ' sheet, treeNodeChoisi stays Nothing when it reaches the Add below.
                    If (ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value = "T") And (ZenveLio.Interface_entree_generale_librairie.NullDonneZero(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ETAT_TLA")) = 0) Then
                        treeNodeChoisi = treeNodeEnAttenteReponseARL
                    End If

                    Dim nom As String = " Message n°" & liste(li).identRetour & " du " & liste(li).dateRetour & " - " & liste(li).nomPatient & " " & liste(li).prenomPatient & " - " & liste(li).remarques
                    Dim treeNodeChoisi2 As TreeNode = New TreeNode(nom)
                    treeNodeChoisi.Nodes.Add(treeNodeChoisi2)
                    ' Tags come from the current FichierSmtp record, which advances one row per
                    ' placed message. FichierSmtp must therefore have been opened by factivate,
                    ' and the tags follow its record order.
                    treeNodeChoisi2.Tag = FichierSmtp.Fields("num").Value
                    treeNodeChoisi.Nodes.Add(nom)
                    FichierSmtp.MoveNext()
                End If
            Next li
            If treeNodeEnAttenteReponseARL.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeEnAttenteReponseARL)
            If treenodeAccepte.Nodes.Count > 0 Then plan.Nodes.Add(treenodeAccepte)
            If treenodeAccusereceptionNonRapproche.Nodes.Count > 0 Then plan.Nodes.Add(treenodeAccusereceptionNonRapproche)
            If treeNodeNonReceptionReponseARL.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeNonReceptionReponseARL)
            If treenodeNNonReceptionaccepte.Nodes.Count > 0 Then plan.Nodes.Add(treenodeNNonReceptionaccepte)
            If treenodeAccusenoNReceptionNonRapproche.Nodes.Count > 0 Then plan.Nodes.Add(treenodeAccusenoNReceptionNonRapproche)

            If treeNodeServiceReponseARL.Nodes.Count > 0 Then plan.Nodes.Add(treeNodeServiceReponseARL)
            If treenodeAccepteservice.Nodes.Count > 0 Then plan.Nodes.Add(treenodeAccepteservice)
            If treenodeMsgServiceErreur.Nodes.Count > 0 Then plan.Nodes.Add(treenodeMsgServiceErreur)
            If treenodeServiceNonRapproche.Nodes.Count > 0 Then plan.Nodes.Add(treenodeServiceNonRapproche)
            If treenodeAutre.Nodes.Count > 0 Then plan.Nodes.Add(treenodeAutre)
        Next

        ' Same expansion rule as in affichageFseEnCours.
        If memPlan <> plan.Nodes.Count - 1 Then plan.Nodes.Item(memPlan).Expand()
    End Sub

    Sub afficherRsp(ByRef memPlan As Short, ByVal nom As String)
        Dim i As Short
        Dim codeLot As Integer
        Dim numLot As String
        Dim titre As String
        Dim treenodeFacEnErreur As TreeNode
        Dim treeNodeAvecRejet, treenodefseEnErreur, treenodedreEnErreur, treeNodeSansReponseRspPapier As TreeNode

        titre = "  Liste des Rsp" & ULCase(nom)

        ' plan.Nodes.Add with a string returns the new TreeNode, kept in treenodeFacEnErreur;
        ' memPlan then takes this header's index.
        treenodeFacEnErreur = plan.Nodes.Add(titre)
        memPlan = plan.Nodes.Count - 1
        For i = 0 To NbNumAffichage - 1
            numLot = TbNumAffichage(i).NumFacturation
            codeLot = TbNumAffichage(i).NumMedecin
            treeNodeAvecRejet = New TreeNode("avec " & ULCase(nom))
            treeNodeSansReponseRspPapier = New TreeNode("pour les feuilles de soins papier (non transferables en comptabilité )")
            treeNodeAvecRejet = New TreeNode("avec Rejet")

            treenodefseEnErreur = New TreeNode(sFseEnErreur)
            treenodedreEnErreur = New TreeNode(sFseEnErreur)
            'obtient la liste des ar et msgs reçus avec un numéro de lot   (true par defaut pour les arl )
            Dim liste As List(Of ZenveLio.structures_publiques_fse.infosRetour) = ZenveLio.interface_entree_Transmission.selectionRetour(False, False, True, True, True, True, "01/01/1900", "31/12/2999")

            For li = 0 To liste.Count - 1
            Next li

        Next i
        If memPlan <> plan.Nodes.Count - 1 Then plan.Nodes.Item(memPlan).Expand()
    End Sub


    ''' <summary>
    ''' Adds the anomalies header for nom and sets memPlan to its index. TraitementBouton calls it
    ''' with "fse" and then "dre" during its two passes, so button 5 shows two headers.
    ''' </summary>
    Sub afficherAnomalies(ByRef memPlan As Short, ByVal nom As String)

        plan.Nodes.Add("  Anomalies " & ULCase(nom) & " à traiter manuellement ")

        memPlan = plan.Nodes.Count - 1
        Dim treenodeAReconstituer, treenodeManuel, treenodeEnErreurPapier, treenodeAvecRejetRsp As TreeNode
        For i = 0 To NbNumAffichage - 1
            Dim numLot As String = TbNumAffichage(i).NumFacturation
            Dim codeLot As Integer = TbNumAffichage(i).NumMedecin
            treenodeAReconstituer = New TreeNode("à reconstituer ou à traiter manuellement")
            treenodeManuel = New TreeNode("à traiter manuellement")
            treenodeEnErreurPapier = New TreeNode("à transformer en Feuille de Soins Papier")
            treenodeAvecRejetRsp = New TreeNode("avec rejet RSP")
        Next i
        If memPlan <> plan.Nodes.Count - 1 Then plan.Nodes.Item(memPlan).Expand()
    End Sub

    ''' <summary>
    ''' Signs each desynchronized sheet (selection with pour_praticien -1) one at a time through
    ''' SignerFSEUnique. The selection is the same as testSecurisation's, so the sheets that made
    ''' factivate show button 13 are the ones signed here.
    ''' </summary>
    Sub signerFseEnAttenteSignature()
        'sequence de signature des fse desynchronisees
        Dim structure_lecture As New ZenveLio.structures_publiques_fse.optionsSelectionFseStr()
        structure_lecture.numFse = ""
        structure_lecture.numLot = ""
        structure_lecture.numSecSoc = ""
        structure_lecture.nomPatient = ""
        structure_lecture.dateFse = ""
        structure_lecture.pour_praticien = -1
        structure_lecture.modeRechercheLot = 0
        structure_lecture.selectionToutesFse = False
        structure_lecture.selectionSecuriseOuSsVitale = False
        structure_lecture.selectionNonSecuriseOuDegrades = False
        structure_lecture.selectionDesynchronisees = True
        structure_lecture.selectionNonSignees = False
        structure_lecture.selectionSignees = False
        structure_lecture.selectionTransEnCours = False
        structure_lecture.selectionTraitees = False
        structure_lecture.selectionRefusees = False
        ZenveLio.structures_publiques_fse.rsfse = ZenveLio.Interface_entree_cps.getFeuillesDeSoins(structure_lecture)
        Do Until ZenveLio.structures_publiques_fse.rsfse.EOF Or ZenveLio.structures_publiques_fse.rsfse.NoMatch
            ZenveLio.interface_entree_Transmission.SignerFSEUnique(CInt(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value), False)
            ZenveLio.structures_publiques_fse.rsfse.MoveNext()
        Loop

    End Sub

    ''' <summary>
    ''' Runs one button action for the FSE pass (flgFse True) or the DRE pass. Actions 1, 2, 3, 4,
    ''' 6, 7, 10, 11 and 13 do nothing on the DRE pass, while 5 and 12 run on both. Index 0, 8 and 9
    ''' and any other value go to Case Else. The Finally clears the tree selection and closes the
    ''' three clones on every way out of the Try, including Exit Sub.
    ''' </summary>
    Private Sub TraitementBouton(ByRef Index As Short, ByRef flgFse As Boolean)
        Dim s As String
        Dim reponse1 As Boolean
        Dim reglement As Boolean
        Dim rconsult As DAO.Recordset = Nothing
        Dim rImpaye As DAO.Recordset = Nothing
        Dim rPatient As DAO.Recordset = Nothing
        Dim path As String
        Dim cpt As Short
        Dim frmLotEnvoi As ZenveLio.OutBox = Nothing
        Dim frmLotRecu As ZenveLio.SignFSE = Nothing

        ' Returns before the Try when tbPatient is not set, so no clone is opened and the current
        ' selection is kept.
        If tbPatient Is Nothing Then Exit Sub
        Try
            Call OuvertureTableClone(rconsult, consult)
            Call OuvertureTableClone(rImpaye, impaye)
            Call OuvertureTableClone(rPatient, tbPatient)
            If flgFse Then
                path = "fse"
            Else
                path = "dre"
            End If
            BEffaceFacture.Visible = Not FlgVersionPrescripteur

            Select Case Index
                Case 1
                    If flgFse Then
                        frmLotEnvoi = New ZenveLio.OutBox
                        frmLotEnvoi.ShowDialog()
                        frmLotEnvoi = Nothing
                    End If
                Case 2
                    If flgFse Then
                        frmLotRecu = New ZenveLio.SignFSE
                        frmLotRecu.ShowDialog()
                        frmLotRecu = Nothing
                    End If
                Case 3 'Cloture FSE
                    If flgFse = False Then Exit Sub

                    ' The purge of library data older than 365 days runs only after both
                    ' confirmations. The completion message and the compaction offer below are
                    ' shown even when the second question was answered No.
                    If (MsgBox("Confirmez vous la suppression des fichiers, lots, RSP, ARL FSE et DRE créés depuis plus de 365 jours ?", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Suppression de documents") = MsgBoxResult.Yes) Then

                        Dim sOK As Integer
                        Dim sErr As Integer

                        TMessage.Text = "Teltarex supprime les données Sésam Vitale de plus de 365 jours ...." 'Purge de la base
                        lmessage.Visible = True

                        If MsgBox("Avez-vous bien fermé Teltarex sur tous les postes du réseau ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                            ZenveLio.Interface_entree_librairie.purger(ZenveLio.structures_publiques_librairie.PURGEAUTO_TYPE.PURGER_SESAM_VITALE, ZenveLio.structures_publiques_librairie.PURGEAUTO_DUREE.DUREE_365jours, sOK, sErr)
                        End If

                        If MsgBox("SUPPRESSION TERMINEE !" & vbCrLf & vbCrLf & "Voulez-vous faire un compactage de votre base patients afin de l'optimiser ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Dim verifier_disque As Boolean = False
                            ' On failure, a True verifier_disque takes the branch that logs where
                            ' the tmp.mdb copy is and ends the program; False takes the branch
                            ' that logs a failed copy and carries on.
                            If ZenveLio.Interface_entree_librairie.compacterBaseDeDonnees(verifier_disque) Then
                                MsgBox("La base de données de télétransmission a été compactée.")
                            Else
                                If verifier_disque = True Then
                                    ZenveLio.interface_entree_generale_librairie.Log("ERREUR : Erreur pendant le compactage")
                                    ZenveLio.interface_entree_generale_librairie.Log("Il faut copier le fichier " & ZenveLio.interface_entree_generale_librairie.GetWindowsTempDir() & "tmp.mdb sous " & ZenveLio.accesbd32.baseenvoi)

                                    ' The End statement stops the program at once, so the Finally
                                    ' of this method does not run on that path.
                                    MsgBox("Erreur " & Err.Number & " (" & ErrorToString() & ")" & vbCrLf & vbCrLf & "Une erreur s'est produite pendant le compactage de la base de données TransCAM." & vbCrLf & "TransCAM ne pourra sans doute pas fonctionner correctement." & vbCrLf & "Une copie de votre base de données après la purge et avant compactage a été effectuée dans le fichier " & ZenveLio.interface_entree_generale_librairie.GetWindowsTempDir() & "tmp.mdb" & vbCrLf & vbCrLf & "Contactez le support technique TransCAM...", MsgBoxStyle.Critical, "TransCAM")
                                    End

                                Else
                                    ZenveLio.interface_entree_generale_librairie.Log("ERREUR : impossible de copier la base sous " & ZenveLio.interface_entree_generale_librairie.GetWindowsTempDir() & "tmp.mdb")

                                    MsgBox("Erreur " & Err.Number & " (" & ErrorToString() & ")" & vbCrLf & vbCrLf & "Une erreur s'est produite avant le compactage de la base de données TransCAM." & vbCrLf & "Cette erreur a peut-être été provoquée par un manque de place sur le disque dur C:" & vbCrLf & vbCrLf & "Votre base de donnée n'a pas été compactée mais vous pouvez utiliser TransCAM normalement...", MsgBoxStyle.Critical, "TransCAM")
                                End If
                            End If
                        End If

                    End If

                Case 4
                    'creer les lots
                    If flgFse = False Then Exit Sub
                    TMessage.Text = "Teltarex crée les lots . . ." 'message du chargement
                    lmessage.Visible = True
                    lmessage.Refresh()
                    Dim isFseSignee As Boolean = False
                    ' refreshListeFse reloads the signed sheets of the current practitioner into
                    ' rsfse before the library's miseAJourTransEnCours, and the loop below edits
                    ' those rows in place.
                    refreshListeFse()
                    ZenveLio.interface_entree_Transmission.miseAJourTransEnCours()
                    If ZenveLio.structures_publiques_fse.rsfse.EOF = False Then

                        ZenveLio.structures_publiques_fse.rsfse.MoveFirst()
                        Do Until ZenveLio.structures_publiques_fse.rsfse.EOF = True
                            'signature des fses
                            If (ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_FSE_SIGNEE").Value <> 0 And (ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value = "E" Or ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value = "I" Or ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value = "S" Or ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TYPE_FSE").Value = "G") And (Not ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ANNULEE").Value)) Then
                                If ZenveLio.structures_publiques_librairie.interface_librairie.fseValidePourTransmission(CInt(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value)) Then
                                    ZenveLio.structures_publiques_fse.rsfse.Edit()
                                    ' When acteDePlusDe2AnsEtDemis returns True, the sheet is
                                    ' annulled, marked not accepted and flagged for manual
                                    ' handling. affichageFseEnCours then files it under "à
                                    ' transformer en Feuille de Soins Papier" unless
                                    ' SDES_TRAITEMAN is already set. Any other candidate is marked
                                    ' as in transmission and makes the PIN prompt below run.
                                    If ZenveLio.SignFSE.acteDePlusDe2AnsEtDemis(CInt(ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_CODE").Value)) Then
                                        ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ANNULEE").Value = True
                                        ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ACCEPTEE").Value = False
                                        ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_ATRAITERMAN").Value = True
                                    Else
                                        ZenveLio.structures_publiques_fse.rsfse.Fields("SDES_TRANS_EN_COURS").Value = True
                                        isFseSignee = True
                                    End If
                                    ZenveLio.structures_publiques_fse.rsfse.Update(1, False)
                                End If
                            End If
                            ZenveLio.structures_publiques_fse.rsfse.MoveNext()
                        Loop

                        If isFseSignee Then
                            Application.DoEvents()
                            ' The PIN dialog gets its request through tampon(0) True and tampon(1)
                            ' "CPS", and the code is read back from tampon(0). Chr(0) there means
                            ' no code: the action ends without sending, and the Finally still
                            ' closes the clones.
                            tampon(0) = True
                            tampon(1) = "CPS"
                            frmcodecps.ShowDialog()
                            frmcodecps = Nothing
                            Application.DoEvents()
                            ZenveLio.Declarat.codepinFSE = tampon(0)
                            If ZenveLio.Declarat.codepinFSE = Chr(0) Then
                                System.Windows.Forms.Cursor.Current = Cursors.Default
                                Exit Sub
                            End If
                            'creer les lots (fses et consult) non envoyés avec le droit de creer les lots pour le medecin companion de l'auxiliaire
                            s = "SELECT DISTINCTROW * FROM stockage_DES LEFT JOIN stockage_FSE ON stockage_DES.SDES_CODE = stockage_FSE.SFSE_CODE_STOCK Where (((stockage_DES.SDES_NO_LOT) = 0) And ((stockage_DES.SDES_TRANS_EN_COURS) = Yes) And ((stockage_FSE.SFSE_SIGNEE) = Yes)) ORDER BY stockage_DES.SDES_REGROUP_LOT, SDES_ANCIEN_NO_LOT, stockage_DES.SDES_CODE;"
                            Dim rdreEnCours As DAO.Recordset = ZenveLio.accesbd32.bdd.OpenRecordset(s, DAO.RecordsetTypeEnum.dbOpenDynaset)
                            reglement = ZenveLio.interface_entree_Transmission.EnvoyerFSE(rdreEnCours)
                            If Not reglement Then
                                Exit Select
                            End If
                        End If
                    End If
                    ' With flg_demo set, no transmission takes place, even when lots were created
                    ' above.
                    If flg_demo Then
                        MsgBox("Vous êtes en mode démonstration, pas de connexion vers le centre !", MsgBoxStyle.Exclamation)
                        Exit Select
                    End If
                    ' texte is cleared before Transmission, so affiche_message_rejet scans only
                    ' what texte holds afterwards for "rejet SMTP".
                    texte.Text = ""
                    reponse1 = False
                    ZenveLio.interface_entree_Transmission.Transmission(True)
                    s = texte.Text
                    affiche_message_rejet(s)
                Case 5
                    ' cpt only receives afficherAnomalies' memPlan; it is not read afterwards.
                    afficherAnomalies(cpt, path)
                Case 6
                    If flgFse = False Then Exit Sub

                    If ecranGestionFSE Is Nothing Then ecranGestionFSE = New ZenveLio.gestionFSE
                    If ecranGestionFSE.Visible Then
                        ecranGestionFSE.BringToFront()
                    Else
                        Microsoft.VisualBasic.Compatibility.VB6.ShowForm(ecranGestionFSE, 1, Me)
                    End If
                Case 7 'Tableau de suivi des Tiers Payant
                    If flgFse = False Then Exit Sub
                    Dim ecranTableauSuvi As New ZenveLio.ftableausuivitierspayants
                    ecranTableauSuvi.enchargement = True
                    ecranTableauSuvi.ShowDialog()
                    ecranTableauSuvi = Nothing
                Case 10
                    If flgFse = False Then Exit Sub

                    Dim ecranMessages As New ZenveLio.ErreursTrans
                    ecranMessages.ShowDialog()
                    ecranMessages = Nothing

                Case 11
                    If flgFse = False Then Exit Sub

                    ' Toggles archive mode and the button caption. The date panel SSDates is
                    ' placed so its bottom meets the top of texte (the twips round trip gives
                    ' texte.Top minus SSDates.Height). The range defaults to the first of January
                    ' of the current year through today. Archive mode changes the tree only the
                    ' next time affichageFseEnCours runs.
                    If mode_archive = False Then
                        _bouton_11.ForeColor = System.Drawing.Color.Blue
                        _bouton_11.Text = "Masquer les archives"
                        mode_archive = True
                        With SSDates
                            .Top = (Teleservices.ImprimanteUtil._TwipsToPixelsY(Teleservices.ImprimanteUtil._PixelsToTwipsY(texte.Top) - Teleservices.ImprimanteUtil._PixelsToTwipsY(.Height)))
                            .Visible = True
                        End With

                        tdate(2).Text = "01/01/" & Microsoft.VisualBasic.Compatibility.VB6.Format(Today, "yyyy")
                        tdate(3).Text = Microsoft.VisualBasic.Compatibility.VB6.Format(Today, "dd/mm/yyyy")
                        tdate(2).Focus()
                    Else
                        _bouton_11.ForeColor = System.Drawing.Color.Black
                        _bouton_11.Text = "Afficher les archives"
                        mode_archive = False
                        SSDates.Visible = False
                        tdate(2).Text = ""
                        tdate(3).Text = ""

                    End If
                Case 12
                    ' Both passes rebuild the slip, so the DRE pass's text replaces the FSE pass's
                    ' text in texte.
                    Me.Cursor = Cursors.WaitCursor
                    texte.Text = Affiche_Bordereau()
                    Me.Cursor = Cursors.Default
                Case 13
                    If flgFse = False Then Exit Sub
                    ' Signs the desynchronized sheets and hides button 13, which factivate showed
                    ' because of them.
                    signerFseEnAttenteSignature()
                    _bouton_13.Visible = False
                Case Else
                    ' Unhandled indexes, including 0, 8 and 9, are reported to gestion_arret with
                    ' the active form's name, but only if a form is active.
                    If Not Form.ActiveForm Is Nothing Then
                        gestion_arret(Form.ActiveForm.Name, "bouton_click", CStr(Index))
                    End If
            End Select
        Finally
            plan.SelectedNode = Nothing
            rconsult.Close()
            rconsult = Nothing
            rImpaye.Close()
            rImpaye = Nothing
            rPatient.Close()
            rPatient = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Single handler for _bouton_0 to _bouton_13, wired in Load and also called directly with a
    ''' button to replay its action. It clears texte and plan once, then runs the FSE pass followed
    ''' by the DRE pass, so both passes add to the same tree. The cursor in place before the click
    ''' is restored at the end.
    ''' </summary>
    Private Sub bouton_Click(ByVal Sender As Object, ByVal eventArgs As EventArgs)
        Dim Index As Short = bascommun_frm.getindex(Sender)
        Dim cur As System.Windows.Forms.Cursor

        cur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        SSAnomalie.Visible = False
        MajDateEtHeureJour()

        texte.Text = ""
        plan.Nodes.Clear()

        TraitementBouton(Index, True)
        TraitementBouton(Index, False)

        lmessage.Visible = False
        lmessage.Refresh()

        System.Windows.Forms.Cursor.Current = cur

    End Sub

    Public Sub frmcompta_fse_Activated(eventSender As Object, eventArgs As EventArgs) Handles Me.Activated

    End Sub

    Public Sub frmcompta_fse_Deactivate(eventSender As Object, eventArgs As EventArgs) Handles Me.Deactivate
        Call AjouteJournal("frmcompta_fse_Deactivate", True)
        FinFormDeactivate(Me, FrmMdi.menu_vide.Name)
        InitTablesEtMedecin(False)
        ' Any loss of activation closes this screen, after the tables and the doctor have been
        ' reloaded. Switching to another window therefore ends it. The close is posted: Mono also
        ' raises Deactivate while this screen is being closed (Retour à l'accueil closes it), and a
        ' second Close inside that one breaks its MDI window and the whole program.
        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
    End Sub

    Private Sub frmcompta_fse_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
    End Sub

    ''' <summary>
    ''' Wires the fourteen numbered buttons to bouton_Click here rather than with Handles, then runs
    ''' DebutFormLoad and loads this form's printer settings under its Name.
    ''' </summary>
    Public Sub frmcompta_fse_Load(eventSender As Object, eventArgs As EventArgs) Handles Me.Load

        Call AjouteJournal("debut form load cpt fse", True) 'trace juste avant sinon ca buggue
        AddHandler _bouton_0.Click, AddressOf bouton_Click
        AddHandler _bouton_1.Click, AddressOf bouton_Click
        AddHandler _bouton_2.Click, AddressOf bouton_Click
        AddHandler _bouton_3.Click, AddressOf bouton_Click
        AddHandler _bouton_4.Click, AddressOf bouton_Click
        AddHandler _bouton_5.Click, AddressOf bouton_Click
        AddHandler _bouton_6.Click, AddressOf bouton_Click
        AddHandler _bouton_7.Click, AddressOf bouton_Click
        AddHandler _bouton_8.Click, AddressOf bouton_Click
        AddHandler _bouton_9.Click, AddressOf bouton_Click
        AddHandler _bouton_10.Click, AddressOf bouton_Click
        AddHandler _bouton_11.Click, AddressOf bouton_Click
        AddHandler _bouton_12.Click, AddressOf bouton_Click
        AddHandler _bouton_13.Click, AddressOf bouton_Click
        DebutFormLoad(Me, False) 'False = flgtoujours en mode non visible

        InitImprimante(Imprimante, Me.Name)

        Call AjouteJournal("fin form load cpt fse", True) 'trace juste avant sinon ca buggue
    End Sub

    ''' <summary>
    ''' Prints the text of texte on its own Printer. The second FontChangeSize overrides the first,
    ''' so the output is always 8 pt in texte's font name.
    ''' </summary>
    Private Sub imprime_Click(eventSender As Object, eventArgs As EventArgs) Handles imprime.Click
        Dim Printer As New Printer
        If InitPrinter(Printer, Imprimante) = False Then Exit Sub
        Printer.Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeName(Printer.Font, texte.Font.Name)
        Printer.Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeSize(Printer.Font, texte.Font.SizeInPoints)
        Printer.Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeSize(Printer.Font, 8)
        Printer.Print(texte.Text)
        Printer.EndDoc()
    End Sub

    Private Sub lmedecin_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles lmedecin.SelectedIndexChanged

    End Sub

    Private Sub t_aide_LostFocus()
        t_aide.Visible = False
    End Sub

    ''' <summary>
    ''' Keeps the value the date field had on entry in its Tag.
    ''' </summary>
    Private Sub tdate_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles tdate.Enter
        Dim Index As Short = tdate.GetIndex(eventSender)
        tdate(Index).Tag = tdate(Index).Text

    End Sub

    ''' <summary>
    ''' Passes the field to date_lostfocus when focus leaves it.
    ''' </summary>
    Private Sub tdate_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles tdate.Leave
        Dim Index As Short = tdate.GetIndex(eventSender)
        date_lostfocus(tdate(Index), True, Nothing, Nothing)
    End Sub

    Public Sub termine_Click(eventSender As Object, eventArgs As EventArgs) Handles termine.Click
        appel_frm_menu(98, False)
    End Sub

    ''' <summary>
    ''' Returns the text of top-level node iNumElement when the tree has any node, and "" when it is
    ''' empty. The loop exits on its first pass if plan has nodes; with an empty tree it runs down
    ''' to -1. For example, iNumElement 3 with 5 nodes gives node 3's text, and with 0 nodes i ends
    ''' at -1 and the result is "". iNumElement must be below plan.Nodes.Count.
    ''' </summary>
    Private Function RepElement(ByRef iNumElement As Short) As String

        Dim i As Short

        RepElement = ""
        For i = iNumElement To 0 Step -1
            If plan.Nodes.Count > 0 Then
                Exit For
            End If
        Next i

        If i >= 0 Then
            RepElement = plan.Nodes.Item(i).Text
        Else
            RepElement = ""
        End If

    End Function


    ''' <summary>
    ''' CompareMethod.Text makes the search case-insensitive, so "REJET SMTP" also triggers the
    ''' warning.
    ''' </summary>
    Private Sub affiche_message_rejet(ByRef sDiag As String)
        If InStr(1, sDiag, "rejet SMTP", CompareMethod.Text) > 0 Then MsgBox("Attention, vous avez reçu des rejets de factures électroniques", MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Rebuilds one FSE or DRE lot. For the listed code_arl values, the sheet named in libelle_arl
    ''' is first moved to paper. The lot's remaining members are then collected into tabdre, and the
    ''' lot gets a dated comment.
    ''' </summary>
    Private Sub LotFseDreReconstitue(ByRef flg_fse As Boolean, ByRef f1 As Form)
        'Sub pour reconstituer les lots en cas de plantage
        'Utilisé lorsqu'il y a une ème consult pour une même Fse ou Dre
        Dim NumLot As Integer
        Dim numFse As Integer
        Dim tabdre() As Integer
        Dim PosCar As Short
        Dim rLot As DAO.Recordset = Nothing
        Dim rFse As DAO.Recordset = Nothing
        Dim n_med_ref As Integer
        Dim typ_lot As String
        Dim NumFacture As New SsvNumFactureAffichage
        Dim NumLotTmp As String = ""

        If flg_fse Then
            Call OuvertureTableClone(rLot, LotFse)
            Call OuvertureTableClone(rFse, BasCommun.rFse)
            typ_lot = "FSE"
        Else
            Call OuvertureTableClone(rLot, LotDre)
            Call OuvertureTableClone(rFse, rDre)
            typ_lot = "DRE"
        End If

        ' Index is the node's position among its siblings, not its Tag, so which lot is chosen
        ' depends on the tree layout.
        NumLot = plan.SelectedNode.Index
        If SelEnrTb(NumLot, rLot, IdErreurSelEnrTbMessageEtEnr0, NumLotTmp) Then

            Select Case rLot.Fields("code_arl").Value
                Case "1002", "2004", "3002", "2007", "3002", "2005", "2006"
                    On Error Resume Next
                    ' The sheet number is the text before the first "=": "153=xyz" gives PosCar 4
                    ' and numFse 153. Without "=", PosCar is 0 and Left gets a length of -1, which
                    ' raises an error that Resume Next passes over, so numFse stays 0.
                    PosCar = InStr(rLot.Fields("libelle_arl").Value, "=", CompareMethod.Text)
                    numFse = CInt(Val(Strings.Left(rLot.Fields("libelle_arl").Value, PosCar - 1)))
                    On Error GoTo 0
                    IndexEnr(rFse, "num_lot")
                    SeekEnr(rFse, "=", rLot.Fields("num").Value)
                    ' Only this lot's records are scanned: the loop stops at the first record
                    ' whose num_lot differs, relying on the num_lot index to keep the lot's
                    ' records together.
                    Do Until rFse.EOF = True Or rFse.NoMatch = True
                        If rFse.Fields("num_lot").Value <> rLot.Fields("num").Value Then Exit Do
                        If rFse.Fields("num").Value = numFse Then
                            Call PassageFseDreEnPapier(rFse, "Passage " & typ_lot & " en mode papier", flg_fse, Imprimante)
                            Exit Do
                        End If
                        rFse.MoveNext()
                    Loop
            End Select

            ' Seeks again because the paper pass moved the cursor. The sheet passed to paper now
            ' has num_lot 0, so it is no longer collected.
            IndexEnr(rFse, "num_lot")
            SeekEnr(rFse, "=", rLot.Fields("num").Value)
            ' tabdre starts with one unused slot 0 and gains one slot per member, so UBound equals
            ' the number of members; for example, 3 members give UBound 3.
            ReDim tabdre(0)
            Do Until rFse.EOF = True Or rFse.NoMatch = True
                If rFse.Fields("num_lot").Value <> rLot.Fields("num").Value Then Exit Do
                ReDim Preserve tabdre(UBound(tabdre) + 1)
                tabdre(UBound(tabdre)) = rFse.Fields("num").Value
                rFse.MoveNext()
            Loop

            EditEnr(rLot)
            rLot.Fields("commentaire").Value = rLot.Fields("commentaire").Value + sDateJourHeure + " - " + "lot reconstitué" + CrLf
            Call UpdateEnr(rLot)

            ' With at least one member left, the billing number of the lot and those of its
            ' titular doctor (found through CalculNumMedecinTitulaire) are loaded into NumFacture.
            If UBound(tabdre) > 0 Then
                With NumFacture
                    .NumFacturation = rLot.Fields("num_id_facture").Value
                    .NumMedecin = rLot.Fields("num_medecin").Value
                    n_med_ref = CalculNumMedecinTitulaire(.NumMedecin)
                    SelEnrTb(n_med_ref, tbMedecin, IdErreurSelEnrTbMessageEtEnr0, "")
                    .NumFacturationTitulaire = tbMedecin.Fields("numIdFacture").Value
                    .RaisonSocialeTitulaire = tbMedecin.Fields("Raisonsociale").Value
                End With
            End If
        End If
        ' Both clones are closed whether or not the lot was found.
        rLot.Close()
        rLot = Nothing
        rFse.Close()
        rFse = Nothing

    End Sub

    ''' <summary>
    ''' Builds the header of the transmission slip with the current doctor's name and billing number
    ''' and returns it for texte. An error jumps to the label and shows the message; the function
    ''' then returns Nothing, which texte shows as empty.
    ''' </summary>
    Private Function Affiche_Bordereau() As String

        On Error GoTo err_affiche_bordereau_transmission

        Dim mm As Short
        Dim s As String

        s = "¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤" & BasChaine.CrLf
        s = s & "¤ BORDEREAU DE TRANSMISSION DU " & sDateJour & " : " & Medecin.nom & " " & Medecin.prenom & " (n°" & Medecin.NumIdFacture & ")" & BasChaine.CrLf
        s = s & "¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤¤" & BasChaine.CrLf & BasChaine.CrLf

        Dim numat As String
        Dim numMed As Short
        Dim an As String = CStr(Microsoft.VisualBasic.DateAndTime.Day(CDate(sDateJour)))
        Dim mois As String = CStr(Microsoft.VisualBasic.DateAndTime.Month(CDate(sDateJour)))
        Dim as1 As String = CStr(Microsoft.VisualBasic.DateAndTime.Year(CDate(sDateJour)))
        For mm = 0 To CShort(NbNumAffichage - 1)
            numat = TbNumAffichage(mm).NumFacturation
            numMed = CShort(TbNumAffichage(mm).NumMedecin)
        Next mm
        Return s

err_affiche_bordereau_transmission:
        MsgBox(CStr(Err.Number) & " : " & Err.Description, MsgBoxStyle.Exclamation, "Affiche_Bordereau")

    End Function

    Private Sub plan_AfterCollapse(sender As Object, e As TreeViewEventArgs) Handles plan.AfterCollapse
    End Sub

    Private Sub plan_AfterExpand(sender As Object, e As TreeViewEventArgs) Handles plan.AfterExpand
    End Sub

    Private Sub plan_Click(sender As Object, ez As EventArgs) Handles plan.Click
    End Sub

    Private Sub plan_DoubleClick(sender As Object, e As EventArgs) Handles plan.DoubleClick
    End Sub

    Private Sub plan_KeyDown(sender As Object, e As KeyEventArgs) Handles plan.KeyDown
        If e.KeyCode = Keys.Delete Then
        End If
    End Sub

    ''' <summary>
    ''' Returns True when at least one desynchronized sheet exists, using the same selection as
    ''' signerFseEnAttenteSignature. As a side effect, the shared rsfse is replaced by that
    ''' selection.
    ''' </summary>
    Function testSecurisation() As Boolean
        Dim structure_lecture As New ZenveLio.structures_publiques_fse.optionsSelectionFseStr()
        structure_lecture.numFse = ""
        structure_lecture.numLot = ""
        structure_lecture.numSecSoc = ""
        structure_lecture.nomPatient = ""
        structure_lecture.dateFse = ""
        structure_lecture.pour_praticien = -1
        structure_lecture.modeRechercheLot = 0
        structure_lecture.selectionToutesFse = False
        structure_lecture.selectionSecuriseOuSsVitale = False
        structure_lecture.selectionNonSecuriseOuDegrades = False
        structure_lecture.selectionDesynchronisees = True
        structure_lecture.selectionNonSignees = False
        structure_lecture.selectionSignees = False
        structure_lecture.selectionTransEnCours = False
        structure_lecture.selectionTraitees = False
        structure_lecture.selectionRefusees = False
        ZenveLio.structures_publiques_fse.rsfse = ZenveLio.Interface_entree_cps.getFeuillesDeSoins(structure_lecture)

        If ZenveLio.structures_publiques_fse.rsfse.EOF Or ZenveLio.structures_publiques_fse.rsfse.NoMatch Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns False, so factivate keeps button 5 hidden and does not open the anomalies view.
    ''' </summary>
    Function testAnomalie() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Prepares the screen: it opens the DAO tables, sets button availability, reloads the billing
    ''' number tables, warns about desynchronized sheets, registers the form with FrmMdi and applies
    ''' the command in tampon(0). The number tables must be loaded here because each tree routine
    ''' and Affiche_Bordereau loop over TbNumAffichage.
    ''' </summary>
    Public Sub factivate()

        Call AjouteJournal("debut factivate cpt fse", True)
        DebutFormActivate(Me)

        tdate(0).Text = sDateJour 'initialisation des dates pour le menu d'impression
        tdate(1).Text = sDateJour

        Call AjouteJournal("OuvertureTable cpt fse", True)
        OuvertureTable(db_pat, LotFse, "lot_fse_data", 0, False, "")
        OuvertureTable(db_pat, LotDre, "lot_dre_data", 0, False, "")
        OuvertureTable(db_pat, FichierFse, "fichier_fse_data", 0, False, "")
        OuvertureTable(db_pat, FichierDre, "fichier_dre_data", 0, False, "")
        OuvertureTable(db_pat, FichierArlFse, "fichier_arl_fse_data", 0, False, "")
        OuvertureTable(db_pat, FichierArlDre, "fichier_arl_dre_data", 0, False, "")
        OuvertureTable(db_pat, ArlFse, "arl_fse_data", 0, False, "")
        OuvertureTable(db_pat, ArlDre, "arl_dre_data", 0, False, "")
        OuvertureTable(db_pat, Hprim, "hprim_data", 0, False, "")
        OuvertureTable(db_pat, FichierRspFse, "fichier_rsp_fse_data", 0, False, "")
        OuvertureTable(db_pat, RspFse, "rsp_fse_data", 0, False, "")
        OuvertureTable(db_pat, FichierRspDre, "fichier_rsp_dre_data", 0, False, "")
        OuvertureTable(db_pat, RspDre, "rsp_dre_data", 0, False, "")
        OuvertureTable(db_pat, FichierSmtp, "smtp_data", 0, False, "")
        Call AjouteJournal("fin OuvertureTable cpt fse", True)


        ' flg_sherpa or FlgDev also enable sending, even without a CPS.
        _bouton_4.Enabled = Medecin.flg_cps Or flg_sherpa Or FlgDev 'uniquement pour les medecins ayant cps

        If FlgSimuTLAPDT Then
            BChargePdt.Visible = True
        Else
            BChargePdt.Visible = False
        End If
        ' _bouton_8 is only made visible here, never hidden; when flg_sherpa is unset, it keeps
        ' whatever visibility it already had.
        If flg_sherpa Then
            _bouton_8.Visible = True
        End If
        Call AjouteJournal("InitTbNumFacture cpt fse", True)
        Call InitTbNumFacture(Medecin)
        Call InitTbNumAffichage(Medecin)

        'gestion des anomalies et des FSE non securisees
        Call AjouteJournal("avt test secure cpt fse", True)
        ' testSecurisation leaves the desynchronized selection in rsfse; button 13 is shown in red
        ' only when that selection is not empty.
        If testSecurisation() Then
            _bouton_13.ForeColor = System.Drawing.Color.Red
            _bouton_13.Visible = True
            MsgBox("Vous avez des FSE ou des DRE qui ne sont pas sécurisés", MsgBoxStyle.Exclamation, "Sécurisation")
        Else
            _bouton_13.ForeColor = System.Drawing.Color.Black
            _bouton_13.Visible = False
        End If
        Call AjouteJournal("apr test secure cpt fse", True)

        _bouton_5.Visible = False
        If testAnomalie() Then
            _bouton_5.ForeColor = System.Drawing.Color.Red
            _bouton_5.Visible = True
            MsgBox("Vous avez des anomalies dans les FSE ou dans les lots à traiter manuellement", MsgBoxStyle.Exclamation, "Anomalies")
            Call bouton_Click(_bouton_5, New System.EventArgs())
        Else
            _bouton_5.ForeColor = System.Drawing.Color.Black
            _bouton_5.Visible = False
        End If
        Call AjouteJournal("apr  testAnomalie cpt fse", True)

        ' This visibility lasts until the next button or node click, where TraitementBouton and
        ' plan_NodeMouseClick set it to Not FlgVersionPrescripteur.
        BEffaceFacture.Visible = FlgVersionAuxiliaire

        NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)
        If NumFrmRetour = 0 Then NumFrmRetour = 98
        Call AjouteJournal("apr  majfrm cpt fse", True)
        FrmMdi.menu_sesam.Visible = True
        FrmMdi.menu_fichier.Visible = True
        FrmMdi.menu_fichier.Enabled = True

        ZenveLio.Strfse.facfse.ident.mutuelleforcee = False

        frm_child_courante = Me
        texte.Text = ""
        'init des fichiers
        ' (l'écran de consultation seulement s'il est ouvert : le créer ici désactive, donc ferme, celui-ci)
        If Application.OpenForms("frmconsult") IsNot Nothing Then frmconsult.n_data = -2
        IndexEnr(consult, "num")
        IndexEnr(tbPatient, "num")

        ' tampon(0) carries a command from the caller: empty for a plain opening, "init" for sheet
        ' 1 in mode 1, and "modif" or "edit" for the sheet in tampon(1) in mode 1 or 2. Any other
        ' value changes nothing.
        Select Case CStr(tampon(0))
            Case "" 'si la tampon(0) est vide = ouverture normale
            Case "init"
                'init de l'appel de la facturette
                n_fse = 1
                ModeForm = 1

            Case "modif"
                'init de l'appel de la facturette
                n_fse = tampon(1)

                ModeForm = 1

            Case "edit"
                n_fse = tampon(1)

                ModeForm = 2

            Case Else

        End Select
        Dim form1 As Form = Me
        Call FinFormActivate(form1, False) 'False = flg_init
        Call AjouteJournal("avt  maj_boutons cpt fse", True)
        Call maj_boutons()
        Call AjouteJournal("apr  maj_boutons cpt fse", True)
        ' When sDateJour no longer matches the computer's date, it is cleared, recomputed by
        ' MajDateEtHeureJour, and the status is refreshed.
        If sDateJour <> Microsoft.VisualBasic.Compatibility.VB6.Format(Now, "dd/mm/yyyy") Then
            MsgBox("Attention la date du jour est différente de la date de votre ordinateur" & BasChaine.CrLf & "Teltarex va modifier la date du jour", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Modification de la date de jour")
            sDateJour = ""
            MajDateEtHeureJour()
            Call Teltarex.FrmMdi.MajStatut()
            Call AjouteJournal("apr  MajStatut cpt fse", True)
        End If

        Call AjouteJournal("avt trt", True)
        ' The loading message is shown and hidden again at once, with nothing run in between.
        TMessage.Text = "Teltarex traite les messages reçus . . ." 'message du chargement
        lmessage.Visible = True
        lmessage.Refresh()
        lmessage.Visible = False

        ' Archive mode is off after each call, whatever it was before.
        mode_archive = False

        Call AjouteJournal("avt  BringToFront cpt fse", True)
        Me.BringToFront()
        Me.Visible = True


    End Sub

    Private Sub _bouton_2_Click(sender As Object, e As EventArgs) Handles _bouton_2.Click
    End Sub

    Private Sub plan_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles plan.AfterSelect
    End Sub

    ''' <summary>
    ''' On any node click, clears texte, switches it to the fixed-pitch screen font at 10 pt, and
    ''' restores BEffaceFacture's visibility rule; the selection itself is left to the TreeView.
    ''' </summary>
    Private Sub plan_NodeMouseClick(sender As Object, ev As TreeNodeMouseClickEventArgs) Handles plan.NodeMouseClick
        Dim s As String
        Dim FseReservee As Boolean
        Dim rFacture As Boolean

        s = ""
        SSAnomalie.Visible = False
        MajDateEtHeureJour()

        FseReservee = InStr(ev.Node.Text, "fse", CompareMethod.Text) > 0
        rFacture = Strings.Left(ev.Node.Text, 8) = " Facture"
        BEffaceFacture.Visible = Not FlgVersionPrescripteur
        'affiche la consultation selectionnée
        texte.Text = s
        texte.Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeName(texte.Font, Parametres.Ecran.NamePoliceChasseFixe)
        texte.Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeSize(texte.Font, 10)

    End Sub

End Class
