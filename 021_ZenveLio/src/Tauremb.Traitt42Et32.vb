' Two entry points set a rate, a justification code and a status for one coverage code. traitt42
' splits its coverage code into a leading digit and a four-character suffix, and filters on the
' digit and the t42ald flag. It then answers directly from the suffix, consults the prestaT21X and
' speciaT20X lookups, or hands off to traitsncf42 or traittgen. Before calling traittgen it writes
' the module-level wregimpat and wcodcouv, so those values stay changed after the call. traitt32
' forwards everything to traittgen with 99 as the first argument, and Option Compare Text makes
' every string comparison here, Select Case labels included, case-insensitive.
Option Compare Text

Imports System.Math
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic

Namespace ZenveLio
Partial Module Tauremb

    ''' <summary>
    ''' Results come back through the ByRef tauxt42 and justt42 and through the return value: 1 when
    ''' a rate was set here, -12 when the t42ald flag rules the code out, and -7 when either part of
    ''' the code is unrecognised. Delegated branches return whatever the callee returns.
    ''' </summary>
    Public Function traitt42(ByRef t42regimpat As Int16, ByRef t42typs As String, ByRef t42cc As String, _
                             ByRef t42ald As Object, ByRef t42acc As Object, ByRef t42date As Object, _
                             ByRef t42presta As Object, ByRef t42specia As Object, _
                             ByRef tauxt42 As Object, ByRef tauxcomt42 As Object, ByRef justt42 As Object) As Int16
        Dim tn1T42, arbtT42 As String

        tn1T42 = " " : arbtT42 = Space(4)

        ' PadLeft only widens, so a short code gains leading zeros: "401" becomes "00401", giving
        ' digit "0" and suffix "0401". A code longer than five characters keeps its first
        ' character and its last four.
        tn1T42 = Left(t42cc.PadLeft(5, "0"c), 1)
        arbtT42 = Right(t42cc.PadLeft(5, "0"c), 4)

        Select Case tn1T42
            Case "1", "2", "3"
                ' For leading digits 1 to 3, an empty t42ald ends processing at once with a zero
                ' rate.
                If t42ald = "" Then
                    tauxt42 = 0
                    justt42 = 0
                    Return -12
                End If

                Select Case t42ald
                    Case "O"
                        tauxt42 = 100
                        justt42 = 4S
                        Return 1

                    ' "N" matches this empty case and drops out of both Select blocks, so
                    ' processing continues into the suffix table below. "O" instead gives a full
                    ' rate with justification 4 without looking at the suffix.
                    Case "N"
                    Case Else
                        tauxt42 = 0
                        justt42 = 0
                        Return -12
                End Select

            ' Digits 0, 4, 5 and 6 skip the t42ald check and go straight to the suffix table.
            Case "0", "4", "5", "6"
            Case Else
                tauxt42 = 0
                justt42 = 0
                Return -7
        End Select

        Select Case arbtT42
            Case "0400"
                ' "HN" in any case yields a zero rate but still returns 1. Otherwise, membership
                ' of the trimmed t42presta in lookup 1 chooses 100 over 75.
                If t42presta = "HN" Then
                    tauxt42 = 0
                    justt42 = 0S
                    Return 1
                Else
                    If prestaT21X(1, Trim(t42presta)) Then
                        tauxt42 = 100
                        justt42 = 0S
                        Return 1
                    Else
                        tauxt42 = 75
                        justt42 = 0S
                        Return 1
                    End If
                End If

            Case "0401"
                If speciaT20X(1, Val(t42specia)) Then
                    tauxt42 = 100
                    justt42 = 0S
                    Return 1
                Else
                    ' Unlike the 0400 and 0402 branches, t42presta is passed here without Trim.
                    If prestaT21X(2, t42presta) Then
                        tauxt42 = 100
                        justt42 = 0S
                        Return 1
                    Else
                        ' Only when neither lookup matches does the rate come from traitsncf42,
                        ' using the fixed code "00100".
                        Return traitsncf42("00100", t42typs, t42presta, tauxt42, justt42)
                    End If
                End If

            Case "0402"
                ' The reduced rate of 75 applies only when both the specialty lookup and the
                ' trimmed t42presta lookup match; every other path gives 100.
                If speciaT20X(2, Val(t42specia)) Then
                    If prestaT21X(3, Trim(t42presta)) Then
                        tauxt42 = 75
                        justt42 = 0S
                        Return 1
                    Else
                        tauxt42 = 100
                        justt42 = 0S
                        Return 1
                    End If
                Else
                    tauxt42 = 100
                    justt42 = 0S
                    Return 1
                End If

            Case "0403"
                Return traitsncf42("00100", t42typs, t42presta, tauxt42, justt42)

            Case "0404", "0405"
                tauxt42 = 100
                justt42 = 5S
                Return 1

            Case "0406"
                ' Suffixes 0406 to 0413 store a new coverage code in the shared wregimpat and
                ' wcodcouv before delegating to traittgen, so other code reading those variables
                ' sees the last values written here. Suffixes 0408 and 0411 map to the same code.
                wregimpat = 1
                wcodcouv = "00102"
                Return traittgen(wregimpat, t42typs, wcodcouv, t42ald, t42acc, t42date, t42presta, t42specia, tauxt42, tauxcomt42, justt42)

            Case "0407"
                wregimpat = 1
                wcodcouv = "00106"
                Return traittgen(wregimpat, t42typs, wcodcouv, t42ald, t42acc, t42date, t42presta, t42specia, tauxt42, tauxcomt42, justt42)

            Case "0408"
                wregimpat = 1
                wcodcouv = "00105"
                Return traittgen(wregimpat, t42typs, wcodcouv, t42ald, t42acc, t42date, t42presta, t42specia, tauxt42, tauxcomt42, justt42)

            Case "0409", "0410"
                wregimpat = 1
                wcodcouv = "00104"
                Return traittgen(wregimpat, t42typs, wcodcouv, t42ald, t42acc, t42date, t42presta, t42specia, tauxt42, tauxcomt42, justt42)

            Case "0411"
                wregimpat = 1
                wcodcouv = "00105"
                Return traittgen(wregimpat, t42typs, wcodcouv, t42ald, t42acc, t42date, t42presta, t42specia, tauxt42, tauxcomt42, justt42)

            Case "0412"
                wregimpat = 1
                wcodcouv = "00103"
                Return traittgen(wregimpat, t42typs, wcodcouv, t42ald, t42acc, t42date, t42presta, t42specia, tauxt42, tauxcomt42, justt42)

            Case "0413"
                wregimpat = 1
                wcodcouv = "00107"
                Return traittgen(wregimpat, t42typs, wcodcouv, t42ald, t42acc, t42date, t42presta, t42specia, tauxt42, tauxcomt42, justt42)

            Case "0414"
                tauxt42 = 100
                justt42 = 0S
                Return 1

            Case "0415"
                tauxt42 = 100
                justt42 = 5S
                Return 1

            ' Suffixes outside 0400 to 0415 return -7, just as an unknown leading digit does.
            Case Else
                tauxt42 = 0
                justt42 = 0
                Return -7
        End Select
    End Function

    Public Function traitt32(ByRef t32regimpat As Object, ByRef t32typs As Object, ByRef t32cc As Object, ByRef t32ald As Object, ByRef t32acc As Object, ByRef t32date As Object, _
                                ByRef t32presta As Object, ByRef t32specia As Object, ByRef tauxt32 As Object, ByRef tauxcomt32 As Object, ByRef justt32 As Object) As Int16
        Dim traitita As Int16
        ' The caller's t32regimpat is not forwarded; 99 is passed in its place, and traittgen's
        ' status is returned unchanged.
        traitita = traittgen(99, t32typs, t32cc, t32ald, t32acc, t32date, _
                                    t32presta, t32specia, tauxt32, tauxcomt32, justt32)
        traitt32 = traitita
    End Function


End Module
End Namespace
