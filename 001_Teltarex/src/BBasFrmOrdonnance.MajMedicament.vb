' Turns packed strings back into arrays of routes, dosing schedules, units and products, and
' updates a medication record from its stored dosing rules, its form's units, its box count and
' its prices. The unpacking routines all copy the input and read a count first. On failure they
' hand the input to a comparison check when FlgControleDecomp is set. MajMedicament drives the
' update: it runs CalculPosologieSemp on each stored dosing rule, loads the form's units, derives
' boxes and prices, copies flags onto the posology and ends with MajPosologie. The module-level
' databases db_med and db_com are opened on first use and kept open for later calls.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Deployment.Application
Imports AxATX45Sim
Imports DAO.Recordset
Imports System.Data.OleDb
Imports ClosedXML.Excel
Imports System.IO.Compression
Imports System.Threading.Thread
Imports System.Drawing.Printing
Imports Teltarex.BasArchive
Imports Teltarex.BasThread
Imports GMELibrary
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Reflection
Imports Microsoft.VisualBasic.Compatibility
Imports Teltarex.BasTri
Imports Teltarex.BasTypesPublicsProxyOrdonnance
Imports Teltarex.BasTypesPrivesProxyOrdonnance
Imports Microsoft.Win32
Imports System.Xml.Serialization
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports System.Windows
Imports Teltarex.BasResultatJson

Partial Module BBasFrmOrdonnance


    ' Branchements des Decomp
    '-----------------------------------------


    '==============================================================================
    '==============================================================================
    '
    '                           Branchement de décompaction
    '
    '===============================================================================
    '===============================================================================
    Sub DeCompTableauVoie(ByRef sVoie As String, ByRef NbVoie As Integer, ByRef Voie() As TypeVoie)
        ' The error trap is set only outside development mode (FlgDev False), so in development an
        ' error in unpacking stops execution instead of reaching err_decomp.
        If Not FlgDev Then On Error GoTo err_decomp


        ' Output count and array are reset first, so a failure part-way leaves only the routes
        ' unpacked so far.
        NbVoie = 0
        Erase Voie

        Dim s1 As String
        Dim i As Short
        ' Parsing works on the copy s1, so sVoie is still whole when the error handler compares it
        ' with the re-packed result.
        s1 = sVoie
        Dim NbVoie2 As Short = Teleservices.StringUtil.ExtrNum(s1)
        ' The value after the leading type number is the route count; zerosivide turns it into a
        ' number, and at zero no array is allocated and the loop does not run.
        NbVoie = zerosivide(Teleservices.StringUtil.Extr(s1))
        If NbVoie > 0 Then ReDim Voie(NbVoie - 1)
        For i = 0 To NbVoie - 1
            DecompVoie(Teleservices.StringUtil.Extr(s1), Voie(i))
        Next
        Exit Sub
err_decomp:
        ' The partly filled result is packed again with CompTableauVoie, passing the input's first
        ' character, and compared with the original string to show where unpacking went wrong.
        If FlgControleDecomp Then stopdevDifferenceString(sVoie, CompTableauVoie(NbVoie, Voie, Left(sVoie, 1)))
    End Sub

    Sub DeCompTableauPosoSemp(ByRef sPosoSemp As String, ByRef PosoSemp() As TypePosoSemp)
        If Not FlgDev Then On Error GoTo err_dec


        ' The array always has twelve slots whatever the stored count; a count above twelve
        ' indexes past it and jumps to err_dec, and slots past the count keep their default
        ' values.
        ReDim PosoSemp(11)
        Dim s1 As String
        Dim i, NbPosoSemp As Short
        s1 = sPosoSemp
        Dim NbPosoSemp2 As Short = Teleservices.StringUtil.ExtrNum(s1)
        NbPosoSemp = teleservices.StringUtil.ExtrNum(s1)
        For i = 0 To NbPosoSemp - 1
            DeCompPosoSemp(Teleservices.StringUtil.Extr(s1), PosoSemp(i))
        Next
        Exit Sub

