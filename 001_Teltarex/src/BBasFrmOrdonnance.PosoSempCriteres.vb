' Builds text summaries of a patient's clinical criteria, rebuilds computed key columns in two DAO
' tables, and recomputes dosing records. MajPoso walks each take through MajPrise, then
' MajDureeDansPoso, and from those it derives the combined label, the totals and validity.
' MajFrequenceDansPrise and MajQuantiteDansPrise refresh one take's frequency and quantity.
' InitPosoSemp resolves the quantity, frequency and duration units of a PosoSemp record, turns its
' frequency label into days and sets FlgValide, which the two PosoSemp label functions then test.
' Units are reloaded only when a stored unit number differs from the cached unit's NumUnite.
' Option Compare Text makes every string comparison below case-insensitive.
Option Compare Text

#Region "Imports"

Imports System.Math

Imports Microsoft.VisualBasic.Compatibility

Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core

Imports Teleservices
Imports TransCAM
Imports CMI
Imports ModuleIO
Imports objCAM = TransCAM.ObjetCAM
Imports APP = TransCAM.TempsPrec


#End Region


Partial Module BBasFrmOrdonnance

#Region "Criteres patient"

    ''' <summary>
    ''' Fields are separated by three spaces. Sex codes 2, 3 and 5 give feminine and 1 and 4 give
    ''' masculine; any other code leaves sex out. Each measure shows its value and date when
    ''' positive, otherwise "NON SAISI". CInt rounds height to the nearest integer with ties to
    ''' even, so 172.5 shows as 172cm and 173.5 as 174cm.
    ''' </summary>
    Public Function LibelleCriterePatient(ByRef patient As BasCommun.TypePatient) As String
        Dim libelle As String = ""

        libelle = libelle & "Age = " & LibelleAge(patient.age) & "   "

        If (patient.sexe = 2 Or patient.sexe = 3 Or patient.sexe = 5) Then
            libelle = libelle & "Sexe Feminin   "
        Else
            If (patient.sexe = 1 Or patient.sexe = 4) Then
                libelle = libelle & "Sexe Masculin   "
            End If
        End If

        If (patient.Poids > 0) Then
            libelle = libelle & "Poids = " & patient.SPoids & "Kg ( " & CStr(patient.DatePoids) & " )   "
        Else
            libelle = libelle & "Poids = NON SAISI   "
        End If

        If (patient.taille > 0) Then
            libelle = libelle & "Taille = " & CStr(CInt(patient.taille)) & "cm ( " & CStr(patient.DateTaille) & " )   "
        Else
            libelle = libelle & "Taille = NON SAISI   "
        End If

        If (patient.ClairanceCreatinine > 0) Then
            libelle = libelle & "Clairance Creatinine = " & CStr(patient.ClairanceCreatinine) & "mL/min ( " & CStr(patient.DateClairanceCreatinine) & " )   "
        Else
            libelle = libelle & "Clairance Creatinine = NON SAISI   "
        End If

        If (patient.DebitFiltrationGlomerulaire > 0) Then
            libelle = libelle & "Debit Filtration Glomerulaire = " & CStr(patient.DebitFiltrationGlomerulaire) & "mL/min/1,73m² ( " & CStr(patient.DateDebitFiltrationGlomerulaire) & " )"
        Else
            libelle = libelle & "Debit Filtration Glomerulaire = NON SAISI"
        End If

        Return libelle
    End Function

    ''' <summary>
    ''' Same layout as LibelleCriterePatient, but sex is left out, age is followed by "   -   ", and
    ''' a low-weight warning can be added. It also writes the shared BasCommun.date_prescription
    ''' when that is unset.
    ''' </summary>
    Public Function CriterePatient(ByRef patient As BasCommun.TypePatient) As String
        Dim libelle As String = ""

        libelle = libelle & "Age = " & LibelleAge(patient.age) & "   -   "

        If (patient.Poids > 0) Then
            libelle = libelle & "Poids = " & patient.SPoids & "Kg ( " & CStr(patient.DatePoids) & " )"

            ' date_prescription is kept as a string, so it is filled with the current time as text
            ' and parsed back with CDate below.
            If (BasCommun.date_prescription Is Nothing) Then
                BasCommun.date_prescription = CStr(DateTime.Now)
            End If

            ' Both sides are evaluated because the operator is And. The warning appears only when
            ' weight is under 30 and was recorded strictly before the prescription date: 25 kg
            ' weighed the previous day triggers it, and 25 kg weighed at or after the prescription
            ' time does not.
            If (patient.Poids < 30 And patient.DatePoids < CDate(BasCommun.date_prescription)) Then
                libelle = libelle & " < 30Kg (variation peut impacter les thérapeutiques médicamenteuses) "
            End If
        Else
            libelle = libelle & "Poids = NON SAISI"
        End If

        ' Added after both branches, so the weight part is always followed by the separator.
        libelle = libelle & "   "

        If (patient.taille > 0) Then
            libelle = libelle & "Taille = " & CStr(CInt(patient.taille)) & "cm ( " & CStr(patient.DateTaille) & " )   "
        Else
            libelle = libelle & "Taille = NON SAISI   "
        End If

        If (patient.ClairanceCreatinine > 0) Then
            libelle = libelle & "Clairance Creatinine = " & CStr(patient.ClairanceCreatinine) & "mL/min ( " & CStr(patient.DateClairanceCreatinine) & " )   "
        Else
            libelle = libelle & "Clairance Creatinine = NON SAISI   "
        End If

        If (patient.DebitFiltrationGlomerulaire > 0) Then
            libelle = libelle & "Debit Filtration Glomerulaire = " & CStr(patient.DebitFiltrationGlomerulaire) & "mL/min/1,73m² ( " & CStr(patient.DateDebitFiltrationGlomerulaire) & " )"
        Else
            libelle = libelle & "Debit Filtration Glomerulaire = NON SAISI"
        End If

        Return libelle
    End Function

#End Region

#Region "Tables"

    ''' <summary>
    ''' Rebuilds t27's Num column from field f0: the index and column are dropped, the column is
    ''' re-added, every record is filled in, and then the index is re-created. The index goes first
    ''' so that the column it covers can be removed.
    ''' </summary>
    Public Sub CreationNumTablet27(ByRef db As DAO.Database)
        Dim rs As DAO.Recordset = Nothing

        BasBase.SupprimeIndex(db, "t27", "num")
        BasBase.SupprimeChamp(db, "t27", "Num")
        BasBase.AjouteChamp(db, "t27", "Num", 4, Nothing, 0)

        ' If the table cannot be opened, Stop halts execution here.
        If Not Teleservices.BaseUtil.OuvertureTable(db, rs, "t27", 0, False, "") Then Stop

        Do While Not rs.EOF
            Teleservices.BaseUtil.EditEnr(rs, Nothing)
            ' Joins the first four characters of f0 with the character code of its fifth
            ' character, formatted to at least two digits. For example, "1234A" gives "1234" &
            ' "65" = 123465, and a code above 99 such as 'z' gives 1234122. f0 needs at least five
            ' characters, because Asc of an empty string raises an error.
            rs.Fields("num").Value = Val(Left(CStr(rs.Fields("f0").Value), 4) & VB6.Format(Asc(Mid(CStr(rs.Fields("f0").Value), 5)), "00"))
            Teleservices.BaseUtil.UpdateEnr(rs, False)
            rs.MoveNext()
        Loop

        rs.Close()
        rs = Nothing

        BasBase.AjouteIndex(db, "t27", "num", False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Same drop, refill and re-index sequence as for t27, applied to t4b with a different formula.
    ''' </summary>
    Public Sub CreationNumTablet4b(ByRef db As DAO.Database)
        Dim rs As DAO.Recordset = Nothing

        BasBase.SupprimeIndex(db, "t4b", "num")
        BasBase.SupprimeChamp(db, "t4b", "Num")
        BasBase.AjouteChamp(db, "t4b", "Num", 4, Nothing, 0)

        Teleservices.BaseUtil.OuvertureTable(db, rs, "t4b", 0, False, "")

        Do While Not rs.EOF
            Teleservices.BaseUtil.EditEnr(rs, Nothing)
            ' Appends a digit 4 to the numeric value of f0: "57" gives 574. A non-numeric f0 is
            ' read by Val as 0 and gives 4.
            rs.Fields("num").Value = 10 * Val(rs.Fields("f0").Value) + 4
            Teleservices.BaseUtil.UpdateEnr(rs, False)
            rs.MoveNext()
        Loop

        rs.Close()
        rs = Nothing

        BasBase.AjouteIndex(db, "t4b", "num", False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

#End Region

#Region "Posologies"

    ''' <summary>
    ''' Recomputes every derived field of a posology from its takes and duration. The take sums are
    ''' used for the total quantity and for the validity flag.
    ''' </summary>
    Public Sub MajPoso(ByRef poso As TypePoso)
        Dim i As Short

        poso.LibellePoso = ""
        poso.QuantiteTotalPoso = 0
        poso.QuantiteTotalePrises = 0
        poso.QuantiteTotalePrisesParHeure = 0
        poso.QuantiteTotaleAbsolu = 0
        poso.FlgValide = False
        poso.FlgPosoCompatibleHas = True

        For i = 0 To poso.NbPrise - 1
            MajPrise(poso.Prise(i))

            ' The first take is kept even with an empty label. A later take with an empty label
            ' cuts the list at that index, so neither it nor any take after it is added to the
            ' label or the sums.
            If (poso.Prise(i).LibellePrise = "" And i > 0) Then
                poso.NbPrise = i
                Exit For
            End If

            If (poso.Prise(i).LibellePrise <> "") Then
                If (poso.LibellePoso <> "") Then poso.LibellePoso = poso.LibellePoso & " , "
                poso.LibellePoso = poso.LibellePoso & poso.Prise(i).LibellePrise
            End If

            ' The posology is compatible only if every kept take is.
            poso.FlgPosoCompatibleHas = poso.FlgPosoCompatibleHas And poso.Prise(i).FlgPriseCompatibleHas
            poso.QuantiteTotalePrises = poso.QuantiteTotalePrises + poso.Prise(i).QuantiteTotalePrise
            poso.QuantiteTotalePrisesParHeure = poso.QuantiteTotalePrisesParHeure + poso.Prise(i).QuantiteTotalePriseParHeure
            poso.QuantiteTotaleAbsolu = poso.QuantiteTotaleAbsolu + poso.Prise(i).QuantitePrise
        Next

        If (poso.NbPrise > 0) Then
            ' Shrinks the array to the kept takes. When NbPrise is 0, the array is left as it was.
            ReDim Preserve poso.Prise(poso.NbPrise - 1)
        End If

        MajDureeDansPoso(poso.Duree)

        If (poso.Duree.LibelleDuree <> "") Then
            If (poso.LibellePoso <> "") Then poso.LibellePoso = poso.LibellePoso & " , "
            poso.LibellePoso = poso.LibellePoso & poso.Duree.LibelleDuree
        End If

        ' Example: takes summing to 3 with a 7-day duration give 21. Without a duration unit,
        ' DureePosoEnJours is 0, so the total is 0.
        poso.QuantiteTotalPoso = poso.QuantiteTotalePrises * poso.Duree.DureePosoEnJours

        ' Guarantees that Prise(0) exists for the validity test that follows.
        If (poso.Prise Is Nothing) Then ReDim poso.Prise(0)

        ' Only the first take's frequency counts. The posology is valid when that frequency in
        ' days times the summed take quantity is positive.
        poso.FlgValide = (poso.QuantiteTotalePrises * poso.Prise(0).FrequencePriseEnJours > 0)
    End Sub

    ''' <summary>
    ''' Unit number 0 clears the frequency. Otherwise the unit is reloaded only when its number
    ''' changed. A label and a day value are set when the count is positive or the unit carries no
    ''' amount.
    ''' </summary>
    Public Sub MajFrequenceDansPrise(ByRef Prise As TypePrise)
        Prise.LibelleFrequence = ""
        Prise.FrequencePriseEnJours = 0

        If (Prise.NumUniteFrequence = 0) Then
            Prise.UniteFrequence = razUnite()
        Else
            If Not (Prise.NumUniteFrequence = Prise.UniteFrequence.NumUnite) Then
                Prise.UniteFrequence = razUnite()
                getInfosUnitePosoFrequence(Prise.UniteFrequence, Prise.NumUniteFrequence)
            End If

            If (Prise.FrequencePrise > 0 Or Not Prise.UniteFrequence.FlgAvecUnite) Then
                Prise.LibelleFrequence = BasCommun.Transformer(Prise.FrequencePrise, Prise.UniteFrequence.libelle, Nothing)
                ' Default day value when the count is 0, used for units without an amount.
                Prise.FrequencePriseEnJours = Prise.UniteFrequence.OrdreGrandeur

                If (Prise.FrequencePrise > 0) Then
                    ' Units numbered 117 to 121 divide the unit's magnitude by the count, and all
                    ' others multiply. With OrdreGrandeur 1 and a count of 3, that gives about
                    ' 0.333 for the first group and 3 for the rest.
                    If (Prise.NumUniteFrequence >= 117 And Prise.NumUniteFrequence <= 121) Then
                        Prise.FrequencePriseEnJours = Prise.UniteFrequence.OrdreGrandeur / Prise.FrequencePrise
                    Else
                        Prise.FrequencePriseEnJours = Prise.FrequencePrise * Prise.UniteFrequence.OrdreGrandeur
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, the parameter is the duration part of a posology. With NbDuree 2 and a
    ''' unit whose OrdreGrandeur is 7, DureePosoEnJours is 14. A unit number of 0 or a count of 0
    ''' gives an empty label and 0 days.
    ''' </summary>
    Public Sub MajDureeDansPoso(ByRef poso As TypeDuree)
        If (poso.NumUniteDuree = 0) Then
            poso.DureePosoEnJours = 0
            poso.LibelleDuree = ""
        Else
            If Not (poso.NumUniteDuree = poso.UniteDuree.NumUnite) Then
                poso.UniteDuree = razUnite()
                getInfosUnitePosoDuree(poso.UniteDuree, poso.NumUniteDuree)
            End If

            If (poso.NbDuree = 0) Then
                poso.LibelleDuree = ""
                poso.DureePosoEnJours = 0
            Else
                poso.LibelleDuree = BasCommun.Transformer(poso.NbDuree, poso.UniteDuree.libelle, Nothing)
                poso.DureePosoEnJours = poso.NbDuree * poso.UniteDuree.OrdreGrandeur
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the quantity unit when its number changed, then rebuilds the quantity label from the
    ''' quantity text as entered.
    ''' </summary>
    Public Sub MajQuantiteDansPrise(ByRef Prise As TypePrise)
        If Not (Prise.NumUniteQuantite = Prise.UniteQuantite.NumUnite) Then
            ' Old-norm takes (version 1 or lower) are read through the old interface. When the
            ' current interface knows the same label, the take is moved to the new unit number and
            ' version 2, so the next call skips this reload.
            If (Prise.numVersionNorme <= 1 And vidal.VidalLibrary) Then
                Prise.UniteQuantite = vidal.interface_vidal_old.LectureUniteParNum(Prise.NumUniteQuantite)

                Dim uniteNorme As TypeUnite = vidal.interface_vidal.LectureUniteParLibelle(Prise.UniteQuantite.libelle)
                If (uniteNorme.FlgValide) Then
                    Prise.UniteQuantite = uniteNorme
                    Prise.NumUniteQuantite = uniteNorme.NumUnite
                    Prise.numVersionNorme = 2
                End If
            Else
                Prise.UniteQuantite = vidal.interface_vidal.LectureUniteParNum(Prise.NumUniteQuantite)
                ' Without the library, the version number is left unchanged.
                If (vidal.VidalLibrary) Then Prise.numVersionNorme = 2
            End If
        End If

        Prise.LibelleQuantite = ""

        If (Prise.QuantitePrise > 0) Then
            Prise.LibelleQuantite = Prise.LibelleQuantitePriseSaisie & " "

            ' Quantities above 1 take the plural label, so 1.5 is plural and 1 is singular. The
            ' symbol, when present, is appended in parentheses.
            If (Prise.QuantitePrise > 1) Then
                Prise.LibelleQuantite = Prise.LibelleQuantite & Prise.UniteQuantite.libellePluriel
            Else
                Prise.LibelleQuantite = Prise.LibelleQuantite & Prise.UniteQuantite.libelle
            End If

            If (Prise.UniteQuantite.Symbole <> "") Then Prise.LibelleQuantite = Prise.LibelleQuantite & " (" & Prise.UniteQuantite.Symbole & ")"
        End If
    End Sub

    ''' <summary>
    ''' The derived fields are reset first so that stale units and day values from a previous call
    ''' cannot survive a failed lookup.
    ''' </summary>
    Public Sub InitPosoSemp(ByRef PosoSemp As TypePosoSemp, ByRef Medicament As TypeMedicament)
        Dim posSeparateur As Short

        PosoSemp.FlgValide = False
        PosoSemp.UniteQuantite = razUnite()
        PosoSemp.LibelleQuantitePatient = ""
        PosoSemp.LibelleQuantitePatientPluriel = ""
        PosoSemp.DebutLibelleUniteQuantite = ""
        PosoSemp.FinLibelleUniteQuantite = ""
        PosoSemp.UniteQuantitePatient = razUnite()
        PosoSemp.UniteFrequence = razUnite()
        PosoSemp.FrequenceSempEnJours = 0
        PosoSemp.UniteDuree = razUnite()
        PosoSemp.DureeSempEnJours = 0

        ' Quantite
        If Not (PosoSemp.NumUniteQuantite = PosoSemp.UniteQuantite.NumUnite) Then PosoSemp.UniteQuantite = vidal.interface_vidal.LectureUniteParNum(PosoSemp.NumUniteQuantite)

        If (PosoSemp.UniteQuantite.FlgValide) Then
            PosoSemp.LibelleQuantitePatient = PosoSemp.UniteQuantite.libelle
            PosoSemp.LibelleQuantitePatientPluriel = PosoSemp.UniteQuantite.libellePluriel
            PosoSemp.DebutLibelleUniteQuantite = PosoSemp.UniteQuantite.libelle
            PosoSemp.FinLibelleUniteQuantite = ""

            ' Splits a compound unit label such as "mg/kg" into "mg" and "kg".
            posSeparateur = InStr(PosoSemp.UniteQuantite.libelle, "/", CompareMethod.Text)
            If (posSeparateur > 0) Then
                PosoSemp.DebutLibelleUniteQuantite = Trim(Mid(PosoSemp.UniteQuantite.libelle, 1, posSeparateur - 1))
                PosoSemp.FinLibelleUniteQuantite = Trim(Mid(PosoSemp.UniteQuantite.libelle, posSeparateur + 1))
            End If

            If (posSeparateur = 0) Then
                ' For "mg par kg", InStr returns 3, the space before "par". Mid(1, 3) gives "mg "
                ' and Mid from 7 gives " kg", and both are trimmed.
                posSeparateur = InStr(PosoSemp.UniteQuantite.libelle, " par ", CompareMethod.Text)
                If (posSeparateur > 0) Then
                    PosoSemp.DebutLibelleUniteQuantite = Trim(Mid(PosoSemp.UniteQuantite.libelle, 1, posSeparateur))
                    PosoSemp.FinLibelleUniteQuantite = Trim(Mid(PosoSemp.UniteQuantite.libelle, posSeparateur + 4))
                End If
            End If

            ' The patient-side unit is looked up by the part of the label before the separator.
            PosoSemp.UniteQuantitePatient = vidal.interface_vidal.LectureUniteParLibelle(PosoSemp.DebutLibelleUniteQuantite)
            AjouteUniteQuantiteParUnite(PosoSemp.UniteQuantitePatient, Medicament, True)
        End If

        ' Frequence
        If Not (PosoSemp.NumUniteFrequence = PosoSemp.UniteFrequence.NumUnite) Then PosoSemp.UniteFrequence = vidal.interface_vidal.LectureUniteParNum(PosoSemp.NumUniteFrequence)

        ' The label is rebuilt only when the frequency unit is valid; otherwise the stored
        ' LibelleFrequenceSemp is kept. Comparisons are case-insensitive, so "Toutes les 6 heures"
        ' matches "toutes les 6 heures" below.
        If (PosoSemp.UniteFrequence.FlgValide) Then PosoSemp.LibelleFrequenceSemp = "Toutes les " & CStr(PosoSemp.FrequencePosoSemp) & " " & PosoSemp.UniteFrequence.libellePluriel

        ' Turns the frequency label into days. Hour-based labels divide by 24, so 8 hours gives
        ' about 0.333. "4 à 6 heures" uses the 4-hour value, a month is 365/12 days and a minute
        ' is 1/1440. Labels checked with InStr = 1 match by prefix, and an unknown label is
        ' reported through StopDev, leaving the 0 from the reset.
        If (PosoSemp.LibelleFrequenceSemp <> "") Then
            If (PosoSemp.LibelleFrequenceSemp = "type de fréquence non-spécifié") Then
                PosoSemp.FrequenceSempEnJours = 0
            ElseIf (PosoSemp.LibelleFrequenceSemp = "1 Prise" Or PosoSemp.LibelleFrequenceSemp = "en 1 Prise") Then
                PosoSemp.FrequenceSempEnJours = 0
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 2 heures") Then
                PosoSemp.FrequenceSempEnJours = 0.083333336F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 3 heures") Then
                PosoSemp.FrequenceSempEnJours = 0.125F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 4 heures") Then
                PosoSemp.FrequenceSempEnJours = 0.16666667F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 5 heures") Then
                PosoSemp.FrequenceSempEnJours = 0.20833333F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 4 à 6 heures") Then
                PosoSemp.FrequenceSempEnJours = 0.16666667F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 6 heures") Then
                PosoSemp.FrequenceSempEnJours = 0.25F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 8 heures") Then
                PosoSemp.FrequenceSempEnJours = 0.33333334F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 12 heures") Then
                PosoSemp.FrequenceSempEnJours = 0.5F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 24 heures") Then
                PosoSemp.FrequenceSempEnJours = 1
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 48 heures") Then
                PosoSemp.FrequenceSempEnJours = 2
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les 72 heures") Then
                PosoSemp.FrequenceSempEnJours = 3
            ElseIf (PosoSemp.LibelleFrequenceSemp = "toutes les n heures") Then
                ' The literal "n" label takes the hour count from FrequencePosoSemp, so 6 gives
                ' 0.25.
                PosoSemp.FrequenceSempEnJours = PosoSemp.FrequencePosoSemp / 24
            ElseIf (InStr(PosoSemp.LibelleFrequenceSemp, "Par 24 heures", CompareMethod.Text) = 1) Then
                PosoSemp.FrequenceSempEnJours = 1
            ElseIf (PosoSemp.LibelleFrequenceSemp = "Par 48 heures") Then
                PosoSemp.FrequenceSempEnJours = 2
            ElseIf (PosoSemp.LibelleFrequenceSemp = "Par 72 heures") Then
                PosoSemp.FrequenceSempEnJours = 3
            ElseIf (PosoSemp.LibelleFrequenceSemp = "Par an") Then
                PosoSemp.FrequenceSempEnJours = 365
            ElseIf (PosoSemp.LibelleFrequenceSemp = "Par jour") Then
                PosoSemp.FrequenceSempEnJours = 1
            ElseIf (PosoSemp.LibelleFrequenceSemp = "Par heure") Then
                PosoSemp.FrequenceSempEnJours = 0.041666668F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "Par minute") Then
                PosoSemp.FrequenceSempEnJours = 0.00069444446F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "Par mois") Then
                PosoSemp.FrequenceSempEnJours = 30.416666F
            ElseIf (PosoSemp.LibelleFrequenceSemp = "Par semaine") Then
                PosoSemp.FrequenceSempEnJours = 7
            ElseIf (InStr(PosoSemp.LibelleFrequenceSemp, "(espacer les prises", CompareMethod.Text) = 1) Then
                PosoSemp.FrequenceSempEnJours = 1
            Else
                Teleservices.fonctionsCommunes.StopDev(".LibelleFrequenceSemp :" & PosoSemp.LibelleFrequenceSemp & BasChaine.CrLf)
            End If
        End If

        ' Duree
        If Not (PosoSemp.NumUniteDuree = PosoSemp.UniteDuree.NumUnite) Then PosoSemp.UniteDuree = vidal.interface_vidal.LectureUniteParNum(PosoSemp.NumUniteDuree)

        ' Dividing by 86400 converts the unit's magnitude from seconds to days: a duration of 3
        ' with OrdreGrandeur 86400 gives 3 days. MajDureeDansPoso multiplies without this
        ' division.
        If (PosoSemp.UniteDuree.FlgValide) Then PosoSemp.DureeSempEnJours = PosoSemp.DureePosoSemp * PosoSemp.UniteDuree.OrdreGrandeur / 86400

        ' Valid when there is a quantity or a duration. Validity is then withdrawn for IdPosoSemp
        ' 9 and above, and for IdPosoSemp 3 or 4 when preference 76 is set.
        PosoSemp.FlgValide = (PosoSemp.QuantitePosoSemp > 0 Or PosoSemp.DureeSempEnJours > 0)

        If Not (PosoSemp.IdPosoSemp < 9) Then PosoSemp.FlgValide = False

        If (bascommun_frm.bpref(76) And (PosoSemp.IdPosoSemp = 3 Or PosoSemp.IdPosoSemp = 4)) Then PosoSemp.FlgValide = False
    End Sub

    ''' <summary>
    ''' A valid record gives the patient quantity, passed through ArrondiCstr with 3, followed by
    ''' its singular label when at most 1 and its plural otherwise, then the frequency, then the
    ''' duration. The duration text follows the frequency with no separator.
    ''' </summary>
    Public Function LibellePosoSempPatient(ByRef PosoSemp As TypePosoSemp) As String
        Dim libelle As String

        If (PosoSemp.FlgValide) Then
            libelle = ""

            If (PosoSemp.QuantitePatient > 0) Then
                libelle = libelle & ArrondiCstr(PosoSemp.QuantitePatient, 3) & " "

                If (PosoSemp.QuantitePatient <= 1) Then
                    libelle = libelle & PosoSemp.LibelleQuantitePatient & " "
                Else
                    libelle = libelle & PosoSemp.LibelleQuantitePatientPluriel
                End If

                libelle = libelle & " " & PosoSemp.LibelleFrequenceSemp
            End If

            If (PosoSemp.DureePosoSemp > 0) Then
                libelle = libelle & ArrondiCstr(PosoSemp.DureePosoSemp, 3)

                If (PosoSemp.DureePosoSemp <= 1) Then
                    libelle = libelle & " " & PosoSemp.UniteDuree.libelle
                Else
                    libelle = libelle & " " & PosoSemp.UniteDuree.libellePluriel
                End If
            End If

            ' The medication-side label is appended in parentheses when the medication unit
            ' differs from the patient unit, or when patient quantity, patient quantity in days
            ' and duration are all 0.
            If (PosoSemp.UniteQuantite.libelle <> PosoSemp.LibelleQuantitePatient Or (PosoSemp.QuantitePatient = 0 And PosoSemp.QuantitePatientEnJours = 0 And PosoSemp.DureePosoSemp = 0)) Then
                libelle = libelle & " ( " & LibellePosoSempMed(PosoSemp)
                libelle = libelle & " )"
            End If

            If (Not PosoSemp.FlgControlable) Then
                libelle = libelle & "  NON CONTROLABLE: " & PosoSemp.LibelleNonControlable
            End If
        Else
            libelle = "PosoSemp + NON VALIDE"
        End If

        Return libelle
    End Function

    ''' <summary>
    ''' Uses the raw medication quantity and unit instead of the patient ones. Each piece is
    ''' followed by a space, so a non-empty result ends with one. With quantity 2 and duration 5,
    ''' the plural labels of both units are used.
    ''' </summary>
    Public Function LibellePosoSempMed(ByRef PosoSemp As TypePosoSemp) As String
        Dim libelle As String

        If (PosoSemp.FlgValide) Then
            libelle = ""

            If (PosoSemp.QuantitePosoSemp > 0) Then
                libelle = libelle & CStr(PosoSemp.QuantitePosoSemp) & " "

                If (PosoSemp.QuantitePosoSemp <= 1) Then
                    libelle = libelle & PosoSemp.UniteQuantite.libelle & " "
                Else
                    libelle = libelle & PosoSemp.UniteQuantite.libellePluriel & " "
                End If

                libelle = libelle & PosoSemp.LibelleFrequenceSemp & " "
            End If

            If (PosoSemp.DureePosoSemp > 0) Then
                libelle = libelle & CStr(PosoSemp.DureePosoSemp) & " "

                If (PosoSemp.DureePosoSemp <= 1) Then
                    libelle = libelle & PosoSemp.UniteDuree.libelle & " "
                Else
                    libelle = libelle & PosoSemp.UniteDuree.libellePluriel & " "
                End If
            End If
        Else
            libelle = "PosoSemp + NON VALIDE"
        End If

        Return libelle
    End Function

#End Region

End Module
