' Applies forced rights and corrections to the beneficiaries held in the shared card structure
' cartevitale.VITALE: complementary-rights periods, ALD and maternity forcings, birth-century
' correction, INS-C display, and end-of-beneficiary cleanup. Each forcing both alters the card
' data and records a one-letter code through ajouteforcageAMO or ajouteforcageAMC. Several
' procedures set global flags such as cartevitale.cbvforcagecmu, which
' miseAJourBeneficiaireLibrairieFin later resets along with the Mutuelles choice flags. Option
' Compare Text makes every string "=" and "<>" test here case-insensitive, and Option Strict Off
' allows the implicit conversions and untyped return used below.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ServiceModel
Imports Teleservices
Imports Teleservices.Structures_publiques_services
Imports Teleservices.WcfAssurancemaladie
Imports Teleservices.ServicesExternesTLS2
Imports cartevitale = Teleservices.structures_publiques_cartevitale

Namespace ZenveLio
Partial Module vbcartevitale

    ''' <summary>
    ''' Either creates a complementary period for a beneficiary that has exactly one mutual entry
    ''' and no periods or complementary data, or closes the existing last entries at the AMC
    ''' reference date; the ByRef flag tells the caller which path ran (True only for the creation
    ''' path).
    ''' </summary>
    Sub Prolonger_la_Validite_des_droits_complementaires(ByVal index_beneficiaire As Short, ByRef droitsMutuelleSansDateDeValidite As Boolean, ByVal num_contrat As String, ByVal utiliseAdrPourMutuelle As Boolean)

        'Si pas de droits MP et eventuellement des droits de base nombre de droits complementaires, ajout de la periode des droits de base
        If cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle = 0 And cartevitale.VITALE.cbenef(index_beneficiaire).nbmutuelle = 1 And cartevitale.VITALE.cbenef(index_beneficiaire).nbdonneescomp = 0 Then
            ' The arrays are used 1-based: setting the count to 1 and redimensioning to that count
            ' gives slots 0 and 1, and slot 1 holds the new period.
            cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle = 1
            ReDim cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle)
            cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle) = InterfaceSSV.SSVBuffer2Bloc(tbv)
            ' Fields(1) gives two slots, matching FieldsCount = 2, for the start and end of
            ' rights.
            ReDim cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(1)
            cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).FieldsCount = 2
            cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Type = cartevitale.PERIODE_MUTUELLE_TYPE

            If Not structures_publiques_librairie.interface_librairie.okPatientBase() Then
                ' With no patient base both start and end get the AMC reference date as eight date
                ' digits plus "0000", so the period spans a single day.
                cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(cartevitale.VITALE_MUT_DEBUTDROITS) = cartevitale.date_de_reference_AMC.ToString("yyyyMMdd0000")
                cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(cartevitale.VITALE_MUT_FINDROITS) = cartevitale.date_de_reference_AMC.ToString("yyyyMMdd0000")
            Else
                ' True is passed on the creation path; the closing path below passes False.
                structures_publiques_librairie.interface_librairie.SetPeriodesMutuelleDeBasePatient(index_beneficiaire, True)
            End If
            ' This path tests num_contrat against two CMU contract constants only; the closing
            ' path instead reads the card's own mutual identifier and also accepts
            ' NO_CONTRAT_CMU_TER.
            If num_contrat = NO_CONTRAT_CMU Or num_contrat = NO_CONTRAT_CMU_BIS Then
                cartevitale.cbvforcagecmu = True
                ajouteforcageAMO("N")
            End If
            droitsMutuelleSansDateDeValidite = True
        Else
            droitsMutuelleSansDateDeValidite = False
            ' The last complementary entry sits at index nbdonneescomp because of the 1-based
            ' layout; with a count of zero nothing is read.
            If cartevitale.VITALE.cbenef(index_beneficiaire).nbdonneescomp > 0 Then
                ' Indicator "63" records no AMC forcing, yet the end of validity below is still
                ' set for it.
                If cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.VITALE.cbenef(index_beneficiaire).nbdonneescomp).Fields(cartevitale.VITALE_COMPL_INDICTRT) = "63" Then
                    'rien à faire AT à 100 %
                Else
                    ajouteforcageAMC("D")
                End If
                ' The end of validity is always moved to the AMC reference date, whichever
                ' indicator was found.
                cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.VITALE.cbenef(index_beneficiaire).nbdonneescomp).Fields(cartevitale.VITALE_COMPL_FINVALID) = cartevitale.date_de_reference_AMC.ToString("yyyyMMdd0000")
            End If
            If cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle > 0 Then
                ' The AMO forcing code is "N" when the last mutual identifier, trimmed, is one of
                ' the three CMU constants, and "D" otherwise, including when there is no mutual
                ' entry.
                If cartevitale.VITALE.cbenef(index_beneficiaire).nbmutuelle > 0 Then
                    If Trim(cartevitale.VITALE.cbenef(index_beneficiaire).mutuelle(cartevitale.VITALE.cbenef(index_beneficiaire).nbmutuelle).Fields(cartevitale.VITALE_MUT_IDENT)) = NO_CONTRAT_CMU Or Trim(cartevitale.VITALE.cbenef(index_beneficiaire).mutuelle(cartevitale.VITALE.cbenef(index_beneficiaire).nbmutuelle).Fields(cartevitale.VITALE_MUT_IDENT)) = NO_CONTRAT_CMU_BIS Or Trim(cartevitale.VITALE.cbenef(index_beneficiaire).mutuelle(cartevitale.VITALE.cbenef(index_beneficiaire).nbmutuelle).Fields(cartevitale.VITALE_MUT_IDENT)) = NO_CONTRAT_CMU_TER Then
                        cartevitale.cbvforcagecmu = True
                        ajouteforcageAMO("N")
                    Else
                        ajouteforcageAMO("D")
                    End If
                Else
                    ajouteforcageAMO("D")
                End If
                ' Without a patient base the last period is closed at the AMC reference date and
                ' its start may be pulled back; with a base the library recomputes the periods
                ' instead.
                If Not structures_publiques_librairie.interface_librairie.okPatientBase() Then
                    cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(cartevitale.VITALE_MUT_FINDROITS) = cartevitale.date_de_reference_AMC.ToString("yyyyMMdd0000")
                    ' The stored "yyyyMMdd0000" value is cut into day (chars 7-8), month (5-6) and
                    ' year (1-4) and joined as "dd/MM/yyyy" so IsDate and CDate can read it.
                    Dim datedebutdroits As String = Mid(cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(cartevitale.VITALE_MUT_DEBUTDROITS), 7, 2) + "/" + Mid(cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(cartevitale.VITALE_MUT_DEBUTDROITS), 5, 2) + "/" + Mid(cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(cartevitale.VITALE_MUT_DEBUTDROITS), 1, 4)
                    If IsDate(Strfse.facfse.ident.datpres) And IsDate(datedebutdroits) Then
                        ' DateDiff is positive when the rights start after the prescription date;
                        ' for example a start three days later gives 3, and the start is moved
                        ' back to the prescription date so the care falls inside the period.
                        If DateDiff(DateInterval.Day, CDate(Strfse.facfse.ident.datpres), CDate(datedebutdroits)) > 0 Then
                            cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(cartevitale.VITALE_MUT_DEBUTDROITS) = CDate(Strfse.facfse.ident.datpres).ToString("yyyyMMdd0000")
                        End If
                    End If
                    ' Used only when the prescription date is not a valid date, so at most one of
                    ' the two adjustments runs; the first entry date then plays the same role.
                    If Not IsDate(Strfse.facfse.ident.datpres) And IsDate(datedebutdroits) And IsDate(Strfse.saisiefse(0).datesaisie) Then
                        If DateDiff(DateInterval.Day, CDate(Strfse.saisiefse(0).datesaisie), CDate(datedebutdroits)) > 0 Then
                            cartevitale.VITALE.cbenef(index_beneficiaire).perdmut(cartevitale.VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(cartevitale.VITALE_MUT_DEBUTDROITS) = CDate(Strfse.saisiefse(0).datesaisie).ToString("yyyyMMdd0000")
                        End If
                    End If
                Else
                    structures_publiques_librairie.interface_librairie.SetPeriodesMutuelleDeBasePatient(index_beneficiaire, False)
                End If
            End If

            ' Runs only on the closing path, after the card data has been changed; both branches
            ' simply pass the flag on.
            If utiliseAdrPourMutuelle Then
                Call accesAdr.initializeADRMutuelleFromVitale(True)
            Else
                Call accesAdr.initializeADRMutuelleFromVitale(False)
            End If


        End If

    End Sub

    ''' <summary>
    ''' Shows a popup describing the complementary EDI field of the entry at cartevitale.windcomp,
    ''' not of the last entry; an empty field or a first character other than "1" or "2" shows
    ''' nothing.
    ''' </summary>
    Sub affiche_infos_complementaire(ByVal index_beneficiaire As Short)

        If cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI) <> "" Then
            Dim message As String
            ' The first character selects the layout; the positions read by Mid below depend on
            ' it.
            Dim type_compl As String = Left(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 1)
            Select Case type_compl
                ' Layout 1: one convention type in characters 2-3 and one secondary criterion in
                ' characters 4-6.
                Case "1"
                    message = "Type de convention : "
                    message = message & Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 2, 2)
                    message = message & vbCrLf & "Critère secondaire : "
                    message = message & Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 4, 3)
                    teleservices_librairie.afficherPopUp(message, popupErreurType.popError)

                ' Layout 2: two convention types in characters 2-3 and 4-5, then up to four
                ' three-character criteria from character 6 on.
                Case "2"
                    message = "Types de conventions : "
                    message = message & Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 2, 2)
                    message = message & " / " & Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 4, 2)
                    message = message & vbCrLf & "Critères secondaires : "
                    message = message & Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 6, 3)
                    ' Mid returns "" when the start lies past the end of the field, so absent
                    ' criteria are skipped; a 14-character field shows three criteria and omits
                    ' the fourth.
                    If Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 9, 3) <> "" Then
                        message = message & " / " & Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 9, 3)
                    End If

                    If Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 12, 3) <> "" Then
                        message = message & " / " & Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 12, 3)
                    End If
                    If Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 15, 3) <> "" Then
                        message = message & " / " & Mid(cartevitale.VITALE.cbenef(index_beneficiaire).donneescomp(cartevitale.windcomp).Fields(cartevitale.VITALE_COMPL_COMPEDI), 15, 3)
                    End If
                    teleservices_librairie.afficherPopUp(message, popupErreurType.popError)


            End Select

        End If


    End Sub

    ''' <summary>
    ''' Computes and displays the INS-C for a beneficiary after checking the birth date, the insured
    ''' person's NIR and the reader setting; each failed check exits, with a popup for the first two
    ''' and silently for the reader check.
    ''' </summary>
    Sub lance_calcul_insc(ByVal index_beneficiaire As Short)
        Dim calcul As Object
        Dim insc As String
        Dim clecontrole As String
        Dim datenaiss As String
        insc = ""
        clecontrole = ""
        ' cvdateaammjj returning "" is treated as an invalid birth date.
        If cvdateaammjj(cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_DATE_NAISSANCE)) = "" Then
            teleservices_librairie.afficherPopUp("Date de naissance invalide", popupErreurType.popError)
            Exit Sub
        End If
        ' And binds tighter than Or, so the NIR is rejected when its first digit is neither 1 nor
        ' 2, or when its first seven characters equal "2555555"; this check applies to the insured
        ' person's NIR even when the beneficiary uses a certified NIR of their own.
        If Left(cartevitale.VITALE.assure.Fields(cartevitale.VITALE_NUMERO_IMMAT), 1) <> "1" And Left(cartevitale.VITALE.assure.Fields(cartevitale.VITALE_NUMERO_IMMAT), 1) <> "2" Or Left(cartevitale.VITALE.assure.Fields(cartevitale.VITALE_NUMERO_IMMAT), 7) = "2555555" Then
            teleservices_librairie.afficherPopUp("NIR temporaire ou fictif incompatible avec calcul de INS-C", popupErreurType.popError)
            Exit Sub
        End If
        If Not Vitale_declaration.lecteurunquarante Then
            Exit Sub
        End If
        ' Quality "00" takes the insured person's NIR and key; any other quality needs the
        ' beneficiary's certified NIR and its key.
        If cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_QUALITE) = "00" Then
            datenaiss = cvdateaammjj(cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_DATE_NAISSANCE))
            If calculer_insc(cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_PRENOM), cartevitale.VITALE.assure.Fields(cartevitale.VITALE_NUMERO_IMMAT), cartevitale.VITALE.assure.Fields(cartevitale.VITALE_CLE_MATRICULE), datenaiss, insc, clecontrole) Then
                ' calculer_insc fills insc and clecontrole through its arguments; the InputBox
                ' shows them as editable default text so the value can be copied.
                calcul = InputBox("INSC", "INSC", "INSC : " + insc + " " + clecontrole)
            End If
        Else
            If cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_NIR_CERTIFIE) = "" Then
                teleservices_librairie.afficherPopUp("Pas de NIR pour le beneficiaire", popupErreurType.popError)
                Exit Sub
            End If
            datenaiss = cvdateaammjj(cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_DATE_NAISSANCE))
            If calculer_insc(cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_PRENOM), cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_NIR_CERTIFIE), cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_CLE_NIR_CERTIFIE), datenaiss, insc, clecontrole) Then
                calcul = InputBox("INSC", "INSC", "INSC : " + insc + " " + clecontrole)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user change only the century of the stored birth year, then rebuilds the mutual
    ''' data from the modified card.
    ''' </summary>
    Sub ForcageModificationSiecleNaissance(ByVal indexBeneficiaire As Short, ByVal utiliseADR As Boolean)

        Dim siecle As String = Space(4)
        ' The prompt starts with the first four characters of the stored birth date, the year;
        ' Cancel returns "", which fails the length check below.
        siecle = InputBox("Entrez l'année de naissance du bénéficiaire", "Correction année carte VITALE", Left(cartevitale.VITALE.benef(indexBeneficiaire).Fields(cartevitale.VITALE_DATE_NAISSANCE), 4))

        If Len(siecle) <> 4 Then
            teleservices_librairie.afficherPopUp("Année de naissance invalide", popupErreurType.popError)
            Exit Sub
        End If

        If Not IsNumeric(siecle) Then
            teleservices_librairie.afficherPopUp("Année de naissance invalide", popupErreurType.popError)
            Exit Sub
        Else
            ' The last two digits typed must equal stored characters 3-4, so a stored year 19NN
            ' accepts 20NN but rejects any year ending in other digits.
            If Right(siecle, 2) <> Mid(cartevitale.VITALE.benef(indexBeneficiaire).Fields(cartevitale.VITALE_DATE_NAISSANCE), 3, 2) Then
                teleservices_librairie.afficherPopUp("Seul le siècle de l'année de naissance peut être modifié", popupErreurType.popError)
                Exit Sub

            Else
                ' A year later than the current one is refused even when its last two digits
                ' match.
                If CDbl(siecle) > Year(Now) Then
                    teleservices_librairie.afficherPopUp("Année de naissance invalide", popupErreurType.popError)
                    Exit Sub
                Else
                    ' Only the first four characters are replaced; the rest of the stored date is
                    ' kept as it was.
                    cartevitale.VITALE.benef(indexBeneficiaire).Fields(cartevitale.VITALE_DATE_NAISSANCE) = siecle & Right(cartevitale.VITALE.benef(indexBeneficiaire).Fields(cartevitale.VITALE_DATE_NAISSANCE), Len(cartevitale.VITALE.benef(indexBeneficiaire).Fields(cartevitale.VITALE_DATE_NAISSANCE)) - 4)
                    Call accesAdr.initializeADRMutuelleFromVitale(utiliseADR)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the user answers Yes and forceunald succeeds; the "A" forcing is
    ''' recorded only after that success.
    ''' </summary>
    Function ForcageAld(ByVal index_beneficiaire As Short, ByVal acte_en_serie As Boolean) As Boolean
        Dim ReponseMSGBOX1 As Integer
        ReponseMSGBOX1 = MsgBox("Confirmez-vous que les soins sont en rapport avec une ALD et qu'une attestation papier a été présentée ?", vbYesNoCancel, "Forçage droits ALD")
        ' No and Cancel are handled alike.
        If ReponseMSGBOX1 <> MsgBoxResult.Yes Then
            Return False
        End If

        If forceunald(index_beneficiaire, cartevitale.date_de_reference_AMO, acte_en_serie) Then
            ajouteforcageAMO("A")
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Forces the end of maternity exemption; the path depends on the situation that voirsitu
    ''' returns for the AMO reference date.
    ''' </summary>
    Function ForcageMaternite(ByVal index_beneficiaire As Short) As Boolean
        Dim ReponseMSGBOX1 As Integer
        Dim dtarret As String
        dtarret = ""
        Dim ald As String
        ald = voirsitu(index_beneficiaire, cartevitale.VITALE.benef(index_beneficiaire).Fields(cartevitale.VITALE_ALD), cartevitale.date_de_reference_AMO, cartevitale.date_de_reference_AMO)

        ' A situation ending in "03" needs a new end date typed by the user; any other situation
        ' only asks for confirmation.
        If Right(ald, 2) = "03" Then
