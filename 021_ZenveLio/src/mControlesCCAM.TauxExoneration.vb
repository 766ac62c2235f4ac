' Runs exoneration rules on CCAM acts through the FISISV rule engine and writes the results back
' to the billed lines. Each function follows the same order: it opens an input zone, pushes groups
' built in the shared gsvmotcle buffer (set the group type, append fields, then complete the
' zone), applies a named rule, and reads output structures back by index. TC2TC3 checks a single
' act and returns the rate and justification by reference. TC4TC5 sends every CCAM act of the
' entry grid and updates the rates and justification codes in facfse.prest. Option Compare Text
' makes the string comparisons below case-insensitive.
Option Compare Text
Imports Teleservices.Fisisv32
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.structures_publiques_cps
Imports Teleservices.fonctionsCommunes
Namespace ZenveLio
Partial Module mControlesCCAM

    ''' <summary>
    ''' Returns True only when rule C-ExoActe succeeds and output structure 0 is a 3431 group with a
    ''' non-empty first field. Only then are otaux and ojust overwritten; otherwise they keep the
    ''' caller's values.
    ''' </summary>
    Function TC2TC3(ByRef ligneacte As Integer, ByRef codeconvention As String, ByRef dateacte As Object, ByRef presta As String, ByRef prestaCCAM As Boolean, ByRef baseremb As Double, ByRef baserembhorsforfait As Double, ByRef baserembthAMO As Double, ByRef otaux As Short, ByRef ojust As String) As Boolean
        Dim AppliquerRegle As Boolean
        Dim i, x, j, n, r, s, t, v As Integer
        Dim otempstr1 As String
        Dim otempstru1 As String
        Dim validtc2 As Boolean


        ' Preallocated to the 10000-character size that FISISV_RecupStruct is told it may fill.
        otempstr1 = Space(10000)
        x = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(x, -1, "")
        gsvmotcle.SupprimerChamps()
        ' Group 3400 carries the convention code and the executing fund, and it always opens the
        ' zone before any act group.
        gsvmotcle.TypeDeGroupe = 3400
        gsvmotcle.AjouterChamp(codeconvention)
        gsvmotcle.AjouterChamp(CaisseExecutant)
        x = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(x, -1, "")

        ' For a non-CCAM act, only group 3400 is in the zone when the rule is applied.
        If prestaCCAM Then
            gsvmotcle.SupprimerChamps()
            gsvmotcle.TypeDeGroupe = 3440
            gsvmotcle.AjouterChamp(ligneacte)
            ' Sends the date as yyyyMMdd followed by four zeros for the time. CDate throws if
            ' dateacte cannot be converted.
            gsvmotcle.AjouterChamp(CDate(dateacte).ToString("yyyyMMdd") & "0000")
            gsvmotcle.AjouterChamp(presta)
            ' The newborn flag takes precedence: if both flags are set, only "N" is sent.
            If facfse.ident.acteNouveaune Then
                gsvmotcle.AjouterChamp("N")
            ElseIf facfse.ident.acteExoneranThorsfact Then
                gsvmotcle.AjouterChamp("E")
            Else
                gsvmotcle.AjouterChamp("")
            End If
            x = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        End If
        If prestaCCAM Then
            gsvmotcle.SupprimerChamps()
            gsvmotcle.TypeDeGroupe = 3421
            gsvmotcle.AjouterChamp(ligneacte)
            ' Amounts are sent in cents, so 28.90 becomes 2890. CInt rounds to the nearest integer
            ' and throws on values beyond the Integer range.
            gsvmotcle.AjouterChamp(CInt(baseremb * 100))
            gsvmotcle.AjouterChamp(CInt(baserembhorsforfait * 100))
            gsvmotcle.AjouterChamp(CInt(baserembthAMO * 100))
            x = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        End If
        'controle

        otempstru1 = "C-ExoActe"
        x = FISISV_SRT_AppliquerRegle(otempstru1)
        TrapSSVError(x, 0, "")
        validtc2 = False
        If x = 0 Then
            ' Structure 0 is read for the 3431 rate and justification, and structure 1 for the
            ' 3441 flag. Groups of any other type are ignored.
            x = FISISV_RecupStruct(0, otempstr1, 10000)
            gsvmotcle.Buffer = otempstr1
            Select Case gsvmotcle.TypeDeGroupe
                Case 3431
                    If gsvmotcle.Champ(1) <> "" Then
                        ' The text field is converted implicitly to Short, so a non-numeric value
                        ' would throw.
                        otaux = gsvmotcle.Champ(1)
                        ojust = gsvmotcle.Champ(2)
                        validtc2 = True
                    End If
            End Select
            x = FISISV_RecupStruct(1, otempstr1, 10000)
            gsvmotcle.Buffer = otempstr1
            Select Case gsvmotcle.TypeDeGroupe
                Case 3441
                    ' The flag is stored on the line whether or not validtc2 was set.
                    facfse.prest(ligneacte).topexofacture = gsvmotcle.Champ(1)
            End Select
        End If
        TC2TC3 = validtc2

    End Function
    ''' <summary>
    ''' Returns True when no CCAM act was sent or when rule C-exofacture succeeded, and False when
    ''' the rule failed.
    ''' </summary>
    Function TC4TC5(ByRef codeconvention As String) As Boolean
        Dim AppliquerRegle As Boolean
        Dim i, x, j, k, n, r, s, t, v As Integer
        Dim otempstr1 As String
        Dim otempstru1 As String
        Dim validtc4 As Boolean


        otempstr1 = Space(10000)
        x = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(x, -1, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3400
        gsvmotcle.AjouterChamp(codeconvention)
        gsvmotcle.AjouterChamp(CaisseExecutant)
        x = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(x, -1, "")
        n = 0

        r = 0
        s = 0
        t = 0
        v = 0
        i = 0
        ' Scans the entry grid up to the first entry with an empty date. Entries without a service
        ' code are skipped.
        For j = 0 To MAX_LIGNES
            If saisiefse(j).datesaisie = "" Then Exit For
            If saisiefse(j).prestasaisie <> "" And saisiefse(j).datesaisie <> "" Then


                For k = 0 To MAX_LIGNES
                    ' If benec or situec is not positive, no act is sent at all: n stays 0 and the
                    ' function returns True.
                    If benec > 0 And situec > 0 Then
                        ' prestfac lists the facfse.prest indices billed for this entry, and a 0
                        ' ends the list.
                        If saisiefse(j).prestfac(k) = 0 Then Exit For

                        If facfse.prest(CInt(saisiefse(j).prestfac(k))).prestaCCAM Then
                            n = n + 1
                            gsvmotcle.SupprimerChamps()
                            gsvmotcle.TypeDeGroupe = 3450
                            ' The line index is padded to four digits (7 becomes "0007"). It is
                            ' the shared key of groups 3450, 3421, 3431 and 3441, and it is read
                            ' back through Val(Champ(0)).
                            gsvmotcle.AjouterChamp(saisiefse(j).prestfac(k).ToString("0000"))
                            gsvmotcle.AjouterChamp(CDate(saisiefse(j).datesaisie).ToString("yyyyMMdd") & "0000")
                            gsvmotcle.AjouterChamp(facfse.prest(saisiefse(j).prestfac(k)).presta_Renamed)
                            x = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
                            i = i + 1
                            gsvmotcle.SupprimerChamps()
                            gsvmotcle.TypeDeGroupe = 3421
                            gsvmotcle.AjouterChamp(saisiefse(j).prestfac(k).ToString("0000"))
                            gsvmotcle.AjouterChamp(CInt(facfse.prest(CInt(saisiefse(j).prestfac(k))).baseremb * 100))
                            gsvmotcle.AjouterChamp(CInt(facfse.prest(CInt(saisiefse(j).prestfac(k))).baserembhorsforfait * 100))
                            gsvmotcle.AjouterChamp(CInt(facfse.prest(CInt(saisiefse(j).prestfac(k))).baserembthAMO * 100))
                            x = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)


                            gsvmotcle.SupprimerChamps()
                            gsvmotcle.TypeDeGroupe = 3431
                            gsvmotcle.AjouterChamp(saisiefse(j).prestfac(k).ToString("0000"))
                            ' For regime 10, the rate goes through enlevetauxCRPCEN before it is
                            ' sent, and ajoutetauxCRPCEN is applied again when it is read back.
                            If Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) = 10 Then
                                gsvmotcle.AjouterChamp(enlevetauxCRPCEN(facfse.prest(CInt(saisiefse(j).prestfac(k))).tauxremb, Trim(facfse.prest(CInt(saisiefse(j).prestfac(k))).regroupementCCAM)))

                            Else

                                gsvmotcle.AjouterChamp(facfse.prest(CInt(saisiefse(j).prestfac(k))).tauxremb)
                            End If
                            gsvmotcle.AjouterChamp(zerosivide(facfse.prest(CInt(saisiefse(j).prestfac(k))).codjustifCCAM))
                            x = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)

                            gsvmotcle.SupprimerChamps()
                            gsvmotcle.TypeDeGroupe = 3441
                            gsvmotcle.AjouterChamp(saisiefse(j).prestfac(k).ToString("0000"))

                            ' An empty exoneration flag (after videsichrz and Trim) is sent as
                            ' "N".
                            If Trim(videsichrz(facfse.prest(CInt(saisiefse(j).prestfac(k))).topexofacture)) = "" Then

                                gsvmotcle.AjouterChamp("N")
                            Else

                                gsvmotcle.AjouterChamp(Trim(videsichrz(facfse.prest(CInt(saisiefse(j).prestfac(k))).topexofacture)))
                            End If
                            x = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)


                        End If
                    End If

                Next
            End If
        Next
        ' The rule is applied only when at least one CCAM act was sent.
        If n > 0 Then
            otempstru1 = "C-exofacture"
            x = FISISV_SRT_AppliquerRegle(otempstru1)
            TrapSSVError(x, 0, "")

            If x = 0 Then
                ' r and t are never changed from 0, so this reads n+1 structures: with three CCAM
                ' acts, indices 0 to 3. Only 3431 groups update the lines.
                For j = 1 To n + r + t + 1
                    x = FISISV_RecupStruct((j - 1), otempstr1, 10000)
                    gsvmotcle.Buffer = otempstr1
                    Select Case gsvmotcle.TypeDeGroupe
                        Case 3431
                            ' A line whose donneeforcee(0) is set keeps its own rate and
                            ' justification.
                            If Not facfse.prest(Val(gsvmotcle.Champ(0))).donneeforcee(0) Then
                                facfse.prest(Val(gsvmotcle.Champ(0))).codjustifCCAM = gsvmotcle.Champ(2)
                                facfse.prest(Val(gsvmotcle.Champ(0))).tauxremb = gsvmotcle.Champ(1)
                                If Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) = 10 Then

                                    facfse.prest(Val(gsvmotcle.Champ(0))).tauxremb = ajoutetauxCRPCEN(facfse.prest(Val(gsvmotcle.Champ(0))).tauxremb, Trim(facfse.prest(Val(gsvmotcle.Champ(0))).regroupementCCAM))
                                End If
                            End If
                    End Select
                Next
                TC4TC5 = True

            Else
                TC4TC5 = False
            End If
        Else

            ' With nothing to check, the function reports success.
            TC4TC5 = True
        End If

    End Function
End Module
End Namespace
