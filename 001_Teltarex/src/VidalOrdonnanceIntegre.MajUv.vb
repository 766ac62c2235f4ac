' Fills the BBasFrmOrdonnance.TypeMedicament passed by reference with sales-unit, price,
' reimbursement and label data read from the DAO database db_med. The last digit of NumMed chooses
' the source table and NumMed \ 10 is the key for the fallback lookups. The main record stays in
' Enr while EnrAmm is reused, and closed each time, for the secondary queries. Column changes are
' queued with SqlAjout while FlgMaj is raised, and a single SqlUpdate on t00 at the end writes
' them. Option Compare Text makes the string tests here case-insensitive, for example EnrAmm!f2 =
' "O" and Left(..., 1) = "5".
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices

Partial Friend Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    ''' <summary>
    ''' Returns True once the structure is filled. It returns False when StopDev is hit before an
    ''' Exit Function, when the cor fallback does not find exactly one row, or when errinit is
    ''' reached. Bit value 2 of IdType turns on the price recomputation and the extended labels.
    ''' </summary>
    Public Overloads Function MajUvDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean Implements Vidal_interface.MajUvDansMedicament
        ' Enr holds the sales-unit row. For types 1 to 3 it is replaced by the matching t00 row,
        ' and every later Enr! read and the final SqlUpdate use that row. EnrGen is used only for
        ' the referent generic query.
        Dim Enr, EnrAmm, EnrGen As DAO.Recordset
        Dim Ch As String
        ' Raised whenever a SqlAjout queues a column change, so that SqlUpdate runs only when a
        ' stored value differs.
        Dim FlgMaj As Boolean
        ' FinGd and j are the scan and best indices of the event date sort. ValeurDate holds one
        ' date per event row.
        Dim FinGd As Short
        Dim ValeurDate() As Date

        Dim i As Integer, j As Short
        Dim WhereChaine As String, Complement As String


        ' The errinit handler is installed only outside dev mode. With FlgDev set, a runtime error
        ' goes straight to the caller.
        If Not FlgDev Then
            On Error GoTo errinit
        End If

        ' Default result, so any early Exit Function without an explicit assignment reports
        ' failure.
        MajUvDansMedicament = False


        ' The database is opened lazily on first use and kept in db_med for later calls.
        If IsNothing_Renamed(db_med) Then
            OuvertureBase(db_med, NomCompletBaseMed)
        End If

        'ON CHERCHE LES INFOS DE L'UNITE DE VENTE A PARTIR DU MEDICAMENT

        Medicament.NumUv = 0
        Medicament.CodeSpecialiteGlobal = ""
        ' TypeBase is the last decimal digit of NumMed, for example NumMed 1234562 gives TypeBase
        ' 2, which selects table t0H; NumMed \ 10 then gives 123456.
        Medicament.TypeBase = Medicament.NumMed Mod 10
        Medicament.Nbk = 0
        ' New Double(20, 20) allocates a 21 by 21 array with both upper bounds at 20, zeroed
        ' before use.
        Medicament.k = New Double(20, 20) {}
        Array.Clear(Medicament.k, 0, Medicament.k.Length)
        Medicament.NbUniteQuantite = 0
        Medicament.UniteQuantite = Nothing
        ' Only types 0, 1, 2, 3 and 5 load a record. Type 4 only derives a code in the Else
        ' branch, and any other digit calls StopDev.
        If (Medicament.TypeBase = 0) Or (Medicament.TypeBase = 1) Or (Medicament.TypeBase = 2) Or (Medicament.TypeBase = 3) Or (Medicament.TypeBase = 5) Then
            'LE CODE-BARRE N'EST PAS LES INFOS D' UNE 'PRIMITIVE
            'LE CODE-BARRE EST DONC CORRECT
            'on peut donc charger l'unite de vente correspondant au medicament
            'le numero d'uniter de vente correspond au code-bar
            Medicament.NumUv = Medicament.NumMed
            ' Called before any SqlAjout below, so the changes queued in this call are the ones
            ' SqlUpdate writes at the end.
            SqlInit()
            FlgMaj = False
            Select Case Medicament.TypeBase
                Case 0, 5
                    ' Types 0 and 5 share table t00, so for them Enr is already the t00 row that
                    ' is updated later.
                    Enr = SelEnrNum(db_med, "t00", Medicament.NumMed)
                Case 1
                    Enr = SelEnrNum(db_med, "t0G", Medicament.NumMed)
                Case 2
                    Enr = SelEnrNum(db_med, "t0H", Medicament.NumMed)
                Case 3
                    Enr = SelEnrNum(db_med, "t0I", Medicament.NumMed)
                ' The guard above leaves only the listed digits, so this branch is a dev stop
                ' followed by a False return.
                Case Else
                    'Dans le cas d'un generique, le type base est la bases ciblés par le CodeBarre
                    'Le codes barres passés au lecteur code barre par le clavier doit etre 0 1 2 ou 3
                    'Dans les autres cas (8 dans la version officine, le prog s'arrete)
                    StopDev()
                    Exit Function
            End Select


            ' No sales-unit row. Type 5 takes its labels from t4e, and the other types fall back
            ' to the cor table, both keyed by NumMed without its last digit.
            If Enr.RecordCount = 0 Then
                'Erreur
                'On peut scanner le code barre d'un generique
                'Dans ce cas, on le retrouve dans la table des correspondances
                If Medicament.TypeBase = 5 Then
                    ' All four labels come from t4e field f1 and the global code is set to six
                    ' zeros; the function then succeeds without reading prices.
                    Medicament.CodeSpecialiteGlobal = "000000"
                    Enr.Close()
                    Enr = SelEnrF0(db_med, "t4e", CInt(Medicament.NumMed \ 10))
                    Medicament.LibelleUv = Enr!f1
                    Medicament.LibellePublicUv = Medicament.LibelleUv
                    Medicament.LibelleMed = Medicament.LibelleUv
                    Medicament.LibellePublicMed = Medicament.LibellePublicUv
                    Enr.Close()
                    Enr = Nothing
                    MajUvDansMedicament = True
                    Exit Function
                End If

                Enr.Close()
                Enr = SelEnrNum(db_med, "cor", Medicament.NumMed \ 10)

                ' Zero rows calls StopDev and returns False. More than one row also returns False,
                ' without setting any label.
                If Enr.RecordCount = 0 Then StopDev()

                If Enr.RecordCount = 1 Then

                    ' When NumMed is 0 the labels keep whatever values the caller passed; only the
                    ' flags are set.
                    If Medicament.NumMed <> 0 Then
                        Medicament.LibelleMed = Enr!nom
                        Medicament.LibellePublicMed = Medicament.LibelleMed
                        Medicament.LibelleUv = Medicament.LibelleMed
                        Medicament.LibellePublicUv = Medicament.LibelleMed
                    End If
                    Medicament.FlgMedEnVersion8 = False
                    Medicament.FlgValide = True
                    MajUvDansMedicament = True
                End If

                Enr.Close()
                Exit Function
            Else


                ' f3 is read twice, and the second read stores the same field into
                ' LibelleReduitUv.
                Medicament.CodeUniteVente = Enr!f1
                Medicament.CIP = RemplaceNull(Enr!f2, 0)
                Medicament.LibelleReduitUv = Enr!f3
                Medicament.NumGamme = RemplaceNull(Enr!fa, 0)
                Medicament.CodeVignette = RemplaceNull(Enr!fb, 0)
                Medicament.CIPACL13 = RemplaceNull(Enr!fd, 0)
                Medicament.LibelleUv = Enr!fg
                Medicament.LibelleReduitUv = Enr!F3


                ' The extra public-label columns may be absent, so errors are ignored here and
                ' LibellePublicUv keeps LibelleUv if a read fails.
                On Error Resume Next
                'libelle public
                Medicament.LibellePublicUv = Medicament.LibelleUv


                If Enr.Fields.Count > 15 Then
                    ' For example type 0 with NumMed 1500000 lies in the 1000000 to 1999999 range,
                    ' so the public label comes from fMedBis, with Null giving an empty string.
                    If Medicament.TypeBase = 0 And Medicament.NumMed >= 1000000 And Medicament.NumMed < 2000000 Then
                        'Dans ce cas le libellé public doit etre pris dans le libellé bis
                        Medicament.LibellePublicUv = RemplaceNull(Enr!fMedBis, "")
                    Else
                        Medicament.LibellePublicUv = Enr!fs
                    End If
                End If
                ' This also removes the errinit handler, so from here on a runtime error goes to
                ' the caller instead of calling StopDev.
                On Error GoTo 0
                ' Types 1 to 3 are linked to t00 through CodeRegroupement (their F0). Enr is
                ' swapped for the t00 row whose f1 equals that code, with quotes doubled for the
                ' SQL literal.
                If (Medicament.TypeBase = 1 Or Medicament.TypeBase = 2 Or Medicament.TypeBase = 3) Then

                    Medicament.CodeRegroupement = Enr!F0
                    Medicament.DateMaj = RemplaceNull(Enr!fC, "")
                    Medicament.LibelleSpecialite = Medicament.LibelleUv
                    Medicament.LibelleReduitSpecialite = Medicament.LibelleReduitUv
                    Medicament.LibellePublicSpecialite = Medicament.LibellePublicUv
                    Enr.Close()
                    Enr = SqlSelect(db_med, "t00", "f1 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'")
                Else
                    ' For types 0 and 5 the grouping code is the row's own f1, so every later
                    ' lookup keyed by CodeRegroupement uses it.
                    Medicament.CodeRegroupement = Medicament.CodeUniteVente
                End If
                Medicament.LibelleMed = Medicament.LibelleUv
                Medicament.LibellePublicMed = Medicament.LibellePublicUv

                'ON RECUPERE LE CODE DE LA SPECIALITE GLOBALE A PARTIR DE LA VENTE
                Medicament.CodeSpecialiteGlobal = Enr!F0


                Medicament.NbUnitePrise = RemplaceNull(Enr!f8, 0)
                Medicament.UnitePrise = LectureUniteParNum(RemplaceNull(Enr!f7, 0))

                Medicament.CodeAmm = RemplaceNull(Enr!fi, "")


                Medicament.CodeFormeStructure = RemplaceNull(Enr!fj, "")

                ' The form label is filled only when t25 has a row whose f2 matches; otherwise the
                ' previous value is kept.
                EnrAmm = SqlSelect(db_med, "t25", "t25.f2 = '" & Replace(Medicament.CodeFormeStructure, "'", "''") & "'")


                If EnrAmm.RecordCount > 0 Then
                    Medicament.LibelleFormeStructure = EnrAmm!f1
                End If
                EnrAmm.Close()
                ' Start from the stored prices. The block below replaces them only when requested
                ' or when the stored price is negative.
                Medicament.CodeSempUv = Enr!fClassesemp
                Medicament.prix = Enr!fprix
                With Medicament
                    .PrixRmbt = Enr!fPrixRmbt
                    .PrixUcdUv = Enr!fPrixUcd
                    .NbUcdParUv = Enr!fNbUcd
                End With

                ' True for IdType values such as 2 or 3, or when the stored prix is below zero,
                ' which forces the prices to be recomputed.
                If (IdType And 2) <> 0 Or Medicament.prix < 0 Then
                    Medicament.CodeSempUv = Enr!fk
                    ' When the stored class differs from fk, fk is queued for the t00 row.
                    If Enr!fClassesemp <> Enr!fk Then
                        SqlAjout("fclassesemp", Medicament.CodeSempUv) 'BD
                        FlgMaj = True
                    End If
                    Medicament.LibelleClasseSempUv = SelChampAvecF0(db_med, "t14", "f1", Medicament.CodeSempUv)

                    '*************************************************************
                    'Le Prix prise en charge die la CPAM est déterminé
                    'on a besion pour celàde la classe de prise en charge et du code de ref 13
                    'en appliquant une logique LPPR
                    '******************************************************************
                    With Medicament
                        ' Cleared first, so any value missing from the tables below ends up as
                        ' zero.
                        .prix = 0
                        .PrixRmbt = 0
                        .PrixUcdUv = 0
                        .NbUcdParUv = 0
                        .PrixBase = 0
                        .LibellePrixLppr = ""
                    End With
                    'Le Prix prise en charge di la sécurité sociale
                    Complement = ""
                    ' Joins t01 to t1d on the reimbursement mode to get the public price, price
                    ' regime, mode label, calculation mode and both rates.
                    Ch = "( t01 "
                    Ch = Ch & " left join t1d on (t01.f7 = t1d.f0)) "
                    WhereChaine = "t01.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'"
                    EnrAmm = SqlSelect(db_med, Ch, WhereChaine, , Complement)
                    ' Anything but one row calls StopDev. With several rows the values come from
                    ' the first one.
                    If EnrAmm.RecordCount <> 1 Then StopDev()
                    If EnrAmm.RecordCount > 0 Then
                        Medicament.prix = RemplaceNull(EnrAmm.Fields("t01.f3").Value, 0)

                        Medicament.RegimePrix = RemplaceNull(EnrAmm!f6, -1)
                        Medicament.LibelleModeRmbt = RemplaceNull(EnrAmm.Fields("t1d.f1").Value, "Mode de Remboursement Non Renseigné")
                        Medicament.ModeCalcul = RemplaceNull(EnrAmm.Fields("t1d.f2").Value, -1)
                        ' The tables hold rates as fractions, so 0.65 becomes 65. Pourcentage
                        ' repeats TauxA.
                        Medicament.TauxA = RemplaceNull(EnrAmm.Fields("t1d.f3").Value, 0) * 100
                        Medicament.TauxB = RemplaceNull(EnrAmm.Fields("t1d.f4").Value, 0) * 100
                        Medicament.Pourcentage = RemplaceNull(EnrAmm.Fields("t1d.f3").Value, 0) * 100
                    End If
                    EnrAmm.Close()
                    ' PrixBase, just reset to 0, is passed here, and the calculation modes below
                    ' read it after this call.
                    Medicament.LibellePrixLppr = getLibellePrixLPP(Medicament.CodeRegroupement, Medicament.prix, Medicament.PrixBase)


                    ' Regime values -1, 0, 1 and 3 have fixed labels. Any other value, including
                    ' 2, gets a generic label with the number.
                    If Medicament.RegimePrix = -1 Then
                        Medicament.LibelleRegimePrix = "Prix Non Renseigné"
                    Else
                        If Medicament.RegimePrix = 0 Then
                            Medicament.LibelleRegimePrix = "Prix Estimé"
                        Else
                            If Medicament.RegimePrix = 1 Then
                                Medicament.LibelleRegimePrix = "Prix Conseillé"
                            Else
                                If Medicament.RegimePrix = 3 Then
                                    Medicament.LibelleRegimePrix = "Prix Fixe"
                                Else
                                    Medicament.LibelleRegimePrix = " RegimePrix: " & Medicament.RegimePrix
                                End If
                            End If
                        End If
                    End If

                    'on calcule les infos dans l'ordre avec le mode décroissant 

                    Select Case Medicament.ModeCalcul
                        ' The refund amount depends on ModeCalcul. Every branch except the unknown
                        ' one also writes a readable formula into LibelleModeCalcul.
                        Case -1
                            'Mode de remboursement non renseigné
                            Medicament.PrixRmbt = 0
                            Medicament.LibelleModeCalcul = "Mode de Calcul Non Renseigné"
                        Case 0
                            Medicament.PrixRmbt = 0
                            Medicament.LibelleModeCalcul = "Non Remboursé"
                        Case 1
                            Medicament.PrixRmbt = ArrondiPrix(Medicament.PrixBase)
                            Medicament.LibelleModeCalcul = "Remboursement Forfaitaire = " & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"
                        Case 2
                            ' Percentage of the flat base, for example PrixBase 10 and Pourcentage
                            ' 65 give 6.5 before rounding.
                            Medicament.PrixRmbt = ArrondiPrix(Medicament.PrixBase * Medicament.Pourcentage / 100)
                            Medicament.LibelleModeCalcul = "Remboursement de " & VB6.Format(Medicament.Pourcentage + "00") & " % sur un forfait de " & Medicament.PrixBase & " € = " & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"
                        Case 3
                            Medicament.PrixRmbt = ArrondiPrix(Medicament.prix * Medicament.Pourcentage / 100)
                            Medicament.LibelleModeCalcul = "Remboursement de " & VB6.Format(Medicament.Pourcentage + "00") & " % sur le Prix Public  = " & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"

                        Case 4
                            ' Flat base plus a percentage of the public price, for example prix
                            ' 20, Pourcentage 30 and PrixBase 2 give 6 + 2 = 8.
                            Medicament.PrixRmbt = ArrondiPrix(Medicament.prix * Medicament.Pourcentage / 100 + Medicament.PrixBase)
                            Medicament.LibelleModeCalcul = "Remboursement Forfaitaire de " & VB6.Format(Medicament.PrixBase, "0.00") & " € + " & VB6.Format(Medicament.Pourcentage + "00") & " % sur le Prix Public = " & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"

                        Case 5
                            ' Two-tier rate: TauxA up to PrixBase, TauxB above it. For example
                            ' prix 30, PrixBase 20, TauxA 65 and TauxB 30 give 13 + 3 = 16.
                            If Medicament.prix <= Medicament.PrixBase Then
                                Medicament.PrixRmbt = ArrondiPrix(Medicament.prix * Medicament.TauxA / 100)
                            Else
                                Medicament.PrixRmbt = ArrondiPrix((Medicament.PrixBase * Medicament.TauxA / 100) + ((Medicament.prix - Medicament.PrixBase) * Medicament.TauxB / 100))
                            End If
                            Medicament.LibelleModeCalcul = "Remboursement de " & VB6.Format(Medicament.TauxA + "00") & " % jusqu' à  + " & VB6.Format(Medicament.PrixBase, "0.00") & " € au-delà " & VB6.Format(Medicament.TauxB + "00") & " % =" & VB6.Format(Medicament.PrixRmbt, "0.00") & " €"
                        Case Else
                            ' An unknown mode leaves PrixRmbt at the 0 set above.
                            StopDev()
                    End Select

                    '**********************************************************************
                    '   CODE RAJOUTE POUR CHERCHER LE CODE UCD A PARTIR DU CODE-BARRE
                    '**********************************************************************

                    'ON CHERCHE LE NOMBRE D'UCD POUR L'UV
                    EnrAmm = SqlSelect(db_med, " ( t0k inner join t0j on (t0k.f1 = t0j.f0)) left join t0l on (t0j.f0 = t0l.f0)", "T0k.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'")
                    With Medicament
                        If EnrAmm.RecordCount = 0 Then
                            .NbUcdParUv = 0 '"Code UCD Inconnu"
                        Else
                            If EnrAmm.RecordCount = 1 Then
                                .NbUcdParUv = RemplaceNull(EnrAmm.Fields("t0k.f2").Value, 0)
                                .ucd = LectureUcd(RemplaceNull(EnrAmm.Fields("t0k.f1").Value, ""))
                                .PrixUcdUv = .ucd.PrixUcd
                                ' With no UCD price the unit price is prix divided by the count,
                                ' for example 12 / 30 = 0.4. It stays 0 when the count is 0.
                                If .PrixUcdUv = 0 Then
                                    If .NbUcdParUv > 0 Then .PrixUcdUv = .prix / .NbUcdParUv
                                End If
                            Else
                                StopDev()
                            End If
                        End If
                    End With
                    EnrAmm.Close()
                    'Dans le cas de medicament hors marché le prix unitaire n'est pas détaillé dans le Dictionnaire
                    'Dans ce cas on prend le prix total du forfait pour prix unitaire si le nombre d'unité est unitaire

                    With Medicament
                        ' Second fallback by the dose count, for example prix 9 with NbUnitePrise
                        ' 3 gives 3; with no count the whole price is used.
                        If .PrixUcdUv = 0 Then
                            If .NbUnitePrise > 0 Then
                                .PrixUcdUv = .prix / .NbUnitePrise
                            Else
                                .PrixUcdUv = .prix
                            End If
                        End If
                    End With

                    ' When any computed price differs from the stored column, all four are queued
                    ' so the t00 row is rewritten.
                    If Enr!fPrixUcd <> Medicament.PrixUcdUv _
                        Or Enr!fPrix <> Medicament.prix _
                        Or Enr!fPrixRmbt <> Medicament.PrixRmbt _
                        Or Enr!fNbUcd <> Medicament.NbUcdParUv Then

                        SqlAjout("fPrixUcd", Medicament.PrixUcdUv) 'BD
                        SqlAjout("fPrix", Medicament.prix) 'BD
                        SqlAjout("fPrixRmbt", Medicament.PrixRmbt) 'BD
                        SqlAjout("fNbUcd", Medicament.NbUcdParUv) 'BD
                        FlgMaj = True
                    End If

                    ' The t02 row gives the laboratory, the place of dispensation and the
                    ' availability code.
                    EnrAmm = SelEnrF0(db_med, "t02", Medicament.CodeRegroupement)

                    If EnrAmm.RecordCount > 0 Then
                        Medicament.LibelleLabo = SelChampAvecF0(db_med, "t17", "f2", RemplaceNull(EnrAmm!F1, 0))
                        Medicament.LieuDispensation = SelChampAvecF0(db_med, "t1A", "f1", EnrAmm!f2)

                        ' Withdrawn when the availability code is nonzero, or when the reduced
                        ' label contains both a '[' and a ']' anywhere.
                        Medicament.FlgRetire = (EnrAmm!f3 <> 0) _
                                          Or (InStr(Enr!f3, "[") > 0 And InStr(Enr!F3, "]") > 0)


                        Medicament.LibelleDisponiblite = SelChampAvecF0(db_med, "t34", "f1", EnrAmm!f3, False)
                        'tables médicaments hospitaliers
                        If Enr!fhopital <> (EnrAmm!f2 = 2) Then
                            SqlAjout("fhopital", EnrAmm!f2 = 2) 'BD
                            FlgMaj = True
                        End If
                        'table medicaments retirés
                        If Enr!fRetire <> Medicament.FlgRetire Then
                            SqlAjout("fretire", Medicament.FlgRetire) 'BD

                            FlgMaj = True
                        End If

                    End If

                    EnrAmm.Close()

                End If
                ' True when the recompute branch did not run and no value came in, or when
                ' getLibellePrixLPP returned Nothing.
                If Medicament.LibellePrixLppr Is Nothing Then
                    'si l'on est en mode pharmacie, on cherche si la classe de prise en charge comspond à un produit de santé
                    'et si c'est le cas, on cherche le libelleclasse dans la table des prix
                    'si l'on n'est en mode professionnel, mem le libellé DCI est retourné par la procedure
                    Medicament.CodeSempUv = Enr!fk
                    Dim FlgProduitDeSante As Boolean
                    Dim Codereflpp As String
                    Dim MsgLibPrix As String
                    FlgProduitDeSante = False
                    If Medicament.CodeSempUv Is Nothing Then

                    Else
                        If Medicament.CodeSempUv.Length > 0 Then
                            Medicament.LibelleClasseSempUv = SelChampAvecF0(db_med, "t14", "f1", Medicament.CodeSempUv)
                            ' A class code starting with "5" marks a health product, and only then
                            ' is getInfosLPP called to build the price label.
                            If Left(Medicament.CodeSempUv, 1) = "5" Then
                                FlgProduitDeSante = True
                            End If
                        End If
                    End If
                    If FlgProduitDeSante Then
                        Medicament.CodeRef13 = videsinull(Enr.Fields("f4"))
                        MsgLibPrix = getInfosLPP(Medicament.CodeRegroupement, Medicament.prix, Medicament.PrixBase, Codereflpp)


                        ' This tests the class member IdTypeMed, not the IdType parameter. At
                        ' value 4 the medicine labels are replaced by the price label.
                        If IdTypeMed = 4 Then
                            Medicament.LibelleMed = MsgLibPrix
                            Medicament.LibellePublicMed = MsgLibPrix
                        End If

                        Medicament.LibellePrixLppr = MsgLibPrix
                    End If
                End If
                'determination libellé prescription restreinte

                Medicament.LibellePrescriptionRestreinte = CalculLibellePrescriptionRestreinte(Medicament.CodeRegroupement)
                ' Restricted prescription is flagged whenever the computed label is not empty.
                Medicament.FlgPrescriptionRestreinte = Medicament.LibellePrescriptionRestreinte <> ""

                'libellé stupéfiant
                Medicament.FlgStupefiant = False

                EnrAmm = SqlSelect(db_med, "t63", "t63.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'")


                For i = 0 To EnrAmm.RecordCount - 1
                    ' One t63 row with ff set, or with f1 equal to 2 or 3, marks the product as a
                    ' narcotic.
                    If EnrAmm!ff Or RemplaceNull(EnrAmm!f1, 0) = 2 Or RemplaceNull(EnrAmm!f1, 0) = 3 Then
                        Medicament.FlgStupefiant = True
                    End If
                    EnrAmm.MoveNext()
                Next
                EnrAmm.Close()
                ' Must run before the referent lookup below, which reads CodeGroupeGenerique.
                recupereInfosGenerique(Medicament)

                ' The content, range, form, approval, event and referent labels are built only
                ' when bit value 2 of IdType is set.
                If ((IdType And 2) <> 0) Then

                    'libelle contenu
                    Medicament.LibelleContenu = CalculLibelleContenu(Medicament.CodeRegroupement)

                    'libelle gamme

                    EnrAmm = SelEnrF0(db_med, "t2c", Medicament.NumGamme)

                    If EnrAmm.RecordCount > 0 Then
                        Medicament.LibelleGamme = EnrAmm!f1
                        ' The range's DCI label is used only when f2 is "O", compared without
                        ' regard to case.
                        If EnrAmm!f2 = "O" Then
                            Medicament.LibelleGammeDci = RemplaceNull(EnrAmm!f3, "")
                        End If
                    End If

                    EnrAmm.Close()

                    'libellé forme

                    EnrAmm = SqlSelect(db_med, "t25", "WHERE f2 = '" + Enr!fj + "'")
                    ' StopDev when the form row is not unique; the first matching row still gives
                    ' the label.
                    If EnrAmm.RecordCount <> 1 Then StopDev()

                    If EnrAmm.RecordCount > 0 Then Medicament.LibelleFormeUv = EnrAmm!f1

                    EnrAmm.Close()

                    'libelle agrement à la collectivité
                    Medicament.LibelleAgrement = DeCompresseChaine(SelChampAvecF0(db_med, "t1c", "f1", RemplaceNull(Enr!fl, 0)))

                    'libelle dernière evenement
                    Medicament.LibelleEvenement = ""

                    ' Events come from t4c joined to their text in t1c, ordered by t4c.f3, and are
                    ' then re-sorted by date below.
                    Ch = " FROM  ( t4c"
                    Ch = Ch & " inner JOIN t1C ON ( t4c.f1 = t1c.f0 ) )"
                    EnrAmm = SqlSelect(db_med, Ch, "t4c.f0 = '" & Replace(Medicament.CodeRegroupement, "'", "''") & "'", "t4c.f3")

                    If EnrAmm.RecordCount > 0 Then

                        ' Holds one date per event row, in recordset order, so index i matches the
                        ' i-th row.
                        ReDim ValeurDate(EnrAmm.RecordCount - 1)


                        For i = 0 To EnrAmm.RecordCount - 1
                            ValeurDate(i) = EnrAmm!f2
                            EnrAmm.MoveNext()
                        Next
                        ' Selection sort, newest first. Each pass finds the latest remaining date,
                        ' which on ties is the lowest index because of the strict <. That date is
                        ' replaced by 1/1/1800 so it can't win again, and its row is appended. For
                        ' example dates d0 < d2 < d1 are listed in row order 1, 2, 0.
                        For i = 0 To UBound(ValeurDate)
                            'recherche i avec la plus grande valeur
                            j = 0
                            'recherche i avec la plus grande valeur
                            For FinGd = 0 To UBound(ValeurDate)

                                If ValeurDate(j) < ValeurDate(FinGd) Then
                                    j = FinGd
                                End If
                            Next
                            'une fois i trouvé on le met hors course en lui donnant la valeur minimale possible
                            '1/1/1800
                            ValeurDate(j) = "1/1/1800"
                            ' MoveFirst and then Move(j) put the cursor on row j, the one just
                            ' chosen.
                            EnrAmm.MoveFirst()
                            EnrAmm.Move(j)
                            ' Lines after the first are separated with CrLf, so the text has no
                            ' leading or trailing break.
                            If Medicament.LibelleEvenement <> "" Then Medicament.LibelleEvenement = Medicament.LibelleEvenement & CrLf
                            Medicament.LibelleEvenement = Medicament.LibelleEvenement & "- " + EnrAmm.Fields("f2").Value + " - " + DeCompresseChaine(EnrAmm.Fields("t1c.f1").Value) + " - " + RemplaceNull(EnrAmm!f3, "")
                        Next
                    End If

                    EnrAmm.Close()


                    ' The UCD and its count are read again from the first t0K row for this code,
                    ' replacing the values set above.
                    EnrAmm = SelEnrF0(db_med, "t0K", Medicament.CodeRegroupement)

                    If EnrAmm.RecordCount > 0 Then
                        Medicament.ucd = LectureUcd(EnrAmm!F1)
                        Medicament.NbUcdParUv = RemplaceNull(EnrAmm!f2, 0)
                    End If
                    EnrAmm.Close()
                    'dans le cadres d'un generique on affiche le generiqueligne  dit  referant  
                    If Not Medicament.CodeGroupeGenerique Is Nothing Then
                        If Medicament.CodeGroupeGenerique.Length > 0 Then

                            ' The referent is a t4d row of the same generic group with f2 = 1
                            ' whose t00 product is not withdrawn. The first such row gives the
                            ' code and public label.
                            EnrGen = SqlSelect(db_med, "( ( t4d inner join t00 on t4d.f0 = t00.f1) inner join t4b on t4b.f0=t00.f0) ", "( t4d.f1 = '" & Replace(Medicament.CodeGroupeGenerique, "'", "''") & "' ) AND ( t4d.f2 = 1 ) AND (t00.fretire = false)", , "t4b.f0 , t4b.fs , t4d.* ")

                            If EnrGen.RecordCount > 0 Then
                                Medicament.CodeSpecialiteGlobalReferent = EnrGen.Fields("t4b.f0").Value
                                Medicament.LibelleMedReferent = EnrGen!fs
                            Else
                                Medicament.CodeSpecialiteGlobalReferent = ""
                                Medicament.LibelleMedReferent = ""
                            End If
                            EnrGen.Close()
                        End If
                    End If
                End If
                ' Writes every queued change in one update of the t00 row identified by Enr!num;
                ' for types 1 to 3 this is the row loaded by grouping code.
                If FlgMaj = True Then
                    SqlUpdate(db_med, "t00", "num = " & CStr(Enr!num))
                End If

                Enr.Close()
            End If
        Else
            If Medicament.TypeBase = 4 Then
                ' Type 4 reads no record; the code is NumMed without its last digit, padded to six
                ' digits, for example 1234 gives "000123".
                Medicament.CodeSpecialiteGlobal = Right("000000" & (Medicament.NumMed \ 10), 6)

            Else
                StopDev()
            End If
        End If
        MajUvDansMedicament = True

        Exit Function

' Reached only while the handler set at the start is active; the result stays False.
errinit:
        StopDev()
    End Function

End Class
