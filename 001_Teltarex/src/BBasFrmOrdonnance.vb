' Shared state and helpers for building prescriptions. The module holds module-wide constants and
' global fields, and it fills and prints a drug's unit-conversion table k. AjouteK and the synonym
' helpers add links through zzzAjouteK, while AffichageK and CorrespondanceK turn the table into
' readable text. CalculEppSemp and CalculVoieSemp judge a criterion against patient or drug data
' by setting its FlgValideCritere flag. ModificationLibelleDc removes parenthesised parts from a
' label. Option Compare Text makes every string "=" test in the module case-insensitive, including
' the unit-label and sex-descriptor tests.
Option Compare Text


Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Collections.Generic
Imports System.Threading
Imports msacal45
Imports CtrlTeltarex.CtrlaImprime
Imports DMPLibrary.LibraryDMP
Imports Teleservices.ePrescription
Imports Teleservices.Structures_publiques_services

Partial Module BBasFrmOrdonnance
    Const DateDebutRecupOrdo As String = "01/01/2013"

#Region "Déclaration des constantes"

    Public Const IdTypeStandard As Short = 0
    Public Const IdTypePlus As Short = 2
    Public Const IdTypeChampBase As Short = 4
    Public Const IdTypeDci As Short = 8
    Public Const IdNbPoso As Short = 3
    Public Const IdNbPrise As Short = 4

    Public Const IdPtTitre As Short = -2
    Public Const IdPtAldDessus As Short = -3
    Public Const IdPtAldDessous As Short = -4
    Public Const IdPtFin As Short = -5
    Public Const IdPtMedicament As Short = -6
    Public Const IdPtMedicamentBis As Short = -7
    Public Const IdPtPoubelle As Short = -8

    Public Const IdRechercheNonDefini As Short = 0
    Public Const IdRechercheLibelle As Short = 1
    Public Const IdRechercheClasse As Short = 2
    Public Const IdRechercheSubstance As Short = 3
    Public Const IdRechercheIntentionTherapeutique As Short = 4

    Public Const IdSubstitutionNonDefini As Short = 0
    Public Const IdSubstitutionDci As Short = 2

    Public Const IdTriNondefini As Short = 0
    Public Const IdTriNom As Short = 1
    Public Const IdTriPrix As Short = 2

    Public Const IdTypeMedNonDefini As Short = 0
    Public Const IdTypeMedUv As Short = 1
    Public Const IdTypeMedSpecialite As Short = 2
    Public Const IdTypeMedDci As Short = 3
    Public Const IdTypeMedLPP As Short = 4
    Public Const IdTypeMedAnnule As Short = 5

    Public Const IdBitUvPrototypeGamme As Short = 1
    Public Const IdDci As Short = 8
    Public Const IdSpecialiteStandard As Short = 0
    Public Const IdSpecialiteDci As Short = 1

    Public Const IdInteractionEntreMedicament As Short = 0
    Public Const IdInteractionInterdit As Short = 1
    Public Const IdInteractionPatho As Short = 2
    Public Const IdInteractionPhysio As Short = 3
    Public Const IdInteractionTerrain As Short = 4
    Public Const IdInteractionRmo As Short = 5
    Public Const IdInteractionPosologie As Short = 6
    Public Const IdRedondanceSubstance As Short = 7
    Public Const IdParticulariteMedicament As Short = 8
    Public Const IdParticulariteAllergie As Short = 9
    Public Const IdInteractionPhysicoChimique As Short = 10
    Public Const IdInteractionAlimentaire As Short = 11
    Public Const IdDerniereInteraction As Short = 11
    Public Const IdInteractionEntreMedicamentSurdosage As Short = 12
    Public Const IdInteractionPhysioGrossesse As Short = 13

    ''' <summary>
    ''' Indexes of the posology limits: LibellePosoSemp turns each one into a display label, and
    ''' CompTableauPosoSemp serialises only positions 0 to 8 (IdPosoMin to IdDureeMaxAbsolue).
    ''' </summary>
    Public Const IdPosoMin As Short = 0
    Public Const IdPosoMax As Short = 1
    Public Const IdDoseMax As Short = 2
    Public Const IdPriseMin As Short = 3
    Public Const IdPriseMax As Short = 4
    Public Const IdDureeMin As Short = 5
    Public Const IdDureeMax As Short = 6
    Public Const IdDureeMinAbsolue As Short = 7
    Public Const IdDureeMaxAbsolue As Short = 8
    Public Const IdPAMin As Short = 9
    Public Const IdPAMax As Short = 10
    Public Const IdPAAbsolu As Short = 11

    Public Const IdTypeBaseT00 As Short = 0
    Public Const IdTypeBaseT0g As Short = 1
    Public Const IdTypeBaseT0h As Short = 2
    Public Const IdTypeBaseT0i As Short = 3
    Public Const IdTypeBaseT4b As Short = 4
    Public Const IdTypeBaseT4e As Short = 5

