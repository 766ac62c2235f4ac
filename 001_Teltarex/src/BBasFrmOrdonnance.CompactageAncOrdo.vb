' Converts prescription records to and from separator-delimited text, and reads an older stored
' prescription format back into the current ordonnance structures. On the writing side, each Comp
' function emits a leading separator and a numeric tag, then each field followed by the separator.
' The table functions write a count and then each element, encoded with the next separator level
' from BasChaine.SepSuivant so that nested fields do not collide with the outer level. On the
' reading side, DecompAncOrdo walks the decompressed text field by field and hands each posology
' string to DecompAncPoso, which calls DecompAncPrise once per prise. Every Extr/ExtrNum call must
' follow the stored field order exactly, and CompareUniteQuantite logs unit pairs that are not
' accepted as equivalent.
Option Compare Text
Option Strict Off
Option Explicit On


Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.StringUtil
Imports Teleservices.fonctionsCommunes

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Returns True when the old and new unit labels are identical, or when the pair appears in the
    ''' accepted old-to-new list below. Direction matters: ("dose", "sachet") is accepted, but
    ''' ("sachet", "dose") is not unless the labels are equal. Medicament is only read here, to
    ''' label the log line.
    ''' </summary>
    Public Function CompareUniteQuantite(ByVal SUniteOld As String, ByVal SUniteNew As String, ByRef Medicament As TypeMedicament) As Boolean
        Dim Err1 As Short
        Dim InfoPasMap As String
        Dim h As Short
        Dim ll As Short

        ' The return value starts as False, so each line ORs in one more accepted pairing and the
        ' order of the lines does not change the result. StrComp with compare mode 1 is a text
        ' comparison, so "Dose" and "dose" match.
        CompareUniteQuantite = (CompareUniteQuantite Or StrComp(SUniteOld, SUniteNew, 1) = 0)

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "dose", 1) = 0 And StrComp(SUniteNew, "sachet", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "inhalation", 1) = 0 And StrComp(SUniteNew, "bouffée", 1) = 0))


        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "inhalation", 1) = 0 And StrComp(SUniteNew, "dose", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "instillation", 1) = 0 And StrComp(SUniteNew, "pulvérisation", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "instillation nasale", 1) = 0 And StrComp(SUniteNew, "pulvérisation", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "pulverisation", 1) = 0 And StrComp(SUniteNew, "pulvérisation", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "patch", 1) = 0 And StrComp(SUniteNew, "dispositif transdermique", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "unité", 1) = 0 And StrComp(SUniteNew, "unité internationale", 1) = 0))


        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "goutte buvable", 1) = 0 And StrComp(SUniteNew, "goutte", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "pulverisation nasale", 1) = 0 And StrComp(SUniteNew, "pulvérisation", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "capsule orale", 1) = 0 And StrComp(SUniteNew, "capsule", 1) = 0))

        ' "cp. gynécologique" is accepted against two different new labels, "gélule" and
        ' "comprimé".
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cp. gynécologique", 1) = 0 And StrComp(SUniteNew, "gélule", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cp. gynécologique", 1) = 0 And StrComp(SUniteNew, "comprimé", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "pulverisation nasale", 1) = 0 And StrComp(SUniteNew, "pulvérisation", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cuiller mesure", 1) = 0 And StrComp(SUniteNew, "mesurette", 1) = 0))



        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "gélule gynécologique", 1) = 0 And StrComp(SUniteNew, "gélule", 1) = 0))

        ' Both spellings, without and with a space after "cp.", map to "comprimé".
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cp.sub lingual", 1) = 0 And StrComp(SUniteNew, "comprimé", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cp. sub lingual", 1) = 0 And StrComp(SUniteNew, "comprimé", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cuiller à café", 1) = 0 And StrComp(SUniteNew, "cuillère à café", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cuiller à soupe", 1) = 0 And StrComp(SUniteNew, "cuillère à soupe", 1) = 0))
        ' Only the comprimé-to-gélule direction is accepted here.
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "comprimé", 1) = 0 And StrComp(SUniteNew, "gélule", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "pulveris. buccale", 1) = 0 And StrComp(SUniteNew, "bouffée", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "application nasale", 1) = 0 And StrComp(SUniteNew, "application", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "aspiration buccale", 1) = 0 And StrComp(SUniteNew, "bouffée", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "aspiration buccale", 1) = 0 And StrComp(SUniteNew, "dose", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "aspiration buccale", 1) = 0 And StrComp(SUniteNew, "inhalation", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cp. sub lingual", 1) = 0 And StrComp(SUniteNew, "comprimé", 1) = 0))

        ' "cuiller mesure" is accepted against the generic measuring-spoon label and both sized
        ' variants.
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cuiller mesure", 1) = 0 And StrComp(SUniteNew, "cuillère-mesure", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cuiller mesure", 1) = 0 And StrComp(SUniteNew, "cuillère-mesure de 2,5 ml", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "cuiller mesure", 1) = 0 And StrComp(SUniteNew, "cuillère-mesure de 5 ml", 1) = 0))

        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "dose", 1) = 0 And StrComp(SUniteNew, "application", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "dose à injecter", 1) = 0 And StrComp(SUniteNew, "dose", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "gomme à mâcher", 1) = 0 And StrComp(SUniteNew, "gomme", 1) = 0))
        CompareUniteQuantite = (CompareUniteQuantite Or (StrComp(SUniteOld, "dose", 1) = 0 And StrComp(SUniteNew, "sachet", 1) = 0)) '05/02/16 F1510_L

        ' Only rejected pairs are logged; the False result is returned whether or not the log
        ' write succeeds.
        If CompareUniteQuantite = False Then
            Dim Fichier As Short
            Dim Info As String

            Info = " "
            ' Each log line holds NumMed right-aligned in 10 characters, LibelleMed left-aligned
            ' in 25, the old unit right-aligned in 50, " => ", then the new unit left-aligned in
            ' 50.
            Info = BasChaine.ChaineCadreDroite(Medicament.NumMed, 10, " ", 0, 0, False) & "   " & BasChaine.ChaineCadreGauche(Medicament.LibelleMed, 25, " ", 0, 0) _
                     & BasChaine.ChaineCadreDroite(SUniteOld, 50, " ", 0, 0, False) & " => " & BasChaine.ChaineCadreGauche(SUniteNew, 50, " ", 0, 0) & BasChaine.CrLf

            Fichier = FreeFile()
            ' Errors while opening, writing or closing the log are ignored, so a missing
            ' RepertoireLoocal directory cannot break the comparison.
            On Error Resume Next
            FileOpen(Fichier, RepertoireLoocal & "PassageVersionV8.log", OpenMode.Append)
            Print(Fichier, VB6.Format(Now, "dd/mm/yyyy hh:mm:ss") & "   -   " & Info)
            FileClose(Fichier)
        End If

    End Function

    ''' <summary>
    ''' Writes tag 2 and then eight fields in a fixed order. With sep "|", quantity 1 and unit
    ''' number 3, the result begins "|2|1|3|". No nested separator is used because every field is a
    ''' scalar.
    ''' </summary>
    Public Function CompPosoSemp(ByVal PosoSemp As TypePosoSemp, ByVal sep As String) As String
        CompPosoSemp = sep & 2 & sep
        CompPosoSemp = CompPosoSemp & PosoSemp.QuantitePosoSemp & sep & PosoSemp.NumUniteQuantite & sep
        CompPosoSemp = CompPosoSemp & PosoSemp.LibelleFrequenceSemp & sep & PosoSemp.FrequencePosoSemp & sep & PosoSemp.NumUniteFrequence & sep
        CompPosoSemp = CompPosoSemp & PosoSemp.DureePosoSemp & sep & PosoSemp.NumUniteDuree & sep
    End Function

    ''' <summary>
    ''' Writes tag 1, then NbClasse, then each class encoded one separator level deeper and followed
    ''' by sep. With NbClasse 0, the result is just sep &amp; "1" &amp; sep &amp; "0" &amp; sep, for
    ''' example "|1|0|".
    ''' </summary>
    Public Function CompTableauClasse(ByVal NbClasse As Integer, ByVal classe() As TypeClasse, ByVal sep As String) As String
        Dim i As Short
        Dim sep1 As String

        CompTableauClasse = sep & 1 & sep
        CompTableauClasse = CompTableauClasse & NbClasse & sep
        For i = 0 To NbClasse - 1
            CompTableauClasse = CompTableauClasse & CompClasse(classe(i), BasChaine.SepSuivant(sep)) & sep
        Next i
    End Function

    ''' <summary>
    ''' Uses the same layout as CompTableauClasse, but NbProduit is an Object, so the count and the
    ''' loop bound rely on late-bound conversion under Option Strict Off.
    ''' </summary>
    Public Function CompTableauProduit(ByVal NbProduit As Object, ByVal produit() As TypeProduit, ByVal sep As String) As String
        Dim i As Short
        Dim sep1 As String

        CompTableauProduit = sep & 1 & sep
        CompTableauProduit = CompTableauProduit & NbProduit & sep
        For i = 0 To NbProduit - 1
            CompTableauProduit = CompTableauProduit & CompProduit(produit(i), BasChaine.SepSuivant(sep)) & sep
        Next i
    End Function

    ''' <summary>
    ''' Writes tag 1 and the count, then each string as-is at the same separator level.
    ''' DecompTableauString reads this layout back.
    ''' </summary>
    Public Function CompTableauString(ByVal NbTableau As Object, ByVal tableau() As String, ByVal sep As String) As String
        Dim i As Short
        Dim sep1 As String

        CompTableauString = sep & 1 & sep
        CompTableauString = CompTableauString & NbTableau & sep
        For i = 0 To NbTableau - 1
            CompTableauString = CompTableauString & tableau(i) & sep
        Next i
    End Function
    ''' <summary>
    ''' Reverses CompTableauString: the first number read is the tag and is discarded, the next
    ''' field is the count, and then that many strings follow.
    ''' </summary>
    Public Sub DecompTableauString(ByRef NbTableau As Object, ByRef tableau() As String, ByRef sTableau As String)
        Dim i As Short
        Dim s As String

        ' Outside development mode, any error jumps to erreur, so the round-trip check below still
        ' runs on whatever was read.
        If Not FlgDev Then On Error GoTo erreur
        NbTableau = 0
        ' Clears the previous contents, so a count of 0 leaves an empty array rather than stale
        ' data.
        Erase tableau
        s = sTableau
        ' This value is the leading tag 1 written by CompTableauString. It is overwritten by the
        ' loop below and never used.
        i = ExtrNum(s, 0)
        NbTableau = Extr(s, 0)
        If NbTableau > 0 Then ReDim tableau(NbTableau - 1)
        For i = 0 To NbTableau - 1
            tableau(i) = Extr(s, 0)
        Next i
