' Builds a patient's allergy classes and substances from the allergies entered on screen, formats
' the text for a restricted-prescription grouping, builds a product-type filter clause, reports
' interactions between a medication's products and the patient's pathology classes, and turns a
' stored physio flag string into pathology classes. The allergy and physio routines change the
' patient structure passed ByRef, while the shared BBasFrmOrdonnance helpers append entries and
' advance its counters. CalculInteractionPatho writes its count and text into slot 2 of the
' medication it is given. Option Compare Text makes string comparisons such as <> "0" and <> ""
' case-insensitive.
Option Compare Text

Partial Friend Class VidalOrdonnanceIntegre
    Implements Vidal_interface
    ''' <summary>
    ''' Rebuilds the allergy lists in four passes (U.V., medication, substance, class). When
    ''' AjouteClasseAllergieDeSubstance returns False, a pass falls back to t5i rows whose f1
    ''' matches the entered code. Each f0 in those rows is tried again at level 2 and is recorded as
    ''' a substance allergy if it is still refused.
    ''' </summary>
    Public Sub CalculClasseAllergiePatient(ByRef patient As BasCommun.TypePatient) Implements Vidal_interface.CalculClasseAllergiePatient
        ' Only the two counters are reset here, so each call starts its lists from zero while the
        ' arrays are left untouched.
        patient.NbClasseAllergiePatient = 0
        patient.NbSubstanceAllergiePatient = 0
        Dim NumClasseAllergie As Short
        Dim NumUvAllergie As Short
        Dim NumSubstanceProduit As Short
        Dim rsubstance As DAO.Recordset
        Dim rProduit As DAO.Recordset

        For NumUvAllergie = 0 To patient.NbUvAllergieEcran - 1
            ' Single quotes are doubled so that the code can sit inside the SQL literal. Only the
            ' f0 of the record the cursor is on when opened feeds the substance search.
            rProduit = BasSQL.SqlSelect(BasCommun.db_med, "t00", "t00.f1 ='" & Replace(patient.UvAllergieEcran(NumUvAllergie).CodeClasse, "'", "''") & "'", "", "t00.f0", "", "", 0, False)
            If rProduit.RecordCount > 0 Then
                rsubstance = rRechercheSubstancesDansProduit(rProduit.Fields("f0").Value)
                For NumSubstanceProduit = 0 To rsubstance.RecordCount - 1
                    ' Labels from this pass carry the prefix "U.V.: " and use level 0.
                    If AjouteClasseAllergieDeSubstance(rsubstance.Fields("t27.f0").Value, "U.V.: " & patient.UvAllergieEcran(NumUvAllergie).LibelleClasse, 0, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) = False Then
                        ' rProduit is closed and reused for the t5i query, which is keyed on the
                        ' U.V. code, not the substance. The Close at the end of the outer loop
                        ' then closes this t5i recordset. If several substances are refused, the
                        ' query is reopened each time.
                        rProduit.Close()
                        rProduit = BasSQL.SqlSelect(BasCommun.db_med, "t5i", "f1 = '" & Replace(patient.UvAllergieEcran(NumUvAllergie).CodeClasse, "'", "''") & "'", "", "", "", "", 0, False)
                        For NumClasseAllergie = 0 To rProduit.RecordCount - 1
                            If AjouteClasseAllergieDeSubstance(rProduit.Fields("f0").Value, "Substance: " & patient.UvAllergieEcran(NumUvAllergie).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) = False Then
                                BBasFrmOrdonnance.AjouteSubstanceAllergie(rProduit.Fields("f0").Value, "Substance: " & patient.UvAllergieEcran(NumUvAllergie).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                            End If
                            rProduit.MoveNext()
                        Next
                    End If
                    rsubstance.MoveNext()
                Next
                rsubstance.Close()
            End If
            rProduit.Close()
        Next
        ' Medication allergies skip the t00 lookup: CodeClasse is passed straight in as the
        ' product code. The label prefix is still "U.V.: ".
        For NumUvAllergie = 0 To patient.NbMedicamentAllergieEcran - 1
            rsubstance = rRechercheSubstancesDansProduit(patient.MedicamentAllergieEcran(NumUvAllergie).CodeClasse)
            For NumSubstanceProduit = 0 To rsubstance.RecordCount - 1
                If AjouteClasseAllergieDeSubstance(rsubstance.Fields("t27.f0").Value, "U.V.: " & patient.MedicamentAllergieEcran(NumUvAllergie).LibelleClasse, 0, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) = False Then
                    rProduit = BasSQL.SqlSelect(BasCommun.db_med, "t5i", "f1 = '" & Replace(patient.MedicamentAllergieEcran(NumUvAllergie).CodeClasse, "'", "''") & "'", "", "", "", "", 0, False)
                    For NumClasseAllergie = 0 To rProduit.RecordCount - 1
                        If AjouteClasseAllergieDeSubstance(rProduit.Fields("f0").Value, "Substance: " & patient.MedicamentAllergieEcran(NumUvAllergie).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) = False Then
                            BBasFrmOrdonnance.AjouteSubstanceAllergie(rProduit.Fields("f0").Value, "Substance: " & patient.MedicamentAllergieEcran(NumUvAllergie).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                        End If
                        rProduit.MoveNext()
                    Next
                    ' Unlike the U.V. pass, rProduit is not the outer cursor here, so each t5i
                    ' recordset is closed right away inside the loop.
                    rProduit.Close()
                End If
                rsubstance.MoveNext()
            Next
            rsubstance.Close()
        Next

        ' Substance allergies use level 1. A refused substance is first stored as a substance
        ' itself and is then widened to its t5i-related codes at level 2.
        For NumUvAllergie = 0 To patient.NbSubstanceAllergieEcran - 1
            If AjouteClasseAllergieDeSubstance(patient.SubstanceAllergieEcran(NumUvAllergie).CodeClasse, "Substance: " & patient.SubstanceAllergieEcran(NumUvAllergie).LibelleClasse, 1, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) = False Then
                'classe et substance identique
                BBasFrmOrdonnance.AjouteSubstanceAllergie(patient.SubstanceAllergieEcran(NumUvAllergie).CodeClasse, "Substance: " & patient.SubstanceAllergieEcran(NumUvAllergie).LibelleClasse, 1, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                rProduit = BasSQL.SqlSelect(BasCommun.db_med, "t5i", "f1 = '" & Replace(patient.SubstanceAllergieEcran(NumUvAllergie).CodeClasse, "'", "''") & "'", "", "", "", "", 0, False)
                For NumClasseAllergie = 0 To rProduit.RecordCount - 1
                    If AjouteClasseAllergieDeSubstance(rProduit.Fields("f0").Value, "Substance: " & patient.SubstanceAllergieEcran(NumUvAllergie).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient) = False Then
                        BBasFrmOrdonnance.AjouteSubstanceAllergie(rProduit.Fields("f0").Value, "Substance: " & patient.SubstanceAllergieEcran(NumUvAllergie).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                    End If
                    rProduit.MoveNext()
                Next
                rProduit.Close()

            End If
        Next

        ' Explicit classes are appended as they are, at level 0, with no database lookup.
        For NumUvAllergie = 0 To patient.NbClasseAllergieEcran - 1
            BBasFrmOrdonnance.AjouteClasseAllergie(patient.ClasseAllergieEcran(NumUvAllergie).NumClasse, "Classe: " & patient.ClasseAllergieEcran(NumUvAllergie).LibelleClasse, 0, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient)
        Next
    End Sub

    ''' <summary>
    ''' Returns the f0 of the first t5i row whose f1 equals CodeSubstance, or "" when no row
    ''' matches. The ByRef argument is not modified.
    ''' </summary>
    Private Function CalculCodeSubstanceReference(ByRef CodeSubstance As String) As String
        Dim rsubstance As DAO.Recordset
        Dim CodeSubstanceReference As String = ""
        rsubstance = BasSQL.SqlSelect(BasCommun.db_med, "t5i", "f1 = '" & Replace(CodeSubstance, "'", "''") & "'", "", "", "", "", 0, False)
        ' A code that matches more than one row is flagged through StopDev, but the first row's f0
        ' is still returned.
        If rsubstance.RecordCount > 1 Then
            TeleServices.fonctionsCommunes.StopDev("")
        End If
        If rsubstance.RecordCount > 0 Then
            CodeSubstanceReference = rsubstance.Fields("f0").Value

        End If
        rsubstance.Close()
        Return CodeSubstanceReference
    End Function
    ''' <summary>
    ''' Reads the t63 row for CodeRegroupement and adds one labelled line per populated field.
    ''' Labels are framed at width 25 with "." padding, and coded values are resolved through t60,
    ''' t1a or t1c. Returns "" when no row exists. For example, f4 = 28 adds the framed label
    ''' followed by "28 jours" and a line break.
    ''' </summary>
    Private Function CalculLibellePrescriptionRestreinte(ByRef CodeRegroupement As String) As String
        Dim rRegroupement1 As DAO.Recordset
        Dim libelle As String = ""
        rRegroupement1 = BasSQL.SelEnrF0(BasCommun.db_med, "t63", CodeRegroupement)
        If rRegroupement1.RecordCount > 0 Then
            ' RemplaceNull substitutes a default for Null, so the numeric and string tests never
            ' compare against a Null field.
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f1").Value, 0) > 0 Then
                libelle &= BasChaine.ChaineCadreGauche("Registre", 25, ".", 3, 1) + BasSQL.SelChampAvecF0(BasCommun.db_med, "t60", "f1", rRegroupement1.Fields("f1").Value, False, False) + BasChaine.CrLf
            End If
            ' The compressed f2 text is decompressed and reformatted to width 25 before it is
            ' appended.
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f2").Value, "") <> "" Then libelle += BasChaine.ChaineCadreGauche("Prise en charge", 25, ".", 3, 1) + TeleServices.StringUtil.MiseEnFormeChaine(BasChaine.DeCompresseChaine(rRegroupement1.Fields("f2").Value), 25) + BasChaine.CrLf
            ' f3 = 1 gives " I" and f3 = 2 gives " II". Any other value adds no Liste line.
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f3").Value, 0) = 1 Then libelle += BasChaine.ChaineCadreGauche("Liste", 25, ".", 3, 1) + " I" + BasChaine.CrLf
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f3").Value, 0) = 2 Then libelle += BasChaine.ChaineCadreGauche("Liste", 25, ".", 3, 1) + " II" + BasChaine.CrLf
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f4").Value, 0) > 0 Then
                libelle += BasChaine.ChaineCadreGauche("Durée maximumu du traitement", 25, ".", 3, 1) & CStr(rRegroupement1.Fields("f4").Value) & " jours" + BasChaine.CrLf
            End If
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f5").Value, 0) > 0 Then
                libelle += BasChaine.ChaineCadreGauche("Durée maximumu de la prescription", 25, ".", 3, 1) & CStr(rRegroupement1.Fields("f5").Value) & " jours" + BasChaine.CrLf
            End If
            ' The initial prescription and dispensation sites (f8, f9) come before the renewal
            ' limit. The plain sites (f6, f7) are listed after it.
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f8").Value, 0) > 0 Then libelle &= BasChaine.ChaineCadreGauche("Site de prescription (initiale)", 25, ".", 3, 1) + BasSQL.SelChampAvecF0(BasCommun.db_med, "t1a", "f1", rRegroupement1.Fields("f8").Value, False, False) + BasChaine.CrLf
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f9").Value, 0) > 0 Then libelle &= BasChaine.ChaineCadreGauche("Site de dispensation (initiale)", 25, ".", 3, 1) + BasSQL.SelChampAvecF0(BasCommun.db_med, "t1a", "f1", rRegroupement1.Fields("f9").Value, False, False) + BasChaine.CrLf
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("fA").Value, 0) > 0 Then
                ' This label alone is framed at width 60 rather than 25.
                libelle += BasChaine.ChaineCadreGauche("Durée maximumu avant renouvellement:", 60, ".", 3, 1) & CStr(rRegroupement1.Fields("fA").Value) & " jours" + BasChaine.CrLf
            End If
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f6").Value, 0) > 0 Then libelle &= BasChaine.ChaineCadreGauche("Site de prescription", 25, ".", 3, 1) + BasSQL.SelChampAvecF0(BasCommun.db_med, "t1a", "f1", rRegroupement1.Fields("f6").Value, False, False) + BasChaine.CrLf
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("f7").Value, 0) > 0 Then libelle &= BasChaine.ChaineCadreGauche("Site de dispensation", 25, ".", 3, 1) + BasSQL.SelChampAvecF0(BasCommun.db_med, "t1a", "f1", rRegroupement1.Fields("f7").Value, False, False) + BasChaine.CrLf
            ' fB and fC are flags, so only the label is written, with no value after it.
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("fB").Value, False) Then libelle += BasChaine.ChaineCadreGauche("Produit d'exception", 25, ".", 3, 1) + BasChaine.CrLf
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("fC").Value, False) Then libelle += BasChaine.ChaineCadreGauche("Déconditionnement Autorisé", 25, ".", 3, 1) + BasChaine.CrLf
            ' fD and fe both produce a "Gestion de l'ordonnance" line, so a row with both set
            ' shows two lines with the same label.
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("fD").Value, 0) > 0 Then libelle += BasChaine.ChaineCadreGauche("Gestion de l'ordonnance", 25, ".", 3, 1) + BasChaine.DeCompresseChaine(BasSQL.SelChampAvecF0(BasCommun.db_med, "t1c", "f1", rRegroupement1.Fields("fD").Value, True, False)) + BasChaine.CrLf
            If BasSysteme.RemplaceNull(rRegroupement1.Fields("fe").Value, 0) > 0 Then libelle += BasChaine.ChaineCadreGauche("Gestion de l'ordonnance", 25, ".", 3, 1) + BasChaine.DeCompresseChaine(BasSQL.SelChampAvecF0(BasCommun.db_med, "t1c", "f1", rRegroupement1.Fields("fe").Value, True, False)) + BasChaine.CrLf

        End If
        rRegroupement1.Close()
        rRegroupement1 = Nothing
        CalculLibellePrescriptionRestreinte = libelle
    End Function
    ''' <summary>
    ''' Returns a clause that starts with " AND" and must be appended to an existing WHERE
    ''' condition. Selector 0 allows t4b.fP values 0, 1, 2 and 4, plus whatever AjouteTablesw adds
    ''' for swChoix. Selector 1 allows only fP = 8. Any other selector returns "" and calls StopDev.
    ''' </summary>
    Private Function CalculswProduit(ByRef idproduit As Short) As String
        Dim selproduit As String
        Select Case idproduit
            Case 0
                selproduit = " AND (( t4b.fP  = 0 ) OR ( t4b.fP = 4 ) OR ( t4b.fP = 2 ) OR ( t4b.fP = 1 ))"
                selproduit = selproduit & BBasFrmOrdonnance.AjouteTablesw(BBasFrmOrdonnance.swChoix, "t4b")
            Case 1
                selproduit = " AND ( t4b.fP  = 8 ) "
            Case Else
                selproduit = ""
                TeleServices.fonctionsCommunes.StopDev("")
        End Select
        CalculswProduit = selproduit
    End Function
    ''' <summary>
    ''' Tests every product of the medication against every pathology class of the patient, so the
    ''' number of queries is NbProduit × NbClassePatho. Each matching row adds 1 to the count and
    ''' appends text. The total is both returned and stored in slot 2 of Interaction_Renamed and
    ''' LibelleInteraction.
    ''' </summary>
    Public Function CalculInteractionPatho(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPatho
        Dim NbInteraction As Short
        Dim NumProduit As Short
        Dim NumClasse As Short
        Dim numen As Short
        Dim requete As String
        Dim rinteraction As DAO.Recordset
        Dim rinteraction1 As DAO.Recordset
        Dim choix As String
        NbInteraction = 0
        ' libelle is an output parameter, so it is cleared even when the caller passes text in.
        libelle = ""
        If TeleServices.fonctionsCommunes.FlgDev And Medicament.CodeSpecialiteGlobal = "" Then
            TeleServices.fonctionsCommunes.StopDev("")
        End If
        For NumProduit = 0 To Medicament.NbProduit - 1
            For NumClasse = 0 To patient.NbClassePatho - 1

                ' The nested parentheses around each INNER JOIN follow the Jet/Access SQL rule for
                ' joining more than two tables. Together the joins link t52 to t4b (product), t1c
                ' (text), t50, and t55/t4n (pathology class).
                requete = " ( ( ( (  t52"
                requete = requete & " INNER JOIN T4b on t52.f1 = t4b.f0 )"
                requete = requete & " INNER JOIN t1c on t52.f2 = t1c.f0 )"
                requete = requete & " INNER JOIN t50 on t52.f0 = t50.f0 )"
                requete = requete & " INNER JOIN ( t55 INNER JOIN t4n on t55.f1 = t4n.f0 ) on t55.f0 = t50.f0 )"

                choix = "t4b.f0 = " & "'" & Replace(Medicament.produit(NumProduit).CodeProduit, "'", "''") & "'"
                ' NumClasse is numeric, so it is concatenated without quotes. The product code is
                ' quoted and escaped.
                choix = choix & " AND t4n.f0 = " & patient.ClassePatho(NumClasse).NumClasse
                ' Only t52 rows whose f2 is one of these two values are kept.
                choix = choix & " AND ( t52.f2=2996 or t52.f2=2999 ) "
                rinteraction = BasSQL.SqlSelect(BasCommun.db_med, requete, choix, "", "", "", "", 0, False)
                For numen = 0 To rinteraction.RecordCount - 1
                    ' Resetting to Nothing on every row makes the Close below run only when this
                    ' row actually opened a t45 recordset.
                    rinteraction1 = Nothing
                    ' A non-empty t52.f6 is used as the f0 key of a t45 row, whose fc field
                    ' supplies an update date.
                    If TeleServices.fonctionsCommunes.videsinull(rinteraction.Fields("t52.f6")).Length > 0 Then
                        requete = "t45"
                        choix = "f0 = " & rinteraction.Fields("t52.f6").Value
                        rinteraction1 = BasSQL.SqlSelect(BasCommun.db_med, requete, choix, "", "", "", "", 0, False)
                    End If
                    NbInteraction = NbInteraction + 1
                    libelle = libelle & BasChaine.DeCompresseChaine(rinteraction.Fields("t1c.f1").Value)
                    ' Produces, for example, "<t1c text> : <treatment> <=> <class label> (
                    ' <t50.f1> )". The line break or date suffix is added below.
                    libelle = libelle & " : " & Medicament.LibelleTraitement & " <=> " & patient.ClassePatho(NumClasse).LibelleClasse & " ( " + rinteraction.Fields("t50.f1").Value + " )"
                    If TeleServices.fonctionsCommunes.videsinull(rinteraction.Fields("t52.f6")).Length = 0 Then
                        libelle = libelle + BasChaine.CrLf
                    Else

                        ' A t52.f6 value that matches no t45 row still ends the line, just without
                        ' a date.
                        If (rinteraction1.EOF) Then
                            libelle = libelle + BasChaine.CrLf
                        Else
                            If (TeleServices.fonctionsCommunes.videsinull(rinteraction1.Fields("fc")).Length > 0) Then
                                libelle = libelle & "( Date Maj: " + BasSysteme.RemplaceNull(rinteraction1.Fields("fc").Value, "") + " )" + BasChaine.CrLf
                            Else
                                libelle = libelle + BasChaine.CrLf
                            End If
                        End If
                    End If
                    ' Optional detail lines from t55.f2 and t52.f5 are decompressed and appended
                    ' only when they are not empty.
                    If BasSysteme.RemplaceNull(rinteraction.Fields("t55.f2").Value, "") <> "" Then libelle = libelle & BasChaine.DeCompresseChaine(rinteraction.Fields("t55.f2").Value) + BasChaine.CrLf
                    If BasSysteme.RemplaceNull(rinteraction.Fields("t52.f5").Value, "") <> "" Then libelle = libelle & BasChaine.DeCompresseChaine(rinteraction.Fields("t52.f5").Value) + BasChaine.CrLf
                    rinteraction.MoveNext()
                    If Not rinteraction1 Is Nothing Then
                        rinteraction1.Close()
                        rinteraction1 = Nothing
                    End If
                Next
                rinteraction.Close()
                rinteraction = Nothing
            Next
        Next

        ' The abstracts reference is appended once, after all products and classes, and only if
        ' some interaction text was produced.
        If libelle <> "" Then libelle = libelle + "      Détails dans les Abstracts (" + Medicament.CodeSpecialiteGlobalPourAbstract + " - 0 - " + CStr(2) + ")" + BasChaine.CrLf + BasChaine.CrLf
        Medicament.Interaction_Renamed(2) = NbInteraction
        Medicament.LibelleInteraction(2) = libelle
        CalculInteractionPatho = NbInteraction
    End Function
    ''' <summary>
    ''' Handles one recordset row. Each non-"0" character in the first physio field marks a position
    ''' i, which is mapped through ant_variable to a t4n class number. The class is added to the
    ''' patient's pathologies if it is not already present, and the result is written back.
    ''' </summary>
    Public Sub MajV8Physio(ByRef tb As DAO.Recordset) Implements Vidal_interface.MajV8Physio
        Dim val As String
        Dim physio As String
        Dim i As Short
        Dim j As Short
        Dim patV8 As New BasCommun.TypePatient
        Dim numen As Integer
        Dim rsen As DAO.Recordset
        If tb.Fields("physio").Value <> "" Then

            patV8.NumPatient = tb.Fields("num").Value
            ' Existing pathologies are loaded first so that the duplicate check below can see
            ' classes already stored.
            BBasFrmOrdonnance.TransfertPathoBaseMemoire(patV8)
            physio = tb.Fields("physio").Value
            val = TeleServices.StringUtil.Extr(physio, 0)
            ' Example: val "0100" only looks up position 2. Positions whose ant_variable lookup
            ' yields 0 or less are skipped.
            For i = 1 To Len(val)
                If Mid(val, i, 1) <> "0" Then
                    numen = BasSQL.SelChampAvecNum(BasCommun.db_com, "ant_variable", "numt4n", i, False, False)
                    If numen > 0 Then
                        ' Linear search. Exit For leaves j below the count, while a full loop
                        ' leaves j equal to NbClassePatho. With no classes yet the loop does not
                        ' run, j = 0 and the class is added.
                        For j = 0 To patV8.NbClassePatho - 1
                            If (patV8.ClassePatho(j).NumClasse = numen) Then Exit For
                        Next
                        If j >= patV8.NbClassePatho Then
                            rsen = BasSQL.SelEnrF0(BasCommun.db_med, "t4n", numen)
                            ' ReDim Preserve grows the array by one element, making NbClassePatho
                            ' the new upper bound. The counter is only incremented after the
                            ' element is filled.
                            ReDim Preserve patV8.ClassePatho(patV8.NbClassePatho)
                            With patV8.ClassePatho(patV8.NbClassePatho)
                                .LibelleClasse = rsen.Fields("f2").Value
                                .NumClasse = numen
                            End With
                            patV8.NbClassePatho += 1
                        End If
                    End If

                End If
            Next
            ' The merged list, including the classes that were already present, is saved back for
            ' the patient.
            BBasFrmOrdonnance.TransfertPathoMemoireBase(patV8)
        End If
    End Sub

End Class
