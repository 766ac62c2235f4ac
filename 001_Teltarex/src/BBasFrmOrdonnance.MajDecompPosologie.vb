' Recomputes a posology's derived totals and label from its posos, spells out digits as French
' words in narcotic labels, and fits a medication's units and route when it moves to a new
' posology. It also decodes units, posos, prises, classes and arrays of them from text records. In
' every record the first character is the separator, a version number comes next, and nested
' records travel as single fields that are decoded recursively. Each decoder resets its target
' first and branches on the version. When FlgControleDecomp is set, it re-encodes the result with
' the matching Comp function using the record's first character and compares that with the input.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports Teleservices.fonctionsCommunes
Imports ZenveLio

Partial Module BBasFrmOrdonnance
    ''' <summary>
    ''' Rebuilds the summary fields of a posology from its 1 to 3 posos: validity, HAS
    ''' compatibility, total quantity, total days and the combined label. Each poso is first
    ''' refreshed by MajPoso, so callers only need to change raw fields before calling.
    ''' </summary>
    Public Sub MajPosologie(ByRef Posologie As TypePosologie)
        ' A loaded e-prescription is left exactly as loaded; none of the derived fields are
        ' recomputed.
        If OrdonnanceEnCours.ePrescriptionChargee Then Exit Sub
        Dim i As Short
        ' A count outside 1..3 is treated as corrupt and replaced by a single blank poso, so the
        ' loop below always has something to read.
        If Posologie.NbPoso <= 0 Or Posologie.NbPoso > 3 Then
            StopDev("")
            Posologie.NbPoso = 1
            Posologie.poso = New TypePoso(0) {}
            Posologie.poso(0) = RazPoso()
        End If
        ' The accumulators are cleared before the loop because the loop only adds to or ANDs into
        ' them.
        Posologie.LibellePosologie = ""
        Posologie.QuantiteTotalPosologie = 0
        Posologie.DureeEnJours = 0
        ' Both flags start true only when a route is set, and each poso can only turn them false.
        Posologie.FlgPosologieCompatibleHas = Posologie.NuumVoie <> 0
        Posologie.FlgValide = (Posologie.NbPoso > 0 And Posologie.NuumVoie <> 0)


        ' Resizes the array to exactly NbPoso so that later code using the array length agrees
        ' with the count.
        ReDim Preserve Posologie.poso(Posologie.NbPoso - 1)
        For i = 0 To Posologie.NbPoso - 1
            MajPoso(Posologie.poso(i))
            ' For narcotics, digits in each poso label are spelled out in words, with their gender
            ' taken from the unit of the first prise of the first poso.
            If Posologie.FlgsStupefiant Then
                Posologie.poso(i).LibellePoso = ModificationLibelle(Posologie.poso(i).LibellePoso, Posologie.poso(0).Prise(0).UniteQuantite.feminin)
            End If
            Posologie.FlgValide = Posologie.FlgValide And Posologie.poso(i).FlgValide
            Posologie.QuantiteTotalPosologie = Posologie.QuantiteTotalPosologie + Posologie.poso(i).QuantiteTotalPoso
            Posologie.DureeEnJours = Posologie.DureeEnJours + Posologie.poso(i).Duree.DureePosoEnJours
            ' Labels are joined with " , ", for example "label A , label B"; no separator goes
            ' before the first one.
            If Posologie.LibellePosologie <> "" Then Posologie.LibellePosologie = Posologie.LibellePosologie & " , "
            Posologie.LibellePosologie = Posologie.LibellePosologie & Posologie.poso(i).LibellePoso
            Posologie.FlgPosologieCompatibleHas = Posologie.FlgPosologieCompatibleHas And Posologie.poso(i).FlgPosoCompatibleHas
        Next
        ' The overall duration is refreshed after the per-poso durations, and it only adds a
        ' "Répéter" line to the label; it is not added to DureeEnJours.
        MajDureeDansPoso(Posologie.Duree)
        If Posologie.Duree.LibelleDuree <> "" Then Posologie.LibellePosologie = Posologie.LibellePosologie & vbCrLf & "Répéter " & Posologie.Duree.LibelleDuree
        ' The patient comment is taken from the first poso only.
        Posologie.ComPatient = Posologie.poso(0).ComPatient
        ' The unit is stored only after the loop; the word forms above read their gender from the
        ' same first prise directly.
        Posologie.UniteQuantitePrescription = Posologie.poso(0).Prise(0).UniteQuantite
    End Sub

    ''' <summary>
    ''' Returns the label with fractions and digit runs written out in upper-case French words, with
    ''' the gender of "un/une" set by feminin. A sentinel space is appended so that a number at the
    ''' very end still meets a non-digit and gets converted; it is removed on return.
    ''' </summary>
    Public Function ModificationLibelle(ByRef libelle As String, ByVal feminin As Boolean) As String
        Dim caractereTraite As Integer
        Dim i As Short
        Dim j As Short
        Dim libelleEnCours As String
        Dim libelleTampon As String
        Dim libelleUnite As String = ""
        Dim libelleNombre As String = ""
        Dim Limite1 As Short
        Dim Limite2 As Short
        Dim Modif As String
        libelleTampon = libelle & " "
        Limite1 = 1
        Limite2 = 0
        i = 0
        ' The fractions are turned into words before the digit scan, so their digits are never
        ' converted as separate numbers.
        Modif = "1/4"
        libelleUnite = "UN QUART"
        libelleTampon = BasChaine.RemplaceChaine(libelleTampon, Modif, libelleUnite)
        libelleUnite = "1/2"
        Modif = "UN DEMI"
        libelleTampon = BasChaine.RemplaceChaine(libelleTampon, libelleUnite, Modif)
        Modif = "3/4"
        libelleUnite = "TROIS QUART"
        libelleTampon = BasChaine.RemplaceChaine(libelleTampon, Modif, libelleUnite)
        ' Limite1 is the 1-based cursor, Limite2 is the start of the current digit run (0 when
        ' none is open), and i is the position of its last digit (0 until the run ends).
        Do While Limite1 <= Len(libelleTampon)
            caractereTraite = Asc((Mid(libelleTampon, Limite1, 1)))
            ' Only ASCII 0-9 count as digits, so decimal separators split a number into two runs.
            If caractereTraite >= Asc("0") And caractereTraite <= Asc("9") Then
                If Limite2 = 0 Then
                    Limite2 = Limite1
                End If
            Else
                ' The first non-digit after a run closes the run at the previous character.
                If Limite2 > 0 Then
                    i = Limite1 - 1
                End If
            End If
            If Limite2 > 0 And i > 0 Then
                libelleEnCours = Mid(libelleTampon, Limite2, i - Limite2 + 1)
                ' Digits are read from right to left, and each word is put in front of the words
                ' already built.
                For j = Len(libelleEnCours) To 1 Step -1
                    ' The second digit from the right is the tens digit. For example, 25 gives
                    ' "cinq" and then "vingt", which makes "vingt cinq".
                    If Len(libelleEnCours) - j = 1 Then
                        Select Case Mid(libelleEnCours, j, 1)
                            Case "0"
                                libelleUnite = ""
                            Case "1"
                                libelleUnite = "dix"
                            Case "2"
                                libelleUnite = "vingt"
                            Case "3"
                                libelleUnite = "trente"
                            Case "4"
                                libelleUnite = "quarante"
                            Case "5"
                                libelleUnite = "cinquante"
                            Case "6"
                                libelleUnite = "soixante"
                            Case "7"
                                libelleUnite = "soixante dix"
                            Case "8"
                                libelleUnite = "quatre vingt"
                            Case "9"
                                libelleUnite = "quatre vingt dix"
                        End Select
                    Else
                        ' Every other position gets a unit word; from the fifth digit leftward no
                        ' scale word is added.
                        Select Case Mid(libelleEnCours, j, 1)
                            Case "0"
                                libelleUnite = ""
                            Case "1"
                                libelleUnite = IIf(feminin, "une", "un")
                            Case "2"
                                libelleUnite = "deux"
                            Case "3"
                                libelleUnite = "trois"
                            Case "4"
                                libelleUnite = "quatre"
                            Case "5"
                                libelleUnite = "cinq"
                            Case "6"
                                libelleUnite = "six"
                            Case "7"
                                libelleUnite = "sept"
                            Case "8"
                                libelleUnite = "huit"
                            Case "9"
                                libelleUnite = "neuf"
                        End Select
                        ' The position from the right picks the scale: the 3rd digit gets " cent"
                        ' and the 4th " mille". An empty word (a zero digit) gets no scale.
                        Select Case Len(libelleEnCours) - j + 1
                            Case 1
                            Case 2
                            Case 3
                                If libelleUnite <> "" Then libelleUnite = libelleUnite & " cent"
                            Case 4
                                If libelleUnite <> "" Then libelleUnite = libelleUnite & " mille"
                        End Select

                    End If
                    ' A space is inserted only between two non-empty words, so zeros leave no
                    ' double spaces.
                    If libelleNombre <> "" And libelleUnite <> "" Then _
                        libelleNombre = " " & libelleNombre
                    libelleNombre = libelleUnite & libelleNombre
                Next
                ' Fixes the teens and the "one hundred/thousand" forms. For example, 71 gives
                ' "soixante dix un", which becomes "soixante onze", and 100 gives "un cent", which
                ' becomes "cent". Forms 17 to 19 stay as "dix sept" and so on.
                libelleUnite = "dix " & IIf(feminin, "une", "un")
                Modif = "onze"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, libelleUnite, Modif)
                Modif = "dix une"
                libelleUnite = "onze"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, Modif, libelleUnite)
                libelleUnite = "dix deux"
                Modif = "douze"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, libelleUnite, Modif)
                Modif = "dix trois"
                libelleUnite = "treize"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, Modif, libelleUnite)
                libelleUnite = "dix quatre"
                Modif = "quatorze"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, libelleUnite, Modif)
                Modif = "dix cinq"
                libelleUnite = "quinze"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, Modif, libelleUnite)
                libelleUnite = "dix six"
                Modif = "seize"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, libelleUnite, Modif)
                Modif = "une cent"
                libelleUnite = "cent"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, Modif, libelleUnite)
                Modif = "un cent"
                libelleUnite = "cent"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, Modif, libelleUnite)
                libelleUnite = "un mille"
                Modif = "mille"
                libelleNombre = BasChaine.RemplaceChaine(libelleNombre, libelleUnite, Modif)
                ' The digit run is replaced in place by the upper-cased words; the text before
                ' Limite2 and after i is kept.
                libelleTampon = Mid(libelleTampon, 1, Limite2 - 1) & UCase(libelleNombre) & Mid(libelleTampon, i + 1)
                ' The scan resumes inside the inserted words, which contain no digits, and all run
                ' state is reset for the next number.
                Limite1 = Limite2
                Limite2 = 0
                i = 0
                libelleNombre = ""
            End If
            Limite1 = Limite1 + 1
        Loop
        ' Drops the sentinel space added at the start.
        Return Left(libelleTampon, Len(libelleTampon) - 1)
    End Function


    ''' <summary>
    ''' Prepares Medicament for a new posology and then recomputes Posologie. For standard
    ''' posologies, each prise unit number is remapped to the medication's own unit with a matching
    ''' label, and the route is filled in when it can be deduced from the available routes.
    ''' </summary>
    Public Sub PassageNouvellePosologie(ByRef Posologie As TypePosologie, ByRef Medicament As TypeMedicament)

        Dim NouvMedicament As TypeMedicament
        NouvMedicament = New TypeMedicament()
        NouvMedicament.Initialize()

        NouvMedicament = Medicament

        ' Pour les posologies semp DRA
        ' Traitement de l'unite de prise
        If NouvMedicament.NbPosologieSemp > 0 Then
            ' Walks every prise of every poso in the medication's posology.
            With NouvMedicament.Posologie
                For k As Short = 0 To .NbPoso - 1
                    With .poso(k)

                        For i As Short = 0 To .NbPrise - 1
                            With .Prise(i)

                                ' Matching is done on the unit label and not on its number, so a
                                ' unit from the reference base is turned into the medication's
                                ' equivalent.
                                Dim libelleUnite As String = vidal.interface_vidal.getLibelleUnite(.NumUniteQuantite)
                                Dim j As Short = 0
                                For j = 0 To Medicament.NbUniteQuantite - 1
                                    If CompareUniteQuantite(libelleUnite, Medicament.UniteQuantite(j).libelle, Medicament) Then _
                                        Exit For
                                Next j
                                ' When the search runs past the last slot of the unit array, no
                                ' match was found. The route choice and the write-back to
                                ' Medicament are then skipped, and only MajPosologie runs.
                                If j > UBound(Medicament.UniteQuantite) Then
                                    GoTo MiseAJour
                                End If
                                .NumUniteQuantite = Medicament.UniteQuantite(j).NumUnite
                            End With
                        Next i
                        ' The first poso that has no prise ends the posology: NbPoso is cut to the
                        ' number of posos before it.
                        If .NbPrise = 0 Then
                            NouvMedicament.Posologie.NbPoso = k
                            Exit For
                        End If
                    End With
                Next k
            End With
        End If

        ' A route is only deduced when none is set. A single available route is taken, and an
        ' oral/buccal pair resolves to oral; any other pair leaves it unset.
        If NouvMedicament.Posologie.NuumVoie = 0 Then
            If NouvMedicament.NbVoie = 1 Then
                NouvMedicament.Posologie.NuumVoie = NouvMedicament.Voie(0).NumVoie
            ElseIf NouvMedicament.NbVoie = 2 Then
                ' Under Option Compare Text these label comparisons ignore case.
                If NouvMedicament.Voie(0).LibelleVoie = "orale" And NouvMedicament.Voie(1).LibelleVoie = "buccale" Then
                    NouvMedicament.Posologie.NuumVoie = NouvMedicament.Voie(0).NumVoie
                ElseIf NouvMedicament.Voie(1).LibelleVoie = "orale" And NouvMedicament.Voie(0).LibelleVoie = "buccale" Then
                    NouvMedicament.Posologie.NuumVoie = NouvMedicament.Voie(1).NumVoie
                End If
            End If
        End If

        ' Medicament is replaced by the working value only on the path where every unit matched.
        Medicament = NouvMedicament
MiseAJour:
        ' Reached on both paths, so the passed Posologie is always recomputed.
        MajPosologie(Posologie)
    End Sub


    ''' <summary>
    ''' Encodes a route as version 1 followed by its fields, each ending in sep. For sep "|", route
    ''' number 3, code X and label orale, the result is "|1|3|X|orale|". The leading separator is
    ''' what the decoders read back with Left(s, 1).
    ''' </summary>
    Public Function CompVoie(ByRef Voie As TypeVoie, ByRef sep As String) As String
        CompVoie = sep & 1 & sep ' Num Ver
        CompVoie = CompVoie & CStr(Voie.NumVoie) & sep & Voie.CodeVoie & sep & Voie.LibelleVoie & sep

    End Function

    ''' <summary>
    ''' Same layout for an EPP: a leading sep, version 1, then eight fields, each ending in sep.
    ''' </summary>
    Public Function CompEpp(ByRef Epp As TypeEpp, ByRef sep As String) As String
        CompEpp = sep & 1 & sep ' Num Ver
        CompEpp = CompEpp & CStr(Epp.Type) & sep & Epp.LibelleType & sep & CStr(Epp.BorneInf) & sep & CStr(Epp.BorneSup) & sep
        CompEpp = CompEpp & CStr(Epp.CodeUniteBorne) & sep & Epp.LibelleUniteBorne & sep & Epp.TypeDescripteur & sep & Epp.LibelleTypeDescripteur & sep
    End Function

    ''' <summary>
    ''' Decodes a unit record of version 0 or 1 into unite.
    ''' </summary>
    Public Sub DecompUnite(ByRef sUnite As String, ByRef unite As TypeUnite)
        ' Outside development mode, errors jump to the control check; in development they are
        ' raised.
        If Not FlgDev Then
            On Error GoTo erreur
        End If
        Dim numVer As Short
        Dim chaine As String

        ' The target is reset first, so a record that fails part-way leaves blank defaults in the
        ' remaining fields.
        unite = razUnite()
        chaine = sUnite
        numVer = CType(StringUtil.ExtrNum(chaine), Short)
        Select Case numVer
            Case 0, 1
                unite.NumUniteReference = zerosivide(StringUtil.Extr(chaine))
                ' A reference number of 0 means no unit. The exit also skips the control
                ' re-encoding below.
                If unite.NumUniteReference = 0 Then Exit Sub
                unite.FlgValide = StringUtil.ExtrBool(chaine)
                unite.libelle = StringUtil.Extr(chaine)
                unite.libellePluriel = StringUtil.Extr(chaine)
                unite.NumUnite = CInt(StringUtil.ExtrNum(chaine))
                unite.OrdreGrandeur = CSng(StringUtil.Extr(chaine))
                unite.Symbole = StringUtil.Extr(chaine)
            Case Else
                StopDev("Erreur Case dans DecompUnite: " & numVer)
        End Select
