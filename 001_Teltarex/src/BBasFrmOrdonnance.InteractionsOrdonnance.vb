' Computes, labels and grades drug-interaction alerts for the prescription screen.
' CalculInteractionsOrdonnance drives the work. It clears twelve category slots (0 to 11) on the
' working prescription and on each of its lines, and excludes chronic lines that repeat an earlier
' one. It then calls the external interaction interface and, depending on that call's return
' value, runs either the per-medicine and all-pairs checks or the detailed checks such as
' CalculInteractionInterdit. Afterwards it sums each category into the prescription, copies
' per-line counts back to the current prescription and sets NiveauAlerte. LibelleInteraction
' builds the banner text for a category, and CalculInteractionRmo tests one stored rule record
' against the current patient and returns its printable text. Option Compare Text makes the string
' tests here case-insensitive, and Option Strict Off allows the late-bound calls on the Object
' parameters.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices

Partial Module BBasFrmOrdonnance


    ''' <summary>
    ''' Sets the separator's text colour from an OLE colour value and its font to 6 points times the
    ''' form's KEcran factor (KEcran 1.5 gives 9 points). It then resets the prescription's
    ''' HauteurNonAld to 0. Because f and p are late-bound, they must expose KEcran, ForeColor and
    ''' Font.
    ''' </summary>
    Sub EditionSeparateurAld(ByRef f As Object, ByRef p As Object, ByRef Ordonnance As TypeOrdonnance, ByRef couleur As Integer)
        Dim i As Short

        'Forme initiale

        p.ForeColor = System.Drawing.ColorTranslator.FromOle(couleur)
        p.Font = VB6.FontChangeSize(p.Font, 6 * (f.KEcran))
        For i = 1 To 100
        Next i
        Ordonnance.HauteurNonAld = 0
    End Sub
    ''' <summary>
    ''' Counts the patient's prohibitions that this medicine hits: a forbidden medicine, forbidden
    ''' active substances and a forbidden route. It stores the count in slot 1 of the medicine's
    ''' interaction arrays and returns the same count, while libelle receives the explanatory lines.
    ''' </summary>
    Function CalculInteractionInterdit(ByRef Medicament As TypeMedicament, ByRef patient As TypePatient, Optional ByRef libelle As String = "") As Short
        Dim nbreInter As Short
        Dim i, j As Short

        '=========================================================================================================================
        ' But : Rechercher s'il existe une interaction entre un medicament et
        '       - une substance interdite
        '       - une voie d'administration iterdite
        '       - un medicament associé interdit
        '=========================================================================================================================

        libelle = ""
        nbreInter = 0

        'medicament interdit
        For i = 0 To patient.NbMedicamentInterdit - 1
            ' Each search stops at the first match, so after the loop the index is below the count
            ' only when a match was found. With an empty list the loop never runs, the index stays
            ' 0 and the test after the loop fails.
            If (Medicament.NumMed = patient.MedicamentInterdit(i).NumClasse) Then
                Exit For
            End If
        Next i

        If i < patient.NbMedicamentInterdit Then
            nbreInter = nbreInter + 1
            libelle = libelle & "Médicament interdit : " & Medicament.LibelleMed & CrLf
        End If

        ' Each active substance adds at most 1, naming only the first forbidden substance it
        ' matches. For example, three active substances, two of them forbidden, add 2, so the
        ' total can reach 2 plus NbSubstanceActive.
        For j = 0 To Medicament.NbSubstanceActive - 1
            'Cherche si la substance active fait partie de la liste des substances interdites
            For i = 0 To patient.NbSubstanceInterdit - 1
                ' Matching is delegated to the external CompareSubstance on class codes rather
                ' than done by a direct equality test.
                If vidal.interface_vidal.CompareSubstance(patient.SubstanceInterdit(i).CodeClasse, Medicament.SubstanceActive(j).CodeClasse) Then
                    Exit For
                End If
            Next i

            If i < patient.NbSubstanceInterdit Then
                nbreInter = nbreInter + 1
                libelle = libelle & "Substance Interdite : " & patient.SubstanceInterdit(i).LibelleClasse & " => " & Medicament.LibelleMed & CrLf
            End If
        Next j

        'voie d'administration
        For i = 0 To patient.NbVoieInterdit - 1
            ' The patient's forbidden routes are compared with the medicine's single route from
            ' its dosage, so this part adds at most 1.
            If (patient.VoieInterdit(i).NumClasse = Medicament.Posologie.NuumVoie) Then
                Exit For
            End If
        Next i


        If i < patient.NbVoieInterdit Then
            nbreInter = nbreInter + 1
            libelle = libelle & "Voie d'administration Interdite : " & patient.VoieInterdit(i).LibelleClasse & " => " & Medicament.LibelleMed & CrLf
        End If

        ' Slot 1 is overwritten with this call's count while its label is appended to. The caller
        ' must therefore have dimensioned the arrays and reset them first, as
        ' CalculInteractionsOrdonnance does before any calculation.
        Medicament.Interaction_Renamed(1) = nbreInter
        Medicament.LibelleInteraction(1) = Medicament.LibelleInteraction(1) & libelle

        CalculInteractionInterdit = nbreInter
    End Function
    ''' <summary>
    ''' Val reads the leading number of the age, and ages under 3 are shown in whole months. For
    ''' example, "2.5" gives Int(30), which is "30 mois", and "45.7" gives "45 ans". An empty or
    ''' non-numeric age reads as 0 and gives "0 mois".
    ''' </summary>
    Function LibelleAge(ByRef age As Object) As String
        Dim i As Double

        '=========================================================================================================================
        ' But : Retourne l'age en mois si le patient a moin de 3 ans
        '       Retourne l'age en annee si le patient a plus de 3 ans
        '=========================================================================================================================
        i = Val(age)

        If (i < 3) Then
            LibelleAge = Int(i * 12) & " mois"
        Else
            LibelleAge = Int(i) & " ans"
        End If

    End Function

    ''' <summary>
    ''' Returns the banner title for one interaction category. Only the physiology category adds
    ''' patient details: sex, whole-year age, and then weight, pregnancy, breastfeeding and
    ''' creatinine clearance, each only when it is positive.
    ''' </summary>
    Public Function LibelleInteraction(ByRef IdInteraction As Short, ByRef patient As TypePatient) As String
        '-----------------------------------------------------------------------------------------------------------------------------------------------
        'étape 1 : Renvoit le texte du bandeau titre de la rubrique d'interactions en cours
        '-----------------------------------------------------------------------------------------------------------------------------------------------

        Dim Libelle As String
        Dim femmeProcreer As Boolean

        ' True only for an age strictly between 15 and 40 with sexe 2, 3 or 5. An age of exactly
        ' 15 or 40 gives False.
        femmeProcreer = Val(patient.age) > 15 And Val(patient.age) < 40 And (patient.sexe = 2 Or patient.sexe = 3 Or patient.sexe = 5)

        Select Case IdInteraction
            Case CstInteractionPosologie
                Libelle = "   ***   POSOLOGIE   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"

            Case CstInteractionMEDICAM
                Libelle = "   ***   INTERACTIONS ENTRE MEDICAMENTS   ***" & CrLf
                Libelle = Libelle & "Référence des informations : http://ansm.sante.fr/Dossiers/Interactions-medicamenteuses/Interactions-medicamenteuses"

            Case CstInteractionRedondance
                Libelle = "   ***   REDONDANCE DE SUBSTANCE ACTIVE   ***   ( Référence des informations: Base SEMP-Vidal )"

            Case CstInteractionInterdit
                Libelle = "   ***   INTERDITS   ***"

            Case CstInteractionPathologie
                Libelle = "   ***   INTERACTIONS AVEC LES PATHOLOGIES DU PATIENT   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"

            Case CstInteractionPhysiologie
                Libelle = "   ***   INTERACTIONS AVEC LES VALEURS PHYSIOLOGIQUES OU BIOLOGIQUES DU PATIENT   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"
                Libelle = Libelle & "   "
                Libelle = Libelle & "Sexe = " & LibelleSexe(patient.sexe)
                Libelle = Libelle & "   -   Age = " & CStr(Int(Val(patient.age))) & " ans"

                ' The test uses the numeric Poids, while the displayed value comes from SPoids.
                If (patient.Poids > 0) Then Libelle = Libelle & "   -   Poids = " & patient.SPoids & " Kg"

                ' A positive value is printed with format "#.0", so 12.5 shows "12.5" and 0.5
                ' shows ".5". Only when the value is not positive does the childbearing-age notice
                ' appear instead.
                If (patient.Amenorrhee > 0) Then
                    Libelle = Libelle & "   -   Aménorrhée =  = " & VB6.Format(patient.Amenorrhee, "#.0") & " sem"
                ElseIf femmeProcreer Then
                    Libelle = Libelle & "   -   Femme en age de procréer"
                End If

                If (patient.Allaitement > 0) Then
                    Libelle = Libelle & "   -   Allaitement =  = " & VB6.Format(patient.Allaitement, "#.0") & " sem"
                ElseIf femmeProcreer Then
                    Libelle = Libelle & "   -   Femme en age d'allaiter"
                End If

                If (patient.ClairanceCreatinine > 0) Then
                    Libelle = Libelle & "   -   Clairance de la Créatinine =  = " & patient.ClairanceCreatinine & " ml/min"
                End If

            Case CstInteractionAllergie
                Libelle = "   ***   ALLERGIE   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"

            Case CstInteractionParticularite
                Libelle = "   ***   PARTICULARITE MEDICAMENT   ***   ( Référence des informations: Base SEMP-Vidal )"

            Case CstInteractionPhysioChimique
                Libelle = "   ***   INTERACTIONS PHYSICO-CHIMIQUE   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"

            Case CstInteractionAlimentaire
                Libelle = "   ***   INTERACTIONS ALIMENTAIRE   ***   ( Référence des Informations: Résumé de Caractéristique Produit: Base SEMP-Vidal )"

            ' An unknown category id calls StopDev and yields an empty title.
            Case Else
                Libelle = ""
                fonctionsCommunes.StopDev("")
        End Select

        LibelleInteraction = Libelle
    End Function

    ''' <summary>
    ''' Recomputes every interaction category for the prescription and sets its alert level, showing
    ''' progress in the main window's status text and on the form's TOrdoEnV8 label in the meantime.
    ''' </summary>
    Public Sub CalculInteractionsOrdonnance(ByRef f As Object, ByRef Ordonnance As TypeOrdonnance, ByRef patient As TypePatient)
        Dim i, j As Short

        ' The current cursor is saved here so that it can be restored once the wait cursor is no
        ' longer needed.
        Dim curd As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        CompacteAvecOrdonnanceTraitement(OrdonnanceEnCours)
        FrmMdi.comm.Text = "Calcul des Interactions en cours... ( " & OrdonnanceTraitement.NbMedicament & " Prescriptions )"
        FrmMdi.comm.Refresh()

        CType(f, FrmOrdonnance).TOrdoEnV8.text = "Calcul des Interactions en cours... ( " & OrdonnanceTraitement.NbMedicament & " Prescriptions )"
        CType(f, FrmOrdonnance).TOrdoEnV8.Visible = True
        CType(f, FrmOrdonnance).TOrdoEnV8.Refresh()

        With OrdonnanceTraitement

            ' The prescription totals are built below by addition, so they must be cleared to
            ' twelve zero slots on every run.
            ReDim .Interaction_Renamed(11)
            ReDim .LibelleInteraction(11)

            'Calcule le flgInteraction dans le cas d'ordonnance chronique
            'flgInteraction n'est vrai que si il y a un medicament déjà prescris CHRONIQUE juste avant
            For i = 0 To .NbMedicament - 1
                .Medicament(i).FlgInteraction = True    'toujours vrai ici
                If .Medicament(i).FlgOrdoChronique Then
                    For j = 0 To .NbMedicament - 1
                        'On ne teste pas avec lui-meme
                        If (CBool(i <> j) And (.Medicament(i).NumMed = .Medicament(j).NumMed) And .Medicament(j).FlgcChronique) Then
                            .Medicament(i).FlgInteraction = False
                            Exit For
                        End If
                    Next j
                End If
            Next i

            For i = 0 To .NbMedicament - 1
                ' Per-line arrays are reset before any calculation because the checks append to
                ' LibelleInteraction; without the reset, labels from an earlier run would be
                ' repeated.
                ReDim .Medicament(i).Interaction_Renamed(11)
                ReDim .Medicament(i).LibelleInteraction(11)
            Next i

            ' A return of -1 selects the per-medicine plus all-pairs calculation. Any other value
            ' selects the detailed branch, and that value also becomes the starting total for the
            ' detailed checks.
            Dim traitementInteGlobal As Integer = vidal.interface_vidal.CalculInteractionsComplet(OrdonnanceTraitement, patient, "")

            If traitementInteGlobal = -1 Then

                'Traitement classique par recherche d'interaction medicament Medicament de la base VIDAL 
                For i = 0 To .NbMedicament - 1
                    ' A line is checked only if the medicine base is not obsolete, today's date
                    ' falls within the line's dosage dates (both ends included), the line is
                    ' valid, and alerts are enabled either for that line or for the whole
                    ' prescription. It must also not have been excluded as a repeated chronic
                    ' line.
                    If (Not base_med_obselete) _
                        And (.Medicament(i).Posologie.DateDebut <= sDateJour) _
                        And (.Medicament(i).Posologie.DateFin >= sDateJour) _
                        And .Medicament(i).FlgValide _
                        And (.Medicament(i).FlgAlerte Or .FlgToutesLesAlertes) _
                        And .Medicament(i).FlgInteraction Then
                        CalculInteractionsMedicament(OrdonnanceTraitement, i, patient)
                    End If
                Next i

                ' Runs after all single-medicine checks, so that the all-pairs calculation sees
                ' every line of the working prescription.
                vidal.interface_vidal.CalculInteractionEntreTousMedicaments(OrdonnanceTraitement)

            Else

                'Traitement pour le détail
                For i = 0 To .NbMedicament - 1
                    If (Not base_med_obselete) _
                        And (.Medicament(i).Posologie.DateDebut <= sDateJour) _
                        And (.Medicament(i).Posologie.DateFin >= sDateJour) _
                        And .Medicament(i).FlgValide _
                        And (.Medicament(i).FlgAlerte Or .FlgToutesLesAlertes) _
                        And .Medicament(i).FlgInteraction Then

                        ' Here the flags and the medicines are read from the Ordonnance parameter,
                        ' not from the working prescription. Each check's result is added to
                        ' traitementInteGlobal, so any finding makes it positive, and a positive
                        ' value forces alert level 2 below.
                        If Ordonnance.Medicament(i).FlgMedEnVersion8 And (Ordonnance.Medicament(i).FlgAlerte Or Ordonnance.FlgToutesLesAlertes) Then
                            traitementInteGlobal += CalculInteractionInterdit(Ordonnance.Medicament(i), patient, "")
                            traitementInteGlobal += vidal.interface_vidal.CalculInteractionPhysio(Ordonnance.Medicament(i), patient, "")
                            traitementInteGlobal += CalculParticulariteMedicament(Ordonnance.Medicament(i), patient, "")
                        End If
                    End If
                Next i

            End If

            'Calcul et remplissage des Infos communes missant
            For i = 0 To .NbMedicament - 1
                If (Not base_med_obselete) _
                    And (.Medicament(i).Posologie.DateDebut <= sDateJour) _
                    And (.Medicament(i).Posologie.DateFin >= sDateJour) _
                    And .Medicament(i).FlgValide _
                    And (.Medicament(i).FlgAlerte Or .FlgToutesLesAlertes) _
                    And .Medicament(i).FlgInteraction Then

                    ' Runs over slots 0 to 11, as dimensioned above.
                    For j = 0 To UBound(.Interaction_Renamed)
                        If (.Medicament(i).FlgordoEnCours) Then
                            ' Lines that came from the current prescription send their counts back
                            ' to it through NumMedicamentTraitement, so its own lines show the
                            ' same per-category counts.
                            OrdonnanceEnCours.Medicament(.Medicament(i).NumMedicamentTraitement).Interaction_Renamed(j) = .Medicament(i).Interaction_Renamed(j)
                        End If

                        .Interaction_Renamed(j) = .Interaction_Renamed(j) + .Medicament(i).Interaction_Renamed(j)

                        ' Labels are concatenated only for categories where this line has a count.
                        ' For example, counts of 1 and 2 in slot 1 on two lines give a total of 3
                        ' and both lines' texts.
                        If (.Medicament(i).Interaction_Renamed(j) <> 0) Then .LibelleInteraction(j) = .LibelleInteraction(j) & .Medicament(i).LibelleInteraction(j)

                    Next j
                End If
            Next i

            'Attribution du niveau d'alerte
            If traitementInteGlobal = -1 Then
                ' After the -1 branch, the level is 2 if any category total is non-zero and 0
                ' otherwise.
                .NiveauAlerte = 0
                For i = 0 To .NbMedicament - 1
                    For j = 0 To UBound(.Interaction_Renamed)
                        If (.Interaction_Renamed(j) <> 0) Then .NiveauAlerte = 2
                    Next j
                Next i
            ElseIf traitementInteGlobal = 0 Then
                ' When the external interface returned 0 and the detailed checks added nothing,
                ' any non-zero total gives level 1 and no totals give level 0.
                .NiveauAlerte = 0
                For j = 0 To UBound(.Interaction_Renamed)
                    If (.Interaction_Renamed(j) <> 0) Then .NiveauAlerte = 1
                Next j
            Else
                ' Any positive result, whether from the interface or from the detailed checks,
                ' gives level 2 whatever the totals are.
                .NiveauAlerte = 2
            End If

        End With

        ' Hides the progress label, clears the status text and restores the saved cursor, in that
        ' order.
        CType(f, FrmOrdonnance).TOrdoEnV8.Visible = False
        f.Refresh()

        FrmMdi.comm.Text = ""
        FrmMdi.comm.Refresh()

        System.Windows.Forms.Cursor.Current = curd

    End Sub

    ''' <summary>
    ''' Leaves the prescription with a one-element NumInteractionRmo array (index 0 only).
    ''' </summary>
    Sub CalculListeRmo(ByRef Ordonnance As TypeOrdonnance)
        '=========================================================================================================
        '================ CALCUL DE LA LISTE DES RMO de l'ordonnance =============================================
        '=========================================================================================================

        ReDim Ordonnance.NumInteractionRmo(0)

    End Sub
    ''' <summary>
    ''' Loads rule record NumRmo and checks it against the current patient: first sex, then age,
    ''' then physiological flags, then the medicine and interaction lists. It returns the rule's
    ''' framed text only when every check passes and FlgLibelle is True, and an empty string
    ''' otherwise.
    ''' </summary>
    Function CalculInteractionRmo(ByRef NumRmo As Integer, Optional ByRef FlgLibelle As Boolean = False) As String
        '============================================================================================================
        'Fonction de controle d'une regle de Mode de Preparation Operatoire
        '============================================================================================================
        Dim retour As String = "" 'texte de retour de la fonction
        Dim ecran1 As String  'copie de la variable pour controle
        Dim ecran2 As String  'copie de la variable pour controle
        Dim ecran3 As String
        Dim ecranComplementaire1 As String
        Dim res As Integer    'recupere le resultat des fonctions
        Dim nbschema As Short   'Nombre de schema
        Dim nbinter1 As Short   'Nombre de ".." dans inter1
        Dim nbinter2 As Short
        Dim i As Short     'Numero de boucle
        Dim j As Short     'Numero de boucle
        Dim k As Short     'position de lecture
        Dim bonage As Short 'age du patient
        Dim texte As String  'recupere le texte a afficher
        Dim flg As Short    'briquet d'interaction
        Dim flg2 As Short   'briquet d'interaction
        Dim schema(4) As Short 'tableau de schema
        Dim schema2(10, 1) As Integer  'tableau de schema
        Dim ecran As String  'copie de la variable pour controle
        Dim adressebase As Short  'adresse de recherche pour la fonction rechercheRMO_inter
        Dim tb As DAO.Recordset = Nothing

        ' The record is loaded into tb and closed at the end of the function.
        SelEnrTb(NumRmo, tb, IdErreurSelEnrTbMessageEtEnr0, "")

        ' flg starts at -1 (True) and is only ever set to 0, so the bitwise And tests against it
        ' act as logical tests. A sex value of 1 on the rule excludes patients with sexe 2, 3 or
        ' 5, and a value of 2 excludes patients with sexe 1 or 4.
        flg = -1

        'medicament
        'On controle le sexe par rapport au patient
        If tb.Fields("sexe").Value = 1 And (patient.sexe = 2 Or patient.sexe = 3 Or patient.sexe = 5) Then
            flg = 0
        End If
        If tb.Fields("sexe").Value = 2 And (patient.sexe = 1 Or patient.sexe = 4) Then
            flg = 0
        End If
        'on controle l'age par rapport au patient
        If tb.Fields("test").Value > 0 And flg Then
            ' The test field is a bit mask. Bit 1 requires the patient's age to be at most age1,
            ' bit 2 requires it to lie between age1 and age2 (both included), and bit 4 requires
            ' it to be at least age2. For example, test = 3 applies both of the first two checks.
            bonage = Val(age_calcul(tbPatient.Fields("date_nais").Value, 1, 1, Nothing))
            'si l'age du patient est inferieur a l'age dans la base
            If (tb.Fields("test").Value And 1) > 0 Then
                If bonage > tb.Fields("age1").Value Then flg = 0
            End If
            'si l'age du patient est compris entre les ages de la base
            If (tb.Fields("test").Value And 2) > 0 Then
                If bonage < tb.Fields("age1").Value Or bonage > tb.Fields("age2").Value Then flg = 0
            End If
            'si l'age du patient est superieur a l'age dans la base
            If (tb.Fields("test").Value And 4) > 0 Then
                If bonage < tb.Fields("age2").Value Then flg = 0
            End If
        End If

        'physiologie
        If Len(tb.Fields("physio").Value) > 0 And flg Then
            ' The patient's physio value is a string of digit flags, and each number in the rule's
            ' list is a 0-based position in that string.
            ecran1 = tbPatient.Fields("physio").Value
            ecran2 = tb.Fields("physio").Value
            k = 0
            ecran3 = StringUtil.Extr(ecran2, k)
            k = 0
            nbinter1 = StringUtil.ExtrNum(ecran3, k)
            For i = 1 To nbinter1
                k = 0
                res = StringUtil.ExtrNum(ecran3, k)
                ' A position beyond the end of the patient's string fails the rule.
                If res > Len(ecran1) Then
                    flg = 0
                Else
                    ' Mid is 1-based, so position res is read with res + 1. In this first pass the
                    ' digit must be at least 2, and a non-digit reads as 0, which fails.
                    If Val(Mid(ecran1, res + 1, 1)) < 2 Then
                        flg = 0
                    End If
                End If
                If flg = 0 Then Exit For
            Next i
            'si ok on continue
            If flg Then
                k = 0
                ecran3 = StringUtil.Extr(ecran2, k)
                k = 0
                nbinter1 = StringUtil.ExtrNum(ecran3, k)
                For i = 1 To nbinter1
                    k = 0
                    res = StringUtil.ExtrNum(ecran3, k)
                    If res > Len(ecran1) Then
                        flg = 0
                    Else
                        ' In this second pass, a digit above 1 fails the rule.
                        If Val(Mid(ecran1, res + 1, 1)) > 1 Then
                            flg = 0
                        End If
                    End If
                    If flg = 0 Then Exit For
                Next i
            End If
        End If
        '-------------------------début boucle de controle complète

        If flg Then

            ' flg2 starts at 0. It and retour are passed to recherche_rmo_inter with each schema,
            ' and flg2's final value decides whether the rule applies.
            flg2 = 0
            'base
            If tb.Fields("med").Value <> "" And flg2 = 0 Then
                ' Medicine list: each entry is a one-element schema stored in slot 1.
                nbschema = 1
                ecran = tb.Fields("med").Value
                k = 0
                nbinter1 = StringUtil.ExtrNum(ecran, k)
                'boucle de liste pour verifier si au moins 1 sommes dans tous le schema
                For i = 1 To nbinter1
                    k = 0
                    ecran3 = StringUtil.Extr(ecran, k)
                    ' Each token gives a type from its second character and a value from its third
                    ' character onward. For example, "X3123" gives type 3 and value 123.
                    schema2(1, 0) = Val(Mid(ecran3, 2, 1))
                    schema2(1, 1) = Val(Mid(ecran3, 3))
                    'appel la fonction de controle en base
                    recherche_rmo_inter(retour, adressebase, flg2, nbschema, schema2)
                Next i
            End If
            'inter1 droit
            If tb.Fields("inter1").Value <> "" Then
                ' inter1 holds two lists, and every entry of the first is paired with every entry
                ' of the second as a two-element schema.
                nbschema = 2
                ecran = tb.Fields("inter1").Value
                k = 0
                ecran2 = StringUtil.Extr(ecran, k)
                k = 0
                ecranComplementaire1 = StringUtil.Extr(ecran, k)
                k = 0
                nbinter1 = StringUtil.ExtrNum(ecran2, k)
                'boucle de liste pour verifier si au moins 1 sommes dans tous le schema
                For i = 1 To nbinter1
                    k = 0
                    ecran3 = StringUtil.Extr(ecran2, k)
                    schema2(1, 0) = Val(Mid(ecran3, 2, 1))
                    schema2(1, 1) = Val(Mid(ecran3, 3))
                    ' Slot 3 keeps the first-list entry so that slot 1 can be rewritten from it
                    ' before each inner call.
                    schema2(3, 0) = schema2(1, 0)
                    schema2(3, 1) = schema2(1, 1)
                    'inter1 gauche
                    ecran1 = ecranComplementaire1
                    k = 0
                    nbinter2 = StringUtil.ExtrNum(ecran1, k)
                    'boucle de liste pour verifier si au moins 1 sommes dans tous le schema
                    For j = 1 To nbinter2
                        k = 0
                        ecran3 = StringUtil.Extr(ecran1, k)
                        schema2(2, 0) = Val(Mid(ecran3, 2, 1))
                        schema2(2, 1) = Val(Mid(ecran3, 3))
                        schema2(1, 0) = schema2(3, 0)
                        schema2(1, 1) = schema2(3, 1)
                        'appel la fonction de controle en base
                        recherche_rmo_inter(retour, adressebase, flg2, nbschema, schema2)
                    Next j
                Next i
            End If
            'inter2
            If tb.Fields("inter2").Value <> "" Then
                ecran = tb.Fields("inter2").Value
                k = 0
                nbinter1 = StringUtil.ExtrNum(ecran, k)
                'boucle de liste pour verifier si au moins 1 sommes dans tous le schema
                For i = 1 To nbinter1
                    k = 0
                    ecran2 = StringUtil.Extr(ecran, k)
                    k = 0
                    ' Each group of inter2 starts with its own schema size. The size must not
                    ' exceed 10, since schema2 rows go only up to index 10.
                    nbschema = StringUtil.Extr(ecran2, k)
                    'stockage du schema
                    For j = 1 To nbschema
                        k = 0
                        ecran3 = StringUtil.Extr(ecran2, k)
                        ' Rows 1 to nbschema are filled from the group's tokens, using the same
                        ' type and value split as above.
                        schema2(j, 0) = Val(Mid(ecran3, 2, 1))
                        schema2(j, 1) = Val(Mid(ecran3, 3))
                    Next j
                    'appel la fonction de controle en base
                    recherche_rmo_inter(retour, adressebase, flg2, nbschema, schema2)
                Next i
            End If

            ' The outcome of the list checks replaces flg, so the rule applies only if
            ' recherche_rmo_inter has left flg2 non-zero.
            flg = flg2

        End If

        'on renvoie le resultat
        If flg And FlgLibelle Then
            ' The text is retour, then a divider line followed by the rule's text, forced to end
            ' with a line break, and then a closing divider and a blank line.
            texte = retour & CrLf & ligne_trait() + tb.Fields("texte").Value
            If Right(texte, 2) <> CrLf Then texte = texte & CrLf
            texte = texte & ligne_trait() & CrLf & CrLf
        Else
            texte = ""
        End If

        ' The recordset is closed on both the matching and the non-matching paths before the text
        ' is returned.
        tb.Close()
        tb = Nothing

        Return (texte)
    End Function

End Module
