' Two routing functions use a regime code, passed as the first argument, to choose between setting
' the output values here and passing every argument on to traittgen in this module. traitt2 sets
' fixed values for some regime 7 cases. Otherwise it forwards, sometimes rebuilding the code from
' its last four characters or substituting regime 1. traitt2bis forwards a different regime list
' and, for its second list, rewrites five-character codes before forwarding with regime 1. All
' outputs travel back through ByRef parameters, and a return of 0 with untouched outputs means no
' regime case matched.
Imports System.Math
Imports System.DateTime
Imports TLSi_AssertionLibrary2
Imports System.ServiceModel
Imports System.IO.Path
Imports TransCAM
Imports System.Web
Imports TransCAM.WSTauxEURTormenix
Imports TransCAM.WSSerialTag
Imports TransCAM.WSTauxEURFeatures
Imports TransCAM.WSSerialTagFeatures
Imports ADODB

Imports ZenveLio.Taurdv
Imports ZenveLio.Taudox
Namespace ZenveLio
Partial Module Tauremb
    ''' <summary>
    ''' All parameters are untyped ByRef, so the caller's own variables reach traittgen. tauxt2 and
    ''' justt2 are assigned here only on the fixed-value branches, and tauxcomt2 is never assigned
    ''' here.
    ''' </summary>
    Function traitt2(ByRef t2regimpat, _
                     ByRef t2typs, _
                     ByRef t2cc, _
                     ByRef t2ALD, _
                     ByRef t2acc, _
                     ByRef t2date, _
                     ByRef t2presta, _
                     ByRef t2specia, _
                     ByRef tauxt2, _
                     ByRef tauxcomt2, _
                     ByRef justt2) As Short
        ' This default stays whenever a fixed value is set below or no regime matches, because
        ' only the traittgen branches change it.
        traitt2 = 0

        Select Case t2regimpat

            ' Regime 7 is the only regime whose handling depends on t2specia, t2ALD and the code
            ' itself.
            Case 7

                Select Case t2specia

                    Case 19, 36

                        ' Only an ALD flag of exactly "O" bypasses the fixed table. Any other
                        ' value, including Nothing, goes to the table.
                        If t2ALD = "O" Then

                            ' The code is rebuilt as "0" plus its last four characters, so "70711"
                            ' becomes "00711". Because it is an expression, it is passed as a
                            ' temporary and traittgen cannot change the caller's t2cc. Right keeps
                            ' a code shorter than four characters whole.
                            traitt2 = traittgen(t2regimpat, _
                                                        t2typs, _
                                                        "0" & Right(t2cc, 4), _
                                                        t2ALD, _
                                                        t2acc, _
                                                        t2date, _
                                                        t2presta, _
                                                        t2specia, _
                                                        tauxt2, _
                                                        tauxcomt2, _
                                                        justt2)

                        Else

                            ' Only the last four characters decide, by exact string comparison, so
                            ' "10705" and "90705" get the same values.
                            Select Case Right(t2cc, 4)

                                'Tarif bloque
                                Case "0705", "0713"

                                    ' These fixed values go straight into the caller's variables.
                                    ' traitt2 still returns 0, and traittgen is not called.
                                    tauxt2 = 100
                                    justt2 = 0

                                Case "0706", "0709"

                                    tauxt2 = 80
                                    justt2 = 0

                                Case "0708"

                                    ' Zero is a real assigned value here, distinct from the -1
                                    ' used under t2specia 1.
                                    tauxt2 = 0
                                    justt2 = 0

                                Case "0711"

                                    tauxt2 = 90
                                    justt2 = 0

                                ' Codes outside the table fall back to traittgen with the rebuilt
                                ' code, the same as the ALD case.
                                Case Else

                                    traitt2 = traittgen(t2regimpat, _
                                                        t2typs, _
                                                        "0" & Right(t2cc, 4), _
                                                        t2ALD, _
                                                        t2acc, _
                                                        t2date, _
                                                        t2presta, _
                                                        t2specia, _
                                                        tauxt2, _
                                                        tauxcomt2, _
                                                        justt2)
                            End Select
                        End If

                    ' This branch has the same shape as the one above but a smaller table. Code
                    ' 0711 keeps 90, and 0713 yields -1 here instead of 100.
                    Case 1

                        'Remboursement pour le département 1, on va calculer comme pour 0711
                        If t2ALD = "O" Then

                            traitt2 = traittgen(t2regimpat, _
                                                        t2typs, _
                                                        "0" & Right(t2cc, 4), _
                                                        t2ALD, _
                                                        t2acc, _
                                                        t2date, _
                                                        t2presta, _
                                                        t2specia, _
                                                        tauxt2, _
                                                        tauxcomt2, _
                                                        justt2)

                        Else

                            Select Case Right(t2cc, 4)

                                Case "0711"

                                    tauxt2 = 90
                                    justt2 = 0

                                'Clients au forfait
                                Case "0713", "0714", "0715", "0716"

                                    ' Minus one is a marker for the flat-rate clients named in the
                                    ' comment above, not a value in the same range as the 0 to 100
                                    ' assigned elsewhere.
                                    tauxt2 = -1
                                    justt2 = 0

                                Case Else 'Autres cient a leur frais avance

                                    traitt2 = traittgen(t2regimpat, _
                                                        t2typs, _
                                                        "0" & Right(t2cc, 4), _
                                                        t2ALD, _
                                                        t2acc, _
                                                        t2date, _
                                                        t2presta, _
                                                        t2specia, _
                                                        tauxt2, _
                                                        tauxcomt2, _
                                                        justt2)

                            End Select
                        End If

                    ' Every other t2specia under regime 7 is forwarded, still with the rebuilt
                    ' code.
                    Case Else

                        traitt2 = traittgen(t2regimpat, _
                                                    t2typs, _
                                                    "0" & Right(t2cc, 4), _
                                                    t2ALD, _
                                                    t2acc, _
                                                    t2date, _
                                                    t2presta, _
                                                    t2specia, _
                                                    tauxt2, _
                                                    tauxcomt2, _
                                                    justt2)
                End Select

            ' These regimes are forwarded unchanged, including the original t2cc, unlike regime 7.
            Case 1, 2, 10, 16, 17, 90

                'Traitement des vraies entreprise
                traitt2 = traittgen(t2regimpat, _
                                   t2typs, _
                                   t2cc, _
                                   t2ALD, _
                                   t2acc, _
                                   t2date, _
                                   t2presta, _
                                   t2specia, _
                                   tauxt2, _
                                   tauxcomt2, _
                                   justt2)

            ' These regimes are forwarded as if they were regime 1.
            Case 5, 6, 8, 12, 14, 15, 91, 92, 93, 94, 95, 96, 99

                ' A local variable holds the substitute regime, so traittgen receives 1 as a ByRef
                ' variable owned here. The caller's t2regimpat keeps its value.
                Dim spec As Object = 1
                traitt2 = traittgen(spec, _
                                   t2typs, _
                                   t2cc, _
                                   t2ALD, _
                                   t2acc, _
                                   t2date, _
                                   t2presta, _
                                   t2specia, _
                                   tauxt2, _
                                   tauxcomt2, _
                                   justt2)

        End Select

    End Function

    ''' <summary>
    ''' This parallels traitt2 with a different regime split. Regime 7 is forwarded like the
    ''' ordinary regimes with no fixed table, and regime 17 matches no case and returns 0.
    ''' </summary>
    Function traitt2bis(ByRef t2bregimpat, _
                        ByRef t2btyps, _
                        ByRef t2bcc, _
                        ByRef t2bALD, _
                        ByRef t2acc, _
                        ByRef t2bdate, _
                        ByRef t2bpresta, _
                        ByRef t2bspecia, _
                        ByRef tauxt2bis, _
                        ByRef tauxcomt2bis, _
                        ByRef justt2bis) As Short
        traitt2bis = 0

        ' Regimes outside both lists leave the result at 0 and all outputs untouched.
        Select Case t2bregimpat

            Case 1, 2, 7, 10, 16, 90

                'Traitement des vraies entreprise
                traitt2bis = traittgen(t2bregimpat, _
                                      t2btyps, _
                                      t2bcc, _
                                      t2bALD, _
                                      t2acc, _
                                      t2bdate, _
                                      t2bpresta, _
                                      t2bspecia, _
                                      tauxt2bis, _
                                      tauxcomt2bis, _
                                      justt2bis)

            Case 5, 6, 8, 12, 14, 15, 91, 92, 93, 94, 95, 96, 99

                ' Any exception raised in this branch, including one from traittgen, is caught
                ' with no action, so the function returns 0.
                Try
                    ' A Nothing code skips the branch entirely and returns 0 without calling
                    ' traittgen.
                    If t2bcc IsNot Nothing Then
                        ' A five-character code keeps its first character and its last two, with
                        ' "01" forced in between. For example, "71234" becomes "70134", which is
                        ' then forwarded with regime 1.
                        If Len(t2bcc) = 5 Then
                            'Traitement des N°CC magasin
                            Dim xt2bcc As String = Mid(t2bcc, 1, 1) & "01" & Mid(t2bcc, 4, 2)
                            Dim xt2bregimpat As Object = 1
                            traitt2bis = traittgen(xt2bregimpat, _
                                            t2btyps, _
                                            xt2bcc, _
                                            t2bALD, _
                                            t2acc, _
                                            t2bdate, _
                                            t2bpresta, _
                                            t2bspecia, _
                                            tauxt2bis, _
                                            tauxcomt2bis, _
                                            justt2bis)
                        Else
                            'Traitement des N°CC magasin par defaut
                            Dim spec As Object = 1

                            ' Codes of any other length, including empty strings, are forwarded
                            ' unchanged, but still with regime 1 from the local variable.
                            traitt2bis = traittgen(spec, _
                                                   t2btyps, _
                                                   t2bcc, _
                                                   t2bALD, _
                                                   t2acc, _
                                                   t2bdate, _
                                                   t2bpresta, _
                                                   t2bspecia, _
                                                   tauxt2bis, _
                                                   tauxcomt2bis, _
                                                   justt2bis)

                        End If


                    End If
                Catch ex As Exception

                End Try

        End Select

    End Function

End Module
End Namespace
