' Builds and sends a patient's medical synthesis (VSM) to the DMP, and supports the DMP document
' search dialog. EnvoyerVSM_DMP_Patient drives the send: it sets the shared DMP document
' parameters and selects the patient, then gets an Alimentation object. It reads the practice
' phone from the practitioner's section of fisisv32ini, fills a clPathologies structure through
' creerStructureDonneesVSM and turns it into a CDA XmlDocument. After a successful send it inserts
' a document row, prints the PDF through imprVSM_Pdf and re-points the DMP parameters at that row.
' RechercherDocumentsDMP wires the module's date and file callbacks into a RechercheDocumentsDMP
' dialog.
Option Compare Text
Imports System.Xml
Imports System.IO
Imports DMPLibrary.VIHF
Imports System.Text
Imports Teleservices
Imports Teltarex.MpipFondationLibrary.Model
Imports Teleservices.Vitale_declaration
Imports Teltarex.MpipFondationLibrary
Imports Teltarex.DMP
Imports ZenveLio
Imports Microsoft.VisualBasic.Compatibility.VB6
Module mCommunication




  ''' <summary>
  ''' StringWriter reports UTF-16 by default, and an XmlWriter writing into it declares that
  ''' encoding; overriding Encoding makes the XML declaration say utf-8 instead.
  ''' </summary>
  Public Class Utf8StringWriter
      Inherits StringWriter
      Public Overrides ReadOnly Property Encoding() As Encoding
          Get
              Return Encoding.UTF8
          End Get
      End Property
  End Class


  ''' <summary>
  ''' Returns a ready Alimentation for the given document type, or Nothing if initialisation fails,
  ''' the phone prompt is cancelled, or the service reports anything but "DMPOk".
  ''' </summary>
  Public Function creerAlim(ByVal dateEnvoi As Date, ByVal codeTypeDocument As String) As DMPLibrary.ServicesDMP.Alimentation
      ' Clears the previous-instance reference so the document is initialised as a new one rather
      ' than a replacement.
      DMP.dmp.ancienneInstanceDocument = ""
      ' Twelve-digit stamp made of two-digit day, month and year, then hour, minute and second; it
      ' is passed as the document identifier to initialiserEnvoiDocument.
      Dim l_tmp As String = dateEnvoi.ToString("ddMMyyHHmmss")
      Dim l_alim As DMPLibrary.ServicesDMP.Alimentation = DMP.dmp.initialiserEnvoiDocument(l_tmp, codeTypeDocument, Nothing, False, True, True, False, 0, "")
      If l_alim Is Nothing Then
        MsgBox("Impossible d'initialiser l'envoi du document")
        Return Nothing
      End If

      ' The error result is only checked at the end, after the phone number has been resolved, so
      ' the user may be prompted even when initialisation has failed.
      Dim l_errorMsg As DMPLibrary.ServicesDMP.tErreursDMP = l_alim.initialiserService(DMP.dmp.getInfosDocumentLocal)

      Dim Sv32ini, l_idPraticien As String
      Dim lg As Integer
      l_idPraticien = ""
      Dim l_listePraticiens As List(Of infoPraticien) = teleservices_librairie.getListePraticiens()
      ' The current practitioner's row among those with a billing number (a practitioner without
      ' one, such as the template's, comes before him in the full list). MoveFirst raises an
      ' error if no row comes back.
      Dim l_rs As DAO.Recordset = bdd.OpenRecordset("select * from praticien where noidentfac is not null and cleidentfac is not null")
      l_rs.MoveFirst()
      Do While l_rs.Fields("IdPS").Value <> structures_publiques_cps.identtableprat
        l_rs.MoveNext()
      Loop
      ' The INI section name is "0" followed by the national identifier when iprotocole is 1,
      ' otherwise by the billing number and its key. For example, billing number "12345678" with
      ' key "9" gives section "0123456789". l_idPraticien stays empty, so it adds nothing to the
      ' prefix.
      If iprotocole = 1 Then
        Sv32ini = l_idPraticien & "0" & l_rs.Fields("noidentnat").Value
      Else
        Sv32ini = l_idPraticien & "0" & l_rs.Fields("noidentfac").Value & l_rs.Fields("cleidentfac").Value
      End If

      Dim buffer1 As New FixedLengthString(255)
      ' GetPrivateProfileString returns how many characters it copied into the fixed 255-character
      ' buffer; Left keeps only those, dropping the padding. A missing key gives 0 and so an empty
      ' string.
      lg = GetPrivateProfileString(Sv32ini, "telephone", "", buffer1.Value, 255, fisisv32ini)
      l_alim.telMedecin = Left(buffer1.Value, lg)
      lg = GetPrivateProfileString(Sv32ini, "mail", "", buffer1.Value, 255, fisisv32ini)
      l_alim.mailMedecin = Left(buffer1.Value, lg)
      ' The address comes from the current tbMedecin row, not from the INI file.
      l_alim.adresseMedecin = tbMedecin.Fields("adr").Value
      ' An empty phone number triggers a prompt. A non-empty answer is written back to the INI
      ' section, so later sends find it without asking. An empty or cancelled answer aborts with
      ' Nothing.
      If l_alim.telMedecin.Length = 0 Then
        Dim l_num_tel As String = InputBox("Veuillez Renseigner le Numéro de Téléphone du Cabinet")
        If l_num_tel.Length > 0 Then
          WritePrivateProfileString(Sv32ini, "telephone", l_num_tel, fisisv32ini)
          l_alim.telMedecin = l_num_tel
        Else
          Return Nothing
        End If
      End If

      If l_errorMsg.CodeErreur = "DMPOk" Then
        Return l_alim
      Else
        Return Nothing
      End If
  End Function

  ''' <summary>
  ''' Sets the mVSM display options from the preference flags and the default font before printing,
  ''' because imprimeVSMSpire reads them from mVSM. The PDF is written to printDocName for
  ''' patient.NumPatient, so the caller must set that first. As written, it always returns True.
  ''' </summary>
  Public Function imprVSM_Pdf(ByVal printDocName As String, ByRef synthese As CDAReader.clPathologies) As Boolean
    mVSM.texteRGPDRtf = videsinull(tbMedecin.Fields("RGPD"))
    mVSM.afficherCodeLieuDeNaissance = bpref(81)
    mVSM.afficherPrenomsDeNaissance = bpref(82)
    mVSM.afficherMrMmeMlle = bpref(22)
    mVSM.PrenomPuisNom = bpref(23)
    mVSM.afficherNomPrenomUtilises = bpref(80)
    mVSM.afficherDateDeNaissanceAdultes = bpref(31)
    mVSM.vsmfont = default_font
    imprimeVSMSpire(synthese, patient.NumPatient, printDocName)
    Return True

  End Function
  ''' <summary>
  ''' Inserts a "VSM" PDF row into dessin_data for the patient and returns SqlInsert's result. The
  ''' caller uses that result as the document id and the PDF file name. The row is recorded under
  ''' the current doctor, with consultation 1 and today's date from sDateJour.
  ''' </summary>
  Public Function integrerDocumentVSM(ByVal numPatient As Integer) As Integer
    Dim rs As DAO.Recordset

    rs = SqlSelect(db_pat, "dessin_data", "", "", "", "", "", 0, False)
    ' SqlInit starts a fresh field list; each SqlAjout adds one column/value pair that SqlInsert
    ' then writes.
    SqlInit()
    SqlAjout("num_patient", numPatient, False)
    SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
    SqlAjout("num_consult", 1, False)
    SqlAjout("date", CDate(sDateJour), False)
    SqlAjout("nom", "VSM", False)
    SqlAjout("titre", "Synthèse Médicale", False)
    SqlAjout("extension", "pdf", False)
    Return SqlInsert(db_pat, "dessin_data", 0)

  End Function

  ''' <summary>
  ''' Sends the synthesis for the patient in tbpatient's current row. Each failure path returns
  ''' quietly, apart from the send error, which is shown in a message box.
  ''' </summary>
  Public Sub EnvoyerVSM_DMP_Patient(ByVal tbpatient As DAO.Recordset)
    Dim timestamp_ As Date = Date.Now
    Dim timestamp As String = timestamp_.ToString("ddMMyyHHmmss")
    ' The in-table id is the current minutes and seconds, with a leading "0" replaced by "7",
    ' followed by the patient number. For example, at minute 03 second 27 for patient 42: "0327"
    ' becomes "7327", then "732742". The replacement keeps the id from starting with zero.
    Dim l_ts2_tmp As String = DateTime.Now.ToString("mmss")
    If Left(l_ts2_tmp, 1) = "0" Then
      l_ts2_tmp = "7" + l_ts2_tmp.Substring(1, 3)
    End If
    Dim ts2 As String = l_ts2_tmp & tbpatient.Fields("num").Value

    Dim filename As String = My.Application.Info.DirectoryPath + "\VSM.xml"
    ' The CDA file is saved to VSM.xml in the application folder. These parameters register it
    ' under table 60 with the id above, before verifierDocumentBdd checks it against the database.
    DMP.dmp.setDMPParameter("document", filename)
    DMP.dmp.setDMPParameter("idTableDocument", 60)
    DMP.dmp.setDMPParameter("idDocumentDansTable", ts2)
    DMP.dmp.setDMPParameter("titreDocument", "Synthèse Médicale")
    DMP.dmp.setDMPParameter("commentaireDocument", "Synthèse Médicale")
    DMP.dmp.verifierDocumentBdd(60, ts2)

    ' These shared service settings and the DMP patient selection must be in place before
    ' initialiserEnvoiDocument, which runs next.
    Teleservices.Structures_publiques_services.destinataireDocument = "DMP Patient"
    Teleservices.Structures_publiques_services.typeDocument = "SYNTH"
    dmpInterface.selectionnerPatientDMP(tbpatient.Fields("num").Value, False)

    Dim l_alim As DMPLibrary.ServicesDMP.Alimentation = DMP.dmp.initialiserEnvoiDocument(timestamp, "SYNTH", Nothing, False, True, True, False, 0, "")
    If l_alim Is Nothing Then
      Return
    End If
    Dim errorMsg As DMPLibrary.ServicesDMP.tErreursDMP
    ' In test-generation mode, the service is not initialised and a "DMPOk" result is built by
    ' hand, so the document is still generated.
    If Teleservices.Structures_publiques_services.modeSansEnvoiPourGenerationDeTest Then
      errorMsg = New DMPLibrary.ServicesDMP.tErreursDMP()
      errorMsg.CodeErreur = "DMPOk"
    Else
      errorMsg = l_alim.initialiserService(DMP.dmp.getInfosDocumentLocal)
    End If

    Dim Sv32ini, l_idPraticien As String
    Dim lg As Integer
    l_idPraticien = ""
    Dim l_listePraticiens As List(Of infoPraticien) = teleservices_librairie.getListePraticiens()
    ' Same lookup as in creerAlim. MoveFirst raises an error when no practitioner has a billing
    ' number, and the loop expects the current practitioner's IdPS to be among the rows.
    Dim l_rs As DAO.Recordset = bdd.OpenRecordset("select * from praticien where noidentfac is not null and cleidentfac is not null")
    l_rs.MoveFirst()
    Do While l_rs.Fields("IdPS").Value <> structures_publiques_cps.identtableprat
      l_rs.MoveNext()
    Loop
    If iprotocole = 1 Then
      Sv32ini = l_idPraticien & "0" & l_rs.Fields("noidentnat").Value
    Else
      Sv32ini = l_idPraticien & "0" & l_rs.Fields("noidentfac").Value & l_rs.Fields("cleidentfac").Value
    End If

    ' Only the phone is read here. Mail and address are not set on this Alimentation.
    Dim buffer1 As New FixedLengthString(255)
    lg = GetPrivateProfileString(Sv32ini, "telephone", "", buffer1.Value, 255, fisisv32ini)
    l_alim.telMedecin = Left(buffer1.Value, lg)

    If l_alim.telMedecin.Length = 0 Then
      Dim l_num_tel As String = InputBox("Veuillez Renseigner le Numéro de Téléphone du Cabinet")
      If l_num_tel.Length > 0 Then
        WritePrivateProfileString(Sv32ini, "telephone", l_num_tel, fisisv32ini)
        l_alim.telMedecin = l_num_tel

      Else
        Return
      End If
    End If
    ' Building the CDA only goes ahead when the service result is "DMPOk". A Nothing structure or
    ' a Nothing document ends the send with no message.
    If errorMsg.CodeErreur = "DMPOk" Then
      Dim pat_as As CDAReader.clPathologies = creerStructureDonneesVSM(tbpatient)
      If pat_as IsNot Nothing Then
        Dim [of] As XmlDocument = l_alim.creerDocumentSynthese(pat_as, timestamp_.ToUniversalTime, Nothing)
        If [of] Is Nothing Then
          Return
        End If
        ' The XML is saved to disk before sending, so VSM.xml matches what was sent even if the
        ' send then fails.
        [of].Save(filename)
        ' Forces the XDS document type for this VSM; it must be set on l_alim before
        ' envoyerDocumentCDADansDMP reads it.
        l_alim.xdsTypeDocumentForce = "urn:asip:ci-sis:vsm:2012"
        Dim errorSend As DMPLibrary.ServicesDMP.tErreursDMP = DMP.dmp.envoyerDocumentCDADansDMP(l_alim, [of], timestamp_)
        If errorSend.CodeErreur = "DMPOk" Then
          MessageBox.Show("Document Envoyé avec Succès")
          ' On success, a dessin_data row is created first, because its id names the PDF file
          ' under basedoc on the server directory.
          Dim idDoc As Integer = integrerDocumentVSM(tbpatient.Fields("num").Value)
          Dim pathDoc As String = RepertoireAltybaseServeur + "basedoc\" & idDoc & ".pdf"
          ' imprVSM_Pdf prints for patient.NumPatient, so the current patient is switched to the
          ' one being sent before printing.
          patient.NumPatient = tbpatient.Fields("num").Value
          If imprVSM_Pdf(pathDoc, pat_as) Then
            ' The DMP parameters move from table 60 and the timestamp id to table 30 and the new
            ' document id, so updateDocumentsDansBaseDeDonnees records the PDF row.
            DMP.dmp.setDMPParameter("idTableDocument", 30)
            DMP.dmp.setDMPParameter("idDocumentDansTable", idDoc)
            DMP.dmp.updateDocumentsDansBaseDeDonnees(timestamp_)
          End If
        Else
          MessageBox.Show("Erreur d'Envoi du Document : " + errorSend.LibelleErreur)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Fills every list of a new clPathologies from the patient row's free-text columns, the
  ''' in-memory allergy and pathology arrays of patient, and the chronic prescriptions in docu_data.
  ''' Every list is created up front, so empty data gives empty lists rather than Nothing.
  ''' </summary>
  Public Function creerStructureDonneesVSM(ByRef rsPatient As DAO.Recordset) As CDAReader.clPathologies
    Dim pat_as = New CDAReader.clPathologies()
    pat_as.pointsDeVigilance = New List(Of String)()
    pat_as.facteursDeRisqueModeDeVie = New List(Of String)()
    pat_as.facteursDeRisqueProfessionnels = New List(Of String)()
    pat_as.pathologies = New List(Of CDAReader.clUnePathologie)
    pat_as.traitementAuLongCours = New List(Of CDAReader.clTraitementAuLongCours)()
    pat_as.allergies = New List(Of CDAReader.clUneAllergie)()
    pat_as.antecedantsChirurgicaux = New List(Of CDAReader.clUnePathologie)()
    pat_as.antecedantsFamiliaux = New List(Of CDAReader.clUnePathologie)()
    pat_as.antecedantsMedicaux = New List(Of CDAReader.clUnePathologie)()


    Dim l_patho As CDAReader.clUnePathologie
    ' Each history text is normalised by Reduc and split into lines on CR; trimming and removing
    ' LF clean up CRLF line ends. A line may hold "label" + SepExtr + "code". For example, "Asthme
    ' ( X1 )" + SepExtr + "X1" gives code "X1" and name "Asthme". A line without the separator
    ' keeps its whole text as the name.
    Dim l_texte = rsPatient.Fields("ant_med").Value
    Dim retour As Short = 0
    Dim l_text_reduc As String
    l_text_reduc = Reduc(l_texte, retour)
    Dim l_texteDependants() As String
    l_texteDependants = l_text_reduc.Split(vbCr)
    For i As Integer = 0 To l_texteDependants.Length - 1
      l_patho = New CDAReader.clUnePathologie()
      l_texteDependants(i) = Trim(l_texteDependants(i))
      l_texteDependants(i) = l_texteDependants(i).Replace(vbLf, "")
      Dim l_texteCodeLibelle As String() = l_texteDependants(i).Split(SepExtr)
      If l_texteCodeLibelle.Length > 1 Then
        l_patho.codePatho = l_texteCodeLibelle(1)
        l_texteDependants(i) = l_texteCodeLibelle(0)
      End If
      l_patho.nomPatho = l_texteDependants(i)

      ' The label may also show its code as " ( code )". That text is removed so the code is not
      ' repeated in the name. Lines left empty are skipped.
      Dim code = " ( " + l_patho.codePatho + " )"
      If l_patho.nomPatho.Contains(code) Then
        l_patho.nomPatho = l_patho.nomPatho.Replace(code, "")
      End If
      If (l_patho.nomPatho.Length > 0) Then
        pat_as.antecedantsMedicaux.Add(l_patho)
      End If
    Next

    ' Surgical history follows the same line, separator and code-stripping rules as medical
    ' history.
    l_texte = rsPatient.Fields("ant_chir").Value
    retour = 0
    Dim l_text_reduc_chir As String
    l_text_reduc_chir = Reduc(l_texte, retour)
    Dim l_texteDependants_chir() As String
    l_texteDependants_chir = l_text_reduc_chir.Split(vbCr)
    For i As Integer = 0 To l_texteDependants_chir.Length - 1
      l_patho = New CDAReader.clUnePathologie()
      l_texteDependants_chir(i) = Trim(l_texteDependants_chir(i))


      l_texteDependants_chir(i) = l_texteDependants_chir(i).Replace(vbLf, "")
      Dim l_texteCodeLibelle As String() = l_texteDependants_chir(i).Split(SepExtr)
      If l_texteCodeLibelle.Length > 1 Then
        l_patho.codePatho = l_texteCodeLibelle(1)
        l_texteDependants_chir(i) = l_texteCodeLibelle(0)
      End If
      l_patho.nomPatho = l_texteDependants_chir(i)

      Dim code As String = " ( " + l_patho.codePatho + " )"
      If l_patho.nomPatho.Contains(code) Then
        l_patho.nomPatho = l_patho.nomPatho.Replace(code, "")
      End If
      If (l_patho.nomPatho.Length > 0) Then

        pat_as.antecedantsChirurgicaux.Add(l_patho)
      End If
    Next

    ' Drug allergies get a CIS code: with the Vidal library it is taken straight from NumClasse,
    ' otherwise it is looked up from the class's global specialty code. The other allergy arrays
    ' below only give a label.
    For i As Integer = 0 To patient.NbMedicamentAllergieEcran - 1
      Dim allergie As New CDAReader.clUneAllergie()
      If vidal.VidalLibrary Then
        allergie.codeCis = patient.MedicamentAllergieEcran(i).NumClasse
      Else
        allergie.codeCis = vidal.interface_vidal.getCodeCIS_CodeSpecialiteGlobale(patient.MedicamentAllergieEcran(i).CodeClasse)
      End If

      allergie.agent = Trim(patient.MedicamentAllergieEcran(i).LibelleClasse)
      allergie.agent = allergie.agent.Replace(vbLf, "")
      If (allergie.agent.Length > 0) Then

        pat_as.allergies.Add(allergie)
      End If
    Next

    ' Substance, UV and class allergies all go into the same allergies list. Entries whose label
    ' is empty after trimming are dropped.
    For i = 0 To patient.NbSubstanceAllergiePatient - 1
      Dim allergie As New CDAReader.clUneAllergie()
      allergie.agent = Trim(patient.SubstanceAllergieEcran(i).LibelleClasse)
      allergie.agent = allergie.agent.Replace(vbLf, "")
      If (allergie.agent.Length > 0) Then

        pat_as.allergies.Add(allergie)
      End If
    Next
    For i = 0 To patient.NbUvAllergieEcran - 1
      Dim allergie As New CDAReader.clUneAllergie()
      allergie.agent = Trim(patient.UvAllergieEcran(i).LibelleClasse)
      allergie.agent = allergie.agent.Replace(vbLf, "")
      If (allergie.agent.Length > 0) Then

        pat_as.allergies.Add(allergie)
      End If
    Next

    For i = 0 To patient.NbClasseAllergieEcran - 1
      Dim allergie As New CDAReader.clUneAllergie()
      allergie.agent = Trim(patient.ClasseAllergieEcran(i).LibelleClasse)
      allergie.agent = allergie.agent.Replace(vbLf, "")
      If (allergie.agent.Length > 0) Then

        pat_as.allergies.Add(allergie)
      End If
    Next

    ' Family history uses the same parsing as medical history.
    l_texte = rsPatient.Fields("ant_famil").Value
    retour = 0
    Dim l_text_reduc_famil As String
    l_text_reduc_famil = Reduc(l_texte, retour)
    Dim l_texteDependants_famil() As String
    l_texteDependants_famil = l_text_reduc_famil.Split(vbCr)
    For i As Integer = 0 To l_texteDependants_famil.Length - 1
      l_patho = New CDAReader.clUnePathologie()
      l_texteDependants_famil(i) = Trim(l_texteDependants_famil(i))
      l_texteDependants_famil(i) = l_texteDependants_famil(i).Replace(vbLf, "")
      Dim l_texteCodeLibelle As String() = l_texteDependants_famil(i).Split(SepExtr)
      If l_texteCodeLibelle.Length > 1 Then
        l_patho.codePatho = l_texteCodeLibelle(1)
        l_texteDependants_famil(i) = l_texteCodeLibelle(0)
      End If
      l_patho.nomPatho = l_texteDependants_famil(i)

      Dim code As String = " ( " + l_patho.codePatho + " )"
      If l_patho.nomPatho.Contains(code) Then
        l_patho.nomPatho = l_patho.nomPatho.Replace(code, "")
      End If
      If (l_patho.nomPatho.Length > 0) Then
        pat_as.antecedantsFamiliaux.Add(l_patho)
      End If
    Next
    ' The post-it column becomes the vigilance points, one per non-empty line, with no code
    ' splitting.
    Dim l_post_it = rsPatient.Fields("post_it").Value
    retour = 0
    Dim l_post_it_reduc As String
    l_post_it_reduc = Reduc(l_post_it, retour)
    Dim l_tab_post_it() As String
    l_tab_post_it = l_post_it_reduc.Split(vbCr)
    For i As Integer = 0 To l_tab_post_it.Length - 1
      l_tab_post_it(i) = Trim(l_tab_post_it(i))
      l_tab_post_it(i) = l_tab_post_it(i).Replace(vbLf, "")
      If l_tab_post_it(i).Length > 0 Then

        pat_as.pointsDeVigilance.Add(l_tab_post_it(i))
      End If
    Next

    ' The patient's pathologies are loaded into memory first; ClassePatho and NbClassePatho are
    ' only read after that call.
    TransfertPathoBaseMemoire(patient)
    For i = 0 To patient.NbClassePatho - 1
      Dim pathologie As New CDAReader.clUnePathologie()
      pathologie.nomPatho = Trim(patient.ClassePatho(i).LibelleClasse)
      pathologie.nomPatho = pathologie.nomPatho.Replace(vbLf, "")
      ' The CIM-10 code comes from the Vidal interface by class id. Its " ( code )" display is
      ' stripped from the name, in the same way as for the history lines.
      pathologie.codePatho = vidal.interface_vidal.getCim10ParId(BasCommun.patient.ClassePatho(i).NumClasse)
      Dim l_larousseDisplay = " ( " + pathologie.codePatho + " )"
      If pathologie.nomPatho.Contains(l_larousseDisplay) Then
        pathologie.nomPatho = pathologie.nomPatho.Replace(l_larousseDisplay, "")
      End If
      If (pathologie.nomPatho.Length > 0) Then
        pat_as.pathologies.Add(pathologie)
      End If
    Next
    ' The fact_famil column fills facteursDeRisqueModeDeVie and fact_pro fills
    ' facteursDeRisqueProfessionnels, one entry per non-empty line.
    Dim lfmf = rsPatient.Fields("fact_famil").Value
    retour = 0
    Dim l_fact_risque_famil_reduc As String
    l_fact_risque_famil_reduc = Reduc(lfmf, retour)
    Dim l_tab_famil() As String
    l_tab_famil = l_fact_risque_famil_reduc.Split(vbCr)
    For i As Integer = 0 To l_tab_famil.Length - 1
      l_tab_famil(i) = Trim(l_tab_famil(i))
      l_tab_famil(i) = l_tab_famil(i).Replace(vbLf, "")
      If l_tab_famil(i).Length > 0 Then
        pat_as.facteursDeRisqueModeDeVie.Add(l_tab_famil(i))
      End If
    Next

    Dim lfmp = rsPatient.Fields("fact_pro").Value
    retour = 0
    Dim l_fact_risque_pro_reduc As String
    l_fact_risque_pro_reduc = Reduc(lfmp, retour)
    Dim l_tab_pro() As String
    l_tab_pro = l_fact_risque_pro_reduc.Split(vbCr)
    For i As Integer = 0 To l_tab_pro.Length - 1
      l_tab_pro(i) = Trim(l_tab_pro(i))
      l_tab_pro(i) = l_tab_pro(i).Replace(vbLf, "")
      If l_tab_pro(i).Length > 0 Then
        pat_as.facteursDeRisqueProfessionnels.Add(l_tab_pro(i))
      End If
    Next

    ' Long-term treatments come from the patient's documents flagged chronique = -1, which is True
    ' for a DAO boolean. The query uses patient.NumPatient, not rsPatient, so the two must refer
    ' to the same patient.
    Dim rsdocu As DAO.Recordset = SqlSelect(db_docu, "docu_data", "chronique = -1 AND num_patient =" & patient.NumPatient, "", "", "", "", 0, False)
    While Not rsdocu.EOF
      Dim ordo2 As BBasFrmOrdonnance.TypeOrdonnance = Nothing
      ' The prescription text is stored compressed. After decompression, DecompOrdo fills ordo2,
      ' and documents without medicines are skipped. Every branch calls MoveNext, so the loop
      ' always advances.
      Dim l_texte_ordo As String = DeCompresseChaine(rsdocu.Fields("texte").Value)
      DecompOrdo(l_texte_ordo, ordo2, patient)
      If ordo2.Medicament Is Nothing Then
        rsdocu.MoveNext()
      Else
        If ordo2.Medicament.Length = 0 Then
          rsdocu.MoveNext()
        Else
          ' Only the first medicine of each prescription is recorded, under the document's name
          ' rather than the medicine's.
          Dim l_treatment = New CDAReader.clTraitementAuLongCours()
          l_treatment.medicament = rsdocu.Fields("nom").Value

          l_treatment.code = ""
          ' These two calls fill in the UV and specialty data on the medicine before its codes are
          ' read.
          vidal.interface_vidal.MajUvDansMedicament(ordo2.Medicament(0), 0)
          vidal.interface_vidal.MajSpecialiteDansMedicament(ordo2.Medicament(0), 0)
          ' The code is the CIP13 with the Vidal library, otherwise the CIS looked up from the
          ' global specialty code. A failing lookup is swallowed and leaves the code as "".
          If vidal.VidalLibrary Then
            l_treatment.code = ordo2.Medicament(0).CIPACL13
          Else
            If ordo2.Medicament(0).CodeSpecialiteGlobal IsNot Nothing Then
              Try
                l_treatment.code = vidal.interface_vidal.getCodeCIS_CodeSpecialiteGlobale(ordo2.Medicament(0).CodeSpecialiteGlobal)
              Catch e As Exception

              End Try

            End If
          End If
          l_treatment.posologie = ordo2.Medicament(0).Posologie.LibellePosologie
          ' The start date is the document date as yyyyMMdd. The end stays at MinValue, and the
          ' period is the dosage length in days with unit "J".
          l_treatment.dateDebut = CDate(rsdocu.Fields("date").Value).ToString("yyyyMMdd")
          l_treatment.dateFin = DateTime.MinValue
          l_treatment.period = ordo2.Medicament(0).Posologie.DureeEnJours

          l_treatment.periodUnit = "J"
          l_treatment.quantite = ordo2.Medicament(0).Posologie.QuantiteTotalPosologie

          ' The route is the first route code, or empty when the medicine has none.
          If ordo2.Medicament(0).NbVoie > 0 Then
            l_treatment.route = ordo2.Medicament(0).Voie(0).CodeVoie
          Else
            l_treatment.route = ""
          End If
          pat_as.traitementAuLongCours.Add(l_treatment)
          rsdocu.MoveNext()
        End If
      End If

    End While
    rsdocu.Close()
    rsdocu = Nothing
    Return pat_as
  End Function
  Public Sub RechercherDocumentsDMP()

    ' The dialog only opens when activationDMP in the logiciel section equals 1.
    If LectureFichierIni("logiciel", "activationDMP", Nothing, Nothing) = 1 Then

      Dim rechercheDocuments As New RechercheDocumentsDMP()

      ' ajouteFichier and setDateDerniereModif are set on this instance, while dejaCharge and
      ' dateDerniereModif are shared on the type. All four must be set before Initialize, and then
      ' ShowDialog runs.
      rechercheDocuments.ajouteFichier = New RechercheDocumentsDMP.ajouteFichierMethode(AddressOf ajouteFichierLoc)
      RechercheDocumentsDMP.dejaCharge = New RechercheDocumentsDMP.dejaChargeMethode(AddressOf dejaChargeLoc)
      RechercheDocumentsDMP.dateDerniereModif = New RechercheDocumentsDMP.getDateDerniereModifMethod(AddressOf getDateDerniereModif)
      rechercheDocuments.setDateDerniereModif = New RechercheDocumentsDMP.setDateDerniereModifMethod(AddressOf setDateDerniereModif)
      rechercheDocuments.Initialize()
      rechercheDocuments.ShowDialog()
    End If


  End Sub

  ''' <summary>
  ''' Returns dateDerniereVerifDMP for the DMP's current patient, or "" when that patient has no row
  ''' or the value is null.
  ''' </summary>
  Public Function getDateDerniereModif() As String
    Dim lDate As String = ""
    Dim rs As DAO.Recordset = SqlSelect(db_pat, "patient_data", "where num=" & DMP.Mobjet.patient, "", "", "", "", 0, False)
    If rs.EOF = False Then
      lDate = videsinull(rs.Fields("dateDerniereVerifDMP"))
    End If
    rs.Close()
    rs = Nothing
    Return lDate
  End Function
  ''' <summary>
  ''' Stores the time of the last DMP check for the same patient that getDateDerniereModif reads, so
  ''' the next search can start from it.
  ''' </summary>
  Public Sub setDateDerniereModif(ByVal derniereModif As Date)
    SqlInit()
    SqlAjout("dateDerniereVerifDMP", derniereModif, False)
    SqlUpdate(db_pat, "patient_data", "where num = " & DMP.Mobjet.patient, 0, False)
  End Sub

  Public Function dejaChargeLoc(ByVal titre As String, ByVal codeType As String, ByVal dateFic As Date) As Boolean

  End Function

  Public Function ajouteFichierLoc(ByVal l_path_file As String, ByVal titre As String, ByVal type As String, ByVal codeType As String) As String

  End Function
End Module
