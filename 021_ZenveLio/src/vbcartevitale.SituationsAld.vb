Option Compare Text

Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.Vitale_function
Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales
Imports ZenveLio.mtesttarifs
Imports ZenveLio.Interop_FSE
Imports System.ServiceModel
Imports ZenveLio.accesbd32
Imports TLSi_AssertionLibrary2.SamlAssertion
Imports System.ServiceModel.Channels
Imports OpenPop
Imports Teleservices.structures_publiques_contacteur
Imports DAO

Namespace ZenveLio
Partial Module vbcartevitale

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Traitement Vitale

    ''' <summary>
    ''' Pour chaque benef, retourne si contrat CCMU ou non et si son statut de MUT sans contrat est fourni par VITALE ou non
    ''' Test si contrat CMU, ajout contrat CMUBIS 23/02/2021
    ''' Ajout contrat DECMUTER 23/04/2021
    ''' </summary>
    ''' <param name="ind"></param>
    ''' <param name="typedecmu"></param>
    ''' <param name="modegest"></param>
    ''' <param name="datedebut"></param>
    ''' <param name="datefin"></param>
    ''' <param name="DateReference"></param>
    ''' <param name="contratforce"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function contratCMU140(ByVal ind As Short, ByRef typedecmu As Integer, ByRef modegest As Short, ByRef datedebut As String,
                               ByRef datefin As String, ByVal DateReference As Date, ByVal contratforce As String) As Boolean
        Dim datedeb As String
        Dim datef As String
        Dim indrenc As Integer
        ' Only the result and typedecmu are reset. modegest, datedebut and datefin keep the
        ' caller's values unless a branch sets them, so callers must initialise them.
        contratCMU140 = False
        typedecmu = 0
        datedeb = ""
        datef = ""
        If contratforce <> "" Then                                          ' Contrat ou % forcé par la saisie sur la fiche Patient
            ' Option Compare Text makes these comparisons case-insensitive, but the nine leading
            ' spaces must match exactly.
            If contratforce = "         M" Then                             ' Test contrat CMU Forcé
                contratCMU140 = True
                typedecmu = 1
                modegest = 1
            Else
                If contratforce = NO_CONTRAT_CMU Then               ' Test contrat CMU Forcé
                    contratCMU140 = True
                    typedecmu = 1
                    modegest = 1
                Else
                    If contratforce = NO_CONTRAT_CMU_BIS Then       ' Test contrat CMUBIS Forcé
                        contratCMU140 = True
                        typedecmu = 3
                        modegest = 1
                    Else
                        If contratforce = NO_CONTRAT_CMU_TER Then       ' Test contrat DECMUTER Forcé
                            contratCMU140 = True
                            typedecmu = 10
                            modegest = 1
                        Else
                            ' An unrecognised forced value falls back to topcmu. typedecmu stays 0
                            ' and modegest is left unchanged.
                            contratCMU140 = facfse.ident.topcmu
                        End If
                    End If
                End If
            End If
        Else
            If VITALE_TYPE_LECTURE = 2 Then                         ' Lecture par CPS version 1.40
                ' The AMO service period is used only when the card has neither mutuelle nor
                ' complementary data. If its dates do not cover DateReference, control falls
                ' through to the rights search below.
                If VITALE.cbenef(ind).nbmutuelle = 0 And VITALE.cbenef(ind).nbdonneescomp = 0 Then
                    datedeb = cvdatejjmmaaaa(VITALE.benef(ind).Fields(VITALE_DEBUT_SERVICE_AMO))
                    datef = cvdatejjmmaaaa(VITALE.benef(ind).Fields(VITALE_FIN_SERVICE_AMO))
                    If IsDate(datedeb) And IsDate(datef) Then
                        If DateReference >= CDate(datedeb) And DateReference <= CDate(datef) Then
                            datedebut = datedeb
                            datefin = datef
                            Select Case VITALE.benef(ind).Fields(VITALE_SERVICE_AMO)
                                Case "1", "01"                                              ' Régime général
                                    contratCMU140 = True
                                    typedecmu = 1
                                    modegest = 1
                                Case "2", "02"                                              ' MSA
                                    contratCMU140 = True
                                    typedecmu = 2
                                    modegest = 1
                                Case "3", "03"                                              ' Prévision contrat CMU
                                    contratCMU140 = True
                                    typedecmu = 3
                                    modegest = 1
                                Case "10"
                                    contratCMU140 = True
                                    typedecmu = 10
                                    modegest = 1
                                Case Else
                            End Select
                            ' This exits once the AMO dates cover DateReference, even when the
                            ' service code is unknown. The result is then False but datedebut and
                            ' datefin are already set.
                            Exit Function
                        End If
                    End If
                End If
                ' The same indrenc indexes both perdmut and donneescomp.
                indrenc = inddroitscomp140(ind, DateReference)      ' Rechercher indice des droits valides
                If indrenc > 0 Then
                    If VITALE.cbenef(ind).nbmutuelle > 0 Then
                        If VITALE.cbenef(ind).nbpermutuelle > 0 Then
                            ' If nbpermutuelle is 0, datedeb and datef stay empty and the mutuelle
                            ' block below is skipped.
                            datedeb = cvdatejjmmaaaa(VITALE.cbenef(ind).perdmut(indrenc).Fields(VITALE_MUT_DEBUTDROITS))            ' Date de début PER de la Mutuelle utilisée
                            datef = cvdatejjmmaaaa(VITALE.cbenef(ind).perdmut(indrenc).Fields(VITALE_MUT_FINDROITS))                ' Date de fin de PER de la mutuelle utilisée
                        End If
                        If IsDate(datedeb) And IsDate(datef) Then
                            If DateReference >= CDate(datedeb) And DateReference <= CDate(datef) Then
                                datedebut = datedeb
                                datefin = datef
                                ' The contract number is always taken from mutuelle(1), whatever
                                ' indrenc is. These are separate Ifs, so a later match overwrites
                                ' an earlier one.
                                If Trim(VITALE.cbenef(ind).mutuelle(1).Fields(VITALE_MUT_IDENT)) = NO_CONTRAT_CMU Then
                                    contratCMU140 = True                                    ' Bénéficiaire à un contrat CMU
                                    typedecmu = 1
                                    modegest = 1
                                End If
                                If Trim(VITALE.cbenef(ind).mutuelle(1).Fields(VITALE_MUT_IDENT)) = NO_CONTRAT_CMU_BIS Then
                                    contratCMU140 = True                                    ' Bénéficiaire à un contrat CMUBIS
                                    typedecmu = 3
                                    modegest = 1
                                End If
                                If Trim(VITALE.cbenef(ind).mutuelle(1).Fields(VITALE_MUT_IDENT)) = NO_CONTRAT_CMU_TER Then
                                    contratCMU140 = True                                    ' Bénéficiaire à un DECMUTER
                                    typedecmu = 10
                                    modegest = 1
                                End If

                                ' Service code exactly "10" overrides any contract found above
                                ' with type 11.
                                If VITALE.benef(ind).Fields(VITALE_SERVICE_AMO) = "10" Then
                                    contratCMU140 = True
                                    typedecmu = 11
                                    modegest = 1
                                End If
                            End If
                        End If
                    End If
                    ' This block runs after the mutuelle block and can overwrite its result and
                    ' dates. It only checks that both dates parse and does not compare them with
                    ' DateReference.
                    If VITALE.cbenef(ind).nbdonneescomp > 0 Then
                        datedeb = cvdatejjmmaaaa(VITALE.cbenef(ind).donneescomp(indrenc).Fields(VITALE_COMPL_DEBUTVALID))   ' date de début de prise en charge de la CMU complémentaire
                        datef = cvdatejjmmaaaa(VITALE.cbenef(ind).donneescomp(indrenc).Fields(VITALE_COMPL_FINVALID))       ' date de fin de prise en charge de la CMU complémentaire
                        If IsDate(datedeb) And IsDate(datef) Then
                            datedebut = datedeb
                            datefin = datef
                            Select Case VITALE.benef(ind).Fields(VITALE_SERVICE_AMO)
                                Case "3", "03"                                              ' Prévision contrat CMU
                                    contratCMU140 = True
                                    typedecmu = 23
                                    modegest = 2
                                Case "10"
                                    contratCMU140 = True
                                    typedecmu = 30
                                    modegest = 2
                                Case Else
                            End Select
                            ' The treatment indicator is tested after the service code, so codes
                            ' 60, 62, 63, 72 and 73 override type 23 or 30 with 31.
                            Select Case VITALE.cbenef(ind).donneescomp(indrenc).Fields(VITALE_COMPL_INDICTRT)
                                Case "60", "62", "63", "72", "73"
                                    contratCMU140 = True                                ' cms_ouver_droit_cartecmu_sansctrt
                                    typedecmu = 31
                                    modegest = 2
                                Case Else
                            End Select
                        Else
                            ' Date non cohérente
                        End If
                    End If
                Else
                    If VITALE.benef(ind).Fields(VITALE_SERVICE_AMO) = "03" Or VITALE.benef(ind).Fields(VITALE_SERVICE_AMO) = "3" Then
                        contratCMU140 = True                                    ' Bénéficiaire à un contrat CMU
                        typedecmu = 31
                        modegest = 1
                        ' A Date is assigned to a String here, so the text follows the current
                        ' culture's date format.
                        datedebut = DateReference
                        datefin = date_de_reference_AMO
                    End If
                End If
            Else
                ' For other reading types, only a card with exactly one mutuelle is examined.
                ' Fields(0) is compared untrimmed, no dates are returned, and DECMUTER is not
                ' recognised.
                If VITALE.cbenef(ind).nbmutuelle = 1 Then
                    Select Case VITALE.cbenef(ind).mutuelle(1).Fields(0)
                        Case "         M"                                   ' Forcage CMU Professionnels
                            contratCMU140 = True
                            typedecmu = 1
                            modegest = 1
                        Case NO_CONTRAT_CMU
                            contratCMU140 = True
                            typedecmu = 1
                            modegest = 1
                        Case NO_CONTRAT_CMU_BIS
                            contratCMU140 = True
                            typedecmu = 3
                            modegest = 1
                        Case Else
                    End Select
                End If
            End If
        End If
    End Function
    Public Function voirsitu(ByVal indicebenef As Integer, ByRef anciensitu As Object, ByVal dernieredate As Date, ByVal dateexecution As Date) As String
        ' Simulated tariffs return the test value before any card data is read.
        If testtarifs Then
            Return testsitu                                     ' VITALE SIMULEE
        End If
        ' TLA invoices use the 1.40 period lookup even when the reading type is not 2.
        If VITALE_TYPE_LECTURE = 2 Or facfse.ident.fseTLA Then
            Return getsituald140(1, indicebenef, dernieredate, 0, dateexecution)
        Else
            If VITALE_TYPE_LECTURE = 0 Then
                ' The card is re-read only when forced reading is on, the invoice has a card and
                ' is not yet validated. anciensitu is then refreshed from beneficiary benec, not
                ' indicebenef.
                If forcagelecture And Not facfse.ident.fsesansvitale And facfse.ident.fsevalid = "N" Then
                    lire_carte_vitale_forcee(facfse.ident.timerLectureVitale, dateexecution, date_de_reference_AMO, facfse.ident.datpres)
                    anciensitu = VITALE.benef(benec).Fields(VITALE_SITUATION)
                End If
                Return CStr(anciensitu)
            Else
                Return getnouveausituald(1, indicebenef, dernieredate, 0, dateexecution)
            End If
        End If
    End Function
    ''' <summary>
    ''' forcagesiserie 1 makes the reference date treat the acts as a series. dernieredate is also
    ''' passed as the reference date of a forced read.
    ''' </summary>
    Public Function voirsitubis(ByVal indicebenef As Integer, ByRef anciensitu As Object, ByVal dernieredate As Object, ByVal dateexecution As Date) As String
        If testtarifs Then
            Return testsitu                                     ' VITALE SIMULEE
        End If
        If VITALE_TYPE_LECTURE = 2 Or facfse.ident.fseTLA Then
            Return getsituald140(1, indicebenef, dernieredate, 1, dateexecution)
        Else
            If VITALE_TYPE_LECTURE = 0 Or testtarifs Then
                If forcagelecture And vitale_presente Then
                    lire_carte_vitale_forcee(facfse.ident.timerLectureVitale, dateexecution, dernieredate, dateexecution)
                    anciensitu = VITALE.benef(benec).Fields(VITALE_SITUATION)
                End If
                Return CStr(anciensitu)
            Else
                Return getnouveausituald(1, indicebenef, dernieredate, 1, dateexecution)
            End If
        End If
    End Function
    Public Function voirald(ByVal indicebenef As Integer, ByRef ancienald As String, ByVal dernieredate As Date, ByVal dateexecution As Date) As String
        If testtarifs Then
            Return testald                                     ' VITALE SIMULEE
        End If
        If VITALE_TYPE_LECTURE = 2 Or facfse.ident.fseTLA Then
            Return getsituald140(0, indicebenef, dernieredate, 0, dateexecution)
        Else
            If VITALE_TYPE_LECTURE = 0 Then
                ' Unlike voirsitu, the re-read here needs a present card and an invoice that is
                ' either without card or already validated.
                If forcagelecture And vitale_presente And (facfse.ident.fsesansvitale Or facfse.ident.fsevalid = "O") Then
                    lire_carte_vitale_forcee(facfse.ident.timerLectureVitale, dateexecution, date_de_reference_AMO, facfse.ident.datpres)
                    ancienald = VITALE.benef(benec).Fields(VITALE_ALD)
                End If
                Return ancienald
            Else
                Return getnouveausituald(0, indicebenef, dernieredate, 0, dateexecution)
            End If
        End If
    End Function
    Public Function voiraldbis(ByRef indicebenef As Integer, ByRef ancienald As String, ByRef dernieredate As Object,
                               ByRef dateexecution As Date) As String
        If testtarifs Then
            Return testald                                     ' VITALE SIMULEE
        End If
        If VITALE_TYPE_LECTURE = 2 Or facfse.ident.fseTLA Then
            Return getsituald140(0, indicebenef, dernieredate, 1, dateexecution)
        Else
            If VITALE_TYPE_LECTURE = 0 Or testtarifs Then
                If forcagelecture And vitale_presente Then
                    lire_carte_vitale_forcee(facfse.ident.timerLectureVitale, dateexecution, dernieredate, dateexecution)
                    ancienald = VITALE.benef(benec).Fields(VITALE_ALD)
                End If
                Return ancienald
            Else
                Return getnouveausituald(0, indicebenef, dernieredate, 1, dateexecution)
            End If
        End If
    End Function
    ''' <summary>
    ''' listeIdentifiantsLibelleVitale must already exist, because Clear runs outside the Try. Both
    ''' lists are filled in step, so entry i of one matches entry i of the other.
    ''' </summary>
    Public Function getListeLibelleVitale(ByVal regime As String) As List(Of String)
        Dim listeLibelles As New List(Of String)
        listeIdentifiantsLibelleVitale.Clear()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' La liste des libelles Vitale s'affiche en ordre Alphabétique
        ' Positionner le premier libelle vide et avoir la possibilité d'afficher
        ' tous les libellés de la base pass, ou ceux que l'on utilise 
        ' effectivement: Ceux trouvés dans les caisseconventionnelle (table patient?)
        ' La version actuelle affiche tous les libellés libellevitale de la table 
        listeLibelles.Add("")                                                    ' Tout é seul positionné sur la première ligne de la liste des libellés Vitale
        ' Identifier 0 pairs with the blank first line.
        listeIdentifiantsLibelleVitale.Add(0)
        Dim set1 As Recordset = Nothing
        Dim set2 As Recordset = Nothing
        Try
            sqlstr = "select * from libellevitale where libelle='Pas d''exo taux régime général'"
            set1 = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            ' EOF together with BOF means the query returned no row.
            If (set1.EOF And set1.BOF) Then
            Else
                listeLibelles.Add("Pas d'exo taux régime général")
                listeIdentifiantsLibelleVitale.Add(set1!ident.Value)
            End If
            set1.Close()
            set1 = Nothing

            sqlstr = "select * from libellevitale order by libelle"
            set2 = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If (set2.EOF And set2.BOF) Then
            Else
                Do Until set2.EOF
                    Dim ajouter As Boolean = True
                    ' A label is kept only if couvertequiv has exactly five characters and
                    ' characters 2 and 3 equal regime. For example, a value whose characters 2 and
                    ' 3 are "07" passes for regime "07". Any other regime keeps none from this
                    ' pass.
                    If Len(videsinull(set2!couvertequiv)) = 5 Then
                        Select Case regime
                            Case "03", "10"

                                If Mid(set2!couvertequiv.Value, 2, 2) <> regime Then ajouter = False
                            Case "07"
                                If Mid(set2!couvertequiv.Value, 2, 2) <> regime Then ajouter = False
                            Case Else
                                ajouter = False
                        End Select

                    Else
                        ajouter = False
                    End If
                    If ajouter Then
                        ' Empty labels are skipped in both lists so the two stay aligned.
                        If videsinull(set2!libelle) <> "" Then
                            listeLibelles.Add(videsinull(set2!libelle))
                            listeIdentifiantsLibelleVitale.Add(set2!ident.Value)
                        End If
                    End If
                    set2.MoveNext()
                Loop
            End If
            set2.Close()
            set2 = Nothing

        Catch ex As Exception
        Finally
            If set1 IsNot Nothing Then set1.Close()
            If set2 IsNot Nothing Then set2.Close()
        End Try
        ' Any database error is swallowed, and the entries collected so far are returned.
        Return listeLibelles
    End Function