#End Region
#Region "Déclaration de cartes de tests ePresciption"
#End Region
#Region "Déclaration des variables globales"

    Public FlgImprime As Boolean
    Public num_destinataire_patient As Short
    Public swfRetire As String
    Public swChoix As String
    Public swClasseSemp As String
    Public swfHopital As String

    Public IndexRecherche As Short
    Public IndexSubstitution As Short
    Public IndexTri As Short
    Public IdTypeMed As Short

    Public pharmacieHabilitee As String
    Private ChargeOrdoSync As Object
    Public consentementConsultationEPrescription As Boolean

    Public FlgRechercheEnCours As Boolean
    Public FlgNewRecherche As Boolean
    Public SRecherche As String
    Public FlgRetire As Boolean
    Public FlgHopital As Boolean
    ''' <summary>
    ''' Unit numbers above this threshold are shown with a dotted prefix by AffichageK, which marks
    ''' them apart from the other units in the listing.
    ''' </summary>
    Public debutUnitesPersonnelles As Integer = 30000
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 7 flags (0 to 6), and NumVarPhysio below holds
    ''' 8 entries (0 to 7).
    ''' </summary>
    Public FlgClasseSemp(6) As Boolean
    Public NumVarPhysio(7) As Integer
    ''' <summary>
    ''' Both lookups start as Nothing, so code that fills them must create the instance first.
    ''' </summary>
    Public listeALD As List(Of String) = Nothing
    Public listeCIM As Dictionary(Of String, String) = Nothing
    Public thrChargeOrdo As Thread = Nothing
    ''' <summary>
    ''' Both lists are created when the module loads, so callers can Add to them without checking
    ''' for Nothing.
    ''' </summary>
    Public lignesModifications As New List(Of TypeModificationMedicament)
    Public lignesExecution As New List(Of TypeExecutionMedicament)
    Public listCountMax As Integer = 500

#End Region

#Region "type entier pour option au niveau code appelant"
#End Region

#Region "Déclaration des objets"

    Public MedicamentBis As TypeMedicament
    Public MedicamentEnCours As TypeMedicament
    Public MedicamentChainage As TypeMedicament
    Public OrdonnanceTraitement As TypeOrdonnance
    Public OrdonnanceEnCours As TypeOrdonnance
    Public memOrdonnance As TypeOrdonnance

#Region "Initialisation et remise à zéro"

    ''' <summary>
    ''' Returns a TypeUcd whose Indicateur and TypeIndicateur arrays each already have one slot
    ''' (index 0), so callers can index them or use ReDim Preserve without meeting an unallocated
    ''' array.
    ''' </summary>
    Public Function RazUcd() As TypeUcd
        Dim ucd As New TypeUcd
        ReDim ucd.Indicateur(0)
        ReDim ucd.TypeIndicateur(0)
        Return ucd
    End Function

#End Region
#End Region

#Region "delegate"

    Public mOrdoTraitment_callback As ChargeOrdoCallbackMethode

    Public mOrdoTraitment_Retour_callback As Teleservices.Structures_publiques_services.BasicCallbackMethode

#End Region


#Region "Fonctions de certification ordonnances début"


#End Region

