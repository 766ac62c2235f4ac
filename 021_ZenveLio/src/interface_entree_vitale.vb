Option Compare Text

Imports Teleservices
Imports Teleservices.Structures_publiques_services
Imports System.Windows.Forms
Imports ZenveLio.Declarat
Imports Teleservices.structures_publiques_cartevitale

Namespace ZenveLio
Public Module interface_entree_vitale
#Region "TYPES DEFINIS POUR LA FACADE"
    ''' <summary>
    ''' Identity of one card beneficiary as returned by getListBeneficiairesVitale; dateNaissance
    ''' holds dd/mm/yyyy text rebuilt from the card's yyyymmdd-style field, and the other fields are
    ''' the raw card values.
    ''' </summary>
    Public Structure infosGeneralesBeneficiaire
        Public nom As String
        Public prenom As String
        Public dateNaissance As String
        Public nomUsuel As String
    End Structure
#End Region


#Region "VARIABLES DEFINIS POUR LA FACADE"
    ''' <summary>
    ''' Buffer for the last virtual-card file name: lectureCarteVitale fills it from tcecini, may
    ''' replace it with the user's answer, and writes it back. Being module-level, it keeps its last
    ''' content between calls.
    ''' </summary>
    Private r As String
#End Region

    ''' <summary>
    ''' Turns a slash-separated date into the yyyymmdd0000 form. For example "5/3/2021": the first
    ''' "/" is at 2, so the day is "05"; the second is at 4, so the month is "03"; the year becomes
    ''' "2021"; the result is "202103050000". A 12-character input with no slash is returned as it
    ''' is, and "??/??/????" becomes "????????0000".
    ''' </summary>
    Public Function code_date_ssv(Sdate As String) As String
        Dim locdat As String = ""
        Dim datejjmm As String
        Dim datemm As String = ""
        Dim datejj As String = ""
        ' Any run-time error skips only the failing statement. If CDate rejects the year text,
        ' locdat stays "" and the function goes on with the day and month it already has.
        On Error Resume Next
        If Sdate = "??/??/????" Then
            code_date_ssv = "????????0000"
        ElseIf Sdate = "" Then
            ' An empty input leaves the function's return value unset, so the caller receives
            ' Nothing rather than a string.
            Exit Function
        Else
            Dim dat1 As Short
            Dim dat2 As Short
            dat2 = 0
            ' InStr returns 0 when there is no slash, and the "> 1" test also rejects a leading
            ' slash, so datejj is only filled when at least one character comes before the first
            ' "/".
            dat1 = InStr(dat2 + 1, Sdate, "/")
            If dat1 > 1 Then datejj = Right$("00" & Mid(Sdate, 1, dat1 - 1), 2)
            dat2 = dat1
            dat1 = InStr(dat2 + 1, Sdate, "/")
            If dat1 > 1 Then
                ' Right$("00" & x, 2) pads one-digit parts and keeps two-digit ones: "3" gives
                ' "03", "12" gives "12".
                datemm = Right$("00" & Mid(Sdate, dat2 + 1, dat1 - dat2 - 1), 2)
                datejjmm = "01/01/" & Mid(Sdate, dat1 + 1)
                ' Only the year is parsed, and it is put behind "01/01/", so day/month order in
                ' the current culture cannot change the result. ToString("yyyy") then gives four
                ' digits.
                locdat = CDate("01/01/" & Mid(Sdate, dat1 + 1)).ToString("yyyy")
            End If

            ' With no slash at all, the three parts stay empty. A 12-character string passes
            ' through unchanged; anything else collapses to "0000".
            If locdat = "" And datemm = "" And datejj = "" And Len(Sdate) = 12 Then
                code_date_ssv = Sdate
            Else
                code_date_ssv = locdat & datemm & datejj & "0000"
            End If

        End If
    End Function

    ''' <summary>
    ''' The ByRef structures and medecin_sncf are handed on ByRef, so whatever the validator changes
    ''' in them reaches this function's caller.
    ''' </summary>
    Public Function valider_parametres_vitale(ByVal index_beneficiaire As Short, ByRef parametresVitale As Structures_publiques_cartevitale.parametresVitaleStructure, ByRef parametresComplementaire As Structures_publiques_cartevitale.parametresComplementaireStructure, ByRef medecin_sncf As Boolean, ByVal cmuAbandon As Boolean) As Boolean
        Return moduleValidationParametres.valider_parametres_vitale(index_beneficiaire, parametresVitale, parametresComplementaire, medecin_sncf, cmuAbandon)
    End Function
    Public Function validerAccident(parametresVitale As Structures_publiques_cartevitale.parametresVitaleStructure) As Boolean
        Return moduleValidationParametres.validerAccident(parametresVitale)
    End Function

    Public Function validerAld(parametresVitale As Structures_publiques_cartevitale.parametresVitaleStructure) As Boolean
        Return moduleValidationParametres.validerAld(parametresVitale)
    End Function

    ''' <summary>
    ''' Same pass-through as above: parametresVitale goes on ByRef and any change the validator
    ''' makes is visible to the caller.
    ''' </summary>
    Public Function valider_parametres_obligatoires(ByVal index_beneficiaire As Short, ByRef parametresVitale As Structures_publiques_cartevitale.parametresVitaleStructure) As Boolean
        Return moduleValidationParametres.valider_parametres_obligatoires(index_beneficiaire, parametresVitale)
    End Function
    Public Function valider_parametres_degrade(ByVal parametresDegrade As Structures_publiques_cartevitale.parametresDegradeStructure) As Boolean
        Return moduleValidationParametres.valider_parametres_degrade(parametresDegrade)
    End Function
    Public Sub lancer_calcul_insc(ByVal index_beneficiaire As Short)
        vbcartevitale.lance_calcul_insc(index_beneficiaire)
    End Sub
    Public Sub affiche_infos_complementaire(ByVal index_beneficiaire As Short)
        vbcartevitale.affiche_infos_complementaire(index_beneficiaire)
    End Sub

    Public Sub ForcageModificationSiecleDeNaissance(index_beneficiaire As Short, utiliseADR As Boolean)
        vbcartevitale.ForcageModificationSiecleNaissance(index_beneficiaire, utiliseADR)
    End Sub
    Public Function ForcageMaternite(index_beneficiaire As Short) As Boolean
        Return vbcartevitale.ForcageMaternite(index_beneficiaire)
    End Function
    Public Function ForcageAld(index_beneficiaire As Short, acte_en_serie As Boolean) As Boolean
        Return vbcartevitale.ForcageAld(index_beneficiaire, acte_en_serie)
    End Function
    ''' <summary>
    ''' droitsMutuelleSansDateDeValidite is passed on ByRef, so the library can report back through
    ''' it.
    ''' </summary>
    Public Sub Prolonger_la_Validite_des_droits_complementaires(ByVal index_beneficiaire As Short, ByRef droitsMutuelleSansDateDeValidite As Boolean, num_contrat As String, utiliseAdrPourMutuelle As Boolean)
        vbcartevitale.Prolonger_la_Validite_des_droits_complementaires(index_beneficiaire, droitsMutuelleSansDateDeValidite, num_contrat, utiliseAdrPourMutuelle)
    End Sub
    ''' <summary>
    ''' The Boolean is exactly what vbcartevitale.miseAJourSMGDeStructureVitale returns; nothing
    ''' else is tested here.
    ''' </summary>
    Public Function estEnSMG() As Boolean
        Return vbcartevitale.miseAJourSMGDeStructureVitale()
    End Function
    Public Function getDateDebutGrossesse() As String
        Return vbcartevitale.getDateDebutGrossesse()
    End Function
    ''' <summary>
    ''' DateMaternite goes on ByRef, so the library can return a date string alongside the Boolean.
    ''' </summary>
    Public Function estEnMaternite(ByRef DateMaternite As String) As Boolean
        Return vbcartevitale.miseAJourMaterniteDeStructureVitale(DateMaternite)
    End Function
    Public Sub miseAJourBeneficiaireLibrairieFin(ByVal index_beneficiaire As Short)
        vbcartevitale.miseAJourBeneficiaireLibrairieFin(index_beneficiaire)
    End Sub
    ''' <summary>
    ''' indexLibelle is a position in vbcartevitale.listeIdentifiantsLibelleVitale.
    ''' updateCodeCouvertureSituation uses the same position to find the libellevitale row, so both
    ''' must use the same list.
    ''' </summary>
    Public Function getIdentLibelle(indexLibelle As Integer) As Integer
        Return vbcartevitale.listeIdentifiantsLibelleVitale.Item(indexLibelle)
    End Function

    Public Function getListeLibelleVitale(regime As String) As List(Of String)
        Return vbcartevitale.getListeLibelleVitale(regime)
    End Function

    ''' <summary>
    ''' Fills facfse.ident.situationsansvitale with a five-character coverage code. A non-empty
    ''' forcageCode is stored as given and marked as entered, with no database access. Otherwise the
    ''' libellevitale row chosen by indexLibelle supplies couvertequiv. An empty value gives
    ''' "00100"; a non-empty one gives digit 1 of couvertequiv, then the two-digit regime, then its
    ''' last two digits. Example: couvertequiv 12345 with regime 8 gives "10845". Returns False only
    ''' when the row is missing.
    ''' </summary>
    Public Function updateCodeCouvertureSituation(forcageCode As String, indexLibelle As Integer, fseSansVitale As Boolean) As Boolean
        If forcageCode.Length > 0 Then
            facfse.ident.situationsansvitale = forcageCode
            facfse.ident.codeCouvertureRenseigne = True
            Return True
        End If

        ' Str() puts a leading space before a non-negative number, and Trim removes it so the SQL
        ' reads ident=42 rather than ident= 42.
        sqlstr = "select * from libellevitale where ident=" & Trim(Str(vbcartevitale.listeIdentifiantsLibelleVitale.Item(indexLibelle)))
        Dim rs As DAO.Recordset = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' BOF and EOF both true means the query returned no row. The function then leaves
        ' situationsansvitale and codeCouvertureRenseigne as they were.
        If (rs.EOF And rs.BOF) Then
            rs.Close()
            Return False
        End If
        ' A code taken from the table counts as not entered by the user, unlike the forcageCode
        ' path, which sets the flag to True.
        facfse.ident.codeCouvertureRenseigne = False
        If videsinull(rs.Fields("couvertequiv")) = "" Then
            facfse.ident.situationsansvitale = "00100"
        Else
            Dim regime = Convert.ToInt32(Vitale.assure.Fields(VITALE_CODE_REGIME)).ToString("00")
            ' The "00000" pattern gives couvertequiv a fixed width, so Left(…,1) and Right(…,2)
            ' always take the same positions.
            Dim dispositif = zerosinull(rs.Fields("couvertequiv")).ToString("00000")
            ' Regime "05" with a card present keeps the dispositif digits but puts "01" in the
            ' middle, so couvertequiv 12345 gives "10145".
            If (regime = "05" And Not fseSansVitale) Then
                facfse.ident.situationsansvitale = (Left(dispositif, 1) & "01" & Right(dispositif, 2))
            Else
                facfse.ident.situationsansvitale = (Left(dispositif, 1) & regime & Right(dispositif, 2))
            End If
        End If
        rs.Close()
        rs = Nothing
        ' Without a card, the current beneficiary (benec) gets the code split in two: "10845"
        ' stores ALD "1" and situation "0845".
        If fseSansVitale Then
            Vitale.benef(benec).Fields(VITALE_ALD) = (Left(facfse.ident.situationsansvitale, 1))
            Vitale.benef(benec).Fields(VITALE_SITUATION) = (Right(facfse.ident.situationsansvitale, 4))
        End If
        Return True
    End Function

    Public Function informationsMiseAJourAdr(ByRef valeursAComparer As Structures_publiques_cartevitale.parametresDifferencesADRStructure) As Boolean
        Return vbcartevitale.informationsMiseAJourAdr(valeursAComparer)
    End Function

    ''' <summary>
    ''' The parameters are untyped and ByRef. datdeb and datfin go through CDate, so text that is
    ''' not a date raises an error before the library call. The library can adjust the two dates,
    ''' and they are written back, so afterwards the caller's variables hold Date values. ald and
    ''' couv go through unchanged.
    ''' </summary>
    Sub ajout_per_cc(ByRef datdeb, ByRef datfin, ByRef ald, ByRef couv)
        Dim wdd As Date
        Dim wdf As Date
        wdd = CDate(datdeb)
        wdf = CDate(datfin)
        vbcartevitale.tla_ajout_per_cc(wdd, wdf, ald, couv)
        datfin = wdf
        datdeb = wdd
    End Sub

    ''' <summary>
    ''' The ALD value given to the library is always read from the beneficiary's current VITALE_ALD
    ''' field, together with the two dates.
    ''' </summary>
    Function voirald_maj(ByVal indicebenef As Integer, ByRef ancienald As String, ByVal dernieredate As Date, dateexecution As Date) As String
        Return vbcartevitale.voirald(indicebenef, Vitale.benef(indicebenef).Fields(VITALE_ALD), dernieredate, dateexecution)
    End Function

    ''' <summary>
    ''' Gives the same result as voirald_maj, supplying the beneficiary's own ALD field.
    ''' </summary>
    Function voirald(ByVal indicebenef As Integer, ByVal dernieredate As Date, dateexecution As Date) As String
        Return voirald_maj(indicebenef, Vitale.benef(indicebenef).Fields(VITALE_ALD), dernieredate, dateexecution)
    End Function

    ''' <summary>
    ''' The value returned is used as an index into cbenef(…).perdmut and cbenef(…).donneescomp by
    ''' getContratComplementaireCarte.
    ''' </summary>
    Function inddroitscomp140(ByVal indicebenef As Integer, ByVal dateavoir As Date) As Short
        Return vbcartevitale.inddroitscomp140(indicebenef, dateavoir)
    End Function
    Public Function getIndexCouvertureADate(indicebenef As Integer, dernieredate As Object, forcagesiserie As Short, datexec As Date) As Integer
        Return vbcartevitale.getIndexSituAld140(indicebenef, dernieredate, forcagesiserie, datexec)
    End Function

    ''' <summary>
    ''' Date = Nothing gives the default Date (1 January of year 1), so an omitted argument is
    ''' detected and replaced by date_de_reference_AMO. The library result is formatted on four
    ''' digits: 100 gives "0100".
    ''' </summary>
    Public Function getCodeSituationADate(Optional ByVal dateExecution As Date = Nothing) As String
        If dateExecution = Nothing Then
            dateExecution = date_de_reference_AMO
        End If
        Return Convert.ToInt32(vbcartevitale.voirsitu(benec, Vitale.benef(benec).Fields(VITALE_SITUATION), date_de_reference_AMO, dateExecution)).ToString("0000")
    End Function

    ''' <summary>
    ''' Works like getCodeSituationADate for the current beneficiary benec, but the caller supplies
    ''' the earlier date instead of date_de_reference_AMO.
    ''' </summary>
    Public Function getCodeSituationBisADate(dernieredate As Date, dateExecution As Date) As String
        Return Convert.ToInt32(vbcartevitale.voirsitubis(benec, Vitale.benef(benec).Fields(VITALE_SITUATION), dernieredate, dateExecution)).ToString("0000")
    End Function

    ''' <summary>
    ''' The caller supplies the beneficiary and the old situation, and date_de_reference_AMO fills
    ''' both date arguments.
    ''' </summary>
    Public Function getCodeSituation(ByVal index_beneficiaire As Short, ByVal ancienSitu As String) As String
        Return Convert.ToInt32(vbcartevitale.voirsitu(index_beneficiaire, ancienSitu, date_de_reference_AMO, date_de_reference_AMO)).ToString("0000")
    End Function
    Public Function nocontratcomp(indicebenef As Short, dateavoir As Date, en_AME As Boolean) As String
        Return vbcartevitale.nocontratcomp(indicebenef, dateavoir, en_AME)
    End Function

    ''' <summary>
    ''' Every ByRef argument is handed on ByRef, so the library's CMU type, management mode and
    ''' validity dates reach the caller.
    ''' </summary>
    Public Function contratCMU140(ind As Short, ByRef typedecmu As Integer, ByRef modegest As Short, ByRef datedebut As String, ByRef datefin As String, DateReference As Date, contratforce As String) As Boolean
        Return vbcartevitale.contratCMU140(ind, typedecmu, modegest, datedebut, datefin, DateReference, contratforce)
    End Function
    ''' <summary>
    ''' Builds a fresh list from Vitale.benef, starting at index 1. The upper bound is indbvit - 1,
    ''' or the last element of benef when APCV is in use. When that bound is below 1 the list is
    ''' empty.
    ''' </summary>
    Public Function getListBeneficiairesVitale() As List(Of infosGeneralesBeneficiaire)
        Dim copyBourrin = New List(Of infosGeneralesBeneficiaire)
        Dim fin As Integer = vbcartevitale.indbvit - 1
        If (facfse.ident.avecAPCV = True) Then
            fin = Vitale.benef.Length - 1
        End If
        For i As Integer = 1 To fin
            Dim info = New infosGeneralesBeneficiaire
            info.nom = Vitale.benef(i).Fields(VITALE_NOM_PATRO)
            info.prenom = Vitale.benef(i).Fields(VITALE_PRENOM)
            ' The card birth date is read as yyyymmdd from its first eight characters: "20210305…"
            ' becomes "05/03/2021".
            info.dateNaissance = Mid$(Vitale.benef(i).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid$(Vitale.benef(i).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Left(Vitale.benef(i).Fields(VITALE_DATE_NAISSANCE), 4)
            info.nomUsuel = Vitale.benef(i).Fields(VITALE_NOM_USUEL)
            copyBourrin.Add(info)
        Next

        Return copyBourrin
    End Function

    ''' <summary>
    ''' Starts a card reading. A manual reading first checks that a reader exists and, when the
    ''' cartevirtuelle option is 1, lets the user choose a virtual-card file. A series act then
    ''' needs a valid prescription date. Manual readings set lecturemanuellevitale only around the
    ''' library call. An automatic reading skips all of this, calls the library directly and returns
    ''' True.
    ''' </summary>
    Public Function lectureCarteVitale(ByRef timerVitale As System.Windows.Forms.Timer, ByVal dateFds As String, ByVal acte_en_serie As Boolean, ByVal mode_desynchro As Boolean, ByVal lecture_manuelle As Boolean) As Boolean
        Dim std As String
        Dim ndeb As Integer
        If lecture_manuelle = True Then
            vbcartevitale.identvit = (99999)
            If pasdelecteur Then
                MsgBox("Mais il n'y a pas de lecteur installé sur ce poste !")
                Return False
            Else
                ' The virtual-card prompt only runs when the INI value is exactly 1; its default
                ' is 0.
                If GetPrivateProfileint("options", "cartevirtuelle", 0, tcecini) = 1 Then

                    ' GetPrivateProfileString writes into a preallocated buffer and returns how
                    ' many characters it copied. Left then cuts the 100-space buffer down to that
                    ' length.
                    r = New String(" "c, 100)
                    ndeb = GetPrivateProfileString("options", "dernierecartevirtuelle", "0102", r, 100, tcecini)
                    r = Left(r, ndeb)
                    std = InputBox("Fichier de carte virtuelle à utiliser ?" & vbCrLf & "[0 pour lire la carte VITALE qui se trouve dans le lecteur]" & vbCrLf & "[Annuler pour utiliser les valeurs actuelles du fichier sesam.ini]", "Lecture d'un fichier de carte VITALE virtuelle", r)
                    ' A non-empty answer other than "9" is saved. ".IN" is appended, and the name
                    ' goes into all five nomfichiervitale keys of sesamini, and of sesamini2 too
                    ' when that is a different file. The bare answer is remembered in tcecini as
                    ' the next default.
                    If Len(std) > 0 And std <> "9" Then
                        r = std
                        std = std & ".IN"
                        ndeb = WritePrivateProfileString("testssv", "numerofichiervitale", "1", sesamini)
                        ndeb = WritePrivateProfileString("testssv", "nomfichiervitale1", std, sesamini)
                        ndeb = WritePrivateProfileString("testssv", "nomfichiervitale2", std, sesamini)
                        ndeb = WritePrivateProfileString("testssv", "nomfichiervitale3", std, sesamini)
                        ndeb = WritePrivateProfileString("testssv", "nomfichiervitale4", std, sesamini)
                        ndeb = WritePrivateProfileString("testssv", "nomfichiervitale5", std, sesamini)
                        If sesamini2 <> sesamini Then
                            ndeb = WritePrivateProfileString("testssv", "numerofichiervitale", "1", sesamini2)
                            ndeb = WritePrivateProfileString("testssv", "nomfichiervitale1", std, sesamini2)
                            ndeb = WritePrivateProfileString("testssv", "nomfichiervitale2", std, sesamini2)
                            ndeb = WritePrivateProfileString("testssv", "nomfichiervitale3", std, sesamini2)
                            ndeb = WritePrivateProfileString("testssv", "nomfichiervitale4", std, sesamini2)
                            ndeb = WritePrivateProfileString("testssv", "nomfichiervitale5", std, sesamini2)
                        End If
                        ndeb = WritePrivateProfileString("options", "dernierecartevirtuelle", r, tcecini)

                    Else
                        ' InputBox returns "" for an empty answer and for Cancel, and both end the
                        ' reading with False. "9" goes on to the reading without touching any INI
                        ' file.
                        If Len(std) = 0 Then Return False
                    End If
                End If
            End If
            If acte_en_serie Then
                ' A series act needs a valid prescription or start-of-care date in
                ' facfse.ident.datpres before the card is read.
                If Not IsDate(facfse.ident.datpres) Then
                    MsgBox("Acte en série et Date de prescription ou de début des soins non valide. La date de prescription ou de début des soins doit être renseignée")
                    Return False
                End If
            End If
            vbcartevitale.lecturemanuellevitale = True

            vbcartevitale.lire_carte_vitale(timerVitale, dateFds, mode_desynchro)
            vbcartevitale.lecturemanuellevitale = False
            Return True
        Else
            vbcartevitale.lire_carte_vitale(timerVitale, dateFds, mode_desynchro)
            Return True
        End If
    End Function

    Public Function garantiesComplementaireEnCours() As String
        Return vbcartevitale.garantiesComplementaireEnCours()
    End Function

    ''' <summary>
    ''' Returns False at once when cpspresente is 0, and then no ADR state changes. Otherwise it
    ''' resets the ADR state that gererLeRetourAdr and the miseAJour* routines rely on. It returns
    ''' True only when the activer_Adr setting (default 1) is 1 and TLSi_AssertionLibrary2.dll
    ''' exists in the application folder.
    ''' </summary>
    Public Function initialiser_ADR() As Boolean
        If (cpspresente = 0) Then
            Return False
        End If
        facfse.ident.codeCouvertureRenseigne = True
        statutAdr = statutAdrType.une_interrogation_non_faite
        facfse.ident.avecAdr = False
        facfse.ident.avecAdrMutuelle = False
        ' gererLeRetourAdr tests currentAdrBeneficiaire after the ADR reply, so it must start out
        ' empty.
        currentAdrBeneficiaire = Nothing
        Dim std = GetPrivateProfileint("general", "activer_Adr", 1, tcecini)
        ' And does not short-circuit, so the file check runs even when the setting disables ADR;
        ' the result is the same.
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\TLSi_AssertionLibrary2.dll") And std = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' chargerconstcommedroitsvitaleunquarante runs first, then the ADR state is built from the
    ''' patient data in parametresAdr.
    ''' </summary>
    Public Sub initialiser_ADR_Infos_Patient_Degrade(ByVal parametresAdr As Structures_publiques_cartevitale.parametresADRStructure)
        chargerconstcommedroitsvitaleunquarante()
        vbcartevitale.initializeADRFromInfosPatient(parametresAdr)
    End Sub

    ''' <summary>
    ''' Returns True when the screen has something to act on. That is either a status other than
    ''' valeurs_recuperees_adr, as set by handleAdrReponse, or a difference between ADR and the
    ''' reference data that forcerComparaisonOk does not suppress. It returns False when the ADR
    ''' values are taken as they are, and when the card beneficiary is not found in ADR.
    ''' </summary>
    Public Function gererLeRetourAdr(ByVal donneesDeComparaison As Structures_publiques_cartevitale.parametresDifferencesADRStructure) As Boolean
        ' In card mode, regime and caisse come from the card's insured record, and the comparison
        ' is made against the card through the library. Otherwise the caller's regime and caisse
        ' are used, and the comparison goes through informationsMiseAJourAdr with the caller's
        ' data.
        If donneesDeComparaison.recupereDonnnesDeCarteVitale = True Then
            vbcartevitale.handleAdrReponse(Vitale.assure.Fields(VITALE_CODE_REGIME), Vitale.assure.Fields(VITALE_CAISSE_GESTIONNAIRE))
            ' After the reply, an empty currentAdrBeneficiaire means no ADR beneficiary matched
            ' the card. This check only exists on the card path.
            If currentAdrBeneficiaire = Nothing Then
                statutAdr = statutAdrType.beneficiaire_vitale_introuvable_dans_adr
                Return False
            Else
                If Not (statutAdr = statutAdrType.valeurs_recuperees_adr) Then
                    Return True
                Else
                    If vbcartevitale.informationsMiseAJourAdrParRapportAVitale() = True And donneesDeComparaison.forcerComparaisonOk = False Then
                        statutAdr = statutAdrType.difference_adr_vitale
                        Return True
                    Else
                        statutAdr = statutAdrType.valeurs_recuperees_adr
                        Return False
                    End If
                End If
            End If
        Else
            vbcartevitale.handleAdrReponse(donneesDeComparaison.regime, donneesDeComparaison.caisse)
            If Not (statutAdr = statutAdrType.valeurs_recuperees_adr) Then
                Return True
            Else
                If informationsMiseAJourAdr(donneesDeComparaison) = True And donneesDeComparaison.forcerComparaisonOk = False Then
                    statutAdr = statutAdrType.difference_adr_vitale
                    Return True
                Else
                    statutAdr = statutAdrType.valeurs_recuperees_adr
                    Return False
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' The date comes from the library, using the practitioner type, the specialty of the current
    ''' CPS situation, the AMO reference date, the prescription date and the date of the first
    ''' entered line. libelle is ByRef, so the library can return a label with it.
    ''' </summary>
    Public Function getDateLectureVitale(ByRef libelle As String) As Date
        Return vbcartevitale.determinedatelecturevitale(typps, situcps(situec).Fields(CPS_CODE_SPECIALITE), date_de_reference_AMO, facfse.ident.datpres, saisiefse(0).datesaisie, libelle)
    End Function

    ''' <summary>
    ''' rech_date_AMO returns 1 when it has written a date into t. Any other return keeps
    ''' date_de_reference_AMO. Not acteEnSerie is passed as its flag, while
    ''' verification_contrat_complementaire passes False in the same place.
    ''' </summary>
    Function getDateDeReferenceAMO(ByVal acteEnSerie As Boolean) As Date
        Dim t As Date
        Dim retourHop As Short
        retourHop = rech_date_AMO(CStr(date_de_reference_AMO), facfse.ident.datpres, CStr(facfse.ident.datfse), typps, situcps(situec).Fields(CPS_CODE_SPECIALITE), Not acteEnSerie, CStr(date_de_reference_AMO), t, Vitale.assure.Fields(VITALE_CODE_REGIME))
        If Not retourHop = 1 Then t = date_de_reference_AMO
        Return t
    End Function

    ''' <summary>
    ''' Prepares the screen for the selected beneficiary. It clears ACS and AMC contract fields and,
    ''' unless forcageFinMut is set, any AMO/AMC forcings. It resets the complementary identifier
    ''' and the CMU flags, then computes the AMO reference date. For regime 01 with management code
    ''' 70, and for regime 17, it checks whether that date falls in an AMO rights period. It also
    ''' classes the card type and finishes with the complementary cover taken from the card.
    ''' </summary>
    Public Function miseAJourEcranPourBeneficiaireVitale(paramsMiseAJourBeneficiaire As structures_publiques_cartevitale.parametresMiseAJourBeneficiaire) As structures_publiques_cartevitale.retourMiseAJourBeneficiaireStr
        facfse.ident.ACS = False
        facfse.ident.ACScontratTPI = ""
        facfse.ident.cc.numeroAMC = ""
        facfse.ident.cc.typecontrat = ""

        If Not paramsMiseAJourBeneficiaire.forcageFinMut Then
            ' Recorded forcings are cleared only when at least one exists, and the user is told
            ' first. forcageFinMut keeps them as they are.
            If facfse.ident.nbforcageFACAMO > 0 Or facfse.ident.nbforcageFACAMC > 0 Then
                MsgBox("Attention les forçages de droits AMO et AMC sont réinitialisés  ")
                vbcartevitale.RAZforcageAMO()
                vbcartevitale.RAZforcageAMC()
                facfse.ident.tpAmc_b = False
                facfse.ident.tpcomp = "N"
            End If
        End If
        structures_publiques_librairie.widentct = 0
        vbcartevitale.cetaitunecmu = False
        vbcartevitale.cetaitcmusortant = False

        Dim retourMiseAJourBeneficiaire = New structures_publiques_cartevitale.retourMiseAJourBeneficiaireStr

        ' immatriculationNIR is set to False only when the insured number starts with neither "1"
        ' nor "2". Otherwise it keeps the structure's initial value.
        If Not Left(Vitale.assure.Fields(VITALE_NUMERO_IMMAT), 1) = "1" And Not Left(Vitale.assure.Fields(VITALE_NUMERO_IMMAT), 1) = "2" Then
            retourMiseAJourBeneficiaire.immatriculationNIR = False
        End If

        If zerosivideInt(Vitale.benef(paramsMiseAJourBeneficiaire.index_beneficiaire).Fields(VITALE_QUALITE)) = 6 Then
            retourMiseAJourBeneficiaire.enfant = True
        End If

        Dim mess = ""
        If facfse.ident.avecAdr Then mess = "La prise en compte des données ADR est réinitialisée"

        ' The complementary third-party request is reset, through initSTSfds and razcontratcomp,
        ' only when AMC third-party payment or DRE is requested. The ADR sentence is only added to
        ' the same single message box.
        If paramsMiseAJourBeneficiaire.tpAmc = True Or paramsMiseAJourBeneficiaire.DRE Then
            If mess.Length > 0 Then mess &= vbCrLf
            mess &= "Les demandes de tiers payant complémentaire sont réinitialisées"
            initSTSfds()
            vbcartevitale.razcontratcomp()
        End If
        If mess.Length > 0 Then MsgBox(mess)

        ' contratcarte is cleared here so that getContratComplementaireCarte at the end rebuilds
        ' it from the card.
        contratcarte = ""

        Dim dateAmo = getDateDeReferenceAMO(paramsMiseAJourBeneficiaire.acte_en_serie)
        retourMiseAJourBeneficiaire.dateDeReferenceAMO = dateAmo

        ' The AMO-rights checks and the card-type checks are skipped when ADR is deactivated. In
        ' that case referencehorsdroitsAMO, dateDebutDroits, dateFinDroits and typeCarteVitale
        ' keep their initial values.
        If statutAdr <> statutAdrType.adr_desactivee Then
            If (Vitale.assure.Fields(VITALE_CODE_REGIME) = "01" And Vitale.assure.Fields(VITALE_CODE_GESTION) = "70") Or Vitale.assure.Fields(VITALE_CODE_REGIME) = "17" Then

                Dim estEnfantSorti As Boolean = False
                Dim DDFODEAMO_vitale As String = ""
                Dim DFFODEAMO_vitale As String = ""

                ' With the card present and no AMO-period group (presencegroupe105 False), the
                ' reference date counts as outside AMO rights.
                If Not Vitale.cbenef(paramsMiseAJourBeneficiaire.index_beneficiaire).presencegroupe105 And vitale_presente Then
                    retourMiseAJourBeneficiaire.referencehorsdroitsAMO = True
                Else

                    If Vitale.cbenef(paramsMiseAJourBeneficiaire.index_beneficiaire).nbperdamo = 0 Then
                        retourMiseAJourBeneficiaire.referencehorsdroitsAMO = False
                    Else
                        ' Each period is tested against dateAmo, and a bound that is not a valid
                        ' date counts as open. Example: a period from 01/01/2021 to 31/12/2021
                        ' with dateAmo 15/06/2021 gives a start difference of at most 0 and an end
                        ' difference of at least 0, so referencehorsdroitsAMO becomes False. If no
                        ' period covers the date, the flag is left as it was. A period with both
                        ' fields empty also sets it to False.
                        For j As Integer = 1 To (Vitale.cbenef(paramsMiseAJourBeneficiaire.index_beneficiaire).nbperdamo)
                            If Vitale.cbenef(paramsMiseAJourBeneficiaire.index_beneficiaire).perdamo(j).Fields(0) <> "" Or Vitale.cbenef(paramsMiseAJourBeneficiaire.index_beneficiaire).perdamo(j).Fields(1) <> "" Then
                                DDFODEAMO_vitale = cvdatejjmmaaaa(Trim$(Vitale.cbenef(paramsMiseAJourBeneficiaire.index_beneficiaire).perdamo(j).Fields(0)))
                                DFFODEAMO_vitale = cvdatejjmmaaaa(Trim$(Vitale.cbenef(paramsMiseAJourBeneficiaire.index_beneficiaire).perdamo(j).Fields(1)))
                                Dim dat1vit As Date
                                Dim dat2vit As Date
                                If IsDate(DDFODEAMO_vitale) Then
                                    estEnfantSorti = True
                                    dat1vit = cvdatejjmmaaaa(Vitale.cbenef(paramsMiseAJourBeneficiaire.index_beneficiaire).perdamo(j).Fields(0))
                                    ' Valid bounds are rewritten with ToShortDateString, so their
                                    ' text follows the current culture. The values returned below
                                    ' are those of the last non-empty period processed.
                                    DDFODEAMO_vitale = dat1vit.ToShortDateString
                                End If

                                If IsDate(DFFODEAMO_vitale) Then
                                    estEnfantSorti = True
                                    dat2vit = cvdatejjmmaaaa(Vitale.cbenef(paramsMiseAJourBeneficiaire.index_beneficiaire).perdamo(j).Fields(1))
                                    DFFODEAMO_vitale = dat2vit.ToShortDateString
                                End If

                                If DateDiff(DateInterval.Day, dateAmo, dat1vit) <= 0 Or Not IsDate(DDFODEAMO_vitale) Then
                                    If DateDiff(DateInterval.Day, dateAmo, dat2vit) >= 0 Or Not IsDate(DFFODEAMO_vitale) Then
                                        retourMiseAJourBeneficiaire.referencehorsdroitsAMO = False
                                    End If
                                End If
                            Else
                                retourMiseAJourBeneficiaire.referencehorsdroitsAMO = False
                            End If
                        Next
                    End If

                End If

                If estEnfantSorti = True Then
                    retourMiseAJourBeneficiaire.dateDebutDroits = DDFODEAMO_vitale
                    retourMiseAJourBeneficiaire.dateFinDroits = DFFODEAMO_vitale
                End If
            Else
                retourMiseAJourBeneficiaire.referencehorsdroitsAMO = False
            End If

            ' Regime 01 with caisse "999" and centre "9999" marks a provisional card.
            If Vitale.assure.Fields(VITALE_CODE_REGIME) = "01" And Vitale.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "999" And Vitale.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "9999" Then
                retourMiseAJourBeneficiaire.typeCarteVitale = structures_publiques_cartevitale.typeCarteVitaleEnum.provisoire
            End If

            ' This test comes after the provisional one, so caisse "349" or centre "0349" always
            ' ends as MSA, even when the provisional test also matched.
            If Vitale.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "349" Or Vitale.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "0349" Then
                retourMiseAJourBeneficiaire.typeCarteVitale = structures_publiques_cartevitale.typeCarteVitaleEnum.MSA
            End If
        End If

        ' cmu is filled ByRef by getContratComplementaireCarte with the CMU 140 status it found.
        Dim cmu As Boolean = False
        retourMiseAJourBeneficiaire.infosComplementaire = getContratComplementaireCarte(dateAmo, paramsMiseAJourBeneficiaire.index_beneficiaire, paramsMiseAJourBeneficiaire.AME, cmu)
        retourMiseAJourBeneficiaire.estContratCMU_140 = cmu

        Return retourMiseAJourBeneficiaire

    End Function
    ''' <summary>
    ''' True for exactly five enum members: CMU_CAISSE_140, CMU_140_BIS, CMU_140_SORTANTE,
    ''' CMU_REFERENCEE_140 and CMU_AUTRE. Plain CMU, ACS, AME and SANS_COMP give False.
    ''' </summary>
    Function est_contrat_CMU_140(ByVal typeComplementaire As structures_publiques_cartevitale.typeComplementaireEnum) As Boolean
        Return typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_CAISSE_140 Or typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_140_BIS Or
            typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_140_SORTANTE Or typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_REFERENCEE_140 Or
            typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_AUTRE
    End Function

    ''' <summary>
    ''' True for the three ACS kinds; setTypeCMU_ACS uses it to set choixACS.
    ''' </summary>
    Function estContratACS(ByVal typeComplementaire As structures_publiques_cartevitale.typeComplementaireEnum) As Boolean
        Return typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS Or typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS_B Or
            typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS_C
    End Function
    ''' <summary>
    ''' Works out the complementary cover stored on the card. It first gets the contract at the AMC
    ''' reference date and the CMU 140 status at the AMO date. When neither exists but the card
    ''' still has mutual-insurance periods or complementary data, it asks again at the end date of
    ''' the last period (or the FSE date). Cover found that way is flagged as not valid at the
    ''' reference date. It then sets the cover type and contract parameters, and updates
    ''' contratcarte, routagecarte and the CMU flags in vbcartevitale along the way.
    ''' </summary>
    Function getContratComplementaireCarte(ByVal wdref_AMO As Date, ByVal index_beneficiaire As Short, en_AME As Boolean, ByRef estContratCMU_140 As Boolean) As structures_publiques_cartevitale.infosComplementaireStr
        Dim typeCMU As Integer
        Dim datedeb As String = ""
        Dim datefin As String = ""
        Dim myDateAMC As Date = date_de_reference_AMC
        Dim retour As New structures_publiques_cartevitale.infosComplementaireStr
        retour.parametres = New structures_publiques_cartevitale.parametresComplementaireStructure
        Dim reponseCarte = nocontratcomp(index_beneficiaire, myDateAMC, en_AME)
        ' contratCMU140 writes facfse.ident.cc.modegestion, typeCMU and the validity dates ByRef;
        ' these are used below.
        estContratCMU_140 = contratCMU140(index_beneficiaire, typeCMU, facfse.ident.cc.modegestion, datedeb, datefin, wdref_AMO, "")

        Dim estDroitTnp As Boolean = False
        Dim droitComp = "N"

        'cas de la carte sans droits ouverts aux couvertures
        If reponseCarte = "" And Not estContratCMU_140 And (Vitale.cbenef(index_beneficiaire).nbdonneescomp > 0 Or Vitale.cbenef(index_beneficiaire).nbpermutuelle > 0) Then
            If Vitale.cbenef(index_beneficiaire).nbpermutuelle > 0 Then
                ' The last mutual-insurance period (index nbpermutuelle) gives the new date; if
                ' its end is not a date, the FSE date is used instead.
                Dim finDroits = Vitale.cbenef(index_beneficiaire).perdmut(Vitale.cbenef(index_beneficiaire).nbpermutuelle).Fields(VITALE_MUT_FINDROITS)
                If (IsDate(finDroits)) Then
                    myDateAMC = cvdatejjmmaaaa(finDroits)
                Else
                    myDateAMC = facfse.ident.datfse
                End If
                reponseCarte = nocontratcomp(index_beneficiaire, myDateAMC, en_AME)
                estContratCMU_140 = contratCMU140(index_beneficiaire, typeCMU, facfse.ident.cc.modegestion, datedeb, datefin, wdref_AMO, "")
                estDroitTnp = True

            ElseIf Vitale.cbenef(index_beneficiaire).nbdonneescomp > 0 Then
                Dim finDroitsComp = Vitale.cbenef(index_beneficiaire).donneescomp(Vitale.cbenef(index_beneficiaire).nbdonneescomp).Fields(VITALE_COMPL_FINVALID)
                If IsDate(finDroitsComp) Then
                    myDateAMC = cvdatejjmmaaaa(finDroitsComp)
                Else
                    myDateAMC = facfse.ident.datfse
                End If
                reponseCarte = nocontratcomp(index_beneficiaire, myDateAMC, en_AME)
                estContratCMU_140 = contratCMU140(index_beneficiaire, typeCMU, facfse.ident.cc.modegestion, datedeb, datefin, wdref_AMO, "")
                estDroitTnp = True
            End If

        Else
            ' "O" from voirdroitscomp is what opens the rights branch below. myDateAMC is passed a
            ' second time as the last argument.
            droitComp = voirdroitscomp(index_beneficiaire, myDateAMC, en_AME, myDateAMC)
        End If

        If droitComp = "O" Or estDroitTnp Then

            ' Cover found only by moving the date to a period end is reported as not held at the
            ' AMC reference date.
            retour.possedeDesDroitsComplementairesADateRefAMCb = Not estDroitTnp
            facfse.ident.mutuelleforcee = False
            ' The contract number decides between the CMU variants. The two CMU constants give the
            ' 140 kinds when contratCMU140 confirmed them, and plain CMU otherwise. For any other
            ' contract, typeCMU 10, 11 or 30 marks an outgoing CMU; other CMU 140 cases are
            ' referenced. Without CMU, an ACS letter A/B/C or SANS_COMP decides.
            If reponseCarte = Declarat.NO_CONTRAT_CMU Then
                If estContratCMU_140 Then
                    retour.parametres.debutValidite = datedeb
                    retour.parametres.finValidite = datefin
                    retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_CAISSE_140
                    vbcartevitale.cetaitunecmu = True
                Else
                    retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU
                End If
            ElseIf reponseCarte = Declarat.NO_CONTRAT_CMU_BIS Then
                If estContratCMU_140 Then
                    retour.parametres.debutValidite = datedeb
                    retour.parametres.finValidite = datefin
                    retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_140_BIS
                    vbcartevitale.cetaitunecmu = True
                Else
                    retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU
                End If
            Else
                If estContratCMU_140 Then
                    retour.parametres.debutValidite = datedeb
                    retour.parametres.finValidite = datefin
                    If typeCMU = 10 Or typeCMU = 11 Or typeCMU = 30 Then
                        vbcartevitale.cetaitcmusortant = True

                        retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_140_SORTANTE
                    Else
                        retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_REFERENCEE_140
                        vbcartevitale.cetaitunecmu = True
                    End If

                ElseIf estcontratcompACS(index_beneficiaire, en_AME) <> "" Then
                    Select Case estcontratcompACS(index_beneficiaire, en_AME)
                        Case "A"
                            retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS
                        Case "B"
                            retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS_B
                        Case "C"
                            retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS_C
                    End Select

                Else
                    retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.SANS_COMP
                End If
            End If

            ' With reading type 2, the contract parameters come from the first mutual-insurance
            ' entry (mutuelle(1)) and the period chosen by inddroitscomp140. With other types,
            ' when complementary data exists, they come from the complementary-data entry at that
            ' same index. With no data at all, only "RO" routing is set. Any other reading type
            ' takes the contract number from nocontratcomp.
            If VITALE_TYPE_LECTURE = 2 Then
                If Vitale.cbenef(index_beneficiaire).nbmutuelle > 0 Then
                    contratcarte = Trim(Vitale.cbenef(index_beneficiaire).mutuelle(1).Fields(VITALE_MUT_IDENT))
                    retour.parametres.contrat = Trim(Vitale.cbenef(index_beneficiaire).mutuelle(1).Fields(VITALE_MUT_IDENT))
                    routagecarte = "RO"
                    retour.parametres.routage = "RO"
                    retour.parametres.indicateurDeTraitement = Trim(Vitale.cbenef(index_beneficiaire).mutuelle(1).Fields(VITALE_MUT_INDICTRT))
                    If Vitale.cbenef(index_beneficiaire).nbpermutuelle = 0 Then
                        ' With a contract but no mutual-insurance period, validity runs from
                        ' 01/01/2000 up to the AMO reference date in dd/MM/yyyy form.
                        retour.parametres.debutValidite = "01/01/2000"
                        retour.parametres.finValidite = date_de_reference_AMO.ToString("dd/MM/yyyy")
                    Else
                        windcomp = inddroitscomp140(index_beneficiaire, myDateAMC)
                        ' windcomp is only used when it lies inside the perdmut array. Out of
                        ' range, or with no Fields, both validity dates are left empty.
                        If windcomp < Vitale.cbenef(index_beneficiaire).perdmut.Count Then
                            If Vitale.cbenef(index_beneficiaire).perdmut(windcomp).Fields Is Nothing Then
                                retour.parametres.debutValidite = ""
                                retour.parametres.finValidite = ""
                            Else
                                Dim debutDsMut = Vitale.cbenef(index_beneficiaire).perdmut(windcomp).Fields(VITALE_MUT_DEBUTDROITS)
                                ' Period dates already readable as dates are kept as text; others
                                ' go through cvdatejjmmaaaa.
                                If (IsDate(debutDsMut)) Then
                                    retour.parametres.debutValidite = debutDsMut
                                Else
                                    retour.parametres.debutValidite = cvdatejjmmaaaa(debutDsMut)
                                End If
                                Dim finDsMut = Vitale.cbenef(index_beneficiaire).perdmut(windcomp).Fields(VITALE_MUT_FINDROITS)
                                If (IsDate(finDsMut)) Then
                                    retour.parametres.finValidite = finDsMut
                                Else
                                    retour.parametres.finValidite = cvdatejjmmaaaa(finDsMut)
                                End If
                            End If
                        Else
                            retour.parametres.debutValidite = ""
                            retour.parametres.finValidite = ""
                        End If

                    End If
                    retour.parametres.codeSTS = Trim(Vitale.cbenef(index_beneficiaire).mutuelle(1).Fields(VITALE_MUT_AIGUILLAGESTS))
                    retour.parametres.numeroAMC = Trim(Vitale.cbenef(index_beneficiaire).mutuelle(1).Fields(VITALE_MUT_SERVICESSTS))
                Else
                    If Vitale.cbenef(index_beneficiaire).nbdonneescomp > 0 Then
                        windcomp = inddroitscomp140(index_beneficiaire, myDateAMC)
                        If Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields IsNot Nothing Then
                            contratcarte = Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_COMPB2))
                            routagecarte = Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_ROUTAGE))
                            retour.parametres.contrat = Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_COMPB2))
                            retour.parametres.routage = Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_ROUTAGE))
                            retour.parametres.noAdherent = Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_ADHERENT))
                            retour.parametres.domaine = Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_DOMAINE))
                            retour.parametres.indicateurDeTraitement = Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_INDICTRT))
                            retour.parametres.hote = Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_IDENTHOTE))
                            retour.parametres.debutValidite = affichedatesv(Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_DEBUTVALID)))
                            retour.parametres.finValidite = affichedatesv(Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_FINVALID)))
                            retour.parametres.codeSTS = Trim(Vitale.cbenef(index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_AIGUILLAGESTS))
                        End If
                    Else
                        routagecarte = "RO"
                        retour.parametres.routage = "RO"
                    End If
                End If
            Else
                contratcarte = nocontratcomp(index_beneficiaire, myDateAMC, en_AME)
                retour.parametres.contrat = nocontratcomp(index_beneficiaire, myDateAMC, en_AME)

            End If

        Else
            ' Without open rights, a confirmed CMU 140 is classed by typeCMU: 1 is the caisse kind
            ' with the NO_CONTRAT_CMU number; 2, 3 and 23 are the bis kind; 10, 11 and 30 are
            ' outgoing, with contratcarte emptied and parametres.contrat left untouched; 31 is
            ' CMU_AUTRE with a ten-character contract made of nine spaces and "M", routed "RO".
            ' Any other typeCMU leaves the type unset.
            If estContratCMU_140 Then
                retour.parametres.debutValidite = datedeb
                retour.parametres.finValidite = datefin

                If VITALE_TYPE_LECTURE = 1 Then
                    retour.parametres.routage = "RO"
                End If

                Select Case typeCMU
                    Case 1
                        vbcartevitale.cetaitunecmu = True
                        retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_CAISSE_140

                        facfse.ident.mutuelleforcee = False
                        contratcarte = Declarat.NO_CONTRAT_CMU
                        retour.parametres.contrat = contratcarte
                    Case 2, 3, 23
                        vbcartevitale.cetaitunecmu = True
                        retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_140_BIS
                        contratcarte = Declarat.NO_CONTRAT_CMU_BIS
                        retour.parametres.contrat = contratcarte
                        facfse.ident.mutuelleforcee = False
                    Case 10, 11, 30
                        vbcartevitale.cetaitcmusortant = True
                        retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_140_SORTANTE
                        facfse.ident.mutuelleforcee = False
                        contratcarte = ""
                    Case 31
                        vbcartevitale.cetaitunecmu = True
                        retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_AUTRE
                        facfse.ident.mutuelleforcee = False
                        contratcarte = "         M"
                        retour.parametres.contrat = contratcarte
                        retour.parametres.routage = "RO"
                End Select
            Else
                If estcontratcompACS(index_beneficiaire, en_AME) <> "" Then

                    Dim typeACS As String = estcontratcompACS(index_beneficiaire, en_AME)
                    ' optionTPACS 0 is the only case in which an ACS contract number and AMO
                    ' service dates are put in place. Otherwise only the ACS type is reported.
                    If optionTPACS = 0 Then
                        retour.parametres.debutValidite = cvdatejjmmaaaa(Vitale.benef(index_beneficiaire).Fields(VITALE_DEBUT_SERVICE_AMO))
                        retour.parametres.finValidite = cvdatejjmmaaaa(Vitale.benef(index_beneficiaire).Fields(VITALE_FIN_SERVICE_AMO))
                        facfse.ident.mutuelleforcee = False
                    End If

                    Select Case typeACS

                        Case "A"
                            retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS
                            If optionTPACS = 0 Then
                                contratcarte = Declarat.NO_CONTRAT_ACS_A
                                retour.parametres.contrat = contratcarte
                            End If

                        Case "B"
                            retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS_B
                            If optionTPACS = 0 Then
                                contratcarte = Declarat.NO_CONTRAT_ACS_B
                                retour.parametres.contrat = contratcarte
                            End If

                        Case "C"
                            retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.ACS_C
                            If optionTPACS = 0 Then
                                contratcarte = Declarat.NO_CONTRAT_ACS_C
                                retour.parametres.contrat = contratcarte
                            End If

                    End Select
                    ' STS code "U" and "RO" routing are added only when a contract number was set
                    ' above.
                    If retour.parametres.contrat.Length > 0 Then
                        retour.parametres.codeSTS = "U"
                        retour.parametres.routage = "RO"
                    End If
                Else
                    retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.SANS_COMP
                End If
            End If

        End If

        ' AMO service code "11" overrides whatever cover type was chosen above.
        If Vitale.benef(index_beneficiaire).Fields(VITALE_SERVICE_AMO) = "11" Then
            retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.RENOUV_MUT
        End If

        ' Checked last, so an AME contract number on the card wins over every earlier
        ' classification, RENOUV_MUT included.
        If reponseCarte = Declarat.NO_CONTRAT_AME Then
            retour.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.AME
        End If

        retour.parametres.tagDonneesFiches = False

        Return retour
    End Function

    ''' <summary>
    ''' Returns True only when the beneficiary's VITALE_RUF_AMO field is non-null, non-empty and
    ''' does not start with "1". "0…" gives True; "1…", "" and Nothing give False.
    ''' </summary>
    Public Function possedeUnMedecinTraitant() As Boolean
        Dim medNonDeclare = True
        Dim v As String = (Vitale.benef(benec).Fields(VITALE_RUF_AMO))
        If v Is Nothing Then
            medNonDeclare = False
        Else
            If (v.Length = 0) Or (Left$(v, 1) = "1") Then
                medNonDeclare = False
            End If

        End If
        Return medNonDeclare
    End Function

    ''' <summary>
    ''' Puts either the ADR version or the card version of the insured record and of the beneficiary
    ''' at currentAdrBeneficiaire into Vitale; both versions come from accesAdr. When ADR reports
    ''' special situation 12, 13 or 14, avecAdrMutuelle follows the same choice.
    ''' currentAdrBeneficiaire must designate a beneficiary, as gererLeRetourAdr checks after the
    ''' ADR reply.
    ''' </summary>
    Public Sub miseAJourGeneraleAvecAdr(useADR As Boolean)
        If Not ADR_infos Is Nothing AndAlso (ADR_infos.codeSituationParticuliere = "12" Or ADR_infos.codeSituationParticuliere = "13" Or ADR_infos.codeSituationParticuliere = "14") Then
            facfse.ident.avecAdrMutuelle = useADR
        End If
        If useADR Then
            Vitale.benef(currentAdrBeneficiaire) = accesAdr.ADR_beneficiaire
            Vitale.assure = accesAdr.ADR_assure
        Else
            Vitale.benef(currentAdrBeneficiaire) = accesAdr.ADR_VITALE_beneficiaire
            Vitale.assure = accesAdr.ADR_VITALE_assure
        End If
    End Sub

    ''' <summary>
    ''' Switches the family AMO record and the beneficiary's AMO periods between the ADR and card
    ''' sets. presencegroupe105 is then recomputed from the period count, because
    ''' miseAJourEcranPourBeneficiaireVitale reads it when it checks for missing AMO rights.
    ''' </summary>
    Public Sub miseAJourPeriodesAMO(useADR As Boolean)
        If useADR Then
            Vitale.amofamille = accesAdr.ADR_amoFamille
            Vitale.cbenef(currentAdrBeneficiaire).nbperdamo = accesAdr.ADR_nbPerAmo
            Vitale.cbenef(currentAdrBeneficiaire).perdamo = accesAdr.ADR_perdAmo
        Else
            Vitale.amofamille = accesAdr.ADR_VITALE_amoFamille
            Vitale.cbenef(currentAdrBeneficiaire).nbperdamo = accesAdr.ADR_VITALE_nbPerAmo
            Vitale.cbenef(currentAdrBeneficiaire).perdamo = accesAdr.ADR_VITALE_perdAmo
        End If
        If Vitale.cbenef(currentAdrBeneficiaire).nbperdamo > 0 Then
            Vitale.cbenef(currentAdrBeneficiaire).presencegroupe105 = True
        Else
            Vitale.cbenef(currentAdrBeneficiaire).presencegroupe105 = False
        End If
    End Sub


    Public Sub miseAJourAT(useADR As Boolean)
        If useADR Then
            Vitale.accidenttravail = accesAdr.ADR_accidentTravail
        Else
            Vitale.accidenttravail = accesAdr.ADR_VITALE_accidentTravail
        End If
    End Sub
    ''' <summary>
    ''' Switches the mutual-insurance entries, periods and complementary RUF data between the ADR
    ''' and card sets. In the ADR branch, nbmutuelle and nbpermutuelle both take ADR's
    ''' nbPerMutuelle.
    ''' </summary>
    Public Sub miseAJourComplementaireSante(useADR As Boolean)
        If useADR Then
            Vitale.cbenef(currentAdrBeneficiaire).nbmutuelle = ADR_infosComplementaires.nbPerMutuelle
            Vitale.cbenef(currentAdrBeneficiaire).mutuelle = ADR_infosComplementaires.mutuelles
            Vitale.cbenef(currentAdrBeneficiaire).nbpermutuelle = ADR_infosComplementaires.nbPerMutuelle
            Vitale.cbenef(currentAdrBeneficiaire).perdmut = ADR_infosComplementaires.permuts
            Vitale.cbenef(currentAdrBeneficiaire).nbrufcomp = accesAdr.ADR_nbrufcomp
            Vitale.cbenef(currentAdrBeneficiaire).rufcomp = accesAdr.ADR_rufcomp
            ' avecAdrMutuelle and the ADR supporting document are set only when ADR has at least
            ' one period or the beneficiary has an ACS contract. Otherwise both keep their earlier
            ' values.
            If (ADR_infosComplementaires.nbPerMutuelle > 0 Or estcontratcompACS(CShort(currentAdrBeneficiaire), facfse.ident.en_AME) <> "") Then
                facfse.ident.avecAdrMutuelle = True
                facfse.ident.cc.piecejustif = ADR_infosComplementaires.PieceJustificative
            End If
        Else
            Vitale.cbenef(currentAdrBeneficiaire).nbmutuelle = accesAdr.ADR_VITALE_nbPerMutuelle
            Vitale.cbenef(currentAdrBeneficiaire).mutuelle = accesAdr.ADR_VITALE_mutuelles
            Vitale.cbenef(currentAdrBeneficiaire).nbpermutuelle = accesAdr.ADR_VITALE_nbPerMutuelle
            Vitale.cbenef(currentAdrBeneficiaire).perdmut = accesAdr.ADR_VITALE_permuts
            Vitale.cbenef(currentAdrBeneficiaire).nbrufcomp = accesAdr.ADR_VITALE_nbrufcomp
            Vitale.cbenef(currentAdrBeneficiaire).rufcomp = accesAdr.ADR_VITALE_rufcomp
            ' Going back to card data always turns ADR mutual insurance off and restores the
            ' card's supporting document.
            facfse.ident.avecAdrMutuelle = False
            facfse.ident.cc.piecejustif = accesAdr.ADR_VITALE_pieceJustifAMC
        End If
    End Sub

    Public Sub miseAJourCodeCouverture(useADR As Boolean)
        If useADR Then
            Vitale.cbenef(currentAdrBeneficiaire).nbpercc = accesAdr.ADR_nbPerCc
            Vitale.cbenef(currentAdrBeneficiaire).percc = accesAdr.ADR_percc
        Else
            Vitale.cbenef(currentAdrBeneficiaire).nbpercc = accesAdr.ADR_VITALE_nbPerCc
            Vitale.cbenef(currentAdrBeneficiaire).percc = accesAdr.ADR_VITALE_percc
        End If

    End Sub

    ''' <summary>
    ''' Compares the first ten characters of nir with a fixed seven-character prefix followed by
    ''' getCaisseExecutant(). A ten-character NIR can only match when that call returns three
    ''' characters.
    ''' </summary>
    Public Function estNirFictif(nir As String) As Boolean
        Return Mid(nir, 1, 10) = "2555555" & getCaisseExecutant()
    End Function


    Public Sub positionnement_tiers_payant(ByVal paramsTiersPayant As Structures_publiques_cartevitale.parametresPositionnementTiersPayant, ByRef tpAMO As Boolean, ByRef tpAMC As Boolean, ByRef DRE As Boolean)
        moduleValidationParametres.positionnement_tiers_payant(paramsTiersPayant, tpAMO, tpAMC, DRE)
    End Sub
