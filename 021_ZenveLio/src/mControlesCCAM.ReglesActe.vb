' Each function checks one CCAM coding rule through the FISISV service and returns a Boolean
' verdict. Most follow the same sequence: open an input zone, clear the shared gsvmotcle group,
' set its group type, add fields, and submit the zone. They then either ask the service to check a
' named rule, or look up a named table and read the first result structure back into gsvmotcle.
' All of them share the module-level gsvmotcle, so one check fully rebuilds it before the next
' runs. Option Compare Text makes comparisons such as = "O" ignore case, and Option Strict Off
' lets numbers and field strings convert implicitly.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices

Namespace ZenveLio
Partial Module mControlesCCAM


    ''' <summary>
    ''' Asks the service to check rule "C-Executant" against the specialty, act and activity.
    ''' Returns True only when that check returns 0. An act that is blank after trimming returns
    ''' False without calling the service.
    ''' </summary>
    Public Function RC5(ByVal DateReference As Date, ByVal specialite As String, ByVal acte As String, ByVal activite As String) As Boolean
        Dim buffer As String
        ' Pre-sized, matching the 10000 length used by the other checks when they read results;
        ' this function never reads a result structure.
        buffer = Space(10000)
        'spécialite, acte, activite connu à la prestation
        If Len(Trim(acte)) = 0 Then Return False
        Dim res As Integer
        With gsvmotcle
            'Nouvelle prestation
            res = FISISV_SRT_CommencerZoneEntree
            TrapSSVError(res, True, "")
            ' Clears fields left by an earlier check, because gsvmotcle is shared across every
            ' function here.
            gsvmotcle.SupprimerChamps()
            gsvmotcle.TypeDeGroupe = 3220
            gsvmotcle.AjouterChamp(specialite)
            gsvmotcle.AjouterChamp(acte)
            gsvmotcle.AjouterChamp(activite)
            'Complétion de la zone
            res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
            TrapSSVError(res, True, "")
            'Application de la règle
            res = FISISV_SRT_ControlerDonnees("C-Executant", DateReference.ToString("yyyyMMdd"))
            TrapSSVError(res, False, "")
            If res = 0 Then '           Si la règle est appliquée
                Return True
            Else
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Looks up table "CCAM-41" for an act and maps the returned letter to a verdict, using the
    ''' travel code to reject one side. A letter outside N, A, B and C, or a returned group other
    ''' than 3118, gives False.
    ''' </summary>
    Function RC6(ByRef DateReference As Date, ByRef acte As String, ByRef codedeplacement As String) As Boolean
        Dim buffer As String
        buffer = Space(10000)
        Dim res, findernodecamp As Integer
        Dim modifretour As Boolean
        Dim wFilltabAffich As Integer
        Dim wnumfld As Integer
        Dim i As Integer
        Dim wroute As Integer
        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3100
        gsvmotcle.AjouterChamp(acte)
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")
        ' Unlike the rule checks, this is a table lookup, and its answer must be read back with
        ' FISISV_RecupStruct.
        res = FISISV_SRT_ConsulterDonnee("CCAM-41", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(res, True, "")
        ' Reads structure 0 into the 10000-character buffer. Reloading gsvmotcle from it changes
        ' its TypeDeGroupe to whatever the service returned.
        res = FISISV_RecupStruct(0, buffer, 10000)
        gsvmotcle.Buffer = buffer
        If gsvmotcle.TypeDeGroupe = 3118 Then
            ' findernodecamp is never assigned, so it stays at the Integer default 0 and this
            ' reads field 0 of the returned group.
            Select Case gsvmotcle(findernodecamp)
                Case "N" 'Ne correspond pas à un acte dentaire
                    Return False
                Case "A" 'Place valide pour l'acte
                    Return True
                Case "B" '                       A gauche
                    ' With Option Compare Text, "ik" also matches here, so case "B" with that code
                    ' gives False and any other code gives True.
                    If codedeplacement = "IK" Then '        Si déplacement droite
                        Return False
                    End If
                    Return True
                Case "C" '                       A droite
                    If codedeplacement = "ID" Then
                        Return False
                    End If
                    Return True
                ' Case "D" has no body, so it falls through to the final Return False.
                Case "D"
            End Select
        End If
        Return False
    End Function
    ''' <summary>
    ''' Looks up table "CCAM-24" for the act. Returns True only when group 3116 comes back with "O"
    ''' (or "o") in field 0; any other group or value gives False.
    ''' </summary>
    Function RC7(ByRef DateReference As Date, ByRef acte As String) As Boolean '    Acte avec indentification des dents
        Dim buffer As String
        buffer = Space(10000)
        Dim res, findernodecamp As Integer
        Dim modifretour As Boolean
        Dim wFilltabAffich As Integer
        Dim wnumfld As Integer
        Dim i As Integer
        Dim wroute As Integer

        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3100
        gsvmotcle.AjouterChamp(acte)
        'Complétion de la zone d'entrée

        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")
        'Interrogation sur l'acte 
        res = FISISV_SRT_ConsulterDonnee("CCAM-24", DateReference.ToString("yyyyMMdd"))
        Debug.Print("RC7 : ligneacte= " & acte)
        TrapSSVError(res, True, "")
        res = FISISV_RecupStruct(0, buffer, 10000)
        gsvmotcle.Buffer = buffer
        If gsvmotcle.TypeDeGroupe = 3116 Then
            If gsvmotcle(findernodecamp) = "O" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks rule "C-Assurance" for an insurance nature and an act code. A zero result from the
    ''' check means True and anything else means False.
    ''' </summary>
    Public Function RC8(ByRef DateReference As Date, ByRef natureassurance As String, ByRef CodeActe As String) As Boolean
        Dim buffer As String
        buffer = Space(10000)
        Dim res, findernodecamp As Integer
        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3230
        gsvmotcle.AjouterChamp(natureassurance)
        gsvmotcle.AjouterChamp(CodeActe)
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")
        'Application de la règle
        res = FISISV_SRT_ControlerDonnees("C-Assurance", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(res, True, "")
        If res = 0 Then '           Si la règle est appliquée
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Looks up table "TB08-1" for a fund code and returns True only on a 3116 group whose field 0
    ''' equals "O".
    ''' </summary>
    Public Function RC11(ByRef DateReference As Date, ByRef caisse As Short) As Boolean
        Dim buffer As String
        buffer = Space(10000)
        Dim res, findernodecamp As Integer
        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3120
        ' Str puts a leading space before a positive number, so Trim is needed: 12 becomes " 12",
        ' which becomes "12".
        gsvmotcle.AjouterChamp(Trim(Str(caisse)))
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")
        'Application de la règle
        res = FISISV_SRT_ConsulterDonnee("TB08-1", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(res, True, "")
        res = FISISV_RecupStruct(0, buffer, 10000)
        'Recupen gsvmotclé : champ 4
        gsvmotcle.Buffer = buffer
        If gsvmotcle.TypeDeGroupe = 3116 Then
            If gsvmotcle(findernodecamp) = "O" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Looks up table "TB09-1" with two modifiers, and returns True only on a 3116 answer whose
    ''' field 0 is "O".
    ''' </summary>
    Public Function RC12(ByRef DateReference As Date, ByRef mod1 As String, ByRef mod2 As String) As Boolean
        Dim buffer As String
        buffer = Space(10000)
        Dim res, findernodecamp As Integer
        'Instruction du réseau
        'Table autorégie : prestations du mod1 empeche le mod2 et réciproquement
        'Ces instructions servent à savoir si le mod2 est compatible avec le mod1
        'Prestation du mod1
        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3121
        gsvmotcle.AjouterChamp(mod1)
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)

        TrapSSVError(res, True, "")
        'Prestation du mod2
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3121
        gsvmotcle.AjouterChamp(mod2)
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")
        'Reponse regle
        res = FISISV_SRT_ConsulterDonnee("TB09-1", DateReference.ToString("yyyyMMdd"))
        ' If TrapSSVError returns True for this lookup, the function returns False before reading
        ' any result.
        If TrapSSVError(res, False, "") Then Return False
        res = FISISV_RecupStruct(0, buffer, 10000)
        'Recupen gsvmotclé : champ 4
        gsvmotcle.Buffer = buffer
        If gsvmotcle.TypeDeGroupe = 3116 Then
            If gsvmotcle(findernodecamp) = "O" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks rule "C-Age-2" with the birth date, act, activity and phase as four fields of group
    ''' 3250, in that order.
    ''' </summary>
    Public Function RC13(ByRef DateReference As Date, ByRef Datenaissance As String, ByRef CodeActe As String, ByRef cadeactivite As String, ByRef codephase As String) As Boolean
        Dim buffer As String
        buffer = Space(10000)
        Dim res, findernodecamp As Integer
        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3250
        gsvmotcle.AjouterChamp(Datenaissance)
        gsvmotcle.AjouterChamp(CodeActe)
        gsvmotcle.AjouterChamp(cadeactivite)
        gsvmotcle.AjouterChamp(codephase)
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")
        'Application de la règle
        res = FISISV_SRT_ControlerDonnees("C-Age-2", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(res, False, "")
        If res = 0 Then '           Si la règle est appliquée
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Validates the tooth numbers of CCAM line ligneWork with rule "C-Dent". Each tooth the
    ''' service marks "N" is recorded as forcing code 22 on that line. The function still returns
    ''' True whenever the rule call returns 0, even if some teeth are marked "N".
    ''' </summary>
    Public Function RC14(ByRef DateReference As Date, ByRef ligneWork As Integer) As Boolean 'AMO
        Dim buffer As String
        buffer = Space(10000)
        Dim res As Integer
        Dim i As Integer
        Dim gsv As New GroupeSV
        Dim cartechar As String
        ' A line without tooth details is accepted at once, and the service is never called.
        If Trim(facfse.wprestCCAM(ligneWork).wdetaildent) = "" Then
            Return True
        End If
        '    Changement du groupe 20 faux appelde la mère....
        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3300
        gsvmotcle.AjouterChamp("1")
        ' The date field is yyyyMMdd followed by "0000", so 1 February 2024 gives "202402010000".
        gsvmotcle.AjouterChamp(DateReference.ToString("yyyyMMdd") & "0000")
        gsvmotcle.AjouterChamp(facfse.wprestCCAM(ligneWork).wacteCCAM)
        gsvmotcle.AjouterChamp(facfse.wprestCCAM(ligneWork).wactiviteCCAM)
        gsvmotcle.AjouterChamp(facfse.wprestCCAM(ligneWork).wphasetraitementCCAM)
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")
        ' Groupe 2200
        gsvmotcle.SupprimerChamps()
        ' Group 2200 starts with "1", followed by exactly 16 tooth fields, one for each slot of
        ' wdetaildent.
        gsvmotcle.TypeDeGroupe = 2200
        gsvmotcle.AjouterChamp("1")
        For i = 1 To 16
            ' Slot i is the two characters at position (i-1)*3+1, so the text "11 12 " yields "11"
            ' for slot 1 and "12" for slot 2.
            cartechar = Mid(facfse.wprestCCAM(ligneWork).wdetaildent, (i - 1) * 3 + 1, 2)
            If IsNumeric(cartechar) Then
                Dim int As Integer
                Dim str2 As String
                int = CInt(cartechar)
                str2 = int.ToString("00")
                ' A slot that is numeric but zero, such as "00", becomes an empty field, just as a
                ' slot that is not numeric does. " 5" is formatted as "05".
                If str2 <> "00" Then
                    gsvmotcle.AjouterChamp(str2)
                Else
                    gsvmotcle.AjouterChamp("")
                End If
            Else
                gsvmotcle.AjouterChamp("")
            End If
        Next
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        'Application de la règle

        res = FISISV_SRT_AppliquerRegle("C-Dent")
        TrapSSVError(res, False, "")

        If res = 0 Then
            res = FISISV_RecupStruct(0, buffer, 10000)
            'Recup en gsvmotclé : champ 4
            gsv.Buffer = buffer
            For i = 1 To 16 ' Parcours des dents
                ' gsvmotcle still holds the tooth group built above, so the message names the
                ' tooth at the same index as the result field.
                If gsv(i) = "N" Then 'Dent non compatible
                    ''''''  Générer des forçages sur chaque ligne et sur chaque compte rendu
                    AjouterForcage("", ligneWork, 22, "Le numéro de dent " & gsvmotcle(i) & " n'est pas compatible avec l'acte " & facfse.wprestCCAM(ligneWork).wacteCCAM)
                End If
            Next
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Sends every CCAM line, from 1 to wmaxLignCCAM, plus the forced controls of each line, to
    ''' rule "C-Compatibilite". Each returned structure with severity 3 or 4 becomes a forcing on
    ''' its line, and any such forcing makes the result False. The DateReference argument is not
    ''' used; each line carries DatePrestas.
    ''' </summary>
    Public Function RC15RC17(ByRef DateReference As Date, ByRef DatePrestas As Date) As Boolean
        Dim buffer As String
        buffer = Space(10000)
        Dim gsv As New GroupeSV
        Dim res As Integer
        Dim bool As Boolean
        res = FISISV_SRT_CommencerZoneEntree
        Dim compteur As Integer
        Dim i, j As Integer
        Dim clerib As String
        For compteur = 1 To wmaxLignCCAM
            gsv.SupprimerChamps()
            gsv.TypeDeGroupe = 3310
            gsv.AjouterChamp(compteur)
            gsv.AjouterChamp(DatePrestas.ToString("yyyyMMdd") & "0000") 'AMO
            gsv.AjouterChamp(facfse.wprestCCAM(compteur).wacteCCAM)
            gsv.AjouterChamp(facfse.wprestCCAM(compteur).wactiviteCCAM)
            ' The performer identity comes from saisiefse(indc) when it has a number. Otherwise it
            ' falls back to the billing identity and key of situcps(situec).
            If Trim(saisiefse(indc).executantligne.numident) = "" Then
                gsv.AjouterChamp(situcps(situec).Fields(CPS_IDENT_FACTURATION))
                gsv.AjouterChamp(situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION))
            Else
                gsv.AjouterChamp(Trim(saisiefse(indc).executantligne.numident))
                gsv.AjouterChamp(Trim(saisiefse(indc).executantligne.cleident))
            End If

            'Complétion de la zone

            res = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)
            ' Up to 42 controls are scanned per line. Each forced control adds a 3530 group
            ' holding the line number and the control's rule.
            For i = 1 To 42
                If facfse.wprestCCAM(compteur).tControles_Renamed(i).Force Then
                    gsv.SupprimerChamps()
                    gsv.TypeDeGroupe = 3530
                    gsv.AjouterChamp(compteur)
                    gsv.AjouterChamp(facfse.wprestCCAM(compteur).tControles_Renamed(i).Regle)
                    res = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)
                End If
            Next
        Next
        res = FISISV_SRT_AppliquerRegle("C-Compatibilite")
        TrapSSVError(res, False, "")
        If res = 0 Then
            Dim compte As Integer
            Dim ch As String
            bool = True
            compte = 0

            ' Reads result structures by increasing index until the service returns -4 or 3531.
            While res <> -4
                res = FISISV_RecupStruct(compte, buffer, 10000)
                ' A return of 3531 ends the loop at once. A return of -4 skips parsing, and the
                ' While test then stops the loop.
                If res = 3531 Then
                    Exit While
                ElseIf res = -4 Then
                Else
                    gsv.Buffer = buffer
                    ' Field 2 is compared with numbers through implicit conversion. Values 1 and 2
                    ' are ignored; 3 adds forcing 36 and 4 adds forcing 37, both using the field 3
                    ' text on the line given by Val of field 0.
                    Select Case gsv(2)
                        Case 1
                        Case 2
                        Case 3
                            AjouterForcage("", Val(gsv(0)), 36, gsv(3))
                            bool = False
                        Case 4
                            AjouterForcage("", Val(gsv(0)), 37, gsv(3))
                            bool = False
                    End Select
                End If
                compte = compte + 1
            End While
        Else '            Erreur
            ' A non-zero result from applying the rule also gives False, and nothing is read back.
            bool = False
        End If
        Return bool
    End Function
    ''' <summary>
    ''' Looks up table "TB10-2" for a single modifier, and returns True only on a 3116 answer with
    ''' "O" in field 0.
    ''' </summary>
    Public Function RC18(ByRef DateReference As Date, ByRef modificateur As String) As Boolean
        Dim buffer As String
        buffer = Space(10000)
        Dim res, findernodecamp As Integer
        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3121
        gsvmotcle.AjouterChamp(modificateur)
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")

        'Reponse regle
        res = FISISV_SRT_ConsulterDonnee("TB10-2", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(res, True, "")
        res = FISISV_RecupStruct(0, buffer, 10000)
        'Recupen gsvmotclé : champ 4
        gsvmotcle.Buffer = buffer
        If gsvmotcle.TypeDeGroupe = 3116 Then
            If gsvmotcle(findernodecamp) = "O" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Looks up table "CCAM-9" for the act. Returns False only when group 3118 comes back with "2"
    ''' in field 0 and the invoice has exactly one CCAM line; every other case returns True.
    ''' </summary>
    Public Function CC3(ByRef DateReference As Date, ByRef acte As String) As Boolean '    Acte avec indentification des dents
        Dim buffer As String
        buffer = Space(10000)
        Dim res, findernodecamp As Integer
        Dim modifretour As Boolean
        Dim wFilltabAffich As Integer
        Dim wnumfld As Integer
        Dim i As Integer
        Dim wroute As Integer
        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3100
        gsvmotcle.AjouterChamp(acte)
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")
        res = FISISV_SRT_ConsulterDonnee("CCAM-9", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(res, True, "")
        res = FISISV_RecupStruct(0, buffer, 10000)
        gsvmotcle.Buffer = buffer

        If gsvmotcle.TypeDeGroupe = 3118 Then
            ' And evaluates both sides, and wmaxLignCCAM = 1 means the act is the only CCAM line.
            If gsvmotcle(0) = "2" And wmaxLignCCAM = 1 Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function

    '    devient un controle CC5 en position 1000
    Public Function CC5(ByRef DateReference As Object, ByRef acte As String, ByRef activite As String, ByRef phasetraitement As String, ByRef nombredentmini As Integer) As Boolean
        ' Looks up table "CCAM-43a" and reports the minimum tooth count through nombredentmini. A
        ' failed lookup returns True with a count of 0. A 3116 answer of "O" followed by a 3111
        ' structure returns True with that count. Any other answer returns False.
        Dim buffer As String
        Dim i As Integer
        Dim res, findernodecamp As Integer
        CC5 = False
        buffer = Space(10000)
        res = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(res, True, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3102
        gsvmotcle.AjouterChamp(acte)
        gsvmotcle.AjouterChamp(activite)
        gsvmotcle.AjouterChamp(phasetraitement)
        'Complétion de la zone
        res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(res, True, "")
        'Application de la règle
        res = FISISV_SRT_ConsulterDonnee("CCAM-43a", Format(DateReference, "yyyyMMdd"))
        TrapSSVError(res, False, "")
        If res = 0 Then
            res = FISISV_RecupStruct(0, buffer, 10000)
            gsvmotcle.Buffer = buffer
            'acte cotable ?
            If gsvmotcle.TypeDeGroupe = 3116 Then
                If gsvmotcle.Item(findernodecamp) = "O" Then
                    ' The count is in the second result structure, index 1, and is read only after
                    ' the first one says "O".
                    res = FISISV_RecupStruct(1, buffer, 10000)
                    gsvmotcle.Buffer = buffer
                    'ok, type de groupe de retour pour vous
                    If gsvmotcle.TypeDeGroupe = 3111 Then
                        ' The field string converts to Integer implicitly. If the second structure
                        ' is not group 3111, the result stays False and nombredentmini keeps its
                        ' incoming value.
                        nombredentmini = gsvmotcle.Item(findernodecamp)
                        CC5 = True
                    End If
                Else
                    nombredentmini = 0
                    CC5 = False
                End If
            Else
                'cette acte ne me concerne pas : vous avez indiqué qu'il est non cotable
                nombredentmini = 0
                CC5 = False
            End If
            'reponse positive
        Else
            ' A non-zero lookup result is treated as a pass, not as a failure.
            nombredentmini = 0
            CC5 = True
        End If
    End Function

End Module
End Namespace
