Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.StringUtil
Imports Teleservices.fonctionsCommunes

Partial Module BBasFrmOrdonnance

    '     par défaut sur Ordonnance les variables Fonction/constantes sont préfixé par  O ou Ordo ( Fonction OLigneCalculFrais / Ordonnance=false, Fonction OrdoOuvreVerouille / Ordonnance=True
    'Fonctions permettant d'effectuer les traitement nécessaire après la prescription ou la saisie de la posologie du médicament
    '      on trouve ici:
    'les recherches d'interactions physico chimique, physio et allergie, particularités
    'le calcul de la posologie en semp
    'le calcule du prix
    'le calcul du remorque
    'mais pas les autres imports

    'ATTENTION BPA décalage
    'cette fonction rajoute une particularité au medicament et incrente le compteur de particulartité
    'attention compteur décalage de bascommun
    Public Function CalculParticulariteMedicament(ByRef Medicament As TypeMedicament, ByRef patient As TypePatient, Optional ByRef libelle As String = "") As Short

        CalculParticulariteMedicament = 0
        ' libelle is reset on entry, so the caller's value is ignored. It only returns the built
        ' text.
        libelle = ""

        If Medicament.FlgDopant Then
            libelle = libelle & Medicament.LibelleTraitement & " : Medicament DOPANT   ( Date de Maj: " & Medicament.DateMaj & " )" & CrLf & CrLf
            CalculParticulariteMedicament = CalculParticulariteMedicament + 1
        End If
        If Medicament.FlgStupefiant Then
            libelle = libelle & Medicament.LibelleTraitement & " : Medicament STUPEFIANT   ( Date de Maj: " & Medicament.DateMaj & " )" & CrLf & CrLf
            CalculParticulariteMedicament = CalculParticulariteMedicament + 1
        End If
        If Medicament.FlgPsychotrope Then
            libelle = libelle & Medicament.LibelleTraitement & " : Medicament PSYCHOTROPE   ( Date de Maj: " & Medicament.DateMaj & " )" & CrLf & CrLf
            CalculParticulariteMedicament = CalculParticulariteMedicament + 1
        End If
        If Medicament.NumVigilance > 0 Then
            Dim texte As String = ""
            Select Case Medicament.NiveauVigilance
                Case 1
                    texte = "Soyez prudent, ne pas conduire sans avoir lu la notice"
                Case 2
                    texte = "Soyez très prudent, ne pas conduire sans avis médical"
                Case 3
                    texte = "Ne pas conduire ! Pour la reprise demandez l'avis d'un médecin"
            End Select
            ' NiveauVigilance outside 1–3 gives no warning sentence, but the vigilance entry is
            ' still added and counted.
            If texte.Length > 0 Then
                ' The warning sentence is placed before everything already collected, including
                ' the doping, narcotic and psychotropic lines.
                libelle = texte & vbCrLf & libelle
            End If

            libelle = libelle & Medicament.LibelleTraitement & " : VIGILANCE Niveau " & Medicament.NiveauVigilance & ": " & Medicament.LibelleVigilance & "    ( Date de Maj: " & Medicament.DateMaj & " )" & CrLf & "   " & MiseEnFormeChaine(Medicament.CommentaireVigilance, 3) & CrLf & CrLf
            CalculParticulariteMedicament = CalculParticulariteMedicament + 1
        End If
        If Medicament.FlgPrescriptionRestreinte Then
            libelle = libelle & Medicament.LibelleTraitement & " : Medicament à PRESCRIPTION RESTREINTE    ( Date de Maj: " & Medicament.DateMaj & " )" & CrLf & "   " & MiseEnFormeChaine(Medicament.LibellePrescriptionRestreinte, 0) & CrLf & CrLf
            CalculParticulariteMedicament = CalculParticulariteMedicament + 1
        End If
        If Medicament.FlgSurveillanceRenforcee Then
            libelle = libelle & Medicament.LibelleTraitement & " : Medicament à SURVEILLANCE RENFORCEE    ( Date de Maj: " & Medicament.DateMaj & " )" & CrLf & CrLf
            CalculParticulariteMedicament = CalculParticulariteMedicament + 1
        End If
        ' Slot 8 holds the particularity count (0 to 6) and its text. The colour functions below
        ' do not read slot 8.
        Medicament.Interaction_Renamed(8) = CalculParticulariteMedicament
        Medicament.LibelleInteraction(8) = libelle

        Return CalculParticulariteMedicament

    End Function

    Public Sub afficheMedicaments(ByRef Ordonnance As TypeOrdonnance)
        Dim i As Short
        For i = 0 To Ordonnance.NbMedicament - 1
            System.Console.WriteLine(Ordonnance.Medicament(i).Interaction_Renamed(0))
            System.Console.WriteLine(Ordonnance.Medicament(i).LibelleInteraction(0))

        Next i
    End Sub

    'calcule toutes les interactions
    Public Sub CalculInteractionsMedicament(ByRef Ordonnance As TypeOrdonnance, ByRef iMedicament As Short, ByRef patient As TypePatient)

        'uniquement pour les médicaments en version 8
        If Ordonnance.Medicament(iMedicament).FlgMedEnVersion8 And (Ordonnance.Medicament(iMedicament).FlgAlerte Or Ordonnance.FlgToutesLesAlertes) Then

            ' Callers here pass "" as the ByRef label, so any text returned through it is
            ' discarded. The results stay in the medication's interaction slots.
            vidal.interface_vidal.CalculInteractionPosologie(Ordonnance.Medicament(iMedicament), patient, "")
            ' The substance check receives the whole ordonnance and index, not a single
            ' medication.
            vidal.interface_vidal.CalculInteractionSubstances(Ordonnance, iMedicament, True)
            CalculInteractionInterdit(Ordonnance.Medicament(iMedicament), patient, "")

            vidal.interface_vidal.CalculInteractionPatho(Ordonnance.Medicament(iMedicament), patient, "")
            vidal.interface_vidal.CalculInteractionPhysio(Ordonnance.Medicament(iMedicament), patient, "")
            CalculInteractionAllergie(Ordonnance.Medicament(iMedicament), patient, "")
            CalculParticulariteMedicament(Ordonnance.Medicament(iMedicament), patient, "")

            vidal.interface_vidal.CalculInteractionPhysicoChimique(Ordonnance.Medicament(iMedicament), "")
            vidal.interface_vidal.CalculInteractionAlimentaire(Ordonnance.Medicament(iMedicament), "")

        End If

    End Sub

    'cette fonction rajoute une ou plusieurs  interactions au medicament dans la variable IMedicament
    'elle retourne la couleur à afficher dans la feuille d'ordonnance
    Public Function CalculCouleurIntercationMedicament2Ligne(ByRef Medicament As TypeMedicament) As Integer

        ' In the two-line view, posology problems take precedence over slot 6, and slot 6 uses a
        ' different code than in the one-line view.
        If Not Medicament.Posologie.FlgPosologieCompatibleHas Or Not Medicament.FlgPosologieSempValidePatient Or Not Medicament.FlgPosologieSempControlable Then
            Return 33023
        End If
        If Medicament.Interaction_Renamed(6) <> 0 Then
            Return 255
        End If

        Return 0

    End Function

    'cette fonction rajoute une ou plusieurs  interactions au medicament dans la variable IMedicament
    'elle retourne la couleur à afficher dans la feuille d'ordonnance
    Public Function CalculCouleurIntercationMedicament1Ligne(ByRef Medicament As TypeMedicament) As Integer

        Dim interaction As Boolean = False

        ' Slots 5 and 8 are not considered here. Slot 6 only matters when none of the listed slots
        ' is set.
        interaction = interaction Or (Medicament.Interaction_Renamed(0) <> 0)
        interaction = interaction Or (Medicament.Interaction_Renamed(1) <> 0)
        interaction = interaction Or (Medicament.Interaction_Renamed(2) <> 0)
        interaction = interaction Or (Medicament.Interaction_Renamed(3) <> 0)
        interaction = interaction Or (Medicament.Interaction_Renamed(4) <> 0)
        interaction = interaction Or (Medicament.Interaction_Renamed(7) <> 0)
        interaction = interaction Or (Medicament.Interaction_Renamed(10) <> 0)
        interaction = interaction Or (Medicament.Interaction_Renamed(9) <> 0)

        If interaction Then
            Return 255
        End If

        If Medicament.Interaction_Renamed(6) <> 0 Then
            Return 33023
        End If
        Return 0
    End Function


    'A retirer partout
    'ne plus utiliser
    Public Function CalculPosoSemp(ByRef PosoSemp As TypePosoSemp, ByRef Medicament As TypeMedicament, ByRef patient As TypePatient) As Boolean
        'Calcul le nombre de médicament ou poso à prendre en pososemp: ex 2 comprimés ou la boite



        With PosoSemp

            .FlgControlable = True
            .LibelleNonControlable = ""
            .QuantitePatient = 0
            .QuantitePatientAbsolu = 0
            .QuantitePatientEnJours = 0
            .QuantitePatientParHeure = 0
            .LibelleQuantitePatient = ""
            .LibelleQuantitePatientPluriel = ""
            .LibellePosoSemp = ""
            .LibellePosoSempPourMed = ""

            'si pososem valide
            If .FlgValide Then

                'si unité prescr valide
                If .UniteQuantite.FlgValide Then

                    .FlgControlable = True

                    Dim i As Short, j As Short, k As Short
                    Dim UniteCalculPatient As TypeUnite


                    'calculer avec l'unité demontre ou KG
                    UniteCalculPatient = .UniteQuantitePatient

                    'calculer avec l'unité prescrite ou KG
                    Select Case .FinLibelleUniteQuantite
                        ' Option Compare Text makes these unit labels match regardless of case.
                        Case ""
                            .QuantitePatient = .QuantitePosoSemp
                        Case "kg", "kilogramme"
                            ' Quantity per kg times the weight. For example, 10 per kg × 20 kg =
                            ' 200.
                            .QuantitePatient = .QuantitePosoSemp * patient.Poids
                            .FlgControlable = patient.Poids > 0
                            If patient.Poids = 0 Then
                                .LibelleNonControlable = "Poids NON SAISI"
                            End If

                        Case "m2", "mètre-carré"
                            ' Truncated, not rounded, to two decimals. For example, 2.5 × 1.8506 =
                            ' 4.6265, which becomes 4.62.
                            .QuantitePatient = Int(.QuantitePosoSemp * patient.SurfaceCorporelle * 100) / 100
                            .FlgControlable = patient.SurfaceCorporelle > 0
                            If patient.SurfaceCorporelle <= 0 Then
                                .LibelleNonControlable = "Poids ou Taille NON SAISI"
                            End If
                        Case Else
                            .FlgControlable = False
                            .LibelleNonControlable = "Unite Inconnue"
                            StopDev("")
                    End Select

                    'calculer dans l'unité la plus 'forte' de l'unitePrescrit et l'unitePsoPatient
                    'rechercher les Ks permettant de convertir 1 unité_Calcul_patient en 1 unité_prescr
                    UniteCalculPatient = .UniteQuantitePatient
                    ' A prescription unit with NumUnite > 0 replaces the patient unit as the
                    ' target of the conversion.
                    If Medicament.Posologie.UniteQuantitePrescription.NumUnite > 0 Then
                        UniteCalculPatient = Medicament.Posologie.UniteQuantitePrescription
                    End If


                    i = 0                       'position de l'unité prescrit
                    k = 0                       'position de l'unité pososemp patient dans les k
                    ' Row 0 of k holds unit numbers. The factor for converting the unit at index k
                    ' to the unit at index i is k(k, i). If either unit is missing, the quantity
                    ' is marked non-controllable.
                    For j = 1 To Medicament.Nbk
                        If Medicament.k(0, j) = UniteCalculPatient.NumUnite Then
                            i = j
                        End If
                        If Medicament.k(0, j) = .UniteQuantitePatient.NumUnite Then
                            k = j
                        End If
                    Next
                    If i > 0 And k > 0 Then
                        .QuantitePatient = .QuantitePatient * Medicament.k(k, i)
                        .UniteQuantitePatient = UniteCalculPatient
                    Else
                        .FlgControlable = False
                        If k = 0 Then
                            .LibelleNonControlable = "'" & .UniteQuantitePatient.libelle & "' Unite non compatible HAS"
                        End If
                    End If

                    'préparer le libellé de la quantite patient avec l'unite patient
                    .LibelleQuantitePatient = .UniteQuantitePatient.libelle
                    .LibelleQuantitePatientPluriel = .UniteQuantitePatient.libellePluriel
                    If .UniteQuantitePatient.Symbole <> "" Then
                        .LibelleQuantitePatient = .LibelleQuantitePatient & " (" & .UniteQuantitePatient.Symbole & ")"
                        .LibelleQuantitePatientPluriel = .LibelleQuantitePatientPluriel & " (" & .UniteQuantitePatient.Symbole & ")"
                    End If

                    'calculer la frequence en jour et convertir en heure au besoin si frequence < 1 jour
                    If .FrequenceSempEnJours >= 1 Then
                        .QuantitePatientEnJours = .QuantitePatient / .FrequenceSempEnJours
                    ElseIf .FrequenceSempEnJours <> 0 Then                   'frequence < 1 jours : on convertit en heures
                        .QuantitePatientParHeure = .QuantitePatient / (.FrequenceSempEnJours * 24)
                        .QuantitePatientEnJours = .QuantitePatient / .FrequenceSempEnJours
                    Else
                        .QuantitePatientAbsolu = .QuantitePatient
                    End If

                End If
            Else
                .FlgControlable = False
            End If

            'construire le libelle à afficher par la feuille patient 
            .LibellePosoSemp = LibellePosoSempPatient(PosoSemp)
            .LibellePosoSempPourMed = LibellePosoSempMed(PosoSemp)
        End With

    End Function

    'permet de calculer la surface corporelle
    Public Function CalculSurfaceCorporelle(ByRef PoidsEnKg As Object, ByRef TailleEnCm As Object) As Double

        ' Both arguments are Objects compared late-bound under Option Strict Off. A zero weight or
        ' height gives 0.
        If PoidsEnKg = 0 Or TailleEnCm = 0 Then
            CalculSurfaceCorporelle = 0
        ElseIf PoidsEnKg < 15 Then       'attention utiliser une autre formule ???

            Dim Poids As Double = PoidsEnKg
            ' Under 15 kg the height is ignored. For example, 10 kg gives (40 + 7) / (10 + 90) =
            ' 0.47 m².
            CalculSurfaceCorporelle = (4 * Poids + 7) / (Poids + 90)

        Else

            ' The weight is converted to grams for the power formula. For example, 70 kg and 175
            ' cm give 70000 g, an exponent of about 0.637, and about 1.85 m².
            Dim Poids As Double = PoidsEnKg * 1000
            Dim Taille As Double = TailleEnCm


            'fonction puissance
            '0.0003207 *  Poids ^ (  0.7285 - 0.0188 * log10(Poids)  ) *  Taille ^ 0.3
            CalculSurfaceCorporelle = 0.0003207 * Poids ^ (0.7285 - 0.0188 * Log10(Poids)) * Taille ^ 0.3

        End If

    End Function

    Public Sub CompacteAvecOrdonnanceTraitement(ByRef OrdonnanceOrigine As TypeOrdonnance)

        'Cette fonction va permettre de fusionner l'ordonnance traitement avec l'ordonnance demandée (new) ,celle en cours(FlgEnCours)
        'Si l'ordonnanceOrigine.NumOrdo <>0 ,elle supprime le num ordo de l'ordonnance traitement
        'Si l'ordonnanceOrigine.FlgEnCours=true , elle supprime tous les medicaments en cours dans l'ordonnance traitement

        'Ajoute les renouvellements, les médicaments en cours et le medicaments de la nouvelle ordonnance à l'ordonnance de traitement
        'Met à jour les dates de debut, de fin de chaque medicament
        'Déplace un traitement si besoin


        Dim MedicamentTemp As TypeMedicament
        Dim FlgAddLeMed As Boolean
        Dim NumRenouvellement As Short
        Dim iMed As Short
        Dim q As Short, iQte As Short


        MedicamentTemp.Initialize()

        ' Entries already merged under this ordonnance number are removed before re-adding.
        ' Numbers 0 and 1 skip this step.
        If OrdonnanceOrigine.NumOrdo > 1 Then
            SupprimeMedicaments(OrdonnanceOrigine.NumOrdo, OrdonnanceTraitement)
        End If
        If OrdonnanceOrigine.FlgEnCours Then
            SupprimeMedicamentsEnCours(OrdonnanceTraitement)
        End If

        With OrdonnanceTraitement


            FlgAddLeMed = False

            For iMed = 0 To OrdonnanceOrigine.NbMedicament - 1

                'Ajout le médicament de la nouvelle ordonnance à la fin de l'ordonnance traitement (liste provisoire)
                ReDim Preserve .Medicament(.NbMedicament)
                .Medicament(.NbMedicament) = OrdonnanceOrigine.Medicament(iMed)
                With .Medicament(.NbMedicament)
                    .FlgValide = True
                    .FlgordoEnCours = OrdonnanceOrigine.FlgEnCours
                    .FlgOrdoChronique = OrdonnanceOrigine.FlgChronique
                    .FlgOrdoAutreMedecin = OrdonnanceOrigine.FlgAutreMedecin
                    .NumOrdoTraitement = OrdonnanceOrigine.NumOrdo
                    ' The position in the source ordonnance is used later as the last tie-breaker
                    ' when sorting.
                    .NumMedicamentTraitement = iMed        'suit classement subst
                    If .IdSubstitution = 2 Then
                        .LibelleTraitement = .LibelleDci
                    Else
                        .LibelleTraitement = .LibellePublicMed
                    End If
                    If .TypeBase = 0 And Len(.CIPACL13) <> 13 Then
                        .LibelleTraitement = "(NC) " & .LibelleTraitement
                    End If

                    If .FlgordoEnCours Then
                        .LibelleTraitement = .LibelleTraitement & " ( Ordo. En Cours )"
                        .FlgAlerte = bpref(iPref_Alerte_OrdoJour)

                    ElseIf .FlgOrdoChronique Then
                        .LibelleTraitement = .LibelleTraitement & " ( Ordo. Chronique )"

                        .FlgAlerte = bpref(iPref_Alerte_OrdoChronique)

                    ElseIf .FlgOrdoAutreMedecin Then
                        .LibelleTraitement = .LibelleTraitement & " ( Ordo. Autre Médecin: " & OrdonnanceOrigine.AutreMedecin.Replace(":", " ") & " " & OrdonnanceOrigine.DatePrescription & " )"

                        .FlgAlerte = bpref(iPref_Alerte_AutreOrdo)

                    Else
                        .LibelleTraitement = .LibelleTraitement & " ( Ordo.: " & OrdonnanceOrigine.DatePrescription & " )"

                        .FlgAlerte = bpref(iPref_Alerte_AutreOrdo)
                    End If
                    If .FlgcChronique And Not .FlgOrdoChronique Then
                        .LibelleTraitement = .LibelleTraitement & " ( Renouvellement Chronique )"

                    End If

                    With .Posologie

                        'Suit Classement subst
                        If FlgAddLeMed Then
                            .DateDebut = DateAdd(DateInterval.Day, 1, OrdonnanceOrigine.Medicament(iMed - 1).Posologie.DateFin)
                        Else
                            .DateDebut = OrdonnanceOrigine.DatePrescription
                        End If
                        .DateFin = CDate("31/12/2099")
                        Dim AddDecall As Integer
                        AddDecall = 0
                        .FlgValide = False
                        .NbPoso = 0

                        ' Both loops use inclusive bounds. Every poso is copied (NbRenouvellement
                        ' of the ordonnance + 1) × (NbRenouvellement of the medication + 1) times.
                        ' For example, 2 and 0 give 3 copies of each poso.
                        For NumRenouvellement = 0 To OrdonnanceOrigine.NbRenouvellement

                            For iQte = 0 To OrdonnanceOrigine.Medicament(iMed).Posologie.NbRenouvellement
                                Dim dureeDeLaPoso As Integer
                                dureeDeLaPoso = 0

                                For q = 0 To OrdonnanceOrigine.Medicament(iMed).Posologie.NbPoso - 1

                                    'ajout de la posolgie dans l'ordo traitement
                                    ReDim Preserve .poso(.NbPoso)
                                    .poso(.NbPoso) = OrdonnanceOrigine.Medicament(iMed).Posologie.poso(q)

                                    'ajustement des dates, des flgValides
                                    With .poso(.NbPoso)
                                        ' Chronic ordonnances get a fixed window from 2000 to
                                        ' 2099. They are always valid and are not shifted by
                                        ' renewals.
                                        If OrdonnanceOrigine.FlgChronique Then
                                            .DateDebut = CDate("1/1/2000")
                                            .DateFin = CDate("31/12/2099")
                                            .FlgValide = True
                                        Else

                                            'remplacer la date debut par la modifie 
                                            If .DateDebutModifie <> "" Then .DateDebut = CDate(.DateDebutModifie)

                                            'remplacer la date fin par la modifie 
                                            If .DateFinModifie <> "" Then .DateFin = CDate(.DateFinModifie)

                                            'si date fin virtuelle alors calculer une nouvelle date de fin selon le poso patient
                                            If .DateFin = CDate("31/12/2099") Then

                                                Dim nbbboite As Integer = OrdonnanceOrigine.Medicament(iMed).NbBoiteCalcule
                                                If nbbboite < 1 Then nbbboite = 1
                                                If .QuantiteTotalePrises > 0 Then


                                                    .DateFin = DateAdd("d", Int(nbbboite * OrdonnanceOrigine.Medicament(iMed).NbUnitePrise / .QuantiteTotalePrises), .DateDebut)
                                                Else

                                                    .DateFin = DateAdd("d", 30, .DateDebut)
                                                End If
                                            End If

                                            'Si renouvellement alors ajouter un decalage qui correspond à 30 jours par renouvellement précédent
                                            .DateDebut = DateAdd("d", AddDecall, .DateDebut)
                                            .DateFin = DateAdd("d", AddDecall, .DateFin)

                                            'Si la date du jour est dans la période de validité alors le flgValide=true:
                                            '----------------------------------------------------------------------------
                                            'cette flg varie de jour en jour donc ne peut pas être sauvegardé
                                            '----------------------------------------------------------------------------
                                            .FlgValide = .DateDebut <= CDate(sDateJour) And .DateFin >= CDate(sDateJour)
                                        End If
                                    End With

                                    'met à jour la date fin
                                    .DateFin = .poso(.NbPoso).DateFin

                                    'met à jour le flg valide
                                    .FlgValide = .FlgValide Or .poso(.NbPoso).FlgValide


                                    .NbPoso = .NbPoso + 1

                                    'Répertorie la durée de la posologie
                                    dureeDeLaPoso = dureeDeLaPoso + OrdonnanceOrigine.Medicament(iMed).Posologie.poso(q).Duree.DureePosoEnJours

                                Next

                                'cumule les durees de Posologie
                                AddDecall = AddDecall + dureeDeLaPoso

                            Next iQte

                        Next NumRenouvellement


                    End With

                    ' Carries this medication's FlgSuivant to the next iteration of the iMed loop.
                    FlgAddLeMed = .FlgSuivant

                End With

                .NbMedicament = .NbMedicament + 1

            Next iMed


            'supprimer les médicaments liés à un ancien numéro d'ordonnance et qui sont 
            For iMed = 0 To .NbMedicament - 1
                If .Medicament(iMed).FlgOrdoChronique Then
                    .Medicament(iMed).FlgValide = True
                    Dim m As Integer
                    For m = 0 To .NbMedicament - 1
                        If .Medicament(iMed).NumMed = .Medicament(m).NumMed _
                            And Not .Medicament(m).FlgOrdoAutreMedecin _
                            And Not .Medicament(m).FlgOrdoChronique _
                            And iMed <> m Then
                            .Medicament(iMed).FlgValide = False
                        End If
                    Next
                End If
            Next

            'déplace les anciennes chroniques

            If .NbMedicament > 0 Then ReDim Preserve .Medicament(.NbMedicament - 1)

            'classer les resultats
            iMed = 1
            While iMed < .NbMedicament
                Dim bOk As Boolean
                bOk = False
                If .Medicament(iMed).FlgordoEnCours Then
                    'si med en cours positionner en dernier 
                    bOk = .Medicament(iMed - 1).FlgordoEnCours And .Medicament(iMed - 1).NumMedicamentTraitement < .Medicament(iMed).NumMedicamentTraitement
                ElseIf .Medicament(iMed).FlgOrdoChronique Then
                    'si med chonique positionner selon sa date debut
                    'accette que les médecin en cours 
                    bOk = False
                    If .Medicament(iMed - 1).FlgordoEnCours Then
                        bOk = True
                    ElseIf .Medicament(iMed - 1).FlgOrdoChronique Then

                        'calcul la date de debut avec les renouvellements chronique
                        'comparer avec la date du précédent
                        If .Medicament(iMed - 1).Posologie.DateDebut < .Medicament(iMed).Posologie.DateDebut Then
                            bOk = True
                        ElseIf .Medicament(iMed - 1).Posologie.DateDebut = .Medicament(iMed).Posologie.DateDebut Then
                            If .Medicament(iMed - 1).NumOrdoTraitement < .Medicament(iMed).NumOrdoTraitement Then
                                bOk = True
                            ElseIf .Medicament(iMed - 1).NumOrdoTraitement = .Medicament(iMed).NumOrdoTraitement Then
                                If FlgDev And .Medicament(iMed - 1).NumMedicamentTraitement = .Medicament(iMed).NumMedicamentTraitement Then Stop
                                bOk = .Medicament(iMed - 1).NumMedicamentTraitement < .Medicament(iMed).NumMedicamentTraitement
                            End If
                        End If
                    End If


                Else
                    If .Medicament(iMed - 1).FlgordoEnCours Or .Medicament(iMed - 1).FlgOrdoChronique Then
                        bOk = True
                    Else
                        'gerer les modif apres la creation des medoc 'apres une pose de SP
                        'pour apres un patch v8C&(pour n'affacter que ces médoc pas les autre de ordo suivante
                        'donc pas  <= qui gereraient tous les cas
                        If .Medicament(iMed - 1).Posologie.DateDebut < .Medicament(iMed).Posologie.DateDebut Then
                            bOk = True
                        ElseIf .Medicament(iMed - 1).Posologie.DateDebut = .Medicament(iMed).Posologie.DateDebut Then
                            If .Medicament(iMed - 1).NumOrdoTraitement < .Medicament(iMed).NumOrdoTraitement Then
                                bOk = True
                            ElseIf .Medicament(iMed - 1).NumOrdoTraitement = .Medicament(iMed).NumOrdoTraitement Then
                                ' For ordinary entries, equal keys count as ordered because of the
                                ' <=.
                                bOk = .Medicament(iMed - 1).NumMedicamentTraitement <= .Medicament(iMed).NumMedicamentTraitement
                            End If
                        End If

                    End If
                End If

                If bOk Then
                    iMed = iMed + 1
                Else
                    'déplacer un médicament
                    MedicamentTemp = .Medicament(iMed - 1)
                    .Medicament(iMed - 1) = .Medicament(iMed)
                    .Medicament(iMed) = MedicamentTemp
                    iMed = iMed - 1
                End If
                If iMed = 0 Then iMed = 1
                If iMed >= .NbMedicament Then Exit While

                ' DoEvents runs on every pass. The wait cursor is set again each time so it stays
                ' visible while the form processes messages.
                Application.DoEvents()
                Cursor.Current = Cursors.WaitCursor

            End While
        End With

        'rétablir le curseur
        Cursor.Current = Cursors.Default

    End Sub

    Public Sub CompacteOrdonnances(ByRef OrdonnanceOrigine As TypeOrdonnance, ByRef OrdonnanceDestination As TypeOrdonnance)


        'cette fonction compacte 2 ordonnances
        'doit être appellé seulement si FlgPositionAnteDernier

        Dim iMed As Short
        ' All work is done on OrdonnanceCompactee, which is assigned back to OrdonnanceDestination
        ' at the end.
        Dim OrdonnanceCompactee As TypeOrdonnance = OrdonnanceDestination

        With OrdonnanceCompactee
            ' AncienNumOrdoChronique and NbRenouvellement are taken from the origin only when the
            ' destination has 0.
            If .AncienNumOrdoChronique = 0 Then
                .AncienNumOrdoChronique = OrdonnanceOrigine.AncienNumOrdoChronique
            End If
            If .NbRenouvellement = 0 Then
                .NbRenouvellement = OrdonnanceOrigine.NbRenouvellement
            End If

            'recopie des médicaments circulaire 0 ou 1
            .NbMedicament = .NbAld
            If OrdonnanceOrigine.NbAld > 0 And OrdonnanceOrigine.NbAld <= OrdonnanceOrigine.NbMedicament Then
                For iMed = 0 To OrdonnanceOrigine.NbAld - 1
                    ReDim Preserve .Medicament(.NbMedicament)
                    .Medicament(.NbMedicament) = OrdonnanceOrigine.Medicament(iMed)
                    .NbMedicament = .NbMedicament + 1
                    .NbAld = .NbAld + 1
                Next

            End If

            'recopier le nouvelles chroniques
            For iMed = OrdonnanceDestination.NbAld To OrdonnanceDestination.NbMedicament - 1
                ReDim Preserve .Medicament(.NbMedicament)
                .Medicament(.NbMedicament) = OrdonnanceDestination.Medicament(iMed)
                .NbMedicament = .NbMedicament + 1
            Next

            'recopier les anciennes chroniques
            For iMed = OrdonnanceOrigine.NbAld To OrdonnanceOrigine.NbMedicament - 1
                ReDim Preserve .Medicament(.NbMedicament)
                .Medicament(.NbMedicament) = OrdonnanceOrigine.Medicament(iMed)
                .NbMedicament = .NbMedicament + 1
            Next

            ' Prices of both ordonnances are summed.
            .prix = .prix + OrdonnanceOrigine.prix
            .PrixRmbt = .PrixRmbt + OrdonnanceOrigine.PrixRmbt
        End With

        OrdonnanceDestination = OrdonnanceCompactee

    End Sub

    'retourne le nombre de renouvellements d'une ancienne ordonnance (entre 0 et 6)
    Public Function RenouvAncOrdo(ByRef s As String) As Short
        ' Works on a local copy, so the caller's string is not consumed.
        Dim chaine As String = s
        Dim champ As String
        Dim NbMed As Short, i As Short

        ' The first field is the medication count. Each medication takes 7 fields, which are
        ' skipped. For example, 2 medications skip 14 fields before the renewal count.
        NbMed = CShort(ExtrNum(chaine, 0))
        For i = 1 To NbMed * 7
            champ = Extr(chaine, 0)
        Next

        RenouvAncOrdo = CShort(ExtrNum(chaine, 0))
        ' Values outside 0–6 are reported as 0.
        If RenouvAncOrdo > 6 Or RenouvAncOrdo < 0 Then RenouvAncOrdo = 0
        Return RenouvAncOrdo
    End Function
End Module