#Region "FORCAGE SERVICE AMO FAMILLE"

    ''' <summary>
    ''' Changes the family AMO service. It does nothing when the family record has no fields or when
    ''' the library rejects the code and dates. Dates are stored as yyyyMMdd followed by "0000": 5
    ''' March 2021 becomes "202103050000", and code 3 becomes "03".
    ''' </summary>
    Sub ForcageServicesAMOFamille(codeService As Integer, dateDebut As DateTime, dateFin As DateTime)

        If Vitale.amofamille.FieldsCount <= 0 Then Exit Sub
        If Not vbcartevitale.verifierDonneesCodeService(codeService, dateDebut, dateFin) Then Exit Sub

        ' The stored values are overwritten and the forcing recorded when code, start or end
        ' differs from what is held; if all three already match, nothing changes.
        If codeService.ToString("00") <> Vitale.amofamille.Fields(0) Or dateDebut.ToString("yyyyMMdd0000") <> Vitale.amofamille.Fields(1) Or dateFin.ToString("yyyyMMdd0000") <> Vitale.amofamille.Fields(2) Then

            Vitale.amofamille.Fields(0) = codeService.ToString("00")
            Vitale.amofamille.Fields(1) = dateDebut.ToString("yyyyMMdd0000")
            Vitale.amofamille.Fields(2) = dateFin.ToString("yyyyMMdd0000")
            ' One AMO forcing of kind "S" is recorded, and only when a value really changed.
            vbcartevitale.ajouteforcageAMO("S")

        End If

    End Sub

    ''' <summary>
    ''' Unlike the family version, this always overwrites the beneficiary's three service fields
    ''' once the library accepts them, and always records an "S" forcing, even when nothing changed.
    ''' There is no check on the field count.
    ''' </summary>
    Sub ForcageServicesAMOBeneficiaire(index_beneficiaire As Short, codeService As Integer, dateDebut As DateTime, dateFin As DateTime)

        If Not vbcartevitale.verifierDonneesCodeService(codeService, dateDebut, dateFin) Then Exit Sub

        Vitale.benef(index_beneficiaire).Fields(VITALE_SERVICE_AMO) = codeService.ToString("00")
        Vitale.benef(index_beneficiaire).Fields(VITALE_DEBUT_SERVICE_AMO) = dateDebut.ToString("yyyyMMdd0000")
        Vitale.benef(index_beneficiaire).Fields(VITALE_FIN_SERVICE_AMO) = dateFin.ToString("yyyyMMdd0000")
        vbcartevitale.ajouteforcageAMO("S")
    End Sub