#Region "CarteVitale1.40"
    ''' <summary>
    ''' Retourne la date de situation ou d'ALD le jour anterieur à la date du dernier env. de FSE
    ''' </summary>
    ''' <param name="dernieredate">Utilisée pour l'affichage en ENTREE de la situation patient ou de son ald</param>
    ''' <param name="forcagesiserie"></param>
    ''' <param name="datexec">Prise en compte de la date du jour antérieure</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getDateReferenceSituation(ByVal dernieredate As Object, ByVal forcagesiserie As Int16, ByVal datexec As Date) As Date
        Dim ActesEnSerie As Boolean
        Dim res As Integer
        ' ActesEnSerie is True when forcagesiserie is 1 or the invoice is not flagged
        ' actes_en_serie. It is False only for a flagged invoice without forcing.
        If forcagesiserie <> 1 Then
            If Not facfse.ident.actes_en_serie Then
                ActesEnSerie = True
            Else
                ActesEnSerie = False
            End If
        Else
            ActesEnSerie = True
        End If
        ' When no practitioner situation is loaded, the current date and time are used as the
        ' reference.
        If situcps(situec).Fields Is Nothing Then
            getDateReferenceSituation = Now
        Else
            ' Passing the function's own name ByRef lets rech_date_AMO write the return value
            ' directly. A result other than 1 discards it and uses Now.
            res = rech_date_AMO(datexec, facfse.ident.datpres, facfse.ident.datfse, typps, situcps(situec).Fields(13), ActesEnSerie, dernieredate, getDateReferenceSituation, VITALE.assure.Fields(VITALE_CODE_REGIME))
            If res <> 1 Then getDateReferenceSituation = Now
        End If
    End Function

    ''' <summary>
    ''' Retourne l'index de la situation ALD du jour anterieur à la date du dernier Env. de FSE
    ''' </summary>
    ''' <param name="indicebenef"></param>
    ''' <param name="dernieredate"></param>
    ''' <param name="forcagesiserie"></param>
    ''' <param name="datexec"></param>
    ''' <param name="indiceSitu"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getIndexSituAld(ByVal indicebenef As Integer, ByVal dernieredate As Object, ByVal forcagesiserie As Int16, ByVal datexec As Date, ByRef indiceSitu As Short) As Integer
        Dim ddate, dfin, dateref As Date
        Dim nbSitu, nbAld, Nbpercc As Int16
        Dim vi As Integer
        dateref = getDateReferenceSituation(dernieredate, forcagesiserie, datexec)
        Nbpercc = Val(VITALE.benef(indicebenef).Fields(VITALE_NOMBRE_PERIODES_DROITS_AMO))                                                      ' Nombre de périodes de droits (situation)
        nbAld = Val(VITALE.benef(indicebenef).Fields((VITALE_NOMBRE_PERIODES_DROITS_AMO + 2 * Val(Nbpercc) + 1)))                               ' Nombre de périodes d'ALD
        ' The card holds one flat field list: the count of rights periods N at
        ' VITALE_NOMBRE_PERIODES_DROITS_AMO, then N start/end pairs, then the ALD count and its
        ' pairs, then the situation count, then four fields per situation (start, end, ALD,
        ' situation). With the base at 10, N = 2 and nbAld = 1, the ALD count is at 15, the
        ' situation count at 18 and indiceSitu is 19.
        indiceSitu = VITALE_NOMBRE_PERIODES_DROITS_AMO + 2 * Nbpercc + 1 + 2 * nbAld + 1 + 1                                                   ' Indice Départ des Périodes de situations AMO
        nbSitu = Val(VITALE.benef(indicebenef).Fields(indiceSitu - 1))                                                                          ' Nombre de périodes de Situation AMO
        ' The first period covering dateref wins. The index is 0-based, and -1 means no period
        ' matched.
        For vi = 0 To nbSitu - 1
            If VITALE.benef(indicebenef).Fields((indiceSitu + 4 * vi)) = "" Then
                ' An empty start or end makes the period open-ended. These literals are parsed
                ' day-first, so the current culture must read dd/mm/yyyy.
                ddate = CDate("01/01/1800")
            Else
                ddate = CDate(cvdatejjmmaaaa(VITALE.benef(indicebenef).Fields((indiceSitu + 4 * vi))))
            End If
            If VITALE.benef(indicebenef).Fields((indiceSitu + 4 * vi + 1)) = "" Then
                dfin = CDate("31/12/3999")
            Else
                dfin = CDate(cvdatejjmmaaaa(VITALE.benef(indicebenef).Fields((indiceSitu + 4 * vi + 1))))
            End If
            If ddate <= dateref And dfin >= dateref Then
                getIndexSituAld = vi
                Exit Function
            End If
        Next
        getIndexSituAld = -1
    End Function

    ''' <summary>
    ''' Retourne l'index de la situation ALD du jour anterieur à la date du dernier Env. de FSE
    ''' </summary>
    ''' <param name="indicebenef"></param>
    ''' <param name="dernieredate">Utilisée pour l'affichage en ENTREE de la situation patient ou de son ald</param>
    ''' <param name="forcagesiserie"></param>
    ''' <param name="datexec">Prise en compte de la date du jour antérieure</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getIndexSituAld140(ByVal indicebenef As Integer, ByVal dernieredate As Object, ByVal forcagesiserie As Int16, ByVal datexec As Date) As Integer
        Dim ddate, dfin, dateref As Date
        Dim Nbpercc, vi As Int16
        dateref = getDateReferenceSituation(dernieredate, forcagesiserie, datexec)
        Nbpercc = VITALE.cbenef(indicebenef).nbpercc
        ' The index here is 1-based, from 1 to nbpercc. -1 means no period covers dateref.
        For vi = 1 To Nbpercc
            If VITALE.cbenef(indicebenef).percc(vi).Fields(0) = "" Then
                ddate = CDate("01/01/1800")
            Else
                ddate = CDate(cvdatejjmmaaaa(VITALE.cbenef(indicebenef).percc(vi).Fields(0)))
            End If
            ' 1998 has no 29 February, so CDate would fail on this value. The field is rewritten
            ' in the shared VITALE data, not in a copy.
            If VITALE.cbenef(indicebenef).percc(vi).Fields(1) = "199802290000" Then VITALE.cbenef(indicebenef).percc(vi).Fields(1) = "199802280000"
            If VITALE.cbenef(indicebenef).percc(vi).Fields(1) = "" Then
                dfin = CDate("31/12/3999")
            Else
                dfin = CDate(cvdatejjmmaaaa(VITALE.cbenef(indicebenef).percc(vi).Fields(1)))
            End If
            If ddate <= dateref And dfin >= dateref Then
                getIndexSituAld140 = vi
                Exit Function
            End If
        Next
        getIndexSituAld140 = -1
    End Function

    ''' <summary>
    ''' Retourne la nouvelle situation valable pour la date du jour d'hier par rapport au dernier env. de FSE
    ''' </summary>
    ''' <param name="typed">0 pour Ald, 1 pour Situation Prof.</param>
    ''' <param name="indicebenef"></param>
    ''' <param name="dernieredate"></param>
    ''' <param name="forcagesiserie"></param>
    ''' <param name="datexec">Prise en compte de la date du jour antérieure</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getnouveausituald(ByVal typed As Int16, ByVal indicebenef As Integer, ByVal dernieredate As Object, ByVal forcagesiserie As Int16, ByVal datexec As Date) As String
        Dim indiceall As Short
        Dim indsituald As Integer = getIndexSituAld(indicebenef, dernieredate, forcagesiserie, datexec, indiceall)
        If indsituald >= 0 Then
            ' The offset is 2 for the ALD and 3 for the situation inside each four-field block, so
            ' with indiceall 19 and index 1 the situation is field 19 + 4 + 3 = 26.
            Return VITALE.benef(indicebenef).Fields(indiceall + 4 * indsituald + 2 + typed)
        Else
            If typed = 0 Then                                                                      ' ALD
                Return "0"
            Else
                Return "0100"                                                                      ' Situation Prof. NORMALE
            End If
        End If
    End Function

    ''' <summary>
    ''' Retourne la situation ou l'ald du patient correspondant au dernier env de fse
    ''' ou à la date de consommation d'actes
    ''' </summary>
    ''' <param name="typed">0 pour Ald, 1 pour Situation Prof.</param>
    ''' <param name="indicebenef"></param>
    ''' <param name="dernieredate"></param>
    ''' <param name="forcagesiserie"></param>
    ''' <param name="datexec">Prise en compte de la date du jour antérieure</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getsituald140(ByVal typed As Int16, ByVal indicebenef As Integer, ByVal dernieredate As Object, ByVal forcagesiserie As Int16, ByVal datexec As Date) As String
        Dim indsituald As Integer = getIndexSituAld140(indicebenef, dernieredate, forcagesiserie, datexec)
        If indsituald >= 0 Then
            ' Field 2 holds the ALD and field 3 the situation, which matches typed 0 and 1.
            Return VITALE.cbenef(indicebenef).percc(indsituald).Fields(typed + 2)
        Else
            ' With no matching period the defaults are ALD "0" and situation "0100".
            If typed = 0 Then                                                                      ' ALD
                Return "0"
            Else
                Return "0100"                                                                      ' Situation Prof. NORMALE
            End If
        End If
    End Function
#End Region
End Module
End Namespace
