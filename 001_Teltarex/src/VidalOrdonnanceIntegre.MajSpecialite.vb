' Fills a prescription medicine record, passed ByRef, from the drug database db_med. It starts
' from the record's six-character CodeSpecialiteGlobal and reads the t4b speciality row, then many
' linked tables: products, DCI label, form and dosage, price and classe, interaction classes,
' posologies, routes, substances, excipients, allergy classes, generics, SMR and substance
' sections. Everything runs in one long method whose steps overwrite or rebuild parts of the
' record, so later steps depend on fields that earlier steps set. Bits of IdType widen the work.
' Derived values that differ from the stored t4b row are queued with SqlAjout and written back by
' a single SqlUpdate at the end.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices

Partial Friend Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    ''' <summary>
    ''' Returns True when the record was filled or the code needs no lookup, and False when the code
    ''' is rejected or an error is trapped. Traced through the two tests: a length-1 code or
    ''' "000000" skips every lookup but still gets its unit fields reset and FlgMedEnVersion8 set.
    ''' "000001", "000002", the empty string and any other code whose length is not 6 fail the first
    ''' test, match the ElseIf and return False after StopDev. Option Compare Text makes these
    ''' string comparisons case-insensitive.
    ''' </summary>
    Function MajSpecialiteDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean Implements Vidal_interface.MajSpecialiteDansMedicament
        Dim k, iEpp, IndiceSpec, compteSpecInteraction, IndiceProduit As Short
        Dim iSmr As Short
        Dim FlgCalcul As Boolean
        Dim FlgMajRechercheRecord As Boolean
        Dim RsSpec As DAO.Recordset = Nothing
        Dim RsClasseProduit, RsSpecInter, RsSpecDCI As DAO.Recordset
        Dim rsVoie, rs As DAO.Recordset
        Dim RsEpp As DAO.Recordset
        Dim LibelleDciUv As String
        Dim DateMaj, Message As String
        ' Resized further down to one row per laboratory record plus one spare row, with two
        ' columns: the built message and its update date.
        Dim TabDateMaj(0, 0) As String

100:

        ' Set to False first, so that leaving through the error handler or through the
        ' rejected-code branch reports failure; only the assignment at the very end turns it True.
        MajSpecialiteDansMedicament = False
        ' Errors are trapped only when FlgDev is False. With FlgDev set, no handler is installed,
        ' so a runtime error leaves this method as an exception and reaches the caller instead of
        ' StopDev.
        If FlgDev = False Then On Error GoTo Erreur

        ' The medicine database is opened on first use; every query in this method goes through
        ' db_med.
        If IsNothing_Renamed(db_med) = True Then OuvertureBase(db_med, NomCompletBaseMed)

500:

        ' These fields are cleared before the code is tested, so even codes that skip the lookup
        ' leave with Nbk at 0 and no quantity unit.
        Medicament.Nbk = 0

        ' Array.Clear resets the existing k array in place without reallocating it; it throws if
        ' Medicament.k is Nothing, so the caller must have allocated the array.
        Array.Clear(Medicament.k, 0, Medicament.k.Length)


        Medicament.NbUniteQuantite = 0
        Medicament.UniteQuantite = Nothing


        ' Only a six-character code other than the three reserved values is looked up. For
        ' example, "123456" enters this branch, while "000002" goes to the ElseIf and is rejected.
        If Len(Medicament.CodeSpecialiteGlobal) = 6 And Medicament.CodeSpecialiteGlobal <> "000000" And Medicament.CodeSpecialiteGlobal <> "000001" And Medicament.CodeSpecialiteGlobal <> "000002" Then

1000:
            '-------------------------------------------------------------------------------------------------------------------------
2000:
            'Integration d'un produit
            ' --------------------------------------------------------------------------------------------------------------------------

            'Recupere information Su Spécialite dynamique à partir de son code spécialité global i.e t4b
            '-------------------------------------------------------------------------------------------------