GoBack1:
            dtarret = InputBox("Confirmez que vous souhaitez forcer le changement de date de fin d'exonération au titre de la maternité en entrant la nouvelle date (accouchement)", "Forcage droits maternité", dtarret)
            ' A non-empty entry that is not a date brings the prompt back with the wrong text
            ' still filled in; an empty entry or Cancel returns False.
            If dtarret <> "" And Not IsDate(dtarret) Then GoTo GoBack1
            If dtarret = "" Then
                Return False
            End If
            ' When forcefindroitsmaternite returns False, no "M" forcing is added and the
            ' function returns False.
            If forcefindroitsmaternite(index_beneficiaire, dtarret, cartevitale.date_de_reference_AMO) Then
                ajouteforcageAMO("M")
            Else
                Return False
            End If
        Else
            ReponseMSGBOX1 = MsgBox("Confirmez-vous le forcage de la date de fin des droits au titre de la maternité ?", vbYesNoCancel, "Forçage droits Maternite")

            If ReponseMSGBOX1 = MsgBoxResult.Yes Then
                ' Here the "M" forcing is recorded before forcedroitsmaternite runs, and the
                ' result of that call is not checked, so this path returns True once the user has
                ' confirmed.
                ajouteforcageAMO("M")
                Call forcedroitsmaternite(index_beneficiaire)
            Else
                Return False
            End If

        End If


        Return True
    End Function

    ''' <summary>
    ''' With no declared return type the result is an Object holding a Boolean; a code of 0 skips
    ''' the date check and returns True.
    ''' </summary>
    Public Function verifierDonneesCodeService(ByVal codeService As Integer, ByVal dateDebut As Date, ByVal dateFin As Date)

        If codeService <> 0 Then
            ' DateDiff is positive only when the start falls after the end, so equal dates pass; a
            ' start one day after the end gives 1 and fails.
            If DateDiff(DateInterval.Day, dateFin, dateDebut) > 0 Then
                teleservices_librairie.afficherPopUp("Date de fin doit être supérieure à la date de début", popupErreurType.popError)
                Return False
            End If
        End If


        Return True
    End Function

    ''' <summary>
    ''' Clears the contract, CMU forcing and Mutuelles choice state left by the previous
    ''' beneficiary, then exports the card record when the settings file enables it.
    ''' </summary>
    Sub miseAJourBeneficiaireLibrairieFin(ByVal index_beneficiaire As Short)
        Dim fichier As String
        Dim pathtravail As String
        Dim pathdossier As String
        Dim texte As String
        Dim longueur As Integer
        cartevitale.cbvcontratmodifie = False
        cartevitale.cbvforcagecmu = False
        Mutuelles.choixACS = False
        Mutuelles.choixcmucaisse = False
        Mutuelles.choixcmureferencee = False
        Mutuelles.choixcmuautre = False
        Mutuelles.choixcmusortant = False
        Mutuelles.nocmuautre = ""
        Mutuelles.cmuenvoidirect = False
        pathtravail = ""
        pathdossier = ""
        fichier = ""
        texte = Space(255)
        ' The export runs only when "actif" is 1 (absent means 0) and "surclick" is 1 (absent
        ' means 1), both read from the file named by tcecini.
        If GetPrivateProfileint("vivarais", "actif", 0, structures_publiques_generales.tcecini) = 1 Then
            If GetPrivateProfileint("vivarais", "surclick", 1, structures_publiques_generales.tcecini) = 1 Then
                texte = Space(255)
                ' Each read starts from a fresh 255-space buffer that matches the size passed; the
                ' returned length keeps only the copied characters, and the default is used when
                ' the key is absent.
                longueur = GetPrivateProfileString("vivarais", "dossiertemp", _
                   "c:\transcam", texte, 255, structures_publiques_generales.tcecini)
                pathtravail = Left(texte, longueur)
                ' A trailing backslash is added when missing so the export can append file names
                ' directly.
                If Right(pathtravail, 1) <> "\" Then
                    pathtravail = pathtravail + "\"
                End If
                texte = Space(255)
                longueur = GetPrivateProfileString("vivarais", "dossier", _
                   "c:\transcam", texte, 255, structures_publiques_generales.tcecini)
                pathdossier = Left(texte, longueur)
                If Right(pathdossier, 1) <> "\" Then
                    pathdossier = pathdossier + "\"
                End If
                texte = Space(255)
                longueur = GetPrivateProfileString("vivarais", "fichiertemp", _
                   "test.ini", texte, 255, structures_publiques_generales.tcecini)
                fichier = Left(texte, longueur)
                Call donnpatient.exportdossiervitale(pathtravail, pathdossier, _
                                               fichier, index_beneficiaire)
            End If

        End If
    End Sub


End Module
End Namespace