err_dec:
        If FlgControleDecomp Then stopdevDifferenceString(sPosoSemp, CompTableauPosoSemp(PosoSemp, Left(sPosoSemp, 1)))

    End Sub
    Sub DeCompTableauUnite(ByRef sUnite As String, ByRef NbUnite As Integer, ByRef unite() As TypeUnite)
        Dim i As Short
        ' Unlike the other unpacking routines, this one uses Try/Catch, so errors are caught even
        ' when FlgDev is set.
        Try
            NbUnite = 0
            Erase unite

            Dim s1 As String
            s1 = sUnite
            Dim NumType As Short = teleservices.StringUtil.ExtrNum(s1)
            ' If nothing follows the type number, the unit count stays 0 and unite is left erased.
            If s1 = "" Then
                NbUnite = 0
            Else
                NbUnite = teleservices.StringUtil.Extr(s1)
            End If
            If NbUnite > 0 Then ReDim unite(NbUnite - 1)
            For i = 0 To NbUnite - 1
                DecompUnite(Teleservices.StringUtil.Extr(s1), unite(i))
            Next
        Catch Ex As Exception
            If FlgControleDecomp Then stopdevDifferenceString(sUnite, CompTableauUnite(NbUnite, unite, Left(sUnite, 1)))
        End Try
    End Sub

    Sub DeCompTableauProduit(ByRef sProduit As String, ByRef NbProduit As Object, ByRef produit() As TypeProduit)
        If Not FlgDev Then On Error GoTo err_dec


        NbProduit = 0
        Erase produit

        Dim s1 As String
        Dim i, NumType As Short
        s1 = sProduit
        NumType = Teleservices.StringUtil.ExtrNum(s1)
        ' Only layout type 1 is understood; any other type number goes to StopDev and returns with
        ' NbProduit 0 and an empty array.
        Select Case NumType
            Case 1
                NbProduit = Teleservices.StringUtil.Extr(s1)
                If NbProduit > 0 Then ReDim produit(NbProduit - 1)
                For i = 0 To NbProduit - 1
                    DeCompProduit(Teleservices.StringUtil.Extr(s1), produit(i))
                Next
            Case Else
                Dim ErrString As String
                ErrString = "Erreur Case dans DeCompTableauProduit: " & NumType
                teleservices.fonctionsCommunes.StopDev(ErrString)
        End Select
        Exit Sub

