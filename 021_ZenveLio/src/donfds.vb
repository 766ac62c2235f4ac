' Builds and prices the prestation lines of a care sheet held in the shared facfse and saisiefse
' structures. Each saisiefse(line).prestfac(slot) holds an index into facfse.prest. A slot value
' of 0 ends that line's list. A facfse.prest entry counts as free while its presta_Renamed is
' empty, and the free-entry searches here start at 1, so entry 0 is never handed out. initnoufds
' and initparfds reset state and read INI settings before entry begins. chgdetfds then feeds
' decomposition lines through mvpresta, and calcultotfds totals the amounts through arrondi1.
' Option Compare Text makes every string equality here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Imports Teleservices.declare32
Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.Vitale_declaration

Namespace ZenveLio
''' <summary>
''' Public module, so its fields and routines are reachable unqualified from the rest of the
''' project. Every field below is process-wide state that keeps its value between calls and between
''' care sheets unless a reset routine overwrites it.
''' </summary>
Public Module donfds
	
	Public wmajornuitferie As Double
	
	Public ValSP2 As String
	Public DecSP2() As structures_publiques_librairie.SP_decSais
	
	Public vorientimp, NDecSP2 As Short
	Public vmargeh, vmargeg As Short
	Public vordodef As String
	Public vpkmdef As Short
	Public vfdatedef As String
	Public vzadef As String
	Public vpresdef As String
    Public policenom As String
    Public policetaille As Single
	'UPGRADE_WARNING: une variable Public peut apparaître plus d'une fois dans un même projet. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="41402185-A442-474E-8FA7-22FFFACAB8FB"'
	Public wsrecto As String
	'UPGRADE_WARNING: une variable Public peut apparaître plus d'une fois dans un même projet. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="41402185-A442-474E-8FA7-22FFFACAB8FB"'
	Public wsverso As String
	'UPGRADE_WARNING: une variable Public peut apparaître plus d'une fois dans un même projet. Cliquez ici pour en savoir plus : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="41402185-A442-474E-8FA7-22FFFACAB8FB"'
	Public wsnouf As String
	
	
	''' <summary>
	''' Recordset shared with autorisenuitferie. That function opens it, reads one field, then
	''' closes it and sets it to Nothing, so it holds no open recordset between calls.
	''' </summary>
	Public rscontrolepresta As DAO.Recordset
	
    ''' <summary>
    ''' Returns the groupefonctgeneral field of the prestations row whose code equals presta, or an
    ''' empty string when no row matches. The snapshot is positioned on its first record, so with
    ''' duplicate codes only that first row is read.
    ''' </summary>
    Function groupefonctionnelgeneral(ByRef presta As String) As String

        Dim sqlstr As String
        Dim rssql As DAO.Recordset

        ' Single quotes are doubled so the code stays inside the SQL literal; for example A'B is
        ' sent as 'A''B'. Every query in this module that embeds text uses the same escaping.
        sqlstr = "select groupefonctgeneral from prestations where code='" & Replace(presta, "'", "''") & "'"
        rssql = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)

        ' EOF and BOF are both true only on an empty recordset, which is the no-match case.
        If rssql.EOF And rssql.BOF Then
            groupefonctionnelgeneral = ""
        Else
            groupefonctionnelgeneral = videsinull(rssql.Fields("groupefonctgeneral"))
        End If
        rssql.Close()
        rssql = Nothing
    End Function

    ''' <summary>
    ''' Same lookup pattern as groupefonctionnelgeneral, returning groupefonctdetail, or an empty
    ''' string when the code is absent.
    ''' </summary>
    Function groupefonctionneldetail(ByRef presta As String) As String

        Dim sqlstr As String
        Dim rssql As DAO.Recordset

        sqlstr = "select groupefonctdetail from prestations where code='" & Replace(presta, "'", "''") & "'"
        rssql = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)

        If rssql.EOF And rssql.BOF Then
            groupefonctionneldetail = ""
        Else
            groupefonctionneldetail = videsinull(rssql.Fields("groupefonctdetail"))
        End If
        rssql.Close()
        rssql = Nothing
    End Function

    ''' <summary>
    ''' Same lookup pattern, returning the typenomenclature field of the matching prestations row,
    ''' or an empty string when none matches.
    ''' </summary>
    Function typenomenclature(ByRef presta As String) As String

        Dim sqlstr As String
        Dim rssql As DAO.Recordset

        sqlstr = "select typenomenclature from prestations where code='" & Replace(presta, "'", "''") & "'"
        rssql = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)

        If rssql.EOF And rssql.BOF Then
            typenomenclature = ""
        Else
            typenomenclature = videsinull(rssql.Fields("typenomenclature"))
        End If
        rssql.Close()
        rssql = Nothing
    End Function

    ''' <summary>
    ''' True only when the prestations row for presta has groupefonctgeneral equal to DENT; a
    ''' missing row gives False, and case is ignored under Option Compare Text. mvpresta uses the
    ''' result to raise soinsdentaires. For CCAM acts it passes the trimmed regroupement code, and
    ''' for other acts the act code.
    ''' </summary>
    Public Function estsoinsdentaires(ByRef presta As String) As Boolean

        Dim wresult As Boolean
        Dim sqlstr As String
        Dim rssql As DAO.Recordset

        estsoinsdentaires = False
        sqlstr = "select groupefonctgeneral from prestations where code='" & Replace(presta, "'", "''") & "'"
        rssql = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)

        wresult = False
        If (rssql.EOF And rssql.BOF) Then
        Else
            If (videsinull(rssql.Fields("groupefonctgeneral")) = "DENT") Then
                wresult = True
            End If
        End If
        rssql.Close()
        rssql = Nothing

        estsoinsdentaires = wresult

    End Function

    ''' <summary>
    ''' True only when the matching row has both groupefonctgeneral DENT and groupefonctdetail FCMU.
    ''' A missing row, or either value being different, gives False.
    ''' </summary>
    Function estforfaitdentaireCMU(ByRef presta As String) As Boolean

        Dim wresult As Boolean
        Dim sqlstr As String
        Dim rssql As DAO.Recordset

        estforfaitdentaireCMU = False
        sqlstr = "select groupefonctgeneral, groupefonctdetail from prestations where code='" & Replace(presta, "'", "''") & "'"
        rssql = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)

        wresult = False
        If (rssql.EOF And rssql.BOF) Then

        Else

            If (videsinull(rssql.Fields("groupefonctgeneral")) = "DENT" _
                And videsinull(rssql.Fields("groupefonctdetail")) = "FCMU") Then
                wresult = True
            End If
        End If
        rssql.Close()
        rssql = Nothing

        estforfaitdentaireCMU = wresult

    End Function

    ''' <summary>
    ''' Scans the prestations of entry line indicesaisie for a price change. A change is flagged
    ''' when a saisie_actes row for the act, for speciaps or ALL, has an old price whose end date
    ''' falls strictly inside the datemin to datemax range; the user is then asked whether to apply
    ''' it. Returns True as soon as the user answers Yes. Returns False when the line has no entry,
    ''' nothing falls in range, or every prompt is declined.
    ''' </summary>
    Public Function gererchangementdetarif(ByRef datemin As Date, ByRef datemax As Date,
                                           ByRef indicesaisie As Short, ByRef speciaps As String) As Boolean
        Dim result As MsgBoxResult
        Dim rstarif As DAO.Recordset
        Dim indicepresta As Integer

        gererchangementdetarif = False
        ' An entry line without an entry code returns False at once, with no query.
        If saisiefse(indicesaisie).prestasaisie = "" Then
            'on ne fait rien
            Exit Function
        End If

        'boucle parmi presations
        For indicepresta = 0 To 8 * 25 + 1
            ' Slot value 0 marks the end of the line's prestation list; the bound of 8*25+1 only
            ' caps the scan.
            If saisiefse(indicesaisie).prestfac(indicepresta) = 0 Then
                'prestation vide
                Exit For
            Else
                ' sqlstr is not declared in this method, so this overwrites a variable shared
                ' beyond it. The table name gets the posteuro suffix appended, and the act code
                ' comes from the facfse.prest entry the slot points to.
                sqlstr = "select * from saisie_actes" & posteuro &
                        " where (specialite='" & Replace(speciaps, "'", "''") & "' or specialite ='ALL')" &
                        " and acte_saisi='" & Replace(facfse.prest(saisiefse(indicesaisie).prestfac(indicepresta)).presta_Renamed, "'", "''") & "'" &
                        " order by specialite"
                rstarif = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
                If rstarif.EOF And rstarif.EOF Then
                    'pas de tarif specifique au praticien
                    'on ne fait rien
                Else
                    ' Every matching row is examined, so one act can produce several prompts, one
                    ' for each row whose old price ends inside the range.
                    Do While Not rstarif.EOF
                        If IsDBNull(rstarif.Fields("ANCIEN_PRIX_DATE_FIN").Value) Or
                            IsDBNull(rstarif.Fields("ANCIEN_PRIX_ACTE").Value) Then
                            'le tarif a jamais changé donc pas de pb
                        Else
                            ' Both tests are day differences from the old price end date: the
                            ' first is negative when datemin is earlier, the second positive when
                            ' datemax is later. With an end date of the 10th, datemin the 5th and
                            ' datemax the 15th, the results are -5 and 5 and the prompt appears.
                            ' If datemin is the 10th itself, the first result is 0 and nothing is
                            ' asked.
                            If DateDiff(DateInterval.Day, CDate(rstarif.Fields("ANCIEN_PRIX_DATE_FIN").Value), datemin) < 0 And
                                DateDiff(DateInterval.Day, CDate(rstarif.Fields("ANCIEN_PRIX_DATE_FIN").Value), datemax) > 0 Then
                                result = MsgBox("Un changement de tarif intervient dans la période de dates" & vbCrLf & "Voulez vous le prendre en compte", vbYesNo)
                                ' The recordset is closed here because Exit Function skips the
                                ' close after the loop. A No answer leaves the result False and
                                ' the scan carries on.
                                If result = vbYes Then
                                    'on garde les tarifs en cours
                                    gererchangementdetarif = True
                                    rstarif.Close()
                                    rstarif = Nothing
                                    Exit Function
                                Else
                                End If
                            End If
                        End If
                        rstarif.MoveNext()
                    Loop
                End If
                rstarif.Close()
                rstarif = Nothing
            End If
        Next
    End Function

    ''' <summary>
    ''' Widens the caller's date range so it includes dateavoir, updating datemin and datemax
    ''' through ByRef. With datemin the 10th, datemax the 20th and dateavoir the 5th, datemin
    ''' becomes the 5th. A dateavoir of the 25th moves datemax instead, and a date already inside
    ''' changes nothing. The return value is always True.
    ''' </summary>
    Public Function dateminmax(ByRef dateavoir As Date, ByRef datemin As Date, ByRef datemax As Date) As Boolean

        dateminmax = True

        If DateDiff(DateInterval.Day, dateavoir, datemin) > 0 Then
            datemin = dateavoir

        End If
        If DateDiff(DateInterval.Day, dateavoir, datemax) < 0 Then
            datemax = dateavoir

        End If

    End Function

    ''' <summary>
    ''' True only when the prestadiv row for the code has majnuit equal to O; a missing row or any
    ''' other value gives False. ajoutenuitferie calls it to decide whether a line may receive the
    ''' night or holiday complement.
    ''' </summary>
    Public Function autorisenuitferie(ByRef presta As Object) As Boolean

        Dim sqlstr As String
        ' Concatenating with an empty string turns a Nothing presta into an empty string before
        ' Replace, since presta is typed Object.
        sqlstr = "select majnuit from prestadiv where codeprestation='" & Replace(presta & "", "'", "''") & "'"
        rscontrolepresta = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
        If (rscontrolepresta.EOF And rscontrolepresta.BOF) Then
            autorisenuitferie = False
        Else
            If videsinull(rscontrolepresta.Fields("majnuit")) = "O" Then
                autorisenuitferie = True
            Else
                autorisenuitferie = False
            End If
        End If
        rscontrolepresta.Close()
        rscontrolepresta = Nothing

    End Function

    ''' <summary>
    ''' Recopie tous les attributs d'une prestation sur une autre
    ''' </summary>
    ''' <param name="indiceorigine">Indice de la prestation à copier en EG</param>
    ''' <param name="indicedest">Indice de la prestation à recopier en EG</param>
    Function recopieprestation140(ByVal indiceorigine As Integer, ByVal indicedest As Integer,
            changerletarif As Boolean) As Boolean

        'faire un rechange de tarif de la dernière date à la nouvelle?
        Dim indsp1, i, Indprest As Integer
        ' Copies each non-empty slot of line indiceorigine into a fresh facfse.prest entry, then
        ' links that entry into the same slot position of line indicedest. Returns False when the
        ' source line has no prestation at all or when no free entry is left. When no free entry
        ' is left, a blocking popup is shown and the remaining slots are not copied.
        Dim rstarif As DAO.Recordset

        'on ne ramène pas les forcages
        recopieprestation140 = True
        ' Slots are walked in order and the first 0 stops the copy, so only the contiguous filled
        ' slots are duplicated.
        For indsp1 = 0 To 8 * 25 + 1
            If saisiefse(indiceorigine).prestfac(indsp1) = 0 Then
                'prestation vide
                If indsp1 = 0 Then
                    'aucune prestation saisie par EG précédent
                    recopieprestation140 = False
                End If
                Exit For
            Else
                'prestation existante
                'recherche d'un numéro de prestation vide
                For Indprest = 1 To 8 * 25 + 1
                    ' An entry with an empty code is free. The search restarts from 1 for every
                    ' slot. This only works because the copy below writes presta_Renamed into the
                    ' chosen entry before the next slot is processed; otherwise the same entry
                    ' would be handed out twice.
                    If facfse.prest(Indprest).presta_Renamed = "" Then
                        saisiefse(indicedest).prestfac(indsp1) = Indprest
                        Exit For
                    End If
                Next
            End If

            ' Indprest exceeds 8*25+1 only when the search loop ran to its end without finding a
            ' free entry.
            If (Indprest > 8 * 25 + 1) Then
                'pas de prestation vide trouvée
                recopieprestation140 = False
                Structures_publiques_services.teleservices_librairie.afficherPopUp("Nombre maximum de prestations atteint pour une feuille de soins", popupErreurType.ERREUR_BLOQUANTE)
                Exit For
            Else
                'prestation avec numero trouvée et place libre
                With facfse
                    ' The CCAM flag is copied first because it selects which group of fields is
                    ' copied. CCAM entries take the CCAM coding fields; the others take
                    ' prixunitaire, naturemajo, codjustif, ep, diviseur, actedetail and related
                    ' fields.
                    .prest(Indprest).prestaCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).prestaCCAM
                    If .prest(Indprest).prestaCCAM = True Then
                        .prest(Indprest).presta_Renamed = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).presta_Renamed
                        .prest(Indprest).qualifdep = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).qualifdep
                        .prest(Indprest).complementp = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).complementp
                        .prest(Indprest).montantpaye = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).montantpaye
                        .prest(Indprest).rmo = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).rmo
                        .prest(Indprest).detaildent = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).detaildent
                        .prest(Indprest).activiteCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).activiteCCAM
                        .prest(Indprest).associationCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).associationCCAM
                        .prest(Indprest).DonneesCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).DonneesCCAM
                        .prest(Indprest).extensionCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).extensionCCAM
                        .prest(Indprest).modCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).modCCAM
                        .prest(Indprest).phasetraitementCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).phasetraitementCCAM
                        .prest(Indprest).regroupementCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).regroupementCCAM
                        .prest(Indprest).remboursementexceptionnelCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).remboursementexceptionnelCCAM
                        .prest(Indprest).supplementchargeCCAM = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).supplementchargeCCAM
                        .prest(Indprest).montantpersonnelpresta = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).montantpersonnelpresta
                        .prest(Indprest).quantite = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).quantite
                        .prest(Indprest).coefficient = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).coefficient
                        ' The six donneeforcee flags, indices 0 to 5, are copied one by one.
                        For i = 0 To 5
                            .prest(Indprest).donneeforcee(i) = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).donneeforcee(i)
                        Next i

                        ' CCAM forcings start empty on the copy: the count is 0 and the array is a
                        ' new one-element array.
                        .prest(Indprest).nbforcageCCAM = 0
                        facfse.prest(Indprest).forcageCCAM = New String(0) {}

                    Else
                        ' Non-CCAM copy. Unlike the CCAM branch it also copies prixunitaire and
                        ' diviseur, which the optional repricing below needs together with
                        ' quantite and coefficient.
                        .prest(Indprest).presta_Renamed = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).presta_Renamed
                        .prest(Indprest).complementp = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).complementp
                        .prest(Indprest).quantite = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).quantite
                        .prest(Indprest).coefficient = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).coefficient
                        .prest(Indprest).prixunitaire = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).prixunitaire
                        .prest(Indprest).qualifdep = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).qualifdep
                        .prest(Indprest).naturemajo = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).naturemajo
                        .prest(Indprest).montantpaye = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).montantpaye
                        .prest(Indprest).codjustif = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).codjustif
                        .prest(Indprest).denombrement = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).denombrement
                        .prest(Indprest).rmo = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).rmo
                        .prest(Indprest).ep = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).ep
                        .prest(Indprest).diviseur = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).diviseur
                        .prest(Indprest).actedetail = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).actedetail
                        .prest(Indprest).detaildent = facfse.prest(saisiefse(indiceorigine).prestfac(indsp1)).detaildent

                        'reprise du tarif
                        If changerletarif = True Then
                            ' Repricing reads saisie_actes for the current card's specialty or
                            ' ALL. The specialty goes through Val and back to text, so a code
                            ' stored as 01 is compared as 1. Only the first row in specialite
                            ' order is used.
                            sqlstr = "select * from saisie_actes" & posteuro &
                                " where (specialite='" & Trim(Val(situcps(situec).Fields(CPS_CODE_SPECIALITE))) & "' or specialite ='ALL')" &
                                " and acte_saisi='" & Replace(.prest(saisiefse(indiceorigine).prestfac(indsp1)).presta_Renamed, "'", "''") & "'" &
                                " order by specialite"
                            rstarif = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
                            If rstarif.EOF And rstarif.EOF Then
                                'pas de tarif specifique au praticien, pas de changement de tarif
                            Else
                                ' Without both an old price end date and an old price there is
                                ' nothing to choose between, so the copied price stays.
                                If IsDBNull(rstarif.Fields("ANCIEN_PRIX_DATE_FIN").Value) Or
                                                    IsDBNull(rstarif.Fields("ANCIEN_PRIX_ACTE").Value) Then
                                    'le tarif a jamais changé donc pas de pb, pas de changement de tarif
                                Else
                                    'tarif sauvés
                                    If DateDiff(DateInterval.Day, rstarif.Fields("ANCIEN_PRIX_DATE_FIN").Value, CDate(saisiefse(indicedest).datesaisie)) <= 0 Then
                                        'prestation avant le changement de tarif ANCIEN_PRIX_ACTE
                                        .prest(Indprest).prixunitaire = rstarif.Fields("ANCIEN_PRIX_ACTE").Value
                                        ' An entry date on or before the old price end date
                                        ' (difference 0 or less) takes ANCIEN_PRIX_ACTE. The
                                        ' amount is the unit price times arrondi1 of quantity ×
                                        ' coefficient ÷ divisor. For example, price 10, quantity
                                        ' 2, coefficient 1.5 and divisor 1 give 10 × 3 = 30.
                                        .prest(Indprest).montantpaye = .prest(Indprest).prixunitaire * arrondi1((facfse.prest(Indprest).quantite * facfse.prest(Indprest).coefficient) / facfse.prest(Indprest).diviseur)
                                    End If
                                    ' An entry date strictly after the end date takes PRIX_ACTE
                                    ' instead. The two tests are complementary, so exactly one
                                    ' applies. With an end date of the 10th, an entry on the 10th
                                    ' keeps the old price and one on the 11th gets the new one.
                                    If DateDiff(DateInterval.Day, rstarif.Fields("ANCIEN_PRIX_DATE_FIN").Value, CDate(saisiefse(indicedest).datesaisie)) > 0 Then
                                        'prestation après le changement de tarif PRIX_ACTE
                                        .prest(Indprest).prixunitaire = rstarif.Fields("PRIX_ACTE").Value
                                        .prest(Indprest).montantpaye = .prest(Indprest).prixunitaire * arrondi1((facfse.prest(Indprest).quantite * facfse.prest(Indprest).coefficient) / facfse.prest(Indprest).diviseur)
                                    End If
                                End If
                            End If
                            rstarif.Close()
                            rstarif = Nothing
                        End If
                    End If
                End With
            End If
        Next


    End Function

    ''' <summary>
    ''' gerer le changement de l'indice dans la feuille de soin (changement de code)
    ''' reporter toutes les infos
    ''' </summary>
    Public Sub chgdetfds(ByVal indlig As Integer)

        ' Rebuilds the slots of entry line indlig from the decomposition array DecSP1: slot k is
        ' passed to mvpresta with decomposition entry k. Each slot reuses the facfse.prest entry
        ' already linked to it or takes the first free one. Slots beyond NDecSP1 are then unlinked
        ' and their entries blanked. indpfse is not local, so its last value stays visible after
        ' the call.
        Dim indsp1 As Integer
        Dim risuidp As String
        indsp1 = 0
        Do While indsp1 < STRUCTURES_PUBLIQUES_LIBRAIRIE.NDecSP1
            ' A non-zero slot keeps its existing entry. Re-running on an unchanged line therefore
            ' lets mvpresta spot the identical values and leave the entry untouched.
            If (saisiefse(indlig).prestfac(indsp1) <> 0) Then
                indpfse = saisiefse(indlig).prestfac(indsp1)
            Else
                indpfse = 1
                Do
                    If (facfse.prest(indpfse).presta_Renamed = "") Then
                        saisiefse(indlig).prestfac(indsp1) = indpfse
                        Exit Do
                    End If
                    indpfse = indpfse + 1
                Loop While indpfse <= MAX_LIGNES
            End If
            ' indpfse passes MAX_LIGNES only when the search found no free entry. The change is
            ' then abandoned at this slot with a blocking popup, leaving earlier slots already
            ' updated.
            If (indpfse > MAX_LIGNES) Then
                Structures_publiques_services.teleservices_librairie.afficherPopUp("Nombre maximum de prestations atteint pour une feuille de soins ... La saisie est ignorée", popupErreurType.ERREUR_BLOQUANTE)
                Exit Sub
            End If
            If indlig > 1 Then
                risuidp = saisiefse(indlig).prestasaisie
            End If
            ' mvpresta receives the facfse.prest index, the decomposition index and the entry
            ' line, in that order.
            If (STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1 IsNot Nothing) Then
                mvpresta(saisiefse(indlig).prestfac(indsp1), indsp1, indlig) 'recupere l'acte dans la decsp1
            End If
            indsp1 = indsp1 + 1
        Loop
        ' Trailing slots are cleared from NDecSP1 upward until the first empty one. Each entry's
        ' code is blanked before its slot is zeroed, so the entry becomes free for later searches.
        For indsp1 = STRUCTURES_PUBLIQUES_LIBRAIRIE.NDecSP1 To MAX_LIGNES
            'on efface les prestations suivantes
            If (saisiefse(indlig).prestfac(indsp1) = 0) Then Exit Sub
            facfse.prest(saisiefse(indlig).prestfac(indsp1)).presta_Renamed = ""
            saisiefse(indlig).prestfac(indsp1) = 0
        Next indsp1

    End Sub

    ''' <summary>
    ''' Copie la valeur de la numero d'entente des catégories de prestations
    ''' lorsqu'elles sont identiques entre deux lignes de prestations
    ''' </summary>
    ''' <remarks>Il faut recopier car cela complique beaucoup la saisie si c'est obligatoire</remarks>
    Sub recopieentente(ByVal indice1 As Object, ByVal indice2 As Object)

        ' Walks the slot positions of both lines in parallel, stopping at the first empty slot of
        ' line indice2. Where both lines hold the same act code at the same position, ep and datep
        ' are copied from line indice2 to line indice1. Acts at different positions are not
        ' matched. The indices are typed Object and are converted at run time.
        Dim i As Short
        i = 0
        Do While (i <= MAX_LIGNES)
            If (saisiefse(indice2).prestfac(i) = 0) Then Exit Sub
            If facfse.prest(saisiefse(indice2).prestfac(i)).presta_Renamed = facfse.prest(saisiefse(indice1).prestfac(i)).presta_Renamed Then
                facfse.prest(saisiefse(indice1).prestfac(i)).ep = facfse.prest(saisiefse(indice2).prestfac(i)).ep
                facfse.prest(saisiefse(indice1).prestfac(i)).datep = facfse.prest(saisiefse(indice2).prestfac(i)).datep
            End If
            i = i + 1
        Loop

    End Sub

    ''' <summary>
    ''' Copie la valeur de la numero de justif des categories de prestations
    ''' lorsqu'elles sont identiques entre deux lignes de prestations
    ''' </summary>
    ''' <remarks>Car si on fait une double ligne de prestations
    '''même actes, c'est completement dingue de saisir quand meme le motif a chaque fois</remarks>
    Sub recopiejustif(ByVal indice1 As Object, ByVal indice2 As Object)

        ' Same position-by-position walk as recopieentente. When the act codes match, the
        ' justification code is copied from line indice2 to line indice1. The CCAM flag of the
        ' line indice2 entry decides between codjustifCCAM and codjustif.
        Dim i As Short
        i = 0
        Do While (i <= MAX_LIGNES)
            If (saisiefse(indice2).prestfac(i) = 0) Then Exit Sub
            If facfse.prest(saisiefse(indice2).prestfac(i)).presta_Renamed = facfse.prest(saisiefse(indice1).prestfac(i)).presta_Renamed Then
                If facfse.prest(saisiefse(indice2).prestfac(i)).prestaCCAM Then
                    facfse.prest(saisiefse(indice1).prestfac(i)).codjustifCCAM = facfse.prest(saisiefse(indice2).prestfac(i)).codjustifCCAM
                Else
                    facfse.prest(saisiefse(indice1).prestfac(i)).codjustif = facfse.prest(saisiefse(indice2).prestfac(i)).codjustif
                End If
            End If
            i = i + 1
        Loop

    End Sub

    ''' <summary>
    ''' traite les problemes de forcage lors des nuits et jours feries (injection de codes supplementaires automatique)
    ''' </summary>
    Sub ajoutenuitferie(ByVal indice1 As Object, ByVal indice2 As Object)


        ' Adds the night or holiday complement to eligible prestations of line indice1. For each
        ' filled slot that autorisenuitferie allows and whose complementp is empty or a single
        ' space, complementp becomes F and complementprestationferie is added to montantpaye. An
        ' already-set complement blocks the change, so a second call adds nothing. All slots up to
        ' MAX_LIGNES are scanned; empty ones are skipped rather than ending the walk.
        Dim i As Short
        Dim wrisuidp As String

        'démarrer sur la première ligne, presta numéro 0
        i = 0
        Do
            If Not (saisiefse(indice1).prestfac(i) = 0) Then
                wrisuidp = saisiefse(indice1).prestasaisie

                ' Slot 0 is always eligible; later slots qualify only when their divisor is 1.
                If facfse.prest(saisiefse(indice1).prestfac(i)).diviseur = 1 Or i = 0 Then
                    'pas de forcage de prix,
                    'pas de multiplication de somme de quantité derrière une ligne de prestation autre
                    If autorisenuitferie(facfse.prest(saisiefse(indice1).prestfac(i)).presta_Renamed) Then

                        'test pour gestion ku code NUIT avec complement présent entrée en 11.0
                        If facfse.prest(saisiefse(indice1).prestfac(i)).complementp = " " Or facfse.prest(saisiefse(indice1).prestfac(i)).complementp = "" Then
                            facfse.prest(saisiefse(indice1).prestfac(i)).complementp = "F"
                            facfse.prest(saisiefse(indice1).prestfac(i)).montantpaye = facfse.prest(saisiefse(indice1).prestfac(i)).montantpaye + complementprestationferie
                        End If
                    End If
                Else
                End If
            End If
            i = CShort(i + 1)
        Loop Until i > MAX_LIGNES

    End Sub


	Private Sub Command1_Click()

	End Sub

	Private Sub Command2_Click()

	End Sub


	Private Sub Label10_Click()

	End Sub
    Private Sub Label9_Click(ByRef Index As Short)

    End Sub

    Private Sub optfds_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

    End Sub

    ''' <summary>
    ''' Resets only the STS-related parts of the sheet. Each entry's complementary reimbursement
    ''' goes back to 0 and unforced. Invoice-level and per-entry formula types return to 0, the
    ''' choice and AMC forcing arrays to one element, and the module identifiers to empty.
    ''' STS_DernierMotifAppel returns to P. initnoufds repeats most of these resets as part of its
    ''' full reset.
    ''' </summary>
    Public Sub initSTSfds()
        Dim i As Integer

        STS.b_test629_fonc_rev25 = False
        STS_DernierMotifAppel = "P"
        For i = 0 To MAX_LIGNES
            facfse.prest(i).rembcomp = 0 'REMITEMCO
            facfse.prest(i).rembcompforce = False
        Next i

        'STS
        'reinit pour eviter confusion
        facfse.ident.FormuleSTSfacture.Type = 0
        facfse.ident.DescFormuleSTSfacture.Type = 0
        facfse.ident.LibFormuleSTSfacture.Type = 0
        facfse.ident.nbChoixFormuleSTSfacture = 0
        ' ReDim to (0) leaves a one-element array holding index 0, not an empty array.
        ReDim facfse.ident.ChoixFormuleSTSfacture(0)
        For i = 0 To MAX_LIGNES
            facfse.prest(i).FormuleSTSacte.Type = 0
            facfse.prest(i).DescFormuleSTSacte.Type = 0
            facfse.prest(i).LibFormuleSTSacte.Type = 0
            facfse.prest(i).nbforcageAMC = 0
            ReDim facfse.prest(i).forcageAMC(0)
            facfse.prest(i).nbChoixFormuleSTSacte = 0
            ReDim facfse.prest(i).ChoixFormuleSTSacte(0)
        Next i
        facfse.ident.STSidentModule = ""
        facfse.ident.STSversionModule = ""
    End Sub

	''' <summary>
	''' Full reset before a new care sheet. It re-reads the PAV options, clears flags, and resets
	''' the invoice header, every entry line and every facfse.prest entry. It then re-reads payment
	''' and regional options, carries over any amount to report, and refreshes the entry form. It
	''' must run before entry starts, because slot linking and free-entry detection depend on the
	''' blanked codes and zeroed slots it leaves.
	''' </summary>
	Public Sub initnoufds()

        Dim i, j As Integer
        Dim k As Short
        Dim val_sp As String
        Dim lgval As Integer

        messagedadm = False
        questionpav = False


        ' niveauPAV is read from the options section of tcecini, 4 when absent.
        niveaupav = GetPrivateProfileint("options", "niveauPAV", 4, tcecini)
        val_sp = Space(255)
        ' GetPrivateProfileString returns the number of characters copied, so Left(val_sp, lgval)
        ' keeps just the value. An empty value, or text IsNumeric rejects, falls back to 24.
        lgval = GetPrivateProfileString("options", "montantPAV", "24,00", val_sp, 255, tcecini)
        If lgval > 0 And IsNumeric(Left(val_sp, lgval)) Then
            montantPAV = Left(val_sp, lgval)
        Else
            montantPAV = 24 'Par défaut le montant est de 24 euros
        End If

        facfse.ident.dateDeReferencePartComplementaire = identfse.typeDateReferenceComplementaire.standard
        dernieremiseenforme = False
        specialwarning140 = False
        Mutuelles.enrmut.nocontrat = ""
        soinsdentaires = False
        fsesansvitale = False
        facfse.ident.patientmedecinreferent = False
        datelecturesiperime1 = Date.FromOADate(0)
        datelecturesiperime2 = Date.FromOADate(0)
        validpasprescrippoursf = 0
        val_sp = Space(255)
        lgval = GetPrivateProfileString("boot", "delordo", "0 ", val_sp, 250, fisisoinini)
        val_sp = Trim(val_sp) 'suppression des caracteres blancs
        ' The delordo value is trimmed and its last character dropped before Val reads the number.
        val_sp = Val(Left(val_sp, Len(val_sp) - 1))

        ' Only 0, 1 and 2 set saisiefse(1).ordo, to empty, N and O respectively; any other value
        ' leaves it as it was.
        Select Case val_sp
            Case 0
                saisiefse(1).ordo = ""
            Case 1
                saisiefse(1).ordo = "N"
            Case 2
                saisiefse(1).ordo = "O"
        End Select
        facfse.ident.natop = 1
        questionentente_Renamed = 0
        questionARMATEUR = 0
        questionTPAMO = 0
        questionTPAMOFINDROITS = 0
        questionserieSMG = 0
        questionDA = 0
        questionDM = 0
        'STS
        'reinit pour eviter confusion
        facfse.ident.FormuleSTSfacture.Type = 0
        facfse.ident.DescFormuleSTSfacture.Type = 0
        facfse.ident.LibFormuleSTSfacture.Type = 0
        facfse.ident.nbChoixFormuleSTSfacture = 0
        ReDim facfse.ident.ChoixFormuleSTSfacture(0)
        STS_DernierMotifAppel = "P"
        facfse.ident.STSidentModule = ""
        facfse.ident.STSversionModule = ""
        WARNING_BC99 = False
        WARNING_BC1 = False
        'fin STS
        '
        'init saisiefse
        '
        facfse.Initialize()
        facfse.ident.datfse = Now
        'prestation
        'identifiant

        facfse.ident.regime_accident_de_travail = ""
        facfse.ident.caisse_accident_de_travail = "" 'cg accident du travail
        facfse.ident.centre_accident_de_travail = "" 'cd accident du travail
        forcagePanachageProtheseDentaire = False

        With facfse.ident
            'valeurs par defaut
            .fsevalid = ""
            .nbprest = 0
            .aldfse = "" 'CG indicateur ALD 
            .matfse = "" 'caise gestionnaire maladie
            .accfse = "" 'caise gestionnaire AT
            .acctfse = "" 'cd accidnet du travail
            .dateaccmat = "" 'cg date dernier appel accident du travail
            .noacc = "" 'cg accident du travail
            .cleacct = "" 'cg accident du travail
            .tpamo = "" 'cg tpamo du travail
            .tpcomp = "" 'cg tpcomp
            .carnetm = "" 'cg carnet maternite
            .atnbjours = "" 'cg accident ddu travail nombre de jours arret de travail
            .atdatefin = "" 'cg accident ddu travail date du jour fin de travail
            .datpres = "" 'cg date debut traitement
            .idprescripteur = "" 'CG
            .idprescription = "" 'CG
            .nomprescrip = "" 'cg prescripteur eprescription
            .mttotal = 0 'cd montant total depenses
            .mtdu = 0 'cd montant min du patient11.1
            .en_dreSsFse = False
            .mutuelleforcee = False

            .actenouveaune = False
            .abandonpatient = False
            .actionprevention = False
            .acteexoneranthorsfact = False
            .cc.nonaccordAMO = " " 'cc
            .cc.piecejustif = " " 'cc
            .cc.aiguillage = ""
            .cc.contrat = ""
            .cc.referencejustif = "                "
            .nbforcageFACAMO = 0
            ReDim .forcageFACAMO(0)
            .nbforcageFACAMC = 0
            ReDim .forcageFACAMC(0)
            .topMT = "" 'METROPOLE 11.1  CG
            .IPS = "" 'CD Identifiant personel de santé
            .majorationok = False
            .signalementmaj = False
            .depassementok = False
            .signalementdep = False
            .modulationtaux = False

            .nomorienteur = ""
            .prenomorienteur = ""
            'initialisé à faux si pas de bénéficiare de la cmu
            'sinon on initialise en fonction du choix du praticien (sur bénéficiare cmu)
            .ACS = False
            .ACScontratTPI = ""
            .SMGfse = "N"
            .mttotsmg = 0 'CG
            .victimeAttentat = False
            .fseAnonyme = -1


            ' The number and coverage arrays are reset for indices 1 to 10 only.
            For i = 1 To 10
                .nofse(i) = 0
                .couvfse(i).ald = ""
                .couvfse(i).situation = ""
            Next i
        End With
        'PASSAGE EN PW 1998


        For i = 0 To MAX_LIGNES 'initialisation acte saisie
            ' Entry line i and facfse.prest entry i are reset in the same pass, from 0 to
            ' MAX_LIGNES. diviseur is reset to 1 rather than 0 because amounts are divided by it.
            saisiefse(i).Initialize()
            saisiefse(i).prestasaisie = ""
            saisiefse(i).executantligne.numident = ""
            saisiefse(i).executantligne.cleident = ""
            saisiefse(i).executantligne.zonetarif = ""
            saisiefse(i).executantligne.specia = ""
            saisiefse(i).executantligne.condexer = ""
            saisiefse(i).executantligne.codeconv = "" 'CG
            saisiefse(i).preventioncommune = False
            saisiefse(i).cpreventionc = "" 'CG 11.1
            'prestation
            facfse.prest(i).presta_Renamed = ""
            facfse.prest(i).complementp = ""
            facfse.prest(i).codjustif = 0
            facfse.prest(i).diviseur = 1
            facfse.prest(i).qualifdep = ""
            facfse.prest(i).naturemajo = ""
            facfse.prest(i).montantpaye = 0
            facfse.prest(i).ep = ""
            facfse.prest(i).datep = ""
            facfse.prest(i).rmo = "" 'CG
            facfse.prest(i).detaildent = ""
            facfse.prest(i).rembamo = 0
            facfse.prest(i).rembcomp = 0
            facfse.prest(i).baseremb = 0
            facfse.prest(i).tauxremb = 0
            facfse.prest(i).coefficient = 0
            facfse.prest(i).prixunitaire = 0
            saisiefse(i).appasaisi = 0
            facfse.prest(i).rembcompforce = False
            saisiefse(i).identreseau = ""
            'gestion BCT 050715
            saisiefse(i).lieuexercice = ""
            '
            'ccam
            facfse.prest(i).activiteCCAM = ""
            facfse.prest(i).associationCCAM = ""
            facfse.prest(i).codjustifCCAM = "" 'CG
            facfse.prest(i).DonneesCCAM = ""
            facfse.prest(i).extensionCCAM = "" 'CG
            ' The CCAM arrays are recreated. forcageCCAM gets one element, and modAMC and modAMO
            ' get five each (0 to 4), all blanked. donneeforcee below gets six flags (0 to 5), all
            ' False.
            facfse.prest(i).forcageCCAM = New String(0) {} 'cg 11.1
            facfse.prest(i).modCCAM.modAMC = New String(4) {} 'CG 11.1
            facfse.prest(i).modCCAM.modAMO = New String(4) {}
            For k = 0 To 4
                facfse.prest(i).modCCAM.modAMC(k) = ""
                facfse.prest(i).modCCAM.modAMO(k) = ""
            Next k
            facfse.prest(i).nbforcageCCAM = 0 'CG
            facfse.prest(i).phasetraitementCCAM = ""
            facfse.prest(i).prestaCCAM = False
            facfse.prest(i).regroupementCCAM = ""
            facfse.prest(i).remboursementexceptionnelCCAM = ""
            facfse.prest(i).supplementchargeCCAM = ""
            facfse.prest(i).baserembthAMO = 0 'CG
            facfse.prest(i).baserembhorsforfait = 0 'CG
            facfse.prest(i).montantpersonnelpresta = 0 'CG 11.1
            facfse.prest(i).topexofacture = ""
            facfse.prest(i).nbforcageCCAM = 0 'CG
            ReDim facfse.prest(i).donneeforcee(5)
            For k = 0 To 5
                facfse.prest(i).donneeforcee(k) = False
            Next k
            facfse.prest(i).forcagePlafondDesHonoraires = False
            facfse.prest(i).nbforcageAMO = 0 'CG
            facfse.prest(i).nbforcageAMC = 0 'CG

            'STS
            'reinit pour eviter confusion
            facfse.prest(i).FormuleSTSacte.Type = 0
            facfse.prest(i).DescFormuleSTSacte.Type = 0
            facfse.prest(i).LibFormuleSTSacte.Type = 0
            facfse.prest(i).nbChoixFormuleSTSacte = 0
            ReDim facfse.prest(i).ChoixFormuleSTSacte(0)
            facfse.prest(i).soumisparcours = False
            facfse.prest(i).denombrement = 0
            facfse.prest(i).mtm = 0
            ' For each slot of line i, the entry it points to is blanked before the slot is
            ' zeroed; zeroing first would lose the link. Slots already at 0 point at entry 0,
            ' which is therefore blanked repeatedly and keeps an empty code.
            For j = 0 To MAX_LIGNES
                facfse.prest(saisiefse(i).prestfac(j)).presta_Renamed = ""
                facfse.prest(saisiefse(i).prestfac(j)).actedetail = "" 'FA n
                facfse.prest(saisiefse(i).prestfac(j)).prestaCCAM = False
                facfse.prest(saisiefse(i).prestfac(j)).activiteCCAM = ""
                facfse.prest(saisiefse(i).prestfac(j)).associationCCAM = ""
                facfse.prest(saisiefse(i).prestfac(j)).codjustif = 0
                facfse.prest(saisiefse(i).prestfac(j)).codjustifCCAM = ""
                'CG SMG
                facfse.prest(saisiefse(i).prestfac(j)).SMGRMT = 0
                facfse.prest(saisiefse(i).prestfac(j)).rsmg = False
                saisiefse(i).prestfac(j) = 0
            Next j
        Next i
        ' A non-zero deviserecettes sets devisepaiement to 1; zero leaves it unchanged.
        If (GetPrivateProfileint("options", "deviserecettes", 1, tcecini) <> 0) Then devisepaiement = 1
        ' A non-zero che12 sets alsacemoselle to O, otherwise N.
        If (GetPrivateProfileint("options", "che12", 0, tcecini) <> 0) Then facfse.ident.alsacemoselle = "O" Else facfse.ident.alsacemoselle = "N"
        ' A pending amount to report is carried into the new sheet as a negative settled total, so
        ' 15 becomes -15. reportmontant2035 records that a carry happened.
        If (montantareporter = 0) Then
            facfse.ident.montanttotalregle = 0
            reportmontant2035 = False
        Else
            facfse.ident.montanttotalregle = -montantareporter
            reportmontant2035 = True
        End If
        'vitale
        'initialisation assure
        patient(1).nom = ""
        patient(1).prenom = ""

        ' From here run-time errors are ignored and execution continues at the next statement. A
        ' failure inside initNouFds_formsoin therefore still lets indfsessv and fsessv be reset.
        On Error Resume Next

        STRUCTURES_PUBLIQUES_LIBRAIRIE.interface_librairie.initNouFds_formsoin()
        indfsessv = 0
        ReDim fsessv(0)

    End Sub

	''' <summary>
	''' Chooses the specialty code wspecia and the form names wsrecto, wsverso and wsnouf. Without a
	''' current card situation (situec 0) it reads the defaut section. Otherwise it reads the
	''' section named specia followed by the two-digit specialty of the current card.
	''' </summary>
	Public Sub initparfds()
		
		Dim Hvalsp As String
		Dim i As Integer
		
		
		If (situec = 0) Then
			Hvalsp = Space(255)
			i = GetPrivateProfileString("defaut", "specia", "specia01", Hvalsp, 250, tcecini)
			' A value starting with specia supplies the two characters after it, so specia01 gives
			' 01. Any other value falls back to 36.
			If (Left(Hvalsp, 6) = "specia") Then
				wspecia = Mid(Hvalsp, 7, 2)
			Else
				wspecia = "36" 'labo d'analyse
			End If
			Hvalsp = Space(255)
			i = GetPrivateProfileString("defaut", "recto", "recto01", Hvalsp, 250, tcecini)
            ' Left by the returned length keeps only the copied characters of the 255-space
            ' buffer, and Trim removes padding. In this branch recto and verso come from tcecini,
            ' while fse comes from fisisoinini.
            wsrecto = Trim(Left(Hvalsp, i))
			Hvalsp = Space(255)
			i = GetPrivateProfileString("defaut", "verso", "verso01", Hvalsp, 250, tcecini)
            wsverso = Trim(Left(Hvalsp, i))
			Hvalsp = Space(255)
			i = GetPrivateProfileString("defaut", "fse", "fse01", Hvalsp, 250, fisisoinini)
            wsnouf = Trim(Left(Hvalsp, i))
		Else
			' The card's specialty is left-padded to two digits, so 5 becomes 05 and the section
			' read is specia05.
			wspecia = Right("00" & situcps(situec).Fields(CPS_CODE_SPECIALITE), 2)
			Hvalsp = Space(255)
			i = GetPrivateProfileString("specia" & wspecia, "recto", "recto01", Hvalsp, 250, fisisoinini)
			wsrecto = Trim(Left(Hvalsp, i))
			Hvalsp = Space(255)
			i = GetPrivateProfileString("specia" & wspecia, "verso", "verso01", Hvalsp, 250, fisisoinini)
			wsverso = Trim(Left(Hvalsp, i))
			Hvalsp = Space(255)
			i = GetPrivateProfileString("specia" & wspecia, "fse", "fse01", Hvalsp, 250, fisisoinini)
			wsnouf = Trim(Left(Hvalsp, i))
			'lecture du code speciaalite selon la nomenclature de la LPP
			i = GetPrivateProfileString("specia" & wspecia, "specia", "", Hvalsp, 250, fisisoinini)
			If (Left(Hvalsp, 6) = "specia") Then
				wspecia = Mid(Hvalsp, 7, 2)
			End If
		End If
		
	End Sub
	
    ''' <summary>
    ''' Charge les organismes destinataires
    ''' </summary>
    Public Sub chorgadest(ByVal enSMG As Boolean)

        ' Sets VITALE.orgadest and VITALE.centreinfo from the regime, caisse and centre fields of
        ' the current card holder, only when benec is above 0. Fixed caisse and centre
        ' combinations are tested first; then the regime decides. Depending on the regime, the
        ' destination is the caisse padded to three digits, a fixed code, the centre, or a lookup
        ' in the orgadest table. Every rejection shows a blocking popup and sets vitale_presente
        ' to False and benec to 0.
        Dim rs243 As DAO.Recordset
        Dim trbenec As Integer


        If benec > 0 Then  'aiguillage pour pas cumul avec way de NR/vitale
            ' Val reads the leading digits of the regime code, so 01 gives 1 and a non-numeric
            ' code gives 0. A 0 reaches the unknown-regime error further down, unless one of the
            ' fixed combinations below matches first.
            trbenec = Val(VITALE.assure.Fields(VITALE_CODE_REGIME))
            If (enSMG) Then
                VITALE.orgadest = "835"
                VITALE.centreinfo = "000"
            End If
            ' These fixed combinations take precedence over the regime rules. The first two match
            ' on the caisse or the centre alone, whatever the regime.
            If VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "349" Then
                VITALE.orgadest = "349" 'cam de limoges
                VITALE.centreinfo = "000"
            ElseIf VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "0349" Then
                VITALE.orgadest = "349" 'cam de limoges
                VITALE.centreinfo = "000"
            ElseIf (trbenec = 1 And VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "999") And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "9999" Then
                'paris? pas la cam
                VITALE.orgadest = "999" 'moinsactthjmda definire avec seuillage
                VITALE.centreinfo = "999"
            ElseIf (trbenec = 2 And VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "352") And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "3491" Then
                VITALE.orgadest = "352" 'medicis
                VITALE.centreinfo = "000"
            ElseIf (trbenec = 3 And VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "311") And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "1300" Then
                VITALE.orgadest = "390" 'pas integree donc si erroné
                VITALE.centreinfo = "000"
            ElseIf (trbenec = 3 And VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "354") And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "1300" Then
                VITALE.orgadest = "391" 'pas integree donc si erroné
                VITALE.centreinfo = "000"
            ElseIf ((trbenec = 4 And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "3490")) Then
                'cpam de limoges
                VITALE.orgadest = "349" 'cam de limoges
                VITALE.centreinfo = "000"
            Else
                ' Regime-based choice for every case that no fixed combination caught.
                Select Case trbenec
                    Case 1, 5, 6 To 10, 14, 15, 16, 90, 92, 95
                        'on remplace tous les contrôles sur le numéro d'organisme par un contrôle sur is_numeric
                        If (IsNumeric(VITALE.assure.Fields((VITALE_CAISSE_GESTIONNAIRE)))) Then
                            ' Regime 1 with a caisse whose numeric value is 0 is rejected even
                            ' though it passes IsNumeric.
                            If (trbenec = 1) And (Val(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)) = 0) Then
                                'Caisse inconnue (000) : ajout message d'erreur
                                '     et intégration donc dans le cadre du message de réintégration 206
                                Structures_publiques_services.teleservices_librairie.afficherPopUp("Caisse gestionnaire invalide (" & Str(trbenec) & _
                                                       " / " & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & ")", popupErreurType.ERREUR_BLOQUANTE)
                                vitale_presente = False
                                benec = 0
                            Else
                                ' PadLeft only adds leading zeros, so 12 becomes 012, while a
                                ' longer value is kept whole.
                                VITALE.orgadest = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE).PadLeft(3, "0"c)
                                VITALE.centreinfo = "000"

                            End If

                        Else
                            Structures_publiques_services.teleservices_librairie.afficherPopUp("Caisse gestionnaire invalide (" & Str(trbenec) & _
                                                   " / " & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & ")", popupErreurType.ERREUR_BLOQUANTE)
                            vitale_presente = False
                            benec = 0
                        End If

                    Case 2


                        If (IsNumeric(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE))) Then
                            ' For regime 2, a caisse ending in 5 has its last digit replaced by 1
                            ' after padding, so 315 gives 311 and 25 (padded to 025) gives 021.
                            ' Other caisses are used padded as they are.
                            If (Right(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE).PadLeft(3, "0"c), 1) = "5") Then
                                VITALE.orgadest = Left(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE).PadLeft(3, "0"c), 2) + "1"
                                VITALE.centreinfo = "000"

                            Else
                                VITALE.orgadest = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE).PadLeft(3, "0"c)
                                VITALE.centreinfo = "000"
                            End If
                        Else
                            Structures_publiques_services.teleservices_librairie.afficherPopUp("Caisse gestionnaire invalide (" & Str(trbenec) & _
                                                       " / " & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & ")", popupErreurType.ERREUR_BLOQUANTE)
                            vitale_presente = False
                            benec = 0
                        End If

                    Case 4
                        VITALE.orgadest = "110" 'crpcen
                        VITALE.centreinfo = "000"

                    Case 12
                        VITALE.orgadest = "001"
                        VITALE.centreinfo = "000"

                    Case 91
                        ' Regimes 91, 93, 94 and 96 require both the caisse and the centre to be
                        ' numeric; otherwise the pair is rejected.
                        If IsNumeric(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)) And (IsNumeric(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE))) Then
                            ' Only the caisse and centre pair 751 / 501 maps to 999; every other
                            ' numeric pair uses the padded caisse.
                            If (Val(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)) = 751) And (Val(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE))) = 501 Then
                                VITALE.orgadest = "999" 'bphyjda?
                                VITALE.centreinfo = "000"
                            Else
                                VITALE.orgadest = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE).PadLeft(3, "0"c)
                                VITALE.centreinfo = "000"
                            End If

                        Else
                            Structures_publiques_services.teleservices_librairie.afficherPopUp("Couple Caisse gestionnaire / centre gestionnaire invalide (" & Str(trbenec) & _
                                            " / " & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & "/" & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) & ")", popupErreurType.ERREUR_BLOQUANTE)
                            vitale_presente = False
                            benec = 0
                        End If

                    Case 93 'le centre g'estionnaire decide
                        If IsNumeric(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)) And IsNumeric(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)) Then

                            ' For the listed caisses the destination is the card's centre padded
                            ' to three digits, not the caisse.
                            Select Case Val(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE))

                                Case 751, 781, 911, 921, 931, 941, 951
                                    'on prend les données vitale
                                    VITALE.orgadest = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE).PadLeft(3, "0"c)
                                    VITALE.centreinfo = "000"


                                Case Else
                                    'on prend la caisse saisie
                                    VITALE.orgadest = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE).PadLeft(3, "0"c)
                                    VITALE.centreinfo = "000"
                            End Select

                        Else
                            Structures_publiques_services.teleservices_librairie.afficherPopUp("Couple Caisse gestionnaire / centre gestionnaire invalide (" & Str(trbenec) & _
                                            " / " & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & "/" & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) & ")", popupErreurType.ERREUR_BLOQUANTE)
                            vitale_presente = False
                            benec = 0
                        End If

                    Case 94 'le centre gestionnaire decide
                        If IsNumeric(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)) And IsNumeric(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)) Then

                            Select Case Val(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE))

                                Case 751, 781, 911, 921, 931, 941, 951
                                    'on prend les données vitale
                                    If Val(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)) = 511 Then
                                        'NFLMSA  514
                                        VITALE.orgadest = "514"
                                        VITALE.centreinfo = "000"
                                    Else
                                        VITALE.orgadest = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE).PadLeft(3, "0"c)
                                        VITALE.centreinfo = "000"
                                    End If

                                Case Else
                                    'on prend la caisse saisie
                                    VITALE.orgadest = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE).PadLeft(3, "0"c)
                                    VITALE.centreinfo = "000"

                            End Select

                        Else
                            Structures_publiques_services.teleservices_librairie.afficherPopUp("Couple Caisse gestionnaire / centre gestionnaire invalide (" & Str(trbenec) & _
                                            " / " & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & "/" & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) & ")", popupErreurType.ERREUR_BLOQUANTE)
                            vitale_presente = False
                            benec = 0
                        End If

                    Case 96

                        If IsNumeric(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)) And (IsNumeric(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE))) Then

                            Select Case Val(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE))

                                ' Regime 96 with a listed caisse always goes to 751; other caisses
                                ' use the padded caisse.
                                Case 751, 781, 911, 921, 931, 941, 951
                                    'on prend les données vitale
                                    VITALE.orgadest = "751"
                                    VITALE.centreinfo = "000"


                                Case Else
                                    'on prend la caisse saisie
                                    VITALE.orgadest = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE).PadLeft(3, "0"c)
                                    VITALE.centreinfo = "000"


                            End Select
                        Else
                            Structures_publiques_services.teleservices_librairie.afficherPopUp("Couple Caisse gestionnaire / centre gestionnaire invalide (" & Str(trbenec) & _
                                            " / " & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & "/" & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) & ")", popupErreurType.ERREUR_BLOQUANTE)
                            vitale_presente = False
                            benec = 0
                        End If


                    Case Else
                        ' Regime 0 comes from an empty or non-numeric regime code and is rejected
                        ' outright.
                        If trbenec = 0 Then
                            'erreur 207 à afficher après saisie et effacer régime inconnu cartvital/bénéfiaire nul
                            Structures_publiques_services.teleservices_librairie.afficherPopUp("Régime inconnu : " & CStr(trbenec) & " " +
                                                   " Abandon du patient en cours", popupErreurType.ERREUR_BLOQUANTE)
                            vitale_presente = False 'evites la carte vitle
                            benec = 0
                        Else
                            Dim caisse As String = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
                            ' Val gives 0 for empty or non-numeric text, which the lookup below
                            ' then rejects.
                            Dim caissenum As Integer = CInt(Val(caisse))

                            ' Looks up the row by regime, numeric caisse and centre padded to four
                            ' characters, so centre 300 is sent as '0300'. Str puts a leading
                            ' space before positive numbers, which the numeric comparison in the
                            ' SQL accepts.
                            sqlstr = "select * from orgadest where regime=" & Str(trbenec) &
                                        " and caisse=" & Str(caissenum) &
                                           " and centre='" & Replace(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE).PadLeft(4, "0"c), "'", "''") & "'"
                            rs243 = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)


                            If Not (rs243.EOF And rs243.BOF) Then
                                ' destinataire is padded to three digits; a null centreinfo column
                                ' gives 000.
                                VITALE.orgadest = CStr(rs243.Fields("destinataire").Value).PadLeft(3, "0"c)
                                If Not (IsDBNull(rs243.Fields("centreinfo").Value)) Then
                                    VITALE.centreinfo = CStr(rs243.Fields("centreinfo").Value).PadLeft(3, "0"c)
                                Else
                                    VITALE.centreinfo = "000"
                                End If
                            Else
                                'erreur 207 à afficher après saisie et effacer régime inconnu cartvital/bénéfiaire nul
                                Structures_publiques_services.teleservices_librairie.afficherPopUp("Triplet régime/caisse/centre gestionnaire invalide (" & Str(trbenec) & _
                                               " / " & Str(caissenum) & " / " & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE).PadLeft(4, "0"c) & ")", popupErreurType.ERREUR_BLOQUANTE)
                                vitale_presente = False 'evites la carte vitle
                                benec = 0
                                ' Closed here because Exit Select skips the close below.
                                rs243.Close()
                                rs243 = Nothing
                                Exit Select
                            End If
                            rs243.Close()
                            rs243 = Nothing

                        End If

                End Select
            End If
        End If


    End Sub

    ''' <summary>
    ''' Déplace les informations de la décomposition d'actes SP1 dans 
    ''' faclib et saisiefse, vite fait donc de legères différences au niveau du ccam
    ''' On ne gère que le montant pris en compte par la CPAM et non ce que le patient peut déduire de son assurance
    ''' </summary>
    ''' <param name="ijc1">indice detaille cpam de la presaation numero 1</param>
    Public Sub mvpresta(ByVal ijc1 As Short, ByVal DECSPijc1 As Integer, ByVal indligj As Integer)
        ' Copies decomposition entry DECSPijc1 into facfse.prest(ijc1) and updates entry line
        ' indligj. The coef text gives the coefficient and divisor, and qte gives the quantity.
        ' The act follows the CCAM path when it, or its equivalent code, is found in the CCAM
        ' reference for the sheet date or in the out-of-reference table; otherwise it follows the
        ' NGAP path. Each path leaves the entry untouched when it already holds the same code,
        ' quantity, coefficient and divisor. Nothing happens when date_fse_ok is False.
        Dim rqte As Single
        Dim nbpresta As Short
        Dim PDivision As Double
        Dim i As Short
        Dim rdiviseur As Double
        Dim Paiementdeforce As Double
        Dim tbmontantNR As decimal

        'est-ce que la premiere quantite est superieure ou egal a 1 en SP1?
        nbpresta = Microsoft.VisualBasic.InStr(1, STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).coef, "/")
        ' coef may be written as coefficient/divisor. Val stops at the slash, so 3/2 gives a
        ' coefficient of 3 and a divisor of 2; without a slash, 1.5 gives coefficient 1.5 and
        ' divisor 1. Val accepts only a period as decimal separator. PDivision holds qte and is
        ' stored as quantite below.
        If nbpresta <> 0 Then
            rqte = Val(Mid(STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).coef, 1, nbpresta))
            PDivision = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).qte
            'le diviseur
            rdiviseur = Val(Mid(STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).coef, nbpresta + 1, Microsoft.VisualBasic.Len(STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).coef)))
        Else
            rqte = Val(STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).coef)
            PDivision = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).qte
            rdiviseur = 1
        End If

        'Identifier si c'est un acte CCAM avec l'aide d'une fonction
        If (Not facfse.ident.date_fse_ok) Then Exit Sub

        Dim modifsPossibles As String = ""

        ' With an equivalent code, the equivalent is checked in the CCAM reference for datfse, but
        ' the out-of-reference test still uses the original acte. Without an equivalent, both
        ' tests use acte.
        If (STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv <> "" And (CCAMmod.CCAM_ActeExiste(facfse.ident.datfse, STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv) Or CCAMmod.CCAM_ActeExisteHorsReferentiel(STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte))) _
            Or (STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv = "" And (CCAMmod.CCAM_ActeExiste(facfse.ident.datfse, STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte) Or CCAMmod.CCAM_ActeExisteHorsReferentiel(STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte))) Then
            'Il y a un acte CCAM
            If (STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv <> "") Then
                'Identifier si la prestation n'a pas deja ete facturee avant

                If (facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv And facfse.prest(ijc1).quantite = PDivision And facfse.prest(ijc1).coefficient = rqte And facfse.prest(ijc1).diviseur = rdiviseur) Then
                    Exit Sub 'prestation deja saisie par saisie auto
                End If
                ' Reaching this point means the entry differs from the decomposition line, so it
                ' is rewritten with the equivalent code and activity 1.
                facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv
                facfse.prest(ijc1).activiteCCAM = "1"
            Else
                'Identifier si la prestation n'a pas deja ete facturee avant
                If (facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte And facfse.prest(ijc1).quantite = PDivision And facfse.prest(ijc1).coefficient = rqte And facfse.prest(ijc1).diviseur = rdiviseur) Then
                    Exit Sub 'prestation deja saisie aussi avec mvpresta
                End If
                facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte
                facfse.prest(ijc1).activiteCCAM = "1"

            End If

            mControlesCCAM.CC7(facfse.ident.datfse, facfse.prest(ijc1).presta_Renamed, facfse.prest(ijc1).activiteCCAM, facfse.prest(ijc1).regroupementCCAM, 0)
            ' The dental test looks up the trimmed regroupement code in prestations, not the act
            ' code. mvpresta only ever raises soinsdentaires; initnoufds lowers it.
            If (estsoinsdentaires(Trim(facfse.prest(ijc1).regroupementCCAM))) Then soinsdentaires = True
            facfse.prest(ijc1).nbforcageCCAM = 0
            facfse.prest(ijc1).forcageCCAM = New String(0) {}
            facfse.prest(ijc1).prestaCCAM = True
            facfse.prest(ijc1).associationCCAM = ""
            ' DonneesCCAM is set to four spaces and modifier positions 1 to 4 to a single space.
            ' Position 0 of each modifier array is left as it was.
            facfse.prest(ijc1).DonneesCCAM = "    "
            facfse.prest(ijc1).extensionCCAM = ""
            facfse.prest(ijc1).modCCAM.modAMO(1) = " " 'CG
            facfse.prest(ijc1).modCCAM.modAMO(2) = " "
            facfse.prest(ijc1).modCCAM.modAMO(3) = " "
            facfse.prest(ijc1).modCCAM.modAMO(4) = " "
            facfse.prest(ijc1).modCCAM.modAMC(1) = " " 'CG
            facfse.prest(ijc1).modCCAM.modAMC(2) = " " 'CG
            facfse.prest(ijc1).modCCAM.modAMC(3) = " " 'CG
            facfse.prest(ijc1).modCCAM.modAMC(4) = " " 'CG
            facfse.prest(ijc1).phasetraitementCCAM = "0"
            facfse.prest(ijc1).remboursementexceptionnelCCAM = " "
            facfse.prest(ijc1).supplementchargeCCAM = " " 'CG
            facfse.prest(ijc1).codjustif = 0 'CG
            facfse.prest(ijc1).codjustifCCAM = 0 'CG
            facfse.prest(ijc1).ep = ""
            facfse.prest(ijc1).datep = ""
            facfse.prest(ijc1).rmo = "" 'CG
            facfse.prest(ijc1).coefficient = rqte
            facfse.prest(ijc1).quantite = PDivision
            facfse.prest(ijc1).diviseur = rdiviseur
            'CG Note "Le montant des frais en sus est renseigné lorsqu'ils sont facturés
            facfse.prest(ijc1).prixunitaire = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).prix_acte
            facfse.prest(ijc1).qualifdep = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).qualif_depense
            facfse.prest(ijc1).complementp = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).complement_prest
            facfse.prest(ijc1).rembcomp = 0


            facfse.prest(ijc1).denombrement = 1
            If (facfse.ident.en_AME) Then facfse.prest(ijc1).qualifdep = "N" 'CG bope  mod tauxAME
            For i = 0 To 5
                facfse.prest(ijc1).donneeforcee(i) = False
            Next i
            'lecture dans la base on a le choix donc
            Paiementdeforce = SPrestLib.SP_RecupererPrixActe(facfse.prest(ijc1).presta_Renamed)
            ' A positive price from SP_RecupererPrixActe replaces the computed amount and sets
            ' donneeforcee(1). Zero or less falls back to the computed amount.
            If Paiementdeforce > 0 Then
                facfse.prest(ijc1).montantpaye = Paiementdeforce
                facfse.prest(ijc1).donneeforcee(1) = True
            Else
                ' The computed amount is the unit price times arrondi1 of quantity × coefficient ÷
                ' divisor. Price 10, quantity 2, coefficient 1.5 and divisor 2 give 10 × 1.5 = 15.
                facfse.prest(ijc1).montantpaye = facfse.prest(ijc1).prixunitaire * arrondi1((facfse.prest(ijc1).quantite * facfse.prest(ijc1).coefficient) / facfse.prest(ijc1).diviseur)
            End If
            facfse.prest(ijc1).montantpersonnelpresta = 0
            ' The sheet's ALD value is copied to the line only from decomposition entry 0, while
            ' lieuexec is copied for every entry.
            If (DECSPijc1 = 0) Then saisiefse(indligj).ald = facfse.ident.aldfse
            saisiefse(indligj).lieuexec = facfse.ident.lieuexecfse

            ' Compatible modifiers are fetched for the current time Now. The Z and Y checks below
            ' both use this list and the modifsPossibles string, which starts empty.
            Dim modificateurszCompatibles As List(Of Interface_entree_librairie.tModificateurs) = mControlesCCAM.getModificateursCompatibles(Now, facfse.prest(ijc1).presta_Renamed, facfse.prest(ijc1).activiteCCAM)
            '____________Controle modificateur Z   ( verif des témoins)
            If GetPrivateProfileint("options", "modificateurz", 0, tcecini) = 1 Then
                'on vérifie les compatibilités aux modèles actuels et votés des modificateurs
                If ((mdetailCCAM.modificateur_autoriseCCAM("Z", modifsPossibles) And mControlesCCAM.RC3(modificateurszCompatibles, "Z", modifsPossibles))) Then
                    facfse.prest(ijc1).modCCAM.modAMO(1) = "Z"
                    mControlesCCAM.CC13(saisiefse(indligj).datesaisie, facfse.prest(ijc1).modCCAM, 4)
                End If
            End If
            ' Y is tested after Z and writes the same modAMO(1) position. When both options are on
            ' and both modifiers are allowed, Y is the one kept.
            If GetPrivateProfileint("options", "modificateury", 0, tcecini) = 1 Then
                If ((mdetailCCAM.modificateur_autoriseCCAM("Y", modifsPossibles) And mControlesCCAM.RC3(modificateurszCompatibles, "Y", modifsPossibles))) Then
                    facfse.prest(ijc1).modCCAM.modAMO(1) = "Y"
                    mControlesCCAM.CC13(saisiefse(indligj).datesaisie, facfse.prest(ijc1).modCCAM, 4)
                End If
            End If


            ' remboursementexceptionnelCCAM becomes O when the lookup succeeds, and a single space
            ' otherwise.
            If Not CCAMmod.CCAM_RecupRemboursementExceptionnel(facfse.prest(ijc1).presta_Renamed, facfse.prest(ijc1).activiteCCAM, facfse.prest(ijc1).phasetraitementCCAM, facfse.ident.datfse, tbmontantNR) Then
                facfse.prest(ijc1).remboursementexceptionnelCCAM = " " 'CG
            Else
                facfse.prest(ijc1).remboursementexceptionnelCCAM = "O" 'CG
            End If

            ' The charge supplement is flagged C only when the lookup returns a positive amount
            ' and the line's lieuexec is Cabinet; otherwise it is empty.
            If (CCAMmod.CCAM_RecupSupplementCharge(facfse.prest(ijc1).presta_Renamed, facfse.prest(ijc1).activiteCCAM, facfse.prest(ijc1).phasetraitementCCAM, facfse.ident.datfse) > 0) And (saisiefse(indligj).lieuexec = InventaireTiersPayantLibrairie.enumCarteVitaleLieuExecution.Cabinet) Then
                facfse.prest(ijc1).supplementchargeCCAM = "C"
            Else
                facfse.prest(ijc1).supplementchargeCCAM = ""
            End If
            'ajout d un contrôle pour chercher s'il existe une bsae de données pour hoers referentiel
            'si oui ajout montant remboursement  si acte hors referentiel bloquant CCAm (DENT;ACTE;TARIF_HONO;BC;BRSS;FR;BF;BS;SOUMIS_PF1;DEBUT_PRESC1;FIN_PRESC1;SOUMIS_PF2;DEBUT_PRESC2;FIN_PRESC2;CODE_ANNEXE)
            If (Not CCAMmod.CCAM_ActeExiste(facfse.ident.datfse, STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte)) AndAlso CCAMmod.CCAM_ActeExisteHorsReferentiel(STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte) Then
                ' Acts missing from the reference but present in the out-of-reference table take
                ' their regroupement and amount from that table. The amount replaces the price set
                ' above, as paid amount, base and unit price, each marked forced in donneeforcee 1
                ' to 3. This step must therefore stay after the price computation.
                facfse.prest(ijc1).regroupementCCAM = CCAMmod.CCAM_RecupCodeRegroupementHR(STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte)
                tbmontantNR = CCAMmod.CCAM_RecupMontantHR(STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte)
                facfse.prest(ijc1).donneeforcee(1) = True
                facfse.prest(ijc1).montantpaye = CDbl(tbmontantNR)
                facfse.prest(ijc1).donneeforcee(2) = True
                facfse.prest(ijc1).baseremb = CDbl(tbmontantNR)
                facfse.prest(ijc1).donneeforcee(3) = True
                facfse.prest(ijc1).prixunitaire = CDbl(tbmontantNR)

                ' Above 120, the CCAM justification becomes C and donneeforcee(0) is set. An
                ' amount of 150 triggers it; exactly 120 does not.
                If (tbmontantNR > CDec(120)) Then
                    facfse.prest(ijc1).codjustifCCAM = "C"
                    facfse.prest(ijc1).donneeforcee(0) = True
                End If

            End If


            ' Outside Vitale-card entry, an ALD value of O sets codjustif to ENTENTE_PREALABLE.
            If (pasdelecteur <> InventaireTiersPayantLibrairie.enumTypeSaisieVitale.Vitale) Then
                'si son entente prealable
                If (facfse.ident.aldfse = "O") Then
                                    facfse.prest(ijc1).codjustif = enumAnnotationPraticien.ENTENTE_PREALABLE
                End If
            End If


        Else
            ' NGAP path. With saisiedetaillee, the equivalent code becomes the act and the
            ' original goes to actedetail. Without it, the equivalent code is used when present,
            ' otherwise the original.
            facfse.prest(ijc1).prestaCCAM = False

            'ajout de la saisie detaillee de la CPAM
            If (saisiedetaillee) Then
                'Identifier si la prestation n'a pas deja ete facturee avant
                If (facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv And facfse.prest(ijc1).actedetail = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte And facfse.prest(ijc1).quantite = PDivision And facfse.prest(ijc1).coefficient = rqte And facfse.prest(ijc1).diviseur = rdiviseur) Then
                    Exit Sub 'prestation deja saisie par saisie auto
                End If
                facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv
                facfse.prest(ijc1).actedetail = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte
            ElseIf STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv <> "" Then
                'Identifier si la prestation n'a pas deja ete facturee avant
                If facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv And
                    facfse.prest(ijc1).quantite = PDivision And facfse.prest(ijc1).coefficient = rqte And
                    facfse.prest(ijc1).diviseur = rdiviseur Then
                    Exit Sub 'prestation deja saisie par saisie auto
                End If
                facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte_equiv
            Else
                'Identifier si la prestation n'a pas deja ete facturee avant
                If facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte And
                    facfse.prest(ijc1).quantite = PDivision And facfse.prest(ijc1).coefficient = rqte And
                    facfse.prest(ijc1).diviseur = rdiviseur Then
                    Exit Sub 'prestation deja saisie aussi avec mvpresta
                End If
                facfse.prest(ijc1).presta_Renamed = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).acte
            End If

            ' Forcings are re-read from the prestations table for the new code before amounts are
            ' set. calcultotfds later checks them for a 5 forcing.
            rmpforcageacteNGAP(ijc1)

            If (estsoinsdentaires(facfse.prest(ijc1).presta_Renamed)) Then soinsdentaires = True


            'gestion acte specifique

            facfse.prest(ijc1).codjustif = 0
            facfse.prest(ijc1).ep = ""
            facfse.prest(ijc1).datep = ""
            facfse.prest(ijc1).rmo = ""
            facfse.prest(ijc1).denombrement = 1 'CG 1/01/08
            facfse.prest(ijc1).coefficient = rqte
            facfse.prest(ijc1).quantite = PDivision
            facfse.prest(ijc1).diviseur = rdiviseur

            'CG Note "Le montant des frais en sus est renseigné lorsqu'ils sont facturés
            facfse.prest(ijc1).prixunitaire = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).prix_acte
            facfse.prest(ijc1).qualifdep = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).qualif_depense
            facfse.prest(ijc1).complementp = STRUCTURES_PUBLIQUES_LIBRAIRIE.DecSP1(DECSPijc1).complement_prest

            ' Same amount formula as the CCAM path, without the SP_RecupererPrixActe override.
            facfse.prest(ijc1).montantpaye = facfse.prest(ijc1).prixunitaire * arrondi1((facfse.prest(ijc1).quantite * facfse.prest(ijc1).coefficient) / facfse.prest(ijc1).diviseur)

            saisiefse(indligj).lieuexec = facfse.ident.lieuexecfse 'CG
            'gestion bagues
            If (facfse.ident.en_AME) Then facfse.prest(ijc1).qualifdep = "N"
            'CG 29 01 08
            facfse.prest(ijc1).rembcomp = 0

            If (pasdelecteur <> InventaireTiersPayantLibrairie.enumTypeSaisieVitale.Vitale) Then
                'si son entente prealable
                If (facfse.ident.aldfse = "O") Then
                                        facfse.prest(ijc1).codjustif = enumAnnotationPraticien.ENTENTE_PREALABLE
                End If

                'Test pour afficher un encart d'information EP en temps
                'reel en fonction Code specialite/zonetarif pour les caisses locales
                If controle_entente_prealable(facfse.prest(ijc1).presta_Renamed, situcps(situec).Fields(CPS_CODE_SPECIALITE), facfse.prest(ijc1).coefficient) < 0 Then
                    ' When controle_entente_prealable returns a negative value, ep takes
                    ' defautcodeep from tcecini (0 when absent), converted to text.
                    facfse.prest(ijc1).ep = getPrivateProfileint("options", "defautcodeep", 0, tcecini)
                    If getPrivateProfileint("options", "dateepcommeprescription", 0, tcecini) = 1 Then
                        'la date de l'acte est la date de prescription par defaut
                        If IsDate(facfse.ident.datpres) Then
                            ' datep was cleared above. With dateepcommeprescription set to 1 and a
                            ' valid datpres, datep therefore always takes the prescription date
                            ' here.
                            If facfse.prest(ijc1).datep = "" Then
                                facfse.prest(ijc1).datep = facfse.ident.datpres
                            End If
                        End If
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Recomputes the sheet totals. mttotal is the sum of the rounded paid amounts, and mtdu is
    ''' what remains after deductions. The AMO total is collected in globtotalao and the
    ''' complementary total in totalcompfac. SMG amounts are recalculated first when SMGfse is O or
    ''' the AT flag applies with regimeAt08. tpAmo decides whether AMO reimbursement is deducted and
    ''' tpComp whether complementary reimbursement is. The routine ends by refreshing the displayed
    ''' totals.
    ''' </summary>
    Public Sub calcultotfds(ByVal tpAmo As Boolean, ByVal tpComp As Boolean, ByVal regimeAt08 As Boolean)

        Dim montantcompfac As Double
        Dim r As Short
        Dim i As Short
        Dim montantremb As Double

        'calcul montant SMG
        If facfse.ident.SMGfse = "O" Or (facfse.ident.acctfse = "O" And regimeAt08) Then r = calcul_montants_smg(True)

        facfse.ident.mttotal = 0
        facfse.ident.mtdu = 0
        montantremb = 0
        montantcompfac = 0
        totalcompfac = 0
        ' indsto, indsto1 and indsto2 are not local, so their final values remain visible after
        ' the call.
        indsto = -1
        For indsto1 = 0 To 8 * 25 + 1
            ' Entry lines are processed in order until the first one with no entry code.
            If saisiefse(indsto1).prestasaisie = "" Then
                Exit For
            End If
            indsto2 = 0
            ' A line's slots are read until an entry with an empty code. An empty slot is 0 and
            ' points at facfse.prest(0), whose code initnoufds blanks, so it also ends the walk.
            Do While facfse.prest(saisiefse(indsto1).prestfac(indsto2)).presta_Renamed <> ""
                facfse.ident.mttotal = facfse.ident.mttotal + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).montantpaye)
                'CCAM base de calcule avec depassements
                'au moins un cas pour l'amo
                If tpAmo Then 'la colonne M contient le montant dû par l'AMO

                    ' There are three AMO cases per entry. A rate above 100 with rembamo at least
                    ' the paid amount counts the paid amount as reimbursed and adds nothing to
                    ' mtdu. A 5 forcing or donneeforcee(4) uses the forced rembamo. Otherwise AMO
                    ' pays the rounded base times the rate: paid 30, base 25, rate 70 and mtm 0
                    ' give 17.50 reimbursed and 12.50 added to mtdu.
                    If facfse.prest(saisiefse(indsto1).prestfac(indsto2)).tauxremb > 100 And facfse.prest(saisiefse(indsto1).prestfac(indsto2)).rembamo >= facfse.prest(saisiefse(indsto1).prestfac(indsto2)).montantpaye Then
                        'le forcage est en dessous

                        montantremb = montantremb + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).montantpaye)
                    ElseIf forcagerembamoacteNGAP(saisiefse(indsto1).prestfac(indsto2)) Or facfse.prest(saisiefse(indsto1).prestfac(indsto2)).donneeforcee(4) Then
                        'forcage de remboursement une prestation en nature? -->entre montantdu et montrntremb
                        'champ rembamo plus petit que le montant payé, on deduit de montantdu et on augmente le montantremboursé
                        'CCamam CCAM cas indeterminemais plus rapidement geré
                        'Ici on suppose qu'entre le montant total et le montant dû par mutuelle on augemente le montant dû par la mutuelle
                        'CCAMAM CCAM pas sur que ce soit le cas avec la CCAM
                        facfse.ident.mtdu = facfse.ident.mtdu + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).montantpaye) - arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).rembamo)
                        ' With paid 30 and a forced rembamo of 20, mtdu grows by 10 and the
                        ' reimbursed total by 20.
                        montantremb = montantremb + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).rembamo)
                    Else
                        'entre montantdu et montrntremb (cas du taux de remboursement
                        facfse.ident.mtdu = facfse.ident.mtdu + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).montantpaye) - arrondi1((arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).baseremb) * facfse.prest(saisiefse(indsto1).prestfac(indsto2)).tauxremb) / 100) + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).mtm)
                        'CCamam CCAM cas indeterminemais plus rapidement geré
                        'Ici on suppose qu'entre le montant total et le montant dû par mutuelle on augemente le montant dû par la mutuelle
                        'CCAMAM CCAM pas sur que ce soit le cas avec la CCAM
                        montantremb = montantremb + arrondi1((arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).baseremb) * facfse.prest(saisiefse(indsto1).prestfac(indsto2)).tauxremb) / 100) - arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).mtm)
                    End If
                    ' Each entry's complementary reimbursement is taken off mtdu and summed in
                    ' montantcompfac. The final step swaps this sum for totalcompfac.
                    If (tpComp) Then
                        facfse.ident.mtdu = facfse.ident.mtdu - arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).rembcomp) 'REMITEMCO CG
                        montantcompfac = montantcompfac + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).rembcomp)
                    End If
                Else 'dans le cas ou il nya pas de caisse maladie ou que la carte vitale est absente
                    'la gestion des versements comp est derriere
                    'la colonne M contient le ticket modérateur
                    facfse.ident.mtdu = facfse.ident.mtdu + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).montantpaye)
                    If (tpComp) Then
                        facfse.ident.mtdu = facfse.ident.mtdu - arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).rembcomp) 'REMITEMCO CG
                        montantcompfac = montantcompfac + arrondi1(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).rembcomp)
                    End If

                End If

                'ajout calcul MTM

                If facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto IsNot Nothing Then
                    ' prestaauto entries from index 1 to the upper bound each move their
                    ' cent-rounded base from mtdu to the reimbursed total. Index 0 is skipped, so
                    ' a one-element array contributes nothing.
                    If UBound(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto) > 0 Then
                        For i = 1 To UBound(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto)
                            montantremb = montantremb + System.Math.Round(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto(i).baseremb * 100) / 100
                            montantremb = System.Math.Round(montantremb * 100) / 100

                            facfse.ident.mtdu = facfse.ident.mtdu - (System.Math.Round(facfse.prest(saisiefse(indsto1).prestfac(indsto2)).prestaauto(i).baseremb * 100) / 100)
                            facfse.ident.mtdu = System.Math.Round(facfse.ident.mtdu * 100) / 100
                        Next

                    End If
                End If


                indsto2 = indsto2 + 1
                ' Caps the slot index at MAX_LIGNES even when no empty entry code is met.
                If indsto2 > MAX_LIGNES Then Exit Do
            Loop
        Next indsto1
        'CG calcul du montant complementaire 
        ' 04052010
        sqlstr = Mutuelles.enrmut.nocontrat

        ' With STS, the complementary total is the sum of the entries' rembcomp. Otherwise
        ' totalrembcomp derives it from enrmut, that sum, mttotal and the reimbursed total.
        If utilisationSTS Then
            totalcompfac = montantcompfac
        Else
            totalcompfac = totalrembcomp(enrmut, montantcompfac, facfse.ident.mttotal, montantremb)
        End If

        ' SMG or AT sheets add a flat amount to the reimbursed total and take it off mtdu without
        ' going below 0. SMG sheets use the DAP and SGA entries; AT sheets use DAT.
        If facfse.ident.SMGfse = "O" Or (facfse.ident.acctfse = "O" And regimeAt08) Then
            If facfse.ident.SMGfse = "O" Then
                If facfse.prestSMGR.presta_Renamed = "DAP" Then
                    montantremb = montantremb + facfse.prestSMGR.baseremb
                    ' With mtdu 10 and a base of 15, mtdu becomes 0 while the reimbursed total
                    ' still grows by 15.
                    If facfse.ident.mtdu > facfse.prestSMGR.baseremb Then
                        facfse.ident.mtdu = facfse.ident.mtdu - facfse.prestSMGR.baseremb
                    Else
                        facfse.ident.mtdu = 0
                    End If
                End If
                If facfse.prestSMGNR.presta_Renamed = "SGA" Then 'annexe 21.13
                    montantremb = montantremb + facfse.prestSMGNR.montantpaye
                    If facfse.ident.mtdu > facfse.prestSMGNR.montantpaye Then
                        facfse.ident.mtdu = facfse.ident.mtdu - facfse.prestSMGNR.montantpaye
                    Else
                        facfse.ident.mtdu = 0
                    End If
                End If
            Else
                If facfse.prestSMGR.presta_Renamed = "DAT" Then
                    montantremb = montantremb + facfse.prestSMGR.baseremb
                    If facfse.ident.mtdu > facfse.prestSMGR.baseremb Then
                        facfse.ident.mtdu = facfse.ident.mtdu - facfse.prestSMGR.baseremb
                    Else
                        facfse.ident.mtdu = 0
                    End If
                End If
            End If
        End If
        ' Each entry's rembcomp was already subtracted, so adding montantcompfac back and
        ' subtracting totalcompfac replaces that sum with the total. With 8 already taken off and
        ' totalcompfac 10, mtdu ends 10 lower than before any complementary deduction.
        facfse.ident.mtdu = arrondi1(facfse.ident.mtdu - totalcompfac + montantcompfac)
        STRUCTURES_PUBLIQUES_LIBRAIRIE.interface_librairie.miseAJourTotal_Fse()

        ' globtotalao receives the reimbursed total, including any SMG or AT flat amount.
        globtotalao = montantremb

    End Sub


#Region "Gestion des forcages d'actes et de CCAM"
    ''' <summary>
    ''' Remet a jour les informations sur les forcages d'actes
    ''' </summary>
    ''' <param name="indice">indice de la prestation en cours</param>
    Public Sub rmpforcageacteNGAP(ByVal indice As Object)
        '
        Dim sqlstr As String = ""
        ' Reloads NGAP forcings for entry indice. The count is reset, and a non-empty forcage
        ' field in prestations yields one forcing, its first character, stored at index 1. ReDim
        ' without Preserve drops any earlier forcings. When the code is absent or the field is
        ' empty, the count stays 0 and the old array is left in place.
        Dim rssql As DAO.Recordset
        '
        facfse.prest(indice).nbforcageacteNGAP = 0
        sqlstr = "select * from prestations where code='" & Replace(facfse.prest(indice).presta_Renamed, "'", "''") & "'"
        '
        rssql = accesbd32.bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
        If rssql.EOF And rssql.BOF Then 'si pas d'acte dans la base
        Else
            If videsinull(rssql.Fields("forcage")) <> "" Then
                facfse.prest(indice).nbforcageacteNGAP = facfse.prest(indice).nbforcageacteNGAP + 1
                ' Forcing arrays are used from index 1 to the count; index 0 stays unused.
                ReDim facfse.prest(indice).forcageacteNGAP(facfse.prest(indice).nbforcageacteNGAP)
                facfse.prest(indice).forcageacteNGAP(facfse.prest(indice).nbforcageacteNGAP) = Left(rssql.Fields("forcage").Value, 1)
            End If
        End If
        rssql.Close()
        rssql = Nothing 'libere la place  memoire
    End Sub
    ''' <summary>
    ''' Appends a 5 forcing unless one is already present, so repeated calls keep a single 5. ReDim
    ''' Preserve grows the array by one and keeps the earlier entries.
    ''' </summary>
    Public Sub rmp5forcageacteNGAP(ByVal indice As Object)
        '
        Dim i As Integer
        For i = 1 To facfse.prest(indice).nbforcageacteNGAP
            If facfse.prest(indice).forcageacteNGAP(i) = "5" Then Exit Sub
        Next i
        facfse.prest(indice).nbforcageacteNGAP = facfse.prest(indice).nbforcageacteNGAP + 1
        ReDim Preserve facfse.prest(indice).forcageacteNGAP(facfse.prest(indice).nbforcageacteNGAP)
        facfse.prest(indice).forcageacteNGAP(facfse.prest(indice).nbforcageacteNGAP) = "5"

    End Sub
    ''' <summary>
    ''' Removes the first 5 forcing, shifting later ones down and shrinking the array by one.
    ''' Forcings 2, 5, 7 become 2, 7 with a count of 2. Nothing happens when the count is 0 or no 5
    ''' is present.
    ''' </summary>
    Public Sub enleve5forcageacteNGAP(ByVal indice As Object)
        Dim i, j As Integer
        '

        If facfse.prest(indice).nbforcageacteNGAP <= 0 Then
            Exit Sub
        End If
        For i = 1 To facfse.prest(indice).nbforcageacteNGAP
            If facfse.prest(indice).forcageacteNGAP(i) = "5" Then
                ' Each later forcing moves down one position, overwriting the 5 before the array
                ' is shortened.
                For j = i To facfse.prest(indice).nbforcageacteNGAP - 1
                    facfse.prest(indice).forcageacteNGAP(j) = facfse.prest(indice).forcageacteNGAP(j + 1)
                Next j
                facfse.prest(indice).nbforcageacteNGAP = facfse.prest(indice).nbforcageacteNGAP - 1
                ReDim Preserve facfse.prest(indice).forcageacteNGAP(facfse.prest(indice).nbforcageacteNGAP)
                Exit For
            End If
        Next i
    End Sub
    ''' <summary>
    ''' True when any forcing from 1 to the count is 5. calcultotfds then treats that entry's
    ''' rembamo as the AMO share.
    ''' </summary>
    Function forcagerembamoacteNGAP(ByVal indice As Object) As Boolean
        '
        Dim i As Integer
        forcagerembamoacteNGAP = False
        For i = 1 To facfse.prest(indice).nbforcageacteNGAP
            If facfse.prest(indice).forcageacteNGAP(i) = "5" Then forcagerembamoacteNGAP = True
        Next i

    End Function