#End Region

    Sub mettreAJourAvecAdr(useADR As Boolean)
        vbcartevitale.mettreAJourAvecAdr(useADR)
    End Sub
    Public Function onestenfindematernite(benef As Integer, refDate As Date) As Boolean
        Return vbcartevitale.onestenfindematernite(benef, refDate)
    End Function
    ''' <summary>
    ''' Puts the patient under AME. It refuses when CMU is already set and, unless ADR has already
    ''' checked AME, asks for confirmation. The AME contract must exist in mutuelles4 with presta
    ''' null. On success the identifier of that row goes into widentct, every complementary contract
    ''' field of the FSE is overwritten with AME values, STS use is turned off and
    ''' forcernonrembourse runs. Any refusal returns False with nothing changed.
    ''' </summary>
    Public Function selectionne_AME() As Boolean

        If facfse.ident.topcmu Then
            MsgBox("Patient entrant déjà dans le cadre CMU : vous devez choisir soit CMU soit AME !")
            Return False
        End If

        If Not accesAdr.ADR_AME_CHECKING Then
            Dim gestionam As Integer
            gestionam = MsgBox("Confirmez-vous que le patient entre dans le cadre de l'aide médicale d'état de base ?" & Microsoft.VisualBasic.vbCrLf & "ATTENTION !!" & Microsoft.VisualBasic.vbCrLf & "Pour les bénéficiaires de la seule AME complémentaire, indiquez simplement Tiers Payant complémentaire avec contrat 75500017", MsgBoxStyle.YesNo, "Gestion AME")
            If gestionam = MsgBoxResult.No Then
                Return False
            End If
        End If

        Dim numero_contrat As String = (Declarat.NO_CONTRAT_AME)


        sqlstr = "select * from mutuelles4" & " where numcontrat='" & numero_contrat & "'" & " and presta is null"
        Dim rs As Object = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
        If rs.EOF And rs.BOF Then
            MsgBox("AME : Le numéro de contrat AME n'est pas connu : " & numero_contrat)
            rs.Close()
            Return False
        Else
            ' The identifier is read before Close, because the recordset cannot be read
            ' afterwards.
            structures_publiques_librairie.widentct = rs.fields("numero").value
            rs.Close()
            utilisationSTS = False
            facfse.ident.cc.contrat = numero_contrat
            facfse.ident.cc.aiguillage = (" ")
            facfse.ident.cc.contratEDI = ""
            facfse.ident.cc.domaine = ""
            facfse.ident.cc.hote = ""
            facfse.ident.cc.indictrt = "01"
            facfse.ident.cc.noadherent = ""
            facfse.ident.cc.Routage = ""
            facfse.ident.cc.service = ""
            facfse.ident.cc.typeservice = ""
            facfse.ident.cc.piecejustif = ("2")
            facfse.ident.cc.identifiantassureAMC = ""
            facfse.ident.cc.modegestion = (1)
            facfse.ident.cc.typecontrat = "00"
            facfse.ident.cc.desactivationSTS = False
            enrmut.nocontrat = Declarat.NO_CONTRAT_AME

            forcernonrembourse()

            Return True
        End If

    End Function

    ''' <summary>
    ''' Matches the complementary contract in parametresComplementaire against the mutuelles4 table
    ''' and adjusts its routing, processing indicator, host, domain and STS code from the matching
    ''' row. The AMC reference date comes from rech_date_AMO and falls back to the AMO date when
    ''' that call does not return 1.
    ''' </summary>
    Public Sub verification_contrat_complementaire(ByVal index_beneficiaire As Integer, ByRef parametresComplementaire As Structures_publiques_cartevitale.parametresComplementaireStructure)

        Dim wdreferenceamc As String = ""
        Dim located2 As String = ""
        Dim located3 As String = ""
        Dim wmutact As String = ""
        Dim wdebmut As String = ""
        Dim wfinmut As String = ""
        Dim wcomp As String = ""

        Dim wheresdtmut As Boolean
        Dim windmut As Short

        Dim wtypc As Integer

        wheresdtmut = Not rech_date_AMO(CStr(date_de_reference_AMO),
                                        facfse.ident.datpres,
                                        CStr(facfse.ident.datfse),
                                        typps,
                                        situcps(situec).Fields(CPS_CODE_SPECIALITE),
                                        False, CStr(date_de_reference_AMO), wdreferenceamc,
                                        Vitale.assure.Fields(VITALE_CODE_REGIME)) = 1

        If wheresdtmut Then wdreferenceamc = CStr(date_de_reference_AMO)

        ' For a confirmed CMU 140 whose contract and routing still equal what was taken from the
        ' card, a successful search that sets widentct ends the routine at once and keeps that
        ' identifier. A failed search also ends it, and so does one that leaves widentct at 0.
        If contratCMU140(index_beneficiaire, wtypc, wtypc, wdebmut, wfinmut, CDate(wdreferenceamc), "") Then
            If parametresComplementaire.contrat = contratcarte And parametresComplementaire.routage = routagecarte Then
                If Not recherche_OC(index_beneficiaire, wdreferenceamc, RTrim(parametresComplementaire.contrat), Vitale.assure.Fields(VITALE_CODE_REGIME), Vitale.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), Vitale.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), parametresComplementaire.routage, located2, located3, wmutact, structures_publiques_librairie.widentct, windmut, wcomp, False) Then
                    Exit Sub
                ElseIf widentct = 0 Then
                    Exit Sub
                End If
            End If
        End If
        ' Every other case starts again from identifier 0. An empty routing then stops before any
        ' search.
        widentct = 0

        If parametresComplementaire.routage = "" Then Return

        If Not recherche_OC(index_beneficiaire, wdreferenceamc, RTrim(parametresComplementaire.contrat), Vitale.assure.Fields(VITALE_CODE_REGIME), Vitale.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), Vitale.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), parametresComplementaire.routage, located2, located3, wmutact, structures_publiques_librairie.widentct, windmut, wcomp, parametresComplementaire.horsTP) Then
            ' When a search with "RO" routing finds nothing, it is tried once more with an empty
            ' routing.
            If (parametresComplementaire.routage = "RO") Then

                If Not recherche_OC(index_beneficiaire, wdreferenceamc, RTrim(parametresComplementaire.contrat), Vitale.assure.Fields(VITALE_CODE_REGIME), Vitale.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), Vitale.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), "", located2, located3, wmutact, structures_publiques_librairie.widentct, windmut, wcomp, parametresComplementaire.horsTP) Then
                End If

            End If
        End If

        If widentct <> 0 Then

            Dim rs As DAO.Recordset
            sqlstr = ("select * from mutuelles4" & " where numero=" & Trim$(Str$(structures_publiques_librairie.widentct))) & ""
            rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
            If rs.EOF And rs.BOF Then

            Else

                ' A paper-certificate row ("1") with a non-empty Routage replaces the caller's
                ' routing.
                If videsinull(rs.Fields("attestationpapier")) = "1" Then
                    If Not videsinull(rs.Fields("Routage")) = "" Then
                        parametresComplementaire.routage = videsinull(rs.Fields("Routage"))
                    End If
                End If

                ' Outside "RO" routing, an indicator other than "", "00" and "01" is kept.
                ' Otherwise a row with paper certificate "0" forces "00", unless the data comes
                ' from the fiches (tagDonneesFiches).
                If parametresComplementaire.routage <> "RO" Then

                    If (parametresComplementaire.indicateurDeTraitement <> "" And parametresComplementaire.indicateurDeTraitement <> "00" And parametresComplementaire.indicateurDeTraitement <> "01") Then
                        parametresComplementaire.indicateurDeTraitement = parametresComplementaire.indicateurDeTraitement

                    ElseIf videsinull(rs.Fields("attestationpapier")) = "0" Then

                        If Not parametresComplementaire.tagDonneesFiches Then
                            parametresComplementaire.indicateurDeTraitement = "00"
                        End If
                    End If

                End If
                ' The host is recomputed first, and traitedomaine then receives the updated host.
                parametresComplementaire.hote = traitehote(rs, parametresComplementaire.routage, parametresComplementaire.hote, parametresComplementaire.domaine, parametresComplementaire.attestationPresentee)
                parametresComplementaire.domaine = traitedomaine(rs, parametresComplementaire.routage, parametresComplementaire.hote, parametresComplementaire.domaine, parametresComplementaire.attestationPresentee)

            End If
            ' When the contract was changed by hand, the STS routing is recomputed. The first
            ' complementary-data entry gives the card STS code, or "" when there is none.
            If Teleservices.structures_publiques_cartevitale.cbvcontratmodifie Then

                If Vitale.cbenef(index_beneficiaire).nbdonneescomp > 0 Then
                    Dim windcode As Short = traiteaiguillagests(1, False, parametresComplementaire.attestationPresentee, widentct, Vitale.cbenef(index_beneficiaire).donneescomp(1).Fields(VITALE_COMPL_AIGUILLAGESTS), parametresComplementaire.codeSTS, videsinull(rs.Fields("aiguillageSTS")), zerosinull(rs.Fields("attestationpapier")), parametresComplementaire.codeSTS, rs)
                Else
                    Dim windcode As Short = traiteaiguillagests(1, False, parametresComplementaire.attestationPresentee, widentct, "", parametresComplementaire.codeSTS, videsinull(rs.Fields("aiguillageSTS")), zerosinull(rs.Fields("attestationpapier")), parametresComplementaire.codeSTS, rs)
                End If

            End If
            rs.Close()

            rs = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Fills in the contract parameters from mutuelles4 when the entry is loaded. Unless the entry
    ''' is kept (conserversaisie) or the contract is empty, a found row with paper certificate 1
    ''' supplies domain, routing, host and STS code. Routing, host and STS are only filled when
    ''' empty. The domain is filled when empty or equal to the default domain.
    ''' </summary>
    Public Sub verification_contrat_complementaire_chargement(ByVal conserversaisie As Boolean, ByVal acteEnSerie As Boolean, ByRef parametresComplementaire As Structures_publiques_cartevitale.parametresComplementaireStructure)

        Dim wdreferenceamc As String = ""
        Dim located2 As String = ""
        Dim located3 As String = ""
        Dim windmut As Integer
        Dim wtypc As Short
        Dim wmutact As String = ""

        windmut = 0

        Dim local As Date
        Dim resu As Short
        ' Same AMO date lookup as getDateDeReferenceAMO: any result other than 1 keeps
        ' date_de_reference_AMO.
        resu = rech_date_AMO(CStr(date_de_reference_AMO), facfse.ident.datpres, CStr(facfse.ident.datfse), typps, situcps(situec).Fields(CPS_CODE_SPECIALITE), Not acteEnSerie, CStr(date_de_reference_AMO), local, Vitale.assure.Fields(VITALE_CODE_REGIME))
        If resu <> 1 Then local = date_de_reference_AMO

        If Not conserversaisie Then
            If parametresComplementaire.contrat <> "" Then
                If Not recherche_OC(benec, local, RTrim(parametresComplementaire.contrat), Vitale.assure.Fields(VITALE_CODE_REGIME), Vitale.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), Vitale.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), parametresComplementaire.routage, wdreferenceamc, located2, located3, windmut, wtypc, wmutact, False) Then
                Else
                    Dim rs As DAO.Recordset
                    sqlstr = (("select * from mutuelles4" & " where numero=" & Trim$(Str$(windmut))) & "")
                    rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
                    If rs.EOF And rs.BOF Then
                    Else
                        If Not IsDBNull(rs.Fields("attestationpapier").Value) Then
                            If ((rs.Fields("attestationpapier").Value = 1)) Then

                                If videsinull(rs.Fields("domaine")) <> "" Then
                                    If parametresComplementaire.domaine = "" Or Trim(parametresComplementaire.domaine) = Trim(UCase(ssvfse.domainedefaut)) Then
                                        parametresComplementaire.domaine = Trim(UCase(rs.Fields("domaine").Value))
                                    End If
                                End If

                                If videsinull(rs.Fields("Routage")) <> "" Then
                                    If parametresComplementaire.routage = "" Then
                                        parametresComplementaire.routage = Trim(UCase(rs.Fields("Routage").Value))
                                    End If
                                End If

                                If videsinull(rs.Fields("hote")) <> "" Then
                                    If parametresComplementaire.hote = "" Then
                                        parametresComplementaire.hote = Trim(UCase(rs.Fields("hote").Value))
                                    End If
                                End If

                                If videsinull(rs.Fields("aiguillageSTS")) <> "" Then
                                    If parametresComplementaire.codeSTS = "" Then
                                        parametresComplementaire.codeSTS = Trim(UCase(rs.Fields("aiguillageSTS").Value))
                                    End If
                                End If

                            End If
                        End If
                    End If
                    rs.Close()
                    rs = Nothing

                End If

            End If
        End If
        ' The contract is replaced by wcontratcompm in every case, even when conserversaisie is
        ' True or no search was made.
        parametresComplementaire.contrat = wcontratcompm

    End Sub

    ''' <summary>
    ''' Reloads enrmut.nocontrat for the current beneficiary and returns the label for the screen.
    ''' "O" means open rights: the contract at the AMC date, or contrat_cmu_forcee under CMU. "N"
    ''' clears the contract unless the mutual insurance was forced or CMU/top-mutualist applies. "S"
    ''' looks up the contract one year earlier. Any other answer gives "DROITS INDETERMINES". With
    ''' no beneficiary (benec 0) the label is "".
    ''' </summary>
    Public Function rechargeContratComplementaire(ByVal en_AME As Boolean, ByVal enTopM As Boolean, ByVal enCMU As Boolean) As String

        Dim label = ""

        If benec > 0 Then
            Dim results = voirdroitscomp(benec, date_de_reference_AMC, en_AME)

            If results = "O" Then
                If enCMU = False Then
                    label = "DROITS OUVERTS"
                    enrmut.nocontrat = nocontratcomp(benec, date_de_reference_AMC, en_AME)

                Else
                    label = "CMU"
                    enrmut.nocontrat = contrat_cmu_forcee

                End If

                ' liremutuelle runs for "O", for "S" and for the top-mutualist case, each time
                ' after nocontrat is set.
                liremutuelle(enrmut)

            ElseIf results = "N" Then

                If enTopM = False Then

                    If enCMU = False Then
                        ' A mutual insurance forced by hand keeps its contract and the label stays
                        ' empty.
                        If facfse.ident.mutuelleforcee = False Then
                            label = "DROITS NON OUVERTS"
                            enrmut.nocontrat = ""
                        End If

                    Else
                        label = "CMU"
                        enrmut.nocontrat = contrat_cmu_forcee

                    End If

                Else
                    label = "TOP MUTUALISTE"
                    liremutuelle(enrmut)
                End If

            ElseIf results = "S" Then
                If enCMU = False Then
                    label = "DROITS OUVERTS"
                    ' With "S", the contract is read one year before the AMC reference date:
                    ' 15/06/2021 gives 15/06/2020.
                    enrmut.nocontrat = nocontratcomp(benec, DateAdd(DateInterval.Year, -1, date_de_reference_AMC), en_AME)

                Else
                    label = "SORTANT CMU"
                    enrmut.nocontrat = contrat_cmu_forcee

                End If

                liremutuelle(enrmut)
            Else
                label = "DROITS INDETERMINES"

                If enTopM = False And enCMU = False Then
                    If facfse.ident.mutuelleforcee = False Then
                        enrmut.nocontrat = ""
                    End If

                End If

            End If

        Else
            enrmut.nocontrat = ""
        End If

        Return label

    End Function

    ''' <summary>
    ''' Fills parametresComplementaire for a CMU forced from the choices stored by setTypeCMU_ACS.
    ''' All routing fields are cleared first and the indicator becomes "01". The first flag set
    ''' among caisse, référencée and sortant chooses the contract, routing and STS code; with none
    ''' of them set, the contract is nocmuautre. The domain always ends as the trimmed, upper-cased
    ''' default domain.
    ''' </summary>
    Public Sub forcerCMU(ByRef parametresComplementaire As Structures_publiques_cartevitale.parametresComplementaireStructure)
        ' An outgoing CMU is not recorded as a CMU forcing and, further down, does not set topcmu.
        If Not choixcmusortant Then
            cbvforcagecmu = True
        End If

        parametresComplementaire.contrat = ""
        parametresComplementaire.noAdherent = ""
        parametresComplementaire.routage = ""
        parametresComplementaire.domaine = ""
        parametresComplementaire.indicateurDeTraitement = "01"
        parametresComplementaire.hote = ""

        If choixcmucaisse Then
            ' The CMU caisse contract is sent with STS code "U", "RO" routing and indicator "62".
            parametresComplementaire.contrat = "99999997"

            If choixcmucaisse Then
                parametresComplementaire.codeSTS = "U"
                parametresComplementaire.routage = "RO"
                parametresComplementaire.indicateurDeTraitement = "62"
            Else
                parametresComplementaire.codeSTS = ""


            End If

        ElseIf choixcmureferencee Then

            parametresComplementaire.codeSTS = ""

            ' A referenced CMU uses a different contract number depending on cmuenvoidirect, which
            ' setTypeCMU_ACS stores; both are routed "RO".
            If cmuenvoidirect Then
                parametresComplementaire.contrat = "       R"
                parametresComplementaire.routage = "RO"
            Else
                parametresComplementaire.contrat = "88888888"
                parametresComplementaire.routage = "RO"
            End If

        ElseIf choixcmusortant Then

            ' The outgoing CMU also sets the FSE contract type to "01".
            parametresComplementaire.contrat = "55555551"
            facfse.ident.cc.typecontrat = "01"
            parametresComplementaire.routage = "RO"

        Else
            parametresComplementaire.contrat = nocmuautre
        End If

        If Not choixcmusortant Then
            facfse.ident.topcmu = True
        End If

        parametresComplementaire.domaine = Trim(UCase(domainedefaut))
    End Sub

    ''' <summary>
    ''' The library decides, and acsTopM may come back changed because it is passed ByRef. When the
    ''' library returns False and acsTopM is True, the complementary STS request is reset with
    ''' initSTSfds.
    ''' </summary>
    Public Function setCMU(enCMU As Boolean, ByRef acsTopM As Boolean) As Boolean
        Dim tnp = vbcartevitale.setCMU(enCMU, acsTopM)
        If (tnp = False And acsTopM) Then
            initSTSfds()
        End If
        Return tnp
    End Function

    ''' <summary>
    ''' Clears the five choice flags, then sets choixACS for the three ACS kinds and at most one CMU
    ''' flag, following the first matching enum member. topcmu becomes True for every type except
    ''' CMU_140_SORTANTE, including ACS and SANS_COMP. envoiDirect is kept for forcerCMU.
    ''' </summary>
    Public Sub setTypeCMU_ACS(typeComplementaire As Teleservices.structures_publiques_cartevitale.typeComplementaireEnum, acsTopM As Boolean, envoiDirect As Boolean)
        choixACS = False
        choixcmucaisse = False
        choixcmureferencee = False
        choixcmuautre = False
        choixcmusortant = False

        cmuenvoidirect = envoiDirect
        If (estContratACS(typeComplementaire)) Then
            choixACS = True
        Else
            choixACS = False
        End If

        If typeComplementaire = typeComplementaireEnum.CMU_CAISSE_140 Then
            choixcmucaisse = True
        ElseIf typeComplementaire = typeComplementaireEnum.CMU_REFERENCEE_140 Then
            choixcmureferencee = True
        ElseIf typeComplementaire = typeComplementaireEnum.CMU_AUTRE Then
            choixcmuautre = True
        ElseIf typeComplementaire = typeComplementaireEnum.CMU_140_SORTANTE Then
            choixcmusortant = True
        End If

        If typeComplementaire = typeComplementaireEnum.CMU_140_SORTANTE Then
            facfse.ident.topcmu = False
        Else
            facfse.ident.topcmu = True
        End If
    End Sub

    ''' <summary>
    ''' Gives back the CMU type from the flags, checking caisse, référencée, autre and sortant in
    ''' that order. An ACS choice or no choice gives SANS_COMP.
    ''' </summary>
    Public Function getTypeCMU() As structures_publiques_cartevitale.typeComplementaireEnum
        If choixcmucaisse Then
            Return structures_publiques_cartevitale.typeComplementaireEnum.CMU_CAISSE_140
        ElseIf choixcmureferencee Then
            Return structures_publiques_cartevitale.typeComplementaireEnum.CMU_REFERENCEE_140
        ElseIf choixcmuautre Then
            Return structures_publiques_cartevitale.typeComplementaireEnum.CMU_AUTRE
        ElseIf choixcmusortant Then
            Return structures_publiques_cartevitale.typeComplementaireEnum.CMU_140_SORTANTE
        Else
            Return structures_publiques_cartevitale.typeComplementaireEnum.SANS_COMP
        End If
    End Function

    ''' <summary>
    ''' Turning SMG on needs a current beneficiary (benec not 0). Regime 08 with caisse 835 and
    ''' centre 0300 is accepted without a prompt; any other card asks for confirmation. Turning it
    ''' off sets "N" and resets the SMG lines. The result is False only when there is no beneficiary
    ''' or the user answers No.
    ''' </summary>
    Public Function setSMG(enSMG As Boolean) As Boolean
        If enSMG Then
            If benec = 0 Then Return False

            If Vitale.assure.Fields(VITALE_CODE_REGIME) = "08" And Vitale.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "835" And Vitale.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "0300" Then
                facfse.ident.SMGfse = ("O")
            Else
                Dim gestionam As Integer
                gestionam = MsgBox("Confirmez-vous que le patient entre dans le cadre des soins médicaux gratuits ?" & Microsoft.VisualBasic.vbCrLf & "ATTENTION !!" & Microsoft.VisualBasic.vbCrLf & "Pour un acte gratuit, indiquez simplement QD=G" & Microsoft.VisualBasic.vbCrLf & "ATTENTION !!" & Microsoft.VisualBasic.vbCrLf & "N'oubliez pas la mention Soins Médicaux Gratuits sur l'ordonnance", MsgBoxStyle.YesNo, "Gestion SMG")
                If gestionam = MsgBoxResult.Yes Then
                    facfse.ident.SMGfse = ("O")
                Else
                    Return False
                End If
            End If
        Else
            facfse.ident.SMGfse = "N"
            initprestaSMG()
        End If

        Return True
    End Function

    ''' <summary>
    ''' IsNumeric and CDbl follow the current culture, so with a comma decimal separator "12,50" is
    ''' stored as 12.5. A non-numeric value sets the total to 0 and resets the SMG lines.
    ''' </summary>
    Public Sub setMontantSMG(montant As String)
        If Not IsNumeric(montant) Then
            facfse.ident.mttotsmg = 0
            initprestaSMG()
            Return
        End If

        facfse.ident.mttotsmg = CDbl(montant)
    End Sub

    Public Sub setTopM()
    End Sub

    Function DETCCAM_AjouterPrestationManuel(ByRef ligne As Integer, datePrestation As String, en_AME As Boolean, auCabinet As Boolean, ByRef pActe As String, ByRef montant As Decimal, ByRef activite As String, ByRef phase As String, ByRef acteInconnu As Boolean) As Boolean
        Dim retour = mdetailCCAM.DETCCAM_AjouterPrestationManuel(ligne, datePrestation, en_AME, auCabinet, pActe, montant, activite, phase, acteInconnu)

        Return retour
    End Function

    Sub DET_ChargementTravail(ByRef selCCAM As String, posErreurDebut As Short, posErreurFin As Short)
        mControlesCCAM.DET_ChargementTravail(selCCAM, posErreurDebut, posErreurFin)
    End Sub

    ''' <summary>
    ''' Opens SAISIE_ACTES plus the posteuro suffix, filtered on the specialty or 'ALL'. The first
    ''' OpenRecordset comes before the error handler, so a failure there reaches the caller. The EOF
    ''' read then probes the recordset; if it fails, the handler closes it, opens it once more, and
    ''' Resume Next continues at the statement after the probe, so the function returns True.
    ''' </summary>
    Function initialiserListeSaisieActes(specialite As Integer) As Boolean
        Dim Erreur As Short
        SPrestLib.SP_Rs = bdd.OpenRecordset("SELECT * FROM SAISIE_ACTES" & posteuro & " WHERE SPECIALITE = '" & CStr(specialite) & "' OR SPECIALITE = 'ALL'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        On Error GoTo erreurLecture
        Erreur = SPrestLib.SP_Rs.EOF
        Return True

erreurLecture:
        fermerRecordsetSaisieActes(SPrestLib.SP_Rs)
        SPrestLib.SP_Rs = bdd.OpenRecordset("SELECT * FROM SAISIE_ACTES" & posteuro & " WHERE SPECIALITE = '" & CStr(specialite) & "' OR SPECIALITE = 'ALL'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Resume Next
    End Function

    ''' <summary>
    ''' Close is late-bound, and any exception is ignored so that the reopen in
    ''' initialiserListeSaisieActes still takes place.
    ''' </summary>
    Private Sub fermerRecordsetSaisieActes(rs As Object)
        Try
            If rs IsNot Nothing Then rs.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the complementary reference type, repcomplementaireseparee, cbvcontratmodifie (read
    ''' by verification_contrat_complementaire) and cbvforcagecmu (set by forcerCMU) before the
    ''' library is initialised. These resets happen whatever the initialisation does. A False result
    ''' or an exception from initialiser_carte_vitale ends the routine without any message.
    ''' </summary>
    Public Sub initialiserLectureCarteVitale()
        facfse.ident.dateDeReferencePartComplementaire = identfse.typeDateReferenceComplementaire.standard
        repcomplementaireseparee = (0)

        cbvcontratmodifie = False
        cbvforcagecmu = False

        Try
            If Not initialiser_carte_vitale(G_resVitale, CVcompteur) Then
                Exit Sub
            End If
        Catch ex As Exception
        End Try

    End Sub

    Public Sub killAdrProcess()
        Teleservices.accesAdr.killAdrProcess()
    End Sub

    ''' <summary>
    ''' Maps facfse.ident.accfse: "O" is a work accident and "N" is not. Under Option Compare Text,
    ''' "o" and "n" match too, and any other value, empty included, means not filled in.
    ''' </summary>
    Public Function getEtatAccident() As structures_publiques_cartevitale.etatAccident
        If facfse.ident.accfse = "O" Then
            Return structures_publiques_cartevitale.etatAccident.accident_du_travail
        ElseIf facfse.ident.accfse = "N" Then
            Return structures_publiques_cartevitale.etatAccident.pas_un_accident_du_travail
        Else
            Return structures_publiques_cartevitale.etatAccident.non_renseigne
        End If
    End Function

    ''' <summary>
    ''' Same mapping for facfse.ident.aldfse: "O" gives aldCritereDetresse, "N" gives pasEnAld, and
    ''' anything else gives pas_renseigne.
    ''' </summary>
    Public Function getEtatAld() As structures_publiques_cartevitale.etatAld
        If facfse.ident.aldfse = "O" Then
            Return structures_publiques_cartevitale.etatAld.aldCritereDetresse
        ElseIf facfse.ident.aldfse = "N" Then
            Return structures_publiques_cartevitale.etatAld.pasEnAld
        Else
            Return structures_publiques_cartevitale.etatAld.pas_renseigne
        End If
    End Function

    ''' <summary>
    ''' Rebuilds an eight-character field as month/year/first-two-characters. The year is taken from
    ''' characters 3–4 and reduced by 20 when above 20. Example: "20250314" gives "03/5/20", and
    ''' "20150314" gives "03/15/20". CDbl raises an error when characters 3–4 are not numeric.
    ''' </summary>
    Private Function getDateTheoriqueAtMethod2(fld As String) As String
        Dim mois = Mid(fld, 5, 2)

        Dim annee As String = Mid(fld, 3, 2)

        If CDbl(annee) > 20 Then
            annee = CStr(CDbl(annee) - 20)
        End If

        Dim siecle = Left(fld, 2)

        Return mois & "/" & annee & "/" & siecle
    End Function

    ''' <summary>
    ''' Builds up to two work-accident entries from Vitale.accidenttravail: the first from fields
    ''' 3–5, the second from fields 6–8, in that order. An entry is added when its key field is
    ''' non-empty, or when both organism and date fields are filled. The second also needs its date
    ''' field to differ from "0". An empty list comes back when the record has no fields.
    ''' </summary>
    Public Function getOrganismesAt() As List(Of structures_publiques_cartevitale.organismeAt)
        Dim l = New List(Of structures_publiques_cartevitale.organismeAt)
        If Vitale.accidenttravail.FieldsCount > 0 Then
            If Vitale.accidenttravail.Fields(4) <> "" Or (Vitale.accidenttravail.Fields(3) <> "" And Vitale.accidenttravail.Fields(5) <> "") Then
                Dim strNumeroAt = ""

                ' Both bodies' fields are padded to 8 characters, then read as yyyymmdd from the
                ' left.
                Dim strDateAt1 = Vitale.accidenttravail.Fields(5).PadLeft(8, "0"c)

                ' The padded field is read as yyyymmdd: "20210305" becomes "05/03/2021". A short
                ' value such as "305" becomes "00000305", gives "05/03/0000" and fails IsDate.
                Dim strDateAt = Mid(strDateAt1, 7, 2) & "/" & Mid(strDateAt1, 5, 2) & "/" & Left(strDateAt1, 4)


                ' A key field of "01", or a date that does not parse, switches to
                ' getDateTheoriqueAtMethod2. The raw field then becomes the accident number;
                ' otherwise numeroAt stays empty.
                If Vitale.accidenttravail.Fields(4) = "01" Or Not IsDate(strDateAt) Then
                    strDateAt = getDateTheoriqueAtMethod2(strDateAt1)
                    strNumeroAt = Vitale.accidenttravail.Fields(5)
                End If

                Dim o1 = New structures_publiques_cartevitale.organismeAt
                o1.numeroOrganisme = Vitale.accidenttravail.Fields(3)
                o1.numeroAt = strNumeroAt
                o1.cleNumeroOrganisme = Vitale.accidenttravail.Fields(4)
                o1.dateAt = strDateAt
                l.Add(o1)
            End If

            If Vitale.accidenttravail.Fields(7) <> "" Or (Vitale.accidenttravail.Fields(6) <> "" And Vitale.accidenttravail.Fields(8) <> "" And Vitale.accidenttravail.Fields(8) <> "0") Then

                ' Same treatment as the first entry, using fields 6, 7 and 8.
                Dim strDateAt2 = Vitale.accidenttravail.Fields(8).PadLeft(8, "0"c)

                Dim strDateAt = Mid(strDateAt2, 7, 2) & "/" & Mid(strDateAt2, 5, 2) & "/" & Left(strDateAt2, 4)

                Dim strNumeroAt = ""
                If Vitale.accidenttravail.Fields(7) = "01" Or Not IsDate(strDateAt) Then
                    strDateAt = getDateTheoriqueAtMethod2(strDateAt2)
                    strNumeroAt = Vitale.accidenttravail.Fields(8)
                End If
                Dim o2 = New structures_publiques_cartevitale.organismeAt
                o2.numeroOrganisme = Vitale.accidenttravail.Fields(6)
                o2.numeroAt = strNumeroAt
                o2.cleNumeroOrganisme = Vitale.accidenttravail.Fields(7)
                o2.dateAt = strDateAt
                l.Add(o2)
            End If
        End If

        Return l
    End Function

End Module
End Namespace
