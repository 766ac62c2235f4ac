' Decides how the French care-pathway (parcours de soins) rules apply to the invoice being built
' in the shared facfse, saisiefse and VITALE state, and derives the flags stored on it.
' gere_top_parcours is the central step: it reads the pathway chosen by the user, checks it
' against patientconcerne, acteconcerne, ps_concerne_parcours and conditionurgence, and then sets
' topMT, IPS and the majoration, overrun and rate-modulation flags. getListeParcours uses the same
' checks to build the caption list offered to the user, and get_parcours_de_soins maps those
' captions back to enum values, so the two must use identical texts. Other functions query tables
' through the shared bdd connection to decide overruns, coordination surcharges and the
' out-of-pathway surcharge (mtm); determineplafondmtm must fill plafondmtm before
' calculmtmhorsparcours reads it. Option Compare Text makes every string comparison here,
' including Select Case, case-insensitive.
Option Compare Text

Imports TLSi_AssertionLibrary2.fse
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.Vitale_function
Imports Teleservices.fonctionsCommunes
Imports Teleservices.StringUtil

Namespace ZenveLio
Module mparcoursdesoins
    ''' <summary>
    ''' Converts a caption produced by getListeParcours (or stored in the parcours column of T14)
    ''' into the pathway enum. The whole caption is compared, not its trailing letter, so "- M" and
    ''' "- S" captions that share a letter still map to different values. The placeholder prompt, an
    ''' empty string and any unknown text all give nonDefini.
    ''' </summary>
    Public Function get_parcours_de_soins(ByVal caption_mt As String) As Strfse.ParcoursDeSoin
        Select Case caption_mt
            Case "Médecin traitant remplacé - R" : Return Strfse.ParcoursDeSoin.medecintraitantsubstitution
            Case "Médecin traitant - T" : Return Strfse.ParcoursDeSoin.medecinTraitant
            Case "Urgence - U" : Return Strfse.ParcoursDeSoin.choixurgence
            Case "Accès direct spécifique - D" : Return Strfse.ParcoursDeSoin.accesdirect
            Case "...(non concerné)" : Return Strfse.ParcoursDeSoin.choixnonconcerne
            Case "Orienté par autre médecin que traitant - M" : Return Strfse.ParcoursDeSoin.orienteautre
            Case "Orienté par médecin traitant - O" : Return Strfse.ParcoursDeSoin.orienteparmt
            Case "Hors résidence - H" : Return Strfse.ParcoursDeSoin.horsresidence
            ' Same letter M as the "autre médecin" caption above, but a different enum value;
            ' gere_top_parcours later writes IPS "M" for both.
            Case "Orienté par médecin des armées - M" : Return Strfse.ParcoursDeSoin.medecindesarmees
            Case "Nouveau Médecin traitant - N" : Return Strfse.ParcoursDeSoin.nouveautraitant
            Case "Hors parcours - S" : Return Strfse.ParcoursDeSoin.horsparcours
            ' Shares the letter S with "Hors parcours - S"; gere_top_parcours treats both with IPS
            ' "S" but handles topMT and modulation differently.
            Case "Hors Accès direct spécifique - S" : Return Strfse.ParcoursDeSoin.horsaccesdirect
            Case "Généraliste récemment installé - J" : Return Strfse.ParcoursDeSoin.generalisteNouvellementInstalle
            Case "Installé en zone sous-médicalisée - B" : Return Strfse.ParcoursDeSoin.sousMedicalisee
            ' The prompt caption is mapped explicitly so that it ends the same way as an unmatched
            ' caption, with gere_top_parcours then accepting the form.
            Case "Indiquez la situation du patient" : Return Strfse.ParcoursDeSoin.nonDefini
        End Select
        Return Strfse.ParcoursDeSoin.nonDefini
    End Function
    ''' <summary>
    ''' Returns True when table A0T2 has at least one row allowing an overrun of kind qd for this
    ''' convention, coordination state, specialty, CMU state, IPS letter and MT declaration. When
    ''' such a row exists and presta is the act held in Declarat.prescont, the matching prescont
    ''' flag can still veto it. The parameters passed ByRef as Object are only read here, and
    ''' optcoord is ByVal, so normalising it does not reach the caller.
    ''' </summary>
    Public Function okdepassementDADM(ByRef qd As Object, ByRef specia As Object, ByRef conv As Object, ByVal optcoord As String, ByRef encmu As Object, ByVal declamt As Boolean, ByRef IPS As Object, ByRef presta As String) As Boolean
        Dim rst As DAO.Recordset
        Dim k As String
        ' Coordination codes "O" and "C" both become "O" and anything else, including an empty
        ' string, becomes "N", because the coord column holds only these two letters. Text
        ' comparison also accepts lowercase "o" and "c".
        If optcoord <> "O" And optcoord <> "C" Then
            optcoord = "N"
        Else
            optcoord = "O"
        End If
        Dim sspe As String
        sspe = specia
        Dim iconv As Short
        ' Val keeps only the leading numeric part of the convention, so a non-numeric value
        ' becomes 0, and the result must fit in a Short.
        iconv = Val(conv)
        Dim sips As String
        Dim coord As String
        coord = optcoord
        sips = IPS
        ' Specialties 22 and 23 are looked up as specialty 01, so they share that specialty's
        ' rows.
        If sspe = "22" Or sspe = "23" Then
            sspe = "01"
        End If
        ' Rows with specialite=0 apply to every specialty, and nonspecialite removes one specialty
        ' from a row. CDbl drops leading zeros, so "01" is compared as 1. Worked example: conv
        ' "3", optcoord "C", specia "22", qd "A" gives "convention=3 and coord='O' AND
        ' (specialite=0 OR specialite=01) and nonspecialite<>1 and qd='A' ...". truec and the
        ' Boolean declamt are written into the SQL as True/False words.
        k = "select * from A0T2 where convention=" & Trim(Str(iconv)) & " and coord='" & coord & "' AND (specialite=0 OR specialite=" & Trim(sspe) & ") and nonspecialite<>" & Trim(Str(CDbl(sspe))) & " and qd='" & qd & "' and cmuc=" & truec(encmu) & " and ips='" & sips & "' and declamt=" & declamt
        rst = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        ' DAO reports an empty result when EOF and BOF are both True; no matching row means the
        ' overrun is refused.
        If rst.EOF And rst.BOF Then
            okdepassementDADM = False
        Else
            okdepassementDADM = True
            ' The prescont veto applies only to the act currently described in Declarat.prescont;
            ' any other act keeps the True found in the table.
            If presta = Declarat.prescont.presta_Renamed Then
                ' Each overrun kind has its own prescont flag: A uses da, B daed, M dm and C dmde.
                ' Any other qd letter keeps True. Each veto closes the recordset before leaving
                ' because the function exits early.
                Select Case qd
                    Case "A"
                        If Declarat.prescont.da = False Then
                            okdepassementDADM = False
                            rst.Close()
                            rst = Nothing
                            Exit Function
                        End If
                    Case "B"
                        If Declarat.prescont.daed = False Then
                            okdepassementDADM = False
                            rst.Close()
                            rst = Nothing
                            Exit Function
                        End If
                    Case "M"
                        If Declarat.prescont.dm = False Then
                            okdepassementDADM = False
                            rst.Close()
                            rst = Nothing
                            Exit Function
                        End If
                    Case "C"
                        If Declarat.prescont.dmde = False Then
                            okdepassementDADM = False
                            rst.Close()
                            rst = Nothing
                            Exit Function
                        End If
                End Select
            End If
        End If
        ' Reached on the refused and accepted paths alike, so the snapshot is released on every
        ' path that does not exit through a veto.
        rst.Close()
        rst = Nothing
    End Function
    ''' <summary>
    ''' Returns False when the coordination surcharge must not be applied to act presta, and True
    ''' otherwise. T17BIS is read for the convention, coordination state and act. No row means no
    ''' restriction; a row whose CMU flag does not allow the case refuses; a blank pathway accepts
    ''' some consultation codes directly; otherwise the row's parcours string lists the pathway
    ''' letters that exclude the surcharge.
    ''' </summary>
    Public Function okmajorationcoord(ByVal convention As String, ByVal optioncoord As String, ByVal topcmu As Boolean, ByVal utilise_acs As Boolean, ByVal parcours As String, ByVal presta As String) As Boolean
        ' For MCS with pathway H, the practitioner situation currently selected (situcps(situec))
        ' refuses the surcharge when its field 13 equals 1 or its field 12 is 22 or 23. No query
        ' is made in that case.
        If presta = "MCS" And parcours = "H" And (situcps(situec).Fields(13) = 1 Or situcps(situec).Fields(12) = 22 Or situcps(situec).Fields(12) = 23) Then
            okmajorationcoord = False
            Exit Function
        End If
        Dim k As String
        ' coord=true rows serve coordination codes O and C; every other code reads coord=false
        ' rows.
        If optioncoord = "O" Or optioncoord = "C" Then
            k = "select * from T17BIS where convention=" & Trim$(Str$(Val(convention))) & " and coord=true and acte='" & presta & "'"
        Else
            k = "select * from T17BIS where convention=" & Trim$(Str$(Val(convention))) & " and coord=false and acte='" & presta & "'"
        End If
        ' The CMU side is chosen when the patient has CMU, uses ACS, or is out of pathway (S) with
        ' tpcomp "O" under one specific complementary contract number; every other case filters on
        ' horscmu. The condition before the row check repeats this one and must stay identical to
        ' it.
        If topcmu Or utilise_acs Or (parcours = "S" And facfse.ident.tpcomp = "O" And Trim(facfse.ident.cc.contrat) = "75500017") Then
            k = k & " and encmu=true"
        Else
            k = k & " and horscmu=true"
        End If
        Dim rst As DAO.Recordset
        rst = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        ' No row for this act and CMU side leaves the surcharge unrestricted, so True is returned
        ' at once.
        If rst.EOF And rst.BOF Then
            okmajorationcoord = True
            rst.Close()
            rst = Nothing
            Exit Function
        End If
        ' Reads the same CMU-side column that the query filtered on; a False value there refuses
        ' the surcharge.
        If topcmu Or utilise_acs Or (parcours = "S" And facfse.ident.tpcomp = "O" And Trim(facfse.ident.cc.contrat) = "75500017") Then
            If rst.Fields("encmu").Value Then
            Else
                okmajorationcoord = False
                rst.Close()
                rst = Nothing
                Exit Function
            End If
        Else
            If rst.Fields("horscmu").Value Then
            Else
                okmajorationcoord = False
                rst.Close()
                rst = Nothing
                Exit Function
            End If
        End If
        ' A blank pathway (a space or an empty string) can accept the surcharge before the
        ' exclusion letters are read.
        If parcours = " " Or parcours = "" Then
            ' Il faut appliquer la majoration, aussi pour les actes de la nomenclature générale
            If Trim(presta) = "MCC" Then
                ' MCC is accepted only when the Vitale birth date converts to a date and the
                ' invoice date is a date, and the AMO reference date comes before the 16th
                ' birthday. Example: a reference date one day before that birthday returns True,
                ' and one on the birthday falls through to the letter check.
                If IsDate(cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))) Then
                    If IsDate(facfse.ident.datfse) Then
                        If date_de_reference_AMO < DateAdd(DateInterval.Year, 16, CDate(cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)))) Then
                            okmajorationcoord = True
                            rst.Close()
                            rst = Nothing
                            Exit Function
                        End If
                    End If
                End If
            End If
            ' MCG and MCS with a blank pathway are always accepted, whatever the table's letters
            ' say.
            If Trim(presta) = "MCG" Or Trim(presta) = "MCS" Then
                okmajorationcoord = True
                rst.Close()
                rst = Nothing
                Exit Function
            End If
        End If
        Dim i As Short
        Dim chaine As String
        ' The parcours column is a string of one-letter pathway codes. The recordset is closed
        ' first because only this string is needed for the rest of the function.
        chaine = videsinull(rst.Fields("parcours"))
        rst.Close()
        rst = Nothing
        ' Any letter equal to the pathway code refuses the surcharge. Example: chaine "SH" with
        ' parcours "H" gives False, and with parcours "T" gives True. An empty string skips the
        ' loop and returns True.
        For i = 1 To Len(chaine)
            If parcours = Mid$(chaine, i, 1) Then
                okmajorationcoord = False
                Exit Function
            End If
        Next i
        okmajorationcoord = True
    End Function
    ''' <summary>
    ''' Tells whether act acte bears the out-of-pathway surcharge: True only when it is found in
    ''' table prestations and its nonsoumisemtm flag is False. An unknown code gives False.
    ''' calculmtmhorsparcours uses it for T14 rows whose prestation is T141.
    ''' </summary>
    Public Function prestationsoumisemtm(ByRef acte As Object) As Boolean
        Dim k As String
        Dim rst As DAO.Recordset
        k = "select * from prestations where code='" & Trim(acte) & "'"
        rst = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        If rst.EOF And rst.BOF Then
            prestationsoumisemtm = False
        Else
            prestationsoumisemtm = Not rst.Fields("nonsoumisemtm").Value
        End If
        rst.Close()
        rst = Nothing
    End Function
    ''' <summary>
    ''' Computes the out-of-pathway surcharge (mtm) for one invoiced act, found as
    ''' facfse.prest(saisiefse(ind1).prestfac(ind2)), and writes it onto that act. ind1 is the entry
    ''' line and ind2 the position of the invoiced act within it. The return value is never
    ''' assigned, so callers read the result from the act's mtm field.
    ''' </summary>
    Public Function calculmtmhorsparcours(ByRef ind1 As Integer, ByRef ind2 As Integer) As Integer
        Dim k, coordm As String
        Dim rst As DAO.Recordset
        ' A blank topMT is matched as "N" against the topMT column of T14.
        If Trim(facfse.ident.topMT) = "" Then
            coordm = "N"
        Else
            coordm = facfse.ident.topMT
        End If
        ' mtm is cleared before any test so that every early exit leaves the act without a
        ' surcharge.
        facfse.prest(saisiefse(ind1).prestfac(ind2)).mtm = 0
        ' invalidation de la taxe pour les factures AMO
        If facfse.ident.tpamo = "O" Then
            Exit Function
        End If
        ' Maternity invoices, ALD entry lines and work-accident invoices carry no surcharge.
        If facfse.ident.matfse = "O" Then
            Exit Function
        End If
        If saisiefse(ind1).ald = "O" Then
            Exit Function
        End If      ' ALD
        If facfse.ident.acctfse = "O" Then
            Exit Function
        End If
        If facfse.ident.ACS And facfse.ident.tpamo = "O" Then
            Exit Function
        End If
        ' A day count of zero or less means the entry date is on or after a fixed cutoff date;
        ' earlier entries keep mtm at zero.
        If DateDiff(DateInterval.Day, CDate(saisiefse(ind1).datesaisie), CDate("01/01/2006")) <= 0 Then
            ' modulationtaux is set by gere_top_parcours only for out-of-pathway choices, so other
            ' pathways leave mtm at zero.
            If facfse.ident.modulationtaux Then
                k = "select * from T14"
                rst = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
                ' Every T14 row is tested and each matching row overwrites mtm, so when several
                ' rows match, the last one read decides.
                Do While Not rst.EOF
                    ' Insurance nature selects the row kind: T for work accident, A for maternity,
                    ' M for any other invoice.
                    If (facfse.ident.acctfse = "O" And rst.Fields("natureassu").Value = "T") Or (facfse.ident.matfse = "O" And rst.Fields("natureassu").Value = "A") Or (facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" And rst.Fields("natureassu").Value = "M") Then
                        ' A regime or caisse of 0 in T14 matches every patient; otherwise the
                        ' value must equal the one on the Vitale card.
                        If (rst.Fields("regime").Value = 0 Or rst.Fields("regime").Value = Val(VITALE.assure.Fields(VITALE_CODE_REGIME))) Then
                            If (rst.Fields("caisse").Value = 0 Or rst.Fields("caisse").Value = Val(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE))) Then
                                ' VB evaluates And before Or, so a row matches when its prestation
                                ' is empty, or when it is T141 and the act is CCAM or subject to
                                ' mtm (prestationsoumisemtm), or when it equals the act code.
                                If videsinull(rst.Fields("Prestation")) = "" Or _
                                   videsinull(rst.Fields("Prestation")) = "T141" And (facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaCCAM Or _
                                   prestationsoumisemtm(facfse.prest(saisiefse(ind1).prestfac(ind2)).presta_Renamed)) Or _
                                   videsinull(rst.Fields("Prestation")) = facfse.prest(saisiefse(ind1).prestfac(ind2)).presta_Renamed Then
                                    If videsinull(rst.Fields("justifexo")) = "" Or videsinull(rst.Fields("justifexo")) = CStr(facfse.prest(saisiefse(ind1).prestfac(ind2)).codjustif) Then
                                        ' The parcours column holds a caption text, turned into
                                        ' the enum by get_parcours_de_soins before it is compared
                                        ' with the invoice's pathway. An empty column matches
                                        ' every pathway.
                                        If videsinull(rst.Fields("parcours")) = "" Or facfse.ident.parcours_de_soins = get_parcours_de_soins(videsinull(rst.Fields("parcours"))) Then
                                            If videsinull(rst.Fields("topMT")) = "" Or videsinull(rst.Fields("topMT")) = coordm Then
                                                ' Acts without a reimbursement rate get no surcharge
                                                ' even when a row matches.
                                                If facfse.prest(saisiefse(ind1).prestfac(ind2)).tauxremb > 0 Then
                                                    ' A positive day count means the entry date is
                                                    ' before a second fixed cutoff date. In that case a
                                                    ' 20 % rule capped at 5 applies instead of the table
                                                    ' rate.
                                                    If DateDiff(DateInterval.Day, CDate(saisiefse(ind1).datesaisie), CDate("31/01/2009")) > 0 Then
                                                        ' The cap test uses rounded values, but the stored
                                                        ' amount is computed from the unrounded base.
                                                        ' Example: base 23 gives 4.6, which is under 5, so
                                                        ' mtm is 4.6; base 30 gives 6, so mtm is 5.
                                                        If 5 > arrondi1(arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb) * 20 / 100) Then
                                                            ' Regime 3 rows applied to a regime 3 patient on one
                                                            ' specific entry date use 25 % instead of 20 %.
                                                            If rst.Fields("regime").Value = 3 And Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) = 3 And saisiefse(ind1).datesaisie = "16/01/2008" Then
                                                                facfse.prest(saisiefse(ind1).prestfac(ind2)).mtm = facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb * 25 / 100
                                                            Else
                                                                facfse.prest(saisiefse(ind1).prestfac(ind2)).mtm = facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb * 20 / 100
                                                            End If
                                                        Else
                                                            facfse.prest(saisiefse(ind1).prestfac(ind2)).mtm = 5
                                                        End If
                                                    Else
                                                        ' On or after the second cutoff, the row's
                                                        ' tauxhorsparcours is applied and capped at
                                                        ' plafondmtm. Example: base 25 and rate 40 give 10,
                                                        ' which is kept if plafondmtm is 12 and replaced by
                                                        ' 8 if plafondmtm is 8.
                                                        If plafondmtm > arrondi1(arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb) * zerorsinull(rst.Fields("tauxhorsparcours")) / 100) Then
                                                            facfse.prest(saisiefse(ind1).prestfac(ind2)).mtm = facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb * zerorsinull(rst.Fields("tauxhorsparcours")) / 100
                                                        Else
                                                            facfse.prest(saisiefse(ind1).prestfac(ind2)).mtm = plafondmtm
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    rst.MoveNext()
                Loop
                rst.Close()
                rst = Nothing
            End If
        End If
    End Function
    ''' <summary>
    ''' Classifies the beneficiary's age against the direct-access ranges of the current situation's
    ''' specialty (situcps field 13). It returns 1 inside the adsage range, 2 inside the hadsage
    ''' range and 0 otherwise. The adsage range is tested first, so an age in both ranges gives 1.
    ''' getListeParcours uses the result to choose which access captions to offer.
    ''' </summary>
    Public Function condaccesdirect() As Short
        Dim k As String
        Dim rst As DAO.Recordset
        Dim rand As Integer
        condaccesdirect = 0
        k = "select * from specialites where code=" & situcps(situec).Fields(13)
        rst = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        ' An unknown specialty gives 0.
        If rst.EOF And rst.BOF Then
            rst.Close()
            rst = Nothing
            Exit Function
        End If
        ' When all four bounds are zero, the specialty has no age-based direct access and 0 is
        ' returned.
        If zerosinull(rst.Fields("adsagemin")) = 0 And zerosinull(rst.Fields("adsagemax")) = 0 And _
           zerosinull(rst.Fields("hadsagemin")) = 0 And zerosinull(rst.Fields("hadsagemax")) = 0 Then
            rst.Close()
            rst = Nothing
            Exit Function
        End If
        If IsDate(cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))) Then
            If IsDate(facfse.ident.datfse) Then
                ' DateDiff by year counts calendar-year boundaries, not completed years. Example:
                ' a birth on the last day of a year and an invoice on the first day of the year
                ' ten years later give 10. A null maximum is read as 999 by neufsinull, leaving
                ' the range open above.
                rand = DateDiff(DateInterval.Year, CDate(cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))), facfse.ident.datfse)
                If (rand >= zerosinull(rst.Fields("adsagemin")) And rand <= neufsinull(rst.Fields("adsagemax"))) Then
                    condaccesdirect = 1
                Else
                    If (rand >= zerosinull(rst.Fields("hadsagemin")) And rand <= neufsinull(rst.Fields("hadsagemax"))) Then
                        condaccesdirect = 2
                    End If
                End If
            Else
                condaccesdirect = 0
            End If
        Else
            ' When the full birth date does not convert, a range from 0 to over 200 covers every
            ' age, so it is chosen without needing the age.
            If zerosinull(rst.Fields("adsagemin")) = 0 And zerosinull(rst.Fields("adsagemax")) > 200 Then
                condaccesdirect = 1
            Else
                If zerosinull(rst.Fields("hadsagemin")) = 0 And zerosinull(rst.Fields("hadsagemax")) > 200 Then
                    condaccesdirect = 2
                Else
                    Dim chaine As String
                    ' Otherwise a date is rebuilt from the first four characters of the stored
                    ' birth date followed by a fixed suffix, and the same two range tests are
                    ' retried on it.
                    chaine = Left(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 4) & "01010000"
                    If IsDate(cvdatejjmmaaaa(chaine)) Then
                        If IsDate(facfse.ident.datfse) Then
                            rand = DateDiff(DateInterval.Year, CDate(cvdatejjmmaaaa(chaine)), facfse.ident.datfse)
                            If (rand >= zerosinull(rst.Fields("adsagemin")) And rand <= neufsinull(rst.Fields("adsagemax"))) Then
                                condaccesdirect = 1
                            Else
                                If (rand >= zerosinull(rst.Fields("hadsagemin")) And rand <= neufsinull(rst.Fields("hadsagemax"))) Then
                                    condaccesdirect = 2
                                End If
                            End If
                        Else
                            condaccesdirect = 0
                        End If
                    Else
                        condaccesdirect = 0
                    End If
                End If
            End If
        End If
        rst.Close()
        rst = Nothing
    End Function
    ''' <summary>
    ''' Reads the Value of a recordset field and returns 999 for a database null, so an unset upper
    ''' bound allows every age. CShort throws if the value is not numeric or does not fit in a
    ''' Short.
    ''' </summary>
    Public Function neufsinull(ByVal entree As Object) As Short
        If IsDBNull(entree.value) = True Then
            neufsinull = 999
        Else
            neufsinull = CShort(entree.value)
        End If
    End Function
    ''' <summary>
    ''' Renvoie VRAI si le patient traité est soumis au parcours de soins. Vérifie l'age de l'assuré.
    ''' </summary>
    Public Function patientconcerne(ByVal en_AME As Boolean, Optional ByVal date0 As String = "", Optional ByVal datderprest As String = "") As Boolean

        'Test si le patient concerné par le filet
        'Vérifier si concerné d'après l'âge et la limite de recevabilité pour chaque prestation
        Dim k As String
        ' Starts as Nothing because the error handlers below close it.
        Dim rstp As DAO.Recordset = Nothing
        Dim sane, sanes As Double
        ' Progress marker written to the log and message box on failure, showing which test was
        ' reached.
        Dim erreur As Integer
        Dim t2000 As Date
        Try
            ' date0 defaults to the first entry line's date and datderprest to the AMO reference
            ' date; if reading them throws, the patient is treated as not concerned.
            If date0 = "" Then date0 = saisiefse(0).datesaisie
            If datderprest = "" Then datderprest = date_de_reference_AMO
        Catch e As Exception
            Return False
        End Try
        Try
            k = "select * from t152"
            ' The patient is subject to the pathway by default; only SMG, AME, a missing
            ' beneficiary, an unusable birth date or a matching T152 row turn this into False.
            patientconcerne = True
            'calcul de l'âge du bénéficiaire
            If facfse.ident.SMGfse = "O" Then
                Return False
            End If
            If en_AME Then Return False
            ' Beneficiary index 0 is treated as no beneficiary selected.
            If benec = 0 Then
                Return False
            End If
        Catch e As Exception
            Log("Patient concerné erreur sur tests préliminaires de date de naissance " & erreur)
            Return False
        End Try
        Try
            ' Each guard rejects a birth date that the later conversions could not read: the array
            ' must exist and hold at least two entries, and the value must be a non-null string of
            ' at least 8 characters.
            erreur = -2
            If VITALE.benef Is Nothing Then
                Return False
            End If
            erreur = -1
            If UBound(VITALE.benef) < 1 Then
                Return False
            End If
            erreur = 0
            If VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE) Is Nothing Then
                Return False
            End If
            erreur = 1
            If Not TypeOf VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE) Is String Then
                Return False
            End If
            erreur = 2
            If Len(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)) < 8 Then
                Return False
            End If
            erreur = 3
            ' t2000 is the date that the T152 age limits are added to.
            t2000 = getDateDeNaissanceATester()
        Catch e As Exception
            Log("Erreur sur tests de date de naissance " & erreur)
            Return False
        End Try
        erreur = -3
        'certaines caisses ont un agemaxa très élevé
        Try
            erreur = -2
            rstp = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
            Try
                erreur = -1
                If rstp.EOF And rstp.BOF Then
                    Exit Try
                End If
                Do While Not rstp.EOF
                    erreur = 0
                    sane = zerorsinull(rstp.Fields("agemina"))
                    sanes = zerorsinull(rstp.Fields("agemaxa"))
                    ' An agemaxa of 0 is read as 999 years, so that row has no upper age limit.
                    If sanes = 0 Then sanes = 999
                    erreur = erreur + 1
                    ' A regime, caisse or centre of 0 in T152 matches every patient; otherwise the
                    ' row must equal the Vitale card's value.
                    If zerosinull(rstp.Fields("regime")) = 0 Or zerosinull(rstp.Fields("regime")) = Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) Then
                        erreur = erreur + 1
                        If zerosinull(rstp.Fields("caisse")) = 0 Or zerosinull(rstp.Fields("caisse")) = Val(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)) Then
                            erreur = erreur + 1
                            If zerosinull(rstp.Fields("centre")) = 0 Or zerosinull(rstp.Fields("centre")) = Val(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)) Then
                                erreur = erreur + 1
                                ' The birth date must convert to a date or pass
                                ' controle_date_lunaire; otherwise the row cannot apply.
                                If IsDate(cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))) Or controle_date_lunaire(cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))) Then
                                    erreur = erreur + 1
                                    If IsDate(datderprest) And IsDate(date0) Then
                                        erreur = erreur + 1
                                        ' The row excludes the patient only when date0 is strictly
                                        ' after t2000 plus agemina years and datderprest is
                                        ' strictly before t2000 plus agemaxa years. Example:
                                        ' agemina 0 and agemaxa 16 cover a window of 16 years
                                        ' starting at t2000.
                                        If CDate(date0) > DateAdd(DateInterval.Year, sane, t2000) Then
                                            erreur = erreur + 1
                                            If CDate(datderprest) < DateAdd(DateInterval.Year, sanes, t2000) Then
                                                erreur = erreur + 1
                                                ' Empty NIR and mutuelle columns match anyone;
                                                ' otherwise the insured number and the contract are
                                                ' compared with the row through compinterro.
                                                If (videsinull(rstp.Fields("NIR")) = "" Or compinterro(VITALE.assure.Fields(VITALE_NUMERO_IMMAT), videsinull(rstp.Fields("NIR")))) Then
                                                    erreur = erreur + 1
                                                    If (videsinull(rstp.Fields("mutuelle")) = "" Or compinterro(Trim(facfse.ident.cc.contrat), videsinull(rstp.Fields("mutuelle")))) Then
                                                        erreur = erreur + 1
                                                        patientconcerne = False
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The first fully matching row ends the scan with False, so the order of the
                    ' remaining rows does not matter.
                    If Not patientconcerne Then
                        rstp.Close()
                        rstp = Nothing
                        Exit Function
                    End If
                    rstp.MoveNext()
                Loop
            Catch e As Exception
                ' A failure while scanning shows and logs the erreur counter, then treats the
                ' patient as not concerned.
                MsgBox("Erreur lors de la recherche en table T152 " & Str(erreur))
                Log("Erreur lors de la recherche en table T152 " & Str(erreur))
                patientconcerne = False
                rstp.Close()
                rstp = Nothing
                Exit Function
            End Try
        Catch e As Exception
            MsgBox("Erreur lors de la recherche en table T152 " & Str(erreur))
            Log("Erreur lors de la recherche en table T152 " & Str(erreur))
            patientconcerne = False
            rstp.Close()
            rstp = Nothing
            Exit Function
        End Try
        rstp.Close()
        rstp = Nothing
    End Function
    ''' <summary>
    ''' Always True; gere_top_parcours calls it wherever the surcharge follows the default rule.
    ''' </summary>
    Public Function determinemajorationok() As Boolean
        determinemajorationok = True
    End Function
    ''' <summary>
    ''' Always True; used the same way for the overrun permission.
    ''' </summary>
    Public Function determinedepassementok() As Boolean
        determinedepassementok = True
    End Function
    ''' <summary>
    ''' Returns True as soon as one invoiced act of one entry line is subject to the pathway
    ''' according to prestaconcernee. Without a selected beneficiary and situation (both indexes
    ''' above 0) the answer is False. Entry lines end at the first line with neither prestation nor
    ''' date, and acts within a line end at the first prestfac index of 0, so slot 0 of facfse.prest
    ''' is never examined.
    ''' </summary>
    Public Function acteconcerne() As Boolean
        Dim i, j As Integer
        acteconcerne = False
        If benec <= 0 Or situec <= 0 Then
            Exit Function
        End If
        For i = 0 To MAX_LIGNES
            If saisiefse(i).prestasaisie = "" And saisiefse(i).datesaisie = "" Then
                Exit For
            End If
            For j = 0 To MAX_LIGNES
                If saisiefse(i).prestfac(j) = 0 Then
                    Exit For
                End If
                If prestaconcernee(i, j) Then
                    acteconcerne = True
                    Exit Function
                End If
            Next j
        Next i
    End Function
    ''' <summary>
    '''    Renvoie VRAI si cette prestation est soumise au respect du parcours de soins.
    ''' </summary>
    Public Function prestaconcernee(ByVal ind1 As Integer, ByVal ind2 As Integer) As Boolean
        ' Returns True when the invoiced act saisiefse(ind1).prestfac(ind2) is subject to the
        ' pathway. Undated entries and entries before a fixed start date are never subject. T153
        ' lists exemptions, so the act is subject only when no T153 row matches it.
        Dim k As String
        Dim rstp As DAO.Recordset
        prestaconcernee = False
        If Not IsDate(saisiefse(ind1).datesaisie) Then Exit Function
        ' A positive day count means the entry date is before the fixed start date.
        If DateDiff(DateInterval.Day, CDate(saisiefse(ind1).datesaisie), CDate("01/07/2005")) > 0 Then Exit Function
        If facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaCCAM = False Then
            ' For a non-CCAM act, a known code whose Type is not "A" copies soumisparcours from
            ' the first invoiced act of the same entry line. An unknown code continues to the T153
            ' check.
            k = "select * from prestations where code='" & Trim(facfse.prest(saisiefse(ind1).prestfac(ind2)).presta_Renamed) & "'"
            rstp = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
            If rstp.EOF And rstp.BOF Then
                prestaconcernee = False
            Else
                If rstp.Fields("Type").Value <> "A" Then
                    ' positionneparcourslignes sets that first act's flag before calling this
                    ' function, so the copied value is the one already decided for the line.
                    prestaconcernee = facfse.prest(saisiefse(ind1).prestfac(0)).soumisparcours
                    rstp.Close()
                    rstp = Nothing
                    Exit Function
                End If
            End If
            rstp.Close()
            rstp = Nothing
        End If
        ' prise en compte des spécialités à accès direct non soumises au parcours
        If facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaCCAM = True Then
            ' CCAM acts in categories AD, CY, ID and PD are never subject.
            Dim famact As String = ssvfse.getCategorieMedicaleCCAM(facfse.prest(saisiefse(ind1).prestfac(ind2)))
            If famact = "AD" Or famact = "CY" Or famact = "ID" Or famact = "PD" Then
                prestaconcernee = False
                Exit Function
            End If

            ' For CCAM acts, a null or empty column in T153 acts as a wildcard, and the act is
            ' matched on its grouping code, its CCAM code and its CCAM justification code.
            k = "select * from T153 where  (prestation is null or prestation='' or prestation='" & Trim(facfse.prest(saisiefse(ind1).prestfac(ind2)).regroupementCCAM) & "') and (acteccam is null or acteccam='' or acteccam='" & facfse.prest(saisiefse(ind1).prestfac(ind2)).presta_Renamed & "') and (justifexo is null or justifexo='' or justifexo='" & facfse.prest(saisiefse(ind1).prestfac(ind2)).codjustifCCAM & "')"
        Else

            ' For non-CCAM acts, the prestation column must be null or equal the code, while
            ' acteccam must be null or empty, so CCAM-only rows are ignored.
            k = "select * from T153 where (prestation is null or prestation='" & facfse.prest(saisiefse(ind1).prestfac(ind2)).presta_Renamed & "') and (acteccam is null or acteccam='') and (justifexo is null or justifexo='' or justifexo='" & facfse.prest(saisiefse(ind1).prestfac(ind2)).codjustif & "')"
        End If
        ' Maternity is tested first, so a maternity invoice uses R rows even when it is also a
        ' work accident; A rows serve work accidents and M rows everything else.
        If facfse.ident.matfse = "O" Then
            k = k & " and (natureassu is null or natureassu='' or natureassu='R')"
        ElseIf facfse.ident.acctfse = "O" Then
            k = k & " and (natureassu is null or natureassu='' or natureassu='A')"
        Else
            k = k & " and (natureassu is null or natureassu='' or natureassu='M')"
        End If

        rstp = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)

        ' Any matching exemption row leaves the result False; only an empty result makes the act
        ' subject.
        If rstp.EOF And rstp.BOF Then
            prestaconcernee = True
        Else
        End If
        rstp.Close()
        rstp = Nothing
    End Function
    ''' <summary>
    ''' Returns True when at least one invoiced act matches a T05BIS row, which getListeParcours and
    ''' gere_top_parcours treat as the urgency case. The loop does not stop at the first match, so
    ''' every act is queried.
    ''' </summary>
    Public Function conditionurgence() As Boolean
        Dim k As String
        Dim rstu As DAO.Recordset
        Dim i, j As Integer
        conditionurgence = False
        For i = 0 To MAX_LIGNES
            If saisiefse(i).prestasaisie = "" And saisiefse(i).datesaisie = "" Then
                Exit For
            End If
            ' A line with a date but no prestation is skipped; a line with neither ends the scan.
            If saisiefse(i).prestasaisie = "" Then
                GoTo suivant
            End If
            For j = 0 To MAX_LIGNES
                ' Without a selected beneficiary and situation, no act is tested and the result
                ' stays False.
                If benec > 0 And situec > 0 Then
                    If saisiefse(i).prestfac(j) = 0 Then
                        Exit For
                    End If
                    If facfse.prest(saisiefse(i).prestfac(j)).prestaCCAM Then
                        ' A CCAM act is tested once for each of its four AMO modifiers, against
                        ' rows without a complement.
                        For m As Integer = 1 To 4
                            Dim modc As String = facfse.prest(saisiefse(i).prestfac(j)).modCCAM.modAMO(m)
                            k = "select * from T05BIS where (ccam is null or ccam='" & facfse.prest(saisiefse(i).prestfac(j)).presta_Renamed & "') and (prestation is null or prestation='" & facfse.prest(saisiefse(i).prestfac(j)).regroupementCCAM & "') and (modccam is null or modccam='" & modc & " ') and complement is null"
                            rstu = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
                            If rstu.EOF And rstu.BOF Then
                            Else
                                conditionurgence = True
                            End If
                            rstu.Close()
                        Next m
                    Else
                        Dim c As String
                        c = facfse.prest(saisiefse(i).prestfac(j)).complementp
                        ' A non-CCAM act is matched on its prestation and complement, against rows
                        ' without CCAM code or modifier.
                        k = "select * from T05BIS where (prestation is null or prestation='" & facfse.prest(saisiefse(i).prestfac(j)).presta_Renamed & "') and (complement is null or complement='" & c & " ') and ccam is null and modccam is null"
                        rstu = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot)

                        If rstu.EOF And rstu.BOF Then
                        Else
                            conditionurgence = True
                        End If
                        rstu.Close()
                    End If

                End If
            Next j