3100:


            '---------------------------------------------------------------------------------------------------
            SqlInit()
            ' Stays False unless some derived value differs from what t4b stores; it alone decides
            ' whether the SqlUpdate at the end runs. SqlInit is called before any SqlAjout of this
            ' method.
            FlgMajRechercheRecord = False
            ' Single quotes in the code are doubled so that the value stays one SQL string
            ' literal; every text key below uses the same Replace pattern. This first RsSpec only
            ' serves the f2 and f7 diagnostics of the product check, and it is closed and
            ' reselected with the t25 join before the main reading.
            RsSpec = SqlSelect(db_med, "t4b", "t4b.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "'")
3150:

3200:
            'Determine si DCI
            Medicament.FlgSpecialiteDCI = CalculCodeProduitGlobalSiDci(Medicament.CodeSpecialiteGlobal, Medicament.CodeSpecialiteGlobalSiDci)


3300:

            'recupere l'information medicament pour cette specialite
            If Medicament.TypeBase = BaseDeCalculMedicament.VidalQuotidien Then
                '---------------------------------------------------------------------------------------------------------------
                'recupere le CodeProduitGlobal ou le CodeProduitglobalDci du medicament


3310:


                '---------------------------------------------------------------------------------------------------------------------
                'Gere la prise . Si specialite DCI on cherche infos sur produitGlobaDci.
                'si specialite non DCI  on cherche infos sur produitGlobal qui peut correspondre et produitDci  s'il en existe un.


3350:

                'Partie Prise
                If Medicament.FlgSpecialiteDCI = True Then
                    'Produitglobal Dci : uv11 peut être non rempli pour vidal
                    RsClasseProduit = SqlSelect(db_med, "t00", "t00.f0 = '" & Replace(Medicament.CodeSpecialiteGlobalSiDci(1), "'", "''") & "'")
                    ' For a DCI speciality the t00 lookup uses element 1 of
                    ' CodeSpecialiteGlobalSiDci. A missing row is only reported; the t00-derived
                    ' fields below then keep the values the record had on entry.
                    If RsClasseProduit.RecordCount = 0 Then
                        StopDev("Produit DCI : CodeProduitGobal " & Medicament.CodeSpecialiteGlobalSiDci(1) & " n'existe pas dans T00 - " & Medicament.LibelleMed)
3360:
                    End If
                Else
                    RsClasseProduit = SqlSelect(db_med, "t00", "t00.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "'")
                    ' For a non-DCI speciality with no t00 row, the miss is reported only when
                    ' t4b.f7 is non-empty, does not start with "4" and is not "1". In every case,
                    ' processing goes on with the previous CodeRegroupement and unit values.
                    If RsClasseProduit.RecordCount = 0 Then
                        If Len(RsSpec.Fields("f7").Value) > 0 Then
                            If Left(RsSpec.Fields("f7").Value, 1) <> "4" And RsSpec.Fields("f7").Value <> "1" Then   'cest le fg perfusion et non dosage libre
                                StopDev("CodeProduitGobal " & Medicament.CodeSpecialiteGlobalSiDci(0) & " n'existe pas dans T00 - " + RsSpec.Fields("f2").Value + "   " + CStr(RsSpec.Fields("f7").Value))
3380:
                            End If
                        End If
                    End If
                End If

                If RsClasseProduit.RecordCount > 0 Then
                    ' CodeRegroupement keys the t63 lookup just below and, when IdType bit 2 is
                    ' set, the CalculLibelleContenu call near the end.
                    Medicament.CodeRegroupement = RsClasseProduit.Fields("f1").Value
                    Medicament.NbUnitePrise = RemplaceNull(RsClasseProduit.Fields("f8").Value, 0)
                    Medicament.UnitePrise = LectureUniteParNum(RsClasseProduit.Fields("f7").Value)
                    ' FlgStupefiant is cleared, then set by any t63 row whose ff is true or whose
                    ' f1 is 2 or 3, with a null f1 counted as 0. One matching row is enough; later
                    ' rows never clear the flag again.
                    Medicament.FlgStupefiant = False
                    RsEpp = SqlSelect(db_med, "t63", "t63.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'")

                    For k = 0 To RsEpp.RecordCount - 1
                        If RsEpp.Fields("ff").Value Or RemplaceNull(RsEpp.Fields("f1").Value, 0) = 2 Or RemplaceNull(RsEpp.Fields("f1").Value, 0) = 3 Then Medicament.FlgStupefiant = True
                        RsEpp.MoveNext()
                    Next
                    RsEpp.Close()
                End If
                RsClasseProduit.Close()
            End If




3600:
            'Recupere les produits pour une specialite
            ' --------------------------------------------------------------------------------------------------------------
            Medicament.NbProduit = 0
            ' NbProduit restarts at 0 while the array keeps one empty slot. ReDim Preserve below
            ' grows the array to exactly NbProduit elements as rows are added.
            ReDim Medicament.produit(0)

            ' Each element of CodeSpecialiteGlobalSiDci is searched in t31, joined to t4b for the
            ' product label, and the products found for all elements are appended to the same
            ' list.
            For k = 0 To UBound(Medicament.CodeSpecialiteGlobalSiDci)
                RsClasseProduit = SqlSelect(db_med, "t31 inner join t4b on t31.f1=t4b.f0", "t31.f0 = '" & Replace(Medicament.CodeSpecialiteGlobalSiDci(k), "'", "''") & "'", , "t31.*,t4b.flibelledci,t4b.fs,t4b.f2")

                If RsClasseProduit.RecordCount = 0 Then
                    ' When t31 has no row for this element, a single placeholder product is added.
                    ' It carries CodeSpecialiteGlobal as its code and the flibelledci of the
                    ' element's t4b row as its label.
                    Medicament.NbProduit = Medicament.NbProduit + 1
                    ReDim Preserve Medicament.produit(Medicament.NbProduit - 1)
                    Medicament.produit(Medicament.NbProduit - 1).CodeProduit = Medicament.CodeSpecialiteGlobal
                    Medicament.produit(Medicament.NbProduit - 1).LibelleProduit = SelChampAvecF0(db_med, "t4b", "flibelledci", Medicament.CodeSpecialiteGlobalSiDci(k), False, False)
                Else
                    Medicament.NbProduit = Medicament.NbProduit + RsClasseProduit.RecordCount

                    If Medicament.NbProduit > 0 Then
                        ReDim Preserve Medicament.produit(Medicament.NbProduit - 1)
                    End If

                    For IndiceProduit = 0 To RsClasseProduit.RecordCount - 1
                        ' The new rows fill the newly added slots from the end backwards. Example:
                        ' with 1 product already stored and 2 rows returned, NbProduit becomes 3;
                        ' row 0 goes to index 2 and row 1 to index 1.
                        With Medicament.produit(Medicament.NbProduit - 1 - IndiceProduit)
                            .CodeProduit = RsClasseProduit.Fields("f1").Value
                            .LibelleProduit = RsClasseProduit.Fields("t4b.f2").Value
                            RsClasseProduit.MoveNext()
                        End With
                    Next

                End If
                RsClasseProduit.Close()
            Next k

            ' The first RsSpec is closed here and set to Nothing so that it can be reselected
            ' below with the form join.
            RsSpec.Close()
            RsSpec = Nothing

            '-------------
            ' Recupere LibelleDci
            '
            ' Si le CodeSpecialiteGlobalSiDci(1)  n'existe pas=> les LibellesDci = LibelleCommerciale sauf pour DCI.
            '-------------------
3800:
            ' The t4b row is read again, left-joined to t25 on t4b.f1, so that t25.f0 gives the
            ' form number while the speciality row is kept even when no form exists. Exactly one
            ' row is expected.
            RsSpec = SqlSelect(db_med, "  t4b left join t25 on (t4b.f1 = t25.f0 ) ", "WHERE t4b.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "'")
            If RsSpec.RecordCount <> 1 Then
                StopDev()
3880:
            End If

            ' For a DCI speciality, interaction classes and posologies come from the t4b row of
            ' element 1. Otherwise RsSpecDCI becomes the very same recordset object as RsSpec,
            ' which is why the cleanup at the end closes it only once when both refer to one
            ' object.
            If Medicament.FlgSpecialiteDCI Then
                RsSpecDCI = SqlSelect(db_med, "  t4b left join t25 on (t4b.f1 = t25.f0 ) ", "WHERE t4b.f0 = '" & Replace(Medicament.CodeSpecialiteGlobalSiDci(1), "'", "''") & "'")
                If RsSpecDCI.RecordCount <> 1 Then
                    StopDev()
3980:
                End If
            Else
                RsSpecDCI = RsSpec
            End If

            ' All remaining filling requires exactly one t4b row. With any other count, StopDev
            ' has already run, and the method still returns True with only the product list and
            ' t00 data refreshed.
            If (RsSpec.RecordCount = 1) Then
                Medicament.LibelleDci = RsSpec.Fields("fLibelleDci").Value
                If Medicament.FlgSpecialiteDCI Then
                    ' The code used for the abstract is element 1 of CodeSpecialiteGlobalSiDci for
                    ' a DCI speciality and element 0 otherwise.
                    Medicament.CodeSpecialiteGlobalPourAbstract = Medicament.CodeSpecialiteGlobalSiDci(1)
                Else
                    Medicament.CodeSpecialiteGlobalPourAbstract = Medicament.CodeSpecialiteGlobalSiDci(0)
                End If

                'le libelle de base  (t4b)
                If RsSpec.Fields("fLibelleDci").Value = "" Or (IdType And 8) <> 0 Then
                    'convertion du libelle publique en libelle DCi lorsue ce libelleDci n'existe pas  (t4b) +
                    'ou lorsque recalcul forcé
4000:
                    ' Starting value: the converted public label. LibellePublicMed is only
                    ' overwritten further down, and only when NumUv is 0, so this uses the label
                    ' the record held on entry. A DCI speciality then replaces it with its own
                    ' t4b.f2. A non-DCI one replaces it with the t4b.f2 of its single t3f link
                    ' whose f2 is 8, and keeps the converted label when no such link exists.
                    Medicament.LibelleDci = ModifLibelleDci(Medicament.LibellePublicMed)

                    If Medicament.FlgSpecialiteDCI Then
                        Medicament.LibelleDci = RsSpec.Fields("t4b.f2").Value
                    Else
                        RsClasseProduit = SqlSelect(db_med, "t3f inner join t4b on t3f.f1 = t4b.f0", "t3f.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "' and t3f.f2 = 8")

                        If RsClasseProduit.RecordCount > 1 Then
4010:
                            ' Several links are only reported; the first row returned is still
                            ' used for the label.
                            StopDev()
                        End If

                        If RsClasseProduit.RecordCount > 0 Then
                            Medicament.LibelleDci = RsClasseProduit.Fields("t4b.f2").Value
                        End If

                        RsClasseProduit.Close()

                        'Recupere le medicament virtuel (t3f)
                        '------------------------------------

                        RsClasseProduit = SqlSelect(db_med, "t3f inner join t4b on t3f.f1 = t4b.f0", "t3f.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "' and t3f.f2 = 9")
                        ' The link whose t3f.f2 is 9 gives codeMedicamentVirtuel through the f8 of
                        ' the linked t4b row. When that link is missing, the record keeps its
                        ' previous value.
                        If RsClasseProduit.RecordCount > 1 Then
4020:
                            StopDev()
                        End If

                        If RsClasseProduit.RecordCount > 0 Then

                            Medicament.codeMedicamentVirtuel = RsClasseProduit.Fields("t4b.f8").Value

                        End If

                        RsClasseProduit.Close()
                    End If

                    ' A recalculated DCI label or DCI flag that differs from the stored row is
                    ' queued for the t4b update. A null stored label counts as empty, so any
                    ' non-empty result is written back.
                    If Medicament.LibelleDci <> RemplaceNull(RsSpec.Fields("flibelledci").Value, "") Or (Medicament.FlgSpecialiteDCI <> RsSpec.Fields("fFlgDci").Value) Then
                        SqlAjout("flibelledci", Medicament.LibelleDci)
                        SqlAjout("fFlgDci", Medicament.FlgSpecialiteDCI)  'actualise  flibelleDCI et fFlgDCI
                        FlgMajRechercheRecord = True
                    End If

                End If

                If Medicament.TypeBase = BaseDeCalculMedicament.VidalQuotidien Then

4100:

                    'Recupere le medicament virtuel (t3f) s'il existe
                    '-----------------------------------
                    RsClasseProduit = SqlSelect(db_med, "t4b left join t3f on t3f.f1 = t4b.f0", "t3f.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "' and t3f.f2 = 9")
                    ' For the Quotidien base, the virtual medicine is looked up again, even if the
                    ' recalculation above already set it. The t4b.f0 of the joined row is the
                    ' linked code, t4b is reread by that code, and its f8 overwrites
                    ' codeMedicamentVirtuel.
                    If RsClasseProduit.RecordCount > 1 Then
4120:
                        StopDev()
                    End If

                    If RsClasseProduit.RecordCount > 0 Then
                        Dim CodeSpecialiteVirtuel As String = RsClasseProduit.Fields("t4b.f0").Value
                        RsClasseProduit.Close()
                        RsClasseProduit = SqlSelect(db_med, "t4b", "f0 = '" & Replace(CodeSpecialiteVirtuel, "'", "''") & "'")
                        If RsClasseProduit.RecordCount > 1 Then
                            StopDev()
4125:
                        End If
                        If RsClasseProduit.RecordCount > 0 Then
                            Medicament.codeMedicamentVirtuel = RsClasseProduit.Fields("f8").Value
                        End If
                        RsClasseProduit.Close()
                    Else
                        ' The recordset is closed on the no-link path as well, so it is released
                        ' whichever branch runs.
                        RsClasseProduit.Close()
                    End If

                End If



                If Medicament.TypeBase = BaseDeCalculMedicament.VidalQuotidien Or Medicament.TypeBase = BaseDeCalculMedicament.VidalAlphabetique Then

4150:

                    'Recupere Libelle Spécialitée
                    '----------------------------
                    If Medicament.FlgSpecialiteDCI = True Then
                        ' A DCI speciality takes t4b.f2 for all three labels. A non-DCI one takes
                        ' f2, f8 and fs as full, reduced and public labels.
                        Medicament.LibelleSpecialite = RsSpec.Fields("t4b.f2").Value
                        Medicament.LibelleReduitSpecialite = RsSpec.Fields("t4b.f2").Value
                        Medicament.LibellePublicSpecialite = RsSpec.Fields("t4b.f2").Value
                    Else
                        Medicament.LibelleSpecialite = RsSpec.Fields("t4b.f2").Value
                        Medicament.LibelleReduitSpecialite = RsSpec.Fields("t4b.f8").Value
                        Medicament.LibellePublicSpecialite = RsSpec.Fields("fs").Value
                    End If
                End If

                If Medicament.NumUv = 0 Then
                    ' Only a record with NumUv 0 takes the speciality labels as its own medicine
                    ' labels. The DCI label above was computed from the older LibellePublicMed,
                    ' before this overwrite.
                    Medicament.LibellePublicMed = Medicament.LibellePublicSpecialite
                    Medicament.LibelleMed = Medicament.LibelleSpecialite
                End If


                'Calcul du coefficient de forme et de dosage d'un produit.
                '-----------------------------------------------------------
                Medicament.NumForme = RemplaceNull(RsSpec.Fields("t25.f0").Value, 0)
                ' A null t25.f0, meaning no form row in the left join, and a null fb both become
                ' 0. A NumDosage of 0 skips the dosage label lookup below.
                Medicament.NumDosage = RemplaceNull(RsSpec.Fields("fb").Value, 0)


                If Medicament.NumDosage > 0 Then
                    'Libellé dosage
                    '----------
                    RsClasseProduit = SqlSelect(db_med, "t1c", "WHERE f0 = " & Medicament.NumDosage)
                    If RsClasseProduit.RecordCount <> 1 Then
                        StopDev()
4280:
                    End If
                    If RsClasseProduit.RecordCount > 0 Then
                        ' The t1c label is stored compressed and is expanded with
                        ' DeCompresseChaine before use.
                        Medicament.LibelleDosage = DeCompresseChaine(RsClasseProduit.Fields("f1").Value)
                    End If
                    RsClasseProduit.Close()
                End If

                Medicament.CodeClasseATC = RemplaceNull(RsSpec.Fields("fa").Value, "")

                ' Codes shorter than 5 characters, the empty code included, skip
                ' commonDecompMedicament, so the properties it derives from the ATC code keep
                ' their previous values.
                If Medicament.CodeClasseATC.Length >= 5 Then
4290:
                    commonDecompMedicament(Medicament)  'Calcul translation/decryptage propritées du medicaments
                End If


                'Calculde la classe semp du Medicament:
                '--------------------------------------
                Medicament.PrixUcdSpecialite = RsSpec.Fields("fprixucd").Value
                ' Price and classe are first taken as stored. They are recomputed only when the
                ' stored price is negative or IdType bit 4 is set.
                Medicament.CodeClasseSemp = RsSpec.Fields("fClasseSemp").Value


                If Medicament.PrixUcdSpecialite < 0 Or (IdType And 4) <> 0 Then
                    ' The classe comes from t4B.f7, with a null counted as 0, and it is queued for
                    ' writing only when it differs from the stored fClasseSemp, a null stored
                    ' value being compared as an empty string.
                    Medicament.CodeClasseSemp = RemplaceNull(RsSpec.Fields("t4B.f7").Value, 0)

                    If RemplaceNull(RsSpec.Fields("fClasseSemp").Value, "") <> Medicament.CodeClasseSemp Then
                        SqlAjout("fClasseSemp", Medicament.CodeClasseSemp)
                        FlgMajRechercheRecord = True
                    End If

                    ' PrixUcdSpecialite is passed to rCalculPrixUcdSpecialite, and the value it
                    ' holds afterwards is compared with the stored fprixucd, null counted as 0, to
                    ' decide on the write-back.
                    rCalculPrixUcdSpecialite(Medicament.CodeSpecialiteGlobal, Medicament.PrixUcdSpecialite)

                    If RemplaceNull(RsSpec.Fields("fprixucd").Value, 0) <> Medicament.PrixUcdSpecialite Then
                        SqlAjout("fPrixUcd", Medicament.PrixUcdSpecialite)
                        FlgMajRechercheRecord = True
                    End If

                End If

                'le libelle de base (t4b)
                Medicament.FlgSurveillanceRenforcee = (RemplaceNull(RsSpec.Fields("fq").Value, 0) <> 0)

                'Gere les classes d'interactions: on prend les classes interactions du produit dci global s'il existe
                '-----------------------------------------------------------------------------------------------------
                Medicament.NbClasseInteractions = 0
                ' The interaction list restarts at count 0 with one empty slot; it is resized to
                ' the row count only when rows exist.
                ReDim Medicament.ClasseInteraction(0)


                ' Interaction classes are read from t37 for the f4 key of the DCI row, joined to
                ' t26 for labels and ordered by f2.
                If TestPasNull(RsSpecDCI.Fields("t4b.f4")) Then
                    If RsSpecDCI.Fields("t4b.f4").Value Is System.DBNull.Value Then
                        RsSpecInter = SqlSelect(db_med, " t37 INNER JOIN t26 on t37.f1 = t26.f0", "t37.f0 is null", "f2", "t37.f1 , t26.*")
                    Else
                        RsSpecInter = SqlSelect(db_med, " t37 INNER JOIN t26 on t37.f1 = t26.f0", "t37.f0 = " & RsSpecDCI.Fields("t4b.f4").Value, "f2", "t37.f1 , t26.*")
                    End If


                    If RsSpecInter.RecordCount > 0 Then
                        ' One ClasseInteraction entry is made per row, in the query order, with
                        ' its definition text expanded from compressed form.
                        Medicament.NbClasseInteractions = RsSpecInter.RecordCount
                        ReDim Medicament.ClasseInteraction(Medicament.NbClasseInteractions - 1)
                        For compteSpecInteraction = 0 To Medicament.NbClasseInteractions - 1
                            With Medicament.ClasseInteraction(compteSpecInteraction)
                                .NumClasse = RsSpecInter.Fields("t37.f1").Value
                                .LibelleClasse = RsSpecInter.Fields("t26.f1").Value
                                .NiveauClasse = RsSpecInter.Fields("f2").Value
                                .DefinitionClasse = DeCompresseChaine(RsSpecInter.Fields("f4").Value)

                                ' supprime retour a la ligne dans la chaine resolution
                                If Len(.DefinitionClasse) > 2 Then
                                    ' Example: a definition "Avoid.\r\n" first loses its CrLf,
                                    ' then its final period, and becomes "Avoid". A value that is
                                    ' exactly CrLf is kept, because the test requires more than 2
                                    ' characters.
                                    If Right(.DefinitionClasse, 2) = CrLf Then
                                        .DefinitionClasse = Left(.DefinitionClasse, Len(.DefinitionClasse) - 2)
                                    End If
                                End If

                                If Len(.DefinitionClasse) > 1 Then
                                    ' A lone "." is kept, because only strings longer than one
                                    ' character are trimmed.
                                    If Right(.DefinitionClasse, 1) = "." Then
                                        .DefinitionClasse = Left(.DefinitionClasse, Len(.DefinitionClasse) - 1)
                                    End If
                                End If

                                RsSpecInter.MoveNext()
                            End With
                        Next
                    End If

                    RsSpecInter.Close()

                End If


4500:
                'Recherche les posologies Semp associee a la specialite (from t2p)
                '---------------------------------------------------------------------
                RsClasseProduit = SqlSelect(db_med, "t2p", "WHERE f1 = '" & Replace(RsSpecDCI.Fields("t4b.f0").Value, "'", "''") & "'")
                ' Posologies are read from t2p rows whose f1 is the t4b.f0 of the DCI row. Each
                ' one is given 12 PosoSemp slots, 0 to 11, before any field is filled.
                Medicament.NbPosologieSemp = RsClasseProduit.RecordCount
                If Medicament.NbPosologieSemp > 0 Then
                    ReDim Medicament.PosologieSemp(Medicament.NbPosologieSemp - 1)
                    For k = 0 To Medicament.NbPosologieSemp - 1
                        ReDim Medicament.PosologieSemp(k).PosoSemp(11)
                    Next
                End If

4510:

                For k = 0 To Medicament.NbPosologieSemp - 1
                    With Medicament.PosologieSemp(k)
                        ' Slots 0 to 4 hold quantity and frequency limits, slots 5 to 8 hold
                        ' treatment durations, and slots 9 to 11 are filled from t2s further down.
                        ' Null fields become 0 or an empty string.
                        .NumPosologieSemp = RsClasseProduit.Fields("f0").Value
                        With .PosoSemp(0)   'Adulte mini  classe
                            .QuantitePosoSemp = RemplaceNull(RsClasseProduit.Fields("f2").Value, 0)
                            .NumUniteQuantite = RemplaceNull(RsClasseProduit.Fields("f3").Value, 0)
                            .LibelleFrequenceSemp = RemplaceNull(RsClasseProduit.Fields("f4").Value, "")
                            .FrequencePosoSemp = RemplaceNull(RsClasseProduit.Fields("f5").Value, 0)
                            .NumUniteFrequence = RemplaceNull(RsClasseProduit.Fields("f6").Value, 0)
                        End With
                        With .PosoSemp(1)   'Adulte Maxi classe
                            .QuantitePosoSemp = RemplaceNull(RsClasseProduit.Fields("f7").Value, 0)
                            .NumUniteQuantite = RemplaceNull(RsClasseProduit.Fields("f8").Value, 0)
                            .LibelleFrequenceSemp = RemplaceNull(RsClasseProduit.Fields("f9").Value, "")
                            .FrequencePosoSemp = RemplaceNull(RsClasseProduit.Fields("fA").Value, 0)
                            .NumUniteFrequence = RemplaceNull(RsClasseProduit.Fields("fB").Value, 0)
                        End With
                        With .PosoSemp(2)   'Enfant Mini 
                            .QuantitePosoSemp = RemplaceNull(RsClasseProduit.Fields("fC").Value, 0)
                            .NumUniteQuantite = RemplaceNull(RsClasseProduit.Fields("fD").Value, 0)
                            .LibelleFrequenceSemp = RemplaceNull(RsClasseProduit.Fields("fE").Value, "")
                            .FrequencePosoSemp = RemplaceNull(RsClasseProduit.Fields("fF").Value, 0)
                            .NumUniteFrequence = RemplaceNull(RsClasseProduit.Fields("fG").Value, 0)
                        End With
                        With .PosoSemp(3)   'Enfant Maxi 
                            .QuantitePosoSemp = RemplaceNull(RsClasseProduit.Fields("fH").Value, 0)
                            .NumUniteQuantite = RemplaceNull(RsClasseProduit.Fields("fI").Value, 0)
                        End With
                        With .PosoSemp(4)   'Adulte Fixe 
                            .QuantitePosoSemp = RemplaceNull(RsClasseProduit.Fields("fJ").Value, 0)
                            .NumUniteQuantite = RemplaceNull(RsClasseProduit.Fields("fK").Value, 0)
                        End With
                        With .PosoSemp(5)  'Duree du traitement de Base Adulte
                            .DureePosoSemp = RemplaceNull(RsClasseProduit.Fields("fL").Value, 0)
                            .NumUniteDuree = RemplaceNull(RsClasseProduit.Fields("fM").Value, 0)
                        End With
                        With .PosoSemp(6) ' Dureee du traitement repetee adulte
                            .DureePosoSemp = RemplaceNull(RsClasseProduit.Fields("fN").Value, 0)
                            .NumUniteDuree = RemplaceNull(RsClasseProduit.Fields("fO").Value, 0)
                        End With

                        ' A DAO yes/no field holds -1 for True, so only -1 sets FlgPosoFixe.
                        .FlgPosoFixe = (RsClasseProduit.Fields("fP").Value = -1)

                        .TypePosoSemp_Renamed = RemplaceNull(RsClasseProduit.Fields("fu").Value, 0)

                        With .PosoSemp(7)  'Duree du traitement enfant  de base
                            .DureePosoSemp = RemplaceNull(RsClasseProduit.Fields("fQ").Value, 0)
                            .NumUniteDuree = RemplaceNull(RsClasseProduit.Fields("fR").Value, 0)
                        End With
                        With .PosoSemp(8) 'Duree du traitement enfant repetee
                            .DureePosoSemp = RemplaceNull(RsClasseProduit.Fields("fS").Value, 0)
                            .NumUniteDuree = RemplaceNull(RsClasseProduit.Fields("fT").Value, 0)
                        End With
                        'Epp

                        RsEpp = SqlSelect(db_med, "t2L", "WHERE f4 = " & .NumPosologieSemp)
                        ' Epp entries are t2L rows whose f4 is this posology's number. Each type
                        ' and each bound unit gets its label from t2A and t24 respectively.
                        .NbEpp = RsEpp.RecordCount
                        If .NbEpp > 0 Then
                            ReDim Preserve .Epp(.NbEpp - 1)
                        End If
                        For iEpp = 0 To .NbEpp - 1
                            With .Epp(iEpp)
                                .Type = RsEpp.Fields("f0").Value
4600:
                                rs = SqlSelect(db_med, "t2A", "WHERE f0 = " & .Type)
                                ' Exactly one t2A row is expected; when it is missing, the failure
                                ' is reported and LibelleType stays empty.
                                If rs.RecordCount <> 1 Then
                                    StopDev()
4680:
                                End If
                                If rs.RecordCount > 0 Then
                                    .LibelleType = rs.Fields("f1").Value
                                End If
                                rs.Close()

                                .BorneInf = RsEpp.Fields("f1").Value
                                .BorneSup = RsEpp.Fields("f2").Value
                                .CodeUniteBorne = RsEpp.Fields("f3").Value
4700:
                                rs = SqlSelect(db_med, "t24", "WHERE f0 = " & .CodeUniteBorne)
                                ' Same rule for the t24 unit label: exactly one row is expected,
                                ' and a missing one leaves LibelleUniteBorne empty.
                                If rs.RecordCount <> 1 Then
                                    StopDev()
4780:
                                End If
                                If rs.RecordCount > 0 Then
                                    .LibelleUniteBorne = rs.Fields("f1").Value
                                End If
                                rs.Close()

                                .TypeDescripteur = RemplaceNull(RsEpp.Fields("f6").Value, "")   'Champ libre avec code descripteurs
                                ' Empty, "H" and "I" codes give an empty label. Any code not
                                ' listed is reported through StopDev, and LibelleTypeDescripteur
                                ' then keeps its previous value.
                                Select Case .TypeDescripteur
                                    Case ""
                                        .LibelleTypeDescripteur = ""
                                    Case "A"
                                        .LibelleTypeDescripteur = "Allaitement"
                                    Case "F"
                                        .LibelleTypeDescripteur = "Sexe Feminin"
                                    Case "M"
                                        .LibelleTypeDescripteur = "Sexe Masculin"
                                    Case "H"
                                        .LibelleTypeDescripteur = ""
                                    Case "I"
                                        .LibelleTypeDescripteur = ""
                                    Case Else
                                        StopDev()
4900:
                                End Select

                                RsEpp.MoveNext()
                            End With
                        Next
                        RsEpp.Close()

                        'la voie SEMP
                        RsEpp = SqlSelect(db_med, "t2M INNER JOIN t15 ON t2M.f1 = t15.f0", "WHERE t2M.f0 = " & .NumPosologieSemp, , "t15.*")
                        ' The routes of the posology come from t2M joined to t15. Only t15 columns
                        ' are selected, so f0, f1 and f2 here are the t15 route fields.
                        .NbVoieSEmp = RsEpp.RecordCount
                        If .NbVoieSEmp > 0 Then
                            ReDim .VoieSemp(.NbVoieSEmp - 1)
                        End If
                        For iEpp = 0 To .NbVoieSEmp - 1
                            With .VoieSemp(iEpp)
                                .NumVoie = RsEpp.Fields("f0").Value
                                .LibelleVoie = RsEpp.Fields("f1").Value
                                .CodeVoie = RsEpp.Fields("f2").Value
                                RsEpp.MoveNext()
                            End With
                        Next
                        RsEpp.Close()

                        ' t2s is keyed by the posology number and by the f1 of the current t2p
                        ' row. At most one row is expected, and it fills slots 9 to 11; when there
                        ' is none, those slots keep their defaults.
                        RsEpp = SqlSelect(db_med, "t2s", "WHERE f0 = " & .NumPosologieSemp & " and f1 = '" & Replace(RsClasseProduit.Fields("f1").Value, "'", "''") & "'")
                        If RsEpp.RecordCount > 1 Then
4970:
                            StopDev()
                        End If

                        If RsEpp.RecordCount >= 1 Then
                            .PosoSemp(9).QuantitePosoSemp = RemplaceNull(RsEpp.Fields("f2").Value, 0)
                            .PosoSemp(9).NumUniteQuantite = RemplaceNull(RsEpp.Fields("f3").Value, 0)
                            .PosoSemp(10).QuantitePosoSemp = RemplaceNull(RsEpp.Fields("f4").Value, 0)
                            .PosoSemp(10).NumUniteQuantite = RemplaceNull(RsEpp.Fields("f5").Value, 0)
                            .PosoSemp(11).QuantitePosoSemp = RemplaceNull(RsEpp.Fields("f6").Value, 0)
                            .PosoSemp(11).NumUniteQuantite = RemplaceNull(RsEpp.Fields("f7").Value, 0)
                        End If

                        RsEpp.Close()

                        ' InitPosologieSemp runs only after all twelve slots, the Epp entries and
                        ' the routes of this posology are filled.
                        InitPosologieSemp(Medicament.PosologieSemp(k), Medicament)

                    End With
                    ' The t2p cursor advances once per posology, after all nested lookups for that
                    ' row are done.
                    RsClasseProduit.MoveNext()
                Next k
                ' These flags come from the speciality row itself, not from the DCI row.
                Medicament.FlgPsychotrope = RsSpec.Fields("ff").Value
                Medicament.FlgDopant = RsSpec.Fields("fg").Value
                Medicament.FlgPasDonneeTherapeutique = (RsSpec.Fields("fj").Value = 1)

                ' InitUnitePoso runs once, after every posology of the record has been built.
                InitUnitePoso(Medicament)

                RsClasseProduit.Close()
                ' A vigilance number of 0, or a null one, skips the t5a label lookup and leaves
                ' the vigilance comment unread.
                Medicament.NumVigilance = RemplaceNull(RsSpec.Fields("fd").Value, 0)

                If Medicament.NumVigilance > 0 Then
                    RsClasseProduit = SqlSelect(db_med, "t5a", "WHERE f0 = " & Medicament.NumVigilance)
                    If RsClasseProduit.RecordCount <> 1 Then
5230:
                        StopDev()
                    End If
                    If RsClasseProduit.RecordCount > 0 Then
                        Medicament.LibelleVigilance = RsClasseProduit.Fields("f1").Value
                        Medicament.NiveauVigilance = RsClasseProduit.Fields("f3").Value
                    End If
                    RsClasseProduit.Close()
                    Medicament.CommentaireVigilance = DeCompresseChaine(RsSpec.Fields("fe").Value)
                End If
5250:
                'recherche Voie  la voie SEMP
                RsClasseProduit = SqlSelect(db_med, "t0a INNER JOIN t15 on t0a.f1 = t15.f0", "WHERE t0a.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "'", , "t15.*")
                ' The routes of the speciality come from t0a joined to t15, keyed by
                ' CodeSpecialiteGlobal, with t15 columns only.
                Medicament.NbVoie = RsClasseProduit.RecordCount
                If Medicament.NbVoie > 0 Then
                    ReDim Medicament.Voie(Medicament.NbVoie - 1)
                End If
                For k = 0 To Medicament.NbVoie - 1
                    With Medicament.Voie(k)
                        .NumVoie = RsClasseProduit.Fields("f0").Value
                        .LibelleVoie = RsClasseProduit.Fields("f1").Value
                        .CodeVoie = RsClasseProduit.Fields("f2").Value
                        RsClasseProduit.MoveNext()
                    End With
                Next
                RsClasseProduit.Close()


                ' The arrays are resized only when an element is added, so after this reset the
                ' counts, not the array lengths, tell how many entries are valid.
                Medicament.NbSubstanceActive = 0
                Medicament.NbExcipient = 0
                For IndiceProduit = 0 To Medicament.NbProduit - 1
                    ' Each product's substance rows are sorted: a t08.fb of 0 marks an active
                    ' substance; otherwise only the f2 values 8199, 41 and 42 produce an
                    ' excipient, and every other row is ignored.
                    rsVoie = rRechercheSubstancesDansProduit(Medicament.produit(IndiceProduit).CodeProduit)

                    For k = 0 To rsVoie.RecordCount - 1
                        If rsVoie.Fields("t08.fb").Value = 0 Then
                            ReDim Preserve Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                            With Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                                .CodeClasse = rsVoie.Fields("t27.f0").Value
                                .LibelleClasse = rsVoie.Fields("t27.f2").Value
                                .QuantiteClasse = RemplaceNull(rsVoie.Fields("t07.f4").Value, 0)
                                ' The unit label agrees with the quantity: 0.5 or 1 uses the
                                ' singular label, and 2 uses the plural one. A null quantity
                                ' counts as 0 and so takes the singular.
                                If .QuantiteClasse <= 1 Then
                                    .LibelleUnite = LectureUniteParNum(rsVoie.Fields("t07.f5").Value).libelle
                                Else
                                    .LibelleUnite = LectureUniteParNum(rsVoie.Fields("t07.f5").Value).libellePluriel
                                End If


                            End With
                            Medicament.NbSubstanceActive = Medicament.NbSubstanceActive + 1
                        ElseIf rsVoie.Fields("t08.f2").Value = 8199 Or rsVoie.Fields("t08.f2").Value = 41 Or rsVoie.Fields("t08.f2").Value = 42 Then
                            ReDim Preserve Medicament.Excipient(Medicament.NbExcipient)
                            With Medicament.Excipient(Medicament.NbExcipient)
                                .CodeClasse = rsVoie.Fields("t27.f0").Value
                                .LibelleClasse = rsVoie.Fields("t27.f2").Value
                                .QuantiteClasse = RemplaceNull(rsVoie.Fields("t07.f4").Value, 0)
                                If .QuantiteClasse <= 1 Then
                                    ' Here a null unit number is replaced by 0 before the unit
                                    ' lookup, whereas the active-substance branch passes the field
                                    ' as read.
                                    .LibelleUnite = LectureUniteParNum(RemplaceNull(rsVoie.Fields("t07.f5").Value, 0)).libelle
                                Else
                                    .LibelleUnite = LectureUniteParNum(RemplaceNull(rsVoie.Fields("t07.f5").Value, 0)).libellePluriel
                                End If

                            End With
                            Medicament.NbExcipient = Medicament.NbExcipient + 1
                        End If
                        rsVoie.MoveNext()
                    Next k
                    rsVoie.Close()
                    rsVoie = Nothing

                    'recherche les classes incus dans un produit 
                    rsVoie = SqlSelect(db_med, "t11 inner join t27 on (t11.f1 = t27.f0) ", "t11.f0 = '" & Replace(Medicament.produit(IndiceProduit).CodeProduit, "'", "''") & "'")
                    ' Classes linked to the product in t11 are appended as active substances with
                    ' code and label only; their quantity and unit are not set.
                    For k = 0 To rsVoie.RecordCount - 1
                        ReDim Preserve Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                        With Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                            .CodeClasse = rsVoie.Fields("t27.f0").Value
                            .LibelleClasse = rsVoie.Fields("f2").Value
                        End With
                        Medicament.NbSubstanceActive = Medicament.NbSubstanceActive + 1
                        rsVoie.MoveNext()
                    Next
                    rsVoie.Close()
                    rsVoie = Nothing
                Next
                'élimination (toutes catégories confondues) des substances/excipients en double
                SupprimeClasseIdentique(Medicament.NbSubstanceActive, Medicament.SubstanceActive)
                ' Duplicates are removed only after every product has been processed, so a
                ' substance that appears in several products is kept once.
                SupprimeClasseIdentique(Medicament.NbExcipient, Medicament.Excipient)

                'Récupération des allergies et pathologies associées aux classes substances actives
                Medicament.NbClasseAllergieMed = 0
                Medicament.NbSubstanceAllergieMed = 0
5266:
                ' For each active substance, a level-1 class allergy is tried first. Only when
                ' AjouteClasseAllergieDeSubstance returns False are the substance allergy and the
                ' t5i classes containing the substance added, the latter at level 2, with the same
                ' class-first fallback for each one.
                For k = 0 To Medicament.NbSubstanceActive - 1

                    ' classeAlergie dans les substances
                    '-----
                    'pathologies d'allergie contenue dans la classe
                    If Not AjouteClasseAllergieDeSubstance(Medicament.SubstanceActive(k).CodeClasse, "Substance: " & Medicament.SubstanceActive(k).LibelleClasse, 1, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed) Then


                        ' allergenes dans les substances
                        '------
                        'pathologies d'allergie dans les substances
                        AjouteSubstanceAllergie(Medicament.SubstanceActive(k).CodeClasse, "Substance: " & Medicament.SubstanceActive(k).LibelleClasse, 1, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)

                        'classe d'allergie dans les substances (on revient juste au dessus pour savoir si la substance a bien été ajoutée)
                        RsClasseProduit = SqlSelect(db_med, "t5i", "f1 = '" & Replace(Medicament.SubstanceActive(k).CodeClasse, "'", "''") & "'")
                        ' Each t5i row whose f1 is the substance class gives, in f0, a containing
                        ' class that is processed at level 2.
                        For IndiceProduit = 0 To RsClasseProduit.RecordCount - 1
                            If Not AjouteClasseAllergieDeSubstance(RsClasseProduit.Fields("f0").Value, "Substance: " & Medicament.SubstanceActive(k).LibelleClasse, 2, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed) Then
                                AjouteSubstanceAllergie(RsClasseProduit.Fields("f0").Value, "Substance: " & Medicament.SubstanceActive(k).LibelleClasse, 2, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)
                            End If
                            RsClasseProduit.MoveNext()
                        Next
                        RsClasseProduit.Close()
                        RsClasseProduit = Nothing
                    End If
                Next k

                ' classeAlergie dans les excipients
                '--------
                'pour eviter les doublons, on n'analyse pas les excipients des specialites DCI. Les substances restent
                If Medicament.FlgSpecialiteDCI = False Then
                    ' For a DCI speciality, excipients are skipped entirely; otherwise each
                    ' excipient goes through the same level-1 then level-2 chain as the
                    ' substances.
                    For k = 0 To Medicament.NbExcipient - 1

                        'pathologies d'allergie contenue dans la classe
                        If Not AjouteClasseAllergieDeSubstance(Medicament.Excipient(k).CodeClasse, "Excipient: " & Medicament.Excipient(k).LibelleClasse, 1, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed) Then

                            'pathologies d'allergie dans les substances
                            AjouteSubstanceAllergie(Medicament.Excipient(k).CodeClasse, "Excipient: " & Medicament.Excipient(k).LibelleClasse, 1, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)

                            'classe d'allergie dans les excipients (on revient juste au dessus pour savoir si la substance a bien été ajoutée)
                            RsClasseProduit = SqlSelect(db_med, "t5i", "f1 = '" & Replace(Medicament.Excipient(k).CodeClasse, "'", "''") & "'")
                            For IndiceProduit = 0 To RsClasseProduit.RecordCount - 1
                                If Not AjouteClasseAllergieDeSubstance(RsClasseProduit.Fields("f0").Value, "Excipient: " & Medicament.Excipient(k).LibelleClasse, 2, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed) Then
                                    AjouteSubstanceAllergie(RsClasseProduit.Fields("f0").Value, "Excipient: " & Medicament.Excipient(k).LibelleClasse, 2, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)
                                End If
                                RsClasseProduit.MoveNext()
                            Next
                            RsClasseProduit.Close()
                            RsClasseProduit = Nothing
                        End If
                    Next k
                End If
                ' eviter doublons entre allergie de subsatnces et excipient.
                '------------------------------------------------------------
                SupprimeClasseIdentique(Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed)
                ' This runs after both the substance loop and the excipient loop, so duplicates
                ' between substance and excipient allergies are merged here.
                SupprimeClasseIdentique(Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)


                'Calcul datemaj
                If Medicament.TypeBase = BaseDeCalculMedicament.VidalQuotidien Or Medicament.TypeBase = BaseDeCalculMedicament.VidalAlphabetique Then
                    'le libelle de base (t4b)
                    Medicament.DateMaj = RemplaceNull(RsSpec.Fields("fc").Value, "")
                End If
5288:

                'mise a jour des labo
                RsClasseProduit = SqlSelect(db_med, " ( ( t49 inner join t45 on t49.f1 = t45.f0) inner join t4a on t45.f4 = t4a.f0 ) ", "WHERE t49.f0 = '" & Replace(RsSpec.Fields("t4b.f0").Value, "'", "''") & "'", "t45.fc", "t45.f5,t45.fc,t4a.f1")

                ' Sized with one spare row. For example, 3 laboratory rows give indices 0 to 3 by
                ' 0 to 1, and row 3 is never written.
                ReDim TabDateMaj(RsClasseProduit.RecordCount, 1)

                For k = 0 To RsClasseProduit.RecordCount - 1
                    LibelleDciUv = RemplaceNull(RsClasseProduit.Fields("f5").Value, "")
                    Message = ModifHttpVidal(LibelleDciUv)
                    ' A row whose converted f5 text is empty leaves its TabDateMaj row unset.
                    ' Otherwise the message reads "<t4a.f1>: <text>", followed by "   ( Date maj:
                    ' <fc> )" when fc is present.
                    If Message <> "" Then
                        Message = RsClasseProduit.Fields("f1").Value & ": " & ModifHttpVidal(Message)
                        DateMaj = RemplaceNull(RsClasseProduit.Fields("fc").Value, "")
                        If DateMaj <> "" Then
                            Message = Message & "   ( Date maj: " & DateMaj & " )"
                        End If
                        TabDateMaj(k, 0) = Message
                        TabDateMaj(k, 1) = DateMaj
                    End If
                    RsClasseProduit.MoveNext()
                Next k
                RsClasseProduit.Close()
                RsClasseProduit = Nothing
5289:

                'Recupere Generiques
                recupereInfosGeneriqueDeSpecialite(Medicament)

                ' getInfosBiosimilaires runs after recupereInfosGeneriqueDeSpecialite, so it sees
                ' the generic fields just refreshed.
                Medicament.NumRelationBiosimilaire = getInfosBiosimilaires(Medicament)


                ' IdType bit 2 enables the extended part: contenu, ATC and classe labels, generic
                ' referent, SMR, qualifiers and substance sections.
                If (IdType And 2) <> 0 Then

                    Medicament.LibelleContenu = CalculLibelleContenu(Medicament.CodeRegroupement)

                    ' Both labels are looked up by the codes set earlier in this method,
                    ' CodeClasseATC and CodeClasseSemp.
                    Medicament.LibelleClasseATC = SelChampAvecF0(db_med, "t42", "f2", Medicament.CodeClasseATC, True, False)
                    Medicament.LibelleClasseSemp = SelChampAvecF0(db_med, "t14", "f1", Medicament.CodeClasseSemp, True, False)

                    'libelle generique referent
                    If Medicament.CodeGroupeGenerique.Length > 0 Then
5390:
                        ' The referent is the t3f row of this generic group whose f2 is 1,
                        ' restricted to t4b rows whose fretire is 0. Several matches are reported,
                        ' and the first one is used.
                        RsClasseProduit = SqlSelect(db_med, "t3f inner join t4b on t3f.f0 = t4b.f0 ", "( t3f.f1 = '" & Replace(Medicament.CodeGroupeGenerique, "'", "''") & "' ) AND ( t3f.f2 = 1 ) and (t4b.fretire = 0)", , "t4b.fs , t3f.*")
                        If RsClasseProduit.RecordCount > 1 Then
5400:
                            StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeGroupeGenerique: " & Medicament.CodeGroupeGenerique & " à plusieurs référents dans t3f")
                        End If
                        If RsClasseProduit.RecordCount > 0 Then
                            ' A referent already set on the record with a different code is
                            ' reported, then overwritten with the row found here.
                            If Medicament.CodeSpecialiteGlobalReferent <> "" And Medicament.CodeSpecialiteGlobalReferent <> RsClasseProduit.Fields("f0").Value Then
5500:
                                StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeSpecialiteGlobalReferent: " & Medicament.CodeSpecialiteGlobalReferent & " déja initialisé dans uv avec valeur différente")
                            End If
                            Medicament.CodeSpecialiteGlobalReferent = RsClasseProduit.Fields("f0").Value
                            Medicament.LibelleMedReferent = RsClasseProduit.Fields("fs").Value
                        Else
                            If Medicament.CodeSpecialiteGlobalReferent <> "" Then
515555:                         StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeSpecialiteGlobalReferent: " & Medicament.CodeSpecialiteGlobalReferent & " déja initialisé dans uv avec valeur différente")

                            End If
                            ' With a group but no referent found, both referent fields are
                            ' cleared, so the SMR lookup below searches an empty code.
                            Medicament.CodeSpecialiteGlobalReferent = ""
                            Medicament.LibelleMedReferent = ""

                        End If
                        RsClasseProduit.Close()
                        RsClasseProduit = Nothing
                    Else
                        If Medicament.CodeGroupeGenerique <> "" Then
5520:
                            StopDev("MajSpecialiteMedicament: +" & Medicament.LibelleMed & " - CodeGroupeGenerique: " & Medicament.CodeGroupeGenerique & " déja initialisé dans uv avec valeur différente")

                        End If


                        Medicament.CodeGroupeGenerique = ""
                        Medicament.LibelleGroupeGenerique = ""
                        Medicament.NumRelationGenerique = 0
                        Medicament.LibelleRelationGenerique = ""
                        Medicament.CommentaireEquivalenceGenerique = ""
                        Medicament.CommentaireParticipationGenerique = ""
                        Medicament.DateMajGenerique = ""
                        ' Without a generic group, every generic field is cleared and the
                        ' speciality becomes its own referent, so the SMR below is read for the
                        ' speciality itself.
                        Medicament.CodeSpecialiteGlobalReferent = Medicament.CodeSpecialiteGlobal
                        Medicament.LibelleMedReferent = ""

                    End If


5600:

                    ' Recupere SMR
                    '-----------
                    Dim sql As String = " FROM  ( t3c"
                    sql = sql & " inner JOIN t3e ON ( t3c.f3 = t3e.f0 ) )"
                    ' The SMR rows are read for CodeSpecialiteGlobalReferent, which the generic
                    ' step just set, and joined to t3e for the level label.
                    RsClasseProduit = SqlSelect(db_med, sql, "t3c.f1 = '" & Replace(Medicament.CodeSpecialiteGlobalReferent, "'", "''") & "'")

                    If RsClasseProduit.RecordCount > 0 Then
                        ReDim Medicament.Smr(RsClasseProduit.RecordCount - 1)
                    Else
                        ' With no row, one default entry is kept. Its FlgValide stays False, since
                        ' only the rows filled in the loop set it True, which tells callers the
                        ' slot is empty.
                        ReDim Medicament.Smr(0)
                    End If

                    For iSmr = 0 To RsClasseProduit.RecordCount - 1
                        With Medicament.Smr(iSmr)
                            .FlgValide = True
                            .NumSmr = RsClasseProduit.Fields("t3c.f0").Value
                            'UPGRADE_WARNING: Aucun remplacement de '=' par 'Is' n'a pu être effectué car les opérandes correspondants ne sont pas des objets. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="367764E5-F3F3-4A0B-BD21-0D2E2AFACEDD"'
                            If RsClasseProduit.Fields("t3c.f2").Value = "S" Then
                                .Indication = "SMR"
                                'UPGRADE_WARNING: Aucun remplacement de '=' par 'Is' n'a pu être effectué car les opérandes correspondants ne sont pas des objets. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="367764E5-F3F3-4A0B-BD21-0D2E2AFACEDD"'
                            ElseIf RsClasseProduit.Fields("t3c.f2").Value = "A" Then
                                .Indication = "ASMR"
                            Else
                                ' Any t3c.f2 value other than "S" or "A" gives the placeholder
                                ' indication "?????".
                                .Indication = "?????"
                            End If
                            .niveau = RsClasseProduit.Fields("t3e.f1").Value
                            .LibelleNiveau = RsClasseProduit.Fields("t3e.f2").Value
                            .IndicationHas = DeCompresseChaine(RsClasseProduit.Fields("f4").Value)

                            ' supprime retour a la ligne dans la chaine resolution
                            If Len(.IndicationHas) > 1 Then
                                ' A trailing CrLf is removed from the expanded text. Here a value
                                ' that is exactly CrLf becomes empty, because the test only
                                ' requires more than one character.
                                If Right(.IndicationHas, 2) = CrLf Then
                                    .IndicationHas = Left(.IndicationHas, Len(.IndicationHas) - 2)
                                End If
                            End If
                            .DateSmr = RsClasseProduit.Fields("f5").Value
                            .Url = CStr(RsClasseProduit.Fields("f6").Value)
                            ' CShort fails on a null or non-numeric f7, which sends control to the
                            ' error handler when it is active.
                            .Etat = CShort(RsClasseProduit.Fields("f7").Value)
                            .Note = RemplaceNull(RsClasseProduit.Fields("f8").Value, "")
                            RsClasseProduit.MoveNext()
                        End With
                    Next
                    RsClasseProduit.Close()
                    RsClasseProduit = Nothing

                    Medicament.Qualificatifs = CShort(RemplaceNull(RsSpec.Fields("f9").Value, 0))

                    'transforme f9 de t4B en texte.
                    Medicament.LibelleQualificatifs = ""
                    ' Each bit of f9 appends one fixed label followed by three spaces. Example: 5
                    ' sets bits 1 and 4 and gives "Réservé aux adultes   Déconseillé aux
                    ' nourissons   ".
                    If (Medicament.Qualificatifs And 1) <> 0 Then Medicament.LibelleQualificatifs = Medicament.LibelleQualificatifs & "Réservé aux adultes   "
                    If (Medicament.Qualificatifs And 2) <> 0 Then Medicament.LibelleQualificatifs = Medicament.LibelleQualificatifs & "Déconseillé aux jeunes enfants   "
                    If (Medicament.Qualificatifs And 4) <> 0 Then Medicament.LibelleQualificatifs = Medicament.LibelleQualificatifs & "Déconseillé aux nourissons   "
                    If (Medicament.Qualificatifs And 8) <> 0 Then Medicament.LibelleQualificatifs = Medicament.LibelleQualificatifs & "Déconseillé aux nouveaux-nés   "
                    '---------------------------



                    'Calcul les substances avec le libellé substance
                    '************************************************
                    For IndiceSpec = 0 To Medicament.NbProduit - 1
                        With Medicament.produit(IndiceSpec)

                            ' Val gives 0 for a code that is not numeric, so such products, and
                            ' code "0", get no sections computed and keep their previous
                            ' NbSection.
                            If Val(.CodeProduit) > 0 Then
                                .NbSection = 0
                                RsSpecInter = rRechercheSubstancesDansProduit(.CodeProduit)

                                For IndiceProduit = 0 To RsSpecInter.RecordCount - 1
                                    ' A new section starts at the first row or whenever t07.f1
                                    ' differs from the code of the last section, so grouping
                                    ' follows the row order. Example: rows with codes A, A, B, A
                                    ' give sections A with 2 substances, B with 1 and A with 1.
                                    FlgCalcul = .NbSection = 0

                                    If FlgCalcul = False Then
                                        FlgCalcul = .Section(.NbSection - 1).CodeSection <> RsSpecInter.Fields("t07.f1").Value
                                    End If

                                    If FlgCalcul = True Then


                                        'creation section
                                        ReDim Preserve .Section(.NbSection)
                                        With .Section(.NbSection)
                                            .NbSubstance = 0
                                            .CodeSection = RsSpecInter.Fields("t07.f1").Value
                                            .CodeLibelleSection = RsSpecInter.Fields("t08.f2").Value

                                            .LibelleSection = DeCompresseChaine(RsSpecInter.Fields("t1c.f1").Value)
                                            .FlgUniteprise = RsSpecInter.Fields("t08.f3").Value
                                            .FlgQuantite = RsSpecInter.Fields("t08.f4").Value

                                            ' Quantity and its unit are read only when FlgQuantite
                                            ' is set; otherwise these section fields keep their
                                            ' defaults.
                                            If .FlgQuantite Then
                                                .Quantite = RemplaceNull(RsSpecInter.Fields("t08.f5").Value, 0)
                                                .NumUniteQuantite = RemplaceNull(RsSpecInter.Fields("t08.f6").Value, 0)
                                                .UniteQuantite = LectureUniteParNum(.NumUniteQuantite)
                                            End If

                                            .QuantiteSpecifique = RemplaceNull(RsSpecInter.Fields("f7").Value, 0)
                                            .NumUniteQuantiteSpecifique = RemplaceNull(RsSpecInter.Fields("t08.f8").Value, 0)
                                            .UniteQuantiteSpecifique = LectureUniteParNum(.NumUniteQuantiteSpecifique)
                                            .ValeurCalorique = RemplaceNull(RsSpecInter.Fields("f9").Value, 0)
                                            .numUniteValeurCalorique = RemplaceNull(RsSpecInter.Fields("fA").Value, 0)
                                            .UniteValeurCalorique = LectureUniteParNum(.numUniteValeurCalorique)
                                            .CodeNature = RsSpecInter.Fields("t08.fB").Value
                                        End With
                                        .NbSection = .NbSection + 1

                                    End If
5590:
                                    'creation substance
                                    With .Section(.NbSection - 1)
                                        ' Each row adds one substance to the section created or
                                        ' matched just above, which is always the last one in the
                                        ' array.
                                        ReDim Preserve .substance(.NbSubstance)
                                        With .substance(.NbSubstance)
                                            .CodeSubstance = RsSpecInter.Fields("t07.f2").Value
                                            .QuantiteSubstance = RemplaceNull(RsSpecInter.Fields("t07.f4").Value, 0)
                                            .NumUniteQuantiteSubstance = RemplaceNull(RsSpecInter.Fields("t07.f5").Value, 0)
                                            .UniteQuantiteSubstance = LectureUniteParNum(.NumUniteQuantiteSubstance)
                                            .LibelleSubstance = RsSpecInter.Fields("t27.f2").Value
                                        End With
                                        .NbSubstance = .NbSubstance + 1

                                    End With
                                    RsSpecInter.MoveNext()
5592:
                                Next
                                RsSpecInter.Close()
                                RsSpecInter = Nothing
                            End If
                        End With

                        ' For a DCI speciality only the first product's sections are built; the
                        ' other products are left unprocessed.
                        If Medicament.FlgSpecialiteDCI = True Then Exit For     ' pour la specialité DCI les substances actives sont prises en compte une fois pour tous les products
                    Next

                End If

            End If

            ' When RsSpecDCI is the very RsSpec object, it is closed once; two separate recordsets
            ' are each closed when set.
            If RsSpec Is RsSpecDCI Then
                RsSpecDCI.Close()
            Else
                If Not RsSpec Is Nothing Then
                    RsSpec.Close()
                End If
                If Not RsSpecDCI Is Nothing Then
                    RsSpecDCI.Close()
                End If
            End If

            ' All values queued with SqlAjout in this call are written in a single update of the
            ' t4b row, and only when at least one of them changed.
            If FlgMajRechercheRecord Then
5950:
                SqlUpdate(db_med, "t4b", "t4b.f0 = '" & Replace(Medicament.CodeSpecialiteGlobal, "'", "''") & "'")
            End If

        ElseIf Len(Medicament.CodeSpecialiteGlobal) <> 1 And Medicament.CodeSpecialiteGlobal <> "000000" Then

            'le code est manifestement faux
            '-----------------------------
            StopDev("Erreur MajSpecialiteDansMedicament: " & Medicament.CodeSpecialiteGlobal)
            ' A rejected code leaves before FlgMedEnVersion8 is set, with the return value still
            ' False.
            Exit Function

        End If

        ' Reached both after a full lookup and by length-1 or "000000" codes, which skip the
        ' lookup entirely.
        Medicament.FlgMedEnVersion8 = True
        MajSpecialiteDansMedicament = True
        Exit Function

Erreur:
        ' The trap reports the error number and description. The return value stays False, since
        ' the success assignment was never reached.
        StopDev("Erreur MajSpecialiteDansMedicament: " & Err.Number & "   " & Err.Description)

    End Function
End Class
