' Computes how much travel or kilometre cost is reimbursed for one claim, given the date,
' convention, specialty, travel code, tariff zone, distance and claimed amount. rembkilom1 routes
' on profession type to rembkilomPRES or rembkilomAUX, which pick one of traitF1 to traitF4 from
' the travel code and specialty. Each of those looks up the PRIXDEP tariff row (table name
' suffixed with posteuro) valid on the date, retries with the generic specia=0 row when none
' exists, and writes the capped amount back through a ByRef argument. Status codes are shared: 1
' success, -17 bad convention, -18 no tariff or unhandled code. Option Compare Text makes every
' string Select Case below case-insensitive.
Option Compare Text
Imports ZenveLio.accesbd32
Imports Teleservices.structures_publiques_generales
Imports Teleservices.Declare32
Namespace ZenveLio
Module Rembkilo
    ''' <summary>
    ''' Module-wide recordsets: snapdepla serves traitF1 to traitF3 and snapikm serves traitF4; each
    ''' is opened and closed inside a single call and set back to Nothing on the lookup paths.
    ''' </summary>
    Public snapdepla, snapikm As DAO.Recordset
    Public Resultat As Short
    '-------------------------------------------------------------------
    ' cette fonction calcule le rembkm selon le type de profession (résident ou auxiliaire)
    '-------------------------------------------------------------------
    Public Function rembkilom1(ByRef datekm1 As Date, _
    ByRef typeprofs As Object, _
    ByRef convent1 As Object, _
    ByRef speciaps1 As Object, _
    ByRef codeplace1 As Object, _
    ByRef zonetarif1 As Object, _
    ByRef typindemkm1 As Object, _
    ByRef nbrkm1 As Object, _
    ByRef montdeplace1 As Object, _
    ByRef rembkm1 As Object, _
    ByRef denombr1 As Object) As Short
        rembkilom1 = 0
        ' Only "R" and "A" (any case, because of Option Compare Text) are routed; the status of
        ' the chosen function is passed through unchanged, and any other type returns -2 without
        ' touching rembkm1.
        Select Case typeprofs
            Case "R"
                rembkilom1 = rembkilomPRES(datekm1, convent1, speciaps1, codeplace1, zonetarif1, typindemkm1, nbrkm1, montdeplace1, rembkm1, denombr1)
            Case "A"
                rembkilom1 = rembkilomAUX(datekm1, convent1, speciaps1, codeplace1, zonetarif1, typindemkm1, nbrkm1, montdeplace1, rembkm1, denombr1)
            Case Else
                rembkilom1 = -2
        End Select
    End Function
    '-------------------------------------------------------------------
    ' cette fonction calcule le rembkm des auxiliaires
    '-------------------------------------------------------------------
    Public Function rembkilomAUX(ByRef datekmAux As Date, _
     ByRef conventaux As Object, _
     ByRef specialaux As Object, _
     ByRef typrestaux As Object, _
     ByRef zonetarifaux As Object, _
     ByRef typindemkmAUX As Object, _
     ByRef nbrkmAUX As Object, _
     ByRef montindemAUX As Object, _
     ByRef rembkmAUX As Object, _
     ByRef denombr As Object) As Short
        ' For auxiliaries only the travel code decides; the specialty is passed on to the lookups
        ' but not tested here, and an unknown code returns 0 instead of the -18 used by
        ' rembkilomPRES.
        Select Case typrestaux
            Case "IFA" 'Franchise postale
                ' The quantity is distance times denombr; for example 10 with denombr 2 gives 20
                ' units priced at the indemifa rate.
                Return traitF3(datekmAux, conventaux, specialaux, zonetarifaux, montindemAUX, rembkmAUX, nbrkmAUX * denombr)
            Case "IFN", "IFO", "IFP", "IFR", "IFS" 'Forfaitaire Netteté ,IFR Réels,IFS Réels,IFP Pécuniaires,IFO Pécuniaires
                ' Flat rate of 4 per unit with no tariff lookup and no cap against the claimed
                ' amount; for example 5 km with denombr 3 gives 60.
                rembkmAUX = 4 * nbrkmAUX * denombr
                Return 1
            Case "IK", "IKM", "IKS"  'IKM Indemnités kilométrique Incitatif Carbu,IKS Indemnités kilométrique Carbu en Sus
                ' Unlike the resident path, the distance passed to traitF4 is already multiplied
                ' by denombr.
                Return traitF4(datekmAux, conventaux, specialaux, zonetarifaux, typindemkmAUX, nbrkmAUX * denombr, montindemAUX, rembkmAUX)
            Case Else
                Return 0
        End Select
    End Function
    '-------------------------------------------------------------------
    'Cette fonction calcule le rembkm en fonction des paramètref1,F2,F3,F4
    '-------------------------------------------------------------------
    Public Function rembkilomPRES(ByRef datekm As Date, _
        ByRef codconvent As Object, _
        ByRef specialps As Object, _
        ByRef codedeplace As Object, _
        ByRef zontarif As Object, _
        ByRef typindemkm As Object, _
        ByRef nbrkm As Object, _
        ByRef montdeplace As Object, _
        ByRef rembkm As Object, _
        ByRef denombr As Object) As Short
        ' The specialty sets which travel codes are allowed: 21 accepts IFA, IF and the IK family;
        ' 19 and 36 accept IF and the IK family; any other accepts ID and the IK family. Any other
        ' code returns -18, and denombr is not used on this path.
        Select Case specialps
            Case 21
                Select Case codedeplace
                    Case "IFA"
                        ' For residents the IFA quantity is the distance alone, not multiplied by
                        ' denombr.
                        Return traitF3(datekm, codconvent, specialps, zontarif, montdeplace, rembkm, nbrkm)
                    Case "IF"
                        Return traitF2(datekm, codconvent, specialps, zontarif, montdeplace, rembkm)
                    Case "IK", "IKM", "IKS"  'premiere case IKM Indemnités kilométrique Incitatif Carbu,IKS Indemnités kilométrique Carbu en Sus
                        Return traitF4(datekm, codconvent, specialps, zontarif, typindemkm, nbrkm, montdeplace, rembkm)
                    Case Else
                        Return -18
                End Select
            Case 19, 36
                Select Case codedeplace
                    Case "IF"
                        Return traitF2(datekm, codconvent, specialps, zontarif, montdeplace, rembkm)
                    Case "IK", "IKM", "IKS"  'premiere case IKM Indemnités kilométrique Incitatif Carbu,IKS Indemnités kilométrique Carbu en Sus
                        Return traitF4(datekm, codconvent, specialps, zontarif, typindemkm, nbrkm, montdeplace, rembkm)
                    Case Else
                        Return -18
                End Select
            Case Else
                Select Case codedeplace
                    Case "ID"
                        Return traitF1(datekm, codconvent, specialps, zontarif, montdeplace, rembkm)
                    Case "IK", "IKM", "IKS"  'premiere case IKM Indemnités kilométrique Incitatif Carbu,IKS Indemnités kilométrique Carbu en Sus
                        Return traitF4(datekm, codconvent, specialps, zontarif, typindemkm, nbrkm, montdeplace, rembkm)
                    Case Else
                        Return -18
                End Select
        End Select
    End Function
    '----------------------------------------------------------
    'Le code deplace ID
    '----------------------------------------------------------
    Public Function traitF1(ByRef datekmF1 As Date, _
     ByRef conventF1 As Object, _
     ByRef speciaF1 As Object, _
     ByRef zontarifF1 As Object, _
     ByRef montdeplace1 As Object, _
     ByRef rembdeplace1 As Object)

        Dim instr As String
        ' Only conventions 1 to 3 trigger a tariff lookup; convention 0 is a success with a zero
        ' amount, and anything else returns -17 with a zero amount.
        Select Case conventF1
            Case 1, 2, 3
                ' The date is written as MM/dd/yyyy inside #...#, the form Jet SQL reads as
                ' month/day/year, so the row whose validity window contains the claim date is
                ' selected.
                instr = " select * from PRIXdep" & posteuro & " where specia= " & speciaF1 & " AND convention = " _
                      & conventF1 & " AND zonetarif = " & zontarifF1 & "  and debutvalid <= #" _
                      & datekmF1.ToString("MM/dd/yyyy") & "# and finvalid >= #" _
                      & datekmF1.ToString("MM/dd/yyyy") & "#"
                snapdepla = bdd.OpenRecordset(instr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                ' When the specialty has no row of its own, the generic specia=0 row for the same
                ' zone, convention and date is used as a fallback.
                If snapdepla.EOF Then
                    instr = "select * from prixDep" & posteuro & " where specia=0 and zonetarif=" _
                            & zontarifF1 & " and convention = " & conventF1 & " and debutvalid <= #" _
                            & datekmF1.ToString("MM/dd/yyyy") & "# and finvalid >= #" & datekmF1.ToString("MM/dd/yyyy") & "#"
                    snapdepla.Close()
                    snapdepla = bdd.OpenRecordset(instr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                End If
                ' EOF and BOF both true means even the fallback query returned no row.
                If Not (snapdepla.EOF And snapdepla.BOF) Then
                    snapdepla.MoveFirst()
                    ' The ID ceiling caps the claim: ceiling 12 and claim 15 pays 12; claim 8 pays
                    ' 8; equal values pay the claim. Val turns both into numbers before they are
                    ' compared.
                    If (Val(snapdepla.Fields("indemid").Value) < Val(montdeplace1)) Then
                        rembdeplace1 = snapdepla.Fields("indemid").Value
                        traitF1 = 1
                    Else
                        rembdeplace1 = montdeplace1
                        traitF1 = 1
                    End If
                Else
                    rembdeplace1 = 0
                    traitF1 = -18 ' pas resultat sur prix deplacement
                End If
                snapdepla.Close() : snapdepla = Nothing

            Case 0
                rembdeplace1 = 0 ' AUCUN REMBOURSEMENT AFFECTÉ
                traitF1 = 1 ' PAS ERREUR MAIS MONTANT REMB A ZERO
            Case Else
                rembdeplace1 = 0
                traitF1 = -17 ' ERREUR CODE CONVENTION
        End Select
        ' traitF1 has no declared type, so the status goes back as an Object holding the value set
        ' in the branch taken.
        Return traitF1
    End Function
    ' Remboursement résident ou auxiliaire avec forfait
    'directeur d'agence et de BOP ,résident,auxiliaire,médecin,tarif DT,DOM,TOM,ET et MONACO
    '----------------------------------------------------------
    Public Function traitF2(ByRef datekmF2 As Date, _
     ByRef conventF2 As Object, _
     ByRef speciaF2 As Object, _
     ByRef zontarifF2 As Object, _
     ByRef montdeplace2 As Object, _
     ByRef rembdeplace2 As Object)

        Dim instr As String
        ' Starts at -17, so in the convention 1 to 3 branch a missing tariff row leaves this
        ' status and does not assign rembdeplace2.
        traitF2 = -17
        instr = ""
        Select Case conventF2
            Case 1, 2, 3 'seul la convention 1,2 et 3 sont ouverts pour tout les code specia
                instr = " select * from PRIXDEP" & posteuro & " where specia = " _
                & speciaF2 & " AND convention = " & conventF2 & " AND zonetarif = " & zontarifF2 _
                & " and debutvalid <= #" & datekmF2.ToString("MM/dd/yyyy") & "# and finvalid >= #" _
                & datekmF2.ToString("MM/dd/yyyy") & "#"
                snapdepla = bdd.OpenRecordset(instr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                If snapdepla.EOF Then
                    instr = "select * from prixDep" & posteuro & " where specia=0 and zonetarif=" _
                    & zontarifF2 & " and convention = " & conventF2 & " and debutvalid <= #" _
                    & datekmF2.ToString("MM/dd/yyyy") & "# and finvalid >= #" & datekmF2.ToString("MM/dd/yyyy") & "#"
                    snapdepla.Close()
                    snapdepla = bdd.OpenRecordset(instr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                End If
                If Not (snapdepla.EOF And snapdepla.BOF) Then
                    snapdepla.MoveFirst()
                    ' Same capping as traitF1 but with the indemif column: claim 20 under ceiling
                    ' 25 pays 20, and any claim at or above 25 pays 25.
                    If (Val(montdeplace2) < Val(snapdepla.Fields("indemif").Value)) Then
                        rembdeplace2 = montdeplace2
                        traitF2 = 1
                        snapdepla.Close() : snapdepla = Nothing
                    Else
                        rembdeplace2 = snapdepla.Fields("indemif").Value
                        traitF2 = 1
                        snapdepla.Close() : snapdepla = Nothing
                    End If
                Else
                    snapdepla.Close() : snapdepla = Nothing
                End If
            Case 0
                rembdeplace2 = 0
                traitF2 = 1
            Case Else
                traitF2 = -17
        End Select
    End Function
    '-------------------------------------------------------------------------------
    '
    ' Remboursement résident et auxiliaire avec forfait , le forfait est affecté à compter du premier km
    ' transport public ,hotesse accueil,réceptionniste,elève docker,formateur,Elève sédentaire, agent DT.
    '-------------------------------------------------------------------------------
    Public Function traitF3(ByRef datekmF3 As Date, _
     ByRef conventF3 As Object, _
     ByRef speciaF3 As Object, _
     ByRef zontarifF3 As Object, _
     ByRef montdeplace3 As Object, _
     ByRef rembdeplace3 As Object, _
     ByRef quantite3 As Object) As Object

        Dim instr As String
        ' No convention check happens here; the convention value goes straight into the query, and
        ' a missing row in both queries yields -18.
        instr = " select * from PRIXDEP" & posteuro & " where specia =" & speciaF3 & " AND convention = " & conventF3 _
        & " AND zonetarif = " & zontarifF3 & " and debutvalid <= #" & datekmF3.ToString("MM/dd/yyyy") & "# and finvalid >= #" _
        & datekmF3.ToString("MM/dd/yyyy") & "#"
        snapdepla = bdd.OpenRecordset(instr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If snapdepla.EOF Then
            instr = "select * from prixDep" & posteuro & " where specia=0 and zonetarif=" _
                    & zontarifF3 & " and convention = " & conventF3 & " and debutvalid <= #" _
                    & datekmF3.ToString("MM/dd/yyyy") & "# and finvalid >= #" & datekmF3.ToString("MM/dd/yyyy") & "#"
            snapdepla.Close()
            snapdepla = bdd.OpenRecordset(instr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If
        If Not (snapdepla.EOF And snapdepla.BOF) Then
            snapdepla.MoveFirst()
            ' The ceiling is the indemifa rate times the quantity passed through arrondi1; for
            ' example a rate of 2.5 and quantity 4 gives arrondi1(10), and the claim is paid when
            ' it is below that, otherwise the ceiling. The comparison is late-bound on Object
            ' values, without Val.
            If montdeplace3 < arrondi1(snapdepla.Fields("indemifa").Value * quantite3) Then
                rembdeplace3 = montdeplace3
                snapdepla.Close() : snapdepla = Nothing
                Return 1
            Else
                rembdeplace3 = arrondi1(snapdepla.Fields("indemifa").Value * quantite3)
                snapdepla.Close() : snapdepla = Nothing
                Return 1
            End If
        Else
            snapdepla.Close() : snapdepla = Nothing
            Return -18
        End If
    End Function
    '------------------------------------------------------------------------------------------
    'Les indemnités kilométriques
    ' premiere ouverture avec code IKM 
    ' cette fonction teste le contenu de la variable typindemkm4
    ' 1er cas IK case standart  les indemnités kilométriques versées par km (variable nbrkm4)
    '      suivant la spécialité du salarié et la zone tarrifaire
    ' 2eme cas IKM cas avec majoration carburant les indemnités kilométriques versées par km (variable nbrkm4)
    '      suivant la spécialité du salarié et la zone tarrifaire
    ' 3eme cas IKS indemnités kilométriques avec sus ,les indemnités kilométriques versées par km (variable nbrkm4)
    '          suivant la spécialité du salarié et la zone tarrifaire
    '------------------------------------------------------------------------------------------
    Public Function traitF4(ByRef datekmF4 As Date, _
     ByRef conventF4 As Object, _
     ByRef speciapsF4 As Object, _
     ByRef zontarifF4 As Object, _
     ByRef typindemkm4 As Object, _
     ByRef nbrkm4 As Object, _
     ByRef montindemF4 As Object, _
     ByRef rembkm4 As Object) As Object

        Dim instr As String
        ' Rate and product are held as Single, so the computed amount carries single-precision
        ' rounding.
        Dim ikilo, Ikm As Single
        ikilo = 0 : Ikm = 0
        instr = " select * from PRIXDEP" & posteuro & " where specia =" & speciapsF4 & " AND zonetarif =" _
                & zontarifF4 & " and convention = " & conventF4 & " and debutvalid <= #" _
                & datekmF4.ToString("MM/dd/yyyy") & "# and finvalid >= #" & datekmF4.ToString("MM/dd/yyyy") & "#"
        snapikm = bdd.OpenRecordset(instr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If snapikm.EOF Then
            instr = "select * from prixDep" & posteuro & " where specia=0 and zonetarif=" _
                    & zontarifF4 & " and convention = " & conventF4 & " and debutvalid <= #" _
                    & datekmF4.ToString("MM/dd/yyyy") & "# and finvalid >= #" & datekmF4.ToString("MM/dd/yyyy") & "#"
            snapikm.Close()
            snapikm = bdd.OpenRecordset(instr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If
        If Not (snapikm.EOF And snapikm.BOF) Then
            snapikm.MoveFirst()
            ' The rate column comes from typindemkm4, not from the travel code that routed the
            ' call, so a code of IK with an indemnity type outside IK, IKM and IKS still ends in
            ' -18.
            Select Case typindemkm4
                Case "IK"
                    ikilo = snapikm.Fields("prixik").Value 'cette varibale contient la valeur de l'indemnité kilometrique versée par km.
                Case "IKM"
                    ikilo = snapikm.Fields("prixikm").Value
                Case "IKS"
                    ikilo = snapikm.Fields("prixiks").Value
                Case Else
                    snapikm.Close() : snapikm = Nothing
                    Return -18 'erreur tranport km
            End Select
        Else
            snapikm.Close() : snapikm = Nothing
            Return -18
        End If
        ' The recordset is released as soon as the rate is read; the rest works only on local
        ' values.
        snapikm.Close() : snapikm = Nothing
        ' For example a rate of 0.3 and 120 km gives 36.
        Ikm = ikilo * nbrkm4
        ' A zero claim means no amount was given, so the computed value becomes the cap; this also
        ' overwrites the caller's variable through ByRef.
        If montindemF4 = 0 Then montindemF4 = Ikm 'cette instruction permet de controler la valeur du remboursement par rapport à la ligne de commande
        ' The smaller of computed and claimed is paid: with 36 computed, a claim of 30 pays 30 and
        ' a claim of 50 pays 36.
        If Ikm < montindemF4 Then
            rembkm4 = Ikm
        Else
            rembkm4 = montindemF4
        End If
        Return 1
    End Function

End Module
End Namespace
