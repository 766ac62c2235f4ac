' Builds a patient's physiological contraindication classes and computes drug prices and
' interaction texts from the medication database db_med. initPatientPhysio reads stored patient
' variables such as weight, amenorrhea, breastfeeding, renal values and sex. For each value it
' queries t2G joined to t50 for matching ranges and passes each result set to AjouteClassePhysio.
' The other methods look up products in t00, t4b, t3f, t52 and the allergy tables, or return open
' recordsets for their callers to walk and close. Option Compare Text makes the file's string
' comparisons and InStr calls case-insensitive.
Option Compare Text

#Region "Imports"

Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports Teleservices.fonctionsCommunes
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

#End Region

Partial Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    '------------------------------------------------------------------------
    Public Sub initPatientPhysio(ByRef patient As TypePatient) Implements Vidal_interface.initPatientPhysio
        '------------------------------------------------------------------------
        Dim RecordSet As DAO.Recordset
        Dim _age As String, _select As String, _from As String
        Dim indTexte As Short, indTexte1 As Short
        Dim valString As String

        Dim sCodeSexe As String
        sCodeSexe = ""

        'Requete contre-indication , Physiologique , allergie
        _select = "t50.f0 , t50.f1"
        _from = "t2G inner join t50 on t2g.f4 = t50.f0"
        ' Category 1 of t2g.f0 is matched by age, with f1 and f2 as inclusive bounds, so an age of
        ' 40 matches a row with f1 = 18 and f2 = 65.
        _age = "( t2g.f0 = 1 ) AND ( ( t2g.f1 <= " & patient.age & " ) AND ( t2g.f2 >= " & patient.age & " ) )"

        ' The database is opened only on first use; later queries reuse db_med.
        If db_med Is Nothing Then OuvertureBase(db_med, NomCompletBaseMed)
        RecordSet = SqlSelect(db_med, _from, _age, , _select)
        ' This first query always runs, so RecordSet is open before any later branch calls
        ' RecordSet.Close().
        AjouteClassePhysio(RecordSet, patient)

        If db_var Is Nothing Then OuvertureBase(db_var, NomCompletBaseVar)
        Dim numVariable As Integer
        ' Each physiological value comes from its own external variable, chosen by an index into
        ' NumVarPhysio.
        numVariable = calcul_num_var_ext(VidalCriteresDeSearch.knNumSpecial, NumVarPhysio(1))
        valString = RemplaceNull(valeur_variable(numVariable), "")

        If valString <> "" Then
            On Error Resume Next
            ' If the number cannot be extracted, the error is ignored and Poids keeps whatever
            ' value it already had.
            patient.Poids = ExtrNum(valString)
            On Error GoTo 0
            patient.SPoids = patient.Poids

            'supprime les 0 à la fin de la chaine
            indTexte = InStr(patient.SPoids, ",")
            ' Trailing zeros after the comma are removed one character at a time, walking back
            ' toward the comma, so "72,50" becomes "72,5".
            If indTexte > 0 Then
                For indTexte1 = Len(patient.SPoids) To indTexte Step -1
                    If Mid(patient.SPoids, indTexte1, 1) <> "0" Then Exit For
                    patient.SPoids = Mid(patient.SPoids, 1, indTexte1 - 1)
                Next
            End If

            patient.DatePoids = Extr(valString)
        End If

        ' The weight query runs only for a positive weight; when no weight was read, Poids stays
        ' at its prior value.
        If patient.Poids > 0 Then
            'Requete contre-indication , Physiologique , allergie
            _select = "t50.f0 , t50.f1"
            _from = "t2G inner join t50 on t2g.f4 = t50.f0"
            ' SqlCtrlSepDecimal formats the Single for the SQL text, so a comma decimal from the
            ' locale does not split the condition.
            _age = "( ( t2g.f0 = 2 ) AND ( t2g.f1 <= " & SqlCtrlSepDecimal(patient.Poids) & " ) AND ( t2g.f2 >= " & SqlCtrlSepDecimal(patient.Poids) & " ) )"
            RecordSet.Close()
            RecordSet = Nothing
            RecordSet = SqlSelect(db_med, _from, _age, , _select)
            AjouteClassePhysio(RecordSet, patient)
        End If

        numVariable = calcul_num_var_ext(VidalCriteresDeSearch.knNumSpecial, NumVarPhysio(2))
        valString = RemplaceNull(valeur_variable(numVariable), "")
        ' on ne traite ces informations que pour des personnes dont le sexe est féminin , masculin ou ne sait pas
        If valString <> "" And (patient.sexe = 2 Or patient.sexe = 3) Then
            patient.DateAmenorrhee = Extr(valString)
            ' Subtracting OLE Automation dates gives days, and dividing by 7 gives weeks; a date
            ' 70 days before sDateJour yields 10.
            patient.Amenorrhee = (CDate(sDateJour).ToOADate - patient.DateAmenorrhee.ToOADate) / 7
            'erreur possible si pas de valeur , valeur numerique enorme
            If patient.Amenorrhee > 1000 Then
                ' A result over 1000 weeks is reset to 0, so the query below is skipped.
                patient.Amenorrhee = 0
            End If
        End If

        If patient.Amenorrhee > 0 Then
            'Requete contre-indication , Physiologique , allergie
            _select = "t50.f0 , t50.f1"
            _from = "t2G inner join t50 on t2g.f4 = t50.f0"
            ' Math.Round defaults to round-half-to-even, so 10.5 weeks compares as 10 and 11.5 as
            ' 12.
            _age = "( ( t2g.f0 = 3 ) AND ( t2g.f1 <= " & Math.Round(patient.Amenorrhee) & " ) AND ( t2g.f2 >= " & Math.Round(patient.Amenorrhee) & " ) )"
            RecordSet.Close()
            RecordSet = Nothing
            RecordSet = SqlSelect(db_med, _from, _age, , _select)
            AjouteClassePhysio(RecordSet, patient)
        End If

        numVariable = calcul_num_var_ext(VidalCriteresDeSearch.knNumSpecial, NumVarPhysio(3))
        valString = RemplaceNull(valeur_variable(numVariable), "")
        If valString <> "" And (patient.sexe = 2 Or patient.sexe = 3) Then
            patient.DateAllaitement = Extr(valString)
            ' This uses the same weeks calculation and the same sex filter as amenorrhea, but with
            ' the breastfeeding variable and category 4.
            patient.Allaitement = (CDate(sDateJour).ToOADate - patient.DateAllaitement.ToOADate) / 7
            'erreur possible si pas de valeur , valeur numerique enorme
            If patient.Allaitement > 1000 Then
                patient.Allaitement = 0
            End If
        End If

        If patient.Allaitement > 0 Then
            'Requete contre-indication , Physiologique , allergie
            _select = "t50.f0 , t50.f1"
            _from = "t2G inner join t50 on t2g.f4 = t50.f0"
            _age = "( ( t2g.f0 = 4 ) AND ( t2g.f1 <= " & Math.Round(patient.Allaitement) & " ) AND ( t2g.f2 >= " & Math.Round(patient.Allaitement) & " ) )"
            RecordSet.Close()
            RecordSet = Nothing
            RecordSet = SqlSelect(db_med, _from, _age, , _select)
            AjouteClassePhysio(RecordSet, patient)
        End If

        numVariable = calcul_num_var_ext(VidalCriteresDeSearch.knNumSpecial, NumVarPhysio(4))
        valString = RemplaceNull(valeur_variable(numVariable), "")

        If valString <> "" Then
            ' Creatinine clearance and its date both come from the same stored string.
            patient.ClairanceCreatinine = ExtrNum(valString)
            patient.DateClairanceCreatinine = Extr(valString)
        End If

        If patient.ClairanceCreatinine > 0 Then
            'Requete contre-indication , Physiologique , allergie
            _select = "t50.f0 , t50.f1"
            _from = "t2G inner join t50 on t2g.f4 = t50.f0"
            ' Unlike weight, this value is concatenated directly into the SQL without separator
            ' control.
            _age = "( ( t2g.f0 = 5 ) AND ( t2g.f1 <= " & patient.ClairanceCreatinine & " ) AND ( t2g.f2 >= " & patient.ClairanceCreatinine & " ) )"
            RecordSet.Close()
            RecordSet = Nothing
            RecordSet = SqlSelect(db_med, _from, _age, , _select)
            AjouteClassePhysio(RecordSet, patient)
        End If

        numVariable = calcul_num_var_ext(VidalCriteresDeSearch.knNumSpecial, NumVarPhysio(7))
        valString = RemplaceNull(valeur_variable(numVariable), "")

        If valString <> "" Then
            patient.DebitFiltrationGlomerulaire = ExtrNum(valString)
            ' The glomerular filtration rate uses variable index 7 and category 7.
            patient.DateDebitFiltrationGlomerulaire = Extr(valString)
        End If

        If patient.DebitFiltrationGlomerulaire > 0 Then
            'Requete contre-indication , Physiologique , allergie
            _select = "t50.f0 , t50.f1"
            _from = "t2G inner join t50 on t2g.f4 = t50.f0"
            _age = "( ( t2g.f0 = 7 ) AND ( t2g.f1 <= " & patient.DebitFiltrationGlomerulaire & " ) AND ( t2g.f2 >= " & patient.DebitFiltrationGlomerulaire & " ) )"
            RecordSet.Close()
            RecordSet = Nothing
            RecordSet = SqlSelect(db_med, _from, _age, , _select)
            AjouteClassePhysio(RecordSet, patient)
        End If

        'sSexe
        Select Case patient.sexe
            ' Both boy and girl map like the adult codes, and the baby code maps to "F"; the
            ' not-specified code leaves the string empty, so no sex query runs.
            Case TypeSexe.kaNonPrecise
                sCodeSexe = ""
            Case TypeSexe.kaHomme
                sCodeSexe = "M"
            Case TypeSexe.kaFemme
                sCodeSexe = "F"
            Case TypeSexe.kaGarcon
                sCodeSexe = "M"
            Case TypeSexe.kaFille
                sCodeSexe = "F"
            Case TypeSexe.kaBebe
                sCodeSexe = "F"
            Case Else
                ' For any unlisted value, sCodeSexe stays empty if execution continues.
                StopDev()
        End Select

        If sCodeSexe <> "" Then
            'Requete contre-indication , Physiologique , allergie
            _from = "t2G inner join t50 on t2g.f4 = t50.f0"
            ' The sex category matches on the code in t2g.f6 rather than on a numeric range.
            _age = "( ( t2g.f0 = 6 ) AND ( t2g.f6 = '" & sCodeSexe & "' ) )"
            _select = "t50.f0 , t50.f1"
            RecordSet.Close()
            RecordSet = Nothing
            RecordSet = SqlSelect(db_med, _from, _age, , _select)
            AjouteClassePhysio(RecordSet, patient)
        End If

        ' Only the last recordset is still open here, because each earlier one was closed before
        ' it was replaced.
        RecordSet.Close()
        RecordSet = Nothing

    End Sub


    '---------------------------------------------------------------------
    Private Function rRechercheMedicamentParNum(ByRef num As Integer, ByRef libelle As String) As DAO.Recordset
        '---------------------------------------------------------------------

        Dim RecordSet As DAO.Recordset = Nothing
        libelle = ""

        ' The last digit of num picks the table and num \ 10 is the key; for example, 12343 looks
        ' in t4b for f0 = '1234' and reads the label from f2.
        Select Case num Mod 10
            Case 2, 3
                RecordSet = SqlSelect(db_med, "t4b", "f0 = '" & num \ 10 & "'")
                If RecordSet.RecordCount > 0 Then libelle = RecordSet.Fields("f2").Value
            Case 1
                ' Digit 1 searches t00 by its num column; any other digit leaves RecordSet as
                ' Nothing and libelle empty, and the caller receives the open recordset to close.
                RecordSet = SqlSelect(db_med, "t00", "num = " & num \ 10)
                If RecordSet.RecordCount > 0 Then libelle = RecordSet.Fields("f3").Value
            Case Else
                StopDev()
        End Select

        Return RecordSet
    End Function

    Public Function getCodeMedicamentVirtuel(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament) As String Implements Vidal_interface.getCodeMedicamentVirtuel

        Dim CodeMedicament As String = ""
        Dim RecordSet As DAO.Recordset

        ' Only homeopathic medicines are looked up; any other category returns an empty string
        ' without opening a recordset.
        If Medicament.TypeBase = CategorieMedicament.kaMedicamentHomeo Then
            ' Links from the global specialty code through t3f rows whose f2 is 9 to a t4b row,
            ' with quotes doubled for the SQL literal.
            RecordSet = SqlSelect(db_med, "t4b left join t3f on t3f.f1 = t4b.f0", "t3f.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "' and t3f.f2 = " & "9")
            If RecordSet.RecordCount > 1 Then StopDev()
            If RecordSet.RecordCount > 0 Then
                Dim CodeVirtuel As String = RecordSet.Fields("t4b.f0").Value
                RecordSet.Close()
                ' A second lookup by the t4b key found above reads f8 as the code to return; if no
                ' row is found, the result stays empty.
                RecordSet = SqlSelect(db_med, "t4b", "f0 = '" & Replace(CodeVirtuel, "'", "''") & "'")
                If RecordSet.RecordCount > 1 Then StopDev()
                If RecordSet.RecordCount > 0 Then CodeMedicament = RecordSet.Fields("f8").Value
                RecordSet.Close()
            Else
                RecordSet.Close()
            End If
        End If

        Return CodeMedicament

    End Function


    Private Sub rCalculPrixUcdSpecialite(ByRef CodeProduit As String, ByRef PrixUcd As Single)
        '------------------------------------------------------------------------------------------
        'initialisation a 0
        PrixUcd = 0

        Dim RecSet As DAO.Recordset = SqlSelect(db_med, "t00", "t00.f0 = '" & Replace(CodeProduit, "'", "''") & "'", , "t00.num,t00.fprixucd,t00.fprix,t00.fprixrmbt")

        Dim i As Short
        For i = 0 To RecSet.RecordCount - 1
            ' This keeps the smallest positive unit price: rows of 3.2, 2.8 and 0 give 3.2, then
            ' 2.8, and the 0 is ignored.
            If PrixUcd = 0 Then PrixUcd = RecSet.Fields("fPrixUcd").Value
            ' A zero first row leaves PrixUcd at 0, so the next row's price is taken by the line
            ' above.
            If (RecSet.Fields("fPrixUcd").Value > 0) And (PrixUcd > RecSet.Fields("fprixucd").Value) Then
                PrixUcd = RecSet.Fields("fPrixUcd").Value
            End If
            RecSet.MoveNext()
        Next i
        RecSet.Close()
        RecSet = Nothing

    End Sub

    Public Sub CalculPrixProduit(ByRef CodeProduit As String, ByRef NbUcd As Single, ByRef prix As Single, ByRef PrixRmbt As Single, ByRef NbBoiteCalcule As Integer) Implements Vidal_interface.CalculPrixProduit
        '------------------------------------------------------------------------------------------
        'initialisation a 0
        prix = 0
        PrixRmbt = 0
        Dim RecSet As DAO.Recordset = SqlSelect(db_med, "t00", "t00.f0 = '" & Replace(CodeProduit, "'", "''") & "'", , "t00.num,t00.fprixucd,t00.fprix,t00.fprixrmbt,t00.fnbucd")

        Dim i As Short
        For i = 0 To RecSet.RecordCount - 1
            If RecSet.Fields("fnbUcd").Value > 0 Then
                ' This is a ceiling division done with Int(x + 0.999999): 30 units in boxes of 28
                ' gives Int(2.07) = 2, and 28 units gives Int(1.999999) = 1.
                NbBoiteCalcule = Int(NbUcd / RecSet.Fields("fnbUcd").Value + 0.999999)
            Else
                ' A product with no unit count gets 0 boxes, and therefore a price of 0.
                NbBoiteCalcule = 0
            End If

            ' This keeps the cheapest positive total across rows, and PrixRmbt is taken from the
            ' same row as prix.
            If (prix = 0) Or ((RecSet.Fields("fPrix").Value > 0) And (prix > RecSet.Fields("fPrix").Value * NbBoiteCalcule)) Then
                prix = RecSet.Fields("fPrix").Value * NbBoiteCalcule
                PrixRmbt = RecSet.Fields("fPrixRmbt").Value * NbBoiteCalcule
            End If

            ' NbBoiteCalcule is overwritten on each row, so on return it holds the last row's
            ' count; with no rows, it is unchanged and both prices stay 0.
            RecSet.MoveNext()
        Next i
        RecSet.Close()
        RecSet = Nothing

    End Sub
    Public Function AjouteClasseAllergieDeSubstance(ByVal CodeSubstance As String, ByVal libelle As String, _
                                                    ByVal NiveauClasse As Short, _
                                                    ByRef NbClasseAllergie As Integer, ByRef ClasseAllergie() As TypeClasse) As Boolean Implements Vidal_interface.AjouteClasseAllergieDeSubstance
        Dim _Recset As DAO.Recordset
        Dim ind As Short
        Dim ResultatOK As Boolean = False

        ' Each row is an allergy class linked to the substance through t58.
        _Recset = rRechercheClasseAllergieDeSubstance(CodeSubstance)
        For ind = 0 To _Recset.RecordCount - 1

            ' Every class gets the same label and level, and the count and array are passed by
            ' reference so AjouteClasseAllergie can update them.
            Call AjouteClasseAllergie(_Recset.Fields("f0").Value, libelle, NiveauClasse, NbClasseAllergie, ClasseAllergie)
            ResultatOK = True

            _Recset.MoveNext()
        Next ind

        _Recset.Close()
        _Recset = Nothing

        ' True means at least one class was found.
        Return ResultatOK
    End Function

    '-------------------------------------------------------------------------------------
    Public Sub RechercheInteractionAlimentaire(ByRef comboInteraction As ComboBox, ByVal s As String) Implements Vidal_interface.RechercheInteractionAlimentaire
        '-------------------------------------------------------------------------------------
        Dim j As Short
        Dim i As Integer
        Dim ind As Short
        j = 0

        Dim _Recset As DAO.Recordset
        ' Selects t50 rows whose label matches the escaped pattern and whose f6 is 1, ordered by
        ' label; the combo is not cleared, so items are appended.
        _Recset = SqlSelect(db_med, "t50", "f1 LIKE '" & SqlCtrlLike(s) & "' AND f6 = 1 ", "f1", "f0,f1")

        For ind = 0 To _Recset.RecordCount - 1
            Dim chaine As String = "Interaction alimentaire : "
            j = InStr(_Recset.Fields("f1").Value, chaine)
            ' Mid starts at Len(chaine), which is the prefix's last character, so "Interaction
            ' alimentaire : lait" is added as " lait".
            If j = 1 Then
                i = comboInteraction.Items.Add(Mid(_Recset.Fields("f1").Value, Len(chaine)))
            Else
                i = comboInteraction.Items.Add(_Recset.Fields("f1").Value)
            End If
            ' Each item's data holds the t50 code, so a caller can map the chosen entry back to
            ' its row.
            VB6.SetItemData(comboInteraction, i, _Recset.Fields("f0").Value)
            _Recset.MoveNext()
        Next ind

        _Recset.Close()
        _Recset = Nothing

    End Sub

    '---------------------------------------------------------------------
    Private Function rRechercheClasseAllergieDeSubstance(ByRef CodeSubstance As String) As DAO.Recordset
        '---------------------------------------------------------------------

        Dim Where As String
        Dim s As String

        s = "t56.f0,t56.f1"

        Dim _from As String
        ' The joins are nested in parentheses, as the Jet SQL dialect requires for more than one
        ' join.
        _from = "( ( t27 "
        _from = _from & " Inner Join t58 On t27.f0 = t58.f1 ) "
        _from = _from & " Inner Join t56 On t58.f0 =t56.f0 ) "

        Where = "t27.f0 = '" & Replace(CodeSubstance, "'", "''") & "'"

        ' The recordset is returned open; AjouteClasseAllergieDeSubstance walks it and then closes
        ' it.
        Return SqlSelect(db_med, _from, Where, , s)

    End Function


    Public Function CalculInteractionPhysicoChimique(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPhysicoChimique
        '----------------------------------------------------------------------------------------------------------------------------------------------
        Dim RecordSet As DAO.Recordset
        Dim _sFrom, _sWhere As String
        Dim _sOrder As String = ""
        Dim indProduit, indInteract As Short
        Dim Rt As Short
        Rt = 0 : Libelle = ""

        ' This check only runs when FlgDev is set.
        If FlgDev And Medicament.CodeSpecialiteGlobal = "" Then StopDev()

        For indProduit = 0 To Medicament.NbProduit - 1
            _sFrom = " ( ( t52 "
            _sFrom = _sFrom & " inner join t50 on t52.f0 = t50.f0 )"
            _sFrom = _sFrom & " left join t45 on t52.f6 = t45.f0 )"

            ' The query is run once per product in the medicine, filtered on t52.f2 = 1992, and
            ' each result set is closed before the next product.
            _sWhere = "t52.f1= '" & Replace(Medicament.produit(indProduit).CodeProduit, "'", "''") & "' AND t52.f2 = 1992"
            RecordSet = SqlSelect(db_med, _sFrom, _sWhere, _sOrder)

            For indInteract = 0 To RecordSet.RecordCount - 1
                Rt = Rt + 1
                ' Each matching row adds one to Rt and a block of text naming the treatment, the
                ' other t50 label and the update date from fc.
                Libelle = Libelle & "Interaction Physio-Chimique : " & Medicament.LibelleTraitement & " <=> " & RecordSet.Fields("t50.f1").Value & "   ( Date Maj: " & RemplaceNull(RecordSet.Fields("fc").Value, "") & " )" & CrLf
                ' The optional texts in t52.f3 and t52.f5 are decompressed and formatted before
                ' being indented and appended.
                If RemplaceNull(RecordSet.Fields("t52.f3").Value, "") <> "" Then Libelle = Libelle & "   " & MiseEnFormeChaine(DeCompresseChaine(RecordSet.Fields("t52.f3").Value), 3) & CrLf
                If RemplaceNull(RecordSet.Fields("t52.f5").Value, "") <> "" Then Libelle = Libelle & "   " & MiseEnFormeChaine(DeCompresseChaine(RecordSet.Fields("t52.f5").Value), 3) & CrLf
                Libelle = Libelle & CrLf
                RecordSet.MoveNext()
            Next indInteract
            RecordSet.Close()
            RecordSet = Nothing

        Next indProduit

        ' The reference to the abstracts is added once, after all products, and only if some
        ' interaction was found.
        If Libelle <> "" Then Libelle = Libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & VidalAbstractCriteres.Interaction_Physiochimique & ")" & CrLf & CrLf

        ' The count and text are also stored on the medicine under the physico-chemical slot; with
        ' no products, these are 0 and an empty string.
        Medicament.Interaction_Renamed(VidalAbstractCriteres.Interaction_Physiochimique) = Rt
        Medicament.LibelleInteraction(VidalAbstractCriteres.Interaction_Physiochimique) = Libelle

        Return Rt

    End Function

End Class
