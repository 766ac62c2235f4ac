' Works out a reimbursement rate and a justification code for several coverage rules, writing both
' into the caller's ByRef arguments and returning a Short status. The status is 1 when a rate was
' set and 0 when the rule does not apply. traitt42ter can also return -12 or -7 to reject the
' case. traitt42ter splits the coverage code into a leading digit that gates the request and a
' four-digit suffix that picks the rule. Some suffixes hand off to traitsncf42 or traittgen,
' passing them the module-level wregimpat and wcodcouv. Other rules read shared state in Strfse
' and donfds. Option Compare Text makes every string comparison here case-insensitive, so "o"
' matches "O".
Option Compare Text

Namespace ZenveLio
Partial Module Tauremb

    ''' <summary>
    ''' Returns 1 with a rate, -12 when the ALD flag is missing or invalid for codes 1 to 3, and -7
    ''' for an unknown leading digit or suffix. t42tregimpat is never read. tauxcomt42ter is only
    ''' passed on to traittgen.
    ''' </summary>
    Public Function traitt42ter(ByRef t42tregimpat As Object, ByRef t42ttyps As Object,
                                ByRef t42tcc As String, ByRef t42tald As Object, ByRef t42tacc As Object,
                                ByRef t42tdate As Object, ByRef t42tpresta As Object, ByRef t42tspecia As Object,
                                ByRef tauxt42ter As Object, ByRef tauxcomt42ter As Object, ByRef justt42ter As Object) As Short
        ' Both starting values are overwritten straight away, so they only fix the declared type.
        Dim derniers_2_a_gauche As String = " "
        Dim derniers_4_a_droite As String = "    "
        ' Padding to five digits lets short codes split cleanly. For example, "401" becomes
        ' "00401", giving a leading "0" and a suffix "0401". Longer codes are not cut: "120400"
        ' gives "1" and "0400". t42tcc must not be Nothing, because PadLeft is called on it.
        derniers_2_a_gauche = Microsoft.VisualBasic.Left(t42tcc.PadLeft(5, "0"c), 1)
        derniers_4_a_droite = Microsoft.VisualBasic.Right(t42tcc.PadLeft(5, "0"c), 4)
        Select Case derniers_2_a_gauche
            Case "1", "2", "3"    'régime long
                ' In a late-bound comparison, Nothing equals "", so an unset t42tald is rejected
                ' here too.
                If t42tald = "" Then
                    tauxt42ter = 0
                    justt42ter = 0
                    traitt42ter = -12
                    Exit Function
                Else
                    Select Case t42tald
                        ' "O" gives rate 100 with justification 4 right away, and the suffix is
                        ' never checked.
                        Case "O"
                            tauxt42ter = 100
                            justt42ter = CShort(4)
                            traitt42ter = 1
                            Exit Function
                        ' "N" has an empty body, so control leaves both Selects and goes on to the
                        ' suffix rules, just as for leading digits 0, 4, 5 and 6.
                        Case "N"
                        Case Else
                            tauxt42ter = 0
                            justt42ter = 0
                            traitt42ter = -12
                            Exit Function
                    End Select
                End If
            Case "0", "4", "5", "6"    'tout régime
            ' Any other leading character, such as "7" or a letter, gives -7 with rate and
            ' justification reset to 0.
            Case Else
                tauxt42ter = 0
                justt42ter = 0
                traitt42ter = -7
                Exit Function
        End Select
        Select Case derniers_4_a_droite
            Case "0400"
                ' The codes listed get 100. Any other code is looked up with
                ' donfds.typenomenclature, where "LPP" gives 100 and anything else gives 75. Every
                ' branch sets justification 0.
                Select Case t42tpresta
                    Case "COR", "OPT", "LUN", "VER", "LEN", "PAU", "FEN", "PHA", "SNG", "POC", "ORP", "ORC", "VEH", "CPH", "UPH", "OPR", "PA", "DVO"
                        tauxt42ter = 100
                        justt42ter = CShort(0)
                        traitt42ter = 1
                        Exit Function
                    Case Else
                        Select Case donfds.typenomenclature(t42tpresta)
                            Case "LPP"
                                tauxt42ter = 100
                                justt42ter = CShort(0)
                                traitt42ter = 1
                                Exit Function
                            Case Else
                                tauxt42ter = 75
                                justt42ter = CShort(0)
                                traitt42ter = 1
                                Exit Function
                        End Select
                End Select
            Case "0401"
                ' Strfse.imprime_1032 and then Strfse.speciaprescri100 are checked in turn, and -1
                ' is the numeric True. Either flag gives 100 before the traitsncf42 fallback is
                ' tried.
                If Strfse.imprime_1032 = -1 Then
                    tauxt42ter = 100
                    justt42ter = CShort(0)
                    traitt42ter = 1
                    Exit Function
                Else
                    If Strfse.speciaprescri100 = -1 Then
                        tauxt42ter = 100
                        justt42ter = CShort(0)
                        traitt42ter = 1
                        Exit Function
                    Else
                        ' The status comes from traitsncf42, called with the fixed code "00100".
                        ' This function sets no rate or justification of its own on this path.
                        traitt42ter = traitsncf42("00100", t42ttyps, t42tpresta,
                                                  tauxt42ter, justt42ter)
                        Exit Function

                    End If
                End If
            Case "0402"
                Select Case t42tpresta
                    ' The list is the same as for "0400" with "B" added, so "B" gets 100 here
                    ' instead of going through the nomenclature lookup.
                    Case "COR", "OPT", "LUN", "VER", "LEN", "PAU", "FEN", "PHA", "SNG", "POC", "ORP", "ORC", "VEH", "B", "CPH", "UPH", "OPR", "PA", "DVO"
                        tauxt42ter = 100
                        justt42ter = CShort(0)
                        traitt42ter = 1
                        Exit Function
                    Case Else
                        Select Case donfds.typenomenclature(t42tpresta)
                            Case "LPP"
                                tauxt42ter = 100
                                justt42ter = CShort(0)
                                traitt42ter = 1
                            ' The LPP branch has no Exit of its own but reaches the Exit Function
                            ' after End Select. The outcome therefore matches the other branches.
                            Case Else
                                tauxt42ter = 75
                                justt42ter = CShort(0)
                                traitt42ter = 1
                                Exit Function
                        End Select
                        Exit Function
                End Select
            Case "0403"
                traitt42ter = traitsncf42("00100", t42ttyps, t42tpresta,
                                          tauxt42ter, justt42ter)
                Exit Function
            ' Both suffixes set 100 with justification 5, whatever the prestation.
            Case "0404", "0405"
                traitt42ter = 1
                tauxt42ter = 100
                justt42ter = CShort(5)
                Exit Function
            Case "0406"
                ' Each of these suffixes overwrites the module-level wregimpat with 1 and sets a
                ' fixed wcodcouv, then lets traittgen decide. The pairs are 0406→00102,
                ' 0407→00106, 0408→00105, 0409→00104, 0412→00103 and 0413→00107.
                wregimpat = 1
                wcodcouv = "00102"
                traitt42ter = traittgen(wregimpat,
                                           t42ttyps, wcodcouv,
                                           t42tald, t42tacc, t42tdate, t42tpresta, t42tspecia, tauxt42ter, tauxcomt42ter, justt42ter)

                Exit Function
            Case "0407"
                wregimpat = 1
                wcodcouv = "00106"
                traitt42ter = traittgen(wregimpat,
                                           t42ttyps, wcodcouv,
                                           t42tald, t42tacc, t42tdate, t42tpresta, t42tspecia, tauxt42ter, tauxcomt42ter, justt42ter)

                Exit Function
            Case "0408"
                wregimpat = 1
                wcodcouv = "00105"
                traitt42ter = traittgen(wregimpat,
                                           t42ttyps, wcodcouv,
                                           t42tald, t42tacc, t42tdate, t42tpresta, t42tspecia, tauxt42ter, tauxcomt42ter, justt42ter)

                Exit Function
            Case "0409"
                wregimpat = 1
                wcodcouv = "00104"
                traitt42ter = traittgen(wregimpat,
                                           t42ttyps, wcodcouv,
                                           t42tald, t42tacc, t42tdate, t42tpresta, t42tspecia, tauxt42ter, tauxcomt42ter, justt42ter)

                Exit Function
            Case "0410"
                Select Case t42tpresta
                    ' All three branches use justification 9. The codes listed get 75, "B" gets
                    ' 80, and everything else gets 100. This is the reverse of the 0400 default,
                    ' where unlisted codes drop to 75.
                    Case "AAD", "AAR", "MAC", "MAD", "MX7", "PAN", "PEX", "PH4", "PH7", "PH1"
                        tauxt42ter = 75
                        justt42ter = CShort(9)
                        traitt42ter = 1
                        Exit Function
                    Case "B"
                        tauxt42ter = 80
                        justt42ter = CShort(9)
                        traitt42ter = 1
                        Exit Function
                    Case Else
                        tauxt42ter = 100
                        justt42ter = CShort(9)
                        traitt42ter = 1
                        Exit Function
                End Select
            Case "0411"
                ' Same lists and LPP lookup as "0400", but with justification 5 instead of 0.
                Select Case t42tpresta
                    Case "COR", "OPT", "LUN", "VER", "LEN", "PAU", "FEN", "PHA", "SNG", "POC", "ORP", "ORC", "VEH", "CPH", "UPH", "OPR", "PA", "DVO"
                        tauxt42ter = 100
                        justt42ter = CShort(5)
                        traitt42ter = 1
                        Exit Function
                    Case Else
                        Select Case donfds.typenomenclature(t42tpresta)
                            Case "LPP"
                                tauxt42ter = 100
                                justt42ter = CShort(5)
                                traitt42ter = 1
                                Exit Function
                            Case Else
                                tauxt42ter = 75
                                justt42ter = CShort(5)
                                traitt42ter = 1
                                Exit Function
                        End Select
                End Select
            Case "0412"
                wregimpat = 1
                wcodcouv = "00103"
                traitt42ter = traittgen(wregimpat,
                                           t42ttyps, wcodcouv,
                                           t42tald, t42tacc, t42tdate, t42tpresta, t42tspecia, tauxt42ter, tauxcomt42ter, justt42ter)
                Exit Function
            Case "0413"
                wregimpat = 1
                wcodcouv = "00107"
                traitt42ter = traittgen(wregimpat,
                                           t42ttyps, wcodcouv,
                                           t42tald, t42tacc, t42tdate, t42tpresta, t42tspecia, tauxt42ter, tauxcomt42ter, justt42ter)
                Exit Function
            Case "0414"
                tauxt42ter = 100
                justt42ter = CShort(0)
                traitt42ter = 1
                Exit Function
            Case "0415"
                tauxt42ter = 100
                justt42ter = CShort(5)
                traitt42ter = 1
                Exit Function
            ' An unknown suffix reuses -7, so callers cannot tell it apart from an unknown leading
            ' digit.
            Case Else
                tauxt42ter = 0
                justt42ter = 0
                traitt42ter = -7
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Ignores every parameter except the two ByRef outputs. It gives 100 with justification 0 when
    ''' either accident or maternity flag in Strfse.facfse.ident is "O", and otherwise returns 0
    ''' with the outputs untouched.
    ''' </summary>
    Public Function traitt43(ByRef t43regimpat As Object, ByRef t43typs As Object,
                             ByRef t43cc As Object, ByRef t43dateremb As Object,
                             ByRef t43presta As Object, ByRef tauxt43 As Object,
                             ByRef justt43 As Object) As Short
        ' Or does not short-circuit, so both flags are always read.
        If Strfse.facfse.ident.acctfse = "O" Or
            Strfse.facfse.ident.matfse = "O" Then
            tauxt43 = 100
            justt43 = CShort(0)
            traitt43 = 1
            Exit Function
        Else
            traitt43 = 0
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' The act flag is checked before the treatment flag, so when both are "O" the default
    ''' justification is 1, not 3.
    ''' </summary>
    Public Function traitt45(ByRef t45regimpat As Object, ByRef t45typs As Object,
                             ByRef t45cc As Object, ByRef t45dateremb As Object,
                             ByRef t45presta As Object, ByRef t45actexo As Object,
                             ByRef t45traitexo As Object, ByRef tauxt45 As Object,
                             ByRef justt45 As Object) As Short
        If t45actexo = "O" Then
            tauxt45 = 100
            ' A justification the caller has already set is kept. Only 0, or Nothing, which equals
            ' 0 when late-bound, is replaced with the default.
            If justt45 = 0 Then
                justt45 = CShort(1)
            End If
            traitt45 = 1
            Exit Function
        Else
            If t45traitexo = "O" Then
                tauxt45 = 100
                If justt45 = 0 Then
                    justt45 = CShort(3)
                End If
                traitt45 = 1
                Exit Function
            End If
        End If
        ' Returning 0 leaves both tauxt45 and justt45 as the caller passed them.
        traitt45 = 0
        Exit Function
    End Function

    Public Function traitt46(ByRef t46regimpat As Object, ByRef t46typs As Object, ByRef t46cc As Object,
                             ByRef t46dateremb As Object, ByRef datnaist46 As Object,
                             ByRef t46presta As Object, ByRef t46trentej As Object,
                             ByRef tauxt46 As Object, ByRef justt46 As Object) As Short
        ' Unlike traitt45, this sets justification 3 even when the caller has already set one.
        ' datnaist46 is never read.
        If t46trentej = "O" Then
            tauxt46 = 100
            justt46 = CShort(3)
            traitt46 = 1
            Exit Function
        Else
            traitt46 = 0
            Exit Function
        End If
    End Function

    Public Function traitt5(ByRef t5regimpat As Object, ByRef t5typs As Object, ByRef t5cc As Object,
                            ByRef t5dateremb As Object, ByRef t5presta As Object,
                            ByRef t5actexo As Object, ByRef t5traitexo As Object,
                            ByRef tauxt5 As Object, ByRef justt5 As Object) As Short
        ' Rates follow the same order as traitt45, except that "PH4" gets 35 under either flag. In
        ' that branch a zero justification stays zero and a nonzero one is kept.
        If t5actexo = "O" Then
            Select Case t5presta
                Case "PH4"
                    tauxt5 = 35
                    If justt5 = 0 Then
                        justt5 = CShort(0)
                    End If
                    traitt5 = 1
                    Exit Function
                Case Else
                    tauxt5 = 100
                    ' Defaults to justification 1 under the act flag and 3 under the treatment
                    ' flag, in both cases only when none is set yet.
                    If justt5 = 0 Then
                        justt5 = CShort(1)
                    End If
                    traitt5 = 1
                    Exit Function
            End Select

        Else
            If t5traitexo = "O" Then
                Select Case t5presta
                    Case "PH4"
                        tauxt5 = 35
                        If justt5 = 0 Then
                            justt5 = CShort(0)
                        End If
                        traitt5 = 1
                        Exit Function
                    Case Else
                        tauxt5 = 100
                        If justt5 = 0 Then
                            justt5 = CShort(3)
                        End If

                        traitt5 = 1
                        Exit Function
                End Select
            Else
                ' Neither flag is "O", so the rule does not apply and the outputs are left
                ' unchanged.
                traitt5 = 0
                Exit Function

            End If
        End If
    End Function
End Module
End Namespace