#Region "paramétrage du repertoire Xchang dans teltarex.ini début"

#End Region
#Region "Gestion des medicaments dans l'ordonnance début"

    ''' <summary>
    ''' Builds a debug text dump. It first lists each quantity unit with its index, then, when Nbk
    ''' &gt; 0, shows the k table as a grid. Row 0 of k is read as the unit numbers of the columns,
    ''' and k(j, i) is the value at row j, column i, both for 1 to Nbk.
    ''' </summary>
    Public Function AffichageK(ByRef Medicament As TypeMedicament) As String
        Dim resultat As String = "UniteQUantite" & BasChaine.CrLf
        Dim i, j As Short
        Dim unites() As TypeUnite

        For i = 0 To Medicament.NbUniteQuantite - 1
            resultat = resultat & "   " & CStr(i) & " "
            If Medicament.UniteQuantite(i).NumUnite > debutUnitesPersonnelles Then
                resultat = resultat & "............."
            End If
            resultat = resultat & Medicament.UniteQuantite(i).libelle & BasChaine.CrLf
        Next
        resultat = resultat & BasChaine.CrLf

        If Medicament.Nbk > 0 Then
            resultat = resultat & "Tableau K" & BasChaine.CrLf
            ' Sized to Nbk so that indexes 1 to Nbk match k's columns; slot 0 stays unused.
            ReDim unites(Medicament.Nbk)
            resultat = resultat & Space(25)
            For i = 1 To Medicament.Nbk
                unites(i) = vidal.interface_vidal.LectureUniteParNum(Medicament.k(0, i))
                resultat = resultat & BasChaine.ChaineCadreDroite(unites(i).libelle, 20, " ", 5, 0, False)
            Next
            resultat = resultat & BasChaine.CrLf
            ' Each row is labelled with the unit read from k(0, j), so the row and column headers
            ' use the same unit order. For example, with Nbk = 2 the output has one header line
            ' and two data lines of two cells each.
            For j = 1 To Medicament.Nbk
                resultat = resultat & BasChaine.ChaineCadreDroite(unites(j).libelle, 20, " ", 5, 0, False)
                For i = 1 To Medicament.Nbk
                    resultat = resultat & BasChaine.ChaineCadreDroite(ArrondiCstr(Medicament.k(j, i), 3), 20, " ", 5, 0, False)
                Next
                resultat = resultat & BasChaine.CrLf
            Next
        End If

        Return resultat & BasChaine.CrLf & BasChaine.CrLf
    End Function

    ''' <summary>
    ''' Appends the recordset rows (field f0 = class number, f1 = label) to the patient's
    ''' physiological classes. The array is grown by RecordCount and existing entries are kept. The
    ''' recordset must be on its first row, because each pass reads the current row and then moves
    ''' forward.
    ''' </summary>
    Public Sub AjouteClassePhysio(ByRef r As DAO.Recordset, ByRef patient As BasCommun.TypePatient)
        Dim i As Short

        patient.NbClassePhysio = patient.NbClassePhysio + r.RecordCount
        If patient.NbClassePhysio > 0 Then
            ReDim Preserve patient.ClassePhysio(patient.NbClassePhysio - 1)
            For i = 0 To r.RecordCount - 1
                ' Rows are stored from the end backwards. For example, with 2 existing classes and
                ' 3 records, the new count is 5, and the records go to slots 4, 3 and 2 in that
                ' order.
                With patient.ClassePhysio(patient.NbClassePhysio - 1 - i)
                    .NumClasse = CInt(r.Fields("f0").Value)
                    .LibelleClasse = CStr(r.Fields("f1").Value)
                End With
                r.MoveNext()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Registers unite1 in the k table through its reference unit and order of magnitude, then adds
    ''' its synonym links. If unite1 is not valid, nothing is added at all, even when unite2 is
    ''' valid.
    ''' </summary>
    Public Sub AjouteK(ByRef unite1 As TypeUnite, ByRef k As Double, ByRef unite2 As TypeUnite, ByRef Medicament As TypeMedicament)
        If unite1.FlgValide Then
            zzzAjouteK(unite1.NumUnite, unite1.OrdreGrandeur, unite1.NumUniteReference, Medicament)
            zzzAjouteSynonymeK(unite1, Medicament)
            ' When the two units differ, unite2 is registered the same way, and the direct link
            ' unite1 to unite2 is added only when both are valid and k is non-zero, since a zero
            ' factor would carry no conversion.
            If Not unite1.NumUnite = unite2.NumUnite Then
                If unite2.FlgValide Then
                    zzzAjouteK(unite2.NumUnite, unite2.OrdreGrandeur, unite2.NumUniteReference, Medicament)
                    zzzAjouteSynonymeK(unite2, Medicament)
                End If
                If unite1.FlgValide And unite2.FlgValide And Not k = 0 Then
                    zzzAjouteK(unite1.NumUnite, k, unite2.NumUnite, Medicament)
                End If
            Else
                ' The same unit on both sides only makes sense with a factor of 1; any other
                ' factor raises a developer stop that shows both labels and the factor.
                If Not k = 1 Then
                    Teleservices.fonctionsCommunes.StopDev("AjouteK " & unite1.libelle & "  " & CStr(k) & "  " & unite2.libelle)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up both units by label and passes their numbers with k to zzzAjouteK. Unlike AjouteK,
    ''' it does not test FlgValide on the units it finds.
    ''' </summary>
    Public Sub zzzAjouteKParLibelle(ByRef LibelleUnite1 As String, ByRef k As Double, ByRef LibelleUnite2 As String, ByRef Medicament As TypeMedicament)
        Dim unite1 As TypeUnite = vidal.interface_vidal.LectureUniteParLibelle(LibelleUnite1)
        Dim unite2 As TypeUnite = vidal.interface_vidal.LectureUniteParLibelle(LibelleUnite2)
        zzzAjouteK(unite1.NumUnite, k, unite2.NumUnite, Medicament)
    End Sub

    ''' <summary>
    ''' Adds factor-1 links between the unit and the named units of each family it is a synonym of.
    ''' The tests are independent, so one unit can be linked into several families in a single call.
    ''' </summary>
    Public Sub zzzAjouteSynonymeK(ByRef unite As TypeUnite, ByRef Medicament As TypeMedicament)
        If TestSynonymeUniteParLibelle(unite.libelle, "comprimé") Then
            zzzAjouteKParLibelle(unite.libelle, 1, "comprimé", Medicament)
        End If
        If TestSynonymeUniteParLibelle(unite.libelle, "dose") Then
            zzzAjouteKParLibelle(unite.libelle, 1, "dose", Medicament)
            zzzAjouteKParLibelle(unite.libelle, 1, "dose-graduation", Medicament)
            zzzAjouteKParLibelle(unite.libelle, 1, "dose-kilogramme", Medicament)
        End If
        ' A unit that is a synonym of either injection or syringe is linked to both, and also to
        ' vial and ampoule, with a factor of 1.
        If TestSynonymeUniteParLibelle(unite.libelle, "injection") Or TestSynonymeUniteParLibelle(unite.libelle, "seringue") Then
            zzzAjouteKParLibelle(unite.libelle, 1, "injection", Medicament)
            zzzAjouteKParLibelle(unite.libelle, 1, "seringue", Medicament)
            zzzAjouteKParLibelle(unite.libelle, 1, "Flacon", Medicament)
            zzzAjouteKParLibelle(unite.libelle, 1, "ampoule", Medicament)
        End If
        If TestSynonymeUniteParLibelle(unite.libelle, "Flacon") Then
            zzzAjouteKParLibelle(unite.libelle, 1, "Flacon", Medicament)
        End If
        ' Plain equality, which ignores case under Option Compare Text. The single-dose container
        ' label is linked straight to "dose" without a synonym lookup.
        If unite.libelle = "récipient unidose" Then
            zzzAjouteKParLibelle(unite.libelle, 1, "dose", Medicament)
        End If
        If TestSynonymeUniteParLibelle(unite.libelle, "Unité") Then
            zzzAjouteKParLibelle(unite.libelle, 1, "Unité", Medicament)
        End If
    End Sub

