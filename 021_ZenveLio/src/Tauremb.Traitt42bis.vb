' Works out a coverage rate and a justification code from a five-character coverage code: the
' first character selects a rank rule, and the last four select a per-fund rule. Results go back
' through the ByRef arguments tauxt42bis (rate) and justt42bis (justification code). The return
' value is 1 on success, -12 for a missing or unrecognised t42bald flag, and -7 for an unknown
' rank or type. Some funds hand off to traitsncf42 or traittgen, which fill the same outputs and
' supply the return value. Option Compare Text makes every string comparison here
' case-insensitive, so "o" matches "O".
Option Compare Text

Imports System.ServiceModel
Imports ZenveLio.DatabaseModule
Imports ZenveLio.Transcam_Common

Imports Microsoft.Office.Interop
Imports System.Net.Mail
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Compatibility
Imports System.ServiceProcess
Imports ZenveLio.Transcam_Common.LanguageStrings

Imports Microsoft.Office.Interop.Excel.XlCalculation
Imports System.IO.Compression

Namespace ZenveLio
Partial Module Tauremb

    Function traitt42bis(ByRef t42bregimpat As Object, ByRef t42btyps As Object, ByRef t42bcc As String, ByRef t42bald As Object, ByRef t42bacc As Object, ByRef t42bdate As Object, ByRef t42bpresta As Object, ByRef t42bspecia As Object, ByRef tauxt42bis As Object, ByRef tauxcomt42bis As Object, ByRef justt42bis As Object) As Short

        Dim wrangpatho As String = " "
        Dim wtypegespatho As String = Space(4)

        ' Zero-padding normalises short codes: "401" becomes "00401", giving rank "0" and type
        ' "0401". PadLeft never truncates, so a longer input such as "123456" yields rank "1" and
        ' type "3456".
        wrangpatho = Left(t42bcc.PadLeft(5, "0"c), 1)
        wtypegespatho = Right(t42bcc.PadLeft(5, "0"c), 4)

        Select Case wrangpatho
            Case "1", "2", "3"
                ' Ranks 1 to 3 require the t42bald flag, and an empty flag is rejected with -12
                ' before any fund rule runs.
                If t42bald = "" Then
                    tauxt42bis = 0
                    justt42bis = 0
                    traitt42bis = -12
                    Exit Function
                End If
                Select Case t42bald
                    ' An "O" flag grants 100 with code 4 and returns at once, so the fund-type
                    ' rules below are never reached for it.
                    Case "O"
                        tauxt42bis = 100
                        justt42bis = CShort(4) '"INTEGRAL" à mettre dans justifcatif dans le modèle
                        traitt42bis = 1
                        Exit Function
                    ' An "N" flag sets nothing here and falls through to the type dispatch below.
                    Case "N"
                        'par défaut pièce 1 ou 6
                    Case Else
                        tauxt42bis = 0
                        justt42bis = 0
                        traitt42bis = -12
                        Exit Function
                End Select
            ' Ranks 0, 4, 5 and 6 skip the flag check entirely and go straight to the type
            ' dispatch.
            Case "0", "4", "5", "6"
            Case Else
                tauxt42bis = 0
                justt42bis = 0
                traitt42bis = -7
                Exit Function
        End Select


        Select Case wtypegespatho
            Case "0400"
                ' A trimmed service code that passes prestaT21X list 8 gets 100; any other gets
                ' 75. Both use justification 0.
                If prestaT21X(8, Trim(t42bpresta)) Then
                    'PREXXXX
                    tauxt42bis = 100
                    justt42bis = CShort(0) '"Orthopédie" à mettre dans justifctif dans le modèle
                    traitt42bis = 1
                    Exit Function
                Else
                    tauxt42bis = 75
                    justt42bis = CShort(0) '"Orthopédie" à mettre dans justifctif dans le modèle
                    traitt42bis = 1
                    Exit Function
                End If

            Case "0401" 'sncf
                ' -1 is the Visual Basic value of True, so a set medecin_sncf flag grants 100 with
                ' code 6 without looking at the service.
                If Strfse.medecin_sncf = -1 Then
                    tauxt42bis = 100
                    justt42bis = CShort(6) '"Protocole thérapeutique" à mettre dans justifctif dans le modèle
                    traitt42bis = 1
                    Exit Function
                Else
                    'prestation sncf
                    If Strfse.facfse.ident.speciaprescripteur > 0 Then

                        If speciaT20X(1, Strfse.facfse.ident.speciaprescripteur) Then '  Liste des prestas PRExxxx
                            tauxt42bis = 100
                            justt42bis = CShort(6)
                            traitt42bis = 1
                            Exit Function
                        Else
                            ' traitsncf42 receives the outputs ByRef, and its return value becomes
                            ' this function's result.
                            traitt42bis = traitsncf42(("00100"), t42btyps, t42bpresta, tauxt42bis, justt42bis)
                            Exit Function
                        End If
                    End If
                    traitt42bis = traitsncf42(("00100"), t42btyps, t42bpresta, tauxt42bis, justt42bis)
                    Exit Function
                End If

            Case "0402" 'arme
                tauxt42bis = 100
                justt42bis = CShort(0) '"Autre" à mettre dans justifctif dans le modèle
                traitt42bis = 1
                Exit Function
            Case "0403"
                ' Type 0403 uses the same traitsncf42 path as 0401, with no doctor-flag or
                ' specialty checks.
                traitt42bis = traitsncf42(("00100"), t42btyps, t42bpresta, tauxt42bis, justt42bis)
                Exit Function
            Case "0404", "0405" 'EDF et EN
                'ok
                tauxt42bis = 100
                justt42bis = CShort(5)
                traitt42bis = 1
                Exit Function

            Case "0406" '"FSPRO" Cmn Police
                ' wregimpat and wcodcouv are not declared in this function. They live outside it,
                ' so the values written here remain after it returns.
                wregimpat = 1
                wcodcouv = "00102"
                ' traittgen recomputes the outputs as regime 1 under the substituted coverage
                ' code, and its result is passed through unchanged.
                traitt42bis = traittgen(wregimpat, t42btyps, wcodcouv, t42bald, t42bacc, t42bdate, t42bpresta, t42bspecia, tauxt42bis, tauxcomt42bis, justt42bis)
                Exit Function
            Case "0407"  '"EMIR PTT"
                wregimpat = 1
                wcodcouv = "00106"
                traitt42bis = traittgen(wregimpat, t42btyps, wcodcouv, t42bald, t42bacc, t42bdate, t42bpresta, t42bspecia, tauxt42bis, tauxcomt42bis, justt42bis)
                Exit Function
            Case "0408"  '"ANPE
                wregimpat = 1
                ' Types 0408 and 0411 both map to "00105", so they get identical results from
                ' traittgen.
                wcodcouv = "00105"
                traitt42bis = traittgen(wregimpat, t42btyps, wcodcouv, t42bald, t42bacc, t42bdate, t42bpresta, t42bspecia, tauxt42bis, tauxcomt42bis, justt42bis)
                Exit Function
            Case "0409", "0410"  '"MINES
                wregimpat = 1
                ' Types 0409 and 0410 share coverage code "00104".
                wcodcouv = "00104"
                traitt42bis = traittgen(wregimpat, t42btyps, wcodcouv, t42bald, t42bacc, t42bdate, t42bpresta, t42bspecia, tauxt42bis, tauxcomt42bis, justt42bis)
                Exit Function

            Case "0411"  '"OFPRA
                wregimpat = 1
                wcodcouv = "00105"
                traitt42bis = traittgen(wregimpat, t42btyps, wcodcouv, t42bald, t42bacc, t42bdate, t42bpresta, t42bspecia, tauxt42bis, tauxcomt42bis, justt42bis)
                Exit Function
            Case "0412"
                wregimpat = 1
                wcodcouv = "00103"  '"FSPIOTTE
                traitt42bis = traittgen(wregimpat, t42btyps, wcodcouv, t42bald, t42bacc, t42bdate, t42bpresta, t42bspecia, tauxt42bis, tauxcomt42bis, justt42bis)
                Exit Function
            Case "0413"  '"EXPATR
                wregimpat = 1
                wcodcouv = "00107"
                traitt42bis = traittgen(wregimpat, t42btyps, wcodcouv, t42bald, t42bacc, t42bdate, t42bpresta, t42bspecia, tauxt42bis, tauxcomt42bis, justt42bis)
                Exit Function
            ' Type 0414 gives the same fixed result as 0402: rate 100 with code 0.
            Case "0414"
                tauxt42bis = 100
                justt42bis = CShort(0)
                traitt42bis = 1
                Exit Function
            Case "0415"  '"ONAC-VG
                tauxt42bis = 100
                justt42bis = CShort(5)
                traitt42bis = 1
                Exit Function
            ' An unknown type gets -7 with a zeroed rate and code, the same as an unknown rank.
            Case Else
                tauxt42bis = 0
                justt42bis = 0
                traitt42bis = -7
                Exit Function
        End Select


    End Function

End Module
End Namespace
