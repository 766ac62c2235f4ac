' Finds a beneficiary's complementary-cover contract for a given date, using the card data held in
' the shared structures_publiques_cartevitale.VITALE structure. nocontratcomp returns the contract
' identifier and inddroitscomp140 returns the 1-based index of the matching rights period. Both
' first ask casspecialsansperiode whether cover applies without any period. If not, they scan the
' mutuelle periods (perdmut), or the complementary data entries (donneescomp) when there are no
' periods. Every field is read through the VITALE_* index variables, so
' chargerconstcommedroitsvitale, or chargerconstcompunquarante for the mutuelle and complementary
' indexes, must run first. String = comparisons here ignore case because of Option Compare Text.
Option Compare Text
Imports System.Data.OleDb
Imports Teleservices.Vitale_function
Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices

Namespace ZenveLio
Partial Module vbcartevitale

	''' <summary>
	''' Returns "" when the beneficiary has no Fields, a fixed AME number when en_AME is set, and
	''' the first mutuelle's identifier in the special case with no periods. Otherwise it returns
	''' the contract tied to the first period covering dateavoir, or "" when no period covers it.
	''' indicebenef indexes both VITALE.benef and VITALE.cbenef.
	''' </summary>
	Public Function nocontratcomp(indicebenef As Int16, dateavoir As DateTime, en_AME As Boolean) As String
		Dim dtd, dtf As DateTime
		Dim chaine, numcontratcompl As String
		Dim k As Int16

		' Default result, left in place by every path that finds nothing.
		nocontratcomp = ""
		' Only benef Fields is guarded here; the cbenef arrays below are read without such a
		' check.
		If structures_publiques_cartevitale.VITALE.benef(indicebenef).Fields Is Nothing Then
			Exit Function
		End If
        numcontratcompl = structures_publiques_cartevitale.VITALE.benef(indicebenef).Fields(structures_publiques_cartevitale.VITALE_COMPL_MUTUELLE)
        If en_AME Then
            Return Declarat.NO_CONTRAT_AME
        Else
            ' casspecialsansperiode returns True only when there are mutuelle entries and no
            ' periods, so mutuelle(1) exists whenever this branch is taken.
            If casspecialsansperiode(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbpermutuelle, structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbmutuelle, structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_REGIME), indicebenef) Then
                nocontratcomp = structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_IDENT)
                Exit Function
            End If
            If structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbpermutuelle > 0 Then
                ' Periods run from 1 to nbpermutuelle; the first period containing dateavoir wins.
                For k = 1 To structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbpermutuelle
                    ' Rebuilds a start date stored as yyyymmdd into dd/mm/yyyy, so "20240315"
                    ' becomes "15/03/2024". Mid returns a shorter or empty string for short input,
                    ' so a truncated value fails IsDate instead of throwing.
                    chaine = Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_DEBUTDROITS), 7, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_DEBUTDROITS), 5, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_DEBUTDROITS), 1, 4)
                    ' An unreadable date ends the whole scan, not just this period. Later periods
                    ' are never checked, and the result falls through to "".
                    If Not IsDate(chaine) Then
                        Exit For
                    End If
                    ' The implicit String-to-Date conversion uses the current culture, the same
                    ' one IsDate used just above.
                    dtd = chaine
                    chaine = Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_FINDROITS), 7, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_FINDROITS), 5, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_FINDROITS), 1, 4)
                    If Not IsDate(chaine) Then
                        Exit For
                    End If
                    dtf = chaine
                    If structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbmutuelle > 0 Then
                        ' The first DateDiff is <= 0 when the period starts on or before
                        ' dateavoir, and the second is >= 0 when it ends on or after it, so both
                        ' bounds are inclusive. For 01/01/2024–31/12/2024, a dateavoir of
                        ' 31/12/2024 matches and 01/01/2025 does not.
                        If DateDiff(DateInterval.Day, dateavoir, dtd) <= 0 And DateDiff(DateInterval.Day, dateavoir, dtf) >= 0 Then
                            If structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle Is Nothing Then
                                Exit For
                            End If

                            ' Whichever period matched, the contract is read from mutuelle(1); the
                            ' period k only decides whether cover exists on the date.
                            If structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_SERVICESSTS) Is Nothing Then
                                nocontratcomp = structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_IDENT)
                            Else
                                ' The trimmed SERVICESSTS value wins when it is non-empty and
                                ' either string contains the other. String.Contains is
                                ' case-sensitive even under Option Compare Text. With IDENT
                                ' "12345" and SERVICESSTS "12345A", the result is "12345A". In
                                ' every other case IDENT is returned.
                                If Trim(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_SERVICESSTS)).Length > 0 And (structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_IDENT).Contains(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_SERVICESSTS)) Or structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_SERVICESSTS).Contains(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_IDENT))) Then
                                    nocontratcomp = Trim(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_SERVICESSTS))
                                Else
                                    nocontratcomp = structures_publiques_cartevitale.VITALE.cbenef(indicebenef).mutuelle(1).Fields(structures_publiques_cartevitale.VITALE_MUT_IDENT)
                                End If
                            End If
                            Exit Function
                        End If
                    End If
                Next k
                ' Reached when no period covers the date or the scan stopped on an unreadable
                ' date.
                nocontratcomp = ""
            Else
                ' With no mutuelle periods, the complementary data entries are scanned instead.
                ' They use the same yyyymmdd parsing, inclusive bounds and stop-on-bad-date rule.
                If structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbdonneescomp > 0 Then
                    For k = 1 To structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbdonneescomp
                        chaine = Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_DEBUTVALID), 7, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_DEBUTVALID), 5, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_DEBUTVALID), 1, 4)
                        If Not IsDate(chaine) Then
                            Exit For
                        End If
                        dtd = chaine
                        chaine = Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_FINVALID), 7, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_FINVALID), 5, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_FINVALID), 1, 4)
                        If Not IsDate(chaine) Then
                            Exit For
                        End If
                        dtf = chaine
                        If DateDiff(DateInterval.Day, dateavoir, dtd) <= 0 And DateDiff(DateInterval.Day, dateavoir, dtf) >= 0 Then
                            ' Unlike the mutuelle branch, the value comes from the matching entry
                            ' k itself.
                            nocontratcomp = structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_COMPB2)
                            Exit Function
                        End If
                    Next k
                    nocontratcomp = ""
                Else
                    nocontratcomp = ""
                End If
            End If
        End If

    End Function

	''' <summary>
	''' Returns True only when all of these hold: the regime is 91 or more, there are mutuelle
	''' entries but no mutuelle periods, and the age test below does not exclude the beneficiary.
	''' The regime must also be 91–96, or 99 with one of the listed management codes. The ByRef
	''' parameters are only read, and indb indexes VITALE.benef.
	''' </summary>
	Public Function casspecialsansperiode(ByRef nbpermut As Int16, ByRef nbmut As Int16, ByRef regime As Object, indb As Integer) As Boolean
		casspecialsansperiode = False
		' The regime goes through zerosivide before the comparison; any result below 91 returns
		' False.
		If zerosivide(regime) < 91 Then Exit Function
		' Having no mutuelle entries, or having at least one period, rules out the special case.
		If nbmut = 0 OrElse nbpermut > 0 Then Exit Function

		' PadLeft turns a one-digit quality such as "6" into "06"; only beneficiaries with this
		' quality face the age limit.
		If structures_publiques_cartevitale.VITALE.benef(indb).Fields(structures_publiques_cartevitale.VITALE_QUALITE).PadLeft(2, "0"c) = "06" Then
			If IsDate(cvdatejjmmaaaa(structures_publiques_cartevitale.VITALE.benef(indb).Fields(structures_publiques_cartevitale.VITALE_DATE_NAISSANCE))) Then
				' The limit is 16 * 365 + 4 = 5844 days, sixteen years counting four leap days. A
				' beneficiary older than that on date_de_reference_AMO, not on the caller's date,
				' is excluded. An unreadable birth date skips the test, so the beneficiary is not
				' excluded.
				If DateDiff(DateInterval.Day, CDate(cvdatejjmmaaaa(structures_publiques_cartevitale.VITALE.benef(indb).Fields(structures_publiques_cartevitale.VITALE_DATE_NAISSANCE))), date_de_reference_AMO) > (16 * 365) + 4 Then Exit Function
			End If
		End If
		' Regime values 97, 98 or above 99 match no Case and leave the result False.
		Select Case regime
			Case 91 To 96
				casspecialsansperiode = True
			Case 99
				' For regime 99, the assure's centre, or the caisse-and-centre pair, must match
				' one of these codes. Each If can only set True, never reset it.
				If structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE) = 609 Then casspecialsansperiode = True
				If structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE) = 281 And structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE) = 613 Then casspecialsansperiode = True
				If structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE) = 441 And structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE) = 613 Then casspecialsansperiode = True
		End Select
	End Function

	''' <summary>
	''' Returns the 1-based index of the period covering dateavoir, or 0 when none matches. The
	''' index points into perdmut when the beneficiary has mutuelle periods and into donneescomp
	''' otherwise, so callers must read it against the same array. The special case returns 1, the
	''' first mutuelle entry. Parsing, inclusive bounds and the stop-on-bad-date rule match
	''' nocontratcomp, but benef Fields is not checked first.
	''' </summary>
	Public Function inddroitscomp140(indicebenef As Integer, dateavoir As DateTime) As Int16
		Dim k As Int16
		Dim dtd, dtf As DateTime
		Dim chaine As String

		inddroitscomp140 = 0
        If casspecialsansperiode(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbpermutuelle, structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbmutuelle, structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_REGIME), indicebenef) Then
            Return 1
        End If
        If structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbpermutuelle > 0 Then
            For k = 1 To structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbpermutuelle
                chaine = Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_DEBUTDROITS), 7, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_DEBUTDROITS), 5, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_DEBUTDROITS), 1, 4)
                If Not IsDate(chaine) Then
                    Exit For
                End If
                dtd = chaine
                chaine = Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_FINDROITS), 7, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_FINDROITS), 5, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).perdmut(k).Fields(structures_publiques_cartevitale.VITALE_MUT_FINDROITS), 1, 4)
                If Not IsDate(chaine) Then
                    Exit For
                End If
                dtf = chaine
                ' The period index k is the result, so it lines up with perdmut(k).
                If DateDiff(DateInterval.Day, dateavoir, dtd) <= 0 And DateDiff(DateInterval.Day, dateavoir, dtf) >= 0 Then
                    inddroitscomp140 = k
                    Exit Function
                End If
            Next k
        Else
            If structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbdonneescomp > 0 Then
                For k = 1 To structures_publiques_cartevitale.VITALE.cbenef(indicebenef).nbdonneescomp
                    chaine = Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_DEBUTVALID), 7, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_DEBUTVALID), 5, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_DEBUTVALID), 1, 4)
                    If Not IsDate(chaine) Then
                        Exit For
                    End If
                    dtd = chaine
                    chaine = Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_FINVALID), 7, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_FINVALID), 5, 2) & "/" & Mid(structures_publiques_cartevitale.VITALE.cbenef(indicebenef).donneescomp(k).Fields(structures_publiques_cartevitale.VITALE_COMPL_FINVALID), 1, 4)
                    If Not IsDate(chaine) Then
                        Exit For
                    End If
                    dtf = chaine
                    ' Here k lines up with donneescomp(k).
                    If DateDiff(DateInterval.Day, dateavoir, dtd) <= 0 And DateDiff(DateInterval.Day, dateavoir, dtf) >= 0 Then
                        inddroitscomp140 = k
                        Exit Function
                    End If
                Next k
            End If
        End If

    End Function

    ''' <summary>
    ''' Sets every VITALE_* field index the lookups above rely on. Values repeat because each group
    ''' indexes a different Fields array. For example, VITALE_CODE_REGIME indexes
    ''' VITALE.assure.Fields, while VITALE_QUALITE and VITALE_COMPL_MUTUELLE index
    ''' VITALE.benef(...).Fields.
    ''' </summary>
    Public Sub chargerconstcommedroitsvitale()
		VITALE_TYPE_CARTE = 0
		VITALE_NUMERO_SERIE = 1
		VITALE_TYPE_IDENTIFICATION = 2
        VITALE_NUMERO_IMMAT = 3
        VITALE_CLE_MATRICULE = 4
        VITALE_CODE_REGIME = 5
		VITALE_CAISSE_GESTIONNAIRE = 6
		VITALE_CENTRE_GESTIONNAIRE = 7
		VITALE_CODE_GESTION = 8
		VITALE_NOM_PATRO = 0
		VITALE_NOM_USUEL = 1
		VITALE_PRENOM = 2
		VITALE_ADRESSE = 3
		VITALE_DATE_NAISSANCE = 4
		VITALE_RANG_GEMELLAIRE = 5
		VITALE_QUALITE = 6
		VITALE_COMPL_MUTUELLE = 7
        VITALE_COMPL_GARANTIES = 8
		VITALE_NOMBRE_PERIODES_DROITS_AMO = 9
		VITALE_OUVERTURE_DROITS = 0
		VITALE_COMPL_OUVERTURE_DROITS = 0
		VITALE_NO_BLOC_ASSURE = 40
		VITALE_NO_BLOC_BENEFICIAIRE = 41
		VITALE_TYPE_LECTURE = 1 '0=Mini 1=Maxi 

		' From here down, the values are identical to those set by chargerconstcompunquarante.
		VITALE_MUT_IDENT = 0
		VITALE_MUT_GARANTIES = 1
		VITALE_MUT_INDICTRT = 2
		VITALE_MUT_TYPSERVSTS = 3
        VITALE_MUT_SERVICESSTS = 4
        VITALE_MUT_AIGUILLAGESTS = 5
		' These two index a perdmut period's Fields, which is why they start again at 0.
		VITALE_MUT_DEBUTDROITS = 0
		VITALE_MUT_FINDROITS = 1
        ' The COMPL_* indexes address a donneescomp entry. DEBUTVALID (4) and FINVALID (5) are the
        ' dates parsed above, and COMPB2 (0) is the value nocontratcomp returns.
        VITALE_COMPL_COMPB2 = 0
        VITALE_COMPL_COMPEDI = 1
		VITALE_COMPL_ADHERENT = 2
		VITALE_COMPL_INDICTRT = 3
		VITALE_COMPL_DEBUTVALID = 4
		VITALE_COMPL_FINVALID = 5
		VITALE_COMPL_ROUTAGE = 6
		VITALE_COMPL_IDENTHOTE = 7
        VITALE_COMPL_DOMAINE = 8
        VITALE_COMPL_AIGUILLAGESTS = 9
        VITALE_COMPL_TYPSERVSTS = 10
        VITALE_COMPL_SERVICESSTS = 11
    End Sub

	''' <summary>
	''' Resets only the mutuelle, period and complementary indexes, to the same values as
	''' chargerconstcommedroitsvitale; the assure and beneficiary indexes are left untouched.
	''' </summary>
	Public Sub chargerconstcompunquarante()
		VITALE_MUT_IDENT = 0
		VITALE_MUT_GARANTIES = 1
		VITALE_MUT_INDICTRT = 2
		VITALE_MUT_TYPSERVSTS = 3
        VITALE_MUT_SERVICESSTS = 4
        VITALE_MUT_AIGUILLAGESTS = 5
		VITALE_MUT_DEBUTDROITS = 0
		VITALE_MUT_FINDROITS = 1
        VITALE_COMPL_COMPB2 = 0
        VITALE_COMPL_COMPEDI = 1
		VITALE_COMPL_ADHERENT = 2
		VITALE_COMPL_INDICTRT = 3
		VITALE_COMPL_DEBUTVALID = 4
		VITALE_COMPL_FINVALID = 5
		VITALE_COMPL_ROUTAGE = 6
		VITALE_COMPL_IDENTHOTE = 7
        VITALE_COMPL_DOMAINE = 8
        VITALE_COMPL_AIGUILLAGESTS = 9
        VITALE_COMPL_TYPSERVSTS = 10
        VITALE_COMPL_SERVICESSTS = 11
    End Sub
	
End Module
End Namespace