suivant:
        Next i
    End Function
    ''' <summary>
    ''' Fills the soumisparcours flag of every invoiced act when concerne is True; when it is False
    ''' every flag keeps its previous value.
    ''' </summary>
    Public Sub positionneparcourslignes(ByVal concerne As Boolean)
        Dim i, j As Integer
        If concerne = True Then
            For i = 0 To MAX_LIGNES
                If saisiefse(i).prestasaisie = "" Then
                    Exit For
                End If
                j = 0
                ' The first act of the line is marked first, because prestaconcernee copies this
                ' flag for non-"A" acts.
                facfse.prest(saisiefse(i).prestfac(j)).soumisparcours = True
                If Trim(saisiefse(i).executantligne.specia) <> "" Then
                    ' An executant specialty that specialiteconcerneeparcours does not accept
                    ' clears only the first act's flag, and the rest of the line is then left
                    ' unchanged.
                    If Not specialiteconcerneeparcours(saisiefse(i).executantligne.specia) Then
                        facfse.prest(saisiefse(i).prestfac(j)).soumisparcours = False
                    End If
                End If
                If facfse.prest(saisiefse(i).prestfac(j)).soumisparcours Then
                    ' The patient test is rerun with the line's own date as both dates, so age
                    ' limits in T152 are checked per line.
                    If Not patientconcerne(facfse.ident.en_AME, saisiefse(i).datesaisie, saisiefse(i).datesaisie) Then
                        ' A patient not concerned clears every act of the line, stopping at the
                        ' first act with an empty code.
                        For j = 0 To MAX_LIGNES
                            If facfse.prest(saisiefse(i).prestfac(j)).presta_Renamed = "" Then
                                Exit For
                            End If
                            facfse.prest(saisiefse(i).prestfac(j)).soumisparcours = False
                        Next j
                    Else
                        For j = 0 To MAX_LIGNES
                            If facfse.prest(saisiefse(i).prestfac(j)).presta_Renamed = "" Then
                                Exit For
                            End If
                            ' Starting at j=0 means the first act is recomputed too; its earlier
                            ' True value is what prestaconcernee copies during this call.
                            facfse.prest(saisiefse(i).prestfac(j)).soumisparcours = prestaconcernee(i, j)
                        Next j
                    End If
                End If
            Next i
        Else
        End If
    End Sub
    ''' <summary>
    ''' Computes plafondmtm, the cap used by calculmtmhorsparcours, as the summed price of the acts
    ''' named in parameter ACTE_HP multiplied by TAUX_UNCAM/100/100. Example: with the default rate
    ''' of 1000 the factor is 0.1, so acts priced 23 and 2 give a cap of 2.5.
    ''' </summary>
    Public Sub determineplafondmtm()
        Dim s, ss As String
        Dim taux, valeur As Double
        Dim l, j As Integer
        j = 1
        l = 1
        plafondmtm = 5
        s = LireParametre(bdd, "ACTE_HP", "CS+MPC")
        taux = LireParametre(bdd, "TAUX_UNCAM", 1000)
        ' ACTE_HP is split on "+": each piece before a "+" is priced inside the loop and the last
        ' piece after it. Example: "CS+MPC" prices "CS" in the loop and "MPC" afterwards. A value
        ' without "+" is priced as one act.
        If InStr(1, s, "+", vbTextCompare) > 0 Then
            j = InStr(l, s, "+", vbTextCompare)
            Do
                ss = Mid$(s, l, j - l)
                valeur = valeur + mtmprixacte(ss)
                l = j + 1
                j = InStr(l, s, "+", vbTextCompare)
            Loop Until j = 0
            ss = Mid(s, l, Len(s) - l + 1)
        Else
            ss = s
        End If
        valeur = valeur + mtmprixacte(ss)
        plafondmtm = valeur * taux / 100 / 100
    End Sub
    ''' <summary>
    ''' Returns the conventional price of act acte from the prixprest table whose name ends with
    ''' posteuro, using only rows whose validity end date is today or later. Convention 1 rows are
    ''' tried first and specia=0 rows next. The first row's prixconv is returned, and 0 when neither
    ''' query finds a row.
    ''' </summary>
    Public Function mtmprixacte(ByVal acte As String) As Double
        Dim rstp As DAO.Recordset
        Dim k As String
        mtmprixacte = 0
        ' The current date is written as a Jet date literal between # signs in month/day/year
        ' order.
        k = "select * from prixprest" & Teleservices.declare32.posteuro & " where convention=1 and prestation='" & ucasejc(acte) & "' and finvalid>=#" & Now.ToString("MM/dd/yyyy") & "#"
        rstp = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        If rstp.EOF And rstp.BOF Then
            rstp.Close()
            rstp = Nothing
            k = "select * from prixprest" & Teleservices.declare32.posteuro & " where specia=0 and prestation='" & ucasejc(acte) & "' and finvalid>=#" & Now.ToString("MM/dd/yyyy") & "#"
            rstp = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        End If
        If rstp.EOF = False Then
            mtmprixacte = zerorsinull(rstp.Fields("prixconv"))
        End If
        rstp.Close()
        rstp = Nothing
    End Function
    ''' <summary>
    ''' Turns a value coerced to Boolean into the word inserted into the A0T2 query for the cmuc
    ''' column.
    ''' </summary>
    Public Function truec(ByVal entree As Object) As String
        If entree Then truec = "True" Else truec = "false"
    End Function
    ''' <summary>
    ''' Returns True when the specialty exists and its excluparc flag is False. An unknown specialty
    ''' gives False, which positionneparcourslignes treats as not subject.
    ''' </summary>
    Public Function specialiteconcerneeparcours(ByVal specia As Object) As Boolean
        Dim k As String
        Dim rstsp As DAO.Recordset
        ' Str puts a leading space before positive numbers, hence the Trim.
        k = "select  excluparc from specialites where code=" & Trim(Str(specia)) & ""
        rstsp = bdd.OpenRecordset(k, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        If (rstsp.EOF And rstsp.BOF) = False Then
            specialiteconcerneeparcours = Not rstsp.Fields("excluparc").Value
        Else
            specialiteconcerneeparcours = False
        End If
        rstsp.Close()
        rstsp = Nothing
    End Function
    ''' <summary>
    ''' Renvoie la valeur actuelle dans le paramètre valeur_a_afficher
    ''' </summary>
    Public Function getListeParcours(ByRef valeur_a_afficher As String, ByVal valeur_actuelle As String, ByVal choix_medecin_traitant As Boolean, ByVal choix_autre_medecin_traitant As Boolean, ByVal en_AME As Boolean, ByVal enRegimeAt08 As Boolean, ByVal date_fse As String) As List(Of String)
        ' Builds the pathway captions offered to the user, in display order. Each caption must
        ' match a Case of get_parcours_de_soins. The checks run in a fixed order, and the first
        ' one that applies decides the list. valeur_a_afficher is emptied when only the
        ' non-concerned or urgency choices are offered, and otherwise receives valeur_actuelle.
        Dim listeParcours As New List(Of String)()
        If Not patientconcerne(en_AME) Then
            listeParcours.Add("...(non concerné)")
            valeur_a_afficher = ""
            Return listeParcours
        End If
        If facfse.ident.SMGfse = "O" Then
            listeParcours.Add("...(non concerné)")
            valeur_a_afficher = ""
            Return listeParcours
        End If
        ' A work-accident invoice under the AT regime 08 is not concerned.
        If facfse.ident.acctfse = "O" And enRegimeAt08 Then
            listeParcours.Add("...(non concerné)")
            valeur_a_afficher = ""
            Return listeParcours
        End If
        If Not ps_concerne_parcours() Then
            listeParcours.Add("...(non concerné)")
            valeur_a_afficher = ""
            Return listeParcours
        End If
        ' When an act matches T05BIS, only urgency or out-of-pathway can be chosen, and the shown
        ' value is reset.
        If conditionurgence() Then
            listeParcours.Add("Urgence - U")
            listeParcours.Add("Hors parcours - S")
            valeur_a_afficher = ""
            Return listeParcours
        End If

        ' choix_medecin_traitant limits the choice to the treating-doctor options, before any
        ' direct-access check.
        If choix_medecin_traitant Then
            listeParcours.Add("Médecin traitant - T")
            listeParcours.Add("Nouveau Médecin traitant - N")
            listeParcours.Add("Urgence - U")
            valeur_a_afficher = valeur_actuelle
            Return listeParcours
        End If

        ' condaccesdirect is queried only here, after the exclusion checks, because it needs the
        ' selected situation and beneficiary.
        Dim availableCondaccesdirect As Short = condaccesdirect()
        If availableCondaccesdirect > 0 Then
            ' A result of 2 means the age is outside direct access, so the direct-access caption D
            ' is not offered.
            If availableCondaccesdirect = 2 Then
                listeParcours.Add("Indiquez la situation du patient")
                If choix_autre_medecin_traitant Then
                    listeParcours.Add("Orienté par médecin traitant - O")
                    listeParcours.Add("Hors résidence - H")
                    listeParcours.Add("Orienté par médecin des armées - M")
                End If
                listeParcours.Add("Hors Accès direct spécifique - S")
                listeParcours.Add("Urgence - U")
                listeParcours.Add("Hors parcours - S")
                valeur_a_afficher = valeur_actuelle
                Return listeParcours
            Else
                ' A result of 1 offers D only when choix_autre_medecin_traitant is set.
                If choix_autre_medecin_traitant Then
                    listeParcours.Add("Indiquez la situation du patient")
                    listeParcours.Add("Accès direct spécifique - D")
                    listeParcours.Add("Hors Accès direct spécifique - S")
                    listeParcours.Add("Orienté par médecin traitant - O")
                    listeParcours.Add("Hors parcours - S")
                    listeParcours.Add("Hors résidence - H")
                    listeParcours.Add("Urgence - U")
                    listeParcours.Add("Orienté par médecin des armées - M")
                    valeur_a_afficher = valeur_actuelle
                    Return listeParcours
                Else
                    listeParcours.Add("Indiquez la situation du patient")
                    listeParcours.Add("Hors Accès direct spécifique - S")
                    listeParcours.Add("Hors parcours - S")
                    listeParcours.Add("Hors résidence - H")
                    listeParcours.Add("Urgence - U")
                    listeParcours.Add("Orienté par médecin des armées - M")
                    valeur_a_afficher = valeur_actuelle
                    Return listeParcours
                End If
            End If
        End If
        If choix_autre_medecin_traitant Then
            ' The J and B captions are offered only when vbcartecps confirms the matching status
            ' for the invoice date, and they come before the prompt caption.
            If vbcartecps.recemmentinstalle(date_fse) Then
                listeParcours.Add("Généraliste récemment installé - J")
            End If
            If vbcartecps.sousmedicalisee(date_fse) Then
                listeParcours.Add("Installé en zone sous-médicalisée - B")
            End If
            listeParcours.Add("Indiquez la situation du patient")
            listeParcours.Add("Orienté par médecin traitant - O")
            listeParcours.Add("Orienté par autre médecin que traitant - M")
            listeParcours.Add("Hors parcours - S")
            listeParcours.Add("Hors résidence - H")
            listeParcours.Add("Urgence - U")
            listeParcours.Add("Médecin traitant remplacé - R")
            listeParcours.Add("Orienté par médecin des armées - M")
            valeur_a_afficher = valeur_actuelle
            Return listeParcours
        Else
            listeParcours.Add("Indiquez la situation du patient")
            listeParcours.Add("Hors parcours - S")
            listeParcours.Add("Hors résidence - H")
            listeParcours.Add("Orienté par médecin des armées - M")
            listeParcours.Add("Urgence - U")
            valeur_a_afficher = valeur_actuelle
            Return listeParcours
        End If
    End Function
    ''' <returns>Renvoie False si le paramétrage du médecin traitant est inconsistant au regard du choix de l'utilisateur. Faux indique que la fse ne sera pas conforme vis à vis de la réglementation CPS</returns>
    Public Function gere_top_parcours(ByVal checkJeMt As Boolean, ByVal checkdeclmt As Boolean, ByVal checkpasmt As Boolean, ByVal en_AME As Boolean, ByVal regimeAt As String, ByVal dateFeuilleDeSoins As String) As Boolean

        ' Contrôle de la cohérence du paramétrage médecin traitant
        gere_top_parcours = True
        ' Sets the pathway fields of the invoice header from the user's pathway choice and
        ' checkboxes. It returns False only when the choice cannot be coded for this practitioner.
        ' The urgency choice with an act matching T05BIS clears topMT, writes IPS "U" and applies
        ' the default permissions.
        If conditionurgence() And facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.choixurgence Then
            facfse.ident.topMT = " "
            facfse.ident.IPS = "U"
            facfse.ident.majorationok = determinemajorationok()
            facfse.ident.depassementok = determinedepassementok()
            facfse.ident.modulationtaux = False
        Else
            ' Urgency chosen without an urgency act keeps the majoration, overrun and modulation
            ' flags as they were; only topMT and IPS are written.
            If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.choixurgence Then
                If checkJeMt Then
                    facfse.ident.topMT = "O"
                Else
                    facfse.ident.topMT = " "
                End If
                facfse.ident.IPS = "U"
            Else
                ' A patient, act set or practitioner outside the pathway, an SMG invoice, or a
                ' work accident under AT regime 8 or 08 all give blank topMT and IPS with default
                ' permissions and no rate modulation.
                If Not patientconcerne(en_AME) Then
                    facfse.ident.topMT = " "
                    facfse.ident.IPS = " "
                    facfse.ident.majorationok = determinemajorationok()
                    facfse.ident.depassementok = determinedepassementok()
                    facfse.ident.modulationtaux = False
                Else
                    If Not acteconcerne() Then
                        facfse.ident.topMT = " "
                        facfse.ident.IPS = " "
                        facfse.ident.majorationok = determinemajorationok()
                        facfse.ident.depassementok = determinedepassementok()
                        facfse.ident.modulationtaux = False

                    Else
                        If Not ps_concerne_parcours() Then
                            facfse.ident.topMT = " "
                            facfse.ident.IPS = " "
                            facfse.ident.majorationok = determinemajorationok()
                            facfse.ident.depassementok = determinedepassementok()
                            facfse.ident.modulationtaux = False
                        Else
                            If facfse.ident.SMGfse = "O" Then
                                facfse.ident.topMT = " "
                                facfse.ident.IPS = " "
                                facfse.ident.majorationok = determinemajorationok()
                                facfse.ident.depassementok = determinedepassementok()
                                facfse.ident.modulationtaux = False
                            Else
                                If facfse.ident.acctfse = "O" And (regimeAt = "8" Or regimeAt = "08") Then
                                    facfse.ident.topMT = " "
                                    facfse.ident.IPS = " "
                                    facfse.ident.majorationok = determinemajorationok()
                                    facfse.ident.depassementok = determinedepassementok()
                                    facfse.ident.modulationtaux = False
                                Else
                                    ' Out-of-residence (H) and armed-forces (M) choices take topMT
                                    ' from checkdeclmt: "O" when it is checked, "N" otherwise.
                                    If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.horsresidence Then
                                        facfse.ident.IPS = "H"
                                        If checkdeclmt Then
                                            facfse.ident.topMT = "O"
                                        Else
                                            facfse.ident.topMT = "N"
                                        End If
                                        facfse.ident.majorationok = determinemajorationok()
                                        facfse.ident.depassementok = determinedepassementok()
                                        facfse.ident.modulationtaux = False
                                    Else
                                        If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.medecindesarmees Then
                                            facfse.ident.IPS = "M"
                                            If checkdeclmt Then
                                                facfse.ident.topMT = "O"
                                            Else
                                                facfse.ident.topMT = "N"
                                            End If
                                            facfse.ident.majorationok = determinemajorationok()
                                            facfse.ident.depassementok = determinedepassementok()
                                            facfse.ident.modulationtaux = False
                                        Else
                                            ' checkJeMt takes precedence over every remaining
                                            ' choice: any of them becomes IPS "T", or "N" for a
                                            ' new treating doctor, with no majoration and no
                                            ' overrun allowed.
                                            If checkJeMt Then
                                                facfse.ident.topMT = "O"
                                                If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.nouveautraitant Then
                                                    facfse.ident.IPS = "N"
                                                Else
                                                    facfse.ident.IPS = "T"
                                                End If
                                                facfse.ident.majorationok = False
                                                facfse.ident.depassementok = False
                                                facfse.ident.modulationtaux = False
                                            Else
                                                ' Out-of-pathway and out-of-specific-direct-access
                                                ' both code IPS "S" and always allow the overrun.
                                                ' Rate modulation, which makes calculmtmhorsparcours
                                                ' compute mtm, is switched on except for
                                                ' out-of-direct-access with a declared treating
                                                ' doctor.
                                                If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.horsparcours Or facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.horsaccesdirect Then
                                                    facfse.ident.IPS = "S"
                                                    If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.horsaccesdirect Then
                                                        If checkdeclmt Then
                                                            facfse.ident.topMT = "O"
                                                            facfse.ident.majorationok = determinemajorationok()
                                                            facfse.ident.depassementok = True
                                                            facfse.ident.modulationtaux = False
                                                        Else
                                                            facfse.ident.majorationok = determinemajorationok()
                                                            facfse.ident.topMT = "N"
                                                            facfse.ident.depassementok = True
                                                            facfse.ident.modulationtaux = True
                                                        End If
                                                    Else
                                                        ' For plain out-of-pathway, topMT is "O" when the
                                                        ' treating doctor is declared, "N" when checkpasmt
                                                        ' is set, and blank otherwise.
                                                        If checkdeclmt Then
                                                            facfse.ident.topMT = "O"
                                                        Else
                                                            If checkpasmt Then
                                                                facfse.ident.topMT = "N"
                                                            Else
                                                                facfse.ident.topMT = " "
                                                            End If
                                                        End If
                                                        facfse.ident.majorationok = determinemajorationok()
                                                        facfse.ident.depassementok = True
                                                        facfse.ident.modulationtaux = True
                                                    End If
                                                Else
                                                    ' A replacing doctor (R) is coded like the treating
                                                    ' doctor, with no majoration and no overrun.
                                                    If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.medecintraitantsubstitution Then
                                                        facfse.ident.topMT = "O"
                                                        facfse.ident.IPS = "R"
                                                        facfse.ident.majorationok = False
                                                        facfse.ident.depassementok = False
                                                        facfse.ident.modulationtaux = False
                                                    Else
                                                        ' Direct access (D), referral by the treating doctor
                                                        ' (O) and referral by another doctor (M) all set
                                                        ' topMT "O" with the default permissions.
                                                        If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.accesdirect Then
                                                            facfse.ident.topMT = "O"
                                                            facfse.ident.IPS = "D"
                                                            facfse.ident.majorationok = determinemajorationok()
                                                            facfse.ident.depassementok = determinedepassementok()
                                                            facfse.ident.modulationtaux = False
                                                        Else
                                                            If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.orienteparmt Then
                                                                facfse.ident.topMT = "O"
                                                                facfse.ident.IPS = "O"
                                                                facfse.ident.majorationok = determinemajorationok()
                                                                facfse.ident.depassementok = determinedepassementok()
                                                                facfse.ident.modulationtaux = False
                                                            Else
                                                                If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.orienteautre Then
                                                                    facfse.ident.topMT = "O"
                                                                    facfse.ident.IPS = "M"
                                                                    facfse.ident.majorationok = determinemajorationok()
                                                                    facfse.ident.depassementok = determinedepassementok()
                                                                    facfse.ident.modulationtaux = False
                                                                Else
                                                                    If checkdeclmt Then
                                                                        ' J and B are accepted only when checkdeclmt is set
                                                                        ' and vbcartecps confirms the status on the invoice
                                                                        ' date; they return True at once.
                                                                        If vbcartecps.recemmentinstalle(dateFeuilleDeSoins) And facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.generalisteNouvellementInstalle Then
                                                                            facfse.ident.topMT = "O"
                                                                            facfse.ident.IPS = "J"
                                                                            facfse.ident.majorationok = determinemajorationok()
                                                                            facfse.ident.depassementok = determinedepassementok()
                                                                            facfse.ident.modulationtaux = False
                                                                            Exit Function
                                                                        Else
                                                                            If vbcartecps.sousmedicalisee(dateFeuilleDeSoins) And facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.sousMedicalisee Then
                                                                                facfse.ident.topMT = "O"
                                                                                facfse.ident.IPS = "B"
                                                                                facfse.ident.majorationok = determinemajorationok()
                                                                                facfse.ident.depassementok = determinedepassementok()
                                                                                facfse.ident.modulationtaux = False
                                                                                Exit Function
                                                                            End If
                                                                        End If
                                                                    End If
                                                                    ' The prompt choice (nonDefini) returns True and
                                                                    ' leaves the fields unchanged. Any other remaining
                                                                    ' choice, for example J without the
                                                                    ' recent-installation status, returns False.
                                                                    If facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.nonDefini Then
                                                                        Exit Function
                                                                    Else
                                                                        Return False
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function
End Module
End Namespace
