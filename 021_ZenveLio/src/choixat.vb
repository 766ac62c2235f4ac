' Lets the user pick which work accident, read from VITALE.accidenttravail.Fields, a claim refers
' to, and hands the choice back through interface_librairie.choixAccidentDeTravail. On load it
' shows Fields(0) as the default destination. It offers Option1 or Option2 only when the first
' entry (Fields 3 to 5) or the second entry (Fields 6 to 8) is filled in, and labels each with its
' number and decoded date. Checking either option rewrites Label1 with that entry's fund number.
' Command1 builds a tChoixAt from the checked option, Command2 reports no choice, and both close
' the form.
Option Compare Text
Option Explicit On
Imports Teleservices
Imports Strfse
Imports Teleservices.Structures_publiques_services
Imports ZenveLio.structures_publiques_librairie
Namespace ZenveLio
Public Class choixat

    ''' <summary>
    ''' Fills a tChoixAt from the checked options, with each block overwriting the fields it sets,
    ''' so if several were checked the later block wins. Fields start empty, so a case that sets
    ''' nothing returns blanks.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim valret As tChoixAt
        ' The flag stays raised only while the fields are decoded and is lowered before the
        ' callback, so choixAccidentDeTravail sees it False.
        declare32.choixatencours = True

        valret = New tChoixAt
        valret.premiersSoins = ""
        valret.noacc = ""
        valret.cleacc = ""
        valret.dateacc = ""
        If Option1.Checked = True Then
            ' The attachment nature changes only when statutAdr is piecejointeAdrelli and
            ' useDifferencesAt is set. Option1 takes entry 1 of ADR_codePresentationSupportAmoAT,
            ' Option2 entry 2 and Option4 entry 0, while Option3 leaves it as it is.
            If statutAdr = statutAdrType.piecejointeAdrelli And useDifferencesAt = True Then facfse.ident.naturePieceJointeAdr = accesAdr.ADR_codePresentationSupportAmoAT(1)
            ' The fund number is left-padded to nine digits and cut into groups of 2, 3 and 4. For
            ' example "11234567" becomes "011234567", which gives regacc "01", caisseacc "123" and
            ' centacc "4567".
            Dim strnum As String = VITALE.accidenttravail.Fields(3).PadLeft(9, "0")
            valret.regacc = Microsoft.VisualBasic.Left(strnum, 2)
            valret.caisseacc = Mid(strnum, 3, 3)
            valret.centacc = Mid(strnum, 6, 4)
            Dim strnumt As String = VITALE.accidenttravail.Fields(5).PadLeft(9, "0")
            ' regacc is a string compared with the number 1, so it is converted to a number and
            ' "01" matches. In that case the padded value splits into an eight-digit accident
            ' number and a one-digit key.
            If valret.regacc = 1 Then
                valret.noacc = Microsoft.VisualBasic.Left(strnumt, 8)
                valret.cleacc = Microsoft.VisualBasic.Right(strnumt, 1)
                '===> Normalement  Date d'accident = JJ | 20 + MM | yymmdd,
                ' Mais certaines AT en carte sont souvent à l'envers
                Dim m07 As String = Mid(strnumt, 5, 2)
                Dim d07 As String = Mid(strnumt, 3, 2)
                ' A day field above 20 has 20 taken off, so "35" becomes 15, and CDbl throws if
                ' the two characters are not numeric. The month, day and year strings are then
                ' joined for CDate, which reads them under the current culture, and the result is
                ' rewritten as dd/MM/yyyy.
                If CDbl(d07) > 20 Then d07 = CDbl(d07) - 20
                Dim y08 As String = Microsoft.VisualBasic.Left(strnumt, 2)
                valret.dateacc = CDate(m07 & "/" & d07 & "/" & y08).ToString("dd/MM/yyyy")
            Else
                ' Other regimes store the date as yyyymmdd in the last eight digits, and it is
                ' rewritten as dd/MM/yyyy.
                valret.dateacc = CDate(Mid$(strnumt, 8, 2) & "/" & Mid$(strnumt, 6, 2) & "/" & Mid$(strnumt, 2, 4)).ToString("dd/MM/yyyy")
                ' Worked example: Fields(5) "20230415" pads to "020230415", and characters 8-9,
                ' 6-7 and 2-5 give "15/04/2023".
                If Not IsDate(valret.dateacc) Then valret.dateacc = ""
            End If
        End If

        ' Same decoding as Option1 but for the second entry, with the fund number taken from
        ' Fields(6) and the accident number and date from Fields(8).
        If Option2.Checked = True Then
            If statutAdr = statutAdrType.piecejointeAdrelli And useDifferencesAt = True Then facfse.ident.naturePieceJointeAdr = accesAdr.ADR_codePresentationSupportAmoAT(2)
            Dim strnum As String = VITALE.accidenttravail.Fields(6).PadLeft(9, "0")
            valret.regacc = Microsoft.VisualBasic.Left(strnum, 2)
            valret.caisseacc = Mid(strnum, 3, 3)
            valret.centacc = Mid(strnum, 6, 4)
            Dim strnumt As String = VITALE.accidenttravail.Fields(8).PadLeft(9, "0")
            If valret.regacc = 1 Then
                valret.noacc = Microsoft.VisualBasic.Left(strnumt, 8)
                valret.cleacc = Microsoft.VisualBasic.Right(strnumt, 1)
                '===> Normalement  Date d'accident = JJ | 20 + MM | yymmdd
                ' Mais certaines AT en carte sont souvent à l'envers
                Dim m07 As String = Mid(strnumt, 5, 2)
                Dim d07 As String = Mid(strnumt, 3, 2)
                If CDbl(d07) > 20 Then d07 = CDbl(d07) - 20
                Dim y08 As String = Microsoft.VisualBasic.Left(strnumt, 2)
                valret.dateacc = CDate(m07 & "/" & d07 & "/" & y08).ToString("dd/MM/yyyy")
            Else
                valret.dateacc = CDate(Mid$(strnumt, 8, 2) & "/" & Mid$(strnumt, 6, 2) & "/" & Mid$(strnumt, 2, 4)).ToString("dd/MM/yyyy")
            End If
        End If

        ' Option3 marks first care with "O" and clears every accident field; choixat_Load hides
        ' this option.
        If Option3.Checked Then
            valret.premiersSoins = "O"
            valret.regacc = ""
            valret.caisseacc = ""
            valret.centacc = ""
            valret.noacc = ""
            valret.cleacc = ""
            valret.dateacc = ""
        End If

        ' Option4 stands for an accident not on the card: premiersSoins is "N" and only the fund
        ' from Fields(0), the default destination shown on load, is kept.
        If Option4.Checked = True Then
            If statutAdr = statutAdrType.piecejointeAdrelli And useDifferencesAt = True Then facfse.ident.naturePieceJointeAdr = accesAdr.ADR_codePresentationSupportAmoAT(0)
            valret.premiersSoins = "N"
            Dim strnum As String = VITALE.accidenttravail.Fields(0).PadLeft(9, "0")
            ' An empty Fields(0) pads to nine zeros, so in that case the fund parts are left empty
            ' rather than sent as zeros.
            If strnum <> "000000000" Then
                valret.regacc = Microsoft.VisualBasic.Left(strnum, 2)
                valret.caisseacc = Mid(strnum, 3, 3)
                valret.centacc = Mid(strnum, 6, 4)
            Else
                valret.regacc = ""
                valret.caisseacc = ""
                valret.centacc = ""
            End If
            valret.noacc = ""
            valret.cleacc = ""
            valret.dateacc = ""
        End If
        declare32.choixatencours = False
        ' False reports a made choice carrying valret, while Command2 passes True with Nothing.
        interface_librairie.choixAccidentDeTravail(False, valret)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Reports the dialog as abandoned, with no tChoixAt, and closes without touching
    ''' choixatencours.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        interface_librairie.choixAccidentDeTravail(True, Nothing)
        Me.Close()
    End Sub

    Private Sub choixat_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim valeur As Object
        ' Label1 starts on the raw Fields(0) until Option1 or Option2 is checked.
        Label1.Text = "Flux envoyé par défaut à " & structures_publiques_cartevitale.VITALE.accidenttravail.Fields(0)
        Option3.Visible = False 'sera utiliser plus tard pour premiers soins non declarés ( peu d'interet pour l'émission de TLA/TLI
        Option4.Text = "Autre AT non présent en carte"
        Dim indice As Object
        For indice = 0 To 8
            valeur = VITALE.accidenttravail.Fields(indice)
        Next
        ' The first entry is offered if Fields(4) is set, or if both Fields(3) and Fields(5) are
        ' set.
        If Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(4) <> "" Or
            (Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(3) <> "" And
             Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(5) <> "") Then

            ' Here the number is padded to eight digits rather than nine as in Command1_Click, and
            ' it is first read as yyyymmdd, so "20230415" gives strdate "15/04/2023".
            Dim strnum As String = Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(5).PadLeft(8, "0")
            Dim strdate As String = Mid$(strnum, 7, 2) & "/" & Mid$(strnum, 5, 2) & "/" & Microsoft.VisualBasic.Left(strnum, 4)
            ' When Fields(4) is "01" or the yyyymmdd reading is not a valid date, the label uses
            ' the other layout. That layout takes the year from characters 1-2, the day from 3-4
            ' (less 20 when above 20) and the month from 5-6, and the label also shows the padded
            ' number after n°.
            If Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(4) = "01" Or Not IsDate(strdate) Then
                '===> Date d'accident = JJ | 20 + MM | yymmdd
                ' Mais certaines AT en carte sont souvent à l'envers

                Dim m07 As String = Mid(strnum, 5, 2)
                Dim d07 As String = Mid(strnum, 3, 2)
                If CDbl(d07) > 20 Then d07 = CDbl(d07) - 20
                Dim y08 As String = Microsoft.VisualBasic.Left(strnum, 2)
                Option1.Text = Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(3) & " " &
                                    Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(4) & " n° " & strnum & " du " &
                                     CDate(m07 & "/" & d07 & "/" & y08).ToString("dd/MM/yyyy")
            Else
                Option1.Text = Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(3) & " " &
                                Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(4) & " du " & strdate
            End If
        Else
            Option1.Visible = False
        End If

        ' The second entry follows the same rules on Fields(6) to Fields(8), and is also hidden
        ' when Fields(8) is just "0".
        If Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(7) <> "" Or
            (Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(6) <> "" And
             Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(8) <> "" And
                Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(8) <> "0") Then
            Option2.Visible = True
            Dim strnum As String = Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(8).PadLeft(8, "0")
            Dim strdate As String = Mid$(strnum, 7, 2) & "/" & Mid$(strnum, 5, 2) & "/" & Microsoft.VisualBasic.Left(strnum, 4)
            If Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(7) = "01" Or Not IsDate(strdate) Then
                '===> Normalement  Date d'accident = JJ | 20 + MM | yymmdd
                ' Mais certaines AT en carte sont souvent à l'envers

                Dim m07 As String = Mid(strnum, 5, 2)
                Dim d07 As String = Mid(strnum, 3, 2)
                If CDbl(d07) > 20 Then d07 = CDbl(d07) - 20
                Dim y08 As String = Microsoft.VisualBasic.Left(strnum, 2)
                Option2.Text = Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(6) & " " &
                                    Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(7) & " n° " & strnum & " du " &
                                     CDate(m07 & "/" & d07 & "/" & y08).ToString("dd/MM/yyyy")
            Else
                Option2.Text = Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(6) & " " &
                                    Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(7) & " du " & strdate
            End If
        Else
            Option2.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Reacts only when the option becomes checked, reading Checked from eventSender through late
    ''' binding.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        If eventSender.Checked Then
            Dim hnumcaisse As String
            ' Formats the first entry's fund number as nine padded digits grouped 2, 3 and 4, so
            ' "11234567" shows as "01 123 4567".
            hnumcaisse = Microsoft.VisualBasic.Left(Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(3).PadLeft(9, "0"), 2) & " " & Mid(Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(3).PadLeft(9, "0"), 3, 3) & " " & Mid(Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(3).PadLeft(9, "0"), 6, 4)
            Label1.Text = "Flux envoyé à " & hnumcaisse

        End If


    End Sub

    ''' <summary>
    ''' Mirrors Option1_CheckedChanged for the second entry's fund number in Fields(6).
    ''' </summary>
    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
        If eventSender.Checked Then
            Dim fnumcaisse As String
            fnumcaisse = Microsoft.VisualBasic.Left(Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(6).PadLeft(9, "0"), 2) & " " & Mid(Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(6).PadLeft(9, "0"), 3, 3) & " " & Mid(Structures_publiques_cartevitale.VITALE.accidenttravail.Fields(6).PadLeft(9, "0"), 6, 4)
            Label1.Text = "Flux envoyé à " & fnumcaisse

        End If

    End Sub

End Class
End Namespace