erreur:
        ' When checking is enabled, the array is re-encoded with the input's first character as
        ' the separator. That character is the separator because the encoded string starts with
        ' it. The rebuilt string is then compared with the original.
        If FlgControleDecomp = True Then
            stopdevDifferenceString(sTableau, CompTableauString(NbTableau, tableau, Left(sTableau, 1)))
        End If
    End Sub

    ''' <summary>
    ''' Uses the same count-then-elements layout, with each unit encoded at the next separator
    ''' level.
    ''' </summary>
    Public Function CompTableauUnite(ByVal NbUnite As Integer, ByVal unite() As TypeUnite, ByVal sep As String) As String
        Dim i As Short
        Dim sep1 As String

        CompTableauUnite = sep & 1 & sep
        CompTableauUnite = CompTableauUnite & NbUnite & sep
        For i = 0 To NbUnite - 1
            CompTableauUnite = CompTableauUnite & CompUnite(unite(i), BasChaine.SepSuivant(sep)) & sep
        Next i
    End Function

    ''' <summary>
    ''' Uses the same layout for the sempiternal posologies; sep is passed ByRef but only read.
    ''' </summary>
    Public Function CompTableauPosologieSemp(ByVal NbPosologieSemp As Integer, ByVal PosologieSemp() As TypePosologieSemp, ByRef sep As String) As String
        Dim i As Short
        Dim sep1 As String

        CompTableauPosologieSemp = sep & 1 & sep
        CompTableauPosologieSemp = CompTableauPosologieSemp & NbPosologieSemp & sep
        For i = 0 To NbPosologieSemp - 1
            CompTableauPosologieSemp = CompTableauPosologieSemp & CompPosologieSemp(PosologieSemp(i), BasChaine.SepSuivant(sep)) & sep
        Next i
    End Function

    Public Function CompTableauVoie(ByVal NbVoie As Integer, ByVal Voie() As TypeVoie, ByVal sep As String) As String
        Dim i As Short
        Dim sep1 As String

        CompTableauVoie = sep & 1 & sep
        CompTableauVoie = CompTableauVoie & NbVoie & sep
        For i = 0 To NbVoie - 1
            CompTableauVoie = CompTableauVoie & CompVoie(Voie(i), BasChaine.SepSuivant(sep)) & sep
        Next i
    End Function

    Public Function CompTableauEpp(ByVal NbEpp As Integer, ByVal Epp() As TypeEpp, ByVal sep As String) As String
        Dim i As Short
        Dim sep1 As String

        CompTableauEpp = sep & 1 & sep
        CompTableauEpp = CompTableauEpp & NbEpp & sep
        For i = 0 To NbEpp - 1
            CompTableauEpp = CompTableauEpp & CompEpp(Epp(i), BasChaine.SepSuivant(sep)) & sep
        Next i
    End Function

    ''' <summary>
    ''' Writes tag 1 and then eight class fields, each followed by sep.
    ''' </summary>
    Public Function CompClasse(ByVal classe As TypeClasse, ByVal sep As String) As String
        CompClasse = sep & 1 & sep & classe.NumClasse & sep & classe.LibelleClasse & sep & classe.NiveauClasse & sep
        CompClasse = CompClasse & classe.DefinitionClasse & sep & classe.CodeClasse & sep & classe.QuantiteClasse & sep & classe.LibelleUnite & sep
    End Function

    ''' <summary>
    ''' Writes tag 2 and then four substance fields.
    ''' </summary>
    Public Function CompSubstance(ByVal substance As TypeSubstance, ByVal sep As String) As String
        CompSubstance = sep & 2 & sep & substance.CodeSubstance & sep & substance.LibelleSubstance & sep
        CompSubstance = CompSubstance & substance.NumUniteQuantiteSubstance & sep & substance.QuantiteSubstance & sep
    End Function

    ''' <summary>
    ''' Writes tag 1 and then the product code and label.
    ''' </summary>
    Public Function CompProduit(ByVal produit As TypeProduit, ByVal sep As String) As String
        CompProduit = sep & 1 & sep & produit.CodeProduit & sep & produit.LibelleProduit & sep
    End Function


    ''' <summary>
    ''' Rebuilds an ordonnance from a recordset holding the old format: the compressed "texte" field
    ''' and the "date" field. The ordonnance is reset first, so a partial failure leaves only the
    ''' medicaments read so far.
    ''' </summary>
    Public Sub DecompAncOrdo(ByRef r As DAO.Recordset, ByRef Ordonnance As TypeOrdonnance, ByRef patient As TypePatient, ByRef FlgPassageMedEnVersion8 As Boolean)
        Dim i, j As Short
        Dim sOrdo, sAncPoso As String
        Dim CodeBase, NumPoso As Integer
        Dim Espace As Boolean

        If Not FlgDev Then On Error GoTo erreur
        Ordonnance = RazOrdonnance()
        sOrdo = DeCompresseChaine(r.Fields.Item("texte").Value)

        Do
            ' Replaces every "/m¤ /j" with "/m  /j", which keeps the same length of 6. The loop
            ' stops because the replacement never contains the pattern.
            i = InStr(sOrdo, "/m¤ /j")
            If i = 0 Then Exit Do
            sOrdo = Mid(sOrdo, 1, i - 1) & "/m  /j" & Mid(sOrdo, i + 6)
        Loop

        Do
            ' Replaces every "¤mol/l" with "mol/l". The tail still starts at i + 6 because the
            ' pattern is 6 characters long.
            i = InStr(sOrdo, "¤mol/l")
            If i = 0 Then Exit Do
            sOrdo = Mid(sOrdo, 1, i - 1) & "mol/l" & Mid(sOrdo, i + 6)
        Loop

        'recup du medicament
        i = ExtrNum(sOrdo, 0)
        ' The first field of the text is the number of medicaments.
        Ordonnance.NbMedicament = i
        If Ordonnance.NbMedicament > 0 Then ReDim Ordonnance.Medicament(Ordonnance.NbMedicament - 1)

        For i = 0 To Ordonnance.NbMedicament - 1
            With Ordonnance.Medicament(i)
                Espace = False
                j = 0
                ' For each medicament, the stored fields are: base code, ALD flag, posology
                ' number, posology string, three comments and one ignored field.
                CodeBase = ExtrNum(sOrdo, j)
                ' If the medicament cannot be loaded from its base code, reading stops here. In
                ' that case, the prescription date and MajOrdonnance are never set.
                If vidal.interface_vidal.getBaseInfosMed(Ordonnance.Medicament(i), CodeBase, FlgPassageMedEnVersion8) = False Then Exit Sub

                j = 0
                ' A nonzero value converts to True; each True increments NbAld further down.
                Espace = ExtrNum(sOrdo, j)
                j = 0
                .NumPoso = ExtrNum(sOrdo, j)


                ' recup de la posologie
                j = 0
                Dim sPoso As String
                sPoso = Extr(sOrdo, j)

                ' decomp de la posologie
                With .Posologie
                    Dim sTempAncPoso As String

                    sTempAncPoso = sPoso
                    ' An "@" marks the newer layout. Text before it is the old posology, and the
                    ' part from "@" onward holds the box count, the two flags and the dosage.
                    j = InStr(sPoso, "@")
                    'version avec boite
                    If j > 0 Then
                        sTempAncPoso = Left(sPoso, j - 1)
                        sPoso = Mid(sPoso, j)
                        j = 0
                        .NbBoite = CInt(ExtrNum(sPoso, j))
                        j = 0
                        .FlgNr = ExtrBool(sPoso, j)
                        j = 0
                        .FlgNs = ExtrBool(sPoso, j)
                        j = 0
                        .Dosage = Extr(sPoso, j)
                    End If
                    ' The renewal count is first taken from the old posology text. DecompAncPoso,
                    ' called below, overwrites it and Dosage whenever that text holds at least one
                    ' posology.
                    .NbRenouvellement = RenouvAncOrdo(sTempAncPoso)
                    j = 0
                    .ComPatient = Extr(sOrdo, j)
                    j = 0
                    .ComContexte = Extr(sOrdo, j)
                    j = 0
                    .ComMed = Extr(sOrdo, j)
                    j = 0
                    ' This field is read only to keep the following fields aligned.
                    Extr(sOrdo, j)
                    DecompAncPoso(sTempAncPoso, Ordonnance.Medicament(i).Posologie)
                    ' Conversion to the new posology model runs only for medicaments whose
                    ' FlgMedEnVersion8 is set.
                    If Ordonnance.Medicament(i).FlgMedEnVersion8 Then
                        PassageNouvellePosologie(Ordonnance.Medicament(i).Posologie, Ordonnance.Medicament(i))
                    End If
                End With
                MajPosologie(Ordonnance.Medicament(i).Posologie)


                Ordonnance.Medicament(i).FlgValide = True
                If Espace = True Then Ordonnance.NbAld = Ordonnance.NbAld + 1
                MajMedicament(Ordonnance.Medicament(i), patient)
            End With

        Next i
        ' After the medicaments come the ordonnance renewal count and four fields that are
        ' skipped.
        j = 0
        Ordonnance.NbRenouvellement = CShort(ExtrNum(sOrdo, j))
        j = 0
        Extr(sOrdo, j)
        j = 0
        Extr(sOrdo, j)
        j = 0
        Extr(sOrdo, j)
        j = 0
        Extr(sOrdo, j)
        Ordonnance.DatePrescription = CDate(r.Fields.Item("date").Value)
        MajOrdonnance(Ordonnance)
erreur:
    End Sub

    '08/01/13 correction bug décomp posologie 
    Public Sub DecompAncPoso(ByVal sAncPoso As String, ByRef Posologie As TypePosologie)
        Dim i As Short
        Dim s As String

        If Not FlgDev Then On Error GoTo erreur

        s = sAncPoso
        If Mid(s, 1, 1) = "|" Then
            With Posologie
                'recup du nombre de prise
                .NbPoso = CShort(ExtrNum(s, 0))
                If .NbPoso > 0 Then
                    ReDim .poso(.NbPoso - 1)
                    For i = 0 To .NbPoso - 1
                        DecompAncPrise(s, .poso(i))
                    Next i

                    .NbRenouvellement = CShort(ExtrNum(s, 0))
                    .Dosage = Extr(s, 0)
                Else
                    ' A count of 0 reads nothing more and sets NbPoso to 1.
                    Posologie.NbPoso = 1
                End If
            End With
        Else
            StopDev("")
        End If
        MajPosologie(Posologie)
erreur:
    End Sub

    ''' <summary>
    ''' Reads one prise from sextr in stored order: quantity label, quantity unit, frequency,
    ''' frequency unit, duration count, duration unit and patient comment. Only Prise(0) is filled.
    ''' </summary>
    Public Sub DecompAncPrise(ByRef sextr As String, ByRef poso As TypePoso)
        Dim sUniteQuantite, sUniteFrequence As String

        sUniteQuantite = ""
        sUniteFrequence = ""
        If Not FlgDev Then On Error GoTo erreur

        'recup de la posologie
        poso = RazPoso()
        poso.NbPrise = 1
        With poso.Prise(0)
            .LibelleQuantitePriseSaisie = Extr(sextr, 0)
            ' Derives the quantity and unit texts from the typed label before the numeric unit
            ' field is read.
            AnalyseUnitePoso(.LibelleQuantitePriseSaisie, sUniteQuantite, sUniteFrequence, .QuantitePrise, False)

            .NumUniteQuantite = CInt(ExtrNum(sextr, 0))

            ' Stored unit numbers above 1 are shifted into the personal-unit range, while 0 or 1
            ' become 0. For example, a stored 3 becomes 3 + debutUnitesPersonnelles, and a stored
            ' 1 becomes 0.
            If .NumUniteQuantite > 1 Then
                .NumUniteQuantite = .NumUniteQuantite + debutUnitesPersonnelles
            Else
                .NumUniteQuantite = 0
            End If

            .FrequencePrise = CShort(ExtrNum(sextr, 0))
            .NumUniteFrequence = CInt(ExtrNum(sextr, 0))
            ' Frequency and duration units use the same 0/1-to-0 rule but are not shifted.
            If Not (.NumUniteFrequence > 1) Then .NumUniteFrequence = 0
        End With
        With poso.Duree
            .NbDuree = CShort(ExtrNum(sextr, 0))
            .NumUniteDuree = CInt(ExtrNum(sextr, 0))
            If Not (poso.Duree.NumUniteDuree > 1) Then poso.Duree.NumUniteDuree = 0
        End With
        poso.ComPatient = Extr(sextr, 0)
        MajPoso(poso)
erreur:
    End Sub
End Module
