' Decodes the delimited text form of a prescription into a TypeOrdonnance, using one of three
' field layouts chosen by its leading version number, and can check the decode by re-encoding it
' with CompOrdo and comparing. It also builds a quantity-per-medicine summary string and picks a
' label for a result type code. It guards and performs deletion of a stored prescription row in
' docu_data, where EffaceOrdo deletes only after CtrlEffaceOrdo agrees. Two helpers set a
' medicine's form unit and test a value against a limit with a relative tolerance.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Returns True with Ordonnance filled on success. On a caught error or a medicine that fails
    ''' to decode, it returns False and Ordonnance is reset.
    ''' </summary>
    Public Function DecompOrdo(ByRef sOrdonnance As String, ByRef Ordonnance As TypeOrdonnance, ByRef patient As BasCommun.TypePatient) As Boolean
        Dim Champ As Short
        Dim ChampLu As String
        Dim MedStr As String
        Dim sReponseCompId As String
        DecompOrdo = False


        ' Resetting first means any field a layout does not carry keeps its RazOrdonnance default.
        ' This also holds for an unknown version.
        Ordonnance = RazOrdonnance()

        On Error GoTo L1
        ChampLu = sOrdonnance
        ' The first field is the layout version. Each later Extr, ExtrNum or ExtrBool call takes
        ' the next field from ChampLu, so the read order must match the writer's field order
        ' exactly.
        Champ = StringUtil.ExtrNum(ChampLu)
        Select Case Champ
            Case 0
                Ordonnance.NbMedicament = StringUtil.ExtrNum(ChampLu)
                ' With NbMedicament 0 this gives an empty array, and the loop below does not run.
                ReDim Ordonnance.Medicament(Ordonnance.NbMedicament - 1)
                For Champ = 0 To Ordonnance.NbMedicament - 1

                    MedStr = StringUtil.Extr(ChampLu)
                    ' Each medicine is one nested field decoded by DecompMedicament. A single
                    ' failure abandons the whole prescription through L1.
                    If Not DecompMedicament(MedStr, Ordonnance.Medicament(Champ), patient) Then GoTo L1
                Next Champ

                Ordonnance.NumMedecin = StringUtil.ExtrNum(ChampLu)
                Ordonnance.NumPatient = StringUtil.ExtrNum(ChampLu)
                Ordonnance.Numconsult = StringUtil.ExtrNum(ChampLu)
                Ordonnance.NomOrdo = (StringUtil.Extr(ChampLu))
                ' This first date read is still under the L1 handler, so an unparsable date here
                ' makes the decode fail.
                Ordonnance.DatePrescription = CDate(StringUtil.Extr(ChampLu))
                Ordonnance.FlgStandard = StringUtil.ExtrBool(ChampLu)
                Ordonnance.FlgChronique = StringUtil.ExtrBool(ChampLu)
                Ordonnance.FlgAutreMedecin = StringUtil.ExtrBool(ChampLu)

                ' The second date overwrites the first. If CDate fails, Resume Next skips the
                ' assignment and the earlier value stays. After On Error GoTo 0, later errors are
                ' raised to the caller instead of reaching L1.
                On Error Resume Next
                Ordonnance.DatePrescription = CDate(StringUtil.Extr(ChampLu))
                On Error GoTo 0
                Ordonnance.prix = CSng(StringUtil.ExtrNum(ChampLu))
                Ordonnance.PrixRmbt = CSng(StringUtil.ExtrNum(ChampLu))
                ' The field is read and discarded only to move past it.
                StringUtil.Extr(ChampLu)
                Ordonnance.NbAld = StringUtil.ExtrNum(ChampLu)
                Ordonnance.NbRenouvellement = StringUtil.ExtrNum(ChampLu)

                Ordonnance.TopAld = (StringUtil.ExtrNum(ChampLu))
                Ordonnance.HauteurAld = (StringUtil.ExtrNum(ChampLu))
                Ordonnance.hauteurSeparateurAld = (StringUtil.ExtrNum(ChampLu))
                Ordonnance.TopNonAld = (StringUtil.ExtrNum(ChampLu))
                Ordonnance.HauteurNonAld = (StringUtil.ExtrNum(ChampLu))
                Ordonnance.TopTitre = (StringUtil.ExtrNum(ChampLu))
                Ordonnance.HauteurTitre = (StringUtil.ExtrNum(ChampLu))
                ' Layout 0 ends with two fields that are consumed but not stored.
                StringUtil.Extr(ChampLu) 'sColoration
                StringUtil.Extr(ChampLu)

                Ordonnance.FlgValide = True
                'On ajoute un controle pour vérifier que la sous décomposition se fait bien (sous decomp du balalage de la ligne des médicaments)
            Case 1
                Ordonnance.NbMedicament = StringUtil.ExtrNum(ChampLu)
                ReDim Ordonnance.Medicament(Ordonnance.NbMedicament - 1)

                For Champ = 0 To Ordonnance.NbMedicament - 1
                    MedStr = StringUtil.Extr(ChampLu)
                    If Not DecompMedicament(MedStr, Ordonnance.Medicament(Champ), patient) Then GoTo L1
                Next Champ
                Ordonnance.NumMedecin = StringUtil.ExtrNum(ChampLu)
                Ordonnance.NumPatient = StringUtil.ExtrNum(ChampLu)
                Ordonnance.Numconsult = StringUtil.ExtrNum(ChampLu)
                Ordonnance.NomOrdo = (StringUtil.Extr(ChampLu))
                ' In layouts 1 and 2, both date reads tolerate a bad date, so no error from a date
                ' reaches L1.
                On Error Resume Next
                Ordonnance.DatePrescription = CDate(StringUtil.Extr(ChampLu))
                On Error GoTo 0
                Ordonnance.FlgStandard = StringUtil.ExtrBool(ChampLu)
                Ordonnance.FlgChronique = StringUtil.ExtrBool(ChampLu)
                Ordonnance.FlgAutreMedecin = StringUtil.ExtrBool(ChampLu)
                On Error Resume Next
                Ordonnance.DatePrescription = CDate(StringUtil.Extr(ChampLu))
                On Error GoTo 0
                Ordonnance.NbAld = StringUtil.ExtrNum(ChampLu)
                Ordonnance.NbRenouvellement = StringUtil.ExtrNum(ChampLu)

                ' Layout 1 carries three fields here that are skipped. Layout 2 omits them, and
                ' that is the only difference in field order between the two layouts.
                StringUtil.Extr(ChampLu)
                StringUtil.Extr(ChampLu)
                StringUtil.Extr(ChampLu)

                Ordonnance.prix = CSng(StringUtil.ExtrNum(ChampLu))
                Ordonnance.PrixRmbt = CSng(StringUtil.ExtrNum(ChampLu))
                Ordonnance.IdSubstitution = (StringUtil.ExtrNum(ChampLu))
                Ordonnance.LibelleAllergieControle = (StringUtil.Extr(ChampLu))
                Ordonnance.AutreMedecin = (StringUtil.Extr(ChampLu))

                Ordonnance.FlgValide = True

                ' True only when the standard, chronic and other-doctor flags are all unset and
                ' the prescription date is not the day held in sDateJour. For example, a plain
                ' prescription dated yesterday gives True, while a chronic one never does.
                Ordonnance.FlgAncien = (Not Ordonnance.FlgChronique And Not Ordonnance.FlgStandard And Not Ordonnance.FlgAutreMedecin And Ordonnance.DatePrescription <> CDate(sDateJour))
            Case 2
                'obligé de l'ajouter qui existe dans le case 1 même si c'est pas des champs réservés
                Ordonnance.NbMedicament = StringUtil.ExtrNum(ChampLu)

                ReDim Ordonnance.Medicament(Ordonnance.NbMedicament - 1)
                For Champ = 0 To Ordonnance.NbMedicament - 1
                    MedStr = StringUtil.Extr(ChampLu)
                    If Not DecompMedicament(MedStr, Ordonnance.Medicament(Champ), patient) Then GoTo L1
                Next Champ
                Ordonnance.NumMedecin = StringUtil.ExtrNum(ChampLu)
                Ordonnance.NumPatient = StringUtil.ExtrNum(ChampLu)
                Ordonnance.Numconsult = StringUtil.ExtrNum(ChampLu)
                Ordonnance.NomOrdo = (StringUtil.Extr(ChampLu))
                On Error Resume Next
                Ordonnance.DatePrescription = CDate(StringUtil.Extr(ChampLu))
                On Error GoTo 0
                Ordonnance.FlgStandard = StringUtil.ExtrBool(ChampLu)
                Ordonnance.FlgChronique = StringUtil.ExtrBool(ChampLu)
                Ordonnance.FlgAutreMedecin = StringUtil.ExtrBool(ChampLu)
                On Error Resume Next
                Ordonnance.DatePrescription = CDate(StringUtil.Extr(ChampLu))
                On Error GoTo 0
                Ordonnance.NbAld = StringUtil.ExtrNum(ChampLu)
                Ordonnance.NbRenouvellement = StringUtil.ExtrNum(ChampLu)
                Ordonnance.prix = CSng(StringUtil.ExtrNum(ChampLu))
                Ordonnance.PrixRmbt = CSng(StringUtil.ExtrNum(ChampLu))
                Ordonnance.IdSubstitution = (StringUtil.ExtrNum(ChampLu))
                Ordonnance.LibelleAllergieControle = (StringUtil.Extr(ChampLu))
                Ordonnance.AutreMedecin = (StringUtil.Extr(ChampLu))

                Ordonnance.FlgValide = True

                Ordonnance.FlgAncien = (Not Ordonnance.FlgChronique And Not Ordonnance.FlgStandard And Not Ordonnance.FlgAutreMedecin And Ordonnance.DatePrescription <> CDate(sDateJour))
            Case Else
                ' With an unknown version, no fields are read after the version. Execution then
                ' continues to the success path with the fields as they were reset.
                StopDev("")
        End Select

        DecompOrdo = True

        If FlgControleDecomp Then
            ' The first character of the input is passed as the layout, so versions 0 to 2 are
            ' re-encoded in their own layout. The comparison made by stopdevDifferenceString then
            ' decides the result.
            sReponseCompId = CompOrdo(Ordonnance, Left(sOrdonnance, 1))
            DecompOrdo = stopdevDifferenceString(sOrdonnance, sReponseCompId)
        End If


        Exit Function

