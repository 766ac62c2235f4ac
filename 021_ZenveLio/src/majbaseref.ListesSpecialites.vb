' Expands speciality lists made of comma-separated codes and dash ranges into single codes, then
' repeats a one-speciality update for each code. deplieListeSpecialites does the expansion, and
' each majbase_ procedure loops over its result, calling majbase_majprixprest,
' majbase_majsaisieactes or majbase_majprestaass once per code. In the two price procedures, the
' value "0" stands for every speciality. Option Compare Text makes the "0" comparisons in this
' file case-insensitive.
Option Compare Text

Namespace ZenveLio
Partial Module majbaseref

    Function deplieListeSpecialites(specialites As String) As List(Of String)
        Dim listespecialites As New List(Of String)
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        ' An item with exactly one dash becomes an inclusive integer range, so "5-7,12" yields
        ' "5","6","7","12". If the start is above the end, the item adds nothing. Other items,
        ' including ones with two dashes, are kept as they are, spaces included. CInt throws when
        ' a bound is not numeric.
        Dim listepardefaut() As String = specialites.Split(",")
        For i = 0 To listepardefaut.Count - 1
            Dim listesp() As String = listepardefaut(i).Split("-")
            If listesp.Count = 2 Then
                j = CInt(listesp(0))
                k = CInt(listesp(1))
                For t As Integer = j To k
                    listespecialites.Add(CStr(t))
                Next
            Else
                listespecialites.Add(listepardefaut(i))
            End If
        Next
        Return listespecialites
    End Function

    Sub majbase_majprixprestListeSpecialites(prestation As String, sup As Boolean, specialites As String, zonetarif As Integer, prixconv As Double, prixauto As Double, convention As Integer, majornuit As Double, majordjf As Double, debutvalid As Date, finvalid As Date)
        Dim t As Integer
        Dim listespecialites As List(Of String)
        Dim ts As Boolean
        ' The prestation is recorded as modified before any price is written.
        interface_entree_tarifs.majActesModifies(prestation)
        ts = False
        If specialites = "0" Then
            ts = True
            specialites = "1-80"
        End If
        ' In the all-specialities case, one call with speciality 0 replaces the loop, so the
        ' "1-80" list is never expanded on this path.
        If ts Then
            majbase_majprixprest(prestation, sup, 0, zonetarif, prixconv, prixauto, convention, majornuit, majordjf, debutvalid, finvalid, True, True, True)
        Else
            listespecialites = deplieListeSpecialites(specialites)
            For t = 0 To listespecialites.Count - 1
                ' Convert.ToInt32 throws on an item that deplieListeSpecialites passed through as
                ' non-numeric text.
                majbase_majprixprest(prestation, sup, Convert.ToInt32(listespecialites(t)), zonetarif, prixconv, prixauto, convention, majornuit, majordjf, debutvalid, finvalid, True, True, True)
            Next
        End If
    End Sub
    Sub majbase_majSaisieActesListeSpecialites(acte As String, sup As Boolean, acte_saisi As String, specialites As String, acte_equiv As String, prix_acte As Double, coef_autorise As Boolean, Optional debutvalid As Date = Nothing, Optional justePrix As Boolean = True)
        Dim t As Integer
        Dim listespecialites As List(Of String)
        listespecialites = deplieListeSpecialites(specialites)
        For t = 0 To listespecialites.Count - 1
            ' The round trip through Convert.ToInt32 and CStr normalises the code, turning "07"
            ' into "7".
            majbase_majsaisieactes(acte, sup, acte_saisi, CStr(Convert.ToInt32(listespecialites(t))), acte_equiv, prix_acte, coef_autorise, debutvalid, justePrix, False, False, "", "", "")
        Next
    End Sub
    Sub majbase_majPrixActeListeSpecialites(prestation As String, sup As Boolean, specialites As String, zonetarif As Integer, prix_acte As Double, coef_autorise As Boolean, convention As Integer, majornuit As Double, majordjf As Double, debutvalid As Date, Optional finvalid As Date = #12/31/3999#)
        Dim t As Integer
        Dim listespecialites As List(Of String)
        Dim ts As Boolean
        interface_entree_tarifs.majActesModifies(prestation)
        ts = False
        If specialites = "0" Then
            ts = True
            specialites = "1-80"
        End If
        ' Here "0" is expanded to 80 codes. With ts set, each of the 80 iterations calls
        ' majbase_majprixprest with speciality 0, while the entry rows use codes 1 to 80.
        listespecialites = deplieListeSpecialites(specialites)
        For t = 0 To listespecialites.Count - 1
            ' Entry rows use the prestation as the entered act, the equivalent act and the act
            ' itself, and they are written only for zone 0.
            If zonetarif = 0 Then
                majbase_majsaisieactes(prestation, sup, prestation, CStr(Convert.ToInt32(listespecialites(t))), prestation, prix_acte, coef_autorise, debutvalid, True, False, False, "", "", "")
            End If
            If ts Then
                majbase_majprixprest(prestation, sup, 0, zonetarif, prix_acte, 0.0, convention, majornuit, majordjf, debutvalid, finvalid, True, True, True)
            Else
                majbase_majprixprest(prestation, sup, Convert.ToInt32(listespecialites(t)), zonetarif, prix_acte, 0.0, convention, majornuit, majordjf, debutvalid, finvalid, True, True, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Items are split on commas only, so "1-3" stays one item.
    ''' </summary>
    Function getListeAssocies(specialites As String) As List(Of String)
        Dim listespecialites As New List(Of String)
        Dim i As Integer
        Dim listepardefaut() As String = specialites.Split(",")
        For i = 0 To listepardefaut.Count - 1
            listespecialites.Add(listepardefaut(i))
        Next
        Return listespecialites
    End Function
    ''' <summary>
    ''' The default "0" expands to the single code 0 and not to "1-80". One call is made for each
    ''' pair of speciality and support, so "1-2" with supports "A,B" gives four calls.
    ''' </summary>
    Sub majbase_majprestaassListe(prestaSecondaire As String, sup As Boolean, prestaSupport As String, Optional specialites As String = "0")
        Dim t As Integer
        Dim t2 As Integer
        Dim listesupports() As String
        Dim listespecialites As List(Of String)
        listesupports = prestaSupport.Split(",")
        listespecialites = deplieListeSpecialites(specialites)
        For t = 0 To listespecialites.Count - 1
            For t2 = 0 To listesupports.Count - 1
                majbase_majprestaass(prestaSecondaire, sup, listesupports(t2), CInt(listespecialites(t)))
            Next
        Next
    End Sub

End Module
End Namespace
