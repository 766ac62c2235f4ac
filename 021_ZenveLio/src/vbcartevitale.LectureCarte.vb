' Reads a Vitale card through the Fisisv32 library, checks it, and loads the insured person's or a
' beneficiary's data into shared module state. It also turns ADR data into readable text for
' display. lire_carte_vitale is guarded by shared flags and retries the read in a loop. Depending
' on the return code, that loop restarts the library, restarts the CPS and asks for the PIN, or
' hands the code to controle_erreur_lecture_vitale. It then fetches the assure block at index 0
' and beneficiary blocks at later indices. differencesGénérales compares ADR_beneficiaire and
' ADR_assure fields with saved values, and getDonnesAt formats its work-accident lines.
Option Compare Text

Imports TLSi_AssertionLibrary2.cps
Imports System.Threading
Imports System.Xml

Imports Teleservices
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.Vitale_controledonnees
Imports Teleservices.structures_publiques_cps
Imports Teleservices.constantesVitale
Imports Teleservices.accesAdr
Imports Teleservices.Vitale_function
Imports Teleservices.Structures_publiques_services
Imports Teleservices.structures_publiques_generales
Imports Teleservices.Vitale_declaration
Imports Teleservices.declare32

Namespace ZenveLio
    Partial Module vbcartevitale

        ''' <summary>
        ''' Reads the card at the date from getDateLectureVitale. oklirevitale ends at 0 when data
        ''' was loaded, and at -1 on opposition, invalid beneficiary data or an unaccepted return
        ''' code. timer_vitale may be Nothing; each use checks it first. After enlecturevit is set,
        ''' every Exit Sub path clears it again so the next call is not blocked.
        ''' </summary>
        Sub lire_carte_vitale(ByRef timer_vitale As System.Windows.Forms.Timer, dateFeuilleDeSoin As String, mode_desynchro As Boolean)
            ' Re-entrancy guard: it returns at once while a Vitale or CPS read is running, when
            ' there is no reader, or when situec is 0.
            If enlecturevit Or enlecturecps Or pasdelecteur Or situec = 0 Then Exit Sub
            facfse.ident.fsesansvitale = False
            Dim dateDeLecture As Date
            ' Date.FromOADate(0) is the OLE automation zero date, used here as a reset value for
            ' both dates.
            datelecturesiperime1 = Date.FromOADate(0)
            datelecturesiperime2 = Date.FromOADate(0)
            ' Set before any library call, so a call arriving during Application.DoEvents below
            ' exits at the guard.
            enlecturevit = True
            Dim errornum As Integer

            Cursor.Current = Cursors.WaitCursor
            Dim CV_ret As Integer
            Dim dateReference As Date
            If encoursagrement <> 0 Then
                dateReference = CDate(dateFeuilleDeSoin)
            Else
                dateReference = Now
            End If
            ' A non-date string is rejected with a popup, and the flag set above is cleared
            ' because nothing else will clear it on this path.
            If Not IsDate(dateFeuilleDeSoin) Then
                teleservices_librairie.afficherPopUp("Date de la feuille de soins non numérique", popupErreurType.erreur)
                enlecturevit = False
                Exit Sub
            End If

            ' This initial value is replaced inside the loop before every read, where
            ' getDateLectureVitale supplies the date.
            If Not IsDate(facfse.ident.datpres) Then
                dateDeLecture = CDate(dateFeuilleDeSoin)
            Else
                dateDeLecture = CDate(facfse.ident.datpres)
            End If

            Dim tcec As String = Space$(255)
            Dim resultattcec As Integer
            ' Test mode, enabled when the ini option vitaleforceeentest equals 1. The test file
            ' settings in sesamini are cleared and the card is read once. If cartest.ini has a
            ' "fichier" entry for the card's serial number, that name is written back with
            ' numerofichiervitale set to 1.
            If GetPrivateProfileint("options", "vitaleforceeentest", 0, tcecini) = 1 Then
                resultattcec = WritePrivateProfileString("testssv", "numerofichiervitale", "0", sesamini)
                resultattcec = WritePrivateProfileString("testssv", "nomfichiervitale1", "", sesamini)
                CV_ret = Fisisv32.FISISV_LireDroitsVitale(G_resCPS,
                                                 G_resVitale,
                                                 codepin,
                                                 date_de_reference_AMO.ToString("yyyyMMdd"))


                chargerconstcommedroitsvitaleunquarante()
                ServiceCommon.TrapError(CV_ret)
                errornum = controle_erreur_lecture_vitale(CV_ret, mode_desynchro)
                If CV_ret = 0 And errornum = 0 Then
                    tbv = New String(" "c, 64000)
                    ' The buffer is pre-filled with 64000 spaces because the library writes into
                    ' it. Index 0 is the assure block, and the read only counts as one when the
                    ' return equals VITALE_NO_BLOC_ASSURE.
                    ret = Fisisv32.FISISV_RecupStruct(0, tbv, 64000)
                    ServiceCommon.TrapError(ret)
                    If ret = VITALE_NO_BLOC_ASSURE Then
                        VITALE.assure = InterfaceSSV.SSVBuffer2Bloc(tbv)
                        If VITALE.assure.FieldsCount > 2 Then
                            tcec = Space$(255)
                            resultattcec = GetPrivateProfileString(VITALE.assure.Fields(VITALE_NUMERO_SERIE), "fichier", "", tcec, 255, "cartest.ini")
                            ' GetPrivateProfileString returns the number of characters copied, so
                            ' Left$ trims the 255-space buffer. The default is an empty string, so
                            ' a serial number with no entry writes nothing.
                            If Left$(tcec, resultattcec) <> "" Then
                                CV_ret = WritePrivateProfileString("testssv", "numerofichiervitale", "1", sesamini)
                                CV_ret = WritePrivateProfileString("testssv", "nomfichiervitale1", Left$(tcec, resultattcec), sesamini)
                            End If
                        End If
                    End If
                End If
            End If
            ' Each pass reads the card again. There are three ways to leave:
            ' controle_erreur_lecture_vitale returning something other than 1 or 2 leaves the loop
            ' with CV_ret; a return of 1 aborts; a refused PIN prompt aborts. A return of 2, a
            ' library restart, or a confirmed PIN all go round again.
            While (True)
                enlecturevit = True
                Dim dateSaisie As String = ""
                ' The date is passed to the library as eight digits in yyyyMMdd order, and the
                ' same value is stored in datelecturevitale below.
                dateDeLecture = interface_entree_vitale.getDateLectureVitale(dateSaisie)
                CV_ret = Fisisv32.FISISV_LireDroitsVitale(G_resCPS,
                                                         G_resVitale,
                                                         codepin,
                                                         dateDeLecture.ToString("yyyyMMdd"))
                ' Code 1024 gets exactly one retry after pending UI messages are processed. The
                ' second result is used whatever it is.
                If CV_ret = 1024 Then
                    Application.DoEvents()
                    interface_entree_generale_librairie.Log("Erreur 1024 sur Lire_carte_VITALE")
                    CV_ret = Fisisv32.FISISV_LireDroitsVitale(G_resCPS,
                                                     G_resVitale,
                                                     codepin,
                                                     dateDeLecture.ToString("yyyyMMdd"))
                End If
                ' The constant tables are reloaded after every read, choosing the set by
                ' lecteurunquarante.
                If lecteurunquarante Then
                    chargerconstcommedroitsvitaleunquarante()
                Else
                    chargerconstcommedroitsvitale()
                    chargerconstcompunquarante()
                End If

                datelecturevitale = dateDeLecture
                Cursor.Current = Cursors.Default
                ServiceCommon.TrapError(CV_ret)
                ' For these three codes the Galsvw processes are killed and the library is
                ' terminated and re-initialised. No exit follows, so the loop reads the card
                ' again.
                If CV_ret = -1 Or CV_ret = 512 Or CV_ret = 4096 Then
                    KillProcess("Galsvw32", "", "")
                    KillProcess("Galsvw64", "", "")
                    Fisisv32.FISISV_SSV_TermLIB()
                    Fisisv32.FISISV_InitLIB()
                ElseIf (CV_ret = 61444 Or CV_ret = 61447 Or CV_ret = 61443 Or CV_ret = 61445 Or CV_ret = 65313 Or CV_ret = 65328) Then
                    KillProcess("CCM", "", "")
                    ' Redemarrage de la lib de la CPS
                    CpsUtil.reinitializeCPS()
                    If structures_publiques_librairie.interface_librairie.demanderCodePinSimple() Then Continue While
                    enlecturevit = False
                    oklirevitale = 0
                    enleve_vitale()
                    Exit Sub
                Else
                    ' controle_erreur_lecture_vitale decides the outcome of the remaining codes: 1
                    ' aborts, 2 retries, and any other value leaves the loop.
                    errornum = controle_erreur_lecture_vitale(CV_ret, mode_desynchro)
                    If errornum = 1 Then
                        enlecturevit = False
                        oklirevitale = 0
                        enleve_vitale()
                        Exit Sub
                    ElseIf errornum <> 2 Then
                        Exit While
                    End If
                End If
            End While
            ' Only these three return codes lead to fetching card data. Any other code clears the
            ' card, shortens the timer interval and sets oklirevitale to -1.
            If CV_ret = 0 Or CV_ret = 61441 Or CV_ret = 61444 Then
                Cursor.Current = Cursors.WaitCursor
                tbv = New String(" "c, 64000)
                ret = Fisisv32.FISISV_RecupStruct(0, tbv, 64000)
                Cursor.Current = Cursors.Default
                ServiceCommon.TrapError(ret)
                If ret = VITALE_NO_BLOC_ASSURE Then
                    VITALE.assure = InterfaceSSV.SSVBuffer2Bloc(tbv)
                    If VITALE.assure.FieldsCount > 2 Then
                        Dim cartoppo As Boolean
                        ' carte_en_opposition gets up to five attempts. A success sets i to 5,
                        ' which the next check turns into Exit For. After an exception, the
                        ' database is closed and reopened after one second and the act list is
                        ' re-initialised before the next try. If all five attempts throw, cartoppo
                        ' stays False.
                        For i As Integer = 0 To 4 Step 1
                            Try
                                cartoppo = carte_en_opposition()
                                i = 5
                            Catch ex As Exception
                            End Try
                            If (i = 5) Then
                                Exit For
                            End If
                            Try
                                bdd.Close()
                                bdd = Nothing
                            Catch ex As Exception

                            End Try
                            Thread.Sleep(1000)

                            If bdd Is Nothing Then
                                bdd = ouvrirBase(basefactu)
                            End If
                            interface_entree_vitale.initialiserListeSaisieActes(CInt(Val(situcps(situec).Fields(13))))
                        Next


                        ' For a card in opposition the timer is disabled as well as the card being
                        ' cleared, so the timer no longer fires until something re-enables it.
                        If cartoppo Then
                            enlecturevit = False
                            oklirevitale = -1
                            enleve_vitale()
                            If Not timer_vitale Is Nothing Then
                                timer_vitale.Enabled = False
                            End If
                            Dim reponse As Integer = MsgBox("   ATTENTION   " & Chr(10) & Chr(13) & "Cette carte VITALE est déclarée en OPPOSITION !" & Chr(10) & Chr(13) & "Elle ne peut être utilisée !", 48 & 1, "Lire carte VITALE")
                            Exit Sub
                        End If
                        ' A different immatriculation than identvit, or no card marked present,
                        ' reloads the whole card through charger_carte_vitale. Otherwise only the
                        ' beneficiary selected by benec is refreshed.
                        If VITALE.assure.Fields(VITALE_NUMERO_IMMAT) <> identvit Or Not vitale_presente Then
                            forclost = True
                            charger_carte_vitale()
                            oklirevitale = 0
                        Else
                            If benec > 0 Then
                                Dim bene As Short = 0
                                Dim benex As Short = 0
                                ' Walks RecupStruct indices from 1, counting only beneficiary
                                ' blocks, until the benec-th one is found or the return is
                                ' negative. Example with benec = 2: if index 1 gives a
                                ' beneficiary, index 2 another non-negative code, and index 3 a
                                ' beneficiary, the loop stops at index 3 with tbv holding that
                                ' block.
                                Do
                                    benex = benex + 1
                                    tbv = New String(" "c, 64000)
                                    ret = Fisisv32.FISISV_RecupStruct(benex, tbv, 64000)
                                    ServiceCommon.TrapError(ret)
                                    If ret = VITALE_NO_BLOC_BENEFICIAIRE Then
                                        bene = bene + 1
                                    End If
                                Loop Until ret < 0 Or bene = benec


                                ' ret still equals VITALE_NO_BLOC_BENEFICIAIRE only when the count
                                ' was reached. A negative return ends the loop with anything else.
                                If ret <> VITALE_NO_BLOC_BENEFICIAIRE Then
                                    teleservices_librairie.afficherPopUp("Erreur de lecture carte vitale", popupErreurType.erreur)
                                Else
                                    ' The block is stored at position benec, so the benec-th
                                    ' beneficiary found on the card fills slot benec.
                                    VITALE.benef(benec) = InterfaceSSV.SSVBuffer2Bloc(tbv)
                                    If Not controle_donnees_vitale(benec) Then
                                        enlecturevit = False
                                        oklirevitale = -1
                                        enleve_vitale()
                                        Dim reponse As Integer = MsgBox("   ATTENTION ! " & Chr(10) & Chr(13) & "Cette carte VITALE comporte des données incorrectes, vous ne pouvez pas facturer avec !" & Chr(10) & Chr(13) & "Veuillez mettre à jour la carte !", 48 & 1, "Lire carte VITALE")
                                        Exit Sub
                                    End If
                                End If
                                charger_donnees_vitale(benec)
                                oklirevitale = 0
                            Else
                                forclost = True
                                charger_carte_vitale()
                                oklirevitale = 0
                            End If
                        End If
                    Else
                        ' A block with fewer than three fields only raises a popup, and
                        ' oklirevitale keeps its previous value.
                        teleservices_librairie.afficherPopUp("carte bizarre ", popupErreurType.erreur)
                    End If
                Else
                    ' When index 0 is not an assure block, the next timer tick comes after the
                    ' shorter timercourtvit interval.
                    If Not timer_vitale Is Nothing Then
                        timer_vitale.Interval = timercourtvit
                    End If
                End If
            Else
                enleve_vitale()
                If Not timer_vitale Is Nothing Then
                    timer_vitale.Interval = timercourtvit
                End If
                oklirevitale = -1
            End If

            ' Restores the cursor on every path that reaches the end, including those whose inner
            ' branches only showed a popup.
            Cursor.Current = Cursors.Default
            enlecturevit = False
        End Sub

        ''' <summary>
        ''' Walks BeneficiaireDeSoins, then Assure, then OrganismeAMO by LocalName, so namespace
        ''' prefixes do not matter. Option Compare Text also makes the name comparisons
        ''' case-insensitive. Both outputs are reset to empty strings, so they stay empty when the
        ''' path is absent. If an element occurs more than once, the last one wins.
        ''' </summary>
        Public Sub recuperer_regime_caisse_adr(ByRef reponseNode As XmlNode, ByRef regime As String, ByRef caisse As String)
            regime = ""
            caisse = ""

            For Each nodeElement As XmlNode In reponseNode.ChildNodes
                If nodeElement.LocalName = "BeneficiaireDeSoins" Then
                    For Each nodeElement1 As XmlNode In nodeElement.ChildNodes
                        If nodeElement1.LocalName = "Assure" Then
                            For Each nodeElement3 As XmlNode In nodeElement1.ChildNodes
                                If nodeElement3.LocalName = "OrganismeAMO" Then
                                    For Each nodeElement2 As XmlNode In nodeElement3.ChildNodes
                                        ' The child name is upper-cased because Select Case
                                        ' matches it against upper-case keys.
                                        Dim cleRecherchee As String = nodeElement2.LocalName.ToUpper
                                        Select Case cleRecherchee
                                            Case "CODEREGIME"
                                                regime = nodeElement2.InnerText
                                            Case "CODECAISSEGESTIONNAIRE"
                                                caisse = nodeElement2.InnerText
                                        End Select
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If
            Next

        End Sub

        ''' <summary>
        ''' Returns "Maternité" when estMaternite accepts the situation code, and an empty string
        ''' otherwise. An empty result suppresses the bracketed label at its call site.
        ''' </summary>
        Private Function getLibelleSituation(situ As String)
            If estMaternite(situ) Then
                Return "Maternité"
            End If
            Return ""
        End Function

        ''' <summary>
        ''' Builds two texts. donnees lists every ADR_infos value. differencesText holds one "label
        ''' : old -&gt; new" line for each compared field whose ADR field differs from
        ''' valeursAComparer. The old value comes from valeursAComparer and the new one from
        ''' ADR_infos. The function returns True if any field differed. Birth date, birth rank, the
        ''' NIRs and the periods are listed but never compared.
        ''' </summary>
        Private Function differencesGénérales(ByRef differencesText As String, ByRef donnees As String, ByRef valeursAComparer As parametresDifferencesADRStructure) As Boolean
            Dim differents As Boolean = False
            differencesText = ""

            ' donnees is assigned here rather than appended, so any text passed in is discarded.
            donnees = "nom de famille : " & ADR_infos.nomFamille
            If ADR_beneficiaire.Fields(VITALE_NOM_PATRO) <> valeursAComparer.nomDeFamille Then
                differents = True
                differencesText = differencesText & "nom de famille : " & valeursAComparer.nomDeFamille & " -> " & ADR_infos.nomFamille
            End If

            donnees = donnees & ControlChars.CrLf & "nom usuel : " & ADR_infos.nomUsuel
            If ADR_beneficiaire.Fields(VITALE_NOM_USUEL) <> valeursAComparer.nomUsuel Then
                ' A line break goes in only when an earlier difference was written, so
                ' differencesText never starts with an empty line.
                If differents Then
                    differencesText = differencesText & ControlChars.CrLf
                End If

                differents = True
                differencesText = differencesText & "nom usuel : " & valeursAComparer.nomUsuel & " -> " & ADR_infos.nomUsuel
            End If

            donnees = donnees & ControlChars.CrLf & "prénom : " & ADR_infos.prenom
            If ADR_beneficiaire.Fields(VITALE_PRENOM) <> valeursAComparer.prenom Then
                If differents Then
                    differencesText = differencesText & ControlChars.CrLf
                End If

                differencesText = differencesText & "prénom : " & valeursAComparer.prenom & " -> " & ADR_infos.prenom
                differents = True
            End If

            donnees = donnees & ControlChars.CrLf & "qualite : " & ADR_infos.qualite
            ' The card's qualite is formatted with the pattern 00 before it is compared with the
            ' saved value.
            If Format(ADR_beneficiaire.Fields(VITALE_QUALITE), "00") <> valeursAComparer.qualite Then
                If differents Then
                    differencesText = differencesText & ControlChars.CrLf
                End If

                differencesText = differencesText & "qualite : " & valeursAComparer.qualite & " -> " & ADR_infos.qualite
                differents = True
            End If

            donnees = donnees & ControlChars.CrLf & "date de naissance : " & cvdatejjmmaaaa(ADR_infos.dateDeNaissance)
            donnees = donnees & ControlChars.CrLf & "rang de naissance : " & ADR_infos.rang

            donnees = donnees & ControlChars.CrLf & "nir beneficiaire: " & ADR_beneficiaire.Fields(VITALE_NIR_CERTIFIE) & " cle : " & ADR_beneficiaire.Fields(VITALE_CLE_NIR_CERTIFIE)
            donnees = donnees & ControlChars.CrLf & "nir assure: " & ADR_assure.Fields(VITALE_NUMERO_IMMAT) & " cle : " & ADR_assure.Fields(VITALE_CLE_MATRICULE)
            Dim medecinTraitant As Boolean = True
            ' The médecin traitant is treated as not declared when the RUF_AMO field is empty or
            ' starts with "1". Any other first character counts as declared.
            If ADR_beneficiaire.Fields(VITALE_RUF_AMO).Length = 0 Or Left$(ADR_beneficiaire.Fields(VITALE_RUF_AMO), 1) = "1" Then
                medecinTraitant = False
            End If
            If medecinTraitant Then
                donnees = donnees & ControlChars.CrLf & "signé une déclaration de medecin traitant"
            Else
                donnees = donnees & ControlChars.CrLf & "pas de medecin traitant"
            End If

            ' For this field only the new state is written, with no old -> new pair.
            If valeursAComparer.ancienMedecinTraitant <> medecinTraitant Then
                If differents Then
                    differencesText = differencesText & ControlChars.CrLf
                End If

                If medecinTraitant Then
                    differencesText = differencesText & "signé une déclaration de medecin traitant"
                Else
                    differencesText = differencesText & "plus de medecin traitant"
                End If

                differents = True
            End If

            donnees = donnees & ControlChars.CrLf & "regime : " & ADR_infos.regime
            If ADR_assure.Fields(VITALE_CODE_REGIME) <> valeursAComparer.regime Then
                If differents Then
                    differencesText = differencesText & ControlChars.CrLf
                End If

                differencesText = differencesText & "regime : " & valeursAComparer.regime & " -> " & ADR_infos.regime
                differents = True
            End If

            donnees = donnees & ControlChars.CrLf & "caisse gestionnaire : " & ADR_infos.caisse
            If ADR_assure.Fields(VITALE_CAISSE_GESTIONNAIRE) <> valeursAComparer.caisse Then
                If differents Then
                    differencesText = differencesText & ControlChars.CrLf
                End If

                differencesText = differencesText & "caisse gestionnaire : " & valeursAComparer.caisse & " -> " & ADR_infos.caisse
                differents = True
            End If

            donnees = donnees & ControlChars.CrLf & "centre gestionnaire : " & ADR_infos.centre
            If ADR_assure.Fields(VITALE_CENTRE_GESTIONNAIRE) <> valeursAComparer.centre Then
                If differents Then
                    differencesText = differencesText & ControlChars.CrLf
                End If

                differencesText = differencesText & "centre gestionnaire : " & valeursAComparer.centre & " -> " & ADR_infos.centre
                differents = True
            End If

            donnees = donnees & ControlChars.CrLf & "code gestion : " & ADR_infos.code_gestion
            If ADR_assure.Fields(VITALE_CODE_GESTION) <> valeursAComparer.codeGestion Then
                If differents Then
                    differencesText = differencesText & ControlChars.CrLf
                End If

                differencesText = differencesText & "code gestion : " & valeursAComparer.codeGestion & " -> " & ADR_infos.code_gestion
                differents = True
            End If

            donnees = donnees & ControlChars.CrLf & "situation particulière : " & getSituationParticuliereText(ADR_infos.codeSituationParticuliere)
            ' The raw codes are compared, while the difference text shows both codes through
            ' getSituationParticuliereText.
            If ADR_beneficiaire.Fields(VITALE_SERVICE_AMO) <> valeursAComparer.situationParticuliere Then
                If differents Then
                    differencesText = differencesText & ControlChars.CrLf
                End If

                differencesText = differencesText & "situation particulière : " & getSituationParticuliereText(valeursAComparer.situationParticuliere) & " -> " & getSituationParticuliereText(ADR_infos.codeSituationParticuliere)
                differents = True
            End If
            ' Lists the AMO rights periods 1 to ADR_nbPerAmo. The two sentinel dates tested below
            ' mark an open start or an open end, and each gives shorter wording.
            Dim nbPerAmo As Integer = accesAdr.ADR_nbPerAmo
            For indice As Integer = 1 To nbPerAmo Step 1
                Dim dateDebut As String = cvdatejjmmaaaa(accesAdr.ADR_perdAmo(indice).Fields(0))
                Dim dateFin As String = cvdatejjmmaaaa(accesAdr.ADR_perdAmo(indice).Fields(1))
                If dateDebut = "01/01/1800" Then
                    donnees = donnees & ControlChars.CrLf & "droits jusqu'au " & dateFin
                ElseIf dateFin = "31/12/3999" Then
                    donnees = donnees & ControlChars.CrLf & "droits à partir du " & dateDebut
                Else
                    donnees = donnees & ControlChars.CrLf & "droits du " & dateDebut & " au " & dateFin
                End If
            Next
            donnees = donnees & ControlChars.CrLf & "couverture : "
            Dim nbPerCc As Integer = accesAdr.ADR_nbPerCc
            For indice As Integer = 1 To nbPerCc Step 1
                Dim dateDebut As String = cvdatejjmmaaaa(accesAdr.ADR_percc(indice).Fields(0))
                Dim dateFin As String = cvdatejjmmaaaa(accesAdr.ADR_percc(indice).Fields(1))
                ' A coverage period open at both ends gets no date header, but its ald and
                ' situation line is still written.
                If (dateDebut <> "01/01/1800" Or dateFin <> "31/12/3999") Then
                    If dateDebut = "01/01/1800" Then
                        donnees = donnees & ControlChars.CrLf & "jusqu'au " & dateFin & ":"
                    ElseIf dateFin = "31/12/3999" Then
                        donnees = donnees & ControlChars.CrLf & "partir du " & dateDebut & ":"
                    Else
                        donnees = donnees & ControlChars.CrLf & "du " & dateDebut & " au " & dateFin & ":"
                    End If
                End If
                Dim libelleSituation As String = getLibelleSituation(accesAdr.ADR_percc(indice).Fields(3))
                ' ald shows "Non" when field 2 equals 0 and "Oui" for any other value. Field 3,
                ' the raw situation code, is shown first, followed by its label in brackets when
                ' one exists.
                donnees = donnees & ControlChars.CrLf & vbTab & "ald : " & IIf(accesAdr.ADR_percc(indice).Fields(2) = 0, "Non", "Oui") & " | situation : " & accesAdr.ADR_percc(indice).Fields(3)
                If libelleSituation.Length > 0 Then
                    donnees = donnees & " (" & libelleSituation & ")"
                End If
            Next

            If accesAdr.ADR_organismeAT.Length > 0 Then
                donnees = donnees & ControlChars.CrLf & "organisme AT : " & accesAdr.ADR_organismeAT
            End If
            Dim nbAt As Integer = accesAdr.ADR_nbAt
            ' One "AT :" line is written per work accident, numbered from 1, which getDonnesAt
            ' maps to field offsets.
            For It As Integer = 1 To nbAt Step 1
                Dim donneesAt As String = getDonnesAt(accesAdr.ADR_accidentTravail, It)
                donnees = donnees & ControlChars.CrLf & "AT : " & donneesAt
            Next
            Return differents
        End Function

        ''' <summary>
        ''' Each accident uses three consecutive fields starting at id_at * 3, so id_at = 1 reads
        ''' fields 3, 4 and 5. The first two fields head the text. The third is read as a yyyyMMdd
        ''' date in the common case, and as a padded number plus date when the type is "01" or the
        ''' date is not valid.
        ''' </summary>
        Public Function getDonnesAt(ByRef accidentTravail As SSVBloc, id_at As Integer) As String
            Dim date_fin_24 As String = accidentTravail.Fields(id_at * 3 + 2).PadLeft(6, "0")
            ' An eight-digit yyyyMMdd value is rearranged into dd/MM/yyyy. IsDate on this string
            ' then decides which branch formats the result.
            Dim date_fin As String = Mid(date_fin_24, 7, 2) & "/" & Mid(date_fin_24, 5, 2) & "/" & Left(date_fin_24, 4)
            ' If the type is "01", or the third field does not give a valid date, that field is
            ' treated as a 9-digit number padded with zeros. Under the practice's day-first
            ' culture CDate reads digits 5-6 as the day, digits 3-4 as the month, with 20
            ' subtracted when above 20, and digits 1-2 as the year, as choixat and
            ' getOrganismesAt read it. For example, "212503157" gives 03/05/2021.
            If accidentTravail.Fields(id_at * 3 + 1) = "01" Or Not IsDate(date_fin) Then
                Dim aaaa As String = Mid(accidentTravail.Fields(id_at * 3 + 2).PadLeft(9, "0"), 5, 2)
                Dim mm As String = Mid(accidentTravail.Fields(id_at * 3 + 2).PadLeft(9, "0"), 3, 2)
                If CDbl(mm) > 20 Then
                    mm = CDbl(mm) - 20
                End If
                Dim jj As String = Left(accidentTravail.Fields(id_at * 3 + 2).PadLeft(9, "0"), 2)
                Return accidentTravail.Fields(id_at * 3) & " " & accidentTravail.Fields(id_at * 3 + 1) & " n° " & accidentTravail.Fields(id_at * 3 + 2).PadLeft(9, "0") & " du " & CDate(aaaa & "/" & mm & "/" & jj).ToString("dd/MM/yyyy")
            End If

            ' Common case: the first two fields followed by the date formatted above, with no
            ' number part.
            Return accidentTravail.Fields(id_at * 3) & " " & accidentTravail.Fields(id_at * 3 + 1) & " du " & date_fin
        End Function

    End Module
End Namespace
