' Maintains, for each medicine, a square matrix of conversion factors between its units. It also
' registers patient variables in the shared database, rounds prices and quantities, and matches a
' medicine's allergy classes and substances against the patient's. zzzAjouteK adds one known
' factor between two units and fills in the factors that follow from it. TestK checks whether the
' matrix is complete, and InitUnitePoso calls zzzCalculUniteContenu when it is not. Allergy
' entries are collected with the Ajoute*Allergie helpers; CalculInteractionAllergie compares them
' and stores its result in slot 9 of the medicine's interaction arrays. CompAllergiePatient
' serialises the patient's on-screen allergy lists into one separated string.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports Teleservices.interface_generale
Imports Teleservices.StringUtil
Imports Teleservices
Imports DAO
Imports System.Runtime.InteropServices.Marshal

Partial Module BBasFrmOrdonnance


    ''' <summary>
    ''' Row 0 and column 0 of Medicament.k hold unit numbers as headers, and cells 1..Nbk hold
    ''' factors, where 0 means unknown. The rules are k(a,c) = k(a,b) * k(b,c) and k(b,a) = 1 /
    ''' k(a,b). The method records k(i1,i2) = k for the two units, adding either unit as a new index
    ''' if needed, then derives the other factors it can from known ones.
    ''' </summary>
    Public Sub zzzAjouteK(ByRef NumUnite1 As Integer, ByRef k As Double, ByRef NumUnite2 As Integer, ByRef Medicament As TypeMedicament)
        Dim i1 As Short
        Dim i2 As Short
        Dim i As Short
        Dim Unite1 As TypeUnite
        Dim Unite2 As TypeUnite
        Dim k1 As Double
        Dim NbkInitial As Short

        Dim ModifK As Boolean
        '------------------------------------------------------------------------
        If NumUnite1 > 0 And NumUnite2 > 0 And k <> 0 Then
            ' Snapshot of the count before any unit is added, so later tests can tell whether i1
            ' or i2 existed before this call.
            NbkInitial = Medicament.Nbk
            With Medicament
                ' When the unit is not found, the loop ends with i1 = Nbk + 1, which is exactly
                ' the slot a new unit takes.
                For i1 = 1 To .Nbk
                    If .k(0, i1) = NumUnite1 Then Exit For
                Next
                If i1 > Medicament.Nbk Then
                    ' When the count is zero and the array has no room beyond index 0, no header
                    ' is written, but i1 stays 1 and the cells at that index are still assigned
                    ' below.
                    If Medicament.Nbk = 0 And UBound(Medicament.k, 1) = 0 Then
                        'premiere autorine
                    ElseIf Medicament.Nbk < UBound(Medicament.k, 1) Then
                        ' The unit number is written both as a row header and as a column header
                        ' so that either direction of lookup finds it.
                        Medicament.k(0, i1) = NumUnite1
                        Medicament.k(i1, 0) = NumUnite1
                        Medicament.Nbk = Medicament.Nbk + 1
                    Else
                        StopDev("")
                    End If
                End If
                ' This search runs after NumUnite1 may have been added, so it also sees that unit;
                ' if both numbers are equal, i2 ends up equal to i1.
                For i2 = 1 To .Nbk
                    If .k(0, i2) = NumUnite2 Then Exit For
                Next
                If i2 > Medicament.Nbk Then
                    If Medicament.Nbk = 0 And UBound(Medicament.k, 1) = 0 Then
                        'premiere autorine
                    ElseIf Medicament.Nbk < UBound(Medicament.k, 1) Then
                        Medicament.k(0, i2) = NumUnite2
                        Medicament.k(i2, 0) = NumUnite2
                        Medicament.Nbk = Medicament.Nbk + 1
                    Else
                        StopDev("")
                    End If
                End If
                ' These checks run only in development mode and before any overwrite. An existing
                ' nonzero factor must already equal k, or 1/k for the reverse cell; otherwise
                ' StopDev is raised.
                If FlgDev Then
                    Unite1 = vidal.interface_vidal.LectureUniteParNum(.k(i1, 0))
                    Unite2 = vidal.interface_vidal.LectureUniteParNum(.k(i2, 0))
                    If .k(i1, i1) <> 1 And .k(i1, i1) <> 0 Then
                        StopDev("Medicament = " & .LibelleMed & "  Controle K (.k(i1, i1) <> 1) i1=" & i & "  i2=" & i2 & "  k=" & k)
                    End If
                    If .k(i2, i2) <> 1 And .k(i2, i2) <> 0 Then
                        StopDev("Medicament = " & .LibelleMed & "  Controle K (.k(i2, i2) <> 1) i1=" & i & "  i2=" & i2 & "  k=" & k)
                    End If
                    If .k(i1, i2) <> 0 And zzzControleEgal(.k(i1, i2), k) = False Then
                        StopDev("Medicament = " & .LibelleMed & "  Controle K (.k(i1, i2) <> k) i1=" & i & "  i2=" & i2 & "  k=" & k)
                    End If
                    If .k(i2, i1) <> 0 And zzzControleEgal(.k(i2, i1), 1 / k) = False Then
                        StopDev("Medicament = " & .LibelleMed & "  Controle K (.k(i2, i1) <> 1 / k) i1=" & i & "  i2=" & i2 & "  k=" & k)
                    End If
                End If
                ' Diagonal cells are set to 1 and the pair is stored in both directions, which
                ' keeps k(i1,i2) * k(i2,i1) = 1.
                .k(i1, i1) = 1
                .k(i2, i2) = 1
                .k(i1, i2) = k
                .k(i2, i1) = 1 / k
                ' Propagation runs only when at least one of the two units was already in the
                ' matrix. If both are new, they are linked only to each other.
                If i1 <= NbkInitial Or i2 <= NbkInitial Then
                    For i = 1 To .Nbk
                        ' Fills column i1 from column i2 through k(i,i1) = k(i,i2) / k. Example:
                        ' with k(1,2)=1000 and a new pair i1=3, i2=2 with k=5, this gives
                        ' k(1,3)=200 and k(3,1)=0.005.
                        If .k(i, i1) = 0 And .k(i, i2) <> 0 Then
                            k1 = .k(i, i2) / k
                            If .k(i, i1) <> k1 And .k(i, i1) <> 0 Then
                                StopDev("")
                            End If
                            .k(i, i1) = k1
                            If .k(i1, i) <> 1 / k1 And .k(i1, i) <> 0 Then
                                StopDev("")
                            End If
                            ' ModifK is set only when the reverse cell was still unknown before it
                            ' is overwritten.
                            If .k(i1, i) = 0 Then ModifK = True
                            .k(i1, i) = 1 / .k(i, i1)
                        End If
                        ' Same chain in the other direction, k(i,i2) = k(i,i1) * k. Example:
                        ' k(1,2)=1000 with i1=2, i2=3 and k=5 gives k(1,3)=5000 and k(3,1)=1/5000.
                        If .k(i, i2) = 0 And .k(i, i1) <> 0 Then
                            k1 = k * .k(i, i1)
                            If .k(i, i2) <> k1 And .k(i, i2) <> 0 Then
                                StopDev("")
                            End If
                            .k(i, i2) = k * .k(i, i1)
                            If .k(i2, i) <> 1 / k1 And .k(i2, i) <> 0 Then
                                StopDev("")
                            End If
                            If .k(i2, i) = 0 Then ModifK = True
                            .k(i2, i) = 1 / .k(i, i2)
                        End If
                    Next
                    ' Second pass over the lower triangle. Each unknown cell is derived from a 2×2
                    ' rectangle of known neighbours, because k(a,b-1) * k(c,b) / k(c,b-1) reduces
                    ' to k(a,b) under the chain rule. Example: k(3,1)=10, k(2,2)=1 and k(2,1)=4
                    ' give k(3,2)=2.5. When several rectangles apply, the last one tested wins.
                    For i1 = 2 To .Nbk
                        For i2 = 1 To i1 - 1
                            If .k(i1, i2) = 0 Then
                                If i1 < .Nbk And i2 > 1 Then
                                    If .k(i1, i2 - 1) <> 0 And .k(i1 + 1, i2) <> 0 And .k(i1 + 1, i2 - 1) <> 0 Then
                                        .k(i1, i2) = .k(i1, i2 - 1) * .k(i1 + 1, i2) / .k(i1 + 1, i2 - 1)
                                    End If
                                End If
                                ' i1 starts at 2, so only the i2 part of this test can fail.
                                If i1 > 1 And i2 > 1 Then
                                    If .k(i1, i2 - 1) <> 0 And .k(i1 - 1, i2) <> 0 And .k(i1 - 1, i2 - 1) <> 0 Then
                                        .k(i1, i2) = .k(i1, i2 - 1) * .k(i1 - 1, i2) / .k(i1 - 1, i2 - 1)
                                    End If
                                End If
                                If i1 > 1 And i2 < .Nbk Then
                                    If .k(i1, i2 + 1) <> 0 And .k(i1 - 1, i2) <> 0 And .k(i1 - 1, i2 + 1) <> 0 Then
                                        .k(i1, i2) = .k(i1, i2 + 1) * .k(i1 - 1, i2) / .k(i1 - 1, i2 + 1)
                                    End If
                                End If
                                If i1 < .Nbk And i2 < .Nbk Then
                                    If .k(i1, i2 + 1) <> 0 And .k(i1 + 1, i2) <> 0 And .k(i1 + 1, i2 + 1) <> 0 Then
                                        .k(i1, i2) = .k(i1, i2 + 1) * .k(i1 + 1, i2) / .k(i1 + 1, i2 + 1)
                                    End If
                                End If
                                ' The upper-triangle mirror is written only when a factor was
                                ' found, so an unresolved cell stays 0 in both halves.
                                If .k(i1, i2) <> 0 Then .k(i2, i1) = 1 / .k(i1, i2)
                                ' ModifK is set for every zero cell visited, even when no
                                ' rectangle could fill it.
                                ModifK = True
                            End If
                        Next
                    Next
                End If
                If i1 > NbkInitial Or i2 > NbkInitial Or ModifK = True Then
                End If
            End With
        Else
            ' Reached when either unit number is zero or negative, or when the factor is 0; the
            ' matrix is not touched.
            StopDev("")
        End If
    End Sub
    '-----------------------------------------------------------------------------------
    '                   Initialisation de l'unite de posologie
    '                   Elle a été mise sous forme d'une procédure
    '                   car elle est appelée dans deux endroits
    '-----------------------------------------------------------------------------------
    Public Sub InitUnitePoso(ByRef Medicament As TypeMedicament)
        ' UnitePrise is registered as a quantity unit before the three labels are parsed, in the
        ' order dosage, public label, then medicine label.
        AjouteUniteQuantiteParUnite(Medicament.UnitePrise, Medicament, False)
        zzzInitUnitePoso(Medicament.LibelleDosage, Medicament)
        zzzInitUnitePoso(Medicament.LibellePublicMed, Medicament)
        zzzInitUnitePoso(Medicament.LibelleMed, Medicament)
        ' zzzCalculUniteContenu is called only when TestK finds an unknown factor or a quantity
        ' unit missing from the headers.
        If TestK(Medicament) = False Then Call vidal.interface_vidal.zzzCalculUniteContenu(Medicament)
    End Sub

    '21/04/2020 on teste si la matrice K est correctement renseignée
    Function TestK(ByRef Medicament As TypeMedicament) As Boolean
        Dim i As Short
        Dim j As Short

        ' With Nbk of 0 or 1, the triangle loop does not run, so the result starts and can stay
        ' True.
        TestK = True
        For i = 2 To Medicament.Nbk
            For j = 1 To i - 1
                ' Exit For leaves only the inner loop; the outer loop keeps scanning, but the
                ' result is already False and is not set back to True.
                If Medicament.k(i, j) = 0 Then
                    TestK = False
                    Exit For
                End If
            Next
        Next

        '05/02/2021
        If TestK = True Then
            ' The second check requires every quantity unit's number to appear as a row header
            ' k(j,0) between 1 and Nbk. A list with no quantity units passes.
            For i = 0 To Medicament.NbUniteQuantite - 1
                For j = 1 To Medicament.Nbk
                    If Medicament.UniteQuantite(i).NumUnite = Medicament.k(j, 0) Then
                        Exit For
                    End If
                Next
                If j > Medicament.Nbk Then
                    TestK = False
                    Exit For
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Returns True when the unaccented LibelleUnite begins with the unaccented generic label,
    ''' ignoring case.
    ''' </summary>
    Public Function TestSynonymeUniteParLibelle(ByRef LibelleUnite As String, ByRef LibelleUniteGenerique As String) As Boolean
        Dim libelle1, libelle2 As String
        TestSynonymeUniteParLibelle = False
        libelle1 = SupprimeTousLesAccents(LibelleUnite)
        libelle2 = SupprimeTousLesAccents(LibelleUniteGenerique)
        ' Example: "Comprimés" and "comprime" become "Comprimes" and "comprime"; InStr returns 1,
        ' so the result is True. For "Gélule" and "comprime" InStr returns 0, so the result is
        ' False.
        TestSynonymeUniteParLibelle = VB.InStr(libelle1, libelle2, CompareMethod.Text) = 1
    End Function

    '*****************************************************************************************************
    '         Controle syntaxique des libelles d'unités de semp ou de poso : uniteSemp
    '         Parseur qui vérifie que le libelle vidal est strictement identique au libelle calcule par le parseur (avec les accents)
    '*****************************************************************************************************
    Public Sub DecompUniteSemp(ByRef sUniteSemp As String, ByRef uniteSemp As TypeUnite)
        ' After a valid parse, the whole structure is replaced by the record read by its unit
        ' number, so any field set by the parser is overwritten by the stored unit.
        DecompUnite(sUniteSemp, uniteSemp)
        If uniteSemp.FlgValide Then uniteSemp = vidal.interface_vidal.LectureUniteParNum(uniteSemp.NumUnite)
    End Sub

    Public Sub ModificationBaseVariablesPhysio()
        ' Age and Sexe are looked up only and get 0 if absent. The other six are inserted when
        ' absent, or have their row rewritten when present.
        NumVarPhysio(0) = AjouteVariablePhysio("Age", "an", -0.25, 120, True, False)
        NumVarPhysio(1) = AjouteVariablePhysio("Poids", "kg", 0, 135, False, False)
        NumVarPhysio(2) = AjouteVariablePhysio("Date Aménorrhée", "sem", 0, 42, False, True)
        NumVarPhysio(3) = AjouteVariablePhysio("Date Allaitement", "sem", 0, 52, False, True)
        NumVarPhysio(4) = AjouteVariablePhysio("Clairance de la Créatinine", "ml/min", 0, 100, False, False)
        NumVarPhysio(5) = AjouteVariablePhysio("Sexe", "", 0, 1, True, False)
        NumVarPhysio(6) = AjouteVariablePhysio("Taille", "cm", 0, 300, False, False)
        NumVarPhysio(7) = AjouteVariablePhysio("Débit de Filtration Glomérulaire", "mL/min/1,73 m^2", 0, 100, False, False)
    End Sub


    '*****************************************************************************************************
    '         AjouteVariablePhysio : ajoute une variable patient dans la base de données
    '                  NomVariable : nom de la variable
    '                  UniteVariable : unité de la variable
    '                  min : valeur minimum de la variable
    '                  max : valeur maximum de la variable
    '                  FlgRechercheNumSeulement : si VRAI, on effectue uniquement la recherche du numéro
    '                      sans inserer la variable. Cette option est utilisée pour la lecture
    '                      des variables patient à l'ouverture de la table par une requête SQL beaucoup
    '                      trop fastidieuse, car toutes les variables patients n'ont pas tous les champs remplis.
    '*****************************************************************************************************
    Function AjouteVariablePhysio(ByRef NomVariable As String, ByRef UniteVariable As String, ByRef min As Object, ByRef max As Object, _
                                ByRef FlgRechercheNumSeulement As Boolean, Optional ByRef FlgUnique As Boolean = False) As Integer
        Dim i As Short
        Dim enreg As Recordset
        Dim nouveauNum As Integer
        nouveauNum = 0
        ' The '*' is the Jet/DAO LIKE wildcard, so the query returns every name ending with
        ' NomVariable. The loop below keeps only the row whose trimmed name equals it, compared
        ' case-insensitively under Option Compare Text.
        enreg = basSQL.SqlSelect(BasCommun.db_com, "var_base", " nom LIKE '*" & basSQL.SqlCtrlLike(NomVariable, False) & "'", "", "", "", "", 0, False)
        For i = 0 To enreg.RecordCount - 1
            If VB.Trim(enreg.Fields.Item("nom").Value) = VB.Trim(NomVariable) Then
                nouveauNum = enreg.Fields.Item("num").Value
                Exit For
            Else
                enreg.MoveNext()
            End If
        Next
        enreg.Close()
        '------------------------------------------------------------------------------------------------------
        ' La variable n'est pas trouvée dans la table des variables patient
        ' Création d'une ligne dans cette table
        '------------------------------------------------------------------------------------------------------
        If FlgRechercheNumSeulement = False Then
            basSQL.SqlInit()
            basSQL.SqlAjout("num_forme", CShort(2), False)
            ' The name is written only for a new row, so an existing row keeps its stored name
            ' while its other fields are replaced.
            If nouveauNum = 0 Then basSQL.SqlAjout("nom", NomVariable, False) '26/11/2015
            basSQL.SqlAjout("couleur", "0", False)
            basSQL.SqlAjout("unite", UniteVariable, False)
            basSQL.SqlAjout("saisie", True, False)
            basSQL.SqlAjout("calcul", False, False)
            basSQL.SqlAjout("suivie", True, False)
            basSQL.SqlAjout("non_prescriptible", True, False)
            basSQL.SqlAjout("clasthe01", 1, False)
            basSQL.SqlAjout("descriptif", NomVariable, False)
            ' Bounds are packed between sep0 separators, each prefixed with "0". Example: min 0
            ' and max 135 give sep0 & "00" & sep0 & "0135" & sep0.
            basSQL.SqlAjout("param1", sep0 & "0" & min & sep0 & "0" & max & sep0, False)
            basSQL.SqlAjout("param2", " ", False)
            '------------------------------------------------------------------------------------------
            ' On doit inserer une variable. Les variables patient sont numérotées de 1 à 999 dans
            ' la base. Les variables inserées par l'utilisateur ont un numéro > à 999
            '------------------------------------------------------------------------------------------
            If nouveauNum = 0 Then
                ' Starting from the highest number and moving backwards, the first number under
                ' 1000 plus one becomes the new number. Example: existing 998, 1001 and 1500 give
                ' 999.
                enreg = basSQL.SqlSelect(BasCommun.db_com, "var_base", "", "num", "num", "", "", 0, False)
                enreg.MoveLast(0)
                Do
                    If enreg.Fields.Item("num").Value < 1000 Then
                        nouveauNum = enreg.Fields.Item("num").Value + 1
                        Exit Do
                    Else
                        enreg.MovePrevious()
                    End If
                Loop
                enreg.Close()
                basSQL.SqlAjout("num", nouveauNum, False)
                ' The value returned by SqlInsert replaces the computed number and becomes the
                ' function's result.
                nouveauNum = basSQL.SqlInsert(BasCommun.db_com, "var_base", 0)
            Else
                '26/11/2015
                basSQL.SqlUpdate(BasCommun.db_com, "var_base", "where num = " & nouveauNum, 0, False)
            End If
        End If
        ' Returns 0 when the variable was not found and only a lookup was requested.
        AjouteVariablePhysio = nouveauNum
    End Function

    Function ArrondiPrix(ByRef prix As Single) As Single
        ' Adding 0.49 instead of 0.5 rounds up only from a third decimal of about 0.51. Example:
        ' 12.345 gives Int(1234.99)/100 = 12.34, and 12.346 gives Int(1235.09)/100 = 12.35.
        ArrondiPrix = Int(prix * 100 + 0.49) / 100
    End Function

    Function ArrondiSingle(ByRef Valeur As Single) As Single
        ' Same rule at three decimals. Example: 1.2345 gives Int(1234.99)/1000 = 1.234.
        ArrondiSingle = Int(Valeur * 1000 + 0.49) / 1000
    End Function

    ''' <summary>
    ''' Runs two passes, classes then substances. Each match adds one to the count and appends a
    ''' four-line block to libelle. The count and the text are returned and also stored in slot 9 of
    ''' the medicine's interaction arrays.
    ''' </summary>
    Public Function CalculInteractionAllergie(ByRef Medicament As TypeMedicament, ByRef patient As TypePatient, Optional ByRef libelle As String = "") As Short
        Dim i As Short
        Dim j As Short
        Dim NiveauClasse As Short
        Dim Nb As Short
        Dim Trouve As Boolean
        libelle = ""
        Trouve = False
        Nb = 0
        ' Level pairs are tried in the order (medicine 1, patient 1), (1,2), (2,1), (2,2). The
        ' first pair that yields any match ends the pass, so matches at later levels are not
        ' reported.
        For NiveauClasse = 1 To 2
            For j = 1 To 2
                For i = 0 To patient.NbClasseAllergiePatient - 1
                    For k As Short = 0 To Medicament.NbClasseAllergieMed - 1
                        If Medicament.ClasseAllergieMed(k).NiveauClasse = NiveauClasse And patient.ClasseAllergiePatient(i).NiveauClasse = j Then
                            If interface_vidal.CompareClasseAllergie(patient.ClasseAllergiePatient(i).NumClasse, Medicament.ClasseAllergieMed(k).NumClasse) Then
                                Nb = Nb + 1
                                libelle = libelle & Medicament.LibelleTraitement & "   <=>   " & patient.ClasseAllergiePatient(i).DefinitionClasse & "   ( Date Maj: " & Medicament.DateMaj & " )" & CrLf
                                libelle = libelle & "   " & Medicament.ClasseAllergieMed(k).LibelleClasse & "   <=>   " & patient.ClasseAllergiePatient(i).LibelleClasse & CrLf
                                libelle = libelle & "Cette allergie contre indique la prescription de ce médicament" & CrLf
                                libelle = libelle & CrLf
                                Trouve = True
                            End If
                        End If
                    Next
                Next
                If Trouve Then Exit For
            Next
            If Trouve Then Exit For
        Next
        ' Trouve is reset so that the substance pass is not cut short by a class match. Nb keeps
        ' counting across both passes.
        Trouve = False
        For NiveauClasse = 1 To 2
            For j = 1 To 2
                For i = 0 To patient.NbSubstanceAllergiePatient - 1
                    For k As Short = 0 To Medicament.NbSubstanceAllergieMed - 1
                        If Medicament.SubstanceAllergieMed(k).NiveauClasse = NiveauClasse And patient.SubstanceAllergiePatient(i).NiveauClasse = j Then
                            If interface_vidal.CompareSubstance(patient.SubstanceAllergiePatient(i).CodeClasse, Medicament.SubstanceAllergieMed(k).CodeClasse) Then
                                Nb = Nb + 1
                                libelle = libelle & Medicament.LibelleTraitement & "   <=>   " & patient.SubstanceAllergiePatient(i).DefinitionClasse & "   ( Date Maj: " & Medicament.DateMaj & " )" & CrLf
                                libelle = libelle & "   " & Medicament.SubstanceAllergieMed(k).LibelleClasse & "   <=>   " & patient.SubstanceAllergiePatient(i).LibelleClasse & CrLf
                                libelle = libelle & "Cette allergie contre indique la prescription de ce médicament" & CrLf
                                libelle = libelle & CrLf
                                Trouve = True
                            End If
                        End If
                    Next
                Next
                If Trouve Then Exit For
            Next
            If Trouve Then Exit For
        Next
        ' The trailing reference line is added only when at least one match was written; CType(9,
        ' String) produces "9".
        If libelle <> "" Then libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & CType(9, String) & ")" & CrLf & CrLf
        Medicament.Interaction_Renamed(9) = Nb
        Medicament.LibelleInteraction(9) = libelle
        CalculInteractionAllergie = Nb
    End Function

    ''' <summary>
    ''' Adds an entry unless one with the same class number and the same definition is already
    ''' present. The array grows by exactly one, so the caller's count must match the number of
    ''' filled entries. Returns True only when an entry was added.
    ''' </summary>
    Public Function AjouteClasseAllergie(ByVal NumClasse As Integer, ByVal DefinitionClasse As String, ByVal NiveauClasse As Short, ByRef NbClasseAllergie As Integer, ByRef ClasseAllergie() As TypeClasse) As Boolean
        Dim i As Short
        AjouteClasseAllergie = False
        For i = 0 To NbClasseAllergie - 1
            If NumClasse = ClasseAllergie(i).NumClasse And DefinitionClasse = ClasseAllergie(i).DefinitionClasse Then Exit For
        Next
        If i >= NbClasseAllergie Then
            ' ReDim Preserve to upper bound NbClasseAllergie makes room for exactly one more entry
            ' at that index.
            ReDim Preserve ClasseAllergie(NbClasseAllergie)
            With ClasseAllergie(NbClasseAllergie)
                .NumClasse = NumClasse
                .LibelleClasse = vidal.interface_vidal.getLibelleClasse(NumClasse, False)
                .DefinitionClasse = DefinitionClasse
                .NiveauClasse = NiveauClasse
            End With
            NbClasseAllergie = NbClasseAllergie + 1
            AjouteClasseAllergie = True
        End If
    End Function

    ''' <summary>
    ''' Unlike the class version, a duplicate is judged by substance code alone, so a second
    ''' definition for the same code is dropped. The result stays False when nothing is added.
    ''' </summary>
    Public Function AjouteSubstanceAllergie(ByVal CodeSubstance As String, ByVal DefinitionClasse As String, ByVal NiveauClasse As Short, ByRef NbSubstanceAllergie As Integer, ByRef SubstanceAllergie() As TypeClasse) As Boolean
        Dim i As Short

        For i = 0 To NbSubstanceAllergie - 1
            If CodeSubstance = SubstanceAllergie(i).CodeClasse Then Exit For
        Next
        If i >= NbSubstanceAllergie Then
            ' The array grows by one slot, kept in step with NbSubstanceAllergie, which is
            ' incremented just below.
            ReDim Preserve SubstanceAllergie(NbSubstanceAllergie)
            With SubstanceAllergie(NbSubstanceAllergie)
                .CodeClasse = CodeSubstance
                .LibelleClasse = vidal.interface_vidal.getLibelleSubstance(CodeSubstance, False)
                .DefinitionClasse = DefinitionClasse
                .NiveauClasse = NiveauClasse
            End With
            NbSubstanceAllergie = NbSubstanceAllergie + 1
            AjouteSubstanceAllergie = True
        End If
    End Function

    ''' <summary>
    ''' Builds sep, 1, sep, then four groups in the order UV, médicament, substance and classe, each
    ''' followed by sep. A group is the count between sub-separators, followed by each NumClasse and
    ''' a sub-separator.
    ''' </summary>
    Public Function CompAllergiePatient(ByRef patient As TypePatient, sep As String) As String
        Dim i As Short
        Dim sul, susuls, sussep As String

        ' The sub-separator comes from SepSuivant so that the group contents are delimited
        ' differently from the top-level fields.
        sussep = SepSuivant(sep)
        sul = sep & 1 & sep 'NiveauSCOMP = 1 à cette stade
        susuls = sussep & patient.NbUvAllergieEcran & sussep
        ' Example: two entries numbered 10 and 20 give sussep & "2" & sussep & "10" & sussep &
        ' "20" & sussep. An empty list gives sussep & "0" & sussep.
        For i = 0 To patient.NbUvAllergieEcran - 1
            susuls = susuls & patient.UvAllergieEcran(i).NumClasse & sussep
        Next
        sul = sul & susuls & sep
        susuls = sussep & patient.NbMedicamentAllergieEcran & sussep
        For i = 0 To patient.NbMedicamentAllergieEcran - 1
            susuls = susuls & patient.MedicamentAllergieEcran(i).NumClasse & sussep
        Next
        sul = sul & susuls & sep
        susuls = sussep & patient.NbSubstanceAllergieEcran & sussep
        For i = 0 To patient.NbSubstanceAllergieEcran - 1
            susuls = susuls & patient.SubstanceAllergieEcran(i).NumClasse & sussep
        Next
        sul = sul & susuls & sep
        susuls = sussep & patient.NbClasseAllergieEcran & sussep
        For i = 0 To patient.NbClasseAllergieEcran - 1
            susuls = susuls & patient.ClasseAllergieEcran(i).NumClasse & sussep
        Next
        sul = sul & susuls & sep

        CompAllergiePatient = sul

    End Function

End Module
