' Decodes one serialized prescription line into a TypeMedicament record for a patient. It returns
' True on success, or False with a reset record when an exception occurs. The leading field
' selects the layout (0, 1 or 2). Layouts 1 and 2 then carry a norm version that chooses between a
' rich nested record and a short identification record, which is filled from the Vidal interface
' when that library is available. After the Select, every path goes through the same steps:
' renumbering of old-norm codes, a CIP13 lookup, weekly posology initialisation and Uv/specialty
' updates. When FlgControleDecomp is set, the record is re-encoded with CompMedicament and
' compared with the input. Option Compare Text makes the string tests on the version field ignore
' case.
Option Compare Text

Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports Teleservices.fonctionsCommunes

Partial Module BBasFrmOrdonnance
    '    Decompression d'un medicament d'ordonnance
    Function DecompMedicament(ByRef sMedicament As String, ByRef Medicament As TypeMedicament, ByRef patient As BasCommun.TypePatient) As Boolean
        ' Stays False until every step inside the Try has run, so an exception anywhere yields
        ' False.
        Dim CoderesultCompMedicament As Boolean
        Dim i As Short
        Dim sOrd As String
        Dim sMed As String
        Dim sPosologie As String

        Dim sTemp As String
        Dim versionNormeStr As String
        CoderesultCompMedicament = False

        '-- Initialisation du medicament
        Medicament = RazMedicament()

        ' Any exception from parsing, type conversion or a lookup reaches the Catch at the end,
        ' which resets the record.
        Try

            '-- Type d'ordonnance
            '    1 - Type d'ordo 0: presriptMedicament
            '    "1" -Numero de la prescripition
            '    "Nom de Medicament" - Nom de medicament
            '    "numero du medicament" - num de medicament
            '    "posologie" -  posologie

            '    2- Type d'ordo 1:  prescriptAutreMedicament
            '    "3" -Numero de la prescripition
            '    "Nom de Medicament" - Nom de medicament
            '    "numero du medicament" - num de medicament


            sMed = sMedicament


            '-- Lecture du Type d'Ordonnance
            Dim TypeOrd As Short
            ' Fields are read front to back from sMed, a working copy, so sMedicament keeps the
            ' full text for the control comparison at the end. Every Extr, ExtrNum and ExtrBool
            ' call, including those whose result is discarded, must stay in the order the fields
            ' were written, or every later field shifts.
            TypeOrd = ExtrNum(sMed)

            ' 0 is a plain prescription. 1 and 2 are versioned layouts; 2 adds chronic, CIP13,
            ' reinforced-surveillance, base and narcotic fields, a k table and an optional
            ' trailer.
            Select Case TypeOrd

                'Prescription de medicament

                Case 0

                    '-- Init du flag de validite de la decompression du med
                    Medicament.FlgValide = False

                    '-- Lecture du num de medicament
                    Medicament.NumMed = ExtrNum(sMed)

                    '-- Transfert du  medicament vers la base memoire
                    Medicament = TransfertMedicamentBaseMemoire(Medicament.NumMed, patient, 0)

                    '-- Decomp de la posologie
                    sPosologie = Extr(sMed)
                    ' In this layout the posology follows the medication number directly, and the
                    ' two reads below skip fields this layout does not keep.
                    DecompPosologie(sPosologie, Medicament.Posologie)

                    '-- Lecture du top du medicament
                    Extr(sMed)

                    '-- Lecture du code medicament dans la base
                    Extr(sMed)

                    '-- Marquage du medicament comme etant decompresse
                    Medicament.FlgValide = True

                Case 1

                    '-- Lecture du flag de version de la norme pour  la decompression du medicament - code prestation 1
                    versionNormeStr = Trim(Extr(sMed))
                    ' Worked cases: "8" gives version 8 and the version-8 layout. "1" or "0" give
                    ' version 1 with the short layout. "-1" gives version 1 but the version-8
                    ' layout. Non-numeric "vrai" or "true", in any case, also select the version-8
                    ' layout with version 1, and any other text selects the short layout.
                    If IsNumeric(versionNormeStr) Then
                        If CDbl(versionNormeStr) > 1 Then
                            Medicament.FlgMedEnVersion8 = True
                            Medicament.numVersionNorme = CInt(versionNormeStr) 'version 8
                        Else
                            Medicament.numVersionNorme = 1
                            If versionNormeStr = "-1" Then
                                Medicament.FlgMedEnVersion8 = True
                            Else
                                Medicament.FlgMedEnVersion8 = False
                            End If
                        End If
                    Else
                        Medicament.numVersionNorme = 1
                        If versionNormeStr.ToLower = "vrai" Or versionNormeStr.ToLower = "true" Or versionNormeStr = "-1" Then
                            Medicament.FlgMedEnVersion8 = True
                        Else
                            Medicament.FlgMedEnVersion8 = False
                        End If

                    End If


                    '  version 2 permet la compatiblité ascendante
                    Medicament.Posologie.NumVersionNorme = Medicament.numVersionNorme
                    ' The posology already holds the norm version, copied just above, before
                    ' DecompPosologie runs further down. In the version-8 layout, identification,
                    ' presentation and therapeutic data form one nested field that is taken whole
                    ' into sOrd and consumed field by field.
                    If Medicament.FlgMedEnVersion8 Then

                        '-- Ordo en version 8
                        sOrd = Extr(sMed)

                        '-- Lecture des données d'identification du médicament
                        Medicament.NumMed = ExtrNum(sOrd)
                        Medicament.TypeBase = ExtrNum(sOrd)
                        Medicament.LibellePublicMed = Extr(sOrd)

                        '-- Lecture des données de présentation du médicament
                        Medicament.NumUv = ExtrNum(sOrd)
                        Medicament.CodeRegroupement = Extr(sOrd)
                        Medicament.LibelleUv = Extr(sOrd)
                        Medicament.prix = ExtrNum(sOrd)
                        Medicament.NbUcdParUv = ExtrNum(sOrd)
                        Medicament.PrixUcdUv = ExtrNum(sOrd)
                        Medicament.CodeSpecialiteGlobal = Extr(sOrd)
                        Medicament.LibellePublicSpecialite = Extr(sOrd)
                        Medicament.CodeClasseATC = Extr(sOrd)


                        '-- Lecture des données thérapeutiques du médicament
                        commonDecompMedicament(Medicament)
                        ' commonDecompMedicament, called just above, takes nothing from sOrd, so
                        ' LibelleClasseATC is still the field that follows CodeClasseATC.
                        Medicament.LibelleClasseATC = Extr(sOrd)


                        Medicament.FlgPsychotrope = ExtrBool(sOrd)
                        Medicament.FlgDopant = ExtrBool(sOrd)
                        Medicament.FlgPasDonneeTherapeutique = ExtrBool(sOrd)
                        Medicament.NumVigilance = ExtrNum(sOrd)
                        Medicament.LibelleVigilance = Extr(sOrd)
                        Medicament.CommentaireVigilance = Extr(sOrd)
                        Medicament.PrixUcdSpecialite = ExtrNum(sOrd)
                        Medicament.NbUnitePrise = ExtrNum(sOrd)
                        Medicament.PrixRmbt = ExtrNum(sOrd)
                        Medicament.LibelleRegimePrix = Extr(sOrd)
                        Medicament.LibelleModeRmbt = Extr(sOrd)
                        ' Discarded field; dropping this read would shift LibelleDci and every
                        ' field after it by one.
                        Extr(sOrd)

                        '-- lecture du libellé de la DCI, du dosage
                        Medicament.LibelleDci = Extr(sOrd)
                        Medicament.LibelleDosage = Extr(sOrd)
                        Medicament.FlgPrescriptionRestreinte = ExtrBool(sOrd)

                        Medicament.LibellePrescriptionRestreinte = Extr(sOrd)
                        Medicament.NbBoiteCalcule = ExtrNum(sOrd)
                        Medicament.PrixPosologie = ExtrNum(sOrd)
                        Medicament.PrixRmbtPosologie = ExtrNum(sOrd)

                        Medicament.DateMaj = Extr(sOrd)
                        ' Another discarded field that keeps FlgSpecialiteDCI and LibelleMed in
                        ' position.
                        Extr(sOrd)

                        Medicament.FlgSpecialiteDCI = ExtrBool(sOrd)
                        Medicament.LibelleMed = Extr(sOrd)

                        '-- Decomp de la posologie
                        DecompPosologie(Extr(sMed), Medicament.Posologie)

                        ' Back on sMed: after the posology come the form number and then one field
                        ' per table. Each DeCompTableau call unpacks its field into the count and
                        ' the array passed with it.
                        Medicament.NumForme = ExtrNum(sMed)
                        sTemp = Extr(sMed)
                        DeCompTableauClasse(sTemp, Medicament.NbSubstanceActive, Medicament.SubstanceActive)
                        sTemp = Extr(sMed)
                        DeCompTableauClasse(sTemp, Medicament.NbClasseInteractions, Medicament.ClasseInteraction)
                        sTemp = Extr(sMed)

                        DeCompTableauClasse(sTemp, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed)
                        sTemp = Extr(sMed)

                        DeCompTableauUnite(sTemp, Medicament.NbUniteQuantite, Medicament.UniteQuantite)


                        sTemp = Extr(sMed)
                        DeCompTableauPosologieSemp(sTemp, Medicament.NbPosologieSemp, Medicament.PosologieSemp)

                        sTemp = Extr(sMed)
                        DeCompTableauVoie(sTemp, Medicament.NbVoie, Medicament.Voie)

                        sTemp = Extr(sMed)
                        DeCompTableauProduit(sTemp, Medicament.NbProduit, Medicament.produit)


                        sTemp = Extr(sMed)
                        DeCompTableauClasse(sTemp, Medicament.NbExcipient, Medicament.Excipient)

                        sTemp = Extr(sMed)
                        ' DecompUnite fills a single unit rather than a table.
                        DecompUnite(sTemp, Medicament.UnitePrise)

                        sTemp = Extr(sMed)
                        DeCompTableauClasse(sTemp, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)

                        sTemp = Extr(sMed)
                        ' Last field of the layout-1 version-8 record; layout 2 ends with a k
                        ' table in this position instead.
                        DeCompTableauUnite(sTemp, Medicament.NbUniteQuantiteAutre, Medicament.UniteQuantiteAutre)

                    Else
                        '-- Décompression de la version 1
                        '-- Décompression des données d'identification du médicament

                        sTemp = Extr(sMed)

                        Medicament.NumMed = ExtrNum(sTemp)
                        Medicament.TypeBase = ExtrNum(sTemp)
                        Medicament.LibellePublicMed = Extr(sTemp)


                        ' In the short layout only the number, base type and public label travel
                        ' in the string. With the Vidal library the rest of the record is filled
                        ' from NumMed; without it, only these three fields and the posology are
                        ' set.
                        If vidal.VidalLibrary Then
                            vidal.interface_vidal_old.remplirInfosMedDeNumMed(Medicament, Medicament.NumMed)
                        End If

                        'extraction posologie pour le cas du médicamnet non vidal mais gardé pour la décompression de posologie
                        '-- Décomp de la posologie
                        DecompPosologie(Extr(sMed), Medicament.Posologie)


                    End If

                Case 2

                    ' Same version parsing as layout 1, with the same outcomes.
                    versionNormeStr = Trim(Extr(sMed))
                    If IsNumeric(versionNormeStr) Then
                        If CDbl(versionNormeStr) > 1 Then
                            Medicament.FlgMedEnVersion8 = True
                            Medicament.numVersionNorme = CInt(versionNormeStr) 'version 8
                        Else
                            Medicament.numVersionNorme = 1
                            If versionNormeStr = "-1" Then
                                Medicament.FlgMedEnVersion8 = True
                            Else
                                Medicament.FlgMedEnVersion8 = False
                            End If
                        End If
                    Else
                        Medicament.numVersionNorme = 1
                        If versionNormeStr.ToLower = "vrai" Or versionNormeStr.ToLower = "true" Or versionNormeStr = "-1" Then
                            Medicament.FlgMedEnVersion8 = True
                        Else
                            Medicament.FlgMedEnVersion8 = False
                        End If

                    End If


                    'version 2 permet la comptiblité ascendante
                    Medicament.Posologie.NumVersionNorme = Medicament.numVersionNorme
                    ' Same nested sOrd layout as layout 1 up to LibelleMed, followed by five
                    ' fields that exist only in layout 2.
                    If Medicament.FlgMedEnVersion8 Then
                        '-- Ordo en version 8
                        '  version 3  avec le type particulier
                        sOrd = Extr(sMed)

                        '-- Lecture des données d'identification du médicament
                        Medicament.NumMed = ExtrNum(sOrd)
                        Medicament.TypeBase = ExtrNum(sOrd)

                        Medicament.LibellePublicMed = Extr(sOrd)

                        '-- Lecture des données de présentation du médicament
                        Medicament.NumUv = ExtrNum(sOrd)
                        Medicament.CodeRegroupement = Extr(sOrd)
                        Medicament.LibelleUv = Extr(sOrd)

                        Medicament.prix = ExtrNum(sOrd)
                        Medicament.NbUcdParUv = ExtrNum(sOrd)
                        Medicament.PrixUcdUv = ExtrNum(sOrd)

                        Medicament.CodeSpecialiteGlobal = Extr(sOrd)
                        Medicament.LibellePublicSpecialite = Extr(sOrd)
                        Medicament.CodeClasseATC = Extr(sOrd)

                        '-- Lecture des données thérapeutiques du médicament
                        commonDecompMedicament(Medicament)
                        Medicament.LibelleClasseATC = Extr(sOrd)


                        Medicament.FlgPsychotrope = ExtrBool(sOrd)
                        Medicament.FlgDopant = ExtrBool(sOrd)
                        Medicament.FlgPasDonneeTherapeutique = ExtrBool(sOrd)

                        Medicament.NumVigilance = ExtrNum(sOrd)
                        Medicament.LibelleVigilance = Extr(sOrd)
                        Medicament.CommentaireVigilance = Extr(sOrd)

                        Medicament.PrixUcdSpecialite = ExtrNum(sOrd)
                        Medicament.NbUnitePrise = ExtrNum(sOrd)
                        Medicament.PrixRmbt = ExtrNum(sOrd)

                        Medicament.LibelleRegimePrix = Extr(sOrd)
                        Medicament.LibelleModeRmbt = Extr(sOrd)

                        Extr(sOrd)
                        '-- lecture du libellé de la DCI, du dosage
                        Medicament.LibelleDci = Extr(sOrd)
                        Medicament.LibelleDosage = Extr(sOrd)
                        Medicament.FlgPrescriptionRestreinte = ExtrBool(sOrd)

                        Medicament.LibellePrescriptionRestreinte = Extr(sOrd)

                        Medicament.NbBoiteCalcule = ExtrNum(sOrd)
                        Medicament.PrixPosologie = ExtrNum(sOrd)
                        Medicament.PrixRmbtPosologie = ExtrNum(sOrd)

                        Medicament.DateMaj = Extr(sOrd)
                        Extr(sOrd)

                        Medicament.FlgSpecialiteDCI = ExtrBool(sOrd)
                        Medicament.LibelleMed = Extr(sOrd)


                        Medicament.FlgcChronique = ExtrBool(sOrd)

                        ' CIPACL13 feeds the CIP13 lookup that runs after the Select.
                        Medicament.CIPACL13 = Extr(sOrd)

                        Medicament.FlgSurveillanceRenforcee = ExtrBool(sOrd)

                        Medicament.BaseMed = Extr(sOrd)

                        Medicament.FlgStupefiant = ExtrBool(sOrd)

                        '-- Decomp de la posologie
                        DecompPosologie(Extr(sMed), Medicament.Posologie)

                        ' Layout 1 reads NumForme in this position; here the field is discarded,
                        ' so this layout does not set NumForme.
                        Extr(sMed)

                        sTemp = Extr(sMed)
                        DeCompTableauClasse(sTemp, Medicament.NbSubstanceActive, Medicament.SubstanceActive)
                        sTemp = Extr(sMed)
                        DeCompTableauClasse(sTemp, Medicament.NbClasseInteractions, Medicament.ClasseInteraction)
                        sTemp = Extr(sMed)

                        DeCompTableauClasse(sTemp, Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed)
                        sTemp = Extr(sMed)

                        DeCompTableauUnite(sTemp, Medicament.NbUniteQuantite, Medicament.UniteQuantite)


                        sTemp = Extr(sMed)
                        DeCompTableauPosologieSemp(sTemp, Medicament.NbPosologieSemp, Medicament.PosologieSemp)

                        sTemp = Extr(sMed)
                        DeCompTableauVoie(sTemp, Medicament.NbVoie, Medicament.Voie)

                        sTemp = Extr(sMed)
                        DeCompTableauProduit(sTemp, Medicament.NbProduit, Medicament.produit)


                        sTemp = Extr(sMed)
                        DeCompTableauClasse(sTemp, Medicament.NbExcipient, Medicament.Excipient)

                        sTemp = Extr(sMed)
                        DecompUnite(sTemp, Medicament.UnitePrise)

                        sTemp = Extr(sMed)
                        DeCompTableauClasse(sTemp, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)
                        sTemp = Extr(sMed)
                        ' The k table takes the place of the UniteQuantiteAutre table read by
                        ' layout 1.
                        DeCompTableauK(sTemp, Medicament.Nbk, Medicament.k)

                        ' Defaults are set before the optional trailer. A string that ends here,
                        ' or a trailer that fails to convert, still leaves a normal, unlinked
                        ' medication with empty codes.
                        Medicament.TypeMedicamentSpecial = eTypeMedicamentSpecial.Normal
                        Medicament.CodeRef13 = ""
                        Medicament.CodeMedicabase = ""
                        Medicament.FlgLie = False
                        Medicament.FlgSuivant = False

                        ' The empty Catch keeps a failure local: fields assigned before the
                        ' failure remain, the rest keep their defaults, and the outer Catch is not
                        ' reached. FlgLie and FlgSuivant are converted from text to Boolean, so
                        ' text that is not a Boolean value throws here.
                        Try
                            Medicament.TypeMedicamentSpecial = ExtrNum(sMed)
                            Medicament.CodeRef13 = Extr(sMed)
                            Medicament.CodeMedicabase = Extr(sMed)
                            Medicament.FlgLie = Extr(sMed)
                            Medicament.FlgSuivant = Extr(sMed)
                        Catch ex As Exception

                        End Try

                        ' Computed from the fully decoded record, trailer included.
                        Medicament.codeMedicamentVirtuel = vidal.interface_vidal.getCodeMedicamentVirtuel(Medicament)
                    Else
                        '-- Décompression de la version précendente
                        '-- Décompression des données d'identification du médicament

                        sTemp = Extr(sMed)

                        Medicament.NumMed = ExtrNum(sTemp)
                        Medicament.TypeBase = ExtrNum(sTemp)

                        Medicament.LibellePublicMed = Extr(sTemp)


                        ' Same short-layout handling as layout 1: the Vidal library fills the
                        ' record from NumMed when available.
                        If vidal.VidalLibrary Then
                            vidal.interface_vidal_old.remplirInfosMedDeNumMed(Medicament, Medicament.NumMed)
                        End If

                        'extraction posologie pour le cas du médicamnet non vidal mais gardé pour la décompression de posologie
                        '-- Décomp de la posologie
                        DecompPosologie(Extr(sMed), Medicament.Posologie)


                    End If

                Case Else
                    sTemp = ""
                    ' For an unknown type, StopDev is called with an empty string. Decoding then
                    ' continues with the record as RazMedicament left it, so the post-processing
                    ' below still runs.
                    StopDev(sTemp)
            End Select

            ' Old-norm renumbering applies to a type-0 base number strictly between 1000000 and
            ' 2000000. Example: 1234567 looks up num_forme for 123456, because integer division by
            ' 10 drops the last digit. It then becomes 51234567 by prefixing "5", and the norm is
            ' raised to 2.
            If Medicament.numVersionNorme < 2 Then
                If Medicament.NumMed > 1000000 And Medicament.NumMed < 2000000 And (Medicament.TypeBase = 0) Then
                    ' The shared database is opened only when this renumbering needs it and it is
                    ' not yet open.
                    If IsNothing_Renamed(BasCommun.db_com) Then
                        OuvertureBase(BasCommun.db_com, BasCommun.NomCompletBaseCom, False, False, False, "")
                    End If
                    Medicament.NumForme = SelChampAvecNum(BasCommun.db_com, "med_bis_base", "num_forme", Medicament.NumMed \ 10, True, False)
                    Medicament.NumMed = "5" & CStr(Medicament.NumMed)
                    Medicament.numVersionNorme = 2

                End If
            End If
            ' A 13-character CIPACL13 can override the number. A positive product number from the
            ' CIP13 lookup replaces NumMed and sets the version-8 flag, and the norm is raised to
            ' 2 only when the Vidal library is available. A result of zero or less leaves the
            ' record as decoded.
            If Medicament.CIPACL13 IsNot Nothing Then
                If Medicament.CIPACL13.Length = 13 Then
                    Dim numProduit As Integer = vidal.interface_vidal.getNumProduitParCIP13(Medicament.CIPACL13)
                    Dim libMed As String = vidal.interface_vidal.getLibelleMedicamentDeCIP(Medicament.CIPACL13)
                    If numProduit > 0 Then
                        Medicament.FlgMedEnVersion8 = True
                        Medicament.NumMed = CStr(numProduit)
                        If vidal.VidalLibrary Then
                            Medicament.numVersionNorme = 2
                        End If
                    End If
                End If
            End If

            ' With NbPosologieSemp at 0 the upper bound is -1 and the body never runs; otherwise
            ' each weekly posology is initialised against the decoded medication.
            For i = 0 To CShort(Medicament.NbPosologieSemp - 1)
                InitPosologieSemp(Medicament.PosologieSemp(i), Medicament)
            Next i

            ' MajMedicament runs only when the Uv update returns True and then the specialty
            ' update also returns True. The specialty update is skipped if the Uv update fails.
            If vidal.interface_vidal.MajUvDansMedicament(Medicament, 6) Then
                If vidal.interface_vidal.MajSpecialiteDansMedicament(Medicament, 6) Then
                    MajMedicament(Medicament, patient)
                End If
            End If

            ' Set only after every step above has finished without throwing.
            CoderesultCompMedicament = True

            If FlgControleDecomp Then
                ' In control mode the record is re-encoded with the first character of the input
                ' and compared with the original text, and the result of stopdevDifferenceString
                ' becomes the return value in place of True.
                CoderesultCompMedicament = stopdevDifferenceString(sMedicament, CompMedicament(Medicament, Left(sMedicament, 1)))
            End If

        Catch ex As Exception
            ' A partially decoded record is never returned: on any exception the record is reset
            ' and False is returned.
            CoderesultCompMedicament = False
            Medicament = RazMedicament()
        End Try
        Return CoderesultCompMedicament
    End Function
End Module
