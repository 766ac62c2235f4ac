' Compares the beneficiary data returned by the ADR service with the values already held for the
' current Vitale beneficiary, and copies ADR data into the ADR_VITALE_* blocks.
' lireLesAnciennesValeurs reads today's AMO index and ALD and situation codes from
' VITALE.cbenef(currentAdrBeneficiaire), under the same names as the ancien* fields that
' informationsMiseAJourAdr compares. informationsMiseAJourAdr checks those fields against
' ADR_infos and ADR_infosComplementaires and fills the module-level differences* flags, their
' texts and mDifferencesAdr. handleAdrReponse reads the saved XML response and flags an incoherent
' regime or caisse through shared Structures_publiques_services fields, and mettreAJourAvecAdr
' applies the updates through interface_entree_vitale. Option Compare Text makes every string =,
' <> and Select Case in this file case-insensitive.
Option Compare Text

Imports System.Xml
Imports System.IO.File
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Teleservices
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.accesAdr
Imports Teleservices.Structures_publiques_services
Imports Teleservices.LogTraceEnvoi
Imports Teleservices.LogComm
Imports Teleservices.PrinterHelper
Imports TLSi_AssertionLibrary2

Namespace ZenveLio
Partial Module vbcartevitale


    ''' <summary>
    ''' Maps three complementary-organism identifiers to display labels. Any other value, including
    ''' an empty string, yields "", which callers test with Length &gt; 0 before appending a label
    ''' in parentheses.
    ''' </summary>
    Public Function getLibelleMutuelle(ByVal num As String) As String
        Select Case num
            Case "75500025"
                Return "AME"
            Case "75500017"
                Return "AME complémentaire"
            Case "99999997"
                Return "C2S Gérée par le Régime Obligatoire"
            Case Else
                Return ""
        End Select
    End Function



    ''' <summary>
    ''' Returns True when the complementary organism differs between
    ''' valeursAComparer.identAncienneMut (the held value) and ADR_infosComplementaires (the ADR
    ''' result). differenceText receives the readable change and donneesAMC a summary of the ADR
    ''' side. plusDeMutuelletest is True only when a held organism is absent from ADR.
    ''' </summary>
    Public Function differencesDeComplementaireSante(ByRef differenceText As String, ByRef donneesAMC As String, ByRef valeursAComparer As Teleservices.structures_publiques_cartevitale.parametresDifferencesADRStructure, ByRef plusDeMutuelletest As Boolean) As Boolean
        Dim mutuelle_vide_de_vitale As Boolean
        Dim mutuelle_vide_de_idem As Boolean
        Dim libelleMutuelle As String

        ' Outputs are cleared first, so every False return leaves differenceText empty and
        ' plusDeMutuelletest False.
        differenceText = ""
        plusDeMutuelletest = False

        ' With no ADR complementary block at all, a difference is reported only when a held
        ' identifier exists, and differenceText stays empty even then.
        If ADR_infosComplementaires Is Nothing Then
            donneesAMC = "Pas d'organisme complementaire"

            If valeursAComparer.identAncienneMut Is Nothing Then
                Return False
            Else
                If valeursAComparer.identAncienneMut.Length = 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End If
        '''''''''''''''''''''
        mutuelle_vide_de_vitale = True
        ' mutuelle_vide_de_vitale ends True only when ADR returned a non-empty organism number;
        ' Nothing and "" both set it False.
        If ADR_infosComplementaires.Num_OrganismeComplementaire Is Nothing Then
            mutuelle_vide_de_vitale = False
        Else
            If ADR_infosComplementaires.Num_OrganismeComplementaire.Length = 0 Then
                mutuelle_vide_de_vitale = False
            End If
        End If
        If Not mutuelle_vide_de_vitale Then
            donneesAMC = "Pas d'organisme complementaire"
        Else
            donneesAMC = "organisme complementaire : identifiant = " + ADR_infosComplementaires.Num_OrganismeComplementaire
            libelleMutuelle = getLibelleMutuelle(ADR_infosComplementaires.Num_OrganismeComplementaire)
            If libelleMutuelle.Length > 0 Then
                donneesAMC = donneesAMC + "(" + libelleMutuelle + ")"
            End If
        End If


        ''''''''''''''''''''''''''''
        mutuelle_vide_de_idem = True
        ' Same test on the held side: mutuelle_vide_de_idem is True only when identAncienneMut is
        ' non-empty.
        If valeursAComparer.identAncienneMut Is Nothing Then
            mutuelle_vide_de_idem = False
        Else
            If valeursAComparer.identAncienneMut.Length = 0 Then
                mutuelle_vide_de_idem = False
            End If
        End If
        ' Held organism empty: no change if ADR is also empty, otherwise the ADR organism is
        ' reported as newly declared.
        If Not mutuelle_vide_de_idem Then
            If Not mutuelle_vide_de_vitale Then
                Return False
            Else
                differenceText = "organisme complementaire déclaré : identifiant = " + ADR_infosComplementaires.Num_OrganismeComplementaire

                libelleMutuelle = getLibelleMutuelle(ADR_infosComplementaires.Num_OrganismeComplementaire)
                If libelleMutuelle.Length > 0 Then
                    differenceText = differenceText + "(" + libelleMutuelle + ")"
                End If

                Return True
            End If
        End If

        ' Reached with a non-empty held identifier. Example: held "75500025" and ADR "99999997"
        ' give "organisme complementaire : 75500025(AME) -> 99999997(C2S Gérée par le Régime
        ' Obligatoire)".
        If ADR_infosComplementaires.Num_OrganismeComplementaire <> valeursAComparer.identAncienneMut Then
            differenceText = "organisme complementaire : " + valeursAComparer.identAncienneMut
            libelleMutuelle = getLibelleMutuelle(valeursAComparer.identAncienneMut)
            If libelleMutuelle.Length > 0 Then
                differenceText = differenceText + "(" + libelleMutuelle + ")"
            End If
            ' An empty ADR number here means the held organism was dropped, which is the only path
            ' that sets plusDeMutuelletest.
            If mutuelle_vide_de_vitale = False Then
                differenceText = differenceText + " -> Pas d'organisme complementaire"
                plusDeMutuelletest = True
            Else
                differenceText = differenceText + " -> " + ADR_infosComplementaires.Num_OrganismeComplementaire
            End If

            libelleMutuelle = getLibelleMutuelle(ADR_infosComplementaires.Num_OrganismeComplementaire)
            If libelleMutuelle.Length > 0 Then
                differenceText = differenceText + "(" + libelleMutuelle + ")"
            End If

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Recomputes the differences* flags and returns True if a general, complementary, AMO-rights
    ''' or coverage difference was found. The critical flag is set separately and does not by itself
    ''' make the result True.
    ''' </summary>
    Public Function informationsMiseAJourAdr(ByRef valeursAComparer As Teleservices.structures_publiques_cartevitale.parametresDifferencesADRStructure) As Boolean

        Dim difference As Boolean
        Dim differenceText As String = ""
        Dim totalDifference As Boolean


        ' Reset so that flags from an earlier call cannot leak into this comparison.
        differencesGenerales = False
        differencesMutuelle = False
        differencesAt = False
        differencesAssuranceMaladie = False
        differencesCouverture = False
        differencesCritiques = False

        totalDifference = False

        Dim donneesADRAMOText = ""

        If differencesGénérales(differenceText, donneesADRAMOText, valeursAComparer) Then
            differencesGenerales = True
            differencesGeneralesText = differenceText
            totalDifference = True
        End If

        ' mDifferencesAdr receives the AMO summary whether or not a general difference was found.
        mDifferencesAdr.donneesADRAMOText = donneesADRAMOText


        Dim donneesADRAMCText = ""
        Dim plusDeMutuelletest As Boolean


        ' differenceText is reused, but differencesDeComplementaireSante clears it on entry, so no
        ' text from the general comparison carries over.
        If differencesDeComplementaireSante(differenceText, donneesADRAMCText, valeursAComparer, plusDeMutuelletest) Then
            differencesMutuelle = True
            differencesMutuelleText = differenceText
            ' plusDeMutuelle is not reset above and is copied only when a difference is found, so
            ' otherwise it keeps its earlier value.
            plusDeMutuelle = plusDeMutuelletest
            totalDifference = True
        End If
        mDifferencesAdr.donneesADRAMCText = donneesADRAMCText

        ''''''''''''''''''''''''''''''''''''''
        '' en cas de perte - gain de mutuelle
        If (valeursAComparer.ancienIndexAmo < 0 And ADR_infos.DroitsAMO) Or (valeursAComparer.ancienIndexAmo >= 0 And ADR_infos.DroitsAMO = False) Then
            ' The condition holds when exactly one of two things is true: a held AMO period
            ' covered today (ancienIndexAmo >= 0), or ADR reports AMO rights. A negative index
            ' with rights is a gain; a non-negative index without rights is a loss.
            differencesAssuranceMaladie = True
            If (valeursAComparer.ancienIndexAmo < 0 And ADR_infos.DroitsAMO) Then
                differencesAssuranceMaladieText = "Droits AMO à la Date de Référence"
            Else
                differencesAssuranceMaladieText = "Pas de Droits AMO à la Date de Référence!"
            End If

            totalDifference = True
        End If

        ''''''''''''''''''''''''''''''''''''''
        '' Pas de mutuelle AMO dans cartevitale
        If ADR_infos.DroitsAMO = False Then
            ' Raised whenever ADR reports no AMO rights, even if the held data agreed;
            ' totalDifference is not changed.
            differencesCritiques = True
            differencesCritiquesText = "Pas de droits AMO!"
        End If

        ''''''''''''''''''''''''''''''''''''''
        If valeursAComparer.ancienAld <> ADR_infos.codeAld _
            Or valeursAComparer.ancienneSituation <> ADR_infos.codeSituation Then
            ' ALD and situation texts are joined with vbNewLine. When both differ, the result is
            ' "droits ALD", a line break, then "difference de situation".
            differenceText = ""

            If valeursAComparer.ancienAld <> ADR_infos.codeAld Then
                differenceText = "droits ALD"
            End If

            If valeursAComparer.ancienneSituation <> ADR_infos.codeSituation Then
                If differenceText <> "" Then
                    differenceText = differenceText + vbNewLine
                End If
                differenceText = differenceText + "difference de situation"
            End If

            differencesCouverture = True
            differencesCouvertureText = differenceText
            totalDifference = True
        End If

        ' Only the overall flag is returned; callers read the details from the module-level flags
        ' and texts.
        informationsMiseAJourAdr = totalDifference
    End Function

    ''' <summary>
    ''' For beneficiary currentAdrBeneficiaire, finds the AMO period and the percc period that
    ''' contain today's date. It returns the AMO period's index and the percc period's ALD and
    ''' situation codes. Parameters stay unchanged when no period matches, and the last matching
    ''' period wins.
    ''' </summary>
    Private Sub lireLesAnciennesValeurs(ByRef ancienIndexAmo As Integer, ByRef ancienAld As String, ByRef ancienneSituation As String)
        Dim dateAdr As Date
        Dim i As Integer

        dateAdr = DateTime.Now

        'lecture de l'amo

        Dim dateDebutAmo As Date
        Dim dateFinAmo As Date
        ' Sentinel bounds make an empty start or end field an open-ended period. A Nothing field
        ' instead keeps the date from the previous iteration.
        dateDebutAmo = CDate("01/01/1800")
        dateFinAmo = CDate("31/12/3999")

        ' Periods are numbered from 1 to nbperdamo; with zero periods, ancienIndexAmo is left as
        ' the caller passed it.
        For i = 1 To VITALE.cbenef(currentAdrBeneficiaire).nbperdamo
            With VITALE.cbenef(currentAdrBeneficiaire).perdamo(i)
                If .Fields(0) IsNot Nothing Then
                    If .Fields(0).Length > 0 Then
                        dateDebutAmo = CDate(Vitale_function.cvdatejjmmaaaa(.Fields(0)))
                    Else
                        dateDebutAmo = CDate("01/01/1800")
                    End If
                End If

                If .Fields(1) IsNot Nothing Then
                    If .Fields(1).Length > 0 Then
                        dateFinAmo = CDate(Vitale_function.cvdatejjmmaaaa(.Fields(1)))
                    Else
                        dateFinAmo = CDate("31/12/3999")
                    End If
                End If

                ' A period is skipped when it starts after today or ends before today. dateAdr
                ' comes from DateTime.Now, so it includes the current time.
                If DateDiff(DateInterval.Day, dateAdr, dateDebutAmo) > 0 Then Continue For
                If DateDiff(DateInterval.Day, dateAdr, dateFinAmo) < 0 Then Continue For

                ancienIndexAmo = i
            End With
        Next

        'lecture de la cmu
        'on va chercher les droit CMU par période

        Dim dateDebutAld As Date
        Dim dateFinAld As Date
        dateDebutAld = CDate("01/01/1800")
        dateFinAld = CDate("31/12/3999")

        ' Same scan over percc; the matching period's Fields(2) and Fields(3) are returned as
        ' ancienAld and ancienneSituation.
        For i = 1 To VITALE.cbenef(currentAdrBeneficiaire).nbpercc
            With VITALE.cbenef(currentAdrBeneficiaire).percc(i)
                If .Fields(0) IsNot Nothing Then
                    If .Fields(0).Length > 0 Then
                        dateDebutAld = CDate(Vitale_function.cvdatejjmmaaaa(.Fields(0)))
                    Else
                        dateDebutAld = CDate("01/01/1800")
                    End If
                End If
                If .Fields(1) IsNot Nothing Then
                    If .Fields(1).Length > 0 Then
                        dateFinAld = CDate(Vitale_function.cvdatejjmmaaaa(.Fields(1)))
                    Else
                        dateFinAld = CDate("31/12/3999")
                    End If
                End If
                If DateDiff(DateInterval.Day, dateAdr, dateDebutAld) > 0 Then Continue For
                If DateDiff(DateInterval.Day, dateAdr, dateFinAld) < 0 Then Continue For
                ancienAld = .Fields(2)
                ancienneSituation = .Fields(3)
            End With
        Next

        'lecture de la complémentaire

        For i = 1 To VITALE.cbenef(currentAdrBeneficiaire).nbdonneescomp
            With VITALE.cbenef(currentAdrBeneficiaire).donneescomp(i)
            End With
        Next
    End Sub
    Public Sub initializeADRFromInfosPatient(ByVal parametresAdr As Teleservices.structures_publiques_cartevitale.parametresADRStructure)
        '//////////////////////////////////////////////////////////
        '// Généralités
        '// Les strutures V4_ADR_vitale V4_ADR_Assuré sont les structures déférantes de la V3 VITALE non utilisées par la V4
        '// Ces structures sont utilisées pour effectuer les coteurs de concordance
        '// gérés par des modules de la V3
        '////////////////////////////////////////////////////////////////////////////////////////////////////////////
        ADR_VITALE_beneficiaire = New Teleservices.Structures_publiques_services.SSVBloc
        ' Fields(18) allocates indices 0 to 18, while FieldsCount is set to 18; the named VITALE_*
        ' constants index into it.
        ReDim ADR_VITALE_beneficiaire.Fields(18)
        ADR_VITALE_beneficiaire.FieldsCount = 18
        ADR_VITALE_beneficiaire.Fields(VITALE_NOM_PATRO) = parametresAdr.nomDeFamille
        ADR_VITALE_beneficiaire.Fields(VITALE_NOM_USUEL) = parametresAdr.nomUsuel
        ADR_VITALE_beneficiaire.Fields(VITALE_PRENOM) = parametresAdr.prenom
        ADR_VITALE_beneficiaire.Fields(VITALE_QUALITE) = parametresAdr.qualite
        ADR_VITALE_beneficiaire.Fields(VITALE_ADRESSE3) = parametresAdr.adresseLigne1
        ADR_VITALE_beneficiaire.Fields(VITALE_ADRESSE5) = parametresAdr.adresseLigne2

        ADR_VITALE_assure = New Teleservices.Structures_publiques_services.SSVBloc
        ' The assuré block gets indices 0 to 14, and its FieldsCount is not set here.
        ReDim ADR_VITALE_assure.Fields(14)
        ADR_VITALE_assure.Fields(VITALE_CODE_REGIME) = parametresAdr.regime
        ADR_VITALE_assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = parametresAdr.caisse
        ADR_VITALE_assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = parametresAdr.centre

        ADR_VITALE_nbPerMutuelle = 1

        ' Arrays are sized 0 to 2 and only index 1 is filled, matching the 1-based numbering of
        ' the VITALE loops and the count of 1 set just above.
        ReDim ADR_VITALE_mutuelles(2)
        ReDim ADR_VITALE_mutuelles(1).Fields(6)
        ADR_VITALE_mutuelles(1).FieldsCount = 6
        ReDim ADR_VITALE_permuts(2)

        ' The mutuelle's identity fields go in ADR_VITALE_mutuelles(1), while its rights start and
        ' end dates go in the parallel ADR_VITALE_permuts(1).
        ReDim ADR_VITALE_permuts(1).Fields(2)
        ADR_VITALE_permuts(1).FieldsCount = 2
        ADR_VITALE_mutuelles(1).Fields(VITALE_MUT_IDENT) = parametresAdr.contratMutuelle
        ADR_VITALE_mutuelles(1).Fields(VITALE_MUT_GARANTIES) = parametresAdr.garantiesMutuelle
        ADR_VITALE_mutuelles(1).Fields(VITALE_MUT_INDICTRT) = parametresAdr.indicateur_de_traitement_mutuelle
        ADR_VITALE_mutuelles(1).Fields(VITALE_MUT_AIGUILLAGESTS) = parametresAdr.aiguillageSTS
        ADR_VITALE_permuts(1).Fields(VITALE_MUT_DEBUTDROITS) = parametresAdr.debutMutuelle
        ADR_VITALE_permuts(1).Fields(VITALE_MUT_FINDROITS) = parametresAdr.finMutuelle

        '//////////////////////////////////////////////////////////
        '// mutuelles déclarées
        '// Les structures V4_ADR_Infos_Complementaires_Organisme_Complementaire et V4_ADR_Infos_Complementaires_Organisme_Complementaire
        '// sont les structures de l'accistion ADR
        '////////////////////////////////////////////////////////////////////////////////////////////////////////////
        ADR_VITALE_nbrufcomp = 0
        ' The rufcomp block is replaced by an empty one and its count is set to 0.
        ADR_VITALE_rufcomp = New Teleservices.Structures_publiques_services.SSVBloc

        ADR_VITALE_nbPerCc = 1

        ReDim ADR_VITALE_percc(2)
        ReDim ADR_VITALE_percc(1).Fields(4)
        ' The single coverage period starts at the 01/01/1800 sentinel that
        ' lireLesAnciennesValeurs uses for an open start, and ends at finDroits. Fields(2) holds
        ' libelleVitale and Fields(3), read elsewhere as the situation, is empty.
        ADR_VITALE_percc(1).Fields(0) = "01/01/1800"
        ADR_VITALE_percc(1).Fields(1) = parametresAdr.finDroits
        ADR_VITALE_percc(1).Fields(2) = parametresAdr.libelleVitale
        ADR_VITALE_percc(1).Fields(3) = ""

    End Sub

    ''' <summary>
    ''' Applies the ADR update through interface_entree_vitale in a fixed order: general data, AT,
    ''' AMO periods, complementary insurance, then coverage code. useADR is passed to each step.
    ''' </summary>
    Public Sub mettreAJourAvecAdr(ByVal useADR As Boolean)
        interface_entree_vitale.miseAJourGeneraleAvecAdr(useADR)
        interface_entree_vitale.miseAJourAT(useADR)
        interface_entree_vitale.miseAJourPeriodesAMO(useADR)
        interface_entree_vitale.miseAJourComplementaireSante(useADR)
        interface_entree_vitale.miseAJourCodeCouverture(useADR)
    End Sub

    ''' <summary>
    ''' Reads TLSI\ADRResponse.xml under the application directory. It sets statutAdr, erreurAdr and
    ''' texteErreurADR when the file cannot be loaded or when an unaccepted regime or caisse change
    ''' is found. When no Reponse element exists, or all checks pass, those fields are left
    ''' untouched.
    ''' </summary>
    Public Sub handleAdrReponse(ByVal regimeOrigine As String, ByVal caisseOrigine As String)
        Dim xmlDoc As New XmlDocument()
        Dim nodeList As XmlNodeList
        Dim node As XmlNode
        Dim regime As String
        Dim caisse As String

        Try
            xmlDoc.Load(My.Application.Info.DirectoryPath & "\TLSI\ADRResponse.xml")
        Catch ex As Exception
            Structures_publiques_services.statutAdr = Structures_publiques_services.statutAdrType.adrServerDown
            Structures_publiques_services.erreurAdr = Structures_publiques_services.adrErreurType.erreur_reponse
            Structures_publiques_services.texteErreurADR = "Message retourné par ADR illisible"
            Exit Sub
        End Try


        ' Searches first by qualified name, then by local name in the urn:ir:se_info_adr
        ' namespace; only the first match is used.
        nodeList = xmlDoc.DocumentElement.GetElementsByTagName("Reponse")

        If nodeList.Count = 0 Then
            nodeList = xmlDoc.DocumentElement.GetElementsByTagName("Reponse", "urn:ir:se_info_adr")

            If nodeList.Count = 0 Then
                Exit Sub
            End If
        End If

        node = nodeList(0)

        If node Is Nothing Then Exit Sub

        regime = ""
        caisse = ""

        ' regime and caisse start empty and are filled by reference from the Reponse node.
        recuperer_regime_caisse_adr(node, regime, caisse)

        If Not accepteUnChangementDeRegimeOuCaisseAvecAdr(regime, caisse) Then
            ' A caisse difference is ignored when the original caisse is "000" or empty. Example:
            ' origin regime "01" with caisse "000" accepts ADR regime "01" with caisse "123", but
            ' rejects ADR regime "02".
            If (regime <> regimeOrigine Or (caisse <> caisseOrigine And caisseOrigine <> "000" And caisseOrigine <> "")) Then
                Structures_publiques_services.statutAdr = Structures_publiques_services.statutAdrType.adrServerDown
                Structures_publiques_services.erreurAdr = Structures_publiques_services.adrErreurType.erreur_incoherence_CC
                Structures_publiques_services.texteErreurADR = "Regime ou caisse retournés par ADR invalides"
                Exit Sub
            End If
        End If
    End Sub


    ''' <summary>
    ''' Marks the card absent, empties the assuré block by setting FieldsCount to 0 and invalidates
    ''' the FSE. It then runs majongpat, razcontratcomp and initSTSfds in that order.
    ''' </summary>
    Public Sub enleve_vitale()
        vitale_presente = False
        VITALE.assure.FieldsCount = 0
        interface_librairie.setValiditeFse(False)
        interface_librairie.majongpat()
        razcontratcomp()
        donfds.initSTSfds()
    End Sub

    ''' <summary>
    ''' Appends one Type 107 complementary entry to VITALE.cbenef(indm).mutuelle, built from
    ''' Fields(7) and Fields(8) of VITALE.benef(indm). The new count is one more than entry
    ''' indbvit's count, and ReDim Preserve keeps existing entries.
    ''' </summary>
    Public Sub conversionmutuelle131140(ByRef indm As Short)
        Dim i As Short
        Dim ic As Short

        VITALE.cbenef(indm).nbmutuelle = VITALE.cbenef(indbvit).nbmutuelle + 1
        ReDim Preserve VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle)
        ' The new entry gets six fields, indices 0 to 5, matching FieldsCount = 6.
        ReDim Preserve VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Fields(5)
        VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).FieldsCount = 6

        VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Type = 107
        ' The identifier is trimmed and left-padded with zeros to 8 characters, so "1234567"
        ' becomes "01234567"; longer values are kept as they are.
        VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Fields(0) = Trim$(VITALE.benef(indm).Fields(7)).PadLeft(8, "0"c)
        VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Fields(1) = Trim$(VITALE.benef(indm).Fields(8))
        VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Fields(2) = "32"
        VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Fields(3) = ""
        VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Fields(4) = ""
        VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Fields(5) = ""
        If Len(VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Fields(0)) = 7 Then
            VITALE.cbenef(indm).mutuelle(VITALE.cbenef(indm).nbmutuelle).Fields(0) = "0" & Trim$(VITALE.benef(indm).Fields(7))
        End If

        Dim nb As Short

        nb = CShort(Val(VITALE.benef(indm).Fields(VITALE_NOMBRE_PERIODES_DROITS_AMO)))
        ' The index steps past two fields per AMO period after the count at
        ' VITALE_NOMBRE_PERIODES_DROITS_AMO; Val yields 0 for non-numeric text. Example: with base
        ' B and 2 periods, nb is read from B + 5.
        nb = CShort(Val(VITALE.benef(indm).Fields(VITALE_NOMBRE_PERIODES_DROITS_AMO + 1 + 2 * Val(VITALE.benef(indm).Fields(VITALE_NOMBRE_PERIODES_DROITS_AMO)))))
        If nb = 0 Then
        Else
            ' i is the first field after that second count: B + 2 * 2 + 2 = B + 6 in the example.
            ' max is i plus two fields per counted entry.
            i = CShort(VITALE_NOMBRE_PERIODES_DROITS_AMO + 2 * Val(VITALE.benef(indm).Fields(VITALE_NOMBRE_PERIODES_DROITS_AMO)) + 1 + 1)
            Dim max As Short = CShort(i + 2 * nb)
            For ic = i To max
            Next ic
        End If
    End Sub
End Module
End Namespace
