' Forces a complementary-insurance contract onto one beneficiary of the shared VITALE data, and
' reads back the STS services text that applies on a given date. forcecontratcomp picks a layout
' from StrFSE.FacFse.ident.cc.modegestion. With 2, it fills a 12-field block in donneescomp and
' empties the mutuelle and perdmut arrays. Otherwise it empties donneescomp and writes into
' mutuelle/perdmut pairs: the pair whose period covers dateavoir, pair 1 as a fallback, or a
' freshly built pair. servicesstscomp reads VITALE_MUT_SERVICESSTS from those same pairs, so it
' sees what the second layout wrote. The arrays are used from index 1, and mutuelle i goes with
' period i in perdmut.
Imports System.Xml.Serialization
Imports System.Web
Imports TLSi_AssertionLibrary2
Imports Teleservices.Structures_publiques_services
Imports Teleservices.structures_publiques_cartevitale

Namespace ZenveLio
Partial Module vbcartevitale

    ''' <summary>
    ''' Writes the contract into the beneficiary at index_beneficiaire by changing the module-level
    ''' VITALE in place. In the non-2 layout, dateavoir chooses which existing pair is overwritten.
    ''' compedi is only read, into the donneescomp block. indicateurDeTraitement must not be
    ''' Nothing, because every branch calls PadLeft on it.
    ''' </summary>
    Public Sub forcecontratcomp(ByRef parametresComplementaire As Teleservices.structures_publiques_cartevitale.parametresComplementaireStructure, ByVal dateavoir As DateTime, ByRef compedi As String)

        Dim indicemutuelle As Integer
        Dim indicebenef As Integer
        Dim scbdatefin As String
        Dim scbdatedebut As String


        Dim dcbd As DateTime
        Dim dcbdf As DateTime
        Dim SSV_CONTRAT As String

        indicebenef = parametresComplementaire.index_beneficiaire
        SSV_CONTRAT = parametresComplementaire.contrat

        ' Each branch empties the other layout's storage, so only one layout stays filled for this
        ' beneficiary.
        If StrFSE.FacFse.ident.cc.modegestion = 2 Then


            If Teleservices.Structures_publiques_cartevitale.VITALE_TYPE_LECTURE = 1 Then
                'vitale rep  a priori 170 - doublage possible comp 
            End If

            'la mutuelle par défaut remplace les org externes
            ' on supprime les org externes
            If (VITALE.cbenef(indicebenef).nbpermutuelle > 0) Or (VITALE.cbenef(indicebenef).nbmutuelle > 0) Then
                ' Because the test uses Or, a count above zero on either side resets both arrays
                ' to a single unused slot 0 and both counts to 0.
                VITALE.cbenef(indicebenef).nbpermutuelle = 0

                VITALE.cbenef(indicebenef).mutuelle = New Teleservices.Structures_publiques_services.SSVBloc(0) {}
                VITALE.cbenef(indicebenef).perdmut = New Teleservices.Structures_publiques_services.SSVBloc(0) {}
                VITALE.cbenef(indicebenef).nbmutuelle = 0
            End If

            ' When inddroitscomp140 gives 0 but donneescomp already holds blocks, block 1 is
            ' overwritten instead of a new block being added.
            indicemutuelle = inddroitscomp140(indicebenef, dateavoir)
            If (indicemutuelle = 0) And (VITALE.cbenef(indicebenef).nbdonneescomp > 0) Then indicemutuelle = 1

            ' With no block yet, one is appended. The count becomes 1, the array grows to index 1
            ' while keeping slot 0, and the block gets 12 fields (indices 0 to 11) with a matching
            ' FieldsCount and type 109.
            If (VITALE.cbenef(indicebenef).nbdonneescomp = 0) Then
                VITALE.cbenef(indicebenef).nbdonneescomp += 1
                ReDim Preserve VITALE.cbenef(indicebenef).donneescomp(VITALE.cbenef(indicebenef).nbdonneescomp)
                ReDim Preserve VITALE.cbenef(indicebenef).donneescomp(VITALE.cbenef(indicebenef).nbdonneescomp).Fields(11)
                VITALE.cbenef(indicebenef).donneescomp(VITALE.cbenef(indicebenef).nbdonneescomp).FieldsCount = 12

                ' indicemutuelle now points at the new block, replacing whatever inddroitscomp140
                ' returned.
                indicemutuelle = VITALE.cbenef(indicebenef).nbdonneescomp

                VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Type = 109
            Else
                '' ecraser les droits 
            End If

            ' A value that IsDate rejects clears the field. Otherwise the date is stored as
            ' yyyyMMdd followed by a literal 0000, 12 characters in all. Every start and end date
            ' written in this file uses this rule.
            If Not IsDate(parametresComplementaire.debutValidite) Then
                VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_DEBUTVALID) = ""
            Else
                VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_DEBUTVALID) = CDate(parametresComplementaire.debutValidite).ToString("yyyyMMdd0000")
            End If
            If Not IsDate(parametresComplementaire.finValidite) Then
                VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_FINVALID) = ""
            Else
                VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_FINVALID) = CDate(parametresComplementaire.finValidite).ToString("yyyyMMdd0000")
            End If
            ' In this layout the contract is right-trimmed and uppercased but not padded or cut to
            ' 8 characters, unlike the mutuelle writes below.
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_COMPB2) = UCase(RTrim(parametresComplementaire.contrat))
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_ADHERENT) = UCase(parametresComplementaire.noAdherent)
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_ROUTAGE) = UCase(parametresComplementaire.routage)
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_DOMAINE) = UCase(parametresComplementaire.domaine)
            ' Left-padded with zeros to two characters, so "5" becomes "05"; longer values are
            ' kept whole.
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_INDICTRT) = parametresComplementaire.indicateurDeTraitement.PadLeft(2, "0"c)
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_IDENTHOTE) = parametresComplementaire.hote
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_AIGUILLAGESTS) = parametresComplementaire.codeSTS
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_TYPSERVSTS) = ""
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_SERVICESSTS) = ""
            VITALE.cbenef(indicebenef).donneescomp(indicemutuelle).Fields(VITALE_COMPL_COMPEDI) = compedi

        Else

            ' For any mode other than 2, any donneescomp blocks are dropped first.
            If (VITALE.cbenef(indicebenef).nbdonneescomp > 0) Then
                VITALE.cbenef(indicebenef).nbdonneescomp = 0
                VITALE.cbenef(indicebenef).donneescomp = New SSVBloc(0) {}
            End If

            ' Existing pairs are reused only when both counts are above zero. If just one side has
            ' blocks, the Else branch wipes both sides and builds one new pair.
            If (VITALE.cbenef(indicebenef).nbpermutuelle > 0) And (VITALE.cbenef(indicebenef).nbmutuelle > 0) Then

                'uniquement sur la periode de début et fin de validité collée sur la prise en charge
                If VITALE.cbenef(indicebenef).nbpermutuelle = 1 And VITALE.cbenef(indicebenef).nbmutuelle = 1 Then
                    If Not IsDate(parametresComplementaire.debutValidite) Then
                        VITALE.cbenef(indicebenef).perdmut(1).Fields(VITALE_MUT_DEBUTDROITS) = ""
                    Else
                        VITALE.cbenef(indicebenef).perdmut(1).Fields(VITALE_MUT_DEBUTDROITS) = CDate(parametresComplementaire.debutValidite).ToString("yyyyMMdd0000")
                    End If
                    If Not IsDate(parametresComplementaire.finValidite) Then
                        VITALE.cbenef(indicebenef).perdmut(1).Fields(VITALE_MUT_FINDROITS) = ""
                    Else
                        VITALE.cbenef(indicebenef).perdmut(1).Fields(VITALE_MUT_FINDROITS) = CDate(parametresComplementaire.finValidite).ToString("yyyyMMdd0000")
                    End If
                End If


                ' Each stored date is rebuilt as dd/MM/yyyy with Mid (day from position 7, month
                ' from 5, year from 1) so that IsDate and CDate can read it; the trailing 0000 is
                ' ignored.
                For indicemutuelle = 1 To VITALE.cbenef(indicebenef).nbpermutuelle

                    scbdatedebut = Mid(VITALE.cbenef(indicebenef).perdmut(indicemutuelle).Fields(VITALE_MUT_DEBUTDROITS), 7, 2) + "/" +
                    Mid(VITALE.cbenef(indicebenef).perdmut(indicemutuelle).Fields(VITALE_MUT_DEBUTDROITS), 5, 2) + "/" +
                    Mid(VITALE.cbenef(indicebenef).perdmut(indicemutuelle).Fields(VITALE_MUT_DEBUTDROITS), 1, 4)
                    ' A period whose stored date cannot be parsed is skipped. Later periods are
                    ' still checked, and the fallback that overwrites block 1 runs when none
                    ' matches.
                    If Not IsDate(scbdatedebut) Then Continue For
                    dcbd = CDate(scbdatedebut)

                    scbdatefin = Mid(VITALE.cbenef(indicebenef).perdmut(indicemutuelle).Fields(VITALE_MUT_FINDROITS), 7, 2) + "/" +
                    Mid(VITALE.cbenef(indicebenef).perdmut(indicemutuelle).Fields(VITALE_MUT_FINDROITS), 5, 2) + "/" +
                    Mid(VITALE.cbenef(indicebenef).perdmut(indicemutuelle).Fields(VITALE_MUT_FINDROITS), 1, 4)
                    If Not IsDate(scbdatefin) Then Continue For
                    dcbdf = CDate(scbdatefin)

                    ' Both ends are inclusive: the start must be on or before dateavoir and the
                    ' end on or after it. DateDiff by day is not affected by the week arguments.
                    ' The count test keeps period i from naming a mutuelle block that does not
                    ' exist. The first matching period wins and the Sub ends there.
                    If DateDiff(DateInterval.Day, dateavoir, dcbd, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 0 _
                    And DateDiff(DateInterval.Day, dateavoir, dcbdf, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 0 _
                    And VITALE.cbenef(indicebenef).nbmutuelle >= indicemutuelle Then
                        VITALE.cbenef(indicebenef).mutuelle(indicemutuelle).Fields(VITALE_MUT_IDENT) = SSV_CONTRAT
                        ' This overwrites the raw contract
                        ' written just above. The trimmed contract is zero-padded to 8 characters
                        ' ("1234" becomes "00001234") but longer values are not cut.
                        VITALE.cbenef(indicebenef).mutuelle(indicemutuelle).Fields(VITALE_MUT_IDENT) = Trim(parametresComplementaire.contrat).PadLeft(8, "0"c)
                        ' The same fixed eight-character guarantee value is written by all three
                        ' mutuelle writes in this method.
                        VITALE.cbenef(indicebenef).mutuelle(indicemutuelle).Fields(VITALE_MUT_GARANTIES) = "OOOOOOOO"
                        VITALE.cbenef(indicebenef).mutuelle(indicemutuelle).Fields(VITALE_MUT_INDICTRT) = parametresComplementaire.indicateurDeTraitement.PadLeft(2, "0"c)
                        ' STS type and services are blanked, so servicesstscomp finds an empty
                        ' string for this block.
                        VITALE.cbenef(indicebenef).mutuelle(indicemutuelle).Fields(VITALE_MUT_TYPSERVSTS) = ""
                        VITALE.cbenef(indicebenef).mutuelle(indicemutuelle).Fields(VITALE_MUT_SERVICESSTS) = ""
                        VITALE.cbenef(indicebenef).mutuelle(indicemutuelle).Fields(VITALE_MUT_AIGUILLAGESTS) = parametresComplementaire.codeSTS
                        Exit Sub
                    End If
                Next
                'on met en mémoire la période.
                If Not IsDate(parametresComplementaire.debutValidite) Then
                    ' Reached when no period covered dateavoir or none could be parsed. Period 1
                    ' and mutuelle 1 are then overwritten whatever their dates were, and the other
                    ' pairs are left untouched.
                    VITALE.cbenef(indicebenef).perdmut(1).Fields(VITALE_MUT_DEBUTDROITS) = ""
                Else
                    VITALE.cbenef(indicebenef).perdmut(1).Fields(VITALE_MUT_DEBUTDROITS) = CDate(parametresComplementaire.debutValidite).ToString("yyyyMMdd0000")
                End If
                If Not IsDate(parametresComplementaire.finValidite) Then
                    VITALE.cbenef(indicebenef).perdmut(1).Fields(VITALE_MUT_FINDROITS) = ""
                Else
                    VITALE.cbenef(indicebenef).perdmut(1).Fields(VITALE_MUT_FINDROITS) = CDate(parametresComplementaire.finValidite).ToString("yyyyMMdd0000")
                End If
                ' As in the rebuild branch, the contract keeps its first 8 characters and is
                ' right-trimmed before padding.
                VITALE.cbenef(indicebenef).mutuelle(1).Fields(VITALE_MUT_IDENT) = RTrim(Left(parametresComplementaire.contrat, 8)).PadLeft(8, "0"c)
                VITALE.cbenef(indicebenef).mutuelle(1).Fields(VITALE_MUT_GARANTIES) = "OOOOOOOO"
                VITALE.cbenef(indicebenef).mutuelle(1).Fields(VITALE_MUT_INDICTRT) = parametresComplementaire.indicateurDeTraitement.PadLeft(2, "0"c)
                VITALE.cbenef(indicebenef).mutuelle(1).Fields(VITALE_MUT_TYPSERVSTS) = ""
                VITALE.cbenef(indicebenef).mutuelle(1).Fields(VITALE_MUT_SERVICESSTS) = ""
                VITALE.cbenef(indicebenef).mutuelle(1).Fields(VITALE_MUT_AIGUILLAGESTS) = parametresComplementaire.codeSTS

            Else
                'les droits complémentaires c'est 100 % valide à nous d'aiguiller les phases2
                If (VITALE.cbenef(indicebenef).nbpermutuelle > 0) Then
                    ' Reached when either array is empty. Both arrays are reset, so exactly one
                    ' new pair is built: mutuelle 1 with period 1.
                    VITALE.cbenef(indicebenef).nbpermutuelle = 0
                    VITALE.cbenef(indicebenef).perdmut = New SSVBloc(0) {}
                End If
                If (VITALE.cbenef(indicebenef).nbmutuelle > 0) Then
                    VITALE.cbenef(indicebenef).nbmutuelle = 0
                    VITALE.cbenef(indicebenef).mutuelle = New SSVBloc(0) {}
                End If

                VITALE.cbenef(indicebenef).nbmutuelle += 1

                ReDim Preserve VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle)
                ' The block starts from InterfaceSSV.SSVBuffer2Bloc(tbv). It is then cut or grown
                ' to 6 fields (indices 0 to 5) with FieldsCount 6 and type 107, so any fields past
                ' index 5 are dropped.
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle) = InterfaceSSV.SSVBuffer2Bloc(tbv)
                ReDim Preserve VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(5)
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).FieldsCount = 6
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Type = 107
                ' Contracts longer than 8 characters keep their first 8, then are right-trimmed.
                ' Shorter ones are only right-trimmed. Both are then zero-padded on the left to 8:
                ' "AB12 " becomes "0000AB12", and "123456789" becomes "12345678".
                If Len(parametresComplementaire.contrat) > 8 Then
                    VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_IDENT) = RTrim(Left(parametresComplementaire.contrat, 8)).PadLeft(8, "0"c)
                Else
                    VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_IDENT) = RTrim(parametresComplementaire.contrat).PadLeft(8, "0"c)
                End If
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_GARANTIES) = "OOOOOOOO"
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_INDICTRT) = parametresComplementaire.indicateurDeTraitement.PadLeft(2, "0"c)
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_TYPSERVSTS) = ""
                ' Only this branch stores the raw contract in SERVICESSTS, and servicesstscomp
                ' returns it when this period covers the date asked for.
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_SERVICESSTS) = parametresComplementaire.contrat
                VITALE.cbenef(indicebenef).mutuelle(VITALE.cbenef(indicebenef).nbmutuelle).Fields(VITALE_MUT_AIGUILLAGESTS) = parametresComplementaire.codeSTS

                VITALE.cbenef(indicebenef).nbpermutuelle += 1

                ReDim Preserve VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle)
                ' The period block is built the same way, with 2 fields (start and end) and
                ' PERIODE_MUTUELLE_TYPE. An empty date written here makes the lookup loops reject
                ' this period.
                VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle) = InterfaceSSV.SSVBuffer2Bloc(tbv)
                ReDim Preserve VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Fields(1)
                VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).FieldsCount = 2
                VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Type = PERIODE_MUTUELLE_TYPE
                If Not IsDate(parametresComplementaire.debutValidite) Then
                    VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Fields(VITALE_MUT_DEBUTDROITS) = ""
                Else
                    VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Fields(VITALE_MUT_DEBUTDROITS) = CDate(parametresComplementaire.debutValidite).ToString("yyyyMMdd0000")
                End If
                If Not IsDate(parametresComplementaire.finValidite) Then
                    VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Fields(VITALE_MUT_FINDROITS) = ""
                Else
                    VITALE.cbenef(indicebenef).perdmut(VITALE.cbenef(indicebenef).nbpermutuelle).Fields(VITALE_MUT_FINDROITS) = CDate(parametresComplementaire.finValidite).ToString("yyyyMMdd0000")
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the VITALE_MUT_SERVICESSTS text of the mutuelle block that applies to dateavoir, or
    ''' an empty string. dateavoir goes through CDate at each comparison, so it must hold a value
    ''' CDate accepts.
    ''' </summary>
    Public Function servicesstscomp(ByVal indicebenef As Integer, ByRef dateavoir As Object) As String

        ''ajout des permutuelles gérées par les standards 140
        Dim scbdatefin As String
        Dim scbdatedebut As String
        Dim dcbd As DateTime
        Dim dcbdf As DateTime
        servicesstscomp = ""
        Dim i As Short
        ' When casspecialsansperiode returns True, periods are not consulted and mutuelle block 1
        ' is read directly.
        If (casspecialsansperiode(VITALE.cbenef(indicebenef).nbpermutuelle, VITALE.cbenef(indicebenef).nbmutuelle, VITALE.assure.Fields(VITALE_CODE_REGIME), indicebenef) = True) Then
            servicesstscomp = VITALE.cbenef(indicebenef).mutuelle(1).Fields(VITALE_MUT_SERVICESSTS)
        Else
            ' With no periods, the function returns the empty string set at the start.
            If VITALE.cbenef(indicebenef).nbpermutuelle > 0 Then

                For i = 1 To VITALE.cbenef(indicebenef).nbpermutuelle
                    scbdatedebut = Mid(VITALE.cbenef(indicebenef).perdmut(i).Fields(VITALE_MUT_DEBUTDROITS), 7, 2) + "/" _
                    + Mid(VITALE.cbenef(indicebenef).perdmut(i).Fields(VITALE_MUT_DEBUTDROITS), 5, 2) + "/" _
                    + Mid(VITALE.cbenef(indicebenef).perdmut(i).Fields(VITALE_MUT_DEBUTDROITS), 1, 4)
                    ' Unlike the loop in forcecontratcomp, which skips such a period, an
                    ' unreadable start or end date here ends the search with an empty string, even
                    ' if a later period would match.
                    If Not IsDate(scbdatedebut) Then Exit Function
                    dcbd = CDate(scbdatedebut)

                    scbdatefin = Mid(VITALE.cbenef(indicebenef).perdmut(i).Fields(VITALE_MUT_FINDROITS), 7, 2) + "/" _
                    + Mid(VITALE.cbenef(indicebenef).perdmut(i).Fields(VITALE_MUT_FINDROITS), 5, 2) + "/" _
                    + Mid(VITALE.cbenef(indicebenef).perdmut(i).Fields(VITALE_MUT_FINDROITS), 1, 4)
                    If Not IsDate(scbdatefin) Then Exit Function
                    dcbdf = CDate(scbdatefin)

                    ' Period i goes with mutuelle i, and a period without a matching block is
                    ' passed over. Bounds are inclusive, as in forcecontratcomp, and the first
                    ' covering period wins.
                    If VITALE.cbenef(indicebenef).nbmutuelle >= i Then
                        If DateDiff(DateInterval.Day, CDate(dateavoir), dcbd, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 0 _
                        And DateDiff(DateInterval.Day, CDate(dateavoir), dcbdf, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) >= 0 Then
                            servicesstscomp = VITALE.cbenef(indicebenef).mutuelle(i).Fields(VITALE_MUT_SERVICESSTS)
                            Exit Function
                        End If
                    End If
                Next

                ' Reached when every period parsed but none covered dateavoir, or none had a
                ' matching mutuelle block.
                servicesstscomp = "" 'AIGUILLAGE PAR DEFAUT
            End If
        End If

    End Function

End Module
End Namespace
