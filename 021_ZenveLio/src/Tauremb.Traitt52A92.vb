' Reimbursement-rate routines take a care code, an ALD flag, a prestation code and a specialty,
' and fill the ByRef rate, complementary-rate and justification arguments. Each returns a status:
' 1 when a rate is decided, 0 when the routine leaves the decision to the caller, and -7, -8 or
' -12 for a code, prestation or ALD flag it does not handle. The traitt52 variants split the care
' code and then do one of three things: force 100 percent for ALD, ask traitt7 for a table rate,
' or rebuild a code and pass it to traitt2. traitt7 and traitsncf42 read prestadiv through bdd
' into snapbase7, which is not declared locally, so each call replaces the previous recordset.
' Option Compare Text makes the string comparisons and string Select Case tests in this file
' case-insensitive.
Option Compare Text

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports DAO
Imports FISDEF
Imports Fisigrille
Imports Teleservices
Imports Microsoft.Win32
Namespace ZenveLio
Partial Module Tauremb

    ''' <summary>
    ''' The padded copy of t52cc is used only to extract codelibt52. The nested 0550 match and the
    ''' code rebuilds below use t52cc as given. The result starts at 0, so a code whose last four
    ''' characters are 0550 but that is not 00550, 10550, 20550 or 30550 (for example 40550 or 550)
    ''' returns 0 and leaves the rate untouched.
    ''' </summary>
    Function traitt52(ByRef t52regimpat As Object, ByRef t52typs As Object, ByRef t52cc As String, ByRef t52ald As Object, ByRef t52acc As Object, ByRef t52date As Object, ByRef t52presta As Object, ByRef t52specia As Object, ByRef tauxt52 As Object, ByRef tauxcomt52 As Object, ByRef justt52 As Object) As Short
        Dim famt52 As String = " "
        Dim codelibt52 As String = Space(4)

        traitt52 = 0
        ' For t52cc = "550", the padded value is "00550", so famt52 is "0" and codelibt52 is
        ' "0550".
        famt52 = Left(t52cc.PadLeft(5, "0"), 1)
        codelibt52 = Right(t52cc.PadLeft(5, "0"), 4)
        Dim cct52 As String
        Dim sql As String
        ' Cases are tried in order, so 0500 and 0100 are caught here before the Is < "0550" range
        ' below, which they would also satisfy.
        Select Case codelibt52
            Case "0500", "0100"          ' HOSPITALISATIONS
                If t52ald = "O" Then    ' programme ALD date acc <> date prestation / pas de reference à la date de prestation
                    tauxt52 = 100
                    justt52 = 4S
                    traitt52 = 1
                Else

                    ' Regime 1 is passed, so traitt7 takes its non-10 branch. It reads trtheorRGA,
                    ' or returns 70 for IFA with type R.
                    traitt52 = traitt7(1, t52typs, t52date, t52presta, tauxt52, justt52)
                End If

            Case "0550"
                Select Case t52cc
                    Case "00550"    ' SSR CSR
                        ' The specialty must exist with ouvRATP true. Str writes the number into
                        ' the SQL text with a leading space for non-negative values.
                        sql = "select * from specialites where code= " & Str(t52specia) & " and ouvRATP = true"

                        snapRATP = bdd.OpenRecordset(sql, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                        ' EOF and BOF both true means the snapshot is empty. Any matching row lets
                        ' traitt7 decide the rate.
                        If Not (snapRATP.EOF And snapRATP.BOF) Then
                            traitt52 = traitt7(1, t52typs, t52date, t52presta, tauxt52, justt52)
                        Else
                            ' With no qualifying specialty, the rate is -1 and the justification
                            ' 0, but the status is still 1. The caller must read the rate, not the
                            ' status, to see this outcome.
                            tauxt52 = -1
                            justt52 = 0S
                            traitt52 = 1

                        End If
                    Case "10550", "20550", "30550"   ' soins aux VA et SPA fse  obligatoire pour et afficher rejet si on a pas spécialité RATP  avec choix du tx ou ALD
                        ' For these three codes the ALD flag is checked first, so ALD wins over
                        ' the specialty lookup.
                        If t52ald = "O" Then    ' programme ALD date acc <> date prestation / pas de referance à la date de prestation

                            tauxt52 = 100
                            justt52 = 4S
                            traitt52 = 1
                        Else

                            sql = "select * from specialites where code= " & Str(t52specia) & " and ouvRATP = true"

                            snapRATP = bdd.OpenRecordset(sql, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                            If Not (snapRATP.EOF And snapRATP.BOF) Then
                                traitt52 = traitt7(1, t52typs, t52date, t52presta, tauxt52, justt52)
                            Else
                                tauxt52 = -1
                                justt52 = 0S
                                traitt52 = 1
                            End If
                        End If
                End Select


            ' Other codes sorting below 0550 are rebuilt from the first two characters, then "1",
            ' then the last two. For example, 10320 becomes 10120. The rebuilt code goes to
            ' traitt2 with regime 1.
            Case Is < "0550"
                cct52 = Left(t52cc, 2) & "1" & Right(t52cc, 2)
                traitt52 = traitt2(1, t52typs, cct52, t52ald, t52acc, t52date, t52presta, t52specia, tauxt52, tauxcomt52, justt52)
            ' Above 0550, the rebuild keeps the first two characters, then "10", then the last
            ' character. For example, 10721 becomes 10101.
            Case Is > "0550"
                cct52 = Left(t52cc, 2) & "10" & Right(t52cc, 1)
                traitt52 = traitt2(1, t52typs, cct52, t52ald, t52acc, t52date, t52presta, t52specia, tauxt52, tauxcomt52, justt52)
        End Select


    End Function

    ''' <summary>
    ''' Routes like traitt52 with two differences. First, only 0500 counts as hospitalisation, so
    ''' 0100 falls into the below-0550 range, where 10100 rebuilds to 10100 itself. Second, the
    ''' specialty test reads Strfse.speciaprescriRATP instead of querying specialites. CShort needs
    ''' digit characters, and the first two must be 32 or less. Anything else raises a conversion or
    ''' overflow exception.
    ''' </summary>
    Function traitt52bis(ByRef t52bregimpat As Object, ByRef t52btyps As Object, ByRef t52bcc As String, ByRef t52bald As Object, ByRef t52bacc As Object, ByRef t52bdate As Object, ByRef t52bpresta As Object, ByRef t52bspecia As Object, ByRef tauxt52bis As Object, ByRef tauxcomt52bis As Object, ByRef justt52bis As Object) As Short
        Dim famt52bis As String = " "
        Dim codelibt52bis As String = Space(4)

        traitt52bis = 0
        famt52bis = Left(t52bcc.PadLeft(5, "0"), 1)
        codelibt52bis = Right(t52bcc.PadLeft(5, "0"), 4)
        Dim rangt52bis As Short
        Select Case codelibt52bis
            Case "0500"      ' HOSPITALISATIONS

                If t52bald = "O" Then    ' programme ALD date acc <> date prestation / pas de reference a la date de prestation

                    tauxt52bis = 100
                    justt52bis = 4S
                    traitt52bis = 1
                Else

                    ' Regime 1 again sends traitt7 down its non-10 branch.
                    traitt52bis = traitt7(1, t52btyps, t52bdate, t52bpresta, tauxt52bis, justt52bis)
                End If

            Case "0550"
                Select Case t52bcc
                    Case "00550"    ' SSR CSR
                        ' A true flag sends 00550 to traitt7. A false flag gives the -1 rate with
                        ' status 1, as in traitt52.
                        If Strfse.speciaprescriRATP Then
                            traitt52bis = traitt7(1, t52btyps, t52bdate, t52bpresta, tauxt52bis, justt52bis)
                        Else
                            tauxt52bis = -1
                            justt52bis = 0S
                            traitt52bis = 1
                        End If
                    Case "10550", "20550", "30550"   ' soins aux VA et SPA fse  obligatoire pour et afficher rejet si on a pas spécialité RATP  avec choix du tx ou ALD
                        ' ALD "O" takes precedence over the specialty flag for these codes.
                        If t52bald = "O" Then    ' programme ALD date acc <> date prestation / pas de referance à la date de prestation

                            tauxt52bis = 100
                            justt52bis = 4S
                            traitt52bis = 1
                        Else
                            If Strfse.speciaprescriRATP Then
                                rangt52bis = CShort((Left(t52bcc, 2) + "100"))
                                traitt52bis = traitt7(1, t52btyps, t52bdate, t52bpresta, tauxt52bis, justt52bis)
                            Else
                                tauxt52bis = -1
                                justt52bis = 0S
                                traitt52bis = 1
                            End If
                        End If
                End Select


            Case Is < "0550"
                ' For example, 20300 becomes the number 20100, which is passed to traitt2 in place
                ' of the code string.
                rangt52bis = CShort(Left(t52bcc, 2) + "1" + Right(t52bcc, 2))
                traitt52bis = traitt2(1, t52btyps, rangt52bis, t52bald, t52bacc, t52bdate, t52bpresta, t52bspecia, tauxt52bis, tauxcomt52bis, justt52bis)
            Case Is > "0550"
                ' For example, 10600 becomes 10100. 32607 would become 32107, still within Short
                ' range.
                rangt52bis = CShort(Left(t52bcc, 2) + "10" + Right(t52bcc, 1))
                traitt52bis = traitt2(1, t52btyps, rangt52bis, t52bald, t52bacc, t52bdate, t52bpresta, t52bspecia, tauxt52bis, tauxcomt52bis, justt52bis)
        End Select

    End Function

    ''' <summary>
    ''' Behaves like traitt52bis, including the Strfse.speciaprescriRATP test and the Short
    ''' conversion limits. Here the result is cleared after the code is split, and nothing reads it
    ''' in between.
    ''' </summary>
    Function traitt52ter(ByRef t52tregimpat As Object, ByRef t52ttyps As Object, ByRef t52tcc As String, ByRef t52tald As Object, ByRef t52tacc As Object, ByRef t52tdate As Object, ByRef t52tpresta As Object, ByRef t52tspecia As Object, ByRef tauxt52ter As Object, ByRef tauxcomt52ter As Object, ByRef justt52ter As Object) As Short
        Dim famt52ter As String = " "
        Dim codelibt52ter As String = Space(4)

        famt52ter = Left(t52tcc.PadLeft(5, "0"), 1)
        codelibt52ter = Right(t52tcc.PadLeft(5, "0"), 4)
        traitt52ter = 0
        Dim rangt52ter As Short
        Select Case codelibt52ter
            Case "0500"  ' HOSPITALISATIONS

                If t52tald = "O" Then    ' programme ALD date acc <> date prestation / pas de referance à la date de prestation

                    tauxt52ter = 100
                    justt52ter = 4S
                    traitt52ter = 1
                Else

                    traitt52ter = traitt7(1, t52ttyps, t52tdate, t52tpresta, tauxt52ter, justt52ter)
                End If

            Case "0550"
                Select Case t52tcc
                    Case "00550"    ' SSR CSR
                        If Strfse.speciaprescriRATP Then
                            traitt52ter = traitt7(1, t52ttyps, t52tdate, t52tpresta, tauxt52ter, justt52ter)
                        Else
                            tauxt52ter = -1
                            justt52ter = 0S
                            traitt52ter = 1
                        End If
                    Case "10550", "20550", "30550"   ' soins aux VA et SPA fse  obligatoire pour et afficher rejet si on a pas spécialité RATP  avec choix du tx ou ALD
                        If t52tald = "O" Then    ' programme ALD date acc <> date prestation / pas de referance à la date de prestation

                            tauxt52ter = 100
                            justt52ter = 4S
                            traitt52ter = 1
                        Else
                            If Strfse.speciaprescriRATP Then
                                rangt52ter = CShort((Left(t52tcc, 2) + "100"))
                                traitt52ter = traitt7(1, t52ttyps, t52tdate, t52tpresta, tauxt52ter, justt52ter)
                            Else
                                tauxt52ter = -1
                                justt52ter = 0S
                                traitt52ter = 1
                            End If
                        End If
                End Select

            Case Is < "0550"
                rangt52ter = CShort((Left(t52tcc, 2) + "1" + Right(t52tcc, 2)))
                traitt52ter = traitt2(1, t52ttyps, rangt52ter, t52tald, t52tacc, t52tdate, t52tpresta, t52tspecia, tauxt52ter, tauxcomt52ter, justt52ter)
            Case Is > "0550"
                rangt52ter = CShort((Left(t52tcc, 2) + "10" + Right(t52tcc, 1)))
                traitt52ter = traitt2(1, t52ttyps, rangt52ter, t52tald, t52tacc, t52tdate, t52tpresta, t52tspecia, tauxt52ter, tauxcomt52ter, justt52ter)
        End Select
    End Function
    ' desormais 55 avec et 7 
    Function traitt55(ByRef t55regimpat, ByRef t55typs, ByRef t55cc, ByRef t55dateremb, ByRef t55presta, ByRef t55actexo, ByRef t55traitexo, ByRef tauxt55, ByRef justt55) As Short
        ' Forces 100 percent when t55actexo is "O", with the justification defaulting to 1.
        ' Failing that, it forces 100 percent when t55traitexo is "O", with the justification
        ' defaulting to 3. The act test is checked first and wins. All parameters are untyped, so
        ' comparisons are late-bound.
        If t55actexo = "O" Then
            tauxt55 = 100
            ' An existing non-zero justification is kept; only a 0 is replaced.
            If justt55 = 0 Then justt55 = 1S
            traitt55 = 1
        Else
            If t55traitexo = "O" Then   'liées au transports date droit cf traitt3
                tauxt55 = 100
                If justt55 = 0 Then justt55 = 3S
                traitt55 = 1
            Else
                traitt55 = 0                                      ' je garde le taux calculé 
            End If

        End If
    End Function

    ''' <summary>
    ''' Applies only when t6trentej is "O" and the current invoice's actes_en_serie is true. And
    ''' does not short-circuit, so Strfse.facfse.ident is read even when the flag is not "O".
    ''' Otherwise the status is 0 and nothing is changed.
    ''' </summary>
    Function traitt6(ByRef t6regimpat, ByRef t6typs, ByRef t6cc, ByRef t6dateremb, ByRef t6datnais, ByRef t6presta, ByRef t6trentej, ByRef tauxt6, ByRef justt6) As Short
        If t6trentej = "O" And Strfse.facfse.ident.actes_en_serie Then
            ' PH4 gets 35 percent and every other prestation 100 percent, both with justification
            ' 3.
            Select Case t6presta
                Case "PH4"  'OMPH18b
                    tauxt6 = 35
                    justt6 = 3S
                    traitt6 = 1
                Case Else
                    tauxt6 = 100
                    justt6 = 3S
                    traitt6 = 1
            End Select

        Else
            traitt6 = 0
        End If
    End Function

    Function traitt7(ByRef t7regimpat, ByRef t7typs, ByRef t7dateremb, ByRef t7presta, ByRef tauxt7, ByRef justt7) As Short
        ' Looks up the trimmed prestation code. Single quotes are doubled so the value stays
        ' inside the SQL literal.
        Dim sql As String = "select * from prestadiv where codeprestation= '" & Replace(Trim(t7presta), "'", "''") & "'"
        snapbase7 = bdd.OpenRecordset(sql, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' A missing prestation gives rate 0, justification 0 and status -8.
        If snapbase7.EOF And snapbase7.BOF Then
            tauxt7 = 0
            justt7 = 0
            traitt7 = -8
        Else
            ' Only the first matching row supplies the rate.
            snapbase7.MoveFirst()


            ' Regime 10 reads trtheorCRPCEN. Every other regime, including the 1 passed by all the
            ' traitt52 variants, reads trtheorRGA unless the IFA rule applies.
            Select Case t7regimpat
                Case 10 ' règlement C.predial
                    tauxt7 = snapbase7.Fields("trtheorCRPCEN").Value
                    justt7 = 0S
                    traitt7 = 1
                Case Else ' donc RGA -tunisiens etc..
                    ' Trim and Option Compare Text let " ifa " match as well.
                    If Trim(t7presta) = "IFA" And t7typs = "R" Then
                        tauxt7 = 70
                        justt7 = 0S
                    Else
                        tauxt7 = snapbase7.Fields("trtheorRGA").Value
                        justt7 = 0S
                    End If

                    traitt7 = 1
            End Select
        End If
    End Function

    ''' <summary>
    ''' Uses the same prestadiv lookup and -8 on a missing row as traitt7. It always reads
    ''' trtheorRGA whatever the regime, and it overwrites the same snapbase7 recordset.
    ''' </summary>
    Function traitsncf42(ByRef regimpat, ByRef ts42typs, ByRef ts42presta, ByRef tauxts42, ByRef justts42) As Short
        Dim sql As String = "select * from prestadiv where codeprestation= '" & Replace(Trim(ts42presta), "'", "''") & "'"
        snapbase7 = bdd.OpenRecordset(sql, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If snapbase7.EOF And snapbase7.BOF Then
            tauxts42 = 0
            justts42 = 0
            traitsncf42 = -8
        Else
            snapbase7.MoveFirst()

            tauxts42 = snapbase7.Fields("trtheorRGA").Value
            justts42 = 0S
            traitsncf42 = 1
        End If

    End Function

    ''' <summary>
    ''' Works in two stages: the family digit first, then the last four characters. For families 1
    ''' to 3, an empty or unrecognised ALD flag gives -12, and "O" gives 100 percent with
    ''' justification 4 immediately. Only "N" and family 0 go on to the code stage. Any other family
    ''' returns -7.
    ''' </summary>
    Public Function traitt92(ByRef t92regimpat As Object, ByRef t92typs As Object, ByRef t92cc As String, ByRef t92ald As Object, ByRef t92acc As Object, ByRef t92date As Object, ByRef t92presta As Object, ByRef t92specia As Object, ByRef tauxt92 As Object, ByRef tauxcomt92 As Object, ByRef justt92 As Object) As Short
        Dim famt92 As String = " "
        Dim codelibt92 As String = Space(4)

        famt92 = Left(t92cc.PadLeft(5, "0"), 1)
        codelibt92 = Right(t92cc.PadLeft(5, "0"), 4)
        ' Cleared first, so every exit that does not set the complementary rate leaves it at 0.
        tauxcomt92 = 0

        Select Case famt92
            Case "1", "2", "3"
                If t92ald = "" Then
                    tauxt92 = 0
                    justt92 = 0

                    Return -12
                End If

                Select Case t92ald

                    Case "O"
                        tauxt92 = 100
                        justt92 = 4S
                        Return 1
                    ' "N" leaves this Select with nothing set, so the code stage decides the rate.
                    Case "N"

                    Case Else
                        tauxt92 = 0
                        justt92 = 0
                        Return -12

                End Select
            ' Family 0 goes straight to the code stage without looking at the ALD flag.
            Case "0"

            Case Else
                tauxt92 = 0
                justt92 = 0
                Return -7
        End Select

        Select Case codelibt92
            Case "0900"     ' CRF et entra?nement
                ' The specialty is converted with Val, so non-numeric text becomes 0, then CShort.
                ' It is tested against speciaT20X set 4, then set 3, else neither. The first match
                ' picks the branch. In every branch, a prestaT21X match gives 100/0 and HN gives
                ' -1. Every other split sums to 100: 75/25 or 65/35.
                If speciaT20X(4, CShort(Val(t92specia))) Then
                    If prestaT21X(5, Trim(t92presta)) Then
                        tauxt92 = 100
                        tauxcomt92 = 0
                        justt92 = 0S
                        Return 1
                    ElseIf prestaT21X(6, Trim(t92presta)) Then
                        tauxt92 = 75
                        tauxcomt92 = 25
                        justt92 = 0S
                        Return 1
                    Else

                        ' Unlike the table checks, this compares t92presta without Trim.
                        If t92presta = "HN" Then
                            tauxt92 = -1
                            tauxcomt92 = 0
                            justt92 = 0S
                            Return 1
                        Else
                            tauxt92 = 65
                            tauxcomt92 = 35
                            justt92 = 0S
                            Return 1
                        End If
                    End If
                ElseIf speciaT20X(3, CShort(Val(t92specia))) Then
                    If prestaT21X(4, Trim(t92presta)) Then
                        tauxt92 = 100
                        tauxcomt92 = 0
                        justt92 = 0S
                        Return 1
                    Else
                        If t92presta = "HN" Then
                            tauxt92 = -1
                            tauxcomt92 = 0
                            justt92 = 0S
                            Return 1
                        Else
                            tauxt92 = 75
                            tauxcomt92 = 25
                            justt92 = 0S
                            Return 1
                        End If
                    End If
                Else

                    ' Specialties in neither set use prestaT21X set 7 and also default to 75/25.
                    If prestaT21X(7, Trim(t92presta)) Then
                        tauxt92 = 100
                        tauxcomt92 = 0
                        justt92 = 0S
                        Return 1
                    Else
                        If t92presta = "HN" Then
                            tauxt92 = -1
                            tauxcomt92 = 0
                            justt92 = 0S
                            Return 1
                        Else
                            tauxt92 = 75
                            tauxcomt92 = 25
                            justt92 = 0S
                            Return 1
                        End If
                    End If
                End If
            ' Codes 0901 to 0904 get 100 percent with justification 5, whatever the specialty or
            ' prestation.
            Case "0901", "0902", "0903", "0904"     ' hospitalisation taux force  1/4/2007
                tauxt92 = 100
                tauxcomt92 = 0
                justt92 = 5S
                Return 1
            Case Else
                ' Any other code returns -7, even after the ALD gate let it through.
                tauxt92 = 0
                justt92 = 0
                Return -7
        End Select
    End Function

    'saisir t92bis 
    Function traitt92bis(ByRef t92bregimpat As Object, ByRef t92btyps As Object, ByRef t92bcc As String, ByRef t92bald As Object, ByRef t92bacc As Object, ByRef t92bdate As Object, ByRef t92Bpresta As Object, ByRef t92bspecia As Object, ByRef tauxt92bis As Object, ByRef tauxcomt92bis As Object, ByRef justt92bis As Object) As Short
        ' Uses the same family and ALD gate as traitt92. For 0900, the order of tests differs:
        ' prestaT21X set 8 is checked first, then HN, and only then the specialty, where
        ' speciaT20X set 5 chooses 65/35 over 75/25.
        Dim famt92bis As String
        Dim codelibt92bis As String
        famt92bis = " "
        codelibt92bis = Space(4)
        famt92bis = Left(t92bcc.PadLeft(5, "0"), 1)
        codelibt92bis = Right(t92bcc.PadLeft(5, "0"), 4)
        ' The 100 percent exits below do not set the complementary rate, so this 0 is what they
        ' return.
        tauxcomt92bis = 0
        Select Case famt92bis
            Case "1", "2", "3"
                If t92bald = "" Then
                    tauxt92bis = 0
                    justt92bis = 0
                    Return -12
                End If

                Select Case t92bald

                    Case "O"

                        tauxt92bis = 100
                        justt92bis = 4S
                        Return 1
                    Case "N"

                    Case Else
                        tauxt92bis = 0
                        justt92bis = 0
                        Return -12

                End Select

            Case "0"

            Case Else
                tauxt92bis = 0
                justt92bis = 0
                Return -7
        End Select

        Select Case codelibt92bis
            Case "0900"  ' CRF 
                ' A table match gives 100 percent regardless of specialty.
                If prestaT21X(8, Trim(t92Bpresta)) Then
                    tauxt92bis = 100
                    justt92bis = 0S
                    Return 1
                ElseIf t92Bpresta = "HN" Then
                    tauxt92bis = -1
                    tauxcomt92bis = 0
                    justt92bis = 0S
                    Return 1
                Else
                    ' modif 21/03/2005  65/35 au lieu de 75/25 
                    If speciaT20X(5, CShort(Val(t92bspecia))) Then
                        ' Both splits sum to 100: 65 plus 35, or 75 plus 25.
                        tauxt92bis = 65
                        tauxcomt92bis = 35
                        justt92bis = 0S
                        Return 1
                    Else
                        tauxt92bis = 75
                        tauxcomt92bis = 25
                        justt92bis = 0S
                        Return 1
                    End If
                End If

            ' Codes 0901 to 0904 give 100 percent with justification 5, with the complementary
            ' rate left at 0.
            Case "0901", "0902", "0903", "0904"     ' hospitalisation
                tauxt92bis = 100
                justt92bis = 5S
                Return 1
            Case Else
                ' Unknown codes give rate 0, justification 0 and status -7, matching traitt92.
                tauxt92bis = 0
                justt92bis = 0
                Return -7


        End Select
    End Function

End Module
End Namespace