#End Region


    ''' <summary>
    ''' Rounds to cents. The amount is first formatted with three decimals; if the third is 5, 0.001
    ''' is added before formatting with two, so 2.345 becomes 2.346 and then 2.35. For a negative
    ''' amount such as -2.345, the nudge gives -2.344 and so -2.34. Other values go straight to
    ''' two-decimal formatting, and CDbl turns the text back into a number.
    ''' </summary>
    Function arrondi1(ByVal montantentree As Double) As Double
        '
        Dim wresult As String
        Dim resultat As Double
        '
        wresult = montantentree.ToString("000000000000.000")
        If Val(Right(wresult, 1)) = 5 Then
            resultat = CDbl((montantentree + 0.001).ToString("000000000000.00"))
        Else
            resultat = CDbl(montantentree.ToString("000000000000.00"))
        End If
        arrondi1 = resultat
    End Function

    ''' <summary>
    ''' Same scheme at five decimals: a 5 in the sixth decimal adds 0.000001 before formatting, so
    ''' 1.000005 becomes 1.00001.
    ''' </summary>
    Function arrondi5(ByVal montantentree As Double) As Double
        '
        Dim wresult As String
        Dim resultat As Double
        '
        wresult = montantentree.ToString("000000000000.000000")
        If Val(Right(wresult, 1)) = 5 Then
            resultat = CDbl((montantentree + 0.000001).ToString("000000000000.00000"))
        Else
            resultat = CDbl(montantentree.ToString("000000000000.00000"))

        End If
        arrondi5 = resultat
    End Function

    Function arrondi0(ByVal montantentree As Double) As Double
        '
        Dim resultat As Double
        '
        resultat = Val(montantentree * 100) / 100
        arrondi0 = resultat
    End Function

End Module
End Namespace
