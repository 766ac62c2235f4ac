' Moves a patient's clinical summary between the database and a clPathologies structure for CDA
' exchange, in both directions. For reading, creerStructureDonneesVSM_Base opens the patient_data
' row and creerStructureDonneesVSM_Teltarex builds the structure from several sources. Those
' sources are the row's text fields, the allergy and pathology arrays that
' TransfertAllergieBaseMemoire and TransfertPathoBaseMemoire load into the module-level patient,
' and the chronic prescriptions in docu_data. For writing, IntegrerVSM_teltarex overwrites the
' same text fields, appends one docu_data prescription per long-term treatment, rebuilds the
' pathology array and appends allergies before persisting them. Both directions use module-level
' state (patient, db_pat, db_docu, vidal.interface_vidal), so the global patient must hold the
' record being converted. Option Compare Text makes the = and Select Case string comparisons below
' case-insensitive.
Option Compare Text
Imports Teleservices.CDAReader
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Module mVSMTeltarex

    ''' <summary>
    ''' Loads the current patient's "Allergie" field into the four on-screen allergy arrays: UV,
    ''' medicament, substance and class, in that fixed order. The field is read as successive
    ''' numeric tokens: a leading format number that must equal 1, then for each group a count
    ''' followed by that many numbers. Entries that the vidal interface cannot resolve are reported
    ''' in a message box and removed from the array.
    ''' </summary>
    Private Sub TransfertAllergieBaseMemoire(ByRef patient As TypePatient)
        Dim retour, Separ As String
        Dim NumProduit As Short
        Dim p As Short
        Dim nbSuppr As Short = 0

        ' The read happens before the error handler is installed, so a failure here propagates to
        ' the caller. When fonctionsCommunes.FlgDev is set, no handler is installed at all.
        retour = basSQL.SelChampAvecNum(db_pat, "patient_data", "Allergie", patient.NumPatient, False, False)

        If Not fonctionsCommunes.FlgDev Then On Error GoTo err1
        ' Counts are reset first, so any early exit leaves the patient with zero allergies in
        ' every group. Consumers loop up to these counts rather than over the array length.
        patient.NbUvAllergieEcran = 0
        patient.NbMedicamentAllergieEcran = 0
        patient.NbSubstanceAllergieEcran = 0
        patient.NbClasseAllergieEcran = 0

        Separ = retour
        ' An empty field becomes a bare format header, so a patient without stored allergies
        ' passes the check below instead of leaving the sub.
        If Separ = "" Then Separ = StringUtil.sep0 & "1" & StringUtil.sep0
        NumProduit = StringUtil.ExtrNum(Separ, 0)
        ' Any other leading number abandons parsing, with all four counts still at zero.
        If NumProduit <> 1 Then Exit Sub
        retour = StringUtil.Extr(Separ, 0)
        patient.NbUvAllergieEcran = CInt((StringUtil.ExtrNum(retour, 0)))

        ' The array is only redimensioned for a positive count; with zero, the loop below never
        ' runs.
        If patient.NbUvAllergieEcran > 0 Then ReDim patient.UvAllergieEcran(patient.NbUvAllergieEcran - 1)
        For p = 0 To patient.NbUvAllergieEcran - 1
            ' Writing at p - nbSuppr compensates for the downward shift done on each removal. The
            ' For limit is evaluated once, so every stored number is still read. Example with
            ' count 3 and entry 0 unknown: entries shift down, the count becomes 2 and nbSuppr 1,
            ' then p=1 fills index 0 and p=2 fills index 1.
            With patient.UvAllergieEcran(p - nbSuppr)
                .NumClasse = CInt((StringUtil.ExtrNum(retour, 0)))
                ' An empty code means the UV number is unknown, which triggers the removal branch.
                .CodeClasse = vidal.interface_vidal.getCodeClasseUVAllergie(.NumClasse, True)
                If .CodeClasse = "" Then
                    MessageBox.Show("Une allergie à une UV non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                    For i = p + 1 To patient.NbUvAllergieEcran - 1
                        patient.UvAllergieEcran(i - 1) = patient.UvAllergieEcran(i)
                    Next
                    ' The array keeps its length; only the count shrinks, so the last slot becomes
                    ' unused.
                    patient.NbUvAllergieEcran -= 1
                    nbSuppr += 1

                Else
                    .LibelleClasse = vidal.interface_vidal.getLibelleClasseUVAllergie(.NumClasse)
                    ' With FlgDev set, the number is appended to the label as " ( n )", which then
                    ' travels into the exported allergy text.
                    If fonctionsCommunes.FlgDev Then .LibelleClasse = .LibelleClasse & " ( " & .NumClasse & " )"
                End If
            End With
        Next

        retour = StringUtil.Extr(Separ, 0)
        patient.NbMedicamentAllergieEcran = CInt((StringUtil.ExtrNum(retour, 0)))

        If patient.NbMedicamentAllergieEcran > 0 Then ReDim patient.MedicamentAllergieEcran(patient.NbMedicamentAllergieEcran - 1)
        ' nbSuppr is reset because each group is compacted independently of the previous one.
        nbSuppr = 0
        For p = 0 To patient.NbMedicamentAllergieEcran - 1
            With patient.MedicamentAllergieEcran(p - nbSuppr)
                .NumClasse = CInt((StringUtil.ExtrNum(retour, 0)))
                .CodeClasse = vidal.interface_vidal.getCodeClasseMedicament(.NumClasse, True)
                If .CodeClasse = "" Then
                    MessageBox.Show("Une allergie à un médicament non existant a été détectée, cette allergie va être supprimée : " & .NumClasse)
                    For i = p + 1 To patient.NbMedicamentAllergieEcran - 1
                        patient.MedicamentAllergieEcran(i - 1) = patient.MedicamentAllergieEcran(i)
                    Next
                    patient.NbMedicamentAllergieEcran -= 1
                    nbSuppr += 1
                Else
                    ' Unlike the UV group, the label here is looked up from the resolved code, not
                    ' from the number.
                    .LibelleClasse = vidal.interface_vidal.getLibelleClasseMedicament(.CodeClasse)
                    If fonctionsCommunes.FlgDev Then .LibelleClasse = .LibelleClasse & " ( " & .NumClasse & " )"
                End If
            End With
        Next

        retour = StringUtil.Extr(Separ, 0)
        patient.NbSubstanceAllergieEcran = CInt((StringUtil.ExtrNum(retour, 0)))

        If patient.NbSubstanceAllergieEcran > 0 Then ReDim patient.SubstanceAllergieEcran(patient.NbSubstanceAllergieEcran - 1)
        nbSuppr = 0
        For p = 0 To patient.NbSubstanceAllergieEcran - 1
            With patient.SubstanceAllergieEcran(p - nbSuppr)
                .NumClasse = CInt((StringUtil.ExtrNum(retour, 0)))
                .CodeClasse = vidal.interface_vidal.getCodeClasseSubstance(.NumClasse, True)
                If .CodeClasse = "" Then
                    MessageBox.Show("Une allergie à une substance non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                    For i = p + 1 To patient.NbSubstanceAllergieEcran - 1
                        patient.SubstanceAllergieEcran(i - 1) = patient.SubstanceAllergieEcran(i)
                    Next
                    patient.NbSubstanceAllergieEcran -= 1
                    nbSuppr += 1
                Else
                    ' Substances are labelled from the number converted to text, and the FlgDev
                    ' suffix shows the code instead of the number.
                    .LibelleClasse = vidal.interface_vidal.getLibelleAllergieSubstance(CStr(.NumClasse))
                    If fonctionsCommunes.FlgDev Then .LibelleClasse = .LibelleClasse & " ( " & .CodeClasse & " )"
                End If
            End With
        Next

        retour = StringUtil.Extr(Separ, 0)
        patient.NbClasseAllergieEcran = CInt((StringUtil.ExtrNum(retour, 0)))

        If patient.NbClasseAllergieEcran > 0 Then ReDim patient.ClasseAllergieEcran(patient.NbClasseAllergieEcran - 1)
        nbSuppr = 0
        For p = 0 To patient.NbClasseAllergieEcran - 1
            With patient.ClasseAllergieEcran(p - nbSuppr)
                .NumClasse = CInt((StringUtil.ExtrNum(retour, 0)))
                ' Classes are validated by their label: an empty label counts as unknown and is
                ' removed.
                .LibelleClasse = vidal.interface_vidal.getLibelleClasse(.NumClasse, True)
                If .LibelleClasse = "" Then
                    MessageBox.Show("Une allergie à une classe non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                    For i = p + 1 To patient.NbClasseAllergieEcran - 1
                        patient.ClasseAllergieEcran(i - 1) = patient.ClasseAllergieEcran(i)
                    Next
                    patient.NbClasseAllergieEcran -= 1
                    nbSuppr += 1
                End If
            End With
        Next

' Any runtime error lands here, and the sub returns with the groups parsed so far and zero counts
' for the rest.
err1:
    End Sub

    ''' <summary>
    ''' Opens the patient_data row of the module-level patient in db_pat and converts it. The
    ''' recordset stays open until the conversion finishes, because every field is read from it.
    ''' </summary>
    Public Function creerStructureDonneesVSM_Base() As clPathologies
        Dim req As String
        Dim rs As DAO.Recordset

        req = "SELECT * FROM  patient_data WHERE num=" & patient.NumPatient
        rs = db_pat.OpenRecordset(req)
        creerStructureDonneesVSM_Base = creerStructureDonneesVSM_Teltarex(rs)
        rs.Close()
        rs = Nothing
    End Function

    ''' <summary>
    ''' Builds the exchange structure from one patient_data row. The allergy and pathology sections
    ''' come from the module-level patient rather than from rsPatient, so both must describe the
    ''' same patient. Long-term treatments come from docu_data rows whose num_patient matches the
    ''' row's num.
    ''' </summary>
    Private Function creerStructureDonneesVSM_Teltarex(ByRef rsPatient As DAO.Recordset) As clPathologies
        ' The vidal interface is created on demand, because every code and label lookup below
        ' depends on it.
        If vidal.interface_vidal Is Nothing Then
            vidal.interface_vidal = New VidalOrdonnanceIntegre
        End If

        ' Every list is created up front, so sections without data come back as empty lists rather
        ' than Nothing.
        Dim retour As New clPathologies()
        retour.pointsDeVigilance = New List(Of String)
        retour.facteursDeRisqueModeDeVie = New List(Of String)
        retour.facteursDeRisqueProfessionnels = New List(Of String)
        retour.pathologies = New List(Of clUnePathologie)
        retour.traitementAuLongCours = New List(Of clTraitementAuLongCours)
        retour.allergies = New List(Of clUneAllergie)
        retour.antecedantsChirurgicaux = New List(Of clUnePathologie)
        retour.antecedantsFamiliaux = New List(Of clUnePathologie)
        retour.antecedantsMedicaux = New List(Of clUnePathologie)

        '------------------
        ' Antécédents médicaux
        'AntecedantsMedicaux
        '------------------

        Dim antecedantsMedicaux As Object = rsPatient.Fields("ant_med").Value

        Dim pathologie As clUnePathologie
        Dim s As String

        Dim tablProduit() As String

        Dim x As Short = 0
        s = BasChaine.Reduc(antecedantsMedicaux, x)
        ' Each line of the memo becomes one entry. The LF removal below clears any line feed left
        ' on a piece after the split.
        tablProduit = s.Split(vbCrLf)

        Dim i As Integer

        For i = 0 To tablProduit.Length - 1
            pathologie = New clUnePathologie
            tablProduit(i) = Trim(tablProduit(i))
            tablProduit(i) = tablProduit(i).Replace(vbLf, "")
            ' Lines are stored as "name SepExtr code", the format IntegrerVSM_teltarex writes. A
            ' line with no separator keeps the whole text as the name and leaves the code unset.
            Dim tmp() As String = tablProduit(i).Split(StringUtil.SepExtr)
            If (tmp.Length > 1) Then
                pathologie.codePatho = tmp(1)
                tablProduit(i) = tmp(0)
            End If
            pathologie.nomPatho = tablProduit(i)
            ' Removes a " ( code )" suffix left in the name, for example "Asthme ( J45 )" with
            ' code J45 becomes "Asthme". Without a code the pattern is " (  )".
            Dim chcp As String = " ( " & pathologie.codePatho & " )"
            If (pathologie.nomPatho.Contains(chcp)) Then
                pathologie.nomPatho = pathologie.nomPatho.Replace(chcp, "")
            End If
            ' Blank lines, including the one produced by the trailing CrLf that
            ' IntegrerVSM_teltarex writes, are dropped.
            If (pathologie.nomPatho.Length > 0) Then
                retour.antecedantsMedicaux.Add(pathologie)
            End If
        Next

        '-----------------
        ' Antecedants chirurgicaux
        '------------------
        Dim AntecedantsChirurgicaux As Object = rsPatient.Fields("ant_chir").Value

        ' Surgical history uses the same "name SepExtr code" line parsing as medical history.
        x = 0
        s = BasChaine.Reduc(AntecedantsChirurgicaux, x)
        tablProduit = s.Split(vbCrLf)
        For i = 0 To tablProduit.Length - 1
            pathologie = New clUnePathologie
            tablProduit(i) = Trim(tablProduit(i))
            tablProduit(i) = tablProduit(i).Replace(vbLf, "")
            Dim tmp() As String = tablProduit(i).Split(StringUtil.SepExtr)
            If (tmp.Length > 1) Then
                pathologie.codePatho = tmp(1)
                tablProduit(i) = tmp(0)
            End If
            pathologie.nomPatho = tablProduit(i)
            Dim chcp As String = " ( " & pathologie.codePatho & " )"
            If (pathologie.nomPatho.Contains(chcp)) Then
                pathologie.nomPatho = pathologie.nomPatho.Replace(chcp, "")
            End If
            If (pathologie.nomPatho.Length > 0) Then
                retour.antecedantsChirurgicaux.Add(pathologie)
            End If
        Next

        '-----------------
        'Allergies
        '------------------

        TransfertAllergieBaseMemoire(patient)

        ' Allergies are gathered in this order: medicament, substance, UV, class, then the
        ' free-text lines of ant_allergie.
        Dim allergie As clUneAllergie

        With patient
            For i = 0 To .NbMedicamentAllergieEcran - 1
                allergie = New clUneAllergie
                Try
                    ' If the CIS lookup throws, the allergy is still exported, with an empty code.
                    allergie.codeCis = vidal.interface_vidal.getCodeCIS_CodeSpecialiteGlobale((.MedicamentAllergieEcran(i).CodeClasse))
                Catch ex As Exception
                    allergie.codeCis = ""
                End Try
                allergie.agent = Trim(.MedicamentAllergieEcran(i).LibelleClasse)
                allergie.agent = allergie.agent.Replace(vbLf, "")
                ' Entries whose label is empty after trimming are skipped in every allergy group.
                If (allergie.agent.Length > 0) Then
                    retour.allergies.Add(allergie)
                End If
            Next

            For i = 0 To .NbSubstanceAllergieEcran - 1
                allergie = New clUneAllergie
                ' Substance and class allergies are exported with a label only and no CIS code.
                allergie.agent = Trim(.SubstanceAllergieEcran(i).LibelleClasse)
                allergie.agent = allergie.agent.Replace(vbLf, "")
                If (allergie.agent.Length > 0) Then
                    retour.allergies.Add(allergie)
                End If
            Next

            For i = 0 To .NbUvAllergieEcran - 1
                allergie = New clUneAllergie
                allergie.agent = Trim(.UvAllergieEcran(i).LibelleClasse)
                allergie.agent = allergie.agent.Replace(vbLf, "")
                ' For a UV allergy, the CIS code is reached in two steps: from the UV number to a
                ' specialty code, then from that specialty code to CIS.
                Dim codeC As String = vidal.interface_vidal.getCodeSpecialiteUVAllergie(.UvAllergieEcran(i).NumClasse, True)
                Try
                    allergie.codeCis = vidal.interface_vidal.getCodeCIS_CodeSpecialiteGlobale(codeC)
                Catch ex As Exception
                    allergie.codeCis = ""
                End Try
                If (allergie.agent.Length > 0) Then
                    retour.allergies.Add(allergie)
                End If
            Next

            For i = 0 To .NbClasseAllergieEcran - 1
                allergie = New clUneAllergie
                allergie.agent = Trim(.ClasseAllergieEcran(i).LibelleClasse)
                allergie.agent = allergie.agent.Replace(vbLf, "")
                If (allergie.agent.Length > 0) Then
                    retour.allergies.Add(allergie)
                End If
            Next


        End With

        Dim allergies As Object
        ' Free-text allergies from ant_allergie have no code and are added after the coded ones.
        allergies = rsPatient.Fields("ant_allergie").Value

        x = 0
        s = BasChaine.Reduc(allergies, x)
        tablProduit = s.Split(vbCrLf)
        For i = 0 To tablProduit.Length - 1
            allergie = New clUneAllergie
            allergie.agent = Trim(tablProduit(i))
            allergie.agent = allergie.agent.Replace(vbLf, "")
            If (allergie.agent.Length > 0) Then
                retour.allergies.Add(allergie)
            End If
        Next

        '-----------------
        ' Antécédents Familiaux
        '------------------

        Dim AntecedantsFamiliaux As Object = rsPatient.Fields("ant_famil").Value

        ' Family history lines are parsed like medical history, including the suffix removal.
        x = 0
        s = BasChaine.Reduc(AntecedantsFamiliaux, x)
        tablProduit = s.Split(vbCrLf)
        For i = 0 To tablProduit.Length - 1
            pathologie = New clUnePathologie
            tablProduit(i) = Trim(tablProduit(i))
            tablProduit(i) = tablProduit(i).Replace(vbLf, "")
            Dim tmp() As String = tablProduit(i).Split(StringUtil.SepExtr)
            If (tmp.Length > 1) Then
                pathologie.codePatho = tmp(1)
                tablProduit(i) = tmp(0)
            End If
            pathologie.nomPatho = tablProduit(i)
            Dim chcp As String = " ( " & pathologie.codePatho & " )"
            If (pathologie.nomPatho.Contains(chcp)) Then
                pathologie.nomPatho = pathologie.nomPatho.Replace(chcp, "")
            End If
            If (pathologie.nomPatho.Length > 0) Then
                retour.antecedantsFamiliaux.Add(pathologie)
            End If
        Next

        '-----------------
        ' Post its
        '------------------
        Dim pointsDeVigilance As Object = rsPatient.Fields("post_it").Value

        x = 0
        ' Post-its are plain lines with no code part, so no SepExtr split is done.
        s = BasChaine.Reduc(pointsDeVigilance, x)
        tablProduit = s.Split(vbCrLf)
        For i = 0 To tablProduit.Length - 1
            tablProduit(i) = Trim(tablProduit(i))
            tablProduit(i) = tablProduit(i).Replace(vbLf, "")
            If tablProduit(i).Length > 0 Then
                retour.pointsDeVigilance.Add(tablProduit(i))
            End If
        Next

        '-----------------------
        'Pathologies
        '------------------------

        TransfertPathoBaseMemoire(patient)

        ' Reads the pathology array that TransfertPathoBaseMemoire has just loaded into the
        ' module-level patient.
        With patient
            For i = 0 To .NbClassePatho - 1
                pathologie = New clUnePathologie
                pathologie.nomPatho = Trim(.ClassePatho(i).LibelleClasse)
                pathologie.nomPatho = pathologie.nomPatho.Replace(vbLf, "")
                ' A zero number with a DefinitionClasse is the "F-" case stored by
                ' IntegrerVSM_teltarex, and its code is returned verbatim. Every other entry gets
                ' its CIM-10 code from the vidal id.
                If (patient.ClassePatho(i).NumClasse = 0 And patient.ClassePatho(i).DefinitionClasse IsNot Nothing) Then
                    pathologie.codePatho = patient.ClassePatho(i).DefinitionClasse
                Else
                    pathologie.codePatho = vidal.interface_vidal.getCim10ParId(patient.ClassePatho(i).NumClasse)
                End If
                Dim tmp As String = " ( " & pathologie.codePatho & " )"
                If (pathologie.nomPatho.Contains(tmp)) Then
                    pathologie.nomPatho = pathologie.nomPatho.Replace(tmp, "")
                End If
                If (pathologie.nomPatho.Length > 0) Then
                    retour.pathologies.Add(pathologie)
                End If
            Next
        End With


        '-----------------
        ' Facteurs de risques (mode de vie)
        '------------------
        Dim facteursDeRisqueModeDeVie As Object = rsPatient.Fields("fact_famil").Value

        ' The fact_famil column feeds the lifestyle list, and IntegrerVSM_teltarex writes that
        ' same list back to fact_famil, so the round trip stays consistent.
        x = 0
        s = BasChaine.Reduc(facteursDeRisqueModeDeVie, x)
        tablProduit = s.Split(vbCrLf)
        For i = 0 To tablProduit.Length - 1
            tablProduit(i) = Trim(tablProduit(i))
            tablProduit(i) = tablProduit(i).Replace(vbLf, "")
            If tablProduit(i).Length > 0 Then
                retour.facteursDeRisqueModeDeVie.Add(tablProduit(i))
            End If
        Next


        '-----------------
        ' Facteurs de risques (professionnels)
        '------------------
        Dim facteursDeRisqueProfessionnels As Object = rsPatient.Fields("fact_pro").Value

        x = 0
        s = BasChaine.Reduc(facteursDeRisqueProfessionnels, x)
        tablProduit = s.Split(vbCrLf)
        For i = 0 To tablProduit.Length - 1
            tablProduit(i) = Trim(tablProduit(i))
            tablProduit(i) = tablProduit(i).Replace(vbLf, "")
            If tablProduit(i).Length > 0 Then
                retour.facteursDeRisqueProfessionnels.Add(tablProduit(i))
            End If
        Next

        '-----------------
        ' Traitement au long cours
        '------------------

        If (db_docu Is Nothing) Then
            ' The document database is opened on demand from RepertoireAltybaseServeur when it is
            ' not already open.
            BaseUtil.OuvertureBase(db_docu, RepertoireAltybaseServeur & "basedocu.mdb", False, False, False, "")
        End If

        Dim rs As DAO.Recordset
        ' chronique = -1 selects the chronic prescriptions, which is the same marker
        ' IntegrerVSM_teltarex writes on the rows it creates.
        rs = basSQL.SqlSelect(db_docu, "docu_data", "chronique = -1 AND num_patient =" & rsPatient.Fields("num").Value, "", "", "", "", 0, False)
        Dim ordo As String
        While Not rs.EOF
            Try
                Dim ordonnance As New TypeOrdonnance
                sDateJour = DateTime.Now.ToShortDateString

                ' Each document is decompressed and decoded into a prescription, and only its
                ' first medication is exported. This matches the one-medication documents written
                ' by IntegrerVSM_teltarex.
                ordo = DeCompresseChaine(rs.Fields("texte").Value)
                DecompOrdo(ordo, ordonnance, patient)
                Dim LigneOrdo As New clTraitementAuLongCours
                LigneOrdo.medicament = rs.Fields("nom").Value
                LigneOrdo.code = ""
                ' The UV data is refreshed before CodeSpecialiteGlobal is read. When that code
                ' stays Nothing, the treatment is exported with an empty code.
                vidal.interface_vidal.MajUvDansMedicament(ordonnance.Medicament(0), 0)
                If Not ordonnance.Medicament(0).CodeSpecialiteGlobal Is Nothing Then
                    Try
                        LigneOrdo.code = vidal.interface_vidal.getCodeCIS_CodeSpecialiteGlobale(ordonnance.Medicament(0).CodeSpecialiteGlobal)
                    Catch ex As Exception
                        LigneOrdo.code = ""
                    End Try
                End If
                LigneOrdo.posologie = ordonnance.Medicament(0).Posologie.LibellePosologie
                LigneOrdo.dateDebut = rs.Fields("date").Value
                ' The duration is always expressed in days, hence the fixed unit "J".
                LigneOrdo.period = CInt(ordonnance.Medicament(0).Posologie.DureeEnJours)
                LigneOrdo.periodUnit = "J"
                LigneOrdo.quantite = ordonnance.Medicament(0).Posologie.QuantiteTotalPosologie
                LigneOrdo.route = ordonnance.Medicament(0).Posologie.LibelleVoie
                retour.traitementAuLongCours.Add(LigneOrdo)

            Catch ex1 As Exception
                ' A faulty document is reported and skipped, so the remaining chronic
                ' prescriptions are still exported.
                MsgBox("Erreur dans l'ordonnance chronique du " & rs.Fields("date").Value & " : " & ex1.Message & vbCrLf & "Celle ci ne sera pas exportee")
            End Try


            ' MoveNext sits outside the Try, so the loop advances even after a failed document.
            rs.MoveNext()
        End While
        rs.Close()
        rs = Nothing


        Return retour
    End Function
    ''' <summary>
    ''' Runs the integration using the module-level databases, server folder, patient and
    ''' prescribing doctor number.
    ''' </summary>
    Public Sub IntegrerVSM_teltarex_base(ByRef cda As CDAFile)
        IntegrerVSM_teltarex(cda, db_pat, db_docu, db_med, RepertoireAltybaseServeur, patient, NumMedecinSaisie)
    End Sub

    ''' <summary>
    ''' Writes a received CDA structure into the patient's records. The history, post-it and
    ''' risk-factor fields of patient_data are replaced, each long-term treatment becomes a new
    ''' chronic docu_data prescription, the pathology array is rebuilt, and allergies are appended
    ''' to the medicament allergy array. Both arrays are then persisted through the
    ''' Transfert...MemoireBase calls.
    ''' </summary>
    Public Sub IntegrerVSM_teltarex(ByRef cda As CDAFile, ByRef base_pat As DAO.Database, ByRef db_docu As DAO.Database, ByRef db_med As DAO.Database, ByVal chemin_local As String, ByRef patient As TypePatient, ByVal num_medecin As Integer)
        Dim req As String
        Dim rs As DAO.Recordset

        req = "SELECT * FROM  patient_data WHERE num=" & patient.NumPatient
        rs = base_pat.OpenRecordset(req)
        ' The row stays in edit mode until the Update after the treatments loop, so all text
        ' fields are committed together at that point.
        rs.Edit()

        '-----------------
        ' Antécédents médicaux
        '------------------
        Dim s As String = ""
        For Each pathologie In cda.pathologies.antecedantsMedicaux
            ' Lines are written as "name SepExtr code" followed by CrLf, which is the format that
            ' creerStructureDonneesVSM_Teltarex splits back apart.
            s &= pathologie.nomPatho & StringUtil.SepExtr & pathologie.codePatho & vbCrLf
        Next
        ' The field is overwritten rather than appended to, so existing medical history is
        ' replaced by the CDA content.
        rs.Fields("ant_med").Value = s

        '-----------------
        ' Antecedants chirurgicaux
        '------------------
        s = ""
        For Each pathologie In cda.pathologies.antecedantsChirurgicaux
            s &= pathologie.nomPatho & StringUtil.SepExtr & pathologie.codePatho & vbCrLf
        Next
        rs.Fields("ant_chir").Value = s

        '-----------------
        ' Antécédents Familiaux
        '------------------
        s = ""
        For Each pathologie In cda.pathologies.antecedantsFamiliaux
            s &= pathologie.nomPatho & StringUtil.SepExtr & pathologie.codePatho & vbCrLf
        Next
        rs.Fields("ant_famil").Value = s

        '-----------------
        ' Post its
        '------------------

        s = ""
        ' Post-its and risk factors are stored as plain CrLf-separated lines without a code.
        For Each pt In cda.pathologies.pointsDeVigilance
            s &= pt & vbCrLf
        Next
        rs.Fields("post_it").Value = s

        '-----------------
        ' Facteurs de risques (mode de vie)
        '------------------

        s = ""
        For Each fr As String In cda.pathologies.facteursDeRisqueModeDeVie
            s &= fr & vbCrLf
        Next
        rs.Fields("fact_famil").Value = s

        '-----------------
        ' Facteurs de risques (professionnels)
        '------------------

        s = ""
        For Each fr As String In cda.pathologies.facteursDeRisqueProfessionnels
            s &= fr & vbCrLf
        Next
        rs.Fields("fact_pro").Value = s

        '-----------------
        ' Traitement au long cours
        '------------------

        f_cache = "fCache" & VB6.Format(Int(num_medecin / 100), "0")

        ' Missing databases are opened from chemin_local, so the document and medication databases
        ' are available for the inserts and lookups below.
        If (db_docu Is Nothing) Then
            BaseUtil.OuvertureBase(db_docu, chemin_local & "basedocu.mdb", False, False, False, "")
        End If

        If (db_med Is Nothing) Then
            BaseUtil.OuvertureBase(db_med, chemin_local & "basesemp.mdb", False, False, False, "")
        End If

        Dim rs2 As DAO.Recordset
        ' The highest existing num is read so that new rows continue the numbering. Example: with
        ' a maximum of 57, two treatments get 58 and 59; with an empty table, numbering starts at
        ' 1.
        rs2 = db_docu.OpenRecordset("select * from docu_data order by num DESC")
        Dim num As Integer
        If rs2.EOF Then
            num = 0
        Else
            num = rs2.Fields("num").Value
        End If
        rs2.Close()
        Dim rs1 As DAO.Recordset
        ' A separate recordset on the whole table is used for AddNew, since rs2 has already been
        ' closed.
        rs1 = db_docu.OpenRecordset("docu_data")

        For Each traitement In cda.pathologies.traitementAuLongCours
            num = num + 1

            rs1.AddNew()
            rs1.Fields("num").Value = num
            rs1.Fields("nom").Value = traitement.medicament
            rs1.Fields("date").Value = traitement.dateDebut
            rs1.Fields("num_medecin").Value = num_medecin
            rs1.Fields("num_patient").Value = patient.NumPatient
            rs1.Fields("num_consult").Value = 0
            rs1.Fields("titre").Value = "Ordonnance"
            rs1.Fields("num_rubrique").Value = 7
            ' -1 is the chronic marker that the reader filters on.
            rs1.Fields("chronique").Value = -1
            rs1.Fields("classe").Value = 12
            rs1.Fields("num_destinataire").Value = CStr(patient.NumPatient)
            Dim ordonnance As New TypeOrdonnance
            ordonnance.NumPatient = patient.NumPatient
            ordonnance.NumMedecin = num_medecin
            ordonnance.NbMedicament = 1
            ReDim ordonnance.Medicament(1)

            Dim numMedicament As String = ""
            ' The CIP13 form code is preferred when present; otherwise the product is looked up
            ' from the plain code.
            If traitement.codeForme IsNot Nothing Then
                numMedicament = vidal.interface_vidal.getNumProduitParCIP13(traitement.codeForme)
            Else
                'le traitement est issu du DMP SNDS et ne contient qu'un code ACL7
                numMedicament = vidal.interface_vidal.getNumProduitParCIP(traitement.code)
            End If
            ordonnance.Medicament(0).Initialize()
            ordonnance.Medicament(0).FlgMedEnVersion8 = True
            ordonnance.Medicament(0).NumMed = CInt(numMedicament)
            ordonnance.Medicament(0).TypeBase = 4
            ordonnance.Medicament(0).CIP = traitement.code
            If traitement.codeForme Is Nothing Then
                ordonnance.Medicament(0).CIPACL13 = vidal.interface_vidal.getCIP13parNumProduit(CLng(Right(numMedicament, numMedicament.Length - 1)))
            Else
                ordonnance.Medicament(0).CIPACL13 = traitement.codeForme
            End If
            ordonnance.Medicament(0).LibelleMed = traitement.medicament
            ordonnance.Medicament(0).LibellePublicMed = traitement.medicament
            ordonnance.Medicament(0).Posologie.LibellePosologie = traitement.posologie
            ordonnance.Medicament(0).Posologie.UniteQuantitePrescription = New TypeUnite
            ordonnance.Medicament(0).Posologie.UniteQuantitePrescription.libelle = "unite"
            ordonnance.Medicament(0).Posologie.NbPoso = 1
            ReDim ordonnance.Medicament(0).Posologie.poso(0)
            ordonnance.Medicament(0).Posologie.poso(0).LibellePoso = traitement.posologie
            ordonnance.Medicament(0).Posologie.poso(0).NbPrise = 1
            ReDim ordonnance.Medicament(0).Posologie.poso(0).Prise(0)
            ordonnance.Medicament(0).Posologie.poso(0).Prise(0).QuantitePrise = traitement.quantite
            ordonnance.Medicament(0).Posologie.poso(0).Prise(0).LibelleQuantitePriseSaisie = CStr(traitement.quantite)
            ordonnance.Medicament(0).Posologie.poso(0).Prise(0).FrequencePrise = traitement.period
            ' Only "J" and "M" set a frequency unit; any other unit keeps the value left by
            ' Initialize.
            Select Case traitement.periodUnit
                Case "J"
                    ordonnance.Medicament(0).Posologie.poso(0).Prise(0).NumUniteFrequence = 6
                Case "M"
                    ordonnance.Medicament(0).Posologie.poso(0).Prise(0).NumUniteFrequence = 8
            End Select
            ordonnance.Medicament(0).Posologie.poso(0).Duree.UniteDuree = New TypeUnite
            ordonnance.Medicament(0).Posologie.poso(0).Duree.UniteDuree.libelle = traitement.periodUnit
            ' The prescription is serialized and compressed into texte, the inverse of
            ' DeCompresseChaine and DecompOrdo on the reading side.
            rs1.Fields("texte").Value = CompresseChaine(CompOrdo(ordonnance, Chr(2)), FlgCompresseTexteDeDocuData)
            rs1.Update(Type:=DAO.UpdateTypeEnum.dbUpdateRegular, Force:=False)
        Next
        rs1.Close()

        ' The patient_data row is committed only after every treatment row has been inserted.
        rs.Update(Type:=DAO.UpdateTypeEnum.dbUpdateRegular, Force:=False)
        rs.Close()
        rs = Nothing


        '-----------------
        'Pathologies
        '------------------
        Dim numClasse As String
        numClasse = ""

        ' The pathology array is rebuilt from the CDA list alone, so earlier pathologies are
        ' discarded. Each step grows the array to i+1 slots and fills slot i-1. Example: two
        ' pathologies give three slots, filled at 0 and 1, with NbClassePatho at 2.
        ReDim patient.ClassePatho(0)
        Dim i As Integer = 0
        For Each patho In cda.pathologies.pathologies
            i += 1
            ReDim Preserve patient.ClassePatho(i)
            ' Codes of two characters or fewer leave the number and definition unset. Codes
            ' starting with "F-", in either case, are kept verbatim with number 0, which is the
            ' form the reader returns unchanged.
            If patho.codePatho.Length > 2 Then
                If Left(patho.codePatho, 2) = "F-" Then
                    patient.ClassePatho(i - 1).DefinitionClasse = patho.codePatho
                    patient.ClassePatho(i - 1).NumClasse = 0
                Else
                    patient.ClassePatho(i - 1).NumClasse = vidal.interface_vidal.getIdParCim10(patho.codePatho)
                End If

            End If
            patient.ClassePatho(i - 1).LibelleClasse = patho.nomPatho
        Next
        patient.NbClassePatho = i
        ' Persists the rebuilt pathology array.
        TransfertPathoMemoireBase(patient)

        '-----------------
        'Allergies
        '------------------
        Dim p As Integer = patient.NbMedicamentAllergieEcran
        ' Allergies are appended after the current in-memory count. Example: with 2 existing
        ' entries, the first new allergy goes to index 2, the array grows to 4 slots and the count
        ' becomes 3.
        For Each allergi In cda.pathologies.allergies
            p += 1
            ReDim Preserve patient.MedicamentAllergieEcran(p)

            ' Only codes longer than two characters that do not start with "F-" are converted to a
            ' number; all other allergies keep only their label.
            If allergi.codeCis.Length > 2 Then
                If Left(allergi.codeCis, 2) = "F-" Then
                Else
                    patient.MedicamentAllergieEcran(p - 1).NumClasse = CInt(allergi.codeCis)
                End If
            End If
            patient.MedicamentAllergieEcran(p - 1).LibelleClasse = allergi.agent
            patient.NbMedicamentAllergieEcran += 1
        Next
        ' Persists the medicament allergy array, including the newly appended entries.
        TransfertAllergieMemoireBase(patient)
    End Sub

End Module
