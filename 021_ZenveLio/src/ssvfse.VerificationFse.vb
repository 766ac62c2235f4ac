' Pre-signature checks for a bill, with three helpers: a message-box wrapper, a lookup of whether
' a service code needs a prescription, and a coefficient range check against the loaded service
' record. verifier_fse_avant_mise_en_forme runs its checks in a fixed order: reader configuration,
' patient choice, a duplicate search in the stored bills, the same-patient prompt, the no-card
' switch, field control and, in secure mode, a reread of the card with rights comparison. Every
' check returns False to stop. Much state is shared through globals such as facfse, benec, oldnum,
' oldnompre, snapcont and validpasprescrippoursf. Option Compare Text makes every string "=" here
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports Teleservices.fonctionsCommunes
Imports Teleservices.Structures_publiques_cpsSEL
Imports System.Web
Imports Teleservices.expressvitale
Imports Teleservices.Structures_publiques_services
Imports Teleservices.fonctionsTls
Imports Teleservices.Dialog
Imports Teleservices.fonctionsLog
Imports Teleservices.Dalezone
Imports Teleservices.facturationfse
Imports Teleservices.Declare32
Imports Teleservices.Structures_publiques_generales
Imports Teleservices.Declarat
Imports Teleservices.Structures_publiques_libelles
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_telefacturation
Imports Teleservices.Vitale_declaration
Imports Teleservices.Vitale_function
Imports Strfse.majcsv
Imports Teleservices.facturationfseF
Imports Teleservices.structures_publiques_dre
Namespace ZenveLio
Partial Public Module ssvfse


    Function msgboxe(ByRef Texte As Object, ByRef param As Object) As Integer
        '****************Note*********
        'cet alerte permet de signaler le mauvaise utilisation de la fonction CTL
        'le N° de la fonction doit être controlé lors de la saisie
        '***********************
        If param = MsgBoxStyle.OkOnly Then
            ' When param equals OkOnly (zero), the message gets only an exclamation icon, and the
            ' MsgBox result is returned to the caller.
            msgboxe = VB.MsgBox(Texte & Chr(10) & Chr(13), MsgBoxStyle.Exclamation, Nothing)
        Else
            ' Any other param is added to Critical, so the caller picks the buttons (for example
            ' OkCancel). The appended text explains OK versus Cancel, and the caller reads the
            ' button from the returned value.
            msgboxe = VB.MsgBox(Texte & Chr(10) & Chr(13) & "OK pour voir les anomalies suivantes" & Chr(10) & Chr(13) & "Annuler pour abandonner", CType(param + MsgBoxStyle.Critical, MsgBoxStyle), Nothing)
        End If
    End Function


    ''' <summary>
    ''' Returns a Short: 0 means no prescription is needed, and True assigned to a Short gives -1,
    ''' which means one is needed. A code missing from prestadiv gives 0 and exits before the SF
    ''' question, even for SF.
    ''' </summary>
    Function necessiteprescription(ByRef prestap As String) As Short
        ' Quotes are doubled so a code holding an apostrophe still builds a valid SQL literal.
        sqlstr = "select * from prestadiv where codeprestation='" & Replace(Trim(prestap), "'", "''") & "'"
        snapcont = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If snapcont.EOF And snapcont.BOF Then
            necessiteprescription = 0
            snapcont.Close()
            snapcont = Nothing
            Exit Function
        Else
            snapcont.MoveFirst()
            ' With Option Compare Text, a lowercase "o" in the prescription column also counts as
            ' needing a prescription.
            If videsinull(snapcont.Fields("prescription")) = "O" Then
                necessiteprescription = True
            Else
                necessiteprescription = 0
            End If
            snapcont.Close()
            snapcont = Nothing
            ' Only SF goes on to the question below; for every other code the table value is
            ' final. The comparison ignores case, so "sf" behaves the same way.
            If prestap = "SF" Then 'on gere le SF avec des props pysiques
            Else
                Exit Function
            End If
        End If
        '----------------------traitemnet particulier pour les SF------------------------------------
        'si le code presta = SF, il fautverifier si les actes necessitent ou non une prescription de pregnantes, comme on saisi quunde seule presta à la fois,il n'y a qu'un seul acte avec ce code)
        'la variable globale validpasprescrippoursf va enregistrer le choix de l'utilisateur
        '0=au debut pas de question
        '1 =modal yes  presciption medicale
        '2 modal n0 pas de prescripotion

        Select Case validpasprescrippoursf

            ' The user is asked only when the cached answer is 0. A yes or no is stored in
            ' validpasprescrippoursf, and later calls reuse it without asking again.
            Case 0 'on est au debut
                Dim rep As Integer = MsgBox("Le traitement SF est-il l'observation et le traitement à domicile d'une grossesse demandant une surveillance intensive (soumise à prescription médicale)", MsgBoxStyle.YesNo)
                If rep = MsgBoxResult.Yes Then
                    validpasprescrippoursf = 1
                    necessiteprescription = True
                Else
                    validpasprescrippoursf = 2
                    necessiteprescription = 0
                End If
            ' Cases 1 and 2 replace the prestadiv value for SF. For any other value of the global,
            ' the table value set above is kept.
            Case 1 'on repond oui 
                necessiteprescription = True
            Case 2 'non : une prescription nest paos obliatoire (cas des actes Z)
                necessiteprescription = 0
        End Select

    End Function

    ''' <summary>
    ''' The check runs only when the globally loaded prescont describes the same service code. A
    ''' bound of zero or less means that bound is not set. Example: coefmin 1 and coefmax 4 accept
    ''' 2.5 and reject 0.5 or 5.
    ''' </summary>
    Function controlecoefficient(ByRef prestap As String, ByRef coef As Single) As Boolean
        controlecoefficient = False
        'on verifie la coherence de coefficient par rapport a l'acte CCAM ou LPP
        If prescont.presta_Renamed = prestap Then

            Dim vala As Double
            vala = prescont.coefmin
            If vala > 0 Then 'on a trouve le coefmin
                If vala > coef Then
                    controlecoefficient = False
                    Exit Function
                End If
            End If
            vala = prescont.coefmax
            If vala > 0 Then 'on a trouve le coefmax

                If vala < coef Then
                    controlecoefficient = False
                    Exit Function
                End If
            End If
            ' Even inside the bounds, a coefficient of 10000 or more is refused.
            If coef >= 10000 Then
                controlecoefficient = False
            Else
                controlecoefficient = True
            End If
        Else
            ' When the service code differs, an empty loaded code quietly returns False. Any other
            ' mismatch shows a message, and the result stays False from the first line.
            If prescont.presta_Renamed = "" Then
                controlecoefficient = False
            Else
                MsgBox("Voir MR controlecoefficient avec presta invalide")
            End If

        End If


    End Function


    ''' <summary>
    ''' Returns True only when every check below passes. timer_vitale and dateFeuilleDeSoins are
    ''' passed on to lire_carte_vitale when the card is reread.
    ''' </summary>
    Public Function verifier_fse_avant_mise_en_forme(ByRef timer_vitale As Timer, ByVal dateFeuilleDeSoins As String) As Boolean

        ' A TLA bill is blocked when no TLA is configured, or when only 1.3 readers exist and the
        ' bill carries a DRE. A mix of 1.3 and 1.4 readers only warns and goes on.
        If facfse.ident.fseTLA Then
            If TLA_Config() = eConfigTLA.eConfigTLA_NADA Then
                Cursor.Current = Cursors.Default
                MsgBox("Aucun TLA n'est configuré sur ce poste, " & vbCrLf & "il n'est pas possible de signer une facture en mode TLA.", MsgBoxStyle.Exclamation, "TransCAM")
                Return False
            ElseIf TLA_Config() = eConfigTLA.eConfigTLA_130 Then
                If facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then
                    Cursor.Current = Cursors.Default
                    MsgBox("Tous les TLA configuré sur ce poste sont en version 1.3." & vbCrLf & vbCrLf & "Les TLA 1.3x n'acceptant pas les DRE," & vbCrLf & "il n'est pas possible de signer une DRE en mode TLA.", MsgBoxStyle.Exclamation, "TransCAM")
                    Return False
                End If
            ElseIf TLA_Config() = eConfigTLA.eConfigTLA_130_140 Then
                If facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then
                    MsgBox("Un ou plusieurs TLA 1.3x sont configurés sur ce poste." & vbCrLf & vbCrLf & "Les TLA 1.3x n'acceptant pas les DRE," & vbCrLf & "cette facture ne pourra pas être chargée que dans un TLA 1.4.", MsgBoxStyle.Exclamation, "TransCAM")
                End If
            End If
        End If

        forclost = 0
        ' A benec of 0 means no beneficiary is selected.
        If benec = 0 Then
            Cursor.Current = Cursors.Default
            VB.MsgBox("Il faut au moins choisir un patient" & Chr(10) & Chr(13) & "Ou bien lire une carte VITALE")
            Return False
        End If

        ' The duplicate search is skipped when encoursagrement is 1.
        If encoursagrement <> 1 Then
            Dim _stockSnap As DAO.Recordset = Nothing
            Dim _fseSnap As DAO.Recordset = Nothing
            Try
                Dim _actesStr As String = ""
                Dim _actesFacture As List(Of structures_publiques_fse.tPresta) = getActesFacture()
                ' The codes are joined in the order getActesFacture returns them, for example
                ' "C,K". A stored bill matches only if SDES_ACTES_FACTURE holds the same codes in
                ' the same order.
                For i = 0 To _actesFacture.Count - 1
                    If i > 0 Then _actesStr &= ","
                    _actesStr &= _actesFacture.Item(i).codePresta
                Next
                Dim _stockSqlStr As String = "Select * FROM STOCKAGE_DES WHERE SDES_ANNULEE = False AND SDES_NOSECU='" +
                    Replace(VITALE.assure.Fields(VITALE_NUMERO_IMMAT), "'", "''") +
                    "' AND SDES_PRENOMPATIENT='" + Replace(VITALE.benef(benec).Fields(VITALE_PRENOM), "'", "''") + "' AND SDES_ACTES_FACTURE='" + Replace(_actesStr, "'", "''") + "'"
                _stockSnap = bdd.OpenRecordset(_stockSqlStr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                Dim bDejaFacture As Boolean = False
                While Not _stockSnap.EOF
                    Dim dessCode As String = _stockSnap.Fields("SDES_CODE").Value
                    ' Only unsigned FSE lines of the matching, not-cancelled stored bills are
                    ' scanned, and dessCode is placed in the query as a bare number.
                    _fseSnap = bdd.OpenRecordset("select * from STOCKAGE_FSE where (SFSE_SIGNEE = False AND SFSE_CODE_STOCK = " + dessCode + ") order by SFSE_CODE", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    While Not _fseSnap.EOF
                        Dim _blocStr As String = _fseSnap.Fields("SFSE_SSVBLOC").Value
                        ' Only blocks with this prefix are parsed. In them, field 3 holds the
                        ' service code and field 1 holds the date, which is compared to the act
                        ' date formatted to the minute as yyyyMMddHHmm.
                        If Left(_blocStr, 6) = "001610" Then
                            Dim bTrouve As Boolean = False
                            Dim Bloc As SSVBloc = InterfaceSSV.SSVBuffer2Bloc(_blocStr)
                            Dim codePresta As String = Bloc.Fields(3)
                            Dim dateActe As String = Bloc.Fields(1)
                            For ii = 0 To _actesFacture.Count - 1
                                If codePresta = _actesFacture.Item(ii).codePresta And dateActe = CDate(_actesFacture.Item(ii).dateActe).ToString("yyyyMMddHHmm") Then
                                    bDejaFacture = True
                                    ' Exit While leaves only the inner block loop. The outer loop
                                    ' over stored bills keeps running, and bDejaFacture stays
                                    ' True.
                                    Exit While
                                End If
                            Next
                        End If
                        _fseSnap.MoveNext()
                    End While
                    _fseSnap.Close()
                    _fseSnap = Nothing
                    _stockSnap.MoveNext()
                End While
                _stockSnap.Close()
                _stockSnap = Nothing
                If bDejaFacture Then
                    Cursor.Current = Cursors.Default
                    ' A yes restores the wait cursor and goes on; any other answer stops the
                    ' check.
                    Dim valToto As Integer = VB.MsgBox("Attention ces actes ont déjà étés facturés le même jour pour le même patient, êtes vous sûr de vouloir continuer ? (ces actes pourraient être rejetés)", MsgBoxStyle.YesNo)
                    If valToto = vbYes Then
                        Cursor.Current = Cursors.WaitCursor
                    Else
                        Return False
                    End If
                End If
            Catch ex As Exception
                ' On any exception the open recordsets are closed and the duplicate search counts
                ' as passed. bDejaFacture lives inside the Try, so a match already found is
                ' dropped.
                Log(ex.Message)
                If _fseSnap IsNot Nothing Then _fseSnap.Close()
                If _stockSnap IsNot Nothing Then _stockSnap.Close()
            End Try
        End If

        ' oldnum and oldnompre are set at the start of the secure-mode block below. So this prompt
        ' appears when the last secure-mode check was for the same insured number and name.
        If oldnum = VITALE.assure.Fields(VITALE_NUMERO_IMMAT) And oldnompre = VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM) Then
            Cursor.Current = Cursors.Default
            Dim valToto As Integer = VB.MsgBox("Nouvelle feuille de soins pour le même patient ?", MsgBoxStyle.YesNo)
            If valToto = vbYes Then
                Cursor.Current = Cursors.WaitCursor
            Else
                Return False
            End If
        End If


        Dim bAvecTelemedecine As Boolean = possedeUnActeDeTelemedecine()
        Dim bAvecIVG As Boolean = possedeUnActeDeIVG()
        ' Telemedicine or IVG acts force no-card billing. Degraded and secure modes are cleared,
        ' so the card reread block further down is skipped for these bills.
        If bAvecTelemedecine Or bAvecIVG Then
            facfse.ident.mode_sansVitale = True
            facfse.ident.fsesansvitale = True
            facfse.ident.mode_degrade = False
            facfse.ident.mode_securisee = False
            ' The coverage situation comes from the first entered line only.
            facfse.ident.situationsansvitale = saisiefse(0).couvertureligne.ald + saisiefse(0).couvertureligne.situation
            facfse.ident.codeCouvertureRenseigne = True
            ' The confirmation is asked only for telemedicine, and only when neither ADR nor a
            ' present card is used, so stringToCheck is always filled when shown.
            If Not facfse.ident.avecAdr And Not vitale_presente And bAvecTelemedecine Then
                Dim stringToCheck As String = ""
                If bAvecTelemedecine Then stringToCheck = "d'un acte de télémédecine"
                Dim valToto As Int32 = VB.MsgBox("Attention, facturation " & stringToCheck & " sans utiliser ni la carte Vitale ni le service ADR" & vbCrLf & "Etes vous certain de vouloir continuer ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
                If valToto = vbNo Then
                    Return False
                End If
            End If
        End If


        ' This warning appears only in encoursagrement mode, when the messagetp ini key (default
        ' 1) is nonzero, an amount is due, the third-party code is below 2 and the bill is not
        ' enriched. It is informational, and the check goes on.
        If encoursagrement = 1 And GetPrivateProfileint("general", "messagetp", 1, tcecini) And facfse.ident.mtdu > 0 And (Val(getCodeTiersPayant()) < 2 And Not fseEnrichie) Then
            VB.MsgBox("Attention fse sans tiers payant !!!! ")
        End If
        ' Both flags are set just before controlechampsfse, and a negative result from that call
        ' stops the check.
        controleprov = True
        controledef = False


        Cursor.Current = Cursors.WaitCursor
        Dim lareponse As Short
        lareponse = controlechampsfse()
        Cursor.Current = Cursors.WaitCursor
        If lareponse < 0 Then   'si erreur
            Cursor.Current = Cursors.Default
            Return False
        End If
        Dim noPolice As String = ""
        Dim noAdherent As String = ""
        ' The complementary policy and member numbers are taken before any card reread, so the
        ' comparison at the end can detect rights that changed.
        noPolice = voirdroitscomp(benec, date_de_reference_AMC, facfse.ident.en_AME, Date.MinValue)
        noAdherent = vbcartevitale.nocontratcomp(benec, date_de_reference_AMC, facfse.ident.en_AME)


        Dim datelectvitale As String

        Dim noAdherentCMU As String

        Dim noingencli, noingencli2 As String

        Dim zfd As Date

        Dim remp_gestion_cmu As Int32

        Dim ditdif As Boolean

        Dim posi As Short
        Dim datsit As String
        Dim numsit As String
        Dim codeproduit As String
        Dim rderps As String

        datelectvitale = ""
        noAdherentCMU = ""
        noingencli = ""
        noingencli2 = ""

        If facfse.ident.mode_securisee Then

            ' The patient identity is recorded before the reread. It serves the comparison further
            ' down and the same-patient prompt on the next call.
            oldnum = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
            oldnompre = VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM)
            Cursor.Current = Cursors.Default
            'on propose la mise à jour des droits sur la vitale
            If VITALE_TYPE_LECTURE = 1 Or (VITALE_TYPE_LECTURE = 2 And Not facfse.ident.avecAPCV) Then
                If IsDate(datelecturevitale) Then
                    If IsDate(date_de_reference_AMO) Then
                        If getDateLectureVitale(datelectvitale) <> datelecturevitale Then
                            lire_carte_vitale(timer_vitale, dateFeuilleDeSoins, facfse.ident.mode_desynchro)
                        End If
                    End If
                    If IsDate(saisiefse(0).datesaisie) Then
                        If CDate(saisiefse(0).datesaisie) < datelecturevitale Then
                            lire_carte_vitale(timer_vitale, dateFeuilleDeSoins, facfse.ident.mode_desynchro)
                        End If
                    End If
                End If
            End If

            ' For CMU or a forced complementary, the member number is kept before the reread and
            ' written back afterwards, unless the reading type is 2. A reread would otherwise
            ' replace it with the card's value.
            If facfse.ident.en_CMU Or facfse.ident.mutuelleforcee Then
                noAdherentCMU = vbcartevitale.nocontratcomp(benec, date_de_reference_AMC, facfse.ident.en_AME)
                If VITALE_TYPE_LECTURE = 0 Then
                    lire_carte_vitale(timer_vitale, dateFeuilleDeSoins, facfse.ident.mode_desynchro)
                End If
                If VITALE_TYPE_LECTURE <> 2 Then
                    VITALE.benef(benec).Fields(VITALE_COMPL_MUTUELLE) = noAdherentCMU
                End If
            Else
                If VITALE_TYPE_LECTURE = 0 Then
                    lire_carte_vitale(timer_vitale, dateFeuilleDeSoins, facfse.ident.mode_desynchro)
                End If
            End If
            ' After the reread the card must be present, unless APCV is used. The insured number
            ' and name must also equal the values recorded above, so a different card cannot be
            ' billed silently.
            If Not vitale_presente And Not facfse.ident.avecAPCV Then
                Cursor.Current = Cursors.Default
                VB.MsgBox("Problème de lecture de la carte VITALE. Relisez-la (Fonction F2) et confirmez l'enregistrement")
                Return False
            End If
            If oldnum <> VITALE.assure.Fields(VITALE_NUMERO_IMMAT) Or oldnompre <> VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM) Then
                Cursor.Current = Cursors.Default
                VB.MsgBox("La carte VITALE a été relue et le nom ou le prénom sont différents. Vérifiez les éléments et confirmez l'enregistrement")
                Return False
            End If

            ' ditdif stays unset unless the acts are not a series. It is passed to rech_date_AMO
            ' with the first service date taken from datpres.
            If Not facfse.ident.actes_en_serie Then
                ditdif = True
            End If

            '****************************rechecher la date AMO
            datsit = CStr(date_de_reference_AMO)
            numsit = facfse.ident.datpres  'on sait que datpres contient les dates de service donc qu'au mlnimum la premiere date de service
            codeproduit = typps
            rderps = situcps(CInt(situec)).Fields(13)

            posi = rech_date_AMO(datsit, numsit, facfse.ident.datfse, codeproduit, rderps,
          ditdif, date_de_reference_AMO, zfd,
          VITALE.assure.Fields(VITALE_CODE_REGIME))

            ' Any position other than 1 falls back to the reference AMO date as the date for the
            ' CMU contract checks.
            If posi <> 1 Then
                zfd = date_de_reference_AMO
            End If

            ' When the bill is flagged CMU but the contract no longer checks out, both third-party
            ' flags are cleared, the patient display and complementary contract are reset, and the
            ' check stops.
            If facfse.ident.topcmu And Not facfse.ident.en_CMU And Not cbvforcagecmu Then
                If Not vbcartevitale.contratCMU140(benec, remp_gestion_cmu, facfse.ident.cc.modegestion, noingencli, noingencli2, zfd, "") Then
                    Cursor.Current = Cursors.Default
                    VB.MsgBox("La carte VITALE a été relue et les droits CMU ont changé. Vérifiez les éléments et confirmez l'enregistrement")
                    widentct = 0
                    facfse.ident.tpAmc_b = False
                    facfse.ident.tpcomp = IIf(facfse.ident.tpAmc_b, "O", "N")
                    facfse.ident.tpAmo_b = False
                    facfse.ident.tpamo = IIf(facfse.ident.tpAmo_b, "O", "N")
                    interface_librairie.majongpat()
                    razcontratcomp()
                    ' Clearing oldnompre means the name comparison at the start cannot match on
                    ' the next call, because the built name always holds a space. The same-patient
                    ' prompt is therefore skipped.
                    oldnum = 99999999
                    oldnompre = ""

                    Return False
                End If
            End If
            If Not facfse.ident.topcmu And Not (siforcageAMO("N") And facfse.ident.cc.modegestion = 1) And Not cbvcontratmodifie Then
                'on suppose que lont a deja lu la carte
                If vbcartevitale.contratCMU140(benec, remp_gestion_cmu, facfse.ident.cc.modegestion, noingencli, noingencli2, zfd, "") Then
                    ' A CMU contract found on the card stops the check unless its code is 10, 11
                    ' or 30, or 31 while repcomplementaireseparee is not 6. Example: 31 with 6
                    ' stops; 31 with 2 goes on.
                    If remp_gestion_cmu <> 10 And remp_gestion_cmu <> 11 And remp_gestion_cmu <> 30 Then
                        If Not (remp_gestion_cmu = 31 And repcomplementaireseparee <> 6) Then 'cas actimu
                            Cursor.Current = Cursors.Default
                            VB.MsgBox("La carte VITALE a été relue et les droits CMU ont changé. Vérifiez les éléments et confirmez l'enregistrement")
                            oldnum = 99999999
                            oldnompre = ""
                            Return False
                        End If
                    End If
                End If
            End If

            ' Rights are compared again after the possible reread. A changed policy or member
            ' number stops the check, unless top_m_b or a forced complementary applies.
            If (voirdroitscomp(benec, date_de_reference_AMC, facfse.ident.en_AME, Date.MinValue) <> noPolice _
      Or vbcartevitale.nocontratcomp(benec, date_de_reference_AMC, facfse.ident.en_AME) <> noAdherent) _
      And Not facfse.ident.top_m_b And Not facfse.ident.mutuelleforcee Then
                Cursor.Current = Cursors.Default
                VB.MsgBox("La carte VITALE a été relue et les droits ont changé. Vérifiez les éléments et confirmez l'enregistrement")
                ' If the rights now read "N", complementary third-party payment is switched off
                ' before returning, so the next attempt starts without it.
                If voirdroitscomp(benec, date_de_reference_AMC, facfse.ident.en_AME, Date.MinValue) = "N" Then
                    facfse.ident.tpAmc_b = False
                    facfse.ident.tpcomp = "N"
                End If
                oldnum = 99999999
                oldnompre = ""
                Return False
            End If
        End If

        Return True

    End Function
End Module
End Namespace
