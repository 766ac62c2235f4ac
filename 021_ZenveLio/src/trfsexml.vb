' Reads a "<TRFSE>" exchange file whose path comes from the INI file, and matches the patient it
' describes against the beneficiaries on a Vitale card. A timer tick calls gtimerxml, which runs
' gficxml when the file exists and no card read or earlier file run is in progress. gficxml checks
' the opening tag, hands parsing to trtcontenuxml, copies some results into facfse and deletes the
' file. lire_carte_vitale_xml reads the card and then picks a beneficiary through
' charger_carte_vitale_xml, which compares each one with patientxml using ok_lire_vitale_xml.
' Option Compare Text makes every "=" and "<>" on strings here ignore case.
Option Compare Text
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.Odbc
Imports Teleservices.VITALE_CONSTANTES
Imports ZenveLio.structures_publiques_xml
Imports Teleservices

Namespace ZenveLio
Partial Module trfsexml
    ''' <summary>
    ''' INI section and key that inixml reads to get the exchange file path.
    ''' </summary>
    Public Const sectionxml = "trfse"
    Public Const sfichierxml = "fichierxml"
    Public carxml As String = " "
    Public fichierxml As String
    ''' <summary>
    ''' Configured path, which may hold Dir wildcards; fichierxml is its directory joined to the
    ''' first name Dir finds.
    ''' </summary>
    Public fichierxmlg As String
    ''' <summary>
    ''' 1-based byte position in file number 1; set to 8 once the seven-character opening tag has
    ''' been checked.
    ''' </summary>
    Public deplaxml As Integer
    Public dansbalise As String
    Public nombalise As String
    ''' <summary>
    ''' Its length of seven sets how many characters FileGet reads, exactly the length of
    ''' "&lt;TRFSE&gt;".
    ''' </summary>
    Public balisedebutxml As String = Space(7)
    Public strxml As String
    Public bec As Boolean
    Public balisefin As Boolean
    Public MAX_NATURE_PJ As Int16 = 4
    Public nblignesxml As Int16
    Public nblignesdetailxml As Int16
    Public nbprestxml As Int16
    Public inddetailxml() As Int16
    Public indprixxml() As Int16
    Public indqdxml() As Int16
    Public indcpxml() As Int16
    Public indqtexml() As Int16
    Public indpuxml() As Int16
    Public indtauxrxml() As Int16
    Public indjustxml() As Int16
    Public indrmoxml() As Int16
    Public indepxml() As Int16
    Public inddatepxml() As Int16
    Public indactexml() As Int16
    Public indeccamxml() As Int16
    Public indactccamxml() As Int16
    Public indptccamxml() As Int16
    Public indassccamxml() As Int16
    Public indreccamxml() As Int16
    Public indscccamxml() As Int16
    Public indmodccamxml() As Int16
    Public indformulexml() As Int16
    ''' <summary>
    ''' Patient identity from the exchange file; ok_lire_vitale_xml compares its non-empty fields
    ''' with the card, and rangsv picks one beneficiary rank.
    ''' </summary>
    Private patientxml As structures_publiques_xml.patientcartexml
    Public patientnvxml As Teleservices.structures_publiques_cartevitale.patientcreationxml
    ''' <summary>
    ''' Invoice data from the exchange file; accfse is read and set during beneficiary selection,
    ''' and attcmu and contratcomp are copied to facfse after parsing.
    ''' </summary>
    Private facxml As structures_publiques_xml.facturexml
    Public saisiexml() As lignexml
    ''' <summary>
    ''' Returns 0 when every check passes, otherwise logs the first failing check and returns -1 at
    ''' once, so only one error is logged per call.
    ''' </summary>
    Public Function controle_patient_xml() As Int16
        If Not IsNumeric(patientnvxml.assureregime) Then
            interface_entree_generale_librairie.Log("Régime non numérique")
            Return -1
        End If
        ' Regime 3 with a three-character centre gets a trailing "0", e.g. "123" becomes "1230";
        ' this change stays even if a later check fails.
        If Val(patientnvxml.assureregime) = 3 Then
            If Len(patientnvxml.assurecentre) = 3 Then
                patientnvxml.assurecentre = patientnvxml.assurecentre & "0"
            End If
        End If
        If patientnvxml.assurenom = "" Then
            interface_entree_generale_librairie.Log("Nom du patient obligatoire")
            Return -1
        End If
        ' A birth date passes when IsDate accepts it or, failing that, controle_date_lunaire does.
        If Not IsDate(patientnvxml.beneficiairedatenaissance) Then
            If Not controle_date_lunaire(patientnvxml.beneficiairedatenaissance) Then

                interface_entree_generale_librairie.Log("Date de naissance invalide entrez une date sous la forme JJ/MM/AAAA")
                Return -1
            End If
        End If
        If Not IsNumeric(patientnvxml.beneficiaireranggem) Then
            interface_entree_generale_librairie.Log("Rang gemmellaire non numérique")
            Return -1
        End If
        ' The number must be exactly 13 characters; its two-character numeric key is then checked
        ' by controlecleassure, which must not return a negative value.
        If Len(patientnvxml.assuresecu) <> 13 Then
            interface_entree_generale_librairie.Log("Numéro SS invalide")
            Return -1
        End If
        ' An empty end-of-rights date is allowed; only a non-empty one must parse as a date.
        If patientnvxml.assurefindroits <> "" Then
            If Not IsDate(patientnvxml.assurefindroits) Then
                interface_entree_generale_librairie.Log("Date de fin droits mutuelle invalide")
                Return -1
            End If
        End If
        If Len(patientnvxml.assureclesecu) <> 2 Then
            interface_entree_generale_librairie.Log("Clé Numéro SS invalide")
            Return -1
        End If
        If Not IsNumeric(patientnvxml.assureclesecu) Then
            interface_entree_generale_librairie.Log("Clé Numéro SS non numérique")
            Return -1
        End If
        If (controlecleassure(patientnvxml.assuresecu, Val(patientnvxml.assureclesecu)) < 0) Then
            interface_entree_generale_librairie.Log("Clé Numéro SS non valide")
            Return -1
        End If
        ' With Option Compare Text, lowercase "a" and "b" also pass.
        If patientnvxml.beneficiairetypeimmat = "" Or (patientnvxml.beneficiairetypeimmat <> "A" And patientnvxml.beneficiairetypeimmat <> "B") Then
            interface_entree_generale_librairie.Log("Type immatriculation invalide")
            Return -1
        End If
        If patientnvxml.beneficiairequalite = "" Or Not IsNumeric(patientnvxml.beneficiairequalite) Then
            interface_entree_generale_librairie.Log("Qualité du beneficiaire invalide")
            Return -1
        End If
        ' The value must be numeric and between 0 and 9 inclusive, so "10" is rejected here after
        ' passing the numeric check.
        If Val(patientnvxml.beneficiairequalite) < 0 Or Val(patientnvxml.beneficiairequalite) > 9 Then
            interface_entree_generale_librairie.Log("Qualité du beneficiaire invalide")
            Return -1
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Picks the beneficiary on the card. With indbvit = 0 only index 0 is tested. With a non-zero
    ''' patientxml.rangsv within range, only that rank is tested. Otherwise ranks are scanned and
    ''' the first match is taken. A match sets vitale_presente and benec and loads that
    ''' beneficiary's data. ok_lire_vitale_xml starts True and is cleared only when the tested ranks
    ''' do not match.
    ''' </summary>
    Public Function charger_carte_vitale_xml(ByVal tpAmo As Boolean, ByVal tpAmc As Boolean) As retourChargementCarteVitaleXMLStr
        charger_carte_vitale_xml = New retourChargementCarteVitaleXMLStr
        Dim retour As retourChargementCarteVitaleXMLStr = charger_carte_vitale_xml
        retour.ok_lire_vitale_xml = True
        retour.tpAmo = tpAmo
        retour.tpAmc = tpAmc
        ' Each exit assigns retour back to the result, so the latest changes to the flags are
        ' returned.
        charger_carte_vitale_xml = retour
        Dim ok As Boolean
        Dim resultat As Boolean
        Dim titremessage As String
        Dim messagestr As String
        Dim typeboutonmessage As Int16
        Dim reponse As Integer
        Dim i As Int16
        Dim j As Int16
        ok = vbcartevitale.charger_carte_vitale_xml_lib()
        If Not ok Then
            charger_carte_vitale_xml = retour
            Exit Function
        Else
            If vbcartevitale.indbvit = 0 Then
                resultat = ok_lire_vitale_xml(0)
                If resultat Then
                    vitale_presente = True
                    benec = 1
                    vbcartevitale.charger_donnees_vitale(benec)
                Else
                    retour.ok_lire_vitale_xml = False
                End If
            ElseIf patientxml.rangsv <> 0 And vbcartevitale.indbvit >= patientxml.rangsv Then
                If ok_lire_vitale_xml(patientxml.rangsv) Then
                    vitale_presente = True
                    benec = patientxml.rangsv
                    vbcartevitale.charger_donnees_vitale(patientxml.rangsv)
                    interface_librairie.rechercher_patient_vitale(patientxml.rangsv)

                    ' A CMU contract forces both tiers payant flags to True, whatever the caller
                    ' passed in.
                    If VITALE.benef(benec).Fields(VITALE_COMPL_MUTUELLE) = NO_CONTRAT_CMU Or VITALE.benef(benec).Fields(VITALE_COMPL_MUTUELLE) = NO_CONTRAT_CMU_BIS Then
                        ' modif du 02/06/2016 on force le tiers payant
                        retour.tpAmo = True
                        retour.tpAmc = True
                    End If

                    ' Lets pending window messages run before returning.
                    For i = 1 To 100
                        Application.DoEvents()

                    Next
                    charger_carte_vitale_xml = retour
                    Exit Function
                End If
                retour.ok_lire_vitale_xml = False
            Else
                ' Scans ranks 1 to indbvit - 1; with indbvit = 3 only ranks 1 and 2 are tested.
                For i = 1 To vbcartevitale.indbvit - 1
                    If ok_lire_vitale_xml(i) Then
                        vitale_presente = True
                        benec = i
                        vbcartevitale.charger_donnees_vitale(benec)
                        interface_librairie.rechercher_patient_vitale(benec)
                        ' An empty accident flag makes the user choose. Yes stores "O" and No
                        ' stores "N" in both facxml and facfse. Cancel returns at once, without an
                        ' accident update and with the success flag still True.
                        If facxml.ident.accfse = "" Then
                            titremessage = "Attention!"
                            messagestr = "Feuille de soins pour le patient " & VITALE.benef(i).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(i).Fields(VITALE_PRENOM)
                            messagestr = messagestr & vbLf & vbCr & "S'agit-il d'un accident de droit commun causé par un tiers ?"

                            ' Question icon with Yes/No/Cancel buttons, Cancel being the default.
                            typeboutonmessage = vbQuestion + vbYesNoCancel + vbDefaultButton3
                            reponse = MsgBox(messagestr, typeboutonmessage, titremessage)
                            Select Case reponse
                                Case vbCancel
                                    charger_carte_vitale_xml = retour
                                    Exit Function
                                Case vbYes
                                    facxml.ident.accfse = "O"
                                    facfse.ident.accfse = "O"
                                    retour.maj_accident = True
                                    retour.en_accident = True
                                Case vbNo
                                    facxml.ident.accfse = "N"
                                    facfse.ident.accfse = "N"
                                    retour.maj_accident = True
                                    retour.en_accident = False
                            End Select
                        Else
                            ' With a flag already set, only "O" counts as an accident; any other
                            ' value is written to facfse as "N".
                            If facxml.ident.accfse = "O" Then
                                facfse.ident.accfse = "O"
                                retour.maj_accident = True
                                retour.en_accident = True
                            Else
                                facfse.ident.accfse = "N"
                                retour.maj_accident = True
                                retour.en_accident = False
                            End If
                        End If
                        ' modif du 02/06/2016 on force le tiers payant
                        If VITALE.benef(benec).Fields(VITALE_COMPL_MUTUELLE) = NO_CONTRAT_CMU Or VITALE.benef(benec).Fields(VITALE_COMPL_MUTUELLE) = NO_CONTRAT_CMU_BIS Then
                            retour.tpAmo = True
                            retour.tpAmc = True
                        End If

                        For j = 1 To 100
                            Application.DoEvents()

                        Next
                        charger_carte_vitale_xml = retour
                        Exit Function
                    End If
                Next
                retour.ok_lire_vitale_xml = False
            End If
        End If
        charger_carte_vitale_xml = retour
    End Function
    ''' <summary>
    ''' Reads the card's rights and then refreshes or selects the beneficiary. The retry loop
    ''' depends on controle_erreur_lecture_vitale. The tiers payant flags come from the parameters
    ''' unless charger_carte_vitale_xml replaces retour.
    ''' </summary>
    Public Function lire_carte_vitale_xml(ByVal parametresExportXML As structures_publiques_xml.parametresExportXMLStr) As structures_publiques_xml.retourChargementCarteVitaleXMLStr
        Dim retour As retourChargementCarteVitaleXMLStr
        retour = New retourChargementCarteVitaleXMLStr
        retour.tpAmo = parametresExportXML.tpAmo
        retour.tpAmc = parametresExportXML.tpAmc
        ' Resets both dates to the OLE Automation base date before a new read.
        datelecturesiperime1 = DateTime.FromOADate(0)
        datelecturesiperime2 = DateTime.FromOADate(0)
        Dim ret As Integer
        Dim interne As Integer
        Dim dtf As DateTime
        Dim dtl As DateTime
        ' While set, gtimerxml will not start file processing; every return path below clears it.
        enlecturevit = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If encoursagrement Then
            dtf = parametresExportXML.dateFds
        Else
            dtf = Now
        End If
        If Not IsDate(parametresExportXML.dateFds) Then
            MsgBox("Date de la feuille de soins non numérique")
            enlecturevit = False
            Return retour
        End If
        ' Series acts need a valid prescription date.
        If facxml.ident.actserie Then
            If Not IsDate(facxml.ident.datpres) Then
                MsgBox("Acte en série et Date de prescription non numérique")
                enlecturevit = False
                Return retour
            End If
        End If
        If Not IsDate(facxml.ident.datpres) Then
            dtl = parametresExportXML.dateFds
        Else
            dtl = facxml.ident.datpres
        End If
        Dim jr As String
        Dim inut As Int32

        Do
            enlecturevit = True
            jr = ""
            ' getDateLectureVitale supplies the date sent to the reader on each attempt, as an
            ' eight-digit yyyyMMdd string.
            dtl = getDateLectureVitale(jr)
            inut = FISISV_LireDroitsVitale(G_resCPS, G_resVitale, codepin, dtl.ToString("yyyyMMdd"))

            ' The reader model flag selects which set of constant tables is loaded after the read.
            If lecteurunquarante = True Then
                chargerconstcommedroitsvitaleunquarante()
            Else
                chargerconstcommedroitsvitale()
                chargerconstcompunquarante()
            End If
            datelecturevitale = dtl
            System.Windows.Forms.Cursor.Current = declare32.vbnormal
            TrapError(inut)
            ' Result 1 removes the card state and returns the default retour; 2 reads again; any
            ' other value leaves the loop with inut holding the last reader code.
            ret = controle_erreur_lecture_vitale(inut, parametresExportXML.mode_desynchro)
            If ret = 1 Then
                enlecturevit = False
                oklirevitale = 0
                enleve_vitale()
                Return retour
            ElseIf ret = 2 Then

            Else
                Exit Do
            End If
        Loop
        ' Only a zero reader code goes on to fetch blocks; otherwise the card is treated as absent
        ' and the timer is set to its short interval.
        If inut = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            tbv = Space(64000)
            ' Block index 0 is fetched into a 64000-character buffer; the returned code says which
            ' kind of block came back.
            vbcartecps.ret = FISISV_RecupStruct(0, tbv, 64000)
            System.Windows.Forms.Cursor.Current = declare32.vbnormal
            TrapError(vbcartecps.ret)
            ' When the block is not the insured block, only the timer interval is shortened and
            ' oklirevitale is left as it was.
            If vbcartecps.ret = VITALE_NO_BLOC_ASSURE Then
                VITALE.assure = SSVBuffer2Bloc(tbv)
                ' A block with two fields or fewer is not processed and only shows a message.
                If VITALE.assure.FieldsCount > 2 Then
                    ' A card under opposition stops the timer and returns the default retour after
                    ' warning the user.
                    If carte_en_opposition() Then
                        enlecturevit = False
                        oklirevitale = -1
                        enleve_vitale()
                        parametresExportXML.timerVitale.Enabled = False
                        interne = MsgBox("   ATTENTION ! " & vbLf & vbCr & "Cette carte VITALE est déclarée en OPPOSITION !" & vbLf & vbCr & _
                                "Elle ne peut être utilisée !", vbExclamation + vbOKCancel, "Lire carte VITALE")
                        Return retour
                    End If
                    ' A different card number, or no card marked present, runs full beneficiary
                    ' selection; otherwise the current benec block is read again from the same
                    ' card.
                    If VITALE.assure.Fields(VITALE_NUMERO_IMMAT) <> identvit Or Not vitale_presente Then
                        retour = charger_carte_vitale_xml(parametresExportXML.tpAmo, parametresExportXML.tpAmc)
                        If Not retour.ok_lire_vitale_xml Then
                            interface_librairie.afficheRelectureVitale()
                        End If
                        oklirevitale = 0
                    Else
                        If benec > 0 Then
                            tbv = Space(64000)
                            vbcartecps.ret = FISISV_RecupStruct(benec, tbv, 64000)
                            TrapError(vbcartecps.ret)
                            ' Either way charger_donnees_vitale runs next; only a successful read
                            ' replaces the stored block.
                            If vbcartecps.ret <> VITALE_NO_BLOC_BENEFICIAIRE Then
                                MsgBox("Erreur de lecture carte vitale")
                            Else
                                VITALE.benef(benec) = SSVBuffer2Bloc(tbv)
                                If Not controle_donnees_vitale(benec) Then
                                    enlecturevit = False
                                    oklirevitale = -1
                                    enleve_vitale()
                                    interne = MsgBox("   ATTENTION ! " & vbLf & vbCr & "Cette carte VITALE comporte des données incorrectes, vous ne pouvez pas facturer avec !" & vbLf & vbCr & _
                                            "Veuillez mettre à jour la carte !", vbExclamation + vbOKCancel, "Lire carte VITALE")
                                    Return retour
                                End If
                            End If
                            charger_donnees_vitale(benec)
                            oklirevitale = 0
                        Else
                            charger_carte_vitale()
                            oklirevitale = 0
                        End If
                    End If
                Else
                    MsgBox("carte bizarre ")
                End If
            Else
                parametresExportXML.timerVitale.Interval = timercourtvit
            End If
        Else
            enleve_vitale()
            parametresExportXML.timerVitale.Interval = timercourtvit
            oklirevitale = -1
        End If
        System.Windows.Forms.Cursor.Current = declare32.vbnormal
        enlecturevit = False

        Return retour
    End Function

    ''' <summary>
    ''' Yields to the message loop nbattent times (INI option attentexml, default 300) before
    ''' opening the file. For a configured "c:\transCAM\trfse.xml", rep is "c:\transCAM\" and Dir
    ''' supplies "trfse.xml". The file is deleted at the end whether or not the opening tag is
    ''' valid.
    ''' </summary>
    Public Sub gficxml()
        Dim i As Integer
        Dim nbattent As Integer
        nbattent = GetPrivateProfileint("options", "attentexml", 300, tcecini)
        For i = 1 To nbattent
            System.Windows.Forms.Application.DoEvents()

        Next
        Dim rep As String
        rep = ""
        If InStrRev(fichierxmlg, "\") > 0 Then
            rep = Left(fichierxmlg, InStrRev(fichierxmlg, "\"))
        End If
        fichierxml = rep & Dir(fichierxmlg)
        ' Logging is on unless the INI option logxml is set to a value other than 1.
        If GetPrivateProfileint("options", "logxml", 1, tcecini) = 1 Then
            interface_entree_generale_librairie.Log("Démarrage du traitement du fichier xml :" & fichierxml)
        End If

        FileOpen(1, fichierxml, OpenMode.Binary)
        deplaxml = 1
        FileGet(1, balisedebutxml, deplaxml)
        ' Because of Option Compare Text the UCase is not needed for a case-insensitive match; any
        ' other opening text rejects and deletes the file.
        If UCase(balisedebutxml) <> "<TRFSE>" Then
            MsgBox("Le Fichier " & fichierxml & " contient des données incorrectes ... " & vbLf & vbCr & _
                   "Revoyez votre paramétrage")
            FileClose(1)
            Kill(fichierxml)
            Exit Sub
        End If
        ' Parsing starts just after the seven-character tag, outside any tag.
        deplaxml = 8
        dansbalise = ""
        trtcontenuxml()
        ' Copies values found by the parse into facfse before the file is closed and deleted.
        facfse.ident.attCmuXML = facxml.ident.attcmu
        facfse.ident.contratCompXML = facxml.ident.contratcomp
        facfse.ident.situationssvitaleXML = patientxml.situationssvitale
        FileClose(1)
        Kill(fichierxml)


    End Sub
    ''' <summary>
    ''' GetPrivateProfileString ends the value with a null character inside the space-filled buffer.
    ''' Trim removes the spaces, and dropping the last character removes that null. The timer is
    ''' then enabled with no run marked in progress.
    ''' </summary>
    Public Sub inixml(ByRef txml As Timer)
        Dim buffer As String
        Dim strt As String
        Dim ilg As Integer
        buffer = Space(255)
        ilg = GetPrivateProfileString(sectionxml, sfichierxml, "c:\transCAM\trfse.xml", buffer, 255, tcecini)
        strt = Trim(buffer)
        fichierxmlg = Left(strt, Len(strt) - 1)
        encoursxml = False
        txml.Enabled = True
    End Sub
    ''' <summary>
    ''' Returns -1 without doing anything while a card read or an earlier run is active, or when no
    ''' path is set or nothing matches it. encoursxml is set before gficxml because gficxml's
    ''' DoEvents loop lets the timer fire again, and the flag makes those ticks return -1.
    ''' </summary>
    Public Function gtimerxml() As Int16
        If enlecturevit Then Return -1
        If encoursxml Then Return -1
        If fichierxmlg = "" Then Return -1
        If Dir(fichierxmlg) = "" Then Return -1
        'S'il y a un fichier de geren declenchement du traitement
        encoursxml = True
        gficxml()

        Return 0
    End Function
    ''' <summary>
    ''' Every non-empty field from the file must match the beneficiary at ind; empty fields are
    ''' skipped, so with all of them empty the result is True.
    ''' </summary>
    Public Function ok_lire_vitale_xml(ByRef ind As Object) As Boolean
        ok_lire_vitale_xml = True
        If patientxml.nom <> "" Then
            If UCase(patientxml.nom) <> UCase(VITALE.benef(ind).Fields(VITALE_NOM_PATRO)) Then
                ok_lire_vitale_xml = False
            End If
        End If
        If patientxml.prenom <> "" Then
            If UCase(patientxml.prenom) <> UCase(VITALE.benef(ind).Fields(VITALE_PRENOM)) Then
                ok_lire_vitale_xml = False
            End If
        End If
        ' A parsable birth date is turned into yyyyMMdd and compared with the first eight
        ' characters of the card's date, while datnaisc is compared with the whole field.
        If patientxml.datnais <> "" And IsDate(patientxml.datnais) Then
            If CDate(patientxml.datnais).ToString("yyyyMMdd") <> Left(VITALE.benef(ind).Fields(VITALE_DATE_NAISSANCE), 8) Then
                ok_lire_vitale_xml = False
            End If
        End If
        If patientxml.datnaisc <> "" Then
            If patientxml.datnaisc <> VITALE.benef(ind).Fields(VITALE_DATE_NAISSANCE) Then
                ok_lire_vitale_xml = False
            End If
        End If
        If patientxml.rg <> "" Then
            If patientxml.rg <> zerosivide(VITALE.benef(ind).Fields(VITALE_RANG_GEMELLAIRE)) Then
                ok_lire_vitale_xml = False
            End If
        End If
        ' The insured number is compared with the insured block, so this check gives the same
        ' result for every ind.
        If patientxml.ssassure <> "" Then
            If patientxml.ssassure <> VITALE.assure.Fields(VITALE_NUMERO_IMMAT) Then
                ok_lire_vitale_xml = False
            End If
        End If

    End Function
End Module
End Namespace
