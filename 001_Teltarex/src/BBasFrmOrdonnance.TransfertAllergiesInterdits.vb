' Moves a patient's allergy, forbidden-item and pathology lists between text columns of the
' patient_data table and the in-memory TypePatient, and provides helpers that edit in-memory
' arrays and pick the line or word under a caret. The Transfert…BaseMemoire routines decode a
' stored string into count/array pairs. The matching Transfert…MemoireBase routines re-encode
' those lists with sep0 and write them back with SqlInit, SqlAjout and SqlUpdate, which must be
' called in that order. Throughout, the Nb… count field, not the array length, says how many
' entries are valid, so removals shift entries down and decrement the count. FlgDev adds numbers
' to labels and enables stops, and FlgControleDecomp re-encodes each decoded string and compares
' it with what was read.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Assertion2
Imports System.Environment
Imports DAO
Imports vidal
Imports vidal.interface_vidal
Imports System.Math
Imports Teleservices.FonctionsDates
Imports Teleservices.StringUtil
Imports Teleservices.PictogrammeUtil
Imports Teleservices.fonctionsCommunes
Imports Fisigrille.ModuleFisigrille
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Adds a unit to the medicine's unit list unless a unit with the same NumUnite is already
    ''' there; FlgEnTete puts a new unit first instead of last.
    ''' </summary>
    Sub AjouteUniteQuantiteParUnite(UniteAjoute As TypeUnite, ByRef Medicament As TypeMedicament, Optional FlgEnTete As Boolean = False)
        Dim i As Short
        Dim k As Double
        Dim uniteVide As TypeUnite
        If Not UniteAjoute.FlgValide Then Exit Sub
        ' If there is no match, the loop runs to completion and leaves i equal to NbUniteQuantite,
        ' which is the "not found" test below.
        For i = 0 To Medicament.NbUniteQuantite - 1
            If Medicament.UniteQuantite(i).NumUnite = UniteAjoute.NumUnite Then Exit For
        Next
        If i >= Medicament.NbUniteQuantite Then
            ' The new upper bound is the old count, so this adds exactly one slot; for example,
            ' with 3 units the array grows to indexes 0..3.
            ReDim Preserve Medicament.UniteQuantite(Medicament.NbUniteQuantite)
            If FlgEnTete Then
                ' Copying from the end toward the start keeps each entry from being overwritten
                ' before it has moved up one slot, which frees index 0.
                For i = Medicament.NbUniteQuantite - 1 To 0 Step -1
                    Medicament.UniteQuantite(i + 1) = Medicament.UniteQuantite(i)
                Next
                Medicament.UniteQuantite(0) = UniteAjoute
            Else
                Medicament.UniteQuantite(Medicament.NbUniteQuantite) = UniteAjoute
            End If
            Medicament.NbUniteQuantite += 1
        End If
        'Si c'est une unite de base : ajout à la première unité
        If UniteAjoute.NumUnite < debutUnitesPersonnelles Then
            ' For a unit numbered below debutUnitesPersonnelles, AjouteK is called with k = 0 and
            ' an empty unit, even when the unit was already in the list.
            k = 0
            uniteVide = razUnite()
            AjouteK(UniteAjoute, k, uniteVide, Medicament)
        End If
    End Sub

    ''' <summary>
    ''' Extrait la ligne où se trouve le SelStartTexte (SelStartLigne est le debut de la ligne) - ne traite pas le CR suivant la ligne
    ''' </summary>
    Public Function ExtraitLigne(Texte As String, ByRef SelStartTexte As Integer, Optional ByRef selStartLigne As Integer = 0) As String
        '---------------------------------------------------------------------------------------------------
        ' procedure : extraitligne
        ' objet     : prend la ligne courante ( on repere les CR et on extrait ).
        '---------------------------------------------------------------------------------------------------
        Dim i As Short
        Dim iant As Short
        Dim ifin As Short
        Dim texteEnCours As String
        ExtraitLigne = ""
        ' The appended CrLf gives the last line a terminator, so every line can be cut the same
        ' way. SelStartTexte is a 0-based caret position, while InStr and Mid are 1-based.
        texteEnCours = Texte & BasChaine.CrLf
        i = 1
        ' Moves from line to line until a CrLf lies after the caret, leaving iant on the start of
        ' the caret's line. Example: "ab"+CrLf+"cd" with caret 4 gives a CR at 3, then iant 5. The
        ' next CR is at 7, so the result is "cd" and selStartLigne is 0.
        Do
            iant = i
            i = InStr(i, texteEnCours, BasChaine.CrLf, CompareMethod.Text) 'prise en compte de CRLF
            If i = 0 Then Exit Do
            If i > SelStartTexte Then Exit Do
            i += 2
        Loop
        ifin = InStr(iant, texteEnCours, BasChaine.CrLf, CompareMethod.Text)
        ' This check fails when the caret lies past the end of the text. In that case nothing is
        ' returned and the caller's SelStartTexte is reset to 0.
        If iant - 1 <= SelStartTexte And ifin + 1 > SelStartTexte Then
            ExtraitLigne = Mid(texteEnCours, iant, ifin - iant)
        End If
        If ExtraitLigne <> "" Then
            selStartLigne = SelStartTexte - iant + 1
        Else
            ' An empty line also lands here, so the caret comes back as 0 even though the line was
            ' found.
            SelStartTexte = 0
        End If
    End Function

    ''' <summary>
    ''' Extrait le mot en fonction d'un Texte et du SelStartTexte
    ''' - si le texte est vide retourne vide
    ''' </summary>
    Public Function ExtraitMot(ByRef Texte As String, ByRef SelStartTexte As Integer, Optional ByRef selStartMot As Integer = 0) As String
        '---------------------------------------------------------------------------------------------------
        ' procedure : extraitmot
        ' objet     : prend le mot courant.
        '---------------------------------------------------------------------------------------------------
        Dim i As Short
        Dim iant As Short
        Dim ifin As Short
        Dim texteEnCours As String
        Dim selStartLigne As Integer
        ExtraitMot = ""
        ' Uses the same scan as ExtraitLigne, but on the caret's line with spaces as separators.
        ' The trailing space ends the last word, and ExtraitLigne may reset the caller's
        ' SelStartTexte through the ByRef argument.
        texteEnCours = ExtraitLigne(Texte, SelStartTexte, selStartLigne) & " "
        i = 1
        Do
            iant = i
            i = InStr(i, texteEnCours, " ", CompareMethod.Text)
            If i = 0 Then Exit Do
            If i > selStartLigne Then Exit Do
            i += 1
        Loop
        ifin = InStr(iant, texteEnCours, " ", CompareMethod.Text)
        ' Example: for the line "prendre 2 cp" with selStartLigne 9, iant becomes 9 and the next
        ' space is at 10. The word is "2" and selStartMot is 1.
        If iant - 1 <= selStartLigne And ifin + 1 > selStartLigne Then
            ExtraitMot = Mid(texteEnCours, iant, ifin - iant)
        End If
        If ExtraitMot <> "" Then
            selStartMot = selStartLigne - iant + 1
        Else
            selStartLigne = 0
        End If
    End Function

    ''' <summary>
    ''' Removes later entries that repeat both NumClasse and CodeClasse of an earlier one, keeping
    ''' the first occurrence. NbClasse is late-bound and is updated through ByRef.
    ''' </summary>
    Sub SupprimeClasseIdentique(ByRef NbClasse As Object, ByRef classe() As TypeClasse)
        Dim i, j As Short
        If NbClasse > 1 Then
            ' Going from the end toward the start means a removal only shifts entries that have
            ' already been checked.
            For i = NbClasse - 1 To 1 Step -1
                For j = i - 1 To 0 Step -1
                    If classe(i).NumClasse = classe(j).NumClasse And classe(i).CodeClasse = classe(j).CodeClasse Then Exit For
                Next j
                ' After Exit For, j still points at the match (0 or more). A full run of the inner
                ' loop leaves j at -1.
                If j >= 0 Then
                    For j = i To NbClasse - 2
                        classe(j) = classe(j + 1)
                    Next j
                    NbClasse = NbClasse - 1
                End If
            Next i
            ' Shrinks the array to the new count. Example: [A,B,A] loses its last A and ends as
            ' two elements.
            ReDim Preserve classe(NbClasse - 1)
        End If
    End Sub

    Sub SupprimeMedicaments(ByRef NumOrdo As Integer, ByRef Ordonnances As TypeOrdonnance)
        '---------------------------------------------------------------------------------------------------
        ' procedure : SupprimeMedicaments
        ' objet  : Supprimer de l'ordonnance du patient  tout les medicaments de l'ordonnance NumOrdo
        '---------------------------------------------------------------------------------------------------
        Dim i As Short
        Dim j As Short
        j = 0
        ' The For bound is computed once at loop entry, so decrementing NbMedicament inside does
        ' not shorten the scan. j is the write index of the next kept medicine.
        For i = 0 To Ordonnances.NbMedicament - 1
            If Ordonnances.Medicament(i).NumOrdoTraitement <> NumOrdo Then
                If i <> j Then Ordonnances.Medicament(j) = Ordonnances.Medicament(i)
                j = j + 1
            Else
                ' Only the count drops and the array keeps its size. Slots beyond the new count
                ' still hold old copies.
                Ordonnances.NbMedicament = Ordonnances.NbMedicament - 1
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Compacts the list the same way, but drops medicines flagged FlgordoEnCours and clears
    ''' FlgAlerte on every kept one.
    ''' </summary>
    Sub SupprimeMedicamentsEnCours(ByRef Ordonnances As TypeOrdonnance)
        Dim i As Short
        Dim j As Short

        j = 0
        For i = 0 To Ordonnances.NbMedicament - 1
            If Not Ordonnances.Medicament(i).FlgordoEnCours Then
                If i <> j Then Ordonnances.Medicament(j) = Ordonnances.Medicament(i)
                Ordonnances.Medicament(j).FlgAlerte = False
                j = j + 1
            Else
                Ordonnances.NbMedicament -= 1
            End If
        Next

        'contrôle
        If FlgDev Then
            ' In development builds, Stop halts here if the write index and the decremented count
            ' disagree.
            If j <> Ordonnances.NbMedicament Then Stop
        End If

    End Sub

    ''' <summary>
    ''' Cuts a posology unit at its first "/" and then at its first " par ". The match ignores case
    ''' because of Option Compare Text. Example: "2 comprimés par jour/kg" gives "2 comprimés".
    ''' </summary>
    Public Function SupprimeSlashUnitePoso(ByRef s As String) As String
        '---------------------------------------------------------------------------------------------------
        ' function : SupprimeSlashUnitePoso
        '---------------------------------------------------------------------------------------------------
        Dim l As String
        Dim i As Short
        l = s
        Do
            ' Cutting before the first "/" removes every later one, so the loop's second pass
            ' finds none and exits.
            i = InStr(l, "/", CompareMethod.Text)
            If i = 0 Then Exit Do
            l = Mid(l, 1, i - 1)
        Loop
        Do
            i = InStr(l, " par ", CompareMethod.Text)
            If i = 0 Then Exit Do
            l = Mid(l, 1, i - 1)
        Loop
        SupprimeSlashUnitePoso = l
    End Function

    ''' <summary>
    ''' Decodes the stored Allergie string into four lists: UV classes, medicines, substances, then
    ''' classes. It drops entries that the Vidal interface no longer knows about, and only the
    ''' in-memory lists change here.
    ''' </summary>
    Public Sub TransfertAllergieBaseMemoire(ByRef patient As TypePatient)
        Dim Allergie As String
        Dim version As String
        Dim strDebug As String
        Dim retourSQL As String
        Dim NbVers As Short
        Dim i As Short
        Dim nbSupprime As Short

        retourSQL = SelChampAvecNum(db_pat, "patient_data", "Allergie", patient.NumPatient, False, False)
        If Not FlgDev Then
            ' Outside development builds, any runtime error jumps to L1. That skips the remaining
            ' decoding and the CalculClasseAllergiePatient call.
            On Error GoTo L1
        End If
        patient.NbUvAllergieEcran = 0
        patient.NbMedicamentAllergieEcran = 0
        patient.NbSubstanceAllergieEcran = 0
        patient.NbClasseAllergieEcran = 0
        Allergie = retourSQL
        ' An empty column is replaced by a string holding only the format number 1, so it goes
        ' through the Case 1 path.
        If Allergie = "" Then
            Allergie = sep0 & "1" & sep0
        End If
        ' The first number is the format number, and only format 1 is decoded.
        NbVers = ExtrNum(Allergie, 0)

        Select Case NbVers
            Case 1
                version = Extr(Allergie, 0)
                patient.NbUvAllergieEcran = ExtrNum(version, 0)
                If patient.NbUvAllergieEcran > 0 Then ReDim patient.UvAllergieEcran(patient.NbUvAllergieEcran - 1)
                nbSupprime = 0
                ' The bound is fixed at entry, so every stored number is read from the section
                ' even after entries are dropped. This keeps the reading aligned with the stored
                ' data.
                For i = 0 To patient.NbUvAllergieEcran - 1
                    ' Writes at i - nbSupprime, so after a rejected entry the next one reuses its
                    ' slot. The count is decremented to match.
                    With patient.UvAllergieEcran(i - nbSupprime)
                        .NumClasse = ExtrNum(version, 0)
                        .CodeClasse = interface_vidal.getCodeClasseUVAllergie(.NumClasse, True)
                        If .CodeClasse = "" Then
                            MessageBox.Show("Une allergie à une UV non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                            For j As Integer = i + 1 To patient.NbUvAllergieEcran - 1
                                patient.UvAllergieEcran(j - 1) = patient.UvAllergieEcran(j)
                            Next j
                            patient.NbUvAllergieEcran -= 1
                            nbSupprime += 1
                        Else
                            .LibelleClasse = interface_vidal.getLibelleClasseUVAllergie(.NumClasse)
                            If FlgDev Then
                                .LibelleClasse = .LibelleClasse & " ( " & .NumClasse & " )"
                            End If
                        End If
                    End With
                Next i

                version = Extr(Allergie, 0)
                patient.NbMedicamentAllergieEcran = ExtrNum(version, 0)
                If patient.NbMedicamentAllergieEcran > 0 Then ReDim patient.MedicamentAllergieEcran(patient.NbMedicamentAllergieEcran - 1)
                nbSupprime = 0
                For i = 0 To patient.NbMedicamentAllergieEcran - 1
                    With patient.MedicamentAllergieEcran(i - nbSupprime)
                        .NumClasse = ExtrNum(version, 0)
                        .CodeClasse = interface_vidal.getNumProduitParCIP(.NumClasse)
                        ' A missing or zero product number triggers a second lookup: num in table
                        ' t4b, its f0 in table t00, and that row's f2 as the new NumClasse.
                        ' getNumProduitParCIP is then tried again.
                        If .CodeClasse = "" OrElse .CodeClasse = 0 Then 'CIP < Num BDM
                            Dim rs As Recordset
                            Dim rsProduit As Recordset
                            rs = SqlSelect(db_med, "t4b", "num = " & .NumClasse, "", "", "", "", 0, False)
                            If rs.EOF Then
                                .CodeClasse = ""
                            Else
                                ' Single quotes in f0 are doubled so the value can sit inside the
                                ' quoted SQL literal.
                                rsProduit = SqlSelect(db_med, "t00", "f0 = '" & Replace(rs.Fields("f0").Value & "", "'", "''") & "'", "", "", "", "", 0, False)
                                If rsProduit.EOF Then
                                    .CodeClasse = ""
                                Else
                                    .NumClasse = RemplaceNull(rsProduit.Fields("f2").Value, 0)
                                    .CodeClasse = interface_vidal.getNumProduitParCIP(.NumClasse)
                                End If
                                rsProduit.Close()
                            End If
                            rs.Close()
                        End If
                        ' A medicine is dropped only if both lookups left CodeClasse empty.
                        If .CodeClasse = "" Then
                            MessageBox.Show("Une allergie à un médicament non existant a été détectée, cette allergie va être supprimée : " & .NumClasse)
                            For j As Integer = i + 1 To patient.NbMedicamentAllergieEcran - 1
                                patient.MedicamentAllergieEcran(j - 1) = patient.MedicamentAllergieEcran(j)
                            Next j
                            patient.NbMedicamentAllergieEcran -= 1
                            nbSupprime += 1
                        Else
                            .LibelleClasse = interface_vidal.getLibelleClasseMedicamentDeNum(.CodeClasse)
                            If FlgDev Then
                                .LibelleClasse = .LibelleClasse & " ( " & .NumClasse & " )"
                            End If
                        End If
                    End With
                Next i

                ' The substance section works like the UV section, but in development builds the
                ' label shows CodeClasse rather than NumClasse.
                version = Extr(Allergie, 0)
                patient.NbSubstanceAllergieEcran = ExtrNum(version, 0)
                If patient.NbSubstanceAllergieEcran > 0 Then ReDim patient.SubstanceAllergieEcran(patient.NbSubstanceAllergieEcran - 1)
                nbSupprime = 0
                For i = 0 To patient.NbSubstanceAllergieEcran - 1
                    With patient.SubstanceAllergieEcran(i - nbSupprime)
                        .NumClasse = ExtrNum(version, 0)
                        .CodeClasse = interface_vidal.getCodeClasseSubstance(.NumClasse, True)
                        If .CodeClasse = "" Then
                            MessageBox.Show("Une allergie à une substance non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                            For j As Integer = i + 1 To patient.NbSubstanceAllergieEcran - 1
                                patient.SubstanceAllergieEcran(j - 1) = patient.SubstanceAllergieEcran(j)
                            Next j
                            patient.NbSubstanceAllergieEcran -= 1
                            nbSupprime += 1
                        Else
                            .LibelleClasse = interface_vidal.getLibelleAllergieSubstance(.NumClasse)
                            If FlgDev Then
                                .LibelleClasse = .LibelleClasse & " ( " & .CodeClasse & " )"
                            End If
                        End If
                    End With
                Next i

                ' Classes have no code lookup, so an empty label is what marks an entry as
                ' unknown.
                version = Extr(Allergie, 0)
                patient.NbClasseAllergieEcran = ExtrNum(version, 0)
                If patient.NbClasseAllergieEcran > 0 Then ReDim patient.ClasseAllergieEcran(patient.NbClasseAllergieEcran - 1)
                nbSupprime = 0
                For i = 0 To patient.NbClasseAllergieEcran - 1
                    With patient.ClasseAllergieEcran(i - nbSupprime)
                        .NumClasse = ExtrNum(version, 0)
                        ' The second argument True is passed here as in the other class and
                        ' substance lookups.
                        .LibelleClasse = interface_vidal.getLibelleClasse(.NumClasse, True)
                        If .LibelleClasse = "" Then
                            MessageBox.Show("Une allergie à une classe non existante a été détectée, cette allergie va être supprimée : " & .NumClasse)
                            For j As Integer = i + 1 To patient.NbClasseAllergieEcran - 1
                                patient.ClasseAllergieEcran(j - 1) = patient.ClasseAllergieEcran(j)
                            Next j
                            patient.NbClasseAllergieEcran -= 1
                            nbSupprime += 1
                        End If
                    End With
                Next i
            ' An unknown format number leaves all four counts at 0 and reports through StopDev.
            Case Else
                strDebug = "Erreur Case dans DeCompAllergiePatient: " & NbVers
                StopDev(strDebug)
        End Select
        ' CalculClasseAllergiePatient runs only after decoding finishes without an error jump.
        interface_vidal.CalculClasseAllergiePatient(patient)
L1:
        ' Round-trip check: the lists are re-encoded with the stored string's first character as
        ' separator and compared with the stored text. A string shortened by removals will differ.
        If FlgControleDecomp And retourSQL <> "" Then
            strDebug = CompAllergiePatient(patient, Left(retourSQL, 1))
            stopdevDifferenceString(retourSQL, strDebug)
        End If
    End Sub

    ''' <summary>
    ''' Decodes the stored forbidden-items string into medicine, substance and route lists, in that
    ''' order. Unlike allergies, no entry is checked or dropped.
    ''' </summary>
    Private Sub DecompInterditPatient(ByRef sInterdit As String, ByRef patient As TypePatient)
        Dim strDebug As String
        Dim s As String
        Dim interdit As String
        Dim nom As String
        Dim version As String
        Dim nbVers, i As Short

        If Not FlgDev Then
            On Error GoTo L1
        End If

        patient.NbMedicamentInterdit = 0
        patient.NbVoieInterdit = 0
        patient.NbSubstanceInterdit = 0


        s = sInterdit
        ' An empty value becomes a bare format-1 string, so all three counts stay 0.
        If s = "" Then s = sep0 & "1" & sep0
        nbVers = ExtrNum(s, 0)

        ' The arrays are resized only for positive counts, so with a count of 0 the previous array
        ' contents stay in place.
        Select Case nbVers
            Case 1
                interdit = Extr(s, 0)
                patient.NbMedicamentInterdit = ExtrNum(interdit, 0)
                If patient.NbMedicamentInterdit > 0 Then
                    ReDim patient.MedicamentInterdit(patient.NbMedicamentInterdit - 1)
                    For i = 0 To patient.NbMedicamentInterdit - 1
                        With patient.MedicamentInterdit(i)
                            .NumClasse = ExtrNum(interdit, 0)
                            nom = interface_vidal.getLibelleClasseMedicamentDeNum(.NumClasse)
                            If FlgDev Then
                                nom = nom & " ( " & .NumClasse & " )"
                            End If
                            .LibelleClasse = nom
                        End With
                    Next i
                End If
                interdit = Extr(s, 0)
                patient.NbSubstanceInterdit = ExtrNum(interdit, 0)
                If patient.NbSubstanceInterdit > 0 Then
                    ReDim patient.SubstanceInterdit(patient.NbSubstanceInterdit - 1)
                    For i = 0 To patient.NbSubstanceInterdit - 1
                        With patient.SubstanceInterdit(i)
                            .NumClasse = ExtrNum(interdit, 0)
                            .CodeClasse = interface_vidal.getCodeClasseSubstance(.NumClasse, True)
                            nom = interface_vidal.getLibelleAllergieSubstance(.NumClasse)
                            version = interface_vidal.getLibelleSubstance(.CodeClasse, True)
                            ' The local named version holds the substance label here. It is
                            ' appended in parentheses only when it differs from the allergy label.
                            If nom <> version Then nom = nom & " ( " & version & " )"
                            If FlgDev Then
                                nom = nom & " ( " & .NumClasse & "  " & .CodeClasse & " )"
                            End If
                            .LibelleClasse = nom
                        End With
                    Next i
                End If
                interdit = Extr(s, 0)
                patient.NbVoieInterdit = ExtrNum(interdit, 0)
                If patient.NbVoieInterdit > 0 Then
                    ReDim patient.VoieInterdit(patient.NbVoieInterdit - 1)
                    For i = 0 To patient.NbVoieInterdit - 1
                        With patient.VoieInterdit(i)
                            .NumClasse = ExtrNum(interdit, 0)
                            nom = interface_vidal.getLibelleVoie(.NumClasse)
                            If FlgDev Then
                                nom = nom & " ( " & .NumClasse & " )"
                            End If
                            .LibelleClasse = nom
                        End With
                    Next i
                End If
            Case Else
                strDebug = "Erreur Case dans DecompInterditPatient: " & nbVers
                StopDev(strDebug)
        End Select
L1:
        ' Re-encodes the lists with the stored string's first character as separator and compares
        ' the result with sInterdit when FlgControleDecomp is set.
        If FlgControleDecomp And sInterdit <> "" Then
            strDebug = CompInterditPatient(patient, Left(sInterdit, 1))
            stopdevDifferenceString(sInterdit, strDebug)
        End If
    End Sub

    ''' <summary>
    ''' Reads the patient's Interdit column and passes it through MajInterditVersion8 before
    ''' decoding. The decoding step depends on that order.
    ''' </summary>
    Public Sub TransfertInterditBaseMemoire(ByRef patient As TypePatient)
        Dim sInterdit As String
        sInterdit = SelChampAvecNum(db_pat, "patient_data", "Interdit", patient.NumPatient, False, False)
        MajInterditVersion8(sInterdit, patient)
        DecompInterditPatient(sInterdit, patient)
    End Sub

    ''' <summary>
    ''' Loads pathologies from the patient's record when one exists, then removes repeated NumClasse
    ''' values, keeping the first occurrence.
    ''' </summary>
    Public Sub TransfertPathoBaseMemoire(ByRef patient As TypePatient)
        Dim i, j As Short
        Dim rs As Recordset

        rs = SelEnrNum(db_pat, "patient_data", patient.NumPatient)
        If rs.RecordCount > 0 Then DecompPathoPatient(rs.Fields("Pathologie").Value, patient)
        rs.Close()
        rs = Nothing
        ' Supprime les pathologies en double
        i = 1
        ' The count is checked on every pass, so it shrinks as duplicates are removed.
        Do While i < patient.NbClassePatho
            For j = 0 To i - 1
                If patient.ClassePatho(i).NumClasse = patient.ClassePatho(j).NumClasse Then Exit For
            Next j
            ' If j < i, a match was found. The entries after i are shifted down over it.
            If j < i Then
                For j = i + 1 To patient.NbClassePatho - 1
                    patient.ClassePatho(j - 1) = patient.ClassePatho(j)
                Next j
                patient.NbClassePatho -= 1
            Else
                ' i advances only when nothing was removed, because a removal brings an unchecked
                ' entry into slot i. Example: [5,7,5,5] becomes [5,7].
                i = i + 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Encodes the pathologies with sep0 and updates the patient's row. The result is always an
    ''' empty string.
    ''' </summary>
    Public Function TransfertPathoMemoireBase(ByRef patient As TypePatient) As String
        SqlInit()
        SqlAjout("Pathologie", CompPathoPatient(patient, sep0), False)
        SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient, 0, False)
        Return ""
    End Function

    ''' <summary>
    ''' Writes the encoded forbidden-items string back to the patient's row. SqlInit must come
    ''' first, so that only this column is sent by SqlUpdate.
    ''' </summary>
    Public Sub TransfertInterditMemoireBase(ByRef patient As TypePatient)
        SqlInit()
        SqlAjout("interdit", CompInterditPatient(patient, sep0), False)
        SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient, 0, False)
    End Sub

    ''' <summary>
    ''' Writes the allergy lists back using the same encoder with sep0. Entries dropped during
    ''' decoding disappear from the stored value here.
    ''' </summary>
    Public Sub TransfertAllergieMemoireBase(ByRef patient As TypePatient)
        SqlInit()
        SqlAjout("Allergie", CompAllergiePatient(patient, sep0), False)
        SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient, 0, False)
    End Sub
End Module
