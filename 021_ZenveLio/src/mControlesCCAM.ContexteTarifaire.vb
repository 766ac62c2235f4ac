' Checks CCAM billing lines against named rules in an external rule engine, and derives tariff
' context codes from the current card situation. Each engine check follows the same call order:
' FISISV_SRT_CommencerZoneEntree opens an input zone, groups built with GroupeSV are added through
' FISISV_SRT_CompleterZoneEntree, a named rule is applied, consulted or controlled for a date, and
' FISISV_RecupStruct reads any result structures back. CC1 maps the returned tags onto
' facfse.wprestCCAM lines and records mismatches with AjouterForcage. RC9 chains a consultation
' and a control, and the engine checks draw on the shared state situcps(situec), facfse,
' saisiefse(indc) and gsvmotcle. Option Compare Text makes every string comparison and string
' Select Case here case-insensitive, so "o" matches "O".
Option Compare Text

Imports Teleservices
Imports Teleservices.Fisisv32
Imports Teleservices.structures_publiques_cps

Namespace ZenveLio
Partial Module mControlesCCAM
    ''' <summary>
    ''' Les compatibilites associations prestations ou activites sont-elles respectees ?
    ''' 1ere Partie : test sur les associations
    ''' 2eme Partie + 3eme Partie ==> voir mdetailCCAM
    ''' </summary>
    Public Function CC1(ByRef DateReference As Date, ByRef DatePrestas As Date) As Boolean
        ' Stays False unless applying the rule returns 0; it then starts True, and any mismatch
        ' found while reading results sets it False, so one bad line fails the whole check.
        Dim Retour As Boolean

        Dim bufferreponse As String
        Dim gsv As New GroupeSV
        Dim CodeRetour As Integer
        Dim i As Integer
        Dim m As Integer
        Dim l As Integer
        Dim nombreacte As Integer
        Dim nombreassociantenonprevuencomplement As Integer
        Dim premierecodenonsignedtype3 As Boolean
        Dim premierecodesignedtype3 As Boolean

        nombreacte = 0
        nombreassociantenonprevuencomplement = 0
        premierecodenonsignedtype3 = False
        premierecodesignedtype3 = False

        ' Preallocated to 10000 characters, the same length passed to FISISV_RecupStruct below, so
        ' the string size and the length argument agree.
        bufferreponse = Space(10000)

        ' One input zone is opened for all lines, so every group added in the loop is evaluated
        ' together by the single rule application after it.
        CodeRetour = FISISV_SRT_CommencerZoneEntree
        ' One group 3310 per line m from 1 to wmaxLignCCAM; m is sent as the first field and comes
        ' back as Etiq(0) in each result, which is how findings are mapped back to
        ' facfse.wprestCCAM(m).
        For m = 1 To wmaxLignCCAM
            ' The same gsv object is reused for every group, so clearing its fields first keeps
            ' the previous group's fields out of this one.
            gsv.SupprimerChamps()
            gsv.TypeDeGroupe = 3310
            gsv.AjouterChamp(m)
            ' The prestation date goes out as yyyyMMdd followed by "0000", a 12-character value,
            ' whereas the other checks pass only the 8-character date.
            gsv.AjouterChamp(DatePrestas.ToString("yyyyMMdd") & "0000")
            gsv.AjouterChamp(facfse.wprestCCAM(m).wacteCCAM)
            gsv.AjouterChamp(facfse.wprestCCAM(m).wactiviteCCAM)
            ' When the line's executant number is blank after trimming, the identity and key of
            ' the current card situation are sent instead; otherwise the line's own trimmed number
            ' and key are used.
            If Trim(saisiefse(indc).executantligne.numident) = "" Then
                gsv.AjouterChamp(situcps(situec).Fields(CPS_IDENT_FACTURATION))
                gsv.AjouterChamp(situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION))
            Else
                gsv.AjouterChamp(Trim(saisiefse(indc).executantligne.numident))
                gsv.AjouterChamp(Trim(saisiefse(indc).executantligne.cleident))
            End If
            CodeRetour = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)
            ' For each of the 42 control slots whose Force flag is set on line m, an extra group
            ' 3530 carries the line number and that slot's rule into the same zone.
            For i = 1 To 42
                If facfse.wprestCCAM(m).tControles_Renamed(i).Force Then
                    gsv.SupprimerChamps()
                    gsv.TypeDeGroupe = 3530
                    gsv.AjouterChamp(m)
                    gsv.AjouterChamp(facfse.wprestCCAM(m).tControles_Renamed(i).Regle)
                    CodeRetour = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)
                End If
            Next i
        Next m
        'on exécute la règle
        CodeRetour = FISISV_SRT_AppliquerRegle("C-Association")
        ' Only a zero code from applying the rule leads to reading the results; any other code
        ' makes CC1 return False without inspecting lines.
        TrapSSVError(CodeRetour, 0, "")
        If CodeRetour = 0 Then
            Retour = True
            'lecture des erreurs
            l = 0
            ' Structures are read by index l starting at 0. A return of 3531 leaves the loop
            ' before any processing, and a return of -4 ends it after the current pass; otherwise
            ' the structure is processed and l advances.
            Do
                CodeRetour = FISISV_RecupStruct(l, bufferreponse, 10000)
                If CodeRetour = 3531 Then
                    Exit Do
                End If
                If CodeRetour <> -4 And CodeRetour <> 3531 Then
                    ' Loading the response into gsv lets Etiq read its fields: Etiq(0) is the line
                    ' number sent earlier and is used as the index into wprestCCAM, while Etiq(1)
                    ' and Etiq(2) steer the cases below.
                    gsv.Buffer = bufferreponse
                    ' A tag in Etiq(2) matching none of P, N, E or D is ignored, but l still
                    ' advances so reading continues with the next structure.
                    Select Case gsv.Etiq(2)
                        Case "P"
                            ' "P": the line must carry no association code. Any value other than a
                            ' single space or an empty string is recorded with AjouterForcage
                            ' using 6 and fails the check; the act is counted either way.
                            If facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM <> " " And facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM <> "" Then
                                AjouterForcage("", CInt(Val(gsv.Etiq(0))), 6, "Association prévue : vous ne devez pas indiquer de code association pour la prestation " & facfse.wprestCCAM(CInt(gsv.Etiq(0))).wacteCCAM)
                                Retour = False
                            End If
                            nombreacte = nombreacte + 1
                        Case "N"
                            ' "N": association code "1" and code "3" each set their own flag, and
                            ' every code other than "3" increments
                            ' nombreassociantenonprevuencomplement.
                            Select Case facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM
                                Case "1"
                                    premierecodenonsignedtype3 = True
                                Case "3"
                                    premierecodesignedtype3 = True
                            End Select
                            If facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM <> "3" Then
                                nombreassociantenonprevuencomplement = nombreassociantenonprevuencomplement + 1
                            End If
                            ' A line whose association code is a single space or empty gets
                            ' forcing 6 and fails the check.
                            If facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM = " " Or facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM = "" Then
                                AjouterForcage("", CInt(Val(gsv.Etiq(0))), 6, "Association non prévue : vous devez indiquer un code association pour la prestation " & facfse.wprestCCAM(CInt(gsv.Etiq(0))).wacteCCAM)
                                Retour = False
                            End If
                            ' An "N" result counts as an act unless Etiq(1) is "3".
                            If gsv.Etiq(1) <> "3" Then
                                nombreacte = nombreacte + 1
                            End If
                        Case "E"
                            ' "E" fails a blank association code as "N" does, with the dental
                            ' message, but updates no counter or flag.
                            If facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM = " " Or facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM = "" Then
                                AjouterForcage("", CInt(Val(gsv.Etiq(0))), 6, "Association non prévue de type dentaire : vous devez indiquer un code association pour la prestation " & facfse.wprestCCAM(CInt(gsv.Etiq(0))).wacteCCAM)
                                Retour = False
                            End If
                        Case "D"
                            ' "D" mirrors "P": a non-blank association code fails the check with
                            ' the dental message, and the act is counted.
                            If facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM <> " " And facfse.wprestCCAM(Val(gsv.Etiq(0))).wassociationCCAM <> "" Then
                                AjouterForcage("", CInt(Val(gsv.Etiq(0))), 6, "Association prévue de type dentaire : vous ne devez pas indiquer de code association pour la prestation " & facfse.wprestCCAM(CInt(gsv.Etiq(0))).wacteCCAM)
                                Retour = False
                            End If
                            nombreacte = nombreacte + 1
                    End Select
                    l = l + 1
                End If
            Loop Until CodeRetour = -4
        Else
            ' A nonzero code from applying the rule fails the check outright.
            Retour = False
        End If
        'on retourne le résultat
        Return Retour
    End Function

    ''' <summary>
    ''' Two-step radiology check. CCAM-40a is consulted for the act and activity, and only when the
    ''' answer is group 3116 with first tag "O" is the agreement controlled against C-Radio. The
    ''' result is True when no such protocol is reported, and otherwise True only for a zero code
    ''' from C-Radio. gsvmotcle is shared module state, not a local, so its previous contents are
    ''' replaced.
    ''' </summary>
    Public Function RC9(ByRef DateReference As Date, ByRef CodeActe As String, ByRef codeactivite As String, ByRef agrementradio As String) As Boolean

        Dim bufferreponse As String
        Dim CodeRetour As Integer
        Dim Retour As Boolean

        ' Sized to the 10000-character length passed to FISISV_RecupStruct.
        bufferreponse = Space(10000)
        CodeRetour = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(CodeRetour, -1, "")
        'Existe protocole
        gsvmotcle.SupprimerChamps
        gsvmotcle.TypeDeGroupe = 3101
        gsvmotcle.AjouterChamp(codeacte)
        gsvmotcle.AjouterChamp(codeactivite)
        CodeRetour = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(CodeRetour, -1, "")
        ' Consults CCAM-40a with the reference date as an 8-character yyyyMMdd string.
        CodeRetour = FISISV_SRT_ConsulterDonnee("CCAM-40a", DateReference.ToString("yyyyMMdd"))
        ' Only a zero from TrapSSVError leads to reading structure 0. Otherwise Retour is False
        ' here, and the branch at the end then returns True, so a failed consultation means the
        ' agreement is not controlled.
        If Fisisv32.TrapSSVError(CodeRetour, 0, "") = 0 Then
            CodeRetour = FisisV32.FISISV_RecupStruct(0, bufferreponse, 10000)
            gsvmotcle.Buffer = bufferreponse
            ' After the response is loaded, TypeDeGroupe holds the returned group type. Only 3116
            ' whose Etiq(0) is "O" means the protocol is protected and the agreement must be
            ' checked; any other type or tag skips the control.
            Select Case gsvmotcle.TypeDeGroupe
                Case 3116
                    If gsvmotcle.Etiq(0) = "O" Then
                        'ce protocole est protégé ds ce cas l'agrémentradio est obligatoire
                        Retour = True
                    Else
                        Retour = False
                    End If
                Case Else
                    Retour = False
            End Select
        Else
            Retour = False
        End If
        ' Up to this point Retour means "control needed"; from here on the same variable holds the
        ' final answer.
        If Retour Then
            ' A fresh input zone receives group 3240 with agreement, act and activity in that
            ' order.
            CodeRetour = FISISV_SRT_CommencerZoneEntree
            TrapSSVError(CodeRetour, -1, "")
            gsvmotcle.SupprimerChamps
            gsvmotcle.TypeDeGroupe = 3240
            gsvmotcle.AjouterChamp(agrementradio)
            gsvmotcle.AjouterChamp(codeacte)
            gsvmotcle.AjouterChamp(codeactivite)
            CodeRetour = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
            TrapSSVError(CodeRetour, -1, "")
            CodeRetour = FISISV_SRT_ControlerDonnees("C-Radio", DateReference.ToString("yyyyMMdd"))
            TrapSSVError(CodeRetour, -1, "")
            ' Only a zero return from C-Radio accepts the agreement.
            If CodeRetour = 0 Then
                Retour = True
            Else
                Retour = False
            End If
        Else
            ' With no protected protocol the check passes.
            Retour = True
        End If
        Return Retour
    End Function


    ''' <summary>
    ''' Mute par rapport au tarif
    ''' </summary>
    Public Function contextetarifairePS(ByVal dateReference As Date) As String

        '10 : tx opposable, coordonnées, sans AE
        '11 : tx opposable, sans coordonnées, sans AE
        '12 : tx opposable, coordonnées, sans AE, demi tarif
        '13 : tx opposable, sans coordonnées, sans AE, demi tarif
        Dim Retour As String = ""
        ' With no fields in the current card situation, the empty string is returned before any
        ' year test.
        If situcps(situec).Fields Is Nothing Then
            Return Retour
        End If
        ' Before 2017, Retour starts at "1" and the specialty goes through Format with "00" before
        ' matching. The 2017 branch below compares the raw field, so there a value must already
        ' read like "02" to hit a listed case.
        If dateReference.Year < 2017 Then
            Retour = "1"
            'On cherche le code specialité
            Select Case Format(situcps(situec).Fields(CPS_CODE_SPECIALITE), "00")
                ' For these specialties, convention "0" gives "11" and any other convention gives
                ' "10".
                Case "19", "36", "53", "54", "21"
                    Select Case situcps(situec).Fields(CPS_CODE_CONVENTION)
                        Case "0"
                            Retour = "11"
                        Case Else
                            Retour = "10"
                    End Select
                Case Else
                    ' Conventions "1", "2" and "3" yield the pairs 1/2, 4/5 and 7/8, taking the
                    ' first of each pair only when optioncoordination is "O"; in this branch "C"
                    ' counts as no coordination. Any other convention gives "9", so "1" is
                    ' overwritten on every path.
                    Select Case situcps(situec).Fields(CPS_CODE_CONVENTION)
                        Case "1"
                            Select Case vbcartecps.optioncoordination
                                Case "O"
                                    'specialiste
                                    Retour = "1"
                                Case Else
                                    'specialiste sans coordination
                                    Retour = "2"
                            End Select
                        Case "2"
                            Select Case vbcartecps.optioncoordination
                                Case "O"
                                    'generaliste
                                    Retour = "4"
                                Case Else
                                    'generaliste sans coordination
                                    Retour = "5"
                            End Select
                        Case "3"
                            Select Case vbcartecps.optioncoordination
                                Case "O"
                                    Retour = "7"
                                Case Else
                                    Retour = "8"
                            End Select
                        Case Else
                            Retour = "9"
                    End Select
            End Select

        Else
            ' From 2017 the specialty picks a group of codes. Within a group, convention "0" gives
            ' a fixed code and conventions "1" to "3" choose by optioncoordination. In every group
            ' except the two two-code ones, a convention outside "0" to "3" matches no case and
            ' leaves "" as the result.
            Select Case situcps(situec).Fields(CPS_CODE_SPECIALITE)
                ' For example, specialty "20" with convention "2" gives "23" when the option is
                ' "O" or "C", and "38" otherwise.
                Case "02", "20"
                    'Associe et Radiologique associé
                    Select Case situcps(situec).Fields(CPS_CODE_CONVENTION)
                        Case "0"
                            'Tarif secu
                            Retour = "48"
                        Case "1"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    Retour = "18"
                                Case Else
                                    'sans coordination
                                    Retour = "33"
                            End Select
                        Case "2"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    Retour = "23"
                                Case Else
                                    'sans coordination
                                    Retour = "38"
                            End Select
                        Case "3"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    Retour = "28"
                                Case Else
                                    'sans coordination
                                    Retour = "43"
                            End Select
                    End Select
                ' These specialties keep the pre-2017 mapping, "11" for convention "0" and "10"
                ' otherwise; "21" now has its own case.
                Case "19", "36", "53", "54"
                    'Cherche AE
                    Select Case situcps(situec).Fields(CPS_CODE_CONVENTION)
                        Case "0"
                            Retour = "11"
                        Case Else
                            Retour = "10"
                    End Select
                ' This is the only group where "C" and "O" lead to different codes. For example,
                ' convention "1" gives "14" for "C", "17" for "O" and "32" for anything else,
                ' while convention "0" gives "47".
                Case "04", "07", "10", "11", "15", "16", "18", "41", "43", "44", "45", "46", "47", "48", "49", "69", "70", "77", "79"
                    'convention ou non assimilés ou differents de tarif secu
                    'specialiste
                    'ces professionnels peuvent facturer hors secteur latarif secu ou le dépassement
                    Select Case situcps(situec).Fields(CPS_CODE_CONVENTION)
                        Case "0"
                            'Tarif secu
                            Retour = "47"
                        Case "1"
                            Select Case vbcartecps.optioncoordination
                                Case "C"
                                    'carte blanche
                                    Retour = "14"
                                Case "O"
                                    Retour = "17"
                                Case Else
                                    'sans coordination
                                    Retour = "32"
                            End Select
                        Case "2"
                            Select Case vbcartecps.optioncoordination
                                Case "C"
                                    'carte blanche
                                    Retour = "15"
                                Case "O"
                                    Retour = "22"
                                Case Else
                                    'sans coordination
                                    Retour = "37"
                            End Select
                        Case "3"
                            Select Case vbcartecps.optioncoordination
                                Case "C"
                                    'carte blanche
                                    Retour = "16"
                                Case "O"
                                    Retour = "27"
                                Case Else
                                    'sans coordination
                                    Retour = "42"
                            End Select
                    End Select
                ' Convention "0" gives "50"; conventions "1", "2" and "3" give 20/35, 25/40 and
                ' 30/45, taking the first code when the option is "O" or "C".
                Case "01", "22", "23"
                    'acu ou convention ou nn assimilé
                    Select Case situcps(situec).Fields(CPS_CODE_CONVENTION)
                        Case "0"
                            'Tarif acu ou non assimilé
                            Retour = "50"
                        Case "1"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    'carte blanche
                                    Retour = "20"
                                Case Else
                                    'sans coordination
                                    Retour = "35"
                            End Select
                        Case "2"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    'carte blanche
                                    Retour = "25"
                                Case Else
                                    'sans coordination
                                    Retour = "40"
                            End Select
                        Case "3"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    'carte blanche
                                    Retour = "30"
                                Case Else
                                    'sans coordination
                                    Retour = "45"
                            End Select
                    End Select
                ' For example, specialty "12" with convention "2" and option "C" gives "24"; with
                ' no option it gives "39".
                Case "12"
                    'acu ou conventione ou nn assimile
                    Select Case situcps(situec).Fields(CPS_CODE_CONVENTION)
                        Case "0"
                            'Tarif acu ou non assimilé
                            Retour = "49"
                        Case "1"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    'carte blanche
                                    Retour = "19"
                                Case Else
                                    'sans coordination
                                    Retour = "34"
                            End Select
                        Case "2"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    'carte blanche
                                    Retour = "24"
                                Case Else
                                    'sans coordination
                                    Retour = "39"
                            End Select
                        Case "3"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    'carte blanche
                                    Retour = "29"
                                Case Else
                                    'sans coordination
                                    Retour = "44"
                            End Select
                    End Select
                ' Same shape as the specialties at 271 but with the codes "13" for convention "0"
                ' and "12" otherwise.
                Case "21"
                    'acu ou conventionnel ou demitarif
                    Select Case situcps(situec).Fields(CPS_CODE_CONVENTION)
                        Case "0"
                            'Tarif acu ou non assimilé
                            Retour = "13"
                        Case Else
                            Retour = "12"
                    End Select
                ' Every specialty not listed above lands here: convention "0" gives "51", and
                ' conventions "1", "2" and "3" give 21/36, 26/41 and 31/46 depending on whether
                ' the option is "O" or "C".
                Case Else
                    'convention ou non assimile ou opposable
                    'acu ou convention ou nn assimile
                    Select Case situcps(situec).Fields(CPS_CODE_CONVENTION)
                        Case "0"
                            'Tarif acu ou non assimilé
                            Retour = "51"
                        Case "1"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    'carte blanche
                                    Retour = "21"
                                Case Else
                                    'sans coordination
                                    Retour = "36"
                            End Select
                        Case "2"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    'carte blanche
                                    Retour = "26"
                                Case Else
                                    'sans coordination
                                    Retour = "41"
                            End Select
                        Case "3"
                            Select Case vbcartecps.optioncoordination
                                Case "O", "C"
                                    'carte blanche
                                    Retour = "31"
                                Case Else
                                    'sans coordination
                                    Retour = "46"
                            End Select
                    End Select
            End Select

        End If
        Return Retour
    End Function

    ''' <summary>
    ''' Returns "1" for any reference year before 2017. From 2017 on, it reads three module flags in
    ''' a fixed order and returns "3", "4", "2" or the default "3" from the first one that is true.
    ''' </summary>
    Public Function contextetarifaireBS(ByVal dateReference As Date) As String
        'les patients ,bas revenus sont attributaires de la CMU
        'controle si le patient possede la carte CMU
        'ses 2 notions sont déterminées par l'assurance maladie IDENT.Topstatut = 4
        'or dans la version actuelle on peut passer ce seuil par la mutuelle ou la complémentaire et feindre cette etat
        'pour pouvoir profiter des avantages du tarif CMU 
        'ces deux situations ne sont pas contrôlées ici
        '1 : tx reduit, sans coordonnées, sans AE, nn patient CMU
        '2 : tx reduit, coordonnées, sans AE,patient CMU
        '3  : tx reduit, sans coordonnées, sans AE,patient non CMU

        'tant que le seuil cmu est inferieur au seuil relatif cmu on ne considère que le cmuc 
        'ce 4 ans c'est à dire jusqu'en 2016 sauf exception

        If dateReference.Year < 2017 Then
            Return "1"

        Else
            ' Select Case True takes the first flag that is true, so order decides ties. A patient
            ' with both choixACS and facfse.ident.topcmu set gets "4", and choixcmusortant gives
            ' "3" even when either of the other two is also set.
            Select Case True
                Case choixcmusortant
                    Return "3"
                Case choixACS
                    Return "4"
                Case facfse.ident.topcmu
                    Return "2"
                Case Else
                    Return "3"

            End Select

        End If

    End Function


    ''' <summary>
    ''' Opens a fresh input zone holding one group 3260 with the act and forfait codes, then
    ''' controls it with C-ForfaitCMU for the reference date. The result is True only for a zero
    ''' return code; no result structures are read.
    ''' </summary>
    Public Function estCompatibleForfaitCMUC(ByRef DateReference As Date, ByVal codeacte As String, ByVal codeforfait As String) As Boolean
        'Cherche si le code acte est autorisé avec un des forfaits autorisés
        Dim Retour As Boolean
        Dim gsv As New GroupeSV
        Dim CodeRetour As Integer
        CodeRetour = FISISV_SRT_CommencerZoneEntree
        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3260
        gsv.AjouterChamp(codeacte)
        gsv.AjouterChamp(codeforfait)
        CodeRetour = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)
        ' The reference date goes out as an 8-character yyyyMMdd string, as in RC9.
        CodeRetour = FISISV_SRT_ControlerDonnees("C-ForfaitCMU", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(CodeRetour, -1, "")
        If CodeRetour = 0 Then
            Retour = True
        Else
            Retour = False
        End If
        Return Retour
    End Function
End Module
End Namespace
