' Checks a prescription drug by drug for interactions and writes each finding into numbered slots
' of the drug's Interaction_Renamed counters and LibelleInteraction texts. The pairwise check
' compares the active substances of one drug with those of the drugs after it in the prescription.
' The food and physiological checks query the drug database through basSQL once per product and
' build their text from the returned rows. The physiological check tests range columns of each row
' against the patient's age, weight, amenorrhee, allaitement, creatinine clearance or sexe. A
' private dose check compares one intake with minimum and maximum reference doses, allowing a 2%
' tolerance.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Partial Friend Class VidalOrdonnanceIntegre
	Implements Vidal_interface

    ''' <summary>
    ''' Counts pairs of active substances that share a class code between drug iMedicament and each
    ''' later drug whose treatment period overlaps it, and returns that count. Only later drugs are
    ''' scanned, so calling it for each index from 0 upward visits each pair of drugs once. Each
    ''' match increments slot 7 on both drugs but appends text to slot 7 of drug iMedicament only.
    ''' Nothing is reset first, so repeated calls keep adding.
    ''' </summary>
    Public Function CalculInteractionSubstances(ByRef Ordonnance As BBasFrmOrdonnance.TypeOrdonnance, ByRef iMedicament As Short, ByRef FlgComparaisonSuivantSeulement As Boolean) As Short Implements Vidal_interface.CalculInteractionSubstances
        Dim j As Short

        Dim n, iSubActMed, iSubActCherchee As Short
        Dim libelle As String
        Dim Codeclasse As String
        Dim FlgInteractionPossible, FlgInteractionTrouve As Boolean

        j = 0
        ' With a single drug, or when this drug has FlgInteraction off, nothing is searched and 0
        ' is returned.
        If (Ordonnance.NbMedicament > 1 And Ordonnance.Medicament(iMedicament).FlgInteraction) Then

            For iSubActMed = 0 To (Ordonnance.Medicament(iMedicament).NbSubstanceActive - 1)

                Codeclasse = Ordonnance.Medicament(iMedicament).SubstanceActive(iSubActMed).CodeClasse

                ' An empty class code is sent to StopDev and that substance is skipped, so two
                ' empty codes never match each other.
                If (Codeclasse.Length = 0) Then
                    Call fonctionsCommunes.StopDev("")
                Else

                    'Recherche d'interaction pour les medicaments suivants
                    For n = (iMedicament + 1) To (Ordonnance.NbMedicament - 1)

                        FlgInteractionPossible = True

                        ' This condition depends only on drug iMedicament. When it has FlgAlerte
                        ' off and the prescription has FlgToutesLesAlertes off, no later drug can
                        ' match.
                        If (Not Ordonnance.Medicament(iMedicament).FlgAlerte And Not Ordonnance.FlgToutesLesAlertes) Then
                            FlgInteractionPossible = False
                        End If
                        If (Not Ordonnance.Medicament(n).FlgInteraction) Then FlgInteractionPossible = False
                        ' The periods must overlap, bounds included. If drug iMedicament runs from
                        ' day 5 to day 10, a drug running days 1 to 4 or days 11 to 15 is
                        ' excluded, while one ending on day 5 is kept.
                        If (DateTime.Compare(Ordonnance.Medicament(n).Posologie.DateFin, Ordonnance.Medicament(iMedicament).Posologie.DateDebut) < 0) Then FlgInteractionPossible = False
                        If (DateTime.Compare(Ordonnance.Medicament(n).Posologie.DateDebut, Ordonnance.Medicament(iMedicament).Posologie.DateFin) > 0) Then
                            '* Il n'y a pas de pharmakinétique entre méd de prise de poso qui se termine avant
                            '* la prise 2 de la suivante
                            FlgInteractionPossible = False
                        End If

                        If (FlgInteractionPossible) Then
                            ' Every substance of drug n is compared, so two substances of drug n
                            ' that share one class code here count as two matches.
                            For iSubActCherchee = 0 To (Ordonnance.Medicament(n).NbSubstanceActive - 1)
                                ' Under Option Compare Text this string equality ignores case.
                                FlgInteractionTrouve = (Ordonnance.Medicament(n).SubstanceActive(iSubActCherchee).CodeClasse = Codeclasse)
                                If (FlgInteractionTrouve) Then
                                    '* Recherche dans le dico des interaction de paire
                                    j = j + 1
                                    'UPGRADE_WARNING: La limite inférieure du tableau a été modifiée de 1 à 0. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AFDF-4DF8-86F5-7FC0ED896D40"'
                                    Ordonnance.Medicament(iMedicament).Interaction_Renamed(7) = CShort(Ordonnance.Medicament(iMedicament).Interaction_Renamed(7) + 1)
                                    'UPGRADE_WARNING: La limite inférieure du tableau a été modifiée de 1 à 0. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AFDF-4DF8-86F5-7FC0ED896D40"'
                                    Ordonnance.Medicament(n).Interaction_Renamed(7) = CShort(Ordonnance.Medicament(n).Interaction_Renamed(7) + 1)
                                    ' The line names both treatments, the class label taken from
                                    ' drug iMedicament and the DateMaj of drug n.
                                    libelle = Ordonnance.Medicament(iMedicament).LibelleTraitement
                                    libelle = libelle & " <==> " & Ordonnance.Medicament(n).LibelleTraitement
                                    libelle = libelle & "   ( Substance Active : " & Ordonnance.Medicament(iMedicament).SubstanceActive(iSubActMed).LibelleClasse & " )"
                                    libelle = libelle & "   ( Date Maj: " & Ordonnance.Medicament(n).DateMaj & " )"
                                    'UPGRADE_WARNING: La limite inférieure du tableau a été modifiée de 1 à 0. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-AFDF-4DF8-86F5-7FC0ED896D40"'
                                    Ordonnance.Medicament(iMedicament).LibelleInteraction(7) = Ordonnance.Medicament(iMedicament).LibelleInteraction(7) & libelle & CrLf
                                End If
                            Next iSubActCherchee
                        End If
                    Next n
                End If
            Next iSubActMed
        End If

        ' j counts only the matches of this call, while the slot 7 counters keep growing across
        ' calls.
        CalculInteractionSubstances = j

    End Function

    ''' <summary>
    ''' Counts food interactions by querying, for each product of the drug, the rows whose t52.f2
    ''' equals 1991. The count and text are stored in slot 11, overwriting earlier values. The text
    ''' is also returned through libelle, which is cleared first even if the caller passed text in.
    ''' </summary>
    Public Function CalculInteractionAlimentaire(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionAlimentaire

        Dim InteractionFound, c, j As Short


        Dim rs As DAO.Recordset
        Dim Champ, critere As String

        Dim NbrInteraction As String

        InteractionFound = 0
        libelle = ""
        NbrInteraction = ""

        ' In dev mode, a drug without CodeSpecialiteGlobal is reported to StopDev before any query
        ' is run.
        If (fonctionsCommunes.FlgDev And Medicament.CodeSpecialiteGlobal = "") Then

            Call fonctionsCommunes.StopDev("")
        End If

        '------------------------------------------------------------------------------------------
        '* Calcul de Interaction_renamed(11) : Non positif , Interaction Alimentaire globale
        '------------------------------------------------------------------------------------------
        '* Recherche de Libelle Interaction pour toutes les interactions alimentaires globales
        '* 22 sept 2004 / Comparaison par produit et non plus par globale
        '*

        For c = 0 To (Medicament.NbProduit - 1)

            ' With the left join, an interaction row is kept even without a matching t45 record,
            ' while rows without a t50 record are dropped.
            Champ = " ( ( t52 "
            Champ = Champ & " inner join t50 on t52.f0 = t50.f0 )"
            Champ = Champ & " left join t45 on t52.f6 = t45.f0 )"

            ' The product code is placed between quotes as is. 1991 is the same t52.f2 code that
            ' CalculInteractionPhysio leaves without a match.
            critere = "t52.f1= '" & Medicament.produit(c).CodeProduit & "' AND t52.f2 = 1991"

            rs = basSQL.SqlSelect(BasCommun.db_med, Champ, critere, NbrInteraction)
            ' Each row adds one to the count, so a product with three rows and another with two
            ' give 5.
            For j = 0 To (rs.RecordCount - 1)
                '* Interaction Possible
                InteractionFound = InteractionFound + 1
                ' A null fc becomes an empty string, so the date part still appears, with nothing
                ' inside it.
                libelle = libelle & "Interaction Alimentaire : " & Medicament.LibelleTraitement & " <=> " + rs.Fields("t50.f1").Value + "   ( Date Maj: " + BasSysteme.RemplaceNull((rs.Fields("fc").Value), "") + " )" + CrLf
                '* Recherche commentaire long
                If (BasSysteme.RemplaceNull(rs.Fields("t52.f3").Value, "") <> "") Then
                    ' The long and short comments are each added only when they are non-empty
                    ' after null replacement. Each is decompressed, reformatted with argument 3
                    ' and indented by three spaces.
                    libelle = libelle & "   " & StringUtil.MiseEnFormeChaine(BasChaine.DeCompresseChaine(rs.Fields("t52.f3").Value), 3) & CrLf
                End If
                '* Recherche commentaire court
                If (BasSysteme.RemplaceNull(rs.Fields("t52.f5").Value, "") <> "") Then
                    libelle = libelle & "   " & StringUtil.MiseEnFormeChaine(BasChaine.DeCompresseChaine(rs.Fields("t52.f5").Value), 3) & CrLf
                End If
                libelle = libelle & CrLf
                rs.MoveNext()
            Next j
            ' The recordset is closed for each product before the next query opens a new one.
            rs.Close()
            rs = Nothing
        Next c

        ' The abstracts reference, ending in 11, is added once after all products, and only when
        ' at least one row produced text.
        If (libelle <> "") Then
            '* Detail dans les Abstracts
            libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & 11 & ")" & CrLf & CrLf
        End If

        Medicament.Interaction_Renamed(11) = InteractionFound
        Medicament.LibelleInteraction(11) = libelle
        CalculInteractionAlimentaire = InteractionFound

    End Function


    ''' <summary>
    ''' Loads record n of table cor and either replaces the whole medicament with the structure
    ''' returned by TransfertMedicamentBaseMemoire, or keeps it and copies its name. The replacement
    ''' happens only when nummedv8 is positive and FlgPassageMedEnVersion8 is set.
    ''' </summary>
    Public Function getBaseInfosMed(ByRef medicament As BBasFrmOrdonnance.TypeMedicament, ByVal n As Integer, ByVal FlgPassageMedEnVersion8 As Boolean) As Boolean Implements Vidal_interface.getBaseInfosMed
        Dim rs As DAO.Recordset

        rs = basSQL.SelEnrNum(BasCommun.db_med, "cor", n)
        ' An empty result is reported to StopDev, and the fields are then read without another
        ' check.
        If (rs.RecordCount = 0) Then
            Call fonctionsCommunes.StopDev("")
        End If

        ' NumMed is set before the test, so a zero or negative value takes the else branch even
        ' when version 8 is requested.
        medicament.NumMed = rs.Fields("nummedv8").Value

        If (medicament.NumMed > 0 And FlgPassageMedEnVersion8) Then
            medicament.FlgMedEnVersion8 = True
            'UPGRADE_WARNING: L'objet TransfertMedicamentBaseMemoire(medicament.NumMed, patient) a été découvert. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
            medicament = BBasFrmOrdonnance.TransfertMedicamentBaseMemoire(medicament.NumMed, BasCommun.patient)
        Else
            medicament.FlgMedEnVersion8 = False
            medicament.LibelleMed = rs.Fields("nom").Value
        End If

    End Function


    ''' <summary>
    ''' Checks each product of the drug against the patient's physiological data and stores the
    ''' count and text in slot 3, overwriting earlier values. For each product, one query returns
    ''' rows that carry a t52.f2 code and a t2a.f0 criterion. Direct codes match when the patient
    ''' value lies inside the range from t2g.f1 to t2g.f2. Inverse codes match when the value lies
    ''' strictly between those bounds taken in reverse order.
    ''' </summary>
    Public Function CalculInteractionPhysio(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPhysio
        '-------------------------------------------------------------------------------------------------------------------------------

        Dim InteractionFound As Short

        Dim iprod, iphysio As Short
        Dim rs As DAO.Recordset
        Dim champ, critere, valeur As String

        Dim Interac As Boolean
        Dim NbrInteraction As String
        Dim PatienteRisque, InteracAlaimitdAge As Boolean
        InteractionFound = 0

        libelle = ""
        NbrInteraction = ""


        ' InteracAlaimitdAge records whether any product gave a direct amenorrhee or allaitement
        ' match, and it picks the abstracts suffix at the end.
        InteracAlaimitdAge = False

        If (fonctionsCommunes.FlgDev And Medicament.CodeSpecialiteGlobal = "") Then

            Call fonctionsCommunes.StopDev("")

        End If

        For iprod = 0 To (Medicament.NbProduit - 1)


            ' Only inner joins are used, so an interaction row that lacks a t50, t2g, t2a or t1c
            ' record is not returned at all.
            champ = "((((t52"
            champ = champ & " inner join t50 on t52.f0 = t50.f0 )"
            champ = champ & " inner join t2g on t50.f0 = t2g.f4 )"
            champ = champ & " inner join t2a on t2g.f0 = t2a.f0 )"
            champ = champ & " inner join t1c on t52.f2 = t1c.f0 )"

            critere = "t52.f1= '" & Medicament.produit(iprod).CodeProduit & "'"

            ' PatienteRisque is computed for each product although it depends only on the patient:
            ' age strictly between 15 and 50 with sexe 2, 3 or 5. For example, age "32" with sexe
            ' 2 gives True, and age "50" gives False.
            rs = basSQL.SqlSelect(BasCommun.db_med, champ, critere, NbrInteraction)

            '*---------------------
            '* Calcul du risque de patiente pour une CI rarement
            PatienteRisque = ((Val(patient.age) > 15) And (Val(patient.age) < 50) And (patient.sexe = 2 Or patient.sexe = 3 Or patient.sexe = 5))
            '* FIN
            '*------------------
            For iphysio = 0 To (rs.RecordCount - 1)
                ' Interac is reset for each row, so a match on one row never carries over to the
                ' next.
                Interac = False

                '* Se fabriquer une Condition de test
                Select Case BasSysteme.RemplaceNull(rs.Fields("t52.f2").Value, 0)
                    ' A null code becomes 0 and never matches.
                    Case 0 : Interac = False
                    ' For these codes a row matches when the patient value lies from t2g.f1 to
                    ' t2g.f2, both bounds included.
                    Case 2990, 2991, 2996, 2999
                        '* CI
                        Select Case BasSysteme.RemplaceNull(rs.Fields("t2a.f0").Value, 0)
                            Case 0
                                Interac = False
                            Case 1 '* Comparaison des Ages
                                ' Age is a string converted with Val. Age "10" against bounds 0
                                ' and 12 matches, and a non-numeric age gives 0.
                                If (Val(patient.age) >= rs.Fields("t2g.f1").Value And Val(patient.age) <= rs.Fields("t2g.f2").Value) Then
                                    Interac = True
                                    valeur = "Age du patient = " & Int(Val(patient.age)) & " ans"
                                End If
                            Case 2 '* Poids
                                ' Weight, and creatinine clearance below, are tested only when
                                ' positive, so an unknown value of 0 never matches.
                                If (patient.Poids > 0) Then
                                    If (patient.Poids >= rs.Fields("t2g.f1").Value And patient.Poids <= rs.Fields("t2g.f2").Value) Then
                                        Interac = True
                                    End If
                                End If
                            Case 3 '* Amenorrhee
                                If (patient.Amenorrhee > 0) Then
                                    ' A t2g.f2 of 0 removes the upper bound, so amenorrhee 20
                                    ' against bounds 12 and 0 matches. When amenorrhee is unknown,
                                    ' PatienteRisque alone makes the row match.
                                    If (patient.Amenorrhee >= rs.Fields("t2g.f1").Value And (patient.Amenorrhee <= rs.Fields("t2g.f2").Value Or rs.Fields("t2g.f2").Value = 0)) Then
                                        Interac = True
                                        InteracAlaimitdAge = True
                                    End If
                                ElseIf PatienteRisque Then
                                    valeur = "Patiente en Age de procréer"
                                    Interac = True
                                    InteracAlaimitdAge = True
                                End If
                            Case 4 '* Allaitement
                                ' Allaitement follows the same rules as amenorrhee: an open upper
                                ' bound when t2g.f2 is 0, and PatienteRisque as the fallback when
                                ' the value is unknown.
                                If (patient.Allaitement > 0) Then
                                    If (patient.Allaitement >= rs.Fields("t2g.f1").Value And (patient.Allaitement <= rs.Fields("t2g.f2").Value Or rs.Fields("t2g.f2").Value = 0)) Then
                                        Interac = True
                                        InteracAlaimitdAge = True
                                    End If
                                ElseIf PatienteRisque Then
                                    valeur = "Patiente en Age d'allaiter"
                                    Interac = True
                                    InteracAlaimitdAge = True
                                End If
                            Case 5 '* Clairance Creatinine
                                If (patient.ClairanceCreatinine > 0) Then
                                    If (patient.ClairanceCreatinine >= rs.Fields("t2g.f1").Value And patient.ClairanceCreatinine <= rs.Fields("t2g.f2").Value) Then
                                        Interac = True
                                    End If
                                End If
                            Case 6 '* Sexe du patient
                                ' Sexe is compared numerically against the range, with no guard
                                ' for an unknown value.
                                If (patient.sexe >= rs.Fields("t2g.f1").Value And patient.sexe <= rs.Fields("t2g.f2").Value) Then
                                    Interac = True
                                End If
                            ' A criterion outside 0 to 6 goes to StopDev, and Interac stays False.
                            Case Else
                                Call fonctionsCommunes.StopDev("")
                        End Select

                    ' Inverse codes match when the value is below t2g.f1 and above t2g.f2, so they
                    ' can only match when t2g.f1 is greater than t2g.f2. For example, age 5 with
                    ' bounds 12 and 2 matches. These branches never set InteracAlaimitdAge.
                    Case 2988, 2994
                        '* Interaction inverse
                        Select Case BasSysteme.RemplaceNull(rs.Fields("t2a.f0").Value, 0)
                            Case 0
                                Interac = False
                            Case 1 '* Comparaison des Ages
                                If (Val(patient.age) < rs.Fields("t2g.f1").Value And Val(patient.age) > rs.Fields("t2g.f2").Value) Then
                                    Interac = True
                                End If
                            Case 2 '* Poids
                                If (patient.Poids > 0) Then
                                    If (patient.Poids < rs.Fields("t2g.f1").Value And patient.Poids > rs.Fields("t2g.f2").Value) Then
                                        Interac = True
                                    End If
                                End If
                            Case 3 '* Amenorrhee
                                If (patient.Amenorrhee > 0) Then
                                    ' A t2g.f2 of 0 means no lower bound, so any positive amenorrhee
                                    ' below t2g.f1 matches.
                                    If (patient.Amenorrhee < rs.Fields("t2g.f1").Value And (patient.Amenorrhee > rs.Fields("t2g.f2").Value Or rs.Fields("t2g.f2").Value = 0)) Then
                                        Interac = True
                                    End If
                                ElseIf PatienteRisque Then
                                    valeur = "Patiente en Age de procréer"
                                    Interac = True
                                End If
                            Case 4 '* Allaitement
                                ' Here any non-zero allaitement, not only a positive one, goes to
                                ' the range test.
                                If (patient.Allaitement <> 0) Then
                                    If (patient.Allaitement < rs.Fields("t2g.f1").Value And (patient.Allaitement > rs.Fields("t2g.f2").Value Or rs.Fields("t2g.f2").Value = 0)) Then
                                        Interac = True
                                    End If
                                ElseIf PatienteRisque Then
                                    valeur = "Patiente en Age d'allaiter"
                                    Interac = True
                                End If
                            Case 5 '* Clairance Creatinine
                                If (patient.ClairanceCreatinine > 0) Then
                                    If (patient.ClairanceCreatinine < rs.Fields("t2g.f1").Value And patient.ClairanceCreatinine > rs.Fields("t2g.f2").Value) Then
                                        Interac = True
                                    End If
                                End If
                            Case 6 '* Sexe du patient
                                If (patient.sexe < rs.Fields("t2g.f1").Value And patient.sexe > rs.Fields("t2g.f2").Value) Then
                                    Interac = True
                                End If
                            Case Else
                                Call fonctionsCommunes.StopDev("")
                        End Select

                    ' These rows get no match here. Rows with code 1991 are the ones
                    ' CalculInteractionAlimentaire counts.
                    Case 1991, 1992
                        '* Interac alimentaire des aliments interditest, qui ne sont pas ici

                    Case Else
                        ' An unknown code is reported to StopDev, and the row does not match.
                        Call fonctionsCommunes.StopDev("")
                End Select


                If (Interac) Then
                    '* Recherche dans le dico des interaction de paire
                    InteractionFound = InteractionFound + 1
                    ' The heading is the decompressed t1c.f1 label of the row's t52.f2 code,
                    ' followed by the treatment name and the t50.f1 label.
                    libelle = libelle & DeCompresseChaine(rs.Fields("t1c.f1").Value) & " : " & Medicament.LibelleTraitement & " <=> " + rs.Fields("t50.f1").Value & vbCrLf

                    If (BasSysteme.RemplaceNull(rs.Fields("t52.f3").Value, "") <> "") Then
                        libelle = libelle & "   " & StringUtil.MiseEnFormeChaine(BasChaine.DeCompresseChaine(rs.Fields("t52.f3").Value), 3) & vbCrLf
                    End If
                    '* Recherche commentaire court
                    If (BasSysteme.RemplaceNull(rs.Fields("t52.f5").Value, "") <> "") Then
                        libelle = libelle & "   " & StringUtil.MiseEnFormeChaine(BasChaine.DeCompresseChaine(rs.Fields("t52.f5").Value), 3) & vbCrLf
                    End If

                    libelle = libelle & vbCrLf

                End If

                ' MoveNext runs for every row, matched or not, so the cursor stays in step with
                ' the loop index.
                rs.MoveNext()
            Next iphysio
            rs.Close()
            rs = Nothing
        Next iprod

        If (libelle <> "") Then

            '* Detail dans les Abstracts
            libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - "
            ' The suffix is 13 when any product gave a direct amenorrhee or allaitement match,
            ' including the PatienteRisque fallbacks; otherwise it is 3.
            If (InteracAlaimitdAge) Then
                libelle = libelle & 13
            Else
                libelle = libelle & 3
            End If
            libelle = libelle & ")" & vbCrLf & vbCrLf

        End If

        Medicament.Interaction_Renamed(3) = InteractionFound
        Medicament.LibelleInteraction(3) = libelle
        CalculInteractionPhysio = InteractionFound


    End Function


    ''' <summary>
    ''' Returns True when Valeur is more than 2% below a positive ValeurLimite. Against a limit of
    ''' 1, a value of 0.97 gives -0.03 and is True, while 0.99 gives -0.01 and is False. A zero or
    ''' negative limit never triggers, which also avoids dividing by zero.
    ''' </summary>
    Private Function zzzControleMin(ByRef Valeur As Single, ByRef ValeurLimite As Single) As Boolean
        '-------

        If ValeurLimite > 0 Then
            zzzControleMin = ((Valeur - ValeurLimite) / ValeurLimite < -0.02)
        Else
            zzzControleMin = False
        End If

    End Function

    ''' <summary>
    ''' This is the mirror of zzzControleMin, testing for more than 2% above the limit. Against a
    ''' limit of 1, a value of 1.03 gives 0.03 and is True, while 1.01 is False.
    ''' </summary>
    Private Function zzzControleMax(ByRef Valeur As Single, ByRef ValeurLimite As Single) As Boolean
        '-------

        If ValeurLimite > 0 Then
            zzzControleMax = ((Valeur - ValeurLimite) / ValeurLimite > 0.02)
        Else
            zzzControleMax = False
        End If

    End Function


    ''' <summary>
    ''' Compares one intake with entry 3 of PosoSemp as the minimum and entry 4 as the maximum, each
    ''' only when its FlgValide is set. It returns 1 when below the minimum, 2 when above the
    ''' maximum and 3 when both apply. libelle is cleared first and receives one line for each
    ''' failed check.
    ''' </summary>
    Private Function ControlePrise(ByRef Prise As BBasFrmOrdonnance.TypePrise, ByRef PosologieSemp As BBasFrmOrdonnance.TypePosologieSemp, ByRef libelle As String) As Integer
        '------------------------------------------------------------------------------------------

        ControlePrise = 0

        libelle = ""

        If PosologieSemp.PosoSemp(3).FlgValide Then
            If zzzControleMin(Prise.QuantitePrise, PosologieSemp.PosoSemp(3).QuantitePatient) Then
                libelle = libelle & "   La Prise: " & Chr(34) & " " & Prise.LibellePrise & """ est inférieure à la Prise Minimum: " & Chr(34) & " " & PosologieSemp.PosoSemp(3).LibellePosoSemp & " """ & CrLf
                ControlePrise = ControlePrise + 1.0
            End If
        End If
        If PosologieSemp.PosoSemp(4).FlgValide Then
            If zzzControleMax(Prise.QuantitePrise, PosologieSemp.PosoSemp(4).QuantitePatient) Then
                libelle = libelle & "   La prise: " & Chr(34) & " " & Prise.LibellePrise & """ est supérieure à la Prise Maximum: " & Chr(34) & " " & PosologieSemp.PosoSemp(4).LibellePosoSemp & " """ & CrLf
                ControlePrise = ControlePrise + 2.0
            End If
        End If

    End Function


End Class
