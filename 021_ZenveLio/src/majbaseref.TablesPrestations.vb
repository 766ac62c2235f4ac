' Writes reference tariff data into DAO tables: dated price periods for prestations, travel
' prices, act-entry rows, prestation definitions, specialties, and per-prestation detail and
' qualification rows. Most public entry points follow the same path: record the code through
' interface_entree_tarifs.majActesModifies, build a SELECT into the shared sqlstr with apostrophes
' in text values doubled, open a dynaset on bdd, and pass it to a matching _selection routine.
' That routine edits the current row or adds a new one, and the caller then closes the recordset.
' The _selection routines only look at the recordset's current row, so callers shape the query's
' filters and ordering to put the wanted row first. Option Compare Text makes every string
' comparison here case-insensitive, so "all" matches "ALL" and "o" matches "O".
Option Compare Text

Imports DAO
Imports Teleservices
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
Partial Module majbaseref
    ''' <summary>
    ''' Decides how a new price period for one prestation fits against the first row of rsts, which
    ''' majbase_majprixprest orders by finvalid descending so that it is the latest-ending period.
    ''' Depending on the overlap, it overwrites that row, shortens it and appends a new row, or just
    ''' appends; an empty set always gets a new row. New rows take numero as one past the largest
    ''' numero in the whole prixprest table, read before any write, and always get prixauto 0.
    ''' </summary>
    Public Sub majbase_majprixprest_selection(ByRef rsts As DAO.Recordset, _
                                             ByVal prestation As String, _
                                             ByVal specia As Integer, _
                                             ByVal zonetarif As Integer, _
                                             ByVal prixconv As Double, _
                                             ByVal prixauto As Double, _
                                             ByVal convention As Integer, _
                                             ByVal majornuit As Double, _
                                             ByVal majordjf As Double, _
                                             ByVal debutvalid As DateTime, _
                                             ByVal finvalid As DateTime, _
                                             Optional ByVal dansIntervalleDate As Boolean = False)
        Dim rs1 As Recordset
        ' The maximum is taken across the entire table, not only the rows in rsts, so the numero
        ' given to a new row is unique table-wide; at most one row is added per call, so a single
        ' read is enough.
        sqlstr = "select max(numero) as maxnum from prixprest" + declare32.posteuro
        rs1 = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
        Dim num As Integer
        ' An empty table yields a NULL maximum, so numbering falls back to 0 and the first row
        ' ever added gets numero 1.
        num = If(IsDBNull(rs1.Fields("maxnum").Value), 0, rs1.Fields("maxnum").Value)
        ' A recordset with both EOF and BOF true holds no row; that case goes straight to the
        ' insertion branch at the end.
        If (Not (rsts.EOF And rsts.BOF)) Then
            'dans certains cas, il faut préparer la création d'un nouvelle période
            Dim rempliPeriode As Boolean = False
            ' finInterval stays True unless the existing row lies wholly outside the new interval;
            ' it controls whether the existing row's end date is cut back before a new row is
            ' added.
            Dim finInterval As Boolean = True
            If dansIntervalleDate Then
                'on quitte l'intervalle de validité
                'on omet si on supprime la période dans la mesure où la ligne est intégralement effacée
                'début période inclus dans intervalle => finvalid de la période à modifier
                If rsts.Fields("finvalid").Value >= debutvalid And rsts.Fields("debutvalid").Value <= finvalid Then
                    ' Only when the existing row starts on or after the new start is it fully
                    ' replaced; a row starting earlier must keep its earlier part, so it falls to
                    ' the cut-and-append path.
                    If rsts.Fields("debutvalid").Value >= debutvalid Then
                        rempliPeriode = True
                    End If
                Else
                    'Est-ce qu'on crée une nouvelle période à la fin?
                    finInterval = False
                    'si on ajoute uen nouvelle période en début car ancienne période commence avant et finit après intérvalle: pas de nouvelle période à créer en fin

                End If
            Else
                ' Without interval mode the row is reused only when it starts on exactly the same
                ' day, compared against debutvalid formatted as day/month/year; any other start
                ' date splits the period.
                If rsts.Fields("debutvalid").Value = Format(debutvalid, "dd/MM/yyyy") Then
                    rempliPeriode = True
                End If
            End If
            ' rempliPeriode True means the existing row itself carries the new period, so no row
            ' is added and no numero is consumed.
            If rempliPeriode Then
                'modification de la période courante
                rsts.Edit()
                rsts.Fields("prixconv").Value = prixconv
                rsts.Fields("majornuit").Value = majornuit
                rsts.Fields("majordjf").Value = majordjf
                ' In interval mode the row is reshaped to the new period, so its dates and
                ' prixauto are replaced too; outside interval mode the dates stay as they were and
                ' only the three price fields change.
                If dansIntervalleDate Then
                    rsts.Fields("prixauto").Value = prixauto
                    rsts.Fields("debutvalid").Value = debutvalid
                    rsts.Fields("finvalid").Value = finvalid
                End If
                rsts.Update(1)
            Else
                'la prestation avait déjà des conventionnels, il faut donc couper la période
                If finInterval Then
                    rsts.Edit()
                    rsts.Fields("finvalid").Value = DateAdd(DateInterval.Day, -1, debutvalid)
                    rsts.Update(1)
                End If
                ' The appended row is built from the arguments, except that prixauto is written as
                ' 0 here rather than taken from the parameter.
                rsts.AddNew()
                rsts.Fields("numero").Value = num + 1
                rsts.Fields("specia").Value = specia
                rsts.Fields("Prestation").Value = prestation
                rsts.Fields("zonetarif").Value = zonetarif
                rsts.Fields("prixconv").Value = prixconv
                rsts.Fields("prixauto").Value = 0
                rsts.Fields("convention").Value = convention
                rsts.Fields("majornuit").Value = majornuit
                rsts.Fields("majordjf").Value = majordjf
                rsts.Fields("debutvalid").Value = debutvalid
                rsts.Fields("finvalid").Value = finvalid
                rsts.Update(1)
            End If
        Else
            'aucun conventionnel disponible
            rsts.AddNew()
            rsts.Fields("numero").Value = num + 1
            rsts.Fields("specia").Value = specia
            rsts.Fields("Prestation").Value = prestation
            rsts.Fields("zonetarif").Value = zonetarif
            rsts.Fields("prixconv").Value = prixconv
            rsts.Fields("prixauto").Value = 0
            rsts.Fields("convention").Value = convention
            rsts.Fields("majornuit").Value = majornuit
            rsts.Fields("majordjf").Value = majordjf
            rsts.Fields("debutvalid").Value = debutvalid
            rsts.Fields("finvalid").Value = finvalid
            rsts.Update(1)
        End If
        ' Only the numbering snapshot is closed here; rsts belongs to the caller, which closes it
        ' after this returns.
        rs1.Close()
        rs1 = Nothing
    End Sub

    ''' <summary>
    ''' Updates travel-type prices held in a dictionary keyed by code. Each accepted key is recorded
    ''' with majActesModifies. The first key outside the six travel codes ends the routine before
    ''' any query runs, leaving the keys already visited recorded but no price written. An empty
    ''' dictionary skips the loop and still runs the update.
    ''' </summary>
    Public Sub majbase_majprixDep(ByRef dict As Dictionary(Of String, Double), _
                  ByVal sup As Boolean, _
                  ByVal specia As Integer, _
                  ByVal zonetarif As Integer, _
                  ByVal convention As Integer, _
                  ByVal debutvalid As DateTime, _
                  ByVal finvalid As DateTime, _
                  Optional ByVal selectionZoneTarifaire As Boolean = True, _
                  Optional ByVal selectionConvention As Boolean = True, _
                  Optional ByVal dansIntervalleDate As Boolean = True)

        Dim rsts As Recordset
        For Each kvp In dict
            Select Case kvp.Key
                ' These are the same six codes that majbase_majprixprest routes to the prixdep
                ' table.
                Case "IK", "IKM", "IKS", "IF", "IFA", "ID"
                    interface_entree_tarifs.majActesModifies(kvp.Key)
                Case Else
                    Exit Sub
            End Select
        Next


        ' specia is numeric, so it is concatenated without quotes; the table name carries the
        ' declare32.posteuro suffix like the other price tables here.
        sqlstr = "select * from prixdep" + declare32.posteuro + " where  specia=" & specia
        If selectionZoneTarifaire Then
            ' The zone is padded to two digits and then cut to two characters. Example: 5 becomes
            ' "05"; 123 stays "123" after padding and is cut to "12".
            sqlstr = sqlstr & " and zonetarif=" & Mid(Convert.ToString(zonetarif).PadLeft(2, "0"), 1, 2)
        End If
        If selectionConvention Then
            ' Only the first character of the convention number is used: 9 gives "9", while 12
            ' would give "1".
            sqlstr = sqlstr & " and convention=" & Mid(Convert.ToString(convention), 1, 1)
        End If
        rsts = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        ' All matching prixdep rows, unordered, are handed to majbase_majprixDep_selection
        ' together with the dictionary and dates; this routine closes the recordset afterwards.
        Call majbase_majprixDep_selection(rsts, dict, specia, zonetarif, convention, debutvalid, finvalid, dansIntervalleDate)
        rsts.Close()
        rsts = Nothing
    End Sub
    '
    Public Sub majbase_majprixprest(ByVal prestation As String, _
                                    ByVal sup As Boolean, _
                                    ByVal specia As Integer, _
                                    ByVal zonetarif As Integer, _
                                    ByVal prixconv As Double, _
                                    Optional ByVal prixauto As Double = 0, _
                                    Optional ByVal convention As Integer = 9, _
                                    Optional ByVal majornuit As Double = 0, _
                                    Optional ByVal majordjf As Double = 0, _
                                    Optional ByVal debutvalid As DateTime = #1/1/1900#, _
                                    Optional ByVal finvalid As DateTime = #12/31/3999#, _
                                    Optional ByVal selectionZoneTarifaire As Boolean = True, _
                                    Optional ByVal selectionConvention As Boolean = True, _
                                    Optional ByVal dansIntervalleDate As Boolean = True)

        ' Entry point for one prestation price. The code is recorded first. The six travel codes
        ' then go to the prixdep table through majbase_majprixDep_selection with a one-entry
        ' dictionary, and every other code goes to prixprest through
        ' majbase_majprixprest_selection. The default dates give an open-ended period, and turning
        ' off the optional filters lets a caller match all zones or conventions at once.
        Dim rsts As Recordset
        interface_entree_tarifs.majActesModifies(prestation)

        ' Option Compare Text makes this Select case-insensitive, so "ik" also takes the travel
        ' path.
        Select Case prestation
            Case "IK", "IKM", "IKS", "IF", "IFA", "ID"
                sqlstr = "select * from prixdep" + declare32.posteuro + " where  specia=" & specia
                If selectionZoneTarifaire Then
                    sqlstr = sqlstr & " and zonetarif=" & Mid(Convert.ToString(zonetarif).PadLeft(2, "0"), 1, 2)
                End If
                If selectionConvention Then
                    sqlstr = sqlstr & " and convention=" & Mid(Convert.ToString(convention), 1, 1)
                End If
                rsts = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
                Dim dict As Dictionary(Of String, Double)
                dict = New Dictionary(Of String, Double)
                ' Only prixconv travels with the code on this path; prixauto, majornuit and
                ' majordjf are not passed on.
                dict.Add(prestation, prixconv)
                Call majbase_majprixDep_selection(rsts, dict, specia, zonetarif, convention, debutvalid, finvalid, dansIntervalleDate)
                rsts.Close()
                rsts = Nothing
            Case Else
                ' The code is quoted with any apostrophe doubled, so a code containing one still
                ' forms a valid SQL literal.
                sqlstr = "select * from prixprest" + declare32.posteuro + " where prestation='" & Replace(prestation, "'", "''") & "' and specia=" & specia
                If selectionZoneTarifaire Then
                    sqlstr = sqlstr & " and zonetarif=" & Mid(Convert.ToString(zonetarif).PadLeft(2, "0"), 1, 2)
                End If
                If selectionConvention Then
                    sqlstr = sqlstr & " and convention=" & Mid(Convert.ToString(convention), 1, 1)
                End If
                ' Descending finvalid puts the latest-ending period first, and
                ' majbase_majprixprest_selection reads only that current row.
                sqlstr = sqlstr & " order by finvalid desc"
                rsts = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
                Call majbase_majprixprest_selection(rsts, prestation, specia, zonetarif, prixconv, prixauto, convention, majornuit, majordjf, debutvalid, finvalid, dansIntervalleDate)
                rsts.Close()
                rsts = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Writes one act-entry row from the current row of rspe. With justePrix on an existing row
    ''' only the price changes, and only when it differs. Otherwise the whole row is rewritten, or
    ''' deleted when sup is set. With no row, one is inserted unless sup is set, so deleting a
    ''' missing row does nothing. debutvalid left at Nothing, the DateTime default, means no start
    ''' date was given.
    ''' </summary>
    Public Sub majbase_majsaisieactes_selection(ByRef rspe As DAO.Recordset, _
                                                ByVal acte As String, _
                                                ByVal acte_saisi As String, _
                                                ByVal special As String, _
                                                ByVal acte_equiv As String, _
                                                ByVal prix_acte As Double, _
                                                ByVal coef_autorise As Boolean, _
                                                Optional ByVal debutvalid As DateTime = Nothing, _
                                                Optional ByVal justePrix As Boolean = True, _
                                                Optional ByVal utiliseOptionsAvancees As Boolean = False, _
                                                Optional ByVal presenceListe As Boolean = False, _
                                                Optional ByVal complementPrestation As String = "", _
                                                Optional ByVal qualificatif_depense As String = "", _
                                                Optional ByVal ancien_prix As String = "", _
                                                Optional ByVal sup As Boolean = False)

        'on mémorise l'ancien prix de l'acte si l'acte a déjà été mis à jour précédemment
        If Not (rspe.EOF And rspe.BOF) Then
            If justePrix Then
                ' Equal prices leave the row untouched, so resending the same price never
                ' overwrites the stored old price.
                If rspe.Fields("prix_acte").Value <> prix_acte Then
                    rspe.Edit()
                    'on ne met à jour les champs des anciens prix que si on a passé une valeur au paramètre debutvalid, pour ne pas annuler une mise à jour précédente à l'occasion d'une retrasmission de mise à jour par la centrale par exemple
                    If debutvalid <> Nothing Then
                        ' Example: a price going from 10 to 12 with a debutvalid given stores 10
                        ' as ancien_prix_acte and the day before debutvalid as its end; without
                        ' debutvalid only prix_acte becomes 12.
                        rspe.Fields("ancien_prix_acte").Value = rspe.Fields("prix_acte").Value
                        rspe.Fields("ancien_prix_date_fin").Value = debutvalid.AddDays(-1)
                    End If
                    rspe.Fields("prix_acte").Value = prix_acte
                    rspe.Update(1)
                End If
            Else
                ' Outside the price-only mode, sup decides between rewriting every field and
                ' deleting the current row.
                If Not sup Then
                    rspe.Edit()
                    rspe.Fields("specialite").Value = special
                    rspe.Fields("acte_saisi").Value = acte_saisi
                    rspe.Fields("acte").Value = acte
                    rspe.Fields("acte_equiv").Value = acte_equiv
                    rspe.Fields("prix_acte").Value = prix_acte
                    rspe.Fields("coef_autorise").Value = coef_autorise
                    ' The three advanced fields are written only when requested, so a plain update
                    ' keeps whatever they already held; pasliste stores the inverse of
                    ' presenceListe.
                    If utiliseOptionsAvancees Then
                        rspe.Fields("pasliste").Value = Not (presenceListe)
                        rspe.Fields("complement_prest").Value = complementPrestation
                        rspe.Fields("qualif_depense").Value = qualificatif_depense
                    End If

                    ' A numeric ancien_prix string is stored as the old price. Otherwise the old
                    ' price is NULL when no start date was given and 0 when one was: "" with
                    ' debutvalid set gives 0, and "" without it gives NULL.
                    If IsNumeric(ancien_prix) Then
                        rspe.Fields("ancien_prix_acte").Value = ancien_prix
                    Else
                        If debutvalid = Nothing Then
                            rspe.Fields("ancien_prix_acte").Value = DBNull.Value
                        Else
                            rspe.Fields("ancien_prix_acte").Value = 0
                        End If

                    End If

                    ' The old price's end date is the day before the new start; with no start date
                    ' it is cleared.
                    If debutvalid = Nothing Then
                        rspe.Fields("ancien_prix_date_fin").Value = DBNull.Value
                    Else
                        rspe.Fields("ancien_prix_date_fin").Value = debutvalid.AddDays(-1)
                    End If

                    rspe.Update(1)
                Else
                    ' Only the current row is deleted, not every row the query returned.
                    rspe.Delete()
                End If
            End If
        Else
            ' The same field rules as the rewrite branch above apply to a fresh row.
            If Not sup Then
                rspe.AddNew()
                rspe.Fields("specialite").Value = special
                rspe.Fields("acte_saisi").Value = acte_saisi
                rspe.Fields("acte").Value = acte
                rspe.Fields("acte_equiv").Value = acte_equiv
                rspe.Fields("prix_acte").Value = prix_acte
                rspe.Fields("coef_autorise").Value = coef_autorise
                If utiliseOptionsAvancees Then
                    rspe.Fields("pasliste").Value = Not (presenceListe)
                    rspe.Fields("complement_prest").Value = complementPrestation
                    rspe.Fields("qualif_depense").Value = qualificatif_depense
                End If

                If IsNumeric(ancien_prix) Then
                    rspe.Fields("ancien_prix_acte").Value = ancien_prix
                Else
                    If debutvalid = Nothing Then
                        rspe.Fields("ancien_prix_acte").Value = DBNull.Value
                    Else
                        rspe.Fields("ancien_prix_acte").Value = 0
                    End If
                End If

                If debutvalid = Nothing Then
                    rspe.Fields("ancien_prix_date_fin").Value = DBNull.Value
                Else
                    rspe.Fields("ancien_prix_date_fin").Value = debutvalid.AddDays(-1)
                End If

                rspe.Update(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entry point for the act-entry table. It records acte and selects rows by acte_saisi and,
    ''' unless special is ALL, by specialty. It then delegates to majbase_majsaisieactes_selection
    ''' with the same options plus sup.
    ''' </summary>
    Public Sub majbase_majsaisieactes(ByVal acte As String, _
                                      ByVal sup As Boolean, _
                                      ByVal acte_saisi As String, _
                                      ByVal special As String, _
                                      ByVal acte_equiv As String, _
                                      ByVal prix_acte As Double, _
                                      ByVal coef_autorise As Boolean, _
                                      Optional ByVal debutvalid As DateTime = Nothing, _
                                      Optional ByVal justePrix As Boolean = True, _
                                      Optional ByVal utiliseOptionsAvancees As Boolean = False, _
                                      Optional ByVal presenceListe As Boolean = False, _
                                      Optional ByVal complementPrestation As String = "", _
                                      Optional ByVal qualificatif_depense As String = "", _
                                      Optional ByVal ancien_prix As String = "")

        Dim rspe As Recordset

        interface_entree_tarifs.majActesModifies(acte)

        ' acte_saisi is the lookup key, quoted with apostrophes doubled; acte is used only for
        ' recording and as a written field.
        sqlstr = "select * from saisie_actes" + declare32.posteuro + " where acte_saisi='" & Replace(acte_saisi, "'", "''") & "'"
        ' Under Option Compare Text this test is case-insensitive, so "all" also skips the
        ' specialty filter.
        If special <> "ALL" Then
            sqlstr = sqlstr & " And specialite='" & Replace(special, "'", "''") & "'"
        End If
        rspe = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        'le cas de la spécialité ALL supprime pour toutes les spécialités
        If special = "ALL" Then
            ' Every row sharing acte_saisi is deleted, whatever its specialty, with MoveNext
            ' stepping past each deleted row.
            If Not (rspe.EOF And rspe.BOF) Then
                While Not rspe.EOF
                    rspe.Delete()
                    rspe.MoveNext()
                End While
                ' Requery reruns the SELECT, so the set no longer lists the deleted rows. The
                ' selection step then sees an empty set and, unless sup is set, inserts a single
                ' row whose specialite is ALL.
                rspe.Requery()
            End If
        End If
        Call majbase_majsaisieactes_selection(rspe, acte, acte_saisi, special, acte_equiv, prix_acte, coef_autorise, debutvalid, justePrix, utiliseOptionsAvancees, presenceListe, complementPrestation, qualificatif_depense, ancien_prix, sup)
        rspe.Close()
        rspe = Nothing
    End Sub

    ''' <summary>
    ''' Upserts one prestations row: it edits the current row or adds one, setting code only on
    ''' insert, then overwrites every descriptive field, so an existing row's code is never changed.
    ''' </summary>
    Public Sub majbase_majprestation_selection(ByRef rspr As DAO.Recordset, _
                                               ByVal code As String, _
                                               ByVal libelle As String, _
                                               ByVal forcage As String, _
                                               ByVal nonsoumisemtm As Boolean, _
                                               ByVal type As String, _
                                               ByVal typenomenclature As String, _
                                               ByVal groupefonctgeneral As String, _
                                               ByVal groupefonctdetail As String, _
                                               ByVal codageaffine As Boolean)
        If Not (rspr.EOF And rspr.BOF) Then
            rspr.Edit()
        Else
            rspr.AddNew()
            rspr.Fields("code").Value = code
        End If
        rspr.Fields("libelle").Value = libelle
        rspr.Fields("nonsoumisemtm").Value = nonsoumisemtm
        rspr.Fields("Type").Value = type
        rspr.Fields("codageaffine").Value = codageaffine
        rspr.Fields("typenomenclature").Value = typenomenclature
        rspr.Fields("groupefonctgeneral").Value = groupefonctgeneral
        rspr.Fields("groupefonctdetail").Value = groupefonctdetail
        rspr.Fields("forcage").Value = forcage
        rspr.Update(1)
    End Sub
    ''' <summary>
    ''' Upserts a specialites row keyed by code, with the same edit-or-add pattern as the prestation
    ''' routines. Unlike them it calls no majActesModifies, and its table name has no posteuro
    ''' suffix.
    ''' </summary>
    Public Sub majbase_majspecialite(ByVal code As String, _
                                        ByVal libelle As String, _
                                        ByVal ouvRATP As Boolean, _
                                        ByVal autoriseSsVitale As Boolean, _
                                        ByVal adsagemin As Integer, _
                                        ByVal adsagemax As Integer, _
                                        ByVal hadsagemin As Integer, _
                                        ByVal hadsagemax As Integer, _
                                        ByVal excluparc As Integer)
        Dim rspr As Recordset
        sqlstr = "select * from specialites where code='" & Replace(code, "'", "''") & "'"
        rspr = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        If Not (rspr.EOF And rspr.BOF) Then
            rspr.Edit()
        Else
            rspr.AddNew()
            rspr.Fields("code").Value = code
        End If
        rspr.Fields("libelle").Value = libelle
        rspr.Fields("ouvRATP").Value = ouvRATP
        rspr.Fields("autoriseSsVitale").Value = autoriseSsVitale
        rspr.Fields("adsagemin").Value = adsagemin
        rspr.Fields("adsagemax").Value = adsagemax
        rspr.Fields("hadsagemin").Value = hadsagemin
        rspr.Fields("hadsagemax").Value = hadsagemax
        rspr.Fields("excluparc").Value = excluparc
        rspr.Update(1)
        ' The recordset is closed here directly, with no separate selection step.
        rspr.Close()
    End Sub

    ''' <summary>
    ''' Entry point for prestation definitions: it records the code, selects the prestations row by
    ''' code and hands it to majbase_majprestation_selection.
    ''' </summary>
    Public Sub majbase_majprestation(ByVal code As String, _
                                     ByVal sup As Boolean, _
                                         ByVal libelle As String, _
                                         ByVal forcage As String, _
                                         ByVal nonsoumisemtm As Boolean, _
                                         ByVal type As String, _
                                         ByVal typenomenclature As String, _
                                         Optional ByVal groupefonctgeneral As String = "", _
                                         Optional ByVal groupefonctdetail As String = "", _
                                         Optional ByVal codageaffine As Boolean = False)

        Dim rspr As Recordset
        interface_entree_tarifs.majActesModifies(code)

        sqlstr = "select * from prestations where code='" & Replace(code, "'", "''") & "'"
        rspr = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        Call majbase_majprestation_selection(rspr, code, libelle, forcage, nonsoumisemtm, type, typenomenclature, groupefonctgeneral, groupefonctdetail, codageaffine)
        rspr.Close()
        rspr = Nothing
    End Sub

    ''' <summary>
    ''' Upserts a prestadiv row keyed by codeprestation in the same edit-or-add pattern; besides
    ''' copying the fields, it normalises the coefficient settings.
    ''' </summary>
    Public Sub majbase_majprestadiv_selection(ByRef rspd As DAO.Recordset, _
                                             ByVal codeprestation As String, _
                                             ByVal actnatass As String, _
                                             ByVal actnatasm As String, _
                                             ByVal actnatasat As String, _
                                             ByVal prescription As String, _
                                             ByVal coefficient As String, _
                                             ByVal coefmin As Single, _
                                             ByVal coefmax As Single, _
                                             ByVal inddepl As String, _
                                             ByVal majnuit As String, _
                                             ByVal trtheorRGA As Single, _
                                             ByVal TRtheorAMPIN3 As Single, _
                                             ByVal TRtheorAMPI As Single, _
                                             ByVal TRtheorCRPCEN As Single, _
                                             ByVal sdsmg As Boolean, _
                                             ByVal actnatassmg As Boolean)
        If Not (rspd.EOF And rspd.BOF) Then
            rspd.Edit()
        Else
            rspd.AddNew()
            rspd.Fields("codeprestation").Value = codeprestation
        End If
        rspd.Fields("inddepl").Value = inddepl
        rspd.Fields("actnatass").Value = actnatass
        rspd.Fields("actnatasm").Value = actnatasm
        rspd.Fields("actnatasat").Value = actnatasat
        rspd.Fields("majnuit").Value = majnuit
        ' Coefficient "O" (or "o", under Option Compare Text) keeps the bounds, with -1 meaning no
        ' bound. Example: coefmin -1 and coefmax 2 store NULL and 2. Any other value is stored as
        ' "N" with both bounds cleared, whatever was passed.
        If coefficient = "O" Then
            rspd.Fields("coefficient").Value = coefficient
            If IsNumeric(coefmin) And coefmin <> -1 Then
                rspd.Fields("coefmin").Value = coefmin
            Else
                rspd.Fields("coefmin").Value = DBNull.Value
            End If
            If IsNumeric(coefmax) And coefmax <> -1 Then
                rspd.Fields("coefmax").Value = coefmax
            Else
                rspd.Fields("coefmax").Value = DBNull.Value
            End If
        Else
            rspd.Fields("coefficient").Value = "N"
            rspd.Fields("coefmin").Value = DBNull.Value
            rspd.Fields("coefmax").Value = DBNull.Value
        End If
        rspd.Fields("prescription").Value = prescription
        rspd.Fields("trtheorRGA").Value = trtheorRGA
        rspd.Fields("TRtheorAMPIN3").Value = TRtheorAMPIN3
        rspd.Fields("TRtheorAMPI").Value = TRtheorAMPI
        rspd.Fields("trtheorCRPCEN").Value = TRtheorCRPCEN
        rspd.Fields("SDSMG").Value = sdsmg
        rspd.Fields("actnatassmg").Value = actnatassmg
        rspd.Update(1)
    End Sub
    ''' <summary>
    ''' Entry point for prestadiv: it records the code, selects by codeprestation, delegates the
    ''' write, then closes the recordset.
    ''' </summary>
    Public Sub majbase_majprestadiv(ByVal codeprestation As String, _
                                    ByVal sup As Boolean, _
                                        ByVal actnatass As String, _
                                        ByVal actnatasm As String, _
                                        ByVal actnatasat As String, _
                                        ByVal prescription As String, _
                                        ByVal coefficient As String, _
                                        ByVal coefmin As Single, _
                                        ByVal coefmax As Single, _
                                        ByVal inddepl As String, _
                                        ByVal majnuit As String, _
                                        ByVal trtheorRGA As Single, _
                                        ByVal TRtheorAMPIN3 As Single, _
                                        ByVal TRtheorAMPI As Single, _
                                        ByVal TRtheorCRPCEN As Single, _
                                        Optional ByVal sdsmg As Boolean = False, _
                                        Optional ByVal actnatassmg As Boolean = False)

        Dim rspd As Recordset
        interface_entree_tarifs.majActesModifies(codeprestation)
        sqlstr = "select * from prestadiv where codeprestation='" & Replace(codeprestation, "'", "''") & "'"
        rspd = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        Call majbase_majprestadiv_selection(rspd, codeprestation, actnatass, actnatasm, actnatasat, prescription, coefficient, coefmin, coefmax, inddepl, majnuit, trtheorRGA, TRtheorAMPIN3, TRtheorAMPI, TRtheorCRPCEN, sdsmg, actnatassmg)

        rspd.Close()
        rspd = Nothing
    End Sub

    ''' <summary>
    ''' Upserts a prestaqual row keyed by codeprestation; the flag fields are copied directly, and
    ''' the four age limits arrive as strings.
    ''' </summary>
    Public Sub majbase_majprestaqual_selection(ByRef rspq As DAO.Recordset, _
                                          ByVal codeprestation As String, _
                                          ByVal conjointdivorce As Boolean, _
                                          ByVal conjoint As Boolean, _
                                          ByVal concubin As Boolean, _
                                          ByVal collateral As Boolean, _
                                          ByVal assure As Boolean, _
                                          ByVal conjointsepare As Boolean, _
                                          ByVal nonremb As Boolean, _
                                          ByVal entente As Boolean, _
                                          ByVal exigence As Boolean, _
                                          ByVal deplanp As Boolean, _
                                          ByVal conjointveuf As Boolean, _
                                          ByVal enfant As Boolean, _
                                          ByVal autreayantdroit As Boolean, _
                                          ByVal da As Boolean, _
                                          ByVal dm As Boolean, _
                                          ByVal daed As Boolean, _
                                          ByVal dmde As Boolean, _
                                          ByVal ageminm As String, _
                                          ByVal agemina As String, _
                                          ByVal agemaxm As String, _
                                          ByVal agemaxa As String)
        If Not (rspq.EOF And rspq.BOF) Then
            rspq.Edit()
        Else
            rspq.AddNew()
            rspq.Fields("codeprestation").Value = codeprestation
        End If
        rspq.Fields("conjointdivorce").Value = conjointdivorce
        rspq.Fields("conjoint").Value = conjoint
        rspq.Fields("concubin").Value = concubin
        rspq.Fields("collateral").Value = collateral
        rspq.Fields("assure").Value = assure
        rspq.Fields("conjointsepare").Value = conjointsepare
        rspq.Fields("nonremb").Value = nonremb
        rspq.Fields("entente").Value = entente
        rspq.Fields("exigence").Value = exigence
        rspq.Fields("deplanp").Value = deplanp
        rspq.Fields("conjointveuf").Value = conjointveuf
        rspq.Fields("enfant").Value = enfant
        rspq.Fields("autreayantdroit").Value = autreayantdroit
        rspq.Fields("da").Value = da
        rspq.Fields("dm").Value = dm
        rspq.Fields("daed").Value = daed
        rspq.Fields("dmde").Value = dmde
        ' An empty string clears the limit to NULL; anything else goes through Val, which reads
        ' the leading number: "6" gives 6, "12 mois" gives 12, and text with no leading digits
        ' gives 0.
        If ageminm <> "" Then
            rspq.Fields("ageminm").Value = Val(ageminm)
        Else
            rspq.Fields("ageminm").Value = DBNull.Value
        End If
        If agemina <> "" Then
            rspq.Fields("agemina").Value = Val(agemina)
        Else
            rspq.Fields("agemina").Value = DBNull.Value
        End If
        If agemaxm <> "" Then
            rspq.Fields("agemaxm").Value = Val(agemaxm)
        Else
            rspq.Fields("agemaxm").Value = DBNull.Value
        End If
        If agemaxa <> "" Then
            rspq.Fields("agemaxa").Value = Val(agemaxa)
        Else
            rspq.Fields("agemaxa").Value = DBNull.Value
        End If
        rspq.Update(1)
    End Sub

    ''' <summary>
    ''' Entry point for prestaqual: it records the code, selects by codeprestation and delegates;
    ''' the optional age strings default to empty, so any limit not given becomes NULL.
    ''' </summary>
    Public Sub majbase_majprestaqual(ByVal codeprestation As String, _
                                     ByVal sup As Boolean, _
                                          ByVal conjointdivorce As Boolean, _
                                          ByVal conjoint As Boolean, _
                                          ByVal concubin As Boolean, _
                                          ByVal collateral As Boolean, _
                                          ByVal assure As Boolean, _
                                          ByVal conjointsepare As Boolean, _
                                          ByVal nonremb As Boolean, _
                                          ByVal entente As Boolean, _
                                          ByVal exigence As Boolean, _
                                          ByVal deplanp As Boolean, _
                                          ByVal conjointveuf As Boolean, _
                                          ByVal enfant As Boolean, _
                                          ByVal autreayantdroit As Boolean, _
                                          Optional ByVal da As Boolean = False, _
                                          Optional ByVal dm As Boolean = False, _
                                          Optional ByVal daed As Boolean = False, _
                                          Optional ByVal dmde As Boolean = False, _
                                          Optional ByVal ageminm As String = "", _
                                          Optional ByVal agemina As String = "", _
                                          Optional ByVal agemaxm As String = "", _
                                          Optional ByVal agemaxa As String = "")
        Dim rspq As Recordset
        interface_entree_tarifs.majActesModifies(codeprestation)
        sqlstr = "select * from prestaqual where codeprestation='" & Replace(codeprestation, "'", "''") & "'"
        rspq = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        Call majbase_majprestaqual_selection(rspq, codeprestation, conjointdivorce, conjoint, concubin, collateral, assure, conjointsepare, nonremb, entente, exigence, deplanp, conjointveuf, enfant, autreayantdroit, da, dm, daed, dmde, ageminm, agemina, agemaxm, agemaxa)
        rspq.Close()
        rspq = Nothing
    End Sub

    ''' <summary>
    ''' Sets the compatibility columns on an existing prestaqual row only. It inserts nothing and
    ''' records nothing with majActesModifies, so majbase_majprestaqual must have created the row
    ''' first for these values to be kept.
    ''' </summary>
    Public Sub majbase_majCompatibilitePrestation(ByVal codeprestation As String, _
                                                  ByVal T2Bis_NC_BS_CMU_ACS As Integer, _
                                                  ByVal T2Bis_NC_BS_Autres As Integer, _
                                                  ByVal T2Bis_S1_Contrat_Optam As Integer, _
                                                  ByVal T2Bis_S1_Contrat_Aucun As Integer, _
                                                  ByVal T2Bis_S2_Contrat_Optam As Integer, _
                                                  ByVal T2Bis_S2_Contrat_Aucun_BS_CMU_ACS As Integer, _
                                                  ByVal T2Bis_S2_Contrat_Aucun_BS_Autres As Integer)

        Dim rspq As Recordset

        sqlstr = "select * from prestaqual where codeprestation='" & Replace(codeprestation, "'", "''") & "'"
        rspq = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        ' A missing row closes the recordset and returns without writing anything.
        If Not (rspq.EOF And rspq.BOF) Then
            rspq.Edit()
        Else
            rspq.Close()
            Exit Sub
        End If

        rspq.Fields("T2Bis_NC_BS_CMU_ACS").Value = T2Bis_NC_BS_CMU_ACS
        rspq.Fields("T2Bis_NC_BS_Autres").Value = T2Bis_NC_BS_Autres
        rspq.Fields("T2Bis_S1_Contrat_Optam").Value = T2Bis_S1_Contrat_Optam
        rspq.Fields("T2Bis_S1_Contrat_Aucun").Value = T2Bis_S1_Contrat_Aucun
        rspq.Fields("T2Bis_S2_Contrat_Optam").Value = T2Bis_S2_Contrat_Optam
        rspq.Fields("T2Bis_S2_Contrat_Aucun_BS_CMU_ACS").Value = T2Bis_S2_Contrat_Aucun_BS_CMU_ACS
        rspq.Fields("T2Bis_S2_Contrat_Aucun_BS_Autres").Value = T2Bis_S2_Contrat_Aucun_BS_Autres

        ' Only the current row is updated; if several rows share the code, the others keep their
        ' old values.
        rspq.Update(1)
        rspq.Close()
        rspq = Nothing
    End Sub

End Module
End Namespace