err_dec:

        If FlgControleDecomp Then stopdevDifferenceString(sProduit, CompTableauProduit(NbProduit, produit, Left(sProduit, 1)))


    End Sub

    ''' <summary>
    ''' Evaluates one stored dosing rule. Every patient criterion must match and at least one route
    ''' must match for FlgValideCritere to stay True. It also builds a readable label of the
    ''' criteria, routes, warnings and valid dose lines.
    ''' </summary>
    Sub CalculPosologieSemp(ByRef PosologieSemp As TypePosologieSemp, ByRef Medicament As TypeMedicament, ByRef patient As BasCommun.TypePatient)

        ' Flags start at their neutral values for the AND/OR folds below: validity False until a
        ' dose line is valid, controllable and criteria True until a failing item clears them.
        PosologieSemp.FlgValide = False
        PosologieSemp.FlgControlable = True
        PosologieSemp.FlgValideCritere = True
        PosologieSemp.LibellePosologieSemp = ""

        Dim i As Short
        For i = 0 To PosologieSemp.NbEpp - 1
            CalculEppSemp(PosologieSemp.Epp(i), patient)
            ' Criteria combine with AND, so a single patient criterion that does not match marks
            ' the whole rule as not applicable.
            PosologieSemp.FlgValideCritere = PosologieSemp.FlgValideCritere And PosologieSemp.Epp(i).FlgValideCritere
            If PosologieSemp.LibellePosologieSemp <> "" Then PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & " - "
            PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & PosologieSemp.Epp(i).LibelleEppSemp
        Next

        If PosologieSemp.NbVoieSEmp > 0 Then
            PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & "Voie : "
        End If
        Dim FlgvoieCriteresVoie As Boolean
        FlgvoieCriteresVoie = False
        For i = 0 To PosologieSemp.NbVoieSEmp - 1
            CalculVoieSemp(PosologieSemp.VoieSemp(i), Medicament)
            ' Routes combine with OR: the rule applies if any one of its routes matches the
            ' medication.
            FlgvoieCriteresVoie = FlgvoieCriteresVoie Or PosologieSemp.VoieSemp(i).FlgValideCritere

            If PosologieSemp.LibellePosologieSemp <> "" Then PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & " - "
            PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & PosologieSemp.VoieSemp(i).LibelleVoie & "   "
        Next
        PosologieSemp.FlgValideCritere = PosologieSemp.FlgValideCritere And FlgvoieCriteresVoie

        ' The criteria and routes are wrapped in parentheses on their own line, ahead of the
        ' warnings and dose lines.
        If PosologieSemp.LibellePosologieSemp <> "" Then PosologieSemp.LibellePosologieSemp = "( " & PosologieSemp.LibellePosologieSemp & " )" & CrLf

        ' A medication with no selected route (NuumVoie 0) always gets the missing-route warning;
        ' the mismatch warning appears only when the rule lists routes and none matched.
        If Medicament.Posologie.NuumVoie = 0 Then
            PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & "   La VOIE D'ADMINISTRATION n'est pas sélectionnée" & CrLf
        ElseIf Not FlgvoieCriteresVoie And PosologieSemp.NbVoieSEmp > 0 Then
            PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & "   La VOIE D'ADMINISTRATION ne correspond pas à la voie de la pososlogie" & CrLf
        End If


        ' Every slot up to UBound is evaluated, not only the stored count, and only valid slots
        ' affect the flags.
        If Not PosologieSemp.PosoSemp Is Nothing Then
            For i = 0 To UBound(PosologieSemp.PosoSemp)
                CalculPosoSemp(PosologieSemp.PosoSemp(i), Medicament, patient)
                If PosologieSemp.PosoSemp(i).FlgValide Then
                    ' One valid dose line is enough to make the rule valid; controllability is the
                    ' AND over valid lines only, and LibellePosoSemp(i) gives each line's heading
                    ' by slot position.
                    PosologieSemp.FlgValide = True
                    PosologieSemp.FlgControlable = PosologieSemp.FlgControlable And PosologieSemp.PosoSemp(i).FlgControlable
                    PosologieSemp.LibellePosologieSemp = PosologieSemp.LibellePosologieSemp & "   " & LibellePosoSemp(i) & ": " & PosologieSemp.PosoSemp(i).LibellePosoSemp & CrLf
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Adds to the medication's quantity units the posology units listed for its form, skipping
    ''' units whose label is already present.
    ''' </summary>
    Public Sub getInformationsMedicamentDeForme(ByRef Medicament As TypeMedicament)

        ' The medication database is opened on first use and stays open in db_med for later calls.
        If IsNothing(db_med) Then
            OuvertureBase(db_med, NomCompletBaseMed)
        End If
        ' Units are loaded only when the medication has a form, and, if preference 75 is set, only
        ' when it has no units yet.
        If (Medicament.NumForme > 0) And (Not bpref(75) Or Medicament.NbUniteQuantite = 0) Then
            Dim ligneUnite As String = SelChampAvecNum(db_med, "forme", "unite_poso", Medicament.NumForme)
            Dim i As Short
            ' unite_poso holds fixed three-character unit numbers: "012045" gives 12 and 45, each
            ' offset by debutUnitesPersonnelles before lookup.
            For i = 1 To Len(ligneUnite) Step 3
                Dim NumUnite As Integer = Val(Mid(ligneUnite, i, 3)) + debutUnitesPersonnelles
                Dim RsUnite As DAO.Recordset = SelEnrNum(db_med, "posounite", NumUnite)
                ' A count other than one goes to StopDev with an empty message, but processing
                ' goes on and any found record is still used.
                If RsUnite.RecordCount <> 1 Then
                    Dim erreur As String = ""
                    StopDev(erreur)
                End If
                If RsUnite.RecordCount > 0 Then
                    Dim j As Short
                    For j = 0 To Medicament.NbUniteQuantite - 1
                        ' Labels compare without regard to case because of Option Compare Text;
                        ' when the loop ends with no match, j equals NbUniteQuantite and the unit
                        ' is added below.
                        If Medicament.UniteQuantite(j).libelle = RsUnite.Fields("nom").Value Then Exit For
                    Next
                    If j >= Medicament.NbUniteQuantite Then
                        Dim UniteTmp As New TypeUnite
                        UniteTmp = razUnite()
                        UniteTmp.FlgValide = True
                        UniteTmp.NumUnite = NumUnite
                        UniteTmp.libelle = RsUnite.Fields("nom").Value
                        UniteTmp.libellePluriel = RsUnite.Fields("nompluriel").Value
                        ' A unit loaded here is its own reference unit with magnitude 1, so it
                        ' converts to itself unchanged.
                        UniteTmp.NumUniteReference = UniteTmp.NumUnite
                        UniteTmp.libelleReference = UniteTmp.libelle
                        UniteTmp.LibelleReferencePluriel = UniteTmp.libellePluriel
                        UniteTmp.OrdreGrandeur = 1.0
                        ' With the Vidal library active, the whole record is replaced by the one
                        ' found for the same label, so the values filled above serve only when
                        ' Vidal is off.
                        If vidal.VidalLibrary Then UniteTmp = vidal.interface_vidal.LectureUniteParLibelle(UniteTmp.libelle)
                        AjouteUniteQuantiteParUnite(UniteTmp, Medicament)
                    End If
                End If
                RsUnite.Close()
                RsUnite = Nothing
            Next
        End If

    End Sub

    ''' <summary>
    ''' Refreshes a medication before display. It checks the prescribed unit against the conversion
    ''' table and evaluates the stored dosing rules for the patient. It then loads form units,
    ''' computes box count and prices, and pushes flags into the posology before MajPosologie.
    ''' </summary>
    Sub MajMedicament(ByRef Medicament As TypeMedicament, ByRef patient As BasCommun.TypePatient)
        Medicament.forceNbBoite = False
        ' A Nothing code is normalised to an empty string so the comparisons below and the Vidal
        ' price call receive a string.
        If Medicament.CodeSpecialiteGlobal Is Nothing Then Medicament.CodeSpecialiteGlobal = ""
        Dim FlgvoieCriteresVoie As Boolean = True
        Dim LibPosoSEmp As String = ""
        Dim i As Short
        If Not Medicament.FlgMedEnVersion8 And (Medicament.CodeSpecialiteGlobal <> "" Or Medicament.NumUv <> 0) Then
            Medicament.FlgMedEnVersion8 = True
            Dim erreur As String = ""
            StopDev(erreur)
        End If

        'calcul de la posolo en_semp
        '-------------------------------
        Medicament.FlgPosologieSempControlable = True
        Medicament.FlgPosologieSempValidePatient = True
        Medicament.LibellePosologieSemp = ""
        ' Row 0 of k lists the units that can be converted; a prescribed unit not found there
        ' after the full scan leaves i above Nbk and marks the dosing rules as not controllable.
        If (Medicament.Posologie.UniteQuantitePrescription.NumUnite > 0) And Not (Medicament.k Is Nothing) Then
            For i = 0 To Medicament.Nbk
                If Medicament.Posologie.UniteQuantitePrescription.NumUnite = Medicament.k(i, 0) Then Exit For
            Next
            If i > Medicament.Nbk Then
                Medicament.FlgPosologieSempControlable = False
                Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & "Unité de prescription NON CONTROLABLE: '" & Medicament.Posologie.UniteQuantitePrescription.libelle & "'" & CrLf
            End If
        End If

        If Medicament.NbPosologieSemp > 0 And Not (Medicament.PosologieSemp Is Nothing) Then
            ' Applicability starts False and is ORed over the rules, so at least one rule must
            ' match the patient; controllability is ANDed only over matching rules.
            Medicament.FlgPosologieSempValidePatient = False
            For i = 0 To Medicament.NbPosologieSemp - 1
                CalculPosologieSemp(Medicament.PosologieSemp(i), Medicament, patient)

                Medicament.FlgPosologieSempValidePatient = Medicament.FlgPosologieSempValidePatient Or Medicament.PosologieSemp(i).FlgValideCritere
                If Medicament.PosologieSemp(i).FlgValideCritere Then
                    Medicament.FlgPosologieSempControlable = Medicament.FlgPosologieSempControlable And Medicament.PosologieSemp(i).FlgControlable
                    Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & "Posologie Base SEMP N° " & i + 1 & ": " & Medicament.PosologieSemp(i).LibellePosologieSemp & CrLf
                End If
                ' LibPosoSEmp collects every rule, matched or not, so the not-controllable message
                ' can list all of them.
                LibPosoSEmp = LibPosoSEmp & "Posologie Base SEMP N° " & i + 1 & ": " & Medicament.PosologieSemp(i).LibellePosologieSemp & CrLf
            Next
        End If

        ' When no rule matches the patient, the built label is replaced by an explanation, worded
        ' for one rule or several, followed by all rule labels indented by MiseEnFormeChaine.
        If Not Medicament.FlgPosologieSempValidePatient Then
            Medicament.FlgPosologieSempControlable = False
            If Medicament.NbPosologieSemp = 1 Then
                Medicament.LibellePosologieSemp = "POSOLOGIE NON CONTROLABLE:" & CrLf & "   " & Medicament.NbPosologieSemp & " Posologie définie dans la base pour ce médicament. "
                If Medicament.NbVoie > 1 Then
                    Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & CrLf & "   Mais le Patient ou la Voie d'administration ne rentre pas dans ces critères" & CrLf
                Else
                    Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & CrLf & "   Mais le Patient ne rentre pas dans ces critères" & CrLf
                End If
                Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & CrLf & MiseEnFormeChaine(LibPosoSEmp, 3)
            Else
                Medicament.LibellePosologieSemp = "POSOLOGIE NON CONTROLABLE:" & CrLf & "   " & Medicament.NbPosologieSemp & " Posologies définies dans la base pour ce médicament. "
                Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & "   Mais le Patient ne rentre pas dans ces critères" & CrLf
                Medicament.LibellePosologieSemp = Medicament.LibellePosologieSemp & CrLf & MiseEnFormeChaine(LibPosoSEmp, 3)
            End If
        ElseIf Not Medicament.FlgPosologieSempControlable Then
            Medicament.LibellePosologieSemp = "POSOLOGIE NON CONTROLABLE:" & CrLf & MiseEnFormeChaine(Medicament.LibellePosologieSemp, 3)
        End If

        If Medicament.numVersionNorme < 2 Then
            ' For older norm versions, medications numbered between 1000000 and 2000000 in base
            ' type 0 take their form from the COM base, keyed by NumMed \ 10 (integer division:
            ' 1234567 gives 123456).
            If (Medicament.NumMed > 1000000) And (Medicament.NumMed < 2000000) And (Medicament.TypeBase = 0) Then
                If IsNothing(db_com) Then
                    OuvertureBase(db_com, NomCompletBaseCom)
                End If
                'cas des médicaments de la base COM
                Medicament.NumForme = SelChampAvecNum(db_com, "med_bis_base", "num_forme", Medicament.NumMed \ 10)
            End If
        End If

        getInformationsMedicamentDeForme(Medicament)

        ' At least one quantity unit slot is guaranteed, even if the form supplied none.
        If Medicament.NbUniteQuantite = 0 Then
            Medicament.NbUniteQuantite = 1
            ReDim Medicament.UniteQuantite(0)
        End If
        ' A valid posology with no total quantity defaults to one box's worth (NbUnitePrise).
        If Medicament.Posologie.FlgValide And (Medicament.Posologie.QuantiteTotalPosologie = 0) Then
            Medicament.Posologie.QuantiteTotalPosologie = Medicament.NbUnitePrise
        End If
        If (Medicament.TypeBase = 4) Then
            ' For base type 4, prices come from the Vidal interface, and the box count is then set
            ' to the posology's entered box count.
            vidal.interface_vidal.CalculPrixProduit(Medicament.CodeSpecialiteGlobal, Medicament.Posologie.QuantiteTotalPosologie, Medicament.PrixPosologie, Medicament.PrixRmbtPosologie, Medicament.NbBoiteCalcule)
            Medicament.NbBoiteCalcule = Medicament.Posologie.NbBoite
        Else
            'calcul des quantites et fautes possibles
            '------------------------------------------------
            Medicament.NbBoiteCalcule = 0

            ' A box count entered on the posology takes precedence over any calculation.
            If Medicament.Posologie.NbBoite > 0 Then
                Medicament.NbBoiteCalcule = Medicament.Posologie.NbBoite
            Else
                If Medicament.NbUnitePrise = 0 Then
                    Medicament.NbBoiteCalcule = 0
                ElseIf (Medicament.UnitePrise.NumUnite = Medicament.Posologie.UniteQuantitePrescription.NumUnite) Then
                    ' Int(x + 0.99999) rounds up: a total of 30 with 28 units per box gives 1.07 +
                    ' 0.99999, so 2 boxes, while exactly 28 gives 1.
                    Medicament.NbBoiteCalcule = Int(Medicament.Posologie.QuantiteTotalPosologie / Medicament.NbUnitePrise + 0.99999)
                ElseIf InStr(Medicament.UnitePrise.libelle, Medicament.Posologie.UniteQuantitePrescription.libelle, CompareMethod.Text) > 0 Then
                    Medicament.NbBoiteCalcule = Int(Medicament.Posologie.QuantiteTotalPosologie / Medicament.NbUnitePrise + 0.99999)
                Else
                    Dim Num1 As Short = 0

                    Dim Num2 As Short = 0
                    ' Num1 and Num2 are the positions of the box unit and prescribed unit in row 0
                    ' of k; if either is missing, the box count stays 0.
                    For i = 1 To Medicament.Nbk
                        If (Medicament.k(0, i) = Medicament.UnitePrise.NumUnite) Then Num1 = i
                        If (Medicament.k(0, i) = Medicament.Posologie.UniteQuantitePrescription.NumUnite) Then Num2 = i
                    Next
                    If Num1 > 0 And Num2 > 0 Then
                        ' k(Num2, Num1) converts prescribed units into box units; an infinite
                        ' factor is skipped and the raw quantity is used instead.
                        If Not Double.IsInfinity(Medicament.k(Num2, Num1)) Then
                            Medicament.NbBoiteCalcule = Int(Medicament.Posologie.QuantiteTotalPosologie _
                            * Medicament.k(Num2, Num1) / Medicament.NbUnitePrise + 0.99999)
                        Else
                            Medicament.NbBoiteCalcule = Int(Medicament.Posologie.QuantiteTotalPosologie _
                                                      / Medicament.NbUnitePrise + 0.99999)
                        End If
                    End If
                End If
            End If

            ' Both prices are the box count times the per-box price, so a box count of 0 gives
            ' prices of 0.
            Medicament.PrixPosologie = Medicament.NbBoiteCalcule * Medicament.prix
            Medicament.PrixRmbtPosologie = Medicament.NbBoiteCalcule * Medicament.PrixRmbt
        End If

        '---------------------
        Medicament.FlgValide = True

        ' A medication with no routes cannot keep a selected route number.
        If Medicament.NbVoie = 0 Then
            Medicament.Posologie.NuumVoie = 0
        End If

        Medicament.BaseMed = "BaseSemp du " & DateBaseSemp
        ' These flags are copied onto the posology before MajPosologie so that it sees the
        ' medication's current values.
        Medicament.Posologie.FlgsStupefiant = Medicament.FlgStupefiant
        Medicament.Posologie.FlgTSO = Medicament.FlgTSO
        Medicament.Posologie.FlgPharmaciePossible = Medicament.FlgPharmaciePossible
        MajPosologie(Medicament.Posologie)
    End Sub

    ''' <summary>
    ''' Refreshes a dosing line: quantity and frequency labels come first because the combined label
    ''' and totals below are built from them.
    ''' </summary>
    Sub MajPrise(ByRef Prise As TypePrise)
        MajQuantiteDansPrise(Prise)
        MajFrequenceDansPrise(Prise)
        Prise.LibellePrise = ""
        If Prise.LibelleQuantite <> "" Or Prise.LibelleFrequence <> "" Then
            Prise.LibellePrise = Prise.LibellePrise & Prise.LibelleQuantite
            If Prise.LibelleFrequence <> "" Then
                Prise.LibellePrise = Prise.LibellePrise & " , " & Prise.LibelleFrequence
            End If
        End If

        ' Daily total is quantity per dose times frequency in days; for 2 per dose at 3 per day
        ' this gives 6.
        Prise.QuantiteTotalePrise = Prise.QuantitePrise * Prise.FrequencePriseEnJours
        If Prise.FrequencePriseEnJours > 0 And Prise.FrequencePriseEnJours < 1 Then
            Prise.QuantiteTotalePriseParHeure = Prise.QuantitePrise * Prise.FrequencePriseEnJours
        Else
            Prise.QuantiteTotalePriseParHeure = Prise.QuantiteTotalePrise
        End If
        ' A dose counts as compatible only with a standard unit (number above 0 and below
        ' debutUnitesPersonnelles) and positive quantity and frequency.
        Prise.FlgPriseCompatibleHas = (Prise.NumUniteQuantite > 0) And (Prise.NumUniteQuantite < debutUnitesPersonnelles) And (Prise.QuantitePrise > 0) And (Prise.FrequencePriseEnJours > 0)
    End Sub

    ''' <summary>
    ''' Prepares a stored dosing rule: each dose slot gets its index as IdPosoSemp before
    ''' InitPosoSemp runs, then criteria and routes are initialised up to their counts.
    ''' </summary>
    Sub InitPosologieSemp(ByRef PosologieSemp As TypePosologieSemp, ByRef Medicament As TypeMedicament)

        Dim i As Short
        If Not (PosologieSemp.PosoSemp Is Nothing) Then
            For i = 0 To UBound(PosologieSemp.PosoSemp)
                PosologieSemp.PosoSemp(i).IdPosoSemp = i
                InitPosoSemp(PosologieSemp.PosoSemp(i), Medicament)
            Next
        End If
        For i = 0 To PosologieSemp.NbEpp - 1
            InitEppSemp(PosologieSemp.Epp(i))
        Next

        For i = 0 To PosologieSemp.NbVoieSEmp - 1
            InitVoieSemp(PosologieSemp.VoieSemp(i))
        Next

    End Sub

    ''' <summary>
    ''' Rewrites a document address starting with the older prefix to the other host, keeping
    ''' everything after the prefix; the match ignores case and must be at position 1, and other
    ''' inputs come back unchanged.
    ''' </summary>
    Public Function ModifHttpVidal(ByRef sHttp As String) As String

        Dim s_http As String = sHttp
        Dim s1 As String = "http://document.vidal.fr/RCP_VIDAL"
        If InStr(sHttp, s1, CompareMethod.Text) = 1 Then
            s_http = "http://document-rcp.vidal.fr" + Mid(sHttp, Len(s1) + 1)
        End If
        Return s_http
    End Function

    ''' <summary>
    ''' Sets nummedv8 to 0 on every row of the cor table through the edit/update helpers, then
    ''' closes the recordset.
    ''' </summary>
    Public Sub RazNumMedDanCor(ByRef db As DAO.Database)
        Dim rsCor As DAO.Recordset = Nothing
        OuvertureTable(db, rsCor, "cor")
        While Not rsCor.EOF
            EditEnr(rsCor, Nothing)
            rsCor.Fields("nummedv8").Value = 0
            UpdateEnr(rsCor)
            rsCor.MoveNext()
        End While
        rsCor.Close()
    End Sub


End Module
