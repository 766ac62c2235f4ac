' Handles tariff lookups and edits. Reference prices come from the prixprest table through a
' cascade of ever looser queries, and saisie_actes rows decide between an old and a current price.
' Other members edit a practitioner's personal amounts in CCAM_Praticien, keep T153 rows in step
' with an exclusion flag, build lists of specialties and acts, apply forced AMO amounts to the
' shared facfse invoice, and keep a list of modified acts in the tcecini INI file. The main call
' chain runs tarifactuelselondate → getTarifReference → getRecordsetTarifSecu → getZoneTarifaire,
' and all of these read the current card situation situcps(situec). Every query reuses the
' module-level sqlstr, so its text only holds until the next query. Option Compare Text makes =
' and <> on strings case-insensitive in this file, while String.Contains stays case-sensitive.
Option Compare Text

Imports ZenveLio.interface_entree_generale_librairie
Imports Teleservices

Namespace ZenveLio
Public Module interface_entree_tarifs

    ''' <summary>
    ''' Finds the practitioner's row matching this act, amount, activity and phase, and asks the
    ''' user for a new amount. Returns True only when the row was rewritten. Returns False when no
    ''' row matched or the answer was empty.
    ''' </summary>
    Public Function modifierMontantPersonnelActe(ByVal datePrestation As Date, ByVal act As String, ByVal montant As Decimal, ByVal Defaut_Activite As String, ByVal Defaut_Phase As String) As Boolean
        Dim rs_select As DAO.Recordset
        Dim reponse As String
        Dim effaceTest As Boolean
        Dim complementPrestation As Boolean
        ' The filter includes the exact montant passed in, so the caller must pass the amount
        ' currently stored; any other value finds no row.
        rs_select = CCAM_db.OpenRecordset("select * from CCAM_Praticien where idps = " & identtableprat & " and code_acte = '" & texteSql(act) & "' and montant = " & Mt2SQl(montant) & " and activite = '" & texteSql(Defaut_Activite) & "' and phase = '" & texteSql(Defaut_Phase) & "' ", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs_select.EOF = False Then
            ' The prompt is prefilled with the stored amount to two decimals. InputBox returns ""
            ' on Cancel, so Cancel and an empty answer both lead to the False path.
            reponse = InputBox("Indiquez votre montant personnel en Euros pour l'acte '" & act & "' : ", "TransCAM", zerorsinull(rs_select.Fields("montant")).ToString("0.00"))
            If reponse <> "" Then
                effaceTest = False
                ' effaceTest turns True only when the act exists in CCAM today and its CCAM amount
                ' for datePrestation, activity and phase equals the stored amount, that is, when
                ' the row being overwritten still holds the reference price.
                If CCAMmod.CCAM_ActeExiste(Today, rs_select.Fields("code_acte").Value) Then
                    If CCAMmod.CCAM_RecupMontant(rs_select.Fields("code_acte").Value, Defaut_Activite, Defaut_Phase, datePrestation, complementPrestation) = rs_select.Fields("montant").Value Then
                        effaceTest = True 'le montant qui est remplacé est le montant ccam initial: on le stocke dans la table de saisie si on a supprimé le montant personnel
                    End If
                End If
                rs_select.Edit()
                ' Val reads only up to the first character it cannot parse, so unreadable text is
                ' stored as 0 and raises no error.
                rs_select.Fields("montant").Value = Val(MontantVirgule2Point(reponse))
                rs_select.Update(1)
                If effaceTest = True Then
                    ' Adds a second row that keeps the old amount (montant), flagged acteperso
                    ' with frequence 0 and both CCAM labels, so the edited row and the new one
                    ' then exist side by side.
                    rs_select.AddNew()
                    rs_select.Fields("idps").Value = identtableprat
                    rs_select.Fields("code_acte").Value = act
                    rs_select.Fields("activite").Value = Defaut_Activite
                    rs_select.Fields("phase").Value = Defaut_Phase
                    rs_select.Fields("libelle").Value = CCAMmod.CCAM_RecupLibelle(False, act)
                    rs_select.Fields("libelle_long").Value = CCAMmod.CCAM_RecupLibelle(True, act)
                    rs_select.Fields("montant").Value = montant
                    rs_select.Fields("acteperso").Value = True
                    rs_select.Fields("frequence").Value = 0
                    rs_select.Update(1)
                End If
                rs_select.Close()
                Return True
            End If
        End If
        ' Reached when no row matched or the user gave no answer; nothing was written.
        rs_select.Close()
        Return False
    End Function

    ''' <summary>
    ''' Keeps T153 in line with the exclusion flag. The first query looks for a row of this
    ''' prestation whose acteccam, justifexo and natureassu are all empty or null. If there is none
    ''' and the act is excluded, a bare row is added, unless the prestation already has some row. If
    ''' there is one and the act is no longer excluded, it is deleted. All other cases change
    ''' nothing.
    ''' </summary>
    Public Sub mettreAJour_15_3_Acte(ByVal prestation As String, ByVal exclueDuParcoursDeSoins As Boolean)
        Dim rs_actes As DAO.Recordset

        sqlstr = "select * from T153 where prestation='" & texteSql(prestation) & "' and (acteccam='' or acteccam is null) and (justifexo='' or justifexo is null) and (natureassu='' or natureassu is null)"
        ' A snapshot is read-only, so the branches that write reopen the query as a dynaset first.
        rs_actes = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rs_actes.EOF = True And rs_actes.BOF = True Then
            If exclueDuParcoursDeSoins = True Then
                rs_actes.Close()
                rs_actes = Nothing
                sqlstr = "select * from T153 where prestation='" & texteSql(prestation) & "'"
                rs_actes = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                If rs_actes.EOF = True And rs_actes.BOF = True Then
                    rs_actes.Close()
                    rs_actes = Nothing
                    sqlstr = "select * from T153 where prestation='" & texteSql(prestation) & "'"
                    rs_actes = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    rs_actes.AddNew()
                    rs_actes.Fields("prestation").Value = prestation
                    rs_actes.Update(1)
                Else
                    'existence déjà
                End If
            Else
                'Pas de création à faire
            End If
        Else
            If exclueDuParcoursDeSoins = False Then
                'supprimer l'acte car il n'est plus concerné par l'exclusion du parcours de soins coordonnés
                rs_actes.Close()
                rs_actes = Nothing
                ' sqlstr still holds the query built at the top of the method, so the same rows
                ' are reopened. Delete removes only the current, first record, so any other
                ' matching rows stay.
                rs_actes = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                rs_actes.Delete()
            Else
                'déjà existence et rien à faire
            End If
        End If
        rs_actes.Close()
        rs_actes = Nothing
    End Sub

    ''' <summary>
    ''' Returns "20" when no card situation is loaded. Otherwise it returns the card's zone, unless
    ''' tarifOM=1 in the INI file, in which case each set flag overrides it in turn. The flags are
    ''' checked antilles "98", then guyanereunion "97", then mayotte "96", so the last set flag
    ''' wins: antilles and mayotte both set give "96".
    ''' </summary>
    Public Function getZoneTarifaire() As String
        If IsNothing(situcps(situec).Fields) Then
            Return "20"
        End If
        getZoneTarifaire = situcps(situec).Fields(CPS_ZONE_TARIFAIRE)
        If GetPrivateProfileint("general", "tarifOM", 0, tcecini) = 1 Then
            If GetPrivateProfileint("general", "tarifantilles", 0, tcecini) = 1 Then
                getZoneTarifaire = CStr(98)
            End If
            If GetPrivateProfileint("general", "tarifguyanereunion", 0, tcecini) = 1 Then
                getZoneTarifaire = CStr(97)
            End If
            If GetPrivateProfileint("general", "tarifmayotte", 0, tcecini) = 1 Then
                getZoneTarifaire = CStr(96)
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the prixprest rows for a prestation, newest debutvalid first, trying looser queries
    ''' only while the previous one came back empty. Every step before the pourCreationActe block
    ''' keeps the date window. It returns Nothing when no card situation is loaded, and otherwise a
    ''' recordset that may be empty, which the caller must close.
    ''' </summary>
    Public Function getRecordsetTarifSecu(ByVal datebase As Date, ByVal codePrestation As String, Optional ByVal pourCreationActe As Boolean = False) As DAO.Recordset
        Dim rs_select As DAO.Recordset
        Dim zonetarifaire As String
        If IsNothing(situcps(situec).Fields) Then
            Return Nothing
        End If
        zonetarifaire = getZoneTarifaire()
        ' Strictest step: card specialty, zone and convention, all three concatenated unquoted, so
        ' they must be numeric text. Dates go between # in MM/dd/yyyy because Jet date literals
        ' are read in US order.
        sqlstr = "select * from prixprest" & posteuro & " where specia=" & Val(situcps(situec).Fields(CPS_CODE_SPECIALITE)) & " and zonetarif=" & zonetarifaire & " and convention=" & situcps(situec).Fields(CPS_CODE_CONVENTION) & " and prestation='" & texteSql(Trim(codePrestation)) & "' AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "#order by debutvalid desc"
        rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' Zones 96 and up, the overseas values set by getZoneTarifaire, get three extra fallbacks:
        ' specialty 0 with the convention, then the specialty without the convention, then
        ' specialty 0 without it. CDbl raises if the zone text is not numeric.
        If CDbl(zonetarifaire) >= CDbl(96) Then
            'Nécessité CCAM
            'tarifaire réunion retourne un tarif NGAP. au lieu de zéro.
            If rs_select.EOF = True And rs_select.BOF = True Then
                'recherche soins dentaires CMU/non CMU
                rs_select.Close()
                rs_select = Nothing
                sqlstr = "select * from prixprest" & posteuro & " where specia=0 and (zonetarif=" & zonetarifaire & ") and convention=" & situcps(situec).Fields(CPS_CODE_CONVENTION) & " and prestation='" & texteSql(Trim(codePrestation)) & "' AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "#order by debutvalid desc"
                rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            End If
            If rs_select.EOF = True And rs_select.BOF = True Then
                'recherche soins dentaires CMU/non CMU
                rs_select.Close()
                rs_select = Nothing
                sqlstr = "select * from prixprest" & posteuro & " where specia=" & Val(situcps(situec).Fields(CPS_CODE_SPECIALITE)) & " and (zonetarif = " & zonetarifaire & ") And prestation='" & texteSql(Trim(codePrestation)) & "' AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "#order by debutvalid desc"
                rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            End If
            If rs_select.EOF = True And rs_select.BOF = True Then
                'recherche soins dentaires CMU/non CMU
                rs_select.Close()
                rs_select = Nothing
                sqlstr = "select * from prixprest" & posteuro & " where specia=0 and (zonetarif=" & zonetarifaire & ") and prestation='" & texteSql(Trim(codePrestation)) & "' AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "#order by debutvalid desc"
                rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            End If

        End If

        If rs_select.EOF = True And rs_select.BOF = True Then
            'recherche soins dentaires CMU/non CMU
            rs_select.Close()
            rs_select = Nothing
            sqlstr = "select * from prixprest" & posteuro & " where specia=" & Val(situcps(situec).Fields(CPS_CODE_SPECIALITE)) & " and (zonetarif=" & zonetarifaire & ") and prestation='" & texteSql(Trim(codePrestation)) & "' AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "#order by debutvalid desc"
            rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If

        If rs_select.EOF = True And rs_select.BOF = True Then
            rs_select.Close()
            rs_select = Nothing

            ' The query before this one already found no row for this exact zone and specialty, so
            ' in practice only national zone 0 rows can match here.
            sqlstr = "select * from prixprest" & posteuro & " where specia=" & Val(situcps(situec).Fields(CPS_CODE_SPECIALITE)) & " and (zonetarif=" & zonetarifaire & " Or zonetarif=0) and prestation='" & texteSql(Trim(codePrestation)) & "' AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "#order by debutvalid desc"
            rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If

        If rs_select.EOF = True And rs_select.BOF = True Then
            rs_select.Close()
            rs_select = Nothing

            sqlstr = "select * from prixprest" & posteuro & " where specia=0 and prestation='" & texteSql(Trim(codePrestation)) & "' and (zonetarif=" & zonetarifaire & " Or zonetarif=0) AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "#order by debutvalid desc"
            rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        End If

        ' These steps drop the date window, so a tariff that is expired or not yet valid can be
        ' returned, the newest debutvalid first. They end with the specialty alone and then
        ' specialty 0 alone.
        If pourCreationActe Then
            If rs_select.EOF = True And rs_select.BOF = True Then

                rs_select.Close()
                rs_select = Nothing

                sqlstr = "select * from prixprest" & posteuro & " where specia=" & Val(situcps(situec).Fields(CPS_CODE_SPECIALITE)) & " and zonetarif=" & zonetarifaire & " and convention=" & situcps(situec).Fields(CPS_CODE_CONVENTION) & " and prestation='" & texteSql(Trim(codePrestation)) & "' order by debutvalid desc"
                rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            End If
            If rs_select.EOF = True And rs_select.BOF = True Then
                rs_select.Close()
                rs_select = Nothing
                sqlstr = "select * from prixprest" & posteuro & " where specia=" & Val(situcps(situec).Fields(CPS_CODE_SPECIALITE)) & " and zonetarif=" & zonetarifaire & " and prestation='" & texteSql(Trim(codePrestation)) & "' order by debutvalid desc"
                rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            End If
            If rs_select.EOF = True And rs_select.BOF = True Then
                rs_select.Close()
                rs_select = Nothing
                sqlstr = "select * from prixprest" & posteuro & " where specia=" & Val(situcps(situec).Fields(CPS_CODE_SPECIALITE)) & " and zonetarif= 0  and prestation='" & texteSql(Trim(codePrestation)) & "' order by debutvalid desc"
                rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            End If
            If rs_select.EOF = True And rs_select.BOF = True Then
                rs_select.Close()
                rs_select = Nothing
                ' CInt raises on non-numeric specialty text, where the Val used in the other steps
                ' would give 0.
                sqlstr = "select * from prixprest" & posteuro & " where specia=" & CInt(situcps(situec).Fields(CPS_CODE_SPECIALITE)) & " and prestation='" & texteSql(Trim(codePrestation)) & "' order by debutvalid desc"
                rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            End If
            If rs_select.EOF = True And rs_select.BOF = True Then
                rs_select.Close()
                rs_select = Nothing
                sqlstr = "select * from prixprest" & posteuro & " where specia=0 and prestation='" & texteSql(Trim(codePrestation)) & "' order by debutvalid desc"
                rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            End If
        End If
        Return rs_select
    End Function

    ''' <summary>
    ''' Returns the positive prixconv of the first matching prixprest row, or -1 when there is none.
    ''' Any exception is swallowed and the value reached so far is returned, normally -1.
    ''' </summary>
    Public Function getTarifReference(ByVal acte As String, ByVal dateSaisie As String) As Double
        Dim rs_select As DAO.Recordset
        Dim zonetarifaire As String
        Dim numericZoneTarifaire As Integer
        Dim tarif As Double
        Dim tarifConv As Double
        Dim reqdate As Date
        'par défaut on dénoe le tarif : -1
        tarif = -1
        Try
            zonetarifaire = getZoneTarifaire()
            ' Convert.ToUInt32 throws on signed or fractional text, which lands in the Catch: "97"
            ' gives 97, while "-1" or "1.5" gives -1 as the result.
            If IsNumeric(zonetarifaire) Then
                numericZoneTarifaire = CInt(Convert.ToUInt32(zonetarifaire))
            Else
                Return tarif
            End If
            ' Zone 0 skips the lookup altogether and returns -1.
            If numericZoneTarifaire > 0 Then
                reqdate = Now
                ' A dateSaisie that is empty or not a date falls back to the current date and
                ' time.
                If IsDate(dateSaisie) Then
                    reqdate = CDate(dateSaisie)
                End If
                ' Without pourCreationActe, only the date-bounded steps run. A Nothing result
                ' makes .EOF throw, which the Catch turns into -1.
                rs_select = getRecordsetTarifSecu(reqdate, acte, False)
                If rs_select.EOF = False Then
                    ' A null or zero prixconv leaves tarif at -1.
                    tarifConv = zerorsinull(rs_select.Fields.Item("prixconv"))
                    If tarifConv > 0 Then
                        tarif = tarifConv
                    End If
                End If
                rs_select.Close()
            End If
        Catch ex As Exception
        End Try
        Return tarif
    End Function

    ''' <summary>
    ''' Reads the current record of SP_Rs without moving it. The old price is chosen only when both
    ''' old-price columns are filled, dateSaisie and ANCIEN_PRIX_DATE_FIN are both dates, and the
    ''' entry date is on or before that end date; every other case gives PRIX_ACTE. For acts that
    ''' are not personal, a positive reference tariff for ACTE_EQUIV then replaces whichever price
    ''' was chosen.
    ''' </summary>
    Public Function tarifactuelselondate(ByRef SP_Rs As DAO.Recordset, ByVal dateSaisie As String, actePersonnel As Boolean) As Double
        Dim tarifFinal As Double
        If IsDBNull(SP_Rs.Fields("ANCIEN_PRIX_ACTE").Value) Or IsDBNull(SP_Rs.Fields("ANCIEN_PRIX_DATE_FIN").Value) Then
            tarifFinal = SP_Rs.Fields("PRIX_ACTE").Value
        Else
            If dateSaisie = "" Then
                'pas de renseignement, tarif actuel renvoyé
                tarifFinal = SP_Rs.Fields("PRIX_ACTE").Value
            Else
                If IsDate(dateSaisie) Then
                    If IsDate(SP_Rs.Fields("ANCIEN_PRIX_DATE_FIN").Value) Then
                        ' DateDiff gives the end date minus the entry date in days: an entry on
                        ' the end date gives 0 and takes the old price, while an entry one day
                        ' later gives -1 and takes PRIX_ACTE.
                        If DateDiff(DateInterval.Day, CDate(dateSaisie), CDate(SP_Rs.Fields("ANCIEN_PRIX_DATE_FIN").Value)) >= 0 Then
                            tarifFinal = SP_Rs.Fields("ANCIEN_PRIX_ACTE").Value
                        Else
                            'la date du jour a dépassé la fin de validité du tarif de l'acte d'avant la ponction du mois d'octobre 2016
                            tarifFinal = SP_Rs.Fields("PRIX_ACTE").Value
                        End If
                    Else
                        'incohérence de données entre la date de fin de validité de l'ancien acte et la colonne où l'ancien tarif est renseigné
                        tarifFinal = SP_Rs.Fields("PRIX_ACTE").Value
                    End If
                Else
                    'situation où une date qui l'air invalide a été saisie; on renvoie donc sans erreur le tarif actuel
                    tarifFinal = SP_Rs.Fields("PRIX_ACTE").Value
                End If
            End If
        End If
        If actePersonnel = False Then
            Dim tarifConv As Double
            'on récupére le tarif de l'acte dans la table de tarifs réference
            tarifConv = getTarifReference(SP_Rs.Fields("ACTE_EQUIV").Value, dateSaisie)
            ' getTarifReference gets the same dateSaisie and uses the current date when it is not
            ' a date. Its -1 result leaves the saisie_actes price in place.
            If tarifConv > 0 Then
                tarifFinal = tarifConv
            End If
        End If
        Return tarifFinal
    End Function

    ''' <summary>
    ''' These three wrappers pass their arguments unchanged to mtesttarifs.
    ''' </summary>
    Public Sub testSituations(ByVal nomfichierexport As String, ByVal regimeDebut As String, ByVal regimeFin As String)
        mtesttarifs.testSituations(nomfichierexport, regimeDebut, regimeFin)
    End Sub

    Public Sub testActes()
        mtesttarifs.testActes()
    End Sub

    Public Sub recopieTarifs(ByVal specialiteDebut As String, ByVal specialiteFin As String)
        mtesttarifs.recopieTarifs(specialiteDebut, specialiteFin)
    End Sub


    ''' <summary>
    ''' Each majbase wrapper forwards to majbaseref. The compatibility and 20180401 wrappers fix
    ''' their extra argument to False, and majbase_teleconsultation and majbase_majFR81 call
    ''' routines with different names.
    ''' </summary>
    Public Sub majbase_maj20170501()
        majbaseref.majbase_maj20170501()
    End Sub

    Public Sub majbase_maj20170701()
        majbaseref.majbase_maj20170701()
    End Sub

    Public Sub majbase_majCompatibilitePrestations_1_40_11()
        majbaseref.majbase_majCompatibilitePrestations_1_40_11(False)
    End Sub

    Public Sub majbase_maj20171001()
        majbaseref.majbase_maj20171001()
    End Sub

    Public Sub majbase_maj20171101()
        majbaseref.majbase_maj20171101()
    End Sub

    Public Sub majbase_maj20180101()
        majbaseref.majbase_maj20180101()
    End Sub

    Public Sub majbase_maj20180401()
        majbaseref.majbase_maj20180401(False)
    End Sub

    Public Sub majbase_maj20180601()
        majbaseref.majbase_maj20180601()
    End Sub
    Public Sub majbase_teleconsultation()
        majbaseref.ajout_actes_teleconsultation()
    End Sub

    Public Sub majbase_majFR81()
        majbaseref.majbase_majFR81v2_MTS()
    End Sub

    Public Sub majbase_majprixprest(ByVal prestation As String, ByVal sup As Boolean, ByVal specia As Integer, ByVal zonetarif As Integer, ByVal prixconv As Double, ByVal prixauto As Double, ByVal convention As Integer, ByVal majornuit As Double, ByVal majordjf As Double, ByVal debutvalid As Date, ByVal finvalid As Date, Optional ByVal selectionZoneTarifaire As Boolean = False, Optional ByVal selectionConvention As Boolean = False, Optional ByVal dansIntervalleDate As Boolean = False)
        majbaseref.majbase_majprixprest(prestation, sup, specia, zonetarif, prixconv, prixauto, convention, majornuit, majordjf, debutvalid, finvalid, selectionZoneTarifaire, selectionConvention, dansIntervalleDate)
    End Sub

    ''' <summary>
    ''' Deletes the first prixprest row for the specialty, prestation and zone, and returns False
    ''' when there is none. The zone is padded to three digits and its last two are kept: 97 gives
    ''' "097" and then "97", 5 gives "05" and so matches 5, and 123 gives "23".
    ''' </summary>
    Public Function supprimerTarif(ByVal specialite As Integer, ByVal prestation As String, ByVal zoneTarifaire As Integer) As Boolean
        Dim rstTarifs As DAO.Recordset
        sqlstr = "select * from prixprest" & posteuro & " where specia=" & specialite & " and prestation='" & texteSql(Trim(prestation)) & "' and zonetarif=" & Mid(zoneTarifaire.ToString("000"), 2, 2) & ""
        rstTarifs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rstTarifs.EOF = True And rstTarifs.BOF = True Then
            'déjà supprimé
            rstTarifs.Close()
            Return False
        Else
            ' Delete removes only the current record, so any further duplicates stay in the table.
            rstTarifs.Delete()
            rstTarifs.Close()
            Return True
        End If
    End Function

    Public Sub majbase_majsaisieactes(ByVal acte As String, ByVal sup As Boolean, ByVal acte_saisi As String, ByVal special As String, ByVal acte_equiv As String, ByVal prix_acte As Double, ByVal coef_autorise As Boolean, Optional ByVal debutvalid As Date = Nothing, Optional ByVal justePrix As Boolean = True, Optional ByVal utiliseOptionsAvancees As Boolean = False, Optional ByVal presenceListe As Boolean = False, Optional ByVal complementPrestation As String = "", Optional ByVal qualificatif_depense As String = "", Optional ByVal ancien_prix As String = "")
        majbaseref.majbase_majsaisieactes(acte, sup, acte_saisi, special, acte_equiv, prix_acte, coef_autorise, debutvalid, justePrix, utiliseOptionsAvancees, presenceListe, complementPrestation, qualificatif_depense, ancien_prix)
    End Sub

    ''' <summary>
    ''' Lists every specialty ordered by code. An empty table gives an empty list, not Nothing.
    ''' </summary>
    Public Function getListeSpecialites() As List(Of tSpecialite)
        Dim listeSpecialites As List(Of tSpecialite)
        Dim rstSpecialities As DAO.Recordset
        Dim uneSpecialite As tSpecialite
        listeSpecialites = New List(Of tSpecialite)
        sqlstr = "select * from specialites order by code"
        rstSpecialities = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rstSpecialities.EOF = True And rstSpecialities.BOF = True Then
            rstSpecialities.Close()
            Return listeSpecialites
        Else
            rstSpecialities.MoveFirst()
            Do Until rstSpecialities.EOF
                uneSpecialite = New tSpecialite
                uneSpecialite.code = rstSpecialities.Fields.Item("code").Value
                uneSpecialite.libelle = rstSpecialities.Fields.Item("libelle").Value
                listeSpecialites.Add(uneSpecialite)
                rstSpecialities.MoveNext()
            Loop
            rstSpecialities.Close()
            Return listeSpecialites
        End If
    End Function

    ''' <summary>
    ''' Lists the current practitioner's acts for one FSE date, ordered by ident. Unlike the other
    ''' list builders, it returns Nothing when there are no rows, and CDate raises when dateFse is
    ''' not a date.
    ''' </summary>
    Public Function getListeActesPraticienCourant(ByVal dateFse As String) As List(Of tInfosActe)
        Dim rsActes As DAO.Recordset
        Dim unActe As tInfosActe
        sqlstr = "select * from actes where "
        ' Str puts a leading space before a positive number, and Trim removes it before the number
        ' goes into the SQL.
        sqlstr = sqlstr & "datefse=#" & CDate(dateFse).ToString("MM/dd/yyyy") & "# and " & "idps=" & Trim(Str(identtableprat)) & " order by ident"
        rsActes = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rsActes.BOF = True And rsActes.EOF = True Then
            rsActes.Close()
            Return Nothing
        Else
            Dim listeActes As List(Of tInfosActe)
            listeActes = New List(Of tInfosActe)
            Do While rsActes.EOF = False
                unActe = New tInfosActe
                unActe.noFse = videsinull(rsActes.Fields.Item("nofse"))
                unActe.prestation = videsinull(rsActes.Fields.Item("prestation"))
                unActe.prixActe = zerorsinull(rsActes.Fields.Item("prixacte"))
                ' Under Option Compare Text, "f" also passes and is kept as stored. Any other
                ' value, including null, becomes sigleeuro.
                If videsinull(rsActes.Fields.Item("monnaie")) = "F" Then
                    unActe.monnaie = videsinull(rsActes.Fields.Item("monnaie"))
                Else
                    unActe.monnaie = sigleeuro
                End If
                unActe.dateFse = videsinulldate(rsActes.Fields.Item("Datefse")).ToString("dd/MM/yyyy")
                unActe.coefficient = videsinull(rsActes.Fields.Item("coefficient"))
                unActe.quantite = videsinull(rsActes.Fields.Item("quantite"))
                unActe.diviseur = videsinull(rsActes.Fields.Item("diviseur"))
                unActe.patient = videsinull(rsActes.Fields.Item("patient"))
                listeActes.Add(unActe)
                rsActes.MoveNext()
            Loop
            rsActes.Close()
            Return listeActes
        End If
    End Function

    ''' <summary>
    ''' Builds the WHERE clause from whichever filters are given. For example, "S205" with
    ''' toutesSpecialites and code "X" gives where (specialite='S205' or specialite='ALL') and
    ''' acte_saisi='X'. The parentheses make the code filter apply to both specialty choices. With
    ''' no filter at all, every row is returned, and no match gives an empty list.
    ''' </summary>
    Public Function getListeActesNGAPSpecialite(ByVal specialite As String, ByVal toutesSpecialites As Boolean, ByVal codeActeSaisi As String, ByVal ordonneSpecialite As Boolean) As List(Of tPrixActe)
        Dim rs_select As DAO.Recordset
        Dim listeActes As List(Of tPrixActe)
        Dim unActe As tPrixActe
        listeActes = New List(Of tPrixActe)
        sqlstr = "select distinct * from saisie_actes" & posteuro
        If specialite.Length > 0 Or toutesSpecialites Or codeActeSaisi.Length > 0 Then
            sqlstr = sqlstr & " where "
        End If
        If specialite.Length > 0 Then
            If toutesSpecialites Then
                sqlstr = sqlstr & "("
            End If
            sqlstr = sqlstr & "specialite='" & texteSql(specialite) & "'" 'par exemple 'S205'
        End If
        If toutesSpecialites Then
            If specialite.Length > 0 Then
                sqlstr = sqlstr & " or "
            End If
            sqlstr = sqlstr & "specialite='ALL'"
            If specialite.Length > 0 Then
                sqlstr = sqlstr & ")"
            End If
        End If
        If codeActeSaisi.Length > 0 Then
            If specialite.Length > 0 Or toutesSpecialites Then
                sqlstr = sqlstr & " and "
            End If
            sqlstr = sqlstr & "acte_saisi='" & texteSql(codeActeSaisi) & "'"
        End If
        If ordonneSpecialite Then
            sqlstr = sqlstr & " order by specialite"
        End If
        rs_select = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs_select.EOF = True And rs_select.BOF = True Then
        Else
            Do While rs_select.EOF = False
                unActe = New tPrixActe
                unActe.codeActeSaisi = rs_select.Fields.Item("acte_saisi").Value
                unActe.codeActe = videsinull(rs_select.Fields.Item("acte"))
                ' coef_autorise, pasliste, prix_acte and acte_saisi are read without the null
                ' helpers, so a null in those columns raises a cast error.
                unActe.coef_autorise = rs_select.Fields.Item("coef_autorise").Value
                unActe.pasliste = rs_select.Fields.Item("pasliste").Value
                unActe.acte_equivalent = videsinull(rs_select.Fields.Item("acte_equiv"))
                unActe.prixActe = rs_select.Fields.Item("prix_acte").Value
                unActe.complementPrestation = videsinull(rs_select.Fields.Item("complement_prest"))
                unActe.qualificatifDepense = videsinull(rs_select.Fields.Item("qualif_depense"))
                unActe.ancienPrixActe = videsinull(rs_select.Fields.Item("ancien_prix_acte"))
                unActe.ancienPrixDateFin = videsinull(rs_select.Fields.Item("ANCIEN_PRIX_DATE_FIN"))
                listeActes.Add(unActe)
                rs_select.MoveNext()
            Loop
        End If
        rs_select.Close()
        Return listeActes
    End Function

    ''' <summary>
    ''' These _lib members forward unchanged to the same-named routines without the suffix.
    ''' </summary>
    Public Function groupefonctionnelgeneral_lib(ByRef presta As String) As String
        Return groupefonctionnelgeneral(presta)
    End Function


    Public Function groupefonctionneldetail_lib(ByRef presta As String) As String
        Return groupefonctionneldetail(presta)
    End Function

    Public Function estsoinsdentaires_lib(ByRef presta As String) As Boolean
        Return estsoinsdentaires(presta)
    End Function

    Public Function estforfaitdentaireCMU_lib(ByRef presta As String) As Boolean
        Return estforfaitdentaireCMU(presta)
    End Function

    Public Function typenomenclature_lib(ByRef presta As String) As String
        Return typenomenclature(presta)
    End Function

    Public Function forcagerembamoacteNGAP_lib(indice) As Boolean
        Return forcagerembamoacteNGAP(indice)
    End Function

    Public Sub recopieentente_lib(indice1, indice2)
        recopieentente(indice1, indice2)
    End Sub

    ''' <summary>
    ''' When forcing, the amount must be numeric, not negative and not above the line's paid amount,
    ''' or a message is shown and nothing changes. The check is strictly greater, so an amount equal
    ''' to the amount paid is accepted. Without forcing, partAmo is written back and the forced
    ''' state is cleared.
    ''' </summary>
    Public Sub forcageMontantPresta(ByVal forcageAMO As Boolean, ByVal montant As String, ByVal m_TypePresta As eTypePresta, ByVal numPresta As Integer, ByVal lignePresta As Integer, ByVal partAmo As Double)
        If forcageAMO = True Then
            If IsNumeric(montant) = False Then
                MsgBox("Montant remboursable par l'AMO non numérique")
                Return
            End If
            If Val(montant) < 0 Then
                MsgBox("Montant remboursable par l'AMO invalide")
                Return
            End If
            Select Case m_TypePresta
                Case eTypePresta.ModeNGAP
                    ' The NGAP check reads wprest at lignePresta, but the write goes to prest at
                    ' numPresta, so the caller must pass both indices for the same act.
                    If Val(montant) > facfse.wprest(lignePresta).wmontantpaye Then
                        MsgBox("Le montant remboursable par l'AMO ne peut être supérieur ou égal au montant payé")
                        Return
                    End If
                    facfse.prest(numPresta).rembamo = montant
                    rmp5forcageacteNGAP((numPresta))
                Case eTypePresta.modeccam
                    If Val(montant) > facfse.wprestCCAM(lignePresta).wmontantpaye Then
                        MsgBox("Le montant remboursable par l'AMO ne peut être supérieur ou égal au montant payé")
                        Return
                    End If
                    facfse.wprestCCAM(lignePresta).wrembamoforce = montant
                    facfse.wprestCCAM(lignePresta).wdonneeforcee(4) = True
            End Select
        Else
            ' Undoes the forcing: NGAP lines get partAmo back and the forcing routine is reversed,
            ' while CCAM lines get partAmo and flag 4 cleared.
            Select Case m_TypePresta
                Case eTypePresta.ModeNGAP
                    facfse.prest(numPresta).rembamo = partAmo
                    enleve5forcageacteNGAP((numPresta))
                Case eTypePresta.modeccam
                    facfse.wprestCCAM(lignePresta).wrembamoforce = partAmo
                    facfse.wprestCCAM(lignePresta).wdonneeforcee(4) = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' One saisie_actes row as filled by getListeActesNGAPSpecialite. The old price and its end
    ''' date stay text, empty when null.
    ''' </summary>
    Public Structure tPrixActe
        Public codeActeSaisi As String
        Public codeActe As String
        Public coef_autorise As Boolean
        Public pasliste As Boolean
        Public acte_equivalent As String
        Public prixActe As Double
        Public complementPrestation As String
        Public qualificatifDepense As String
        Public ancienPrixActe As String
        Public ancienPrixDateFin As String
    End Structure

    ''' <summary>
    ''' One row of the specialites table, filled by getListeSpecialites.
    ''' </summary>
    Public Structure tSpecialite
        Public code As Integer
        Public libelle As String
    End Structure

    ''' <summary>
    ''' One row of the actes table as filled by getListeActesPraticienCourant, with dateFse
    ''' formatted dd/MM/yyyy.
    ''' </summary>
    Public Structure tInfosActe
        Public noFse As String
        Public prestation As String
        Public prixActe As Double
        Public monnaie As String
        Public dateFse As String
        Public coefficient As String
        Public quantite As String
        Public diviseur As String
        Public patient As String
    End Structure

    ''' <summary>
    ''' Adds acte to the comma-separated list under actesNGAPModifies in tcecini, unless it is
    ''' already there. An empty list just becomes acte, and any other list gets "," &amp; acte
    ''' appended before it is written back.
    ''' </summary>
    Public Sub majActesModifies(ByVal acte As String)
        Dim lg As Integer
        Dim nouvActesModifies As String = Space(512)
        Dim actesModifies As String
        ' The call returns the number of characters copied into the 512-character buffer, and Left
        ' on that count cuts off the buffer's padding. A stored value longer than the buffer comes
        ' back truncated.
        lg = GetPrivateProfileString("general", "actesNGAPModifies", "", nouvActesModifies, 512, tcecini)
        actesModifies = Trim(Microsoft.VisualBasic.Left(nouvActesModifies, lg))
        If actesModifies.Length > 0 Then
            ' An act already found at the start, in the middle or at the end of the list is not appended again.
            If actesModifies.Contains("," & acte & ",") = True Or Microsoft.VisualBasic.Left(actesModifies, acte.Length + 1) = acte & "," Then
                Return
            Else
                ' Checks for the act at the end of the list. For a list "K,C" and act "C", the
                ' length 3 is above 2 and the suffix ",C" matches, so the method returns. When the
                ' list is no longer than the act plus one, as with "C" and "C", it compares the
                ' act's length of trailing characters instead.
                If actesModifies.Length > acte.Length + 1 Then
                    If actesModifies.Substring(actesModifies.Length - acte.Length - 1, acte.Length + 1) = "," & acte Then
                        Return
                    End If
                Else
                    If actesModifies.Length >= acte.Length Then
                        If actesModifies.Substring(actesModifies.Length - acte.Length, acte.Length) = acte Then
                            Return
                        End If
                    End If
                End If
            End If
            ' Reached only when the act was not found, so the separator is added just before the
            ' new entry.
            actesModifies = actesModifies & ","
        End If
        actesModifies = actesModifies & acte
        lg = WritePrivateProfileString("general", "actesNGAPModifies", actesModifies, tcecini)
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '…' SQL literal: l'acte becomes
    ''' l''acte.
    ''' </summary>
    Private Function texteSql(ByVal texte As String) As String
        Return Replace(texte, "'", "''")
    End Function

End Module
End Namespace