' This label is reached by falling through as well as on error, so the control check runs after
' every decode that does not exit early.
erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sUnite, CompUnite(unite, Left(sUnite, 1)))
    End Sub

    ' Fonction de decompositon d'une posologie
    Public Sub DecompPoso(ByRef sPoso As String, ByRef poso As TypePoso)
        Dim cptPrise As Short
        Dim chaine As String
        Dim numVer As Short
        ' RazPoso would clear the norm version supplied by the caller, so it is saved here and
        ' restored after the reset.
        Dim numVerNormeSave As Short = poso.numVersionNorme

        Try
            poso = RazPoso()
            poso.numVersionNorme = numVerNormeSave

            chaine = sPoso
            numVer = CShort(StringUtil.ExtrNum(chaine))
            Select Case numVer
                Case 1
                    ' The count is read as text and converted implicitly under Option Strict Off.
                    poso.NbPrise = StringUtil.Extr(chaine)
                    If poso.NbPrise > 0 Then ReDim poso.Prise(poso.NbPrise - 1)
                    Dim tmp As String
                    For cptPrise = 0 To poso.NbPrise - 1
                        tmp = StringUtil.Extr(chaine)
                        ' Each prise is stored as one nested field and decoded separately, then
                        ' given the poso's norm version.
                        DecompPrise(tmp, poso.Prise(cptPrise))
                        poso.Prise(cptPrise).numVersionNorme = poso.numVersionNorme
                    Next

                    poso.Duree.NbDuree = CType(StringUtil.ExtrNum(chaine), Short)
                    poso.Duree.NumUniteDuree = CInt(StringUtil.ExtrNum(chaine))
                    poso.ComPatient = StringUtil.Extr(chaine)
                    poso.DateDebutModifie = StringUtil.Extr(chaine)
                    poso.DateFinModifie = StringUtil.Extr(chaine)
                Case Else
                    StopDev("")
            End Select
            ' Derived poso fields are recomputed from the decoded raw values.
            MajPoso(poso)
        Catch ex As Exception
            ' Unlike DecompUnite, the control comparison here runs only when an exception occurs.
            If FlgControleDecomp Then stopdevDifferenceString(sPoso, CompPoso(poso, Left(sPoso, 1)))
        End Try
    End Sub
    ' Fonction assurant la decomposition d'une prise
    Public Sub DecompPrise(ByRef sPrise As String, ByRef Prise As TypePrise)
        Dim chaine As String
        Dim numVer As Short
        Try
            ' Reset first, so unknown versions leave an empty prise.
            Prise = RazPrise()

            chaine = sPrise
            numVer = CShort(StringUtil.ExtrNum(chaine))
            Select Case numVer
                Case 1
                    Prise.QuantitePrise = CSng(StringUtil.ExtrNum(chaine))
                    Prise.LibelleQuantitePriseSaisie = StringUtil.Extr(chaine)
                    Prise.NumUniteQuantite = CInt(StringUtil.ExtrNum(chaine))
                    ' Pb lie au passage au conversion douce
                    If Prise.NumUniteQuantite > 30000 And Prise.NumUniteQuantite < debutUnitesPersonnelles Then
                        ' Units numbered between 30000 and debutUnitesPersonnelles are shifted
                        ' into the personal-unit range while keeping their offset: 30000+k becomes
                        ' debutUnitesPersonnelles+k.
                        Prise.NumUniteQuantite = Prise.NumUniteQuantite - 30000 + debutUnitesPersonnelles
                    End If
                    Prise.FrequencePrise = CType(StringUtil.ExtrNum(chaine), Short)
                    Prise.NumUniteFrequence = CInt(StringUtil.ExtrNum(chaine))
                Case Else
                    StopDev("")
            End Select
        Catch ex As Exception
            ' The exception is logged before the optional control comparison.
            ZenveLio.interface_entree_generale_librairie.Log(ex.Message & vbCrLf & ex.StackTrace)
            If FlgControleDecomp Then stopdevDifferenceString(sPrise, CompPrise(Prise, Left(sPrise, 1)))
        End Try

    End Sub

    Public Sub DecompClasse(ByRef sClasse As String, ByRef classe As BasCommun.TypeClasse)
        ' Errors always jump to the control check; this label is also reached on normal
        ' completion.
        On Error GoTo erreur
        Dim numVer As Short
        Dim chaine As String

        classe = RazClasse()
        chaine = sClasse
        numVer = CType(StringUtil.ExtrNum(chaine), Short)
        Select Case numVer    ' numero de version de la procedure
            Case 1
                classe.NumClasse = CType(StringUtil.ExtrNum(chaine), Integer)
                classe.LibelleClasse = StringUtil.Extr(chaine)
                classe.NiveauClasse = CType(StringUtil.ExtrNum(chaine), Integer)
                classe.DefinitionClasse = StringUtil.Extr(chaine)
                classe.CodeClasse = StringUtil.Extr(chaine)
                ' A class code is kept only when it is exactly 5 characters long; any other length
                ' is stored as empty.
                If Len(classe.CodeClasse) <> 5 Then classe.CodeClasse = ""
                classe.QuantiteClasse = CType(StringUtil.ExtrNum(chaine), Single)
                classe.LibelleUnite = StringUtil.Extr(chaine)
            Case Else
                StopDev("")
        End Select