#End Region
#Region "Gestion des indications dans l'ordonnance début"


#End Region
#Region "Gestion des durees dans l'ordonnance"


#Region "Rajout controle EPP et SEMP 02/2013"

    ''' <summary>
    ''' Rebuilds the criterion's display text and validity from scratch against the patient. The
    ''' flag starts True and can only be set to False afterwards, so any failed check decides the
    ''' result. Each numeric case writes "inf unit &lt; type &lt; sup unit" and treats both bounds
    ''' as inclusive.
    ''' </summary>
    Public Sub CalculEppSemp(ByRef EppSemp As TypeEpp, ByRef patient As BasCommun.TypePatient)
        Dim borneInfJours, borneSupJours As Integer

        EppSemp.LibelleEppSemp = ""
        EppSemp.FlgValideCritere = True

        Select Case EppSemp.Type
            Case 1
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "
                ' Age criterion: the bounds are converted to days and compared with
                ' Val(patient.age) * 365. For example, 6 to 24 "mois" gives CInt(182.5) = 182
                ' (banker's rounding) to 730, so an age of "2" (730 days) passes. An unknown unit
                ' leaves both bounds at 0, so any age above 0 fails.
                If EppSemp.LibelleUniteBorne = "jour" Then
                    borneInfJours = EppSemp.BorneInf
                    borneSupJours = EppSemp.BorneSup
                ElseIf EppSemp.LibelleUniteBorne = "mois" Then
                    borneInfJours = CInt(EppSemp.BorneInf * 365 / 12)
                    borneSupJours = CInt(EppSemp.BorneSup * 365 / 12)
                ElseIf EppSemp.LibelleUniteBorne = "an" Then
                    borneInfJours = EppSemp.BorneInf * 365
                    borneSupJours = EppSemp.BorneSup * 365
                Else
                    Teleservices.fonctionsCommunes.StopDev("")
                End If
                If borneInfJours > CInt(Val(patient.age) * 365) Or borneSupJours < CInt(Val(patient.age) * 365) Then EppSemp.FlgValideCritere = False

            Case 2
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "
                ' A weight of 0 is treated as not entered, and the criterion is invalid. Cases 3
                ' to 5 apply the same rule to amenorrhoea, breastfeeding and creatinine clearance.
                If patient.Poids = 0 Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " POIDS NON SAISI "
                    EppSemp.FlgValideCritere = False
                ElseIf EppSemp.BorneInf > patient.Poids Or EppSemp.BorneSup < patient.Poids Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " POIDS HORS FOURCHETTE "
                    EppSemp.FlgValideCritere = False
                End If

            Case 3
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "
                If patient.Amenorrhee = 0 Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " AMENORRHEE NON SAISI "
                    EppSemp.FlgValideCritere = False
                ElseIf EppSemp.BorneInf > patient.Amenorrhee Or EppSemp.BorneSup < patient.Amenorrhee Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " AMENORRHEE HORS FOURCHETTE "
                    EppSemp.FlgValideCritere = False
                End If

            Case 4
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "
                If patient.Allaitement = 0 Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " ALLAITEMENT NON SAISI "
                    EppSemp.FlgValideCritere = False
                ElseIf EppSemp.BorneInf > patient.Allaitement Or EppSemp.BorneSup < patient.Allaitement Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " ALLAITEMENT HORS FOURCHETTE "
                    EppSemp.FlgValideCritere = False
                End If

            Case 5
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & CStr(EppSemp.BorneInf) & " " & EppSemp.LibelleUniteBorne & "  <  " & EppSemp.LibelleType & "  <  " & CStr(EppSemp.BorneSup) & " " & EppSemp.LibelleUniteBorne & "   -   "
                If patient.ClairanceCreatinine = 0 Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " CLAIRANCE CREATININE NON SAISI "
                    EppSemp.FlgValideCritere = False
                ElseIf EppSemp.BorneInf > patient.ClairanceCreatinine Or EppSemp.BorneSup < patient.ClairanceCreatinine Then
                    EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " CLAIRANCE CREATININE NON FOURCHETTE "
                    EppSemp.FlgValideCritere = False
                End If

            Case 6
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & EppSemp.LibelleTypeDescripteur & "   -   "
                ' Sex codes 2, 3 and 5 conflict with descriptor "M", and codes 1 and 4 conflict
                ' with "F". Any other code makes the criterion invalid without adding text.
                If patient.sexe = 2 Or patient.sexe = 3 Or patient.sexe = 5 Then
                    If EppSemp.TypeDescripteur = "M" Then
                        EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " SEXE NON CONFORME "
                        EppSemp.FlgValideCritere = False
                    End If
                ElseIf patient.sexe = 1 Or patient.sexe = 4 Then
                    If EppSemp.TypeDescripteur = "F" Then
                        EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " SEXE NON CONFORME "
                        EppSemp.FlgValideCritere = False
                    End If
                Else
                    EppSemp.FlgValideCritere = False
                End If

            Case Else
                EppSemp.FlgValideCritere = False
                Teleservices.fonctionsCommunes.StopDev("")
        End Select

        ' For criteria other than type 6, a sex descriptor adds a second check on top of the age
        ' or measurement test. Here an unrecognised sex code does not invalidate the criterion,
        ' unlike in case 6.
        If EppSemp.TypeDescripteur = "M" And Not EppSemp.Type = 6 Then
            EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & "Sexe = Masculin   -   "
            If patient.sexe = 2 Or patient.sexe = 3 Or patient.sexe = 5 Then
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " SEXE NON CONFORME "
                EppSemp.FlgValideCritere = False
            End If
        End If
        If EppSemp.TypeDescripteur = "F" And Not EppSemp.Type = 6 Then
            EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & "Sexe = Féminin   -   "
            If patient.sexe = 1 Or patient.sexe = 4 Then
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " SEXE NON CONFORME "
                EppSemp.FlgValideCritere = False
            End If
        End If
        ' Descriptor "A" applies to every Type: it fails whenever the patient's breastfeeding
        ' value is 0.
        If EppSemp.TypeDescripteur = "A" Then
            EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & "Allaitement en cours   -   "
            If patient.Allaitement = 0 Then
                EppSemp.LibelleEppSemp = EppSemp.LibelleEppSemp & " ALLAITEMENT NON SAISI "
                EppSemp.FlgValideCritere = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The route criterion holds when its route matches the posology's route, or when the drug has
    ''' at most one route.
    ''' </summary>
    Public Sub CalculVoieSemp(ByRef VoieSemp As TypeVoie, ByRef Medicament As TypeMedicament)
        VoieSemp.FlgValideCritere = VoieSemp.NumVoie = Medicament.Posologie.NuumVoie Or Medicament.NbVoie <= 1
    End Sub

    ''' <summary>
    ''' Serialises the posology limits as sep, "1", sep, "9", sep, followed by each of the nine
    ''' entries (indexes 0 to 8) and a trailing sep. Each entry uses the next-level separator from
    ''' SepSuivant. For example, with sep "|" the result starts with "|1|9|". PosoSemp needs at
    ''' least 9 elements.
    ''' </summary>
    Public Function CompTableauPosoSemp(ByRef PosoSemp() As TypePosoSemp, ByRef sep As String) As Object
        Dim chaine As Object
        Dim i As Short

        chaine = sep & CStr(1) & sep
        chaine = chaine + CStr(9) + sep
        For i = 0 To 8
            chaine = chaine + CompPosoSemp(PosoSemp(i), BasChaine.SepSuivant(sep)) + sep
        Next
        Return chaine
    End Function

    ''' <summary>
    ''' Lists what one prescription unit equals in the drug's other quantity units. It reads column
    ''' 0 of k as the unit number of each row and of each column.
    ''' </summary>
    Public Function CorrespondanceK(ByRef Medicament As TypeMedicament) As String
        Dim resultat As String = "Table de Correspondance des unités pour la pososlogie " & BasChaine.CrLf
        Dim colonne, ligne, indexUnite As Short
        Dim numUnitePrescription As Integer = Medicament.Posologie.UniteQuantitePrescription.NumUnite

        ' If no row matches, the For variable ends at Nbk + 1, the test below fails, and only the
        ' heading line is returned.
        For ligne = 1 To Medicament.Nbk
            If Medicament.k(ligne, 0) = numUnitePrescription Then
                Exit For
            End If
        Next
        If ligne <= Medicament.Nbk Then
            For colonne = 1 To Medicament.Nbk
                ' Columns that are not among the drug's quantity units are skipped. For example,
                ' if the prescription unit is in row 1 and mg is in column 2 with k(1, 2) = 500,
                ' the line "1 comprimé = 500 mg" is written.
                If Not Medicament.k(colonne, 0) = numUnitePrescription Then
                    For indexUnite = 0 To Medicament.NbUniteQuantite - 1
                        If Medicament.UniteQuantite(indexUnite).NumUnite = Medicament.k(colonne, 0) Then
                            resultat = resultat & "   1 " & Medicament.Posologie.UniteQuantitePrescription.libelle & " = " & ArrondiCstr(Medicament.k(ligne, colonne), 3) & " " & Medicament.UniteQuantite(indexUnite).libelle & BasChaine.CrLf
                            Exit For
                        End If
                    Next
                End If
            Next
        End If
        Return resultat
    End Function

    Public Sub InitEppSemp(ByRef Epp As TypeEpp)
    End Sub

    Public Sub InitVoieSemp(ByRef VoieSemp As TypeVoie)
    End Sub

    ''' <summary>
    ''' Maps a posology-limit index (IdPosoMin to IdPAAbsolu, 0 to 11) to its display label. Any
    ''' other value returns an empty string and raises a developer stop.
    ''' </summary>
    Public Function LibellePosoSemp(ByRef IdPosoSemp As Short) As String
        Dim libelle As String
        Select Case IdPosoSemp
            Case IdPosoMin
                libelle = "Poso Min"
            Case IdPosoMax
                libelle = "Poso Max"
            Case IdDoseMax
                libelle = "Dose Max"
            Case IdPriseMin
                libelle = "Prise Min"
            Case IdPriseMax
                libelle = "Prise Max"
            Case IdDureeMin
                libelle = "Durée Min"
            Case IdDureeMax
                libelle = "Durée Max"
            Case IdDureeMinAbsolue
                libelle = "Durée Absolue Min"
            Case IdDureeMaxAbsolue
                libelle = "Durée Absolue Max"
            Case IdPAMin
                libelle = "Prise Absolue Min"
            Case IdPAMax
                libelle = "Prise Absolue  Max"
            Case IdPAAbsolu
                libelle = "Prise Absolue"
            Case Else
                libelle = ""
                Teleservices.fonctionsCommunes.StopDev("")
        End Select
        Return libelle
    End Function

#End Region

#End Region

#Region "Gestion des ALD ajout 02/2013"

    ''' <summary>
    ''' Removes each "(…)" group, parentheses included, always starting from the leftmost "(". For
    ''' example, "amoxicilline (trihydratée) 500 mg" becomes "amoxicilline  500 mg" with the double
    ''' space kept.
    ''' </summary>
    Public Function ModificationLibelleDc(ByRef libelle As String) As String
        Dim resultat As String = libelle
        Do
            Dim debut As Short = InStr(resultat, "(")
            If debut = 0 Then
                Exit Do
            End If
            ' The search for ")" starts at the "(" just found. With nesting, "a(b(c)d)e" becomes
            ' "ad)e" because the first ")" closes the inner group. A "(" with no ")" after it
            ' raises a developer stop and leaves the rest of the text unchanged.
            Dim fin As Short = InStr(debut, resultat, ")")
            If fin = 0 Then
                Teleservices.fonctionsCommunes.StopDev("")
                Exit Do
            End If
            resultat = Mid(resultat, 1, debut - 1) & Mid(resultat, fin + 1)
        Loop
        Return resultat
    End Function

#End Region

End Module
