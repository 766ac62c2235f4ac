' Runs pre-save checks and helpers for an FSE invoice held in the shared facfse, VITALE, situcps
' and prescont state. debutcontrolechampfse walks through consistency rules in a fixed order. Most
' of them show a confirmation box, and a Cancel stops the whole check; some steps also change the
' invoice itself. The controleok* and controle* functions answer -1 or 0 from the prestadiv table,
' the calendar or the prescont record. The generators append one derived automatic prestation to
' the line chosen by saisiefse(ind1).prestfac(ind2), and the gestionAccident lookups read one flag
' for a regime, caisse and centre. Option Compare Text makes every string comparison here
' case-insensitive, so "o" matches "O".
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Teleservices
Namespace ZenveLio
Partial Public Module ssvfse

	' *****************************************************************************
	' SSVFSE Service Métier pour FSE
	' *****************************************************************************
    '************
    'Déclarations
    '************
    '-> declaration de différentes variables ou fonctions communes accessibl"s
    '   dans différents formulaires
    'declaration de différentes variables ou fonctions communes
    'accessibl"s dans différents formulaires

	Public Function debutcontrolechampfse(ByRef annule As Boolean) As Boolean
		' retopt holds both the answers from the boxes and the code returned by controleparcours.
		Dim retopt As Short
		Dim Message As Object
		Dim Buttons As Object
		Dim datedujour As Date
		Dim madate As String
		' Both outputs start False. The result turns True as soon as any rule fires, even when the
		' user then clicks OK. annule turns True only on Cancel, which also ends the function, so
		' later rules are never checked.
		debutcontrolechampfse = False
		annule = False

		' Only the exact regime/caisse/centre triple "08"/"835"/"0300" reaches this box, and only
		' when the invoice is not already SMG with SMGfse "O".
		If VITALE.assure.Fields(VITALE_CODE_REGIME) = "08" Then
			If VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "835" Then
				If VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "0300" Then
					'POUR TOUT LES MIGRANTS DE LA COTE D IVOIRE DE LA CAISSE DE DAKAR est en tiers payant le patient doit aller dans le service social
					If facfse.ident.en_SMG = True And facfse.ident.SMGfse = "O" Then
                        'Le 06/02/2019
					Else
						Message = "Le patient entre dans le cadre des soins médicaux gratuits" & vbCrLf & "Vous ne pouvez le désactiver dans la facture"
						Buttons = MsgBoxStyle.OkCancel
						retopt = msgboxe(Message, Buttons)
						debutcontrolechampfse = True
						If retopt = MsgBoxResult.Cancel Then
							annule = True
							Exit Function
						End If
					End If
				End If
			End If
		End If
		' Three SMG rules apply. Complementary third-party payment is warned against, the
		' justification code is forced to 1, and the SMG total is compared with the AMO share.
		If facfse.ident.en_SMG = True Then
			If facfse.ident.tpAmc_b = True Then
				debutcontrolechampfse = True
				' In this block the text is held in Buttons and the style in Message; the call
				' still passes the text first, like the other blocks.
				Buttons = "Pas de tiers payant complémentaire pour des soins médicaux gratuits"
				Message = MsgBoxStyle.OkCancel
				retopt = msgboxe(Buttons, Message)
				If retopt = MsgBoxResult.Cancel Then
					annule = True
					Exit Function
				End If
			End If
			' This correction is made silently: no box is shown and the result is not set to True.
			If facfse.ident.code_piece_justificative <> 1 Then
				facfse.ident.code_piece_justificative = 1
			End If
			' A zero or negative mttotsmg skips the comparison. For example, mttotsmg 20 against
			' montamosmg 25 shows the warning, while mttotsmg 0 shows nothing.
			If facfse.ident.mttotsmg > 0 Then
				If facfse.ident.mttotsmg < mSMG.montamosmg Then
					debutcontrolechampfse = True
					Message = "Montant PEC SMG invalide (inférieure à la prise en charge AMO)"
					Buttons = MsgBoxStyle.OkCancel
					retopt = msgboxe(Message, Buttons)
					If retopt = MsgBoxResult.Cancel Then
						annule = True
						Exit Function
					End If
				End If
			End If
		End If
		' When moderemplacement is 1, desynchronised mode triggers a warning.
		If moderemplacement = 1 Then
			If facfse.ident.mode_desynchro = True Then
				debutcontrolechampfse = True
				Buttons = "Mode désynchronisé impossible en situation de remplacement"
				Message = MsgBoxStyle.OkCancel
				retopt = msgboxe(Buttons, Message)
				If retopt = MsgBoxResult.Cancel Then
					annule = True
					Exit Function
				End If
			End If
		End If


		' psconcerneparcours and panelParcoursVisible must agree. Either mismatch shows a box
		' asking the user to change TransCAM.ini.
		If Not psconcerneparcours Then
			If facfse.ident.panelParcoursVisible = True Then
				debutcontrolechampfse = True
				Message = "Votre Spécialité ne doit pas gérer le parcours coordonné de soins" & vbCrLf & "Désactivez son affichage dans TransCAM.ini"
				Buttons = MsgBoxStyle.OkCancel
				retopt = msgboxe(Message, Buttons)
				If retopt = MsgBoxResult.Cancel Then
					annule = True
					Exit Function
				End If
			End If
		Else
			If facfse.ident.panelParcoursVisible = False Then
				debutcontrolechampfse = True
				Buttons = "Votre Spécialité doit gérer le parcours coordonné de soins" & vbCrLf & "Activez son affichage dans TransCAM.ini"
				Message = MsgBoxStyle.OkCancel
				retopt = msgboxe(Buttons, Message)
				If retopt = MsgBoxResult.Cancel Then
					annule = True
					Exit Function
				End If
			End If
		End If

		'contrôle executé si le parcours est concerné par la facture fse
		retopt = controleparcours
		' controleparcours returning -1 is treated like a Cancel (result and annule set, immediate
		' exit). -2 only sets the result, and any other value lets the checks go on.
		If retopt = -1 Then
			debutcontrolechampfse = True
			annule = True
			Exit Function
		ElseIf retopt = -2 Then
			debutcontrolechampfse = True
		End If

        'Le 06/02/2019
		If (CPSPRESENTE And (situcps(situec).Fields(19) <> "1")) And (facfse.ident.mode_desynchro = False) Then
			debutcontrolechampfse = True
			Message = "Carte CPS ne permettant pas la signature de facture." & vbCrLf & "Vous ne pouvez enregistrer sauf en mode désynchronisé"
			Buttons = MsgBoxStyle.OkCancel
			retopt = msgboxe(Message, Buttons)
			If retopt = MsgBoxResult.Cancel Then
				annule = True
				Exit Function
			End If
		End If

        'Le 06/02/2019
		madate = ""

		'***************controle si le medecin envoie la facture sans codification vitale sur medecin*****************

		If facfse.ident.tpAmo_b = True And facfse.ident.SMGfse <> "O" Then

			' The rights question below is asked only while AMO third-party payment is on, SMGfse
			' is not "O", referencehorsdroitsAMO reports True for this date, and the case is a
			' migrant or ADR one.
			datedujour = getDateLectureVitale(madate)

			'Le 27/04/2020
			If vbcartevitale.referencehorsdroitsAMO(datedujour, vitale_presente, -1) = True Then
				'***************** Annulation du tiers payant   *********************************
				'Modif 06/06/2014 : Ajour pour séjour hospitalier
                If ((facfse.ident.autreSituationDeMigrant = True) Or (facfse.ident.avecAdr = True)) Then
                    ' questionTPAMOFINDROITS is shared between calls. After Yes it becomes 1,
                    ' which suppresses the question later. After No it becomes 2, and the question
                    ' is not asked again only because tpAmo_b is then False and the outer test
                    ' fails.
                    If questionTPAMOFINDROITS = 0 Or questionTPAMOFINDROITS = 2 Then 'Non abandonné, on tente de miser à jour si la date de fin de droits courant est dépasés

                        If facfse.ident.avecAdr = True Then
                            ' The ADR box offers OK/Cancel, so OK means giving up AMO third-party
                            ' payment. The other two boxes offer Yes/No/Cancel. These boxes call
                            ' MsgBox directly rather than msgboxe.
                            retopt = MsgBox("La date de fin des droits retournée par ADR est dépassée ou la date de prescription est antérieure à la date de début des droits retournés par ADR" & vbCrLf & vbCrLf & "Vous devez soit abandonner le Tiers Payant sur la part Assurance Maladie Obligatoire, soit changer de support en relisant la carte vitale" & vbCrLf & vbCrLf & "Voulez-vous abandonner le tiers payant sur la part Assurance Maladie Obligatoire ?", MsgBoxStyle.OkCancel)
                        Else
                            ' An empty prescription date selects the wording that mentions only
                            ' the end of rights.
                            If facfse.ident.datpres = "" Then
                                retopt = MsgBox("La date de fin des droits de la Carte Vitale est dépassée, la carte doit être mise à jour" & vbCrLf & vbCrLf & "Voulez-vous quand même pratiquer le tiers payant sur la part Assurance Maladie Obligatoire ? (Un forcage sera ajouté à la facture)", MsgBoxStyle.YesNoCancel)
                            Else
                                retopt = MsgBox("La date de fin des droits de la Carte Vitale est dépassée" & vbCrLf & "ou la date de prescription est antérieure à la date de début des droits de la Carte Vitale" & vbCrLf & "la carte doit être mise à jour" & vbCrLf & "Voulez-vous quand même pratiquer le tiers payant sur la part Assurance Maladie Obligatoire ?", MsgBoxStyle.YesNoCancel)
                            End If
                        End If

                        ' Cancel aborts. Yes keeps third-party payment, adds a forcing through
                        ' ajouteforcageAMO("Y") and leaves the result unchanged. No, or OK in the
                        ' ADR case, clears tpAmo_b.
                        If retopt = MsgBoxResult.Cancel Then
                            debutcontrolechampfse = True
                            annule = True
                            Exit Function
                        ElseIf retopt = MsgBoxResult.Yes Then 'Mise à jour
                            questionTPAMOFINDROITS = 1
                            Call ajouteforcageAMO("Y")
                        ElseIf retopt = MsgBoxResult.No Or ((facfse.ident.avecAdr = True) And (retopt = MsgBoxResult.OK)) Then
                            'NON ou si avec ADR le retour de la question est forcément OK
                            debutcontrolechampfse = True
                            questionTPAMOFINDROITS = 2
                            facfse.ident.tpAmo_b = False
                        End If

                    Else

                    End If

                End If
            End If
		End If

		' A card read with VITALE_TYPE_LECTURE 2 whose beneficiary benec has zero rights periods
		' is flagged, unless the invoice is desynchronised.
		If vitale_presente = True And VITALE_TYPE_LECTURE = 2 And VITALE.cbenef(benec).nbpercc = 0 And facfse.ident.mode_desynchro = False Then
			debutcontrolechampfse = True
			Buttons = "Carte VITALE invalide pour une feuille de soins (aucune période de droits)." & Chr(10) & Chr(13) & "Relisez la carte VITALE"
			Message = MsgBoxStyle.OkCancel
			retopt = msgboxe(Buttons, Message)
			If retopt = MsgBoxResult.Cancel Then
				annule = True
				Exit Function
			End If
		End If

		' Last rule: in degraded mode, justification code 4 without ADR is flagged. Cancel sets
		' annule without Exit Function, which has the same effect because nothing follows.
		If facfse.ident.mode_degrade = True Then
			If facfse.ident.code_piece_justificative = 4 And facfse.ident.avecAdr = False Then
				debutcontrolechampfse = True
				Message = "Pièce justificative Carte VITALE invalide en mode dégradé. Indiquez attestation ou autre ou changez de mode de sécurisation"
				Buttons = MsgBoxStyle.OkCancel
				retopt = msgboxe(Message, Buttons)
				If retopt = MsgBoxResult.Cancel Then
					annule = True
				Else

				End If
			Else

			End If
		Else

		End If

	End Function

    '30/03/2018
    Public Function utiliserFseEnrichie() As Boolean
        Dim cheminini As String
        cheminini = ""
        Dim infosupp As String
        infosupp = ""
        Dim codeoct As Integer

        ' With situec 0 or below there is no current situation to read from, so the answer is
        ' False.
        If situec <= 0 Then
            Return False
        End If

        ' retrieveConnectionIniInfos fills cheminini and infosupp from fields 8 and 9 of the
        ' current situation. These two then locate the integer keys, which read as 0 when absent.
        Call SMTPUtil.retrieveConnectionIniInfos(cheminini, infosupp, situcps(situec).Fields(8), situcps(situec).Fields(9))
        codeoct = GetPrivateProfileint(cheminini, "useOct", 0, infosupp)

        ' True needs both useOct = 1 and useFseEnrichie = 1. Any other value, or a missing key,
        ' gives False.
        If codeoct = 1 Then
            Dim iuseFSEEnrichie = GetPrivateProfileint(cheminini, "useFseEnrichie", 0, infosupp)
            If iuseFSEEnrichie = 1 Then
                Return True
            End If
        End If
        Return False
    End Function

    '30/03/2018
    Public Function utiliserFichierUnique() As Boolean
        Dim cheminini As String
        cheminini = ""
        Dim infosupp As String
        infosupp = ""
        Dim codeoct As Integer

        ' The guard and the ini lookup are the same as in utiliserFseEnrichie; only the second key
        ' differs.
        If situec <= 0 Then
            Return False
        End If

        Call SMTPUtil.retrieveConnectionIniInfos(cheminini, infosupp, situcps(situec).Fields(8), situcps(situec).Fields(9))
        codeoct = GetPrivateProfileint(cheminini, "useOct", 0, infosupp)

        ' True needs useOct = 1 and octType = 1.
        If codeoct = 1 Then
            Dim iutiliserOCT = GetPrivateProfileint(cheminini, "octType", 0, infosupp)
            If iutiliserOCT = 1 Then
                Return True
            End If
        End If
        Return False
    End Function


    '09/05/2014
    'Alimentation de prestaagenerer()

    Public Sub generePrestaPriseEnChargeMontantRestant(ByVal ind1 As Short, ByVal ind2 As Short, ByVal typepresta As typeprestaagenererenum)

        'prestaagenerer
        Dim pourcentageDDT As Single
        Dim bound As Short
        Dim complementaireils As Single
        Dim montantSansminoration As Single
        Dim mutliplicateur As Single
        ' 0.5 is the factor that caps the generated amount at half of the (possibly multiplied)
        ' reimbursement base.
        pourcentageDDT = 0.5
        ' UBound needs prestaauto to be allocated already. The new entry goes at index bound + 1.
        bound = UBound(facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto)
        complementaireils = 0
        montantSansminoration = 0
        mutliplicateur = 1
        ' Only the ddt type raises the base by half; every other type uses the base as it is.
        If typepresta = typeprestaagenererenum.ddt Then
            mutliplicateur = 1.5
        End If
        ' Example for ddt: baseremb 20 and montantpaye 40 give a raised base of 30. The excess is
        ' 40 - arrondi1(30) = 10 and the cap is 30 × 0.5 = 15, so 10 is generated. If the payment
        ' is at or below the raised base, nothing is appended.
        If facfse.prest(saisiefse(ind1).prestfac(ind2)).montantpaye > facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb * mutliplicateur Then
            complementaireils = facfse.prest(saisiefse(ind1).prestfac(ind2)).montantpaye - arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb * mutliplicateur)
            montantSansminoration = facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb * mutliplicateur * pourcentageDDT
            ' ReDim Preserve grows the array by one and keeps the existing automatic prestations.
            ReDim Preserve facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound + 1)
            bound = bound + 1
            facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).typepresta = typepresta
            ' Both montantfacture and baseremb receive the smaller of the excess and the cap.
            If complementaireils > montantSansminoration Then
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).montantfacture = montantSansminoration
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).baseremb = montantSansminoration
            Else
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).montantfacture = complementaireils
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).baseremb = complementaireils
            End If
        End If
    End Sub

    '29/10/2014
    'Génére une prestation automatique ATD

    Public Sub atgenereprestaatd(ByVal ind1 As Short, ByVal ind2 As Short)

        'prestaagenerer
        Dim pourcentagedeFacturation As Single
        Dim bound As Short
        Dim complementaireils As Single
        Dim montantSansminoration As Single

        pourcentagedeFacturation = 0.5

        bound = UBound(facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto)
        complementaireils = 0
        montantSansminoration = 0

        ' Same scheme with no multiplier, typed atd. Example: baseremb 30 and montantpaye 50 give
        ' an excess of 20 and a cap of 15, so 15 is generated.
        If facfse.prest(saisiefse(ind1).prestfac(ind2)).montantpaye > facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb Then
            complementaireils = facfse.prest(saisiefse(ind1).prestfac(ind2)).montantpaye - arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb)
            montantSansminoration = facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb * pourcentagedeFacturation
            ReDim Preserve facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound + 1)
            bound = bound + 1
            facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).typepresta = typeprestaagenererenum.atd
            If complementaireils > montantSansminoration Then
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).montantfacture = montantSansminoration
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).baseremb = montantSansminoration
            Else
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).montantfacture = complementaireils
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).baseremb = complementaireils
            End If
        End If

    End Sub


    '20/05/2014 allignement des tarifs atd-atl sur ccam 23/05/2013
    Public Sub atMiseAJourATL(ByVal ind1 As Short, ByVal ind2 As Short)

    End Sub

    '20/05/2014 allignement des tarifs atd-atl sur ccam 23/05/2013
    'Génère une prestation automatique ATL
    Public Sub atgenereprestaatl(ByVal ind1 As Short, ByVal ind2 As Short)

        'prestaagenerer
        Dim pourcentagedeFacturation As Single
        Dim pourcentagedeFacturationcalcul As Single
        Dim bound As Short
        Dim complementaireils As Single
        Dim montantSansminoration As Single

        pourcentagedeFacturation = 0.5
        pourcentagedeFacturationcalcul = 0.5

        bound = UBound(facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto)
        complementaireils = 0
        montantSansminoration = 0


        ' Unlike the ATD version, the excess here is taken from the unrounded base, and only
        ' pourcentagedeFacturationcalcul enters the cap. Example: base 30 and paid 40 give an
        ' excess of 10 and a cap of 15, so 10.
        If facfse.prest(saisiefse(ind1).prestfac(ind2)).montantpaye > facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb Then
            complementaireils = facfse.prest(saisiefse(ind1).prestfac(ind2)).montantpaye - facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb
            montantSansminoration = facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb * pourcentagedeFacturationcalcul
            ReDim Preserve facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound + 1)
            bound = bound + 1
            facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).typepresta = typeprestaagenererenum.atl
            If complementaireils > montantSansminoration Then
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).montantfacture = montantSansminoration
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).baseremb = montantSansminoration
            Else
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).montantfacture = complementaireils
                facfse.prest(saisiefse(ind1).prestfac(ind2)).prestaauto(bound).baseremb = complementaireils
            End If
        End If

    End Sub

    Public Function controleoknouf(ByRef opresta As Object, ByRef ocomp As Object) As Short

		' The code is trimmed and its single quotes doubled so it stays inside the SQL string
		' literal. sqlstr and snapcont are module-level and are overwritten on each call.
		sqlstr = "select * from prestadiv where codeprestation='" & Replace(Trim(CStr(opresta)), "'", "''") & "'"
		snapcont = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
		' EOF and BOF both True means no matching row; an unknown code answers 0.
		If snapcont.EOF And snapcont.BOF Then
			controleoknouf = 0
			Exit Function
		End If
		snapcont.MoveFirst()
		' -1 is returned only when the first matching row has majnuit "O"; every other value, or
		' no row, gives 0.
		If videsinull(snapcont.Fields("majnuit")) = "O" Then
			controleoknouf = -1
			Exit Function
		End If
		controleoknouf = 0
		Exit Function
	End Function

	Public Function controleokdeplacement(ByRef opresta As String, ByRef coef As Single, ByRef Specialite As String) As Short
		sqlstr = "select * from prestadiv where codeprestation='" & Replace(Trim(opresta), "'", "''") & "'"
		snapcont = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

		' An unknown code answers 0.
		If snapcont.EOF And snapcont.BOF Then
			controleokdeplacement = 0
			Exit Function
		End If
		snapcont.MoveFirst()
		' Any inddepl other than "N" answers -1. With "N", the only -1 is prestation "C" for
		' specialty "21" at coefficient 0.9, 2 or 2.5.
		If videsinull(snapcont.Fields("inddepl")) = "N" Then
			' coef is compared for exact equality as a Single, so 0.9F must match the stored value
			' bit for bit.
			If opresta = "C" And Specialite = "21" And (coef = 0.9F Or coef = 2 Or coef = 2.5) Then
				controleokdeplacement = -1
				Exit Function
			Else
				controleokdeplacement = 0
				Exit Function
			End If
		Else
			controleokdeplacement = -1
			Exit Function
		End If
	End Function
	'01/04/2014

	Public Function controleokferie(ByRef opresta As Object, ByRef datef As Date, ByRef speciaf As Object) As Short
		Dim j As Short
        ' Public holidays come first and always answer -1 whatever the specialty.
        If isferie(datef) Then
			controleokferie = -1
			Exit Function
		End If
		' With vbSunday as the first day, Weekday gives 1 for Sunday and 7 for Saturday.
		j = Weekday(datef, vbSunday)
		If j = 1 Then 'Dimanche
			controleokferie = -1
			Exit Function
		End If
		If j = 7 Then 'Samedi
            ' On a Saturday, specialties 19, 36 and 29 answer 0 and all others -1. For example,
            ' specialty 21 on a Saturday gives -1, while any weekday that is not a holiday gives
            ' 0.
            If (speciaf = 19) Or (speciaf = 36) Or (speciaf = 29) Then
                'samedi pour stomato ou uros
                controleokferie = 0
				Exit Function
			Else
				controleokferie = -1
				Exit Function
			End If
		End If
		controleokferie = 0
		Exit Function
	End Function


	'10/10/2006
	Public Function controlequalifdepprest(ByVal nomPresta As String, ByVal nomQualif As String) As Object

		controlequalifdepprest = 0
		' The check applies only to the prestation currently loaded in prescont; any other
		' prestation answers 0.
		If nomPresta <> prescont.presta_Renamed Then
			Exit Function
		End If
		' Each qualifier letter needs its matching prescont flag, and "L" needs SMGfse "O".
		' Letters not listed answer 0.
		Select Case nomQualif
			Case "G"
				If prescont.actegratuit = False Then
					controlequalifdepprest = -1
				End If
			Case "D", "B"
				If prescont.entente = False Then
					controlequalifdepprest = -1
				End If
			Case "E", "C"
				If prescont.exigence = False Then
					controlequalifdepprest = -1
				End If
			Case "N"
				If prescont.nonremb = False Then
					controlequalifdepprest = -1
				End If
			Case "F"
				If prescont.deplanp = False Then
					controlequalifdepprest = -1
				End If
			Case "L"
				If facfse.ident.SMGfse <> "O" Then
					controlequalifdepprest = -1
				End If
		End Select
	End Function


	Public Function controlecomplementprest(ByRef indice1 As Object, ByRef indice2 As Object) As Short

		' -1 only when the line's prestation is the one in prescont, its trimmed complement is
		' "N", and prescont does not allow majnuit.
		If facfse.prest(saisiefse(indice1).prestfac(indice2)).presta_Renamed = prescont.presta_Renamed Then
			If Trim(facfse.prest(saisiefse(indice1).prestfac(indice2)).complementp) = "N" Then
				If prescont.majnuit = False Then
					controlecomplementprest = -1
					Exit Function
				End If
			End If
		End If

		controlecomplementprest = 0
	End Function

    Public Function regimecouvertAT(ByRef regime As Object) As Integer

        ' A non-numeric regime answers 0 without querying.
        If Not IsNumeric(regime) Then
            regimecouvertAT = 0
            Exit Function
        End If

        Dim descRegime As DAO.Recordset
        ' Only the regime-wide row (caisse 0 and centre 0) is read; its risqueat is returned, and
        ' no row gives 0.
        descRegime = bdd.OpenRecordset("select * from gestionAccident where regime=" & Trim(Str(regime)) & " and caisse=0 and centre=0", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If Not descRegime.EOF Then
            regimecouvertAT = descRegime.Fields("risqueat").Value
        Else
            regimecouvertAT = 0
        End If
        descRegime.Close()
        descRegime = Nothing
    End Function

    Public Function autoriseFSEAT(ByVal regime As String, ByVal caisse As String, ByVal centre As String, codeGestion As String) As Integer
        ' Non-numeric parts are replaced by "0", which narrows that part of the query to the
        ' generic rows.
        If Not IsNumeric(regime) Then
            regime = "0"
        End If
        If Not IsNumeric(caisse) Then
            caisse = "0"
        End If
        If Not IsNumeric(centre) Then
            centre = "0"
        End If

        Dim descRegime As DAO.Recordset
        ' Rows match either generically (0) or on the exact caisse or centre. The descending sort
        ' puts the most specific row first, and only that first row is read: a row for caisse 123
        ' is used before one for caisse 0.
        descRegime = bdd.OpenRecordset("select * from gestionAccident where regime=" & Trim(Str(regime)) & " and (caisse=0 or caisse=" & Trim(Str(caisse)) & ") " & " and (centre=0 or centre=" & Trim(Str(centre)) & ") order by caisse desc, centre desc", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If Not descRegime.EOF Then
            ' Regime 1 with codeGestion "23" or "29" answers 0 whatever the table holds.
            If Trim(Str(regime)) = 1 And (codeGestion = "23" Or codeGestion = "29") Then
                autoriseFSEAT = 0
            Else
                autoriseFSEAT = descRegime.Fields("fseAT").Value
            End If
        Else
            autoriseFSEAT = 0
        End If
        descRegime.Close()
        descRegime = Nothing
    End Function

    Public Function refusFSEAVP(ByRef regime As Object, ByRef caisse As Object, ByRef centre As Object) As Integer
        Dim rs As DAO.Recordset

        refusFSEAVP = 0
        ' Same matching as autoriseFSEAT, but sorted ascending. The loop keeps the value of the
        ' last row, which is again the most specific match. No row gives 0.
        rs = bdd.OpenRecordset("select * from gestionAccident where regime=" & Trim(Str(regime)) & " and (caisse=0 or caisse=" & Trim(Str(caisse)) & ") " & " and (centre=0 or centre=" & Trim(Str(centre)) & ") order by caisse, centre", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rs.EOF = False Then
            Do Until rs.EOF
                refusFSEAVP = rs.Fields("refusFSEAVP").Value
                rs.MoveNext()
            Loop
        End If
        rs.Close()
        rs = Nothing


    End Function

    Public Function autoriseFSEATPSoins(ByRef regime As Object, ByRef caisse As Object, ByRef centre As Object) As Integer
        Dim rs As DAO.Recordset

        autoriseFSEATPSoins = 0
        ' Same last-row-wins lookup as refusFSEAVP, returning fseatps.
        rs = bdd.OpenRecordset("select * from gestionAccident where regime=" & Trim(Str(regime)) & " and (caisse=0 or caisse=" & Trim(Str(caisse)) & ") " & " and (centre=0 or centre=" & Trim(Str(centre)) & ") order by caisse, centre", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rs.EOF = False Then
            Do Until rs.EOF
                autoriseFSEATPSoins = rs.Fields("fseatps").Value
                rs.MoveNext()
            Loop
        End If
        rs.Close()
        rs = Nothing


    End Function

    Public Function autoriseFSEATregimeencarte(ByRef regime As String, ByRef caisse As String, ByRef centre As String) As Integer
        Dim rs As DAO.Recordset

        autoriseFSEATregimeencarte = 0
        ' Same last-row-wins lookup, returning fseatic.
        rs = bdd.OpenRecordset("select * from gestionAccident where regime=" & Trim(Str(regime)) & " and (caisse=0 or caisse=" & Trim(Str(caisse)) & ") " & " and (centre=0 or centre=" & Trim(Str(centre)) & ") order by caisse, centre", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If rs.EOF = False Then
            Do Until rs.EOF
                autoriseFSEATregimeencarte = rs.Fields("fseatic").Value
                rs.MoveNext()
            Loop
        End If
        rs.Close()
        rs = Nothing


    End Function

End Module
End Namespace