erreur:
        If FlgControleDecomp Then stopdevDifferenceString(sClasse, CompClasse(classe, Left(sClasse, 1)))
    End Sub

    ''' <summary>
    ''' Decodes a counted array of classes: version, count, then one nested record per class.
    ''' </summary>
    Public Sub DeCompTableauClasse(ByRef sClasse As String, ByRef NbClasse As Integer, ByRef classe() As BasCommun.TypeClasse)
        Dim cptClasse As Short
        Dim chaine As String
        Dim numVer As Short
        Try
            NbClasse = 0
            classe = Nothing
            chaine = sClasse
            numVer = CShort(StringUtil.ExtrNum(chaine))
            ' If nothing follows the version, the array is empty, with count 0 and classe left as
            ' Nothing.
            If chaine = "" Then
                NbClasse = 0
            Else
                NbClasse = CInt(StringUtil.Extr(chaine))
            End If
            If NbClasse > 0 Then ReDim classe(NbClasse - 1)
            For cptClasse = 0 To NbClasse - 1
                Dim tmp As String
                tmp = StringUtil.Extr(chaine)
                ' Each element is decoded by DecompClasse, which runs its own control check.
                DecompClasse(tmp, classe(cptClasse))
            Next
        Catch ex As Exception
            ' After a failure, NbClasse may hold a count larger than the number of elements
            ' actually decoded.
            If FlgControleDecomp Then stopdevDifferenceString(sClasse, CompTableauClasse(NbClasse, classe, Left(sClasse, 1)))
        End Try
    End Sub

    ''' <summary>
    ''' Decodes a counted array of EPP records: version, count, then one nested record per entry.
    ''' </summary>
    Public Sub DeCompTableauEpp(ByRef Sepp As String, ByRef NbEpp As Integer, ByRef Epp As TypeEpp())
        Dim chaine As String
        Dim numVer As Short
        ' As in DecompUnite, errors are caught only outside development mode.
        If Not FlgDev Then
            On Error GoTo erreur
        End If
        NbEpp = 0
        Epp = Nothing
        chaine = Sepp
        numVer = CType(StringUtil.ExtrNum(chaine), Short)
        NbEpp = CType(StringUtil.Extr(chaine), Integer)
        If NbEpp > 0 Then
            ReDim Epp(NbEpp - 1)
        End If
        ' With a count of 0 the range is 0 To -1, so the loop does not run and Epp stays Nothing.
        For i As Short = 0 To CShort(NbEpp - 1)
            Dim tmp As String
            tmp = StringUtil.Extr(chaine)
            DecompEpp(tmp, Epp(i))
        Next i
