Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Calculs : âge d'un patient, conversion des montants (en centimes) entre francs et euros.
''' </summary>
Module BasCalcul

    Public Const TauxEuro As Double = 6.55957

    Public Function ConvFrancEuro(ByVal Montant As Object) As Integer
        Return CInt(Math.Round(Val(RemplaceNull(Montant, 0)) / TauxEuro))
    End Function

    Public Function ConvEuroFranc(ByVal Montant As Object) As Integer
        Return CInt(Math.Round(Val(RemplaceNull(Montant, 0)) * TauxEuro))
    End Function

    ''' <summary>
    ''' Age à la date DateRef (aujourd'hui par défaut) d'une personne née le DateNais ; l'âge en
    ''' jours est laissé dans BasSysteme.nb_jours_age_patient. TypeResultat 0 rend le texte de
    ''' l'âge ("45 ans", "2 ans 3 mois", "5 mois 12 jours"...) avec au plus NbUnite unités
    ''' (NbUnite 0 : une seule), 1 le nombre d'années, 2 le nombre de jours. Une date à deux
    ''' chiffres d'année qui tombe après DateRef est prise au siècle précédent.
    ''' </summary>
    Public Function age_calcul(ByVal DateNais As Object, ByVal TypeResultat As Short, Optional ByVal NbUnite As Short = 0, Optional ByVal DateRef As Object = Nothing) As String
        age_calcul = ""
        nb_jours_age_patient = 0
        If DateNais Is Nothing OrElse IsDBNull(DateNais) OrElse Not IsDate(DateNais) Then Exit Function
        Dim ref As Date = If(DateRef Is Nothing OrElse Not IsDate(DateRef), CDate(sDateJour), CDate(DateRef))
        Dim nais As Date = CDate(DateNais)
        If nais > ref Then nais = nais.AddYears(-100)

        nb_jours_age_patient = CInt((ref.Date - nais.Date).TotalDays)
        Dim mois As Integer = (ref.Year - nais.Year) * 12 + ref.Month - nais.Month
        If ref.Day < nais.Day Then mois -= 1
        Dim ans As Integer = mois \ 12
        Dim jours As Integer = CInt((ref.Date - nais.AddMonths(mois).Date).TotalDays)

        Select Case TypeResultat
            Case 1
                Return CStr(ans)
            Case 2
                Return CStr(nb_jours_age_patient)
        End Select

        Dim unites As New List(Of String)
        If ans >= 1 Then unites.Add(ans & If(ans > 1, " ans", " an"))
        If ans < 3 And mois Mod 12 > 0 Then unites.Add((mois Mod 12) & " mois")
        If ans = 0 And (jours > 0 Or mois = 0) Then unites.Add(jours & If(jours > 1, " jours", " jour"))
        Dim n As Integer = Math.Max(1, Math.Min(NbUnite, unites.Count))
        Return String.Join(" ", unites.GetRange(0, n))
    End Function

End Module