L1:
        ' The reset ensures a failed decode never leaves a partly filled prescription behind.
        DecompOrdo = False
        Ordonnance = RazOrdonnance()

    End Function

    'Retourne le libellé en fonction du type de posologie ET du nombre, c'est à dire
    '  1 -> unité de vente
    '  2 -> produits
    Public Function LibelleTypeResultat(ByRef IdTypeMed As Object, Optional ByRef nb As Integer = 0) As String
        ' The plural label is used only when nb exceeds 1, so the default nb of 0 gives the
        ' singular label. Codes other than 0 to 3 give an empty label after StopDev.
        Select Case IdTypeMed
            Case 0
                LibelleTypeResultat = "TypeMed Non Défini"
            Case 3
                LibelleTypeResultat = "D.C."
            Case 2
                If nb > 1 Then
                    LibelleTypeResultat = "Produits"
                Else
                    LibelleTypeResultat = "Produit"
                End If
            Case 1
                If nb > 1 Then
                    LibelleTypeResultat = "Unites de vente"
                Else
                    LibelleTypeResultat = "Unite de vente"
                End If
            Case Else
                LibelleTypeResultat = ""
                StopDev("")
        End Select

    End Function

    ''' <summary>
    ''' Sums the box counts of valid medicines by NumMed, keeping first-seen order. For example, A
    ''' with 2 boxes, B with 0 and A with 1 give " 3 A 1 B". The result is empty when no medicine is
    ''' valid.
    ''' </summary>
    Public Function RecupereListeMedicament(ByRef Ordonnance As TypeOrdonnance) As String
        Dim NbMedIdentique As Short
        Dim i As Short
        Dim Med() As Integer
        Dim QuantiteMed() As Short
        Dim Idx As Short

        RecupereListeMedicament = ""
        ' Med(0) holds the count of distinct medicine numbers. Med(1..n) and QuantiteMed(1..n) are
        ' parallel arrays, and QuantiteMed(0) is never used.
        ReDim Med(0)
        For i = 0 To Ordonnance.NbMedicament - 1
            With Ordonnance.Medicament(i)
                If .FlgValide Then
                    ' A box count of 0 or less counts as one.
                    If .Posologie.NbBoite > 0 Then
                        NbMedIdentique = .Posologie.NbBoite
                    Else
                        NbMedIdentique = 1
                    End If
                    For Idx = 1 To Med(0)
                        If Med(Idx) = .NumMed Then
                            Exit For
                        End If
                    Next

                    ' Idx passes Med(0) only when the search ran to the end without Exit For,
                    ' which means the medicine number is new.
                    If Idx > Med(0) Then
                        Med(0) = Med(0) + 1
                        ReDim Preserve Med(Med(0))
                        ReDim Preserve QuantiteMed(Med(0))
                        Med(Med(0)) = .NumMed
                        QuantiteMed(Med(0)) = NbMedIdentique
                    Else
                        QuantiteMed(Idx) = QuantiteMed(Idx) + NbMedIdentique
                    End If
                End If
            End With
        Next
        For i = 1 To Med(0)
            ' Each entry adds a space, the quantity, a space and the medicine number, so the
            ' string starts with a space.
            RecupereListeMedicament = RecupereListeMedicament & " " & CInt(QuantiteMed(i)) & " " & Med(i)
        Next i

    End Function

    Public Function CtrlEffaceOrdo(ByRef NumOrdo As Integer) As Boolean
        Dim rs As DAO.Recordset
        rs = SelEnrNum(db_docu, "docu_data", NumOrdo)

        ' The prescription must exist as exactly one docu_data row before ctrl_medecin is
        ' consulted on that record.
        CtrlEffaceOrdo = (rs.RecordCount = 1)
        If CtrlEffaceOrdo Then
            CtrlEffaceOrdo = ctrl_medecin(rs, NumOrdo, True)
        End If

        ' Number 1 and below, and the number held in the table's sep_demo property (a query's recordset has none), can never be deleted.
        If NumOrdo <= 1 Or NumOrdo = db_docu.TableDefs("docu_data").Properties("sep_demo").Value Then
            ' This check is applied after the record checks, so it blocks deletion even when they
            ' passed.
            CtrlEffaceOrdo = False
        End If
    End Function

    Public Function EffaceOrdo(ByRef NumOrdo As Integer) As Boolean

        ' The return value is the control result, and deletion happens only when it is True.
        EffaceOrdo = CtrlEffaceOrdo(NumOrdo)

        If EffaceOrdo Then
            ' The row is deleted by its num column.
            SqlDelete(db_docu, "docu_data", "num =" & NumOrdo, 0)
        End If
    End Function

    Public Function zzzCalculUniteForme(ByRef LibelleForme As String, ByRef Medicament As TypeMedicament) As Boolean

        ' Accents are stripped and the match is case-insensitive, so "Comprimé" and "COMPRIME"
        ' both match. Any matching form is looked up under the single label "comprimé".
        If InStr(SupprimeTousLesAccents(LibelleForme), "Comprime", CompareMethod.Text) > 0 Then
            'cas spécifique
            Medicament.UniteForme = vidal.interface_vidal.LectureUniteParLibelle("comprimé")
            ' The unit found is then registered on the medicine with the False option.
            AjouteUniteQuantiteParUnite(Medicament.UniteForme, Medicament, False)
        Else
            Medicament.UniteForme = vidal.interface_vidal.LectureUniteParLibelle(LibelleForme)
            ' Other forms are looked up by their own label.
            AjouteUniteQuantiteParUnite(Medicament.UniteForme, Medicament, False)
        End If

    End Function

    Public Function zzzControleEgal(ByRef Valeur As Object, ByRef ValeurLimite As Object) As Boolean
        'Modification de la méthode de controle : au lieu de comparer Valeur à ValeurLimite
        'on ajoute une tolérance +ou-2% de cette limite.
        If ValeurLimite > 0 Then
            ' The difference is taken relative to the limit. With a limit of 100, a value of 101.9
            ' gives 0.019 and returns True, while 102 gives exactly 0.02 and returns False.
            If Math.Abs(Valeur - ValeurLimite) / ValeurLimite < 0.02 Then
                Return True
            Else
                Return False

            End If
        Else
            ' A limit of zero or below returns False before any division, so dividing by zero
            ' cannot happen.
            Return False
        End If


    End Function

End Module