' Reached after every run, so the control check compares the whole re-encoded array with the
' input.
erreur:
        If FlgControleDecomp Then stopdevDifferenceString(Sepp, CompTableauEpp(NbEpp, Epp, Left(Sepp, 1)))
    End Sub

    ''' <summary>
    ''' Decodes a counted array of standard posologies with the same layout as the other array
    ''' decoders.
    ''' </summary>
    Public Sub DeCompTableauPosologieSemp(ByRef sPosologieSemp As String, ByRef NbPosologieSemp As Integer, ByRef PosologieSemp() As TypePosologieSemp)
        Dim cptPosologieSemp As Short
        Dim chaine As String
        Dim numVer As Short

        Try
            NbPosologieSemp = 0
            PosologieSemp = Nothing
            chaine = sPosologieSemp
            numVer = CShort(StringUtil.ExtrNum(chaine))
            NbPosologieSemp = CInt(StringUtil.Extr(chaine))
            If NbPosologieSemp > 0 Then ReDim PosologieSemp(NbPosologieSemp - 1)

            ' Each element is one nested field passed to DeCompPosologieSemp.
            For cptPosologieSemp = 0 To NbPosologieSemp - 1
                Dim tmp As String
                tmp = StringUtil.Extr(chaine)
                DeCompPosologieSemp(tmp, PosologieSemp(cptPosologieSemp))
            Next
        Catch ex As Exception
            If FlgControleDecomp Then stopdevDifferenceString(sPosologieSemp, CompTableauPosologieSemp(NbPosologieSemp, PosologieSemp, Left(sPosologieSemp, 1)))
        End Try
    End Sub

End Module
