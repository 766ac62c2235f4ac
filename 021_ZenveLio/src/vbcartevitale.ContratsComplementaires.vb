' Fills the complementary-insurer (AMC) part of the Strfse.facfse.ident.cc record for one
' beneficiary from card data in VITALE, the parameters passed in, and the mutuelles4 convention
' table. It returns early unless voirdroitscomp, estcontratcompACS or contratCMU140 report a
' right. Otherwise it resolves the convention number widentct through recherche_OC and loads the
' matching row into the by-reference wsnapmut. It then either forces the requested contract onto
' the card data, or copies routing, domain, host, STS switch and treatment indicator into the cc
' record and back into the card blocks. Strfse, VITALE, ssvfse, widentct, windcomp and
' utilisationSTS are shared module state, so the steps must run in this order. Option Compare Text
' makes every = test on strings here case-insensitive.
Option Compare Text

Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.fonctionsCommunes
Imports ZenveLio.TPACS
Imports ZenveLio.structures_publiques_tpacs
Imports ZenveLio.structures_publiques_xml
Imports Teleservices.Structures_publiques_services
Imports Teleservices.utilitaires_carte
Imports Teleservices.Vitale_function
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
Partial Module vbcartevitale


	' Function for controlling additional conditions for Complementary Insurance
	Function gererContratsComplementaires(ByRef wsnapmut As DAO.Recordset,
										  ByRef parametresComplementaire As Teleservices.structures_publiques_cartevitale.parametresComplementaireStructure) _
		As Boolean
		' valeur par défaut dans le cas ou le contrat complémentaire est inconnu
		razcontratcomp()
		' razcontratcomp runs first so the cc fields start from their reset values. The AMC number
		' is the only value carried over before any check, so it is kept even on the early exits
		' below.
		Strfse.facfse.ident.cc.numeroAMC = parametresComplementaire.numeroAMC
		Dim topcontratCMU140 As Boolean
		Dim indcmu As Int32
		Dim tpcmu As Int32
		Dim ntiers As String = ""
		Dim n As String = ""
		Dim test_contrat_CMU140 As Boolean

		' Both operands of Or are always evaluated, so estcontratcompACS runs even when
		' voirdroitscomp already returns "O". The flag is true when the card shows complementary
		' rights at the reference date, or when the ACS contract code is non-empty.
		test_contrat_CMU140 = (voirdroitscomp(index_beneficiaire:=parametresComplementaire.index_beneficiaire,
											  dateref:=parametresComplementaire.dateDeReference, en_AME:=Strfse.facfse.ident.en_AME) = "O") _
							  Or (estcontratcompACS(CShort(parametresComplementaire.index_beneficiaire), en_AME:=Strfse.facfse.ident.en_AME) <> "")

		' Only the Boolean result is used here; tpcmu fills both integer slots. The same call is
		' repeated further down with indcmu in the first slot to obtain the CMU indicator.
		topcontratCMU140 = contratCMU140(CShort(parametresComplementaire.index_beneficiaire),
										 tpcmu,
										 tpcmu,
										 n,
										 ntiers,
										 parametresComplementaire.dateDeReference,
										 "")

		' Without any of these rights there is nothing to decide for the complementary part. The
		' function succeeds without touching widentct or the recordset; only the reset and the AMC
		' number above have been applied.
		If Not ((test_contrat_CMU140) Or (topcontratCMU140)) Then
			Return True
		End If
		' These locals are filled through the lookups below; STSidentModule, contratCMU and the
		' origin are handed to every recherche_OC call.
		Dim indicateurDeTraitement As String = ""
		Dim STSidentModule As String = ""
		Dim contratCMU As String = ""
		Dim origine_contexte_conventionnel As String = ""
		Dim cdmodegestion As Int16
		' Mode code: routing "RO" in any case gives 1, and any other non-empty routing gives 2. An
		' empty routing leaves the Int16 default 0, which the later tests treat as neither mode.
		If UCase(parametresComplementaire.routage) = "RO" Then cdmodegestion = 1 Else If parametresComplementaire.routage <> "" Then cdmodegestion = 2
		' For an ACS contract, the TPACS flags for the AMO and AMC parts are determined first,
		' then the contract is positioned with the snapshot and forcing flag, and finally it is
		' determined for the beneficiary.
		If (estcontratcompACS(indbenef:=CShort(parametresComplementaire.index_beneficiaire),
							  en_AME:=Strfse.facfse.ident.en_AME) <> "") Then

			TPACS.determineTPACS(Strfse.facfse.ident.tpAmo_b, Strfse.facfse.ident.tpAmc_b)
			TPACS_positionnecontratCB(contrat:=parametresComplementaire.contrat,
									  routage:=parametresComplementaire.routage,
									  wsnapmut:=wsnapmut,
									  forcageTopM:=parametresComplementaire.forcageTopM)
			determinecontratACS(indbenef:=CShort(parametresComplementaire.index_beneficiaire),
								en_AME:=Strfse.facfse.ident.en_AME)

		End If

		' And does not short-circuit, so contratCMU140 always runs and fills indcmu. The CMU
		' branch itself is only taken when the card contract was not modified on screen.
		If (contratCMU140(parametresComplementaire.index_beneficiaire,
						  indcmu,
						  tpcmu,
						  n,
						  ntiers,
						  parametresComplementaire.dateDeReference,
						  "") _
			 And
			 (Not Teleservices.structures_publiques_cartevitale.cbvcontratmodifie)) Then

			' Indicators 10, 11 and 30 go to the Else branch, which fixes the contract type. Every
			' other indicator marks the sheet as CMU, and 31 first asks for confirmation unless
			' the mode is 1. For example, indcmu 31 with an empty routing (mode 0) shows the
			' prompt, while the same indicator with "RO" sets topcmu directly.
			If (indcmu <> 10) And (indcmu <> 11) And (indcmu <> 30) Then
				' cas particulier CMU en gestion reduite seulement en Pers2017
				If indcmu = 31 And cdmodegestion <> 1 Then
					' The Yes/No answer is stored in ssvfse.repcomplementaireseparee as well as
					' tested. A No clears topcmu and ends the function successfully, skipping the
					' convention lookup entirely.
					ssvfse.repcomplementaireseparee =
						MsgBox("Une attestation CMU du régime obligatoire doit être présentée" + vbCrLf +
							   "Confirmez-vous la présentation de l'attestation CMU ?",
							   vbYesNo,
							   "CMU complémentaire en gestion séparée")
					If ssvfse.repcomplementaireseparee = vbYes Then
						Strfse.facfse.ident.topcmu = True
					Else
						Strfse.facfse.ident.topcmu = False
						gererContratsComplementaires = True
						Exit Function
					End If
				Else
					Strfse.facfse.ident.topcmu = True
				End If
			Else
				' Type "01" set here is protected later: the mutuelles4 typecontrat only
				' overwrites the type when it is not already "01".
				Strfse.facfse.ident.cc.typecontrat = "01"
				' With avecAdr set, the convention is marked as not found (-1) and the function
				' returns at once, so no mutuelles4 row is read for these indicators.
				If Strfse.facfse.ident.avecAdr Then
					widentct = -1
					gererContratsComplementaires = True
					Exit Function
				End If
			End If
		End If

		' For a contract modified on screen outside RO routing, the EDI contract key is built from
		' the typed values; for example, type "AB" and critSec "X" give "1ABX". Otherwise
		' contratCMU stays empty for the first lookup.
		If Teleservices.structures_publiques_cartevitale.cbvcontratmodifie _
		   And (UCase(parametresComplementaire.routage) <> "RO") _
		   And (parametresComplementaire.type <> "") _
		   And (parametresComplementaire.critSec <> "") Then

			contratCMU = "1" + parametresComplementaire.type + parametresComplementaire.critSec

		End If

		' First convention lookup, and the only one that passes horsTP; it yields widentct and
		' possibly the origin. A failure stores -1. Success copies the AMC number into the cc
		' record again.
		If Not recherche_OC(parametresComplementaire.index_beneficiaire,
							parametresComplementaire.dateDeReference,
							RTrim(parametresComplementaire.contrat),
							VITALE.assure.Fields(VITALE_CODE_REGIME),
							VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE),
							VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE),
							parametresComplementaire.routage,
							STSidentModule, contratCMU,
							parametresComplementaire.numeroAMC,
							widentct, cdmodegestion,
							origine_contexte_conventionnel,
							parametresComplementaire.horsTP) _
		   Then widentct = -1 Else Strfse.facfse.ident.cc.numeroAMC = parametresComplementaire.numeroAMC

		' An empty origin is treated as "C", the only origin handled against the local table; any
		' other origin goes to the directory-results loader at the end.
		If origine_contexte_conventionnel = "" Then origine_contexte_conventionnel = "C"

		' Stored before the origin test, so both the table path and the directory path start from
		' this value.
		Strfse.facfse.ident.cc.origineContexteConventionnel = origine_contexte_conventionnel

		If origine_contexte_conventionnel = "C" Then
			' Str puts a leading space before positive numbers, hence the Trim: widentct 57 gives
			' "numero=57", and -1 gives "numero=-1".
			sqlstr = "select * from mutuelles4 where numero=" + Trim(Str(widentct))
			wsnapmut = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
			' si le contrat complémentaire carte n'est pas connu on vérifie si il existe un contrat
			' complémentaire connu en facturation
			ssvfse.convention_trouvee = Not (wsnapmut.EOF And wsnapmut.BOF And parametresComplementaire.contrat <> "")
			If Not ssvfse.convention_trouvee Then
				Dim contratcomptaf As String = parametresComplementaire.contrat
				' fseEnrichie is set from utiliserFseEnrichie only on this path and is passed to
				' the handler; it later decides, with convention_trouvee, whether the full filling
				' or the plain copy path runs.
				ssvfse.fseEnrichie = ssvfse.utiliserFseEnrichie
				' The handler works on a local copy of the contract. A False result is the only
				' failure exit of this function; otherwise the contract parameter takes the copy's
				' value.
				If Not interface_librairie.gerer_contrat_complementaire_convention_non_trouvee(contratcomptaf, ssvfse.fseEnrichie) Then
					gererContratsComplementaires = False
					Exit Function
				End If
				parametresComplementaire.contrat = contratcomptaf
			End If

			Dim tpamc_assure As Boolean = False
			If parametresComplementaire.contrat <> "" Then
				' windcomp indexes the card's complementary blocks valid at date_de_reference_AMO,
				' a module date rather than dateDeReference. A value of 0 means no valid block and
				' skips the card checks below.
				windcomp = inddroitscomp140(indicebenef:=parametresComplementaire.index_beneficiaire,
											dateavoir:=date_de_reference_AMO)
				If windcomp > 0 Then
					If VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbmutuelle > 0 Then
						' The card's STS routing is taken only when the card contract matches the
						' requested one. An empty field 5 is refilled from the convention's
						' aiguillagests column and written back to the card block.
						If parametresComplementaire.contrat = Trim(VITALE.cbenef(parametresComplementaire.index_beneficiaire).mutuelle(windcomp).Fields(VITALE_MUT_IDENT)) Then
							STSidentModule = VITALE.cbenef(parametresComplementaire.index_beneficiaire).mutuelle(windcomp).Fields(5)
							If STSidentModule = "" Then
								STSidentModule = videsinull(wsnapmut("aiguillagests"))
								'*** rechargement de l'aiguillage STS
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).mutuelle(windcomp).Fields(5) = STSidentModule
							End If
						End If
					End If
					If VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbdonneescomp > 0 Then
						' When the card's B2 contract matches, its EDI contract becomes
						' contratCMU. Otherwise, and also when the card has no data blocks,
						' contratCMU is rebuilt from type and critSec under the same non-RO rule
						' used above.
						If parametresComplementaire.contrat = Trim(VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_COMPB2)) Then
							contratCMU = videsinothing(VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_COMPEDI))
						Else
							If UCase(parametresComplementaire.routage) <> "RO" And parametresComplementaire.type <> "" And parametresComplementaire.critSec <> "" Then

								contratCMU = "1" + parametresComplementaire.type + parametresComplementaire.critSec

							End If
						End If
					Else
						If UCase(parametresComplementaire.routage) <> "RO" And parametresComplementaire.type <> "" And parametresComplementaire.critSec <> "" Then

							contratCMU = "1" + parametresComplementaire.type + parametresComplementaire.critSec

						End If
					End If
				End If

				' rechercher les travaux en cours et/ou les datas de facturation
				' concernant ce bénéficiaire (résultats pris en compte dans inddroitscomp140)
				' TOP = 1 => contrat de prise en charge complémentaire connu voir plus bas
				' remarque: si l'on ne trouve pas d'autorisation de TP en cours pour ce bénéficiaire
				'           et ce complémentaire en facture , on tente de le trouver
				'           sur la base du dossier complémentaire

				If Not recherche_OC(parametresComplementaire.index_beneficiaire,
									parametresComplementaire.dateDeReference,
									RTrim(parametresComplementaire.contrat),
									VITALE.assure.Fields(VITALE_CODE_REGIME),
									VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE),
									VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE),
									parametresComplementaire.routage,
									STSidentModule, contratCMU,
									parametresComplementaire.numeroAMC,
									widentct, cdmodegestion,
									origine_contexte_conventionnel) Then
					' Second lookup, now with the card's STS routing and EDI contract. A failure
					' here sets 0 rather than -1, so the later STS block guarded by widentct <> 0
					' is skipped.
					widentct = 0
				Else
					' à la recherche dans mutuelles4 en fonction du N° de contrat ecrit dans les DC de la carte
					wsnapmut.Close()
					' The previous snapshot is closed before the by-reference recordset is
					' replaced, so the caller ends up holding the row for the widentct just found.
					sqlstr = "select * from mutuelles4 where numero=" + Trim(Str(widentct))
					wsnapmut = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

					' An empty result with a contract given warns the user and sets widentct to 0.
					' The OkCancel answer is not read, so Cancel does not stop the process.
					If wsnapmut.EOF And wsnapmut.BOF Then
						If (parametresComplementaire.contrat <> "") Then
							MsgBox("Attention : Le numéro de contrat complémentaire n'est pas connu dans la table des conventions." + vbCrLf + "Pas de tiers payant sur part AMC possible", MsgBoxStyle.OkCancel)
							widentct = 0 ' pas de contrat complémentaire en table des conventions
						End If
					End If
					' Only an existing row fills the cc record. Routing is resolved first, because
					' the RO default for the convention type below reads it.
					If Not (wsnapmut.EOF And wsnapmut.BOF) Then
						Strfse.facfse.ident.cc.origineContexteConventionnel = origine_contexte_conventionnel
						Strfse.facfse.ident.cc.Routage = traiteroutage(wsnapmut,
																	   UCase(parametresComplementaire.routage),
																	   parametresComplementaire.hote,
																	   parametresComplementaire.domaine,
																	   parametresComplementaire.attestationPresentee)

						Strfse.facfse.ident.cc.modegestion = cdmodegestion
						' The table type is left-padded with zeros to two characters, so "1"
						' becomes "01". A "01" set by the CMU branch is never replaced.
						If Strfse.facfse.ident.cc.typecontrat <> "01" Then Strfse.facfse.ident.cc.typecontrat = videsinull(wsnapmut("typecontrat")).PadLeft(2, "0"c)
						' These three columns overwrite the cc values only when non-empty;
						' otherwise the values from earlier steps are kept.
						If videsinull(wsnapmut("typeconvention")) <> "" Then Strfse.facfse.ident.cc.typeconvention = videsinull(wsnapmut("typeconvention"))
						If videsinull(wsnapmut("criteresecondaire")) <> "" Then Strfse.facfse.ident.cc.criteresecondaire = videsinull(wsnapmut("criteresecondaire"))
						If videsinull(wsnapmut("oper")) <> "" Then Strfse.facfse.ident.cc.operateurreglement = videsinull(wsnapmut("oper"))
						' A convention type of exactly two spaces becomes "RO" when the resolved
						' routing is RO; with Option Compare Text, "ro" also matches.
						If Strfse.facfse.ident.cc.typeconvention = "  " Then If Strfse.facfse.ident.cc.Routage = "RO" Then Strfse.facfse.ident.cc.typeconvention = "RO"

						' on écrit les caisse de gestion AMO en compte coordonné, ssi les caisses sont dans les tables, (problemes de modification des bases depuis top ) sinon en retour de carte on le met à jours quand c'est possible (UPDATE)
						If Strfse.facfse.ident.topcmu Then
							' A CMU sheet in mode 1 is flagged as coordinated third-party payment.
							If Strfse.facfse.ident.cc.modegestion = 1 Then
								Strfse.facfse.ident.tpcoordonne = True
							End If
						End If

						' Mode 2 resolves the STS switch. With no card data blocks, or no valid
						' index, the card switch is passed empty and the result also becomes the
						' sheet's STSidentModule. Otherwise the card's first block supplies the
						' switch, and the result is written back to block windcomp.
						If Strfse.facfse.ident.cc.modegestion = 2 Then
							If VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbdonneescomp = 0 Or windcomp = 0 Then
								ret = traiteaiguillagests(lecteur:=3,
														  avecVitale:=Not cbvcontratmodifie,
														  priseCharge:=parametresComplementaire.attestationPresentee,
														  widentct:=widentct,
														  aiguillage:="",
														  aiguillagefourni:=parametresComplementaire.codeSTS,
														  aiguillagefichier:=videsinull(wsnapmut("aiguillageSTS")),
														  tpapier:=zerosinull(wsnapmut("attestationpapier")),
														  codeSTS:=indicateurDeTraitement,
														  wsnapmut:=wsnapmut)
								parametresComplementaire.codeSTS = indicateurDeTraitement
								Strfse.facfse.ident.cc.aiguillage = indicateurDeTraitement
								Strfse.facfse.ident.STSidentModule = indicateurDeTraitement
							Else
								ret = traiteaiguillagests(lecteur:=3,
														  avecVitale:=Not cbvcontratmodifie,
														  priseCharge:=parametresComplementaire.attestationPresentee,
														  widentct:=widentct,
														  aiguillage:=VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(1).Fields(VITALE_COMPL_AIGUILLAGESTS),
														  aiguillagefourni:=parametresComplementaire.codeSTS,
														  aiguillagefichier:=videsinull(wsnapmut("aiguillageSTS")),
														  tpapier:=zerosinull(wsnapmut("attestationpapier")),
														  codeSTS:=indicateurDeTraitement,
														  wsnapmut:=wsnapmut)
								parametresComplementaire.codeSTS = indicateurDeTraitement
								Strfse.facfse.ident.cc.aiguillage = indicateurDeTraitement
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(windcomp).Fields(VITALE_COMPL_AIGUILLAGESTS) = indicateurDeTraitement
							End If

							' Domain and host are resolved from the same row and request values
							' only in mode 2 here; other modes get them in the filling steps
							' further down.
							Strfse.facfse.ident.cc.domaine = traitedomaine(wsnapmut,
																		   parametresComplementaire.routage,
																		   parametresComplementaire.hote,
																		   parametresComplementaire.domaine,
																		   parametresComplementaire.attestationPresentee)

							Strfse.facfse.ident.cc.hote = traitehote(wsnapmut,
																	 parametresComplementaire.routage,
																	 parametresComplementaire.hote,
																	 parametresComplementaire.domaine,
																	 parametresComplementaire.attestationPresentee)
						End If

					End If
				End If
			End If

			' An empty contract at this point, after any change by the handler, clears the
			' beneficiary's complementary card data, but only with a type-2 card read. This
			' happens when no row was found, or when there is no routing and neither validity
			' date.
			If Trim(parametresComplementaire.contrat) = "" Then
				If (wsnapmut.EOF And wsnapmut.BOF) Or
				   (Trim(parametresComplementaire.routage) = "" And Not (Trim(parametresComplementaire.debutValidite) <> "" _
				   Or Trim(parametresComplementaire.finValidite) <> "")) Then
					If VITALE_TYPE_LECTURE = 2 Then
						VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbmutuelle = 0
						VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbdonneescomp = 0
						' New SSVBloc(0) {} creates a one-element array (index 0 only), which goes
						' with counts of zero.
						VITALE.cbenef(parametresComplementaire.index_beneficiaire).mutuelle = New SSVBloc(0) {}
						VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp = New SSVBloc(0) {}
						VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbpermutuelle = 0
						VITALE.cbenef(parametresComplementaire.index_beneficiaire).perdmut = New SSVBloc(0) {}
					End If
				End If
			Else

				' Forcing branch: the card contract at dateDeReference differs from the requested
				' one after RTrim, and the request is not the "M" marker padded with nine spaces.
				If nocontratcomp(parametresComplementaire.index_beneficiaire, parametresComplementaire.dateDeReference, en_AME:=Strfse.facfse.ident.en_AME) <> RTrim(parametresComplementaire.contrat) _
					And
					parametresComplementaire.contrat <> "         M" Then

					' windcomp is recomputed at dateDeReference here, unlike the earlier lookup,
					' which used the AMO date.
					windcomp = inddroitscomp140(indicebenef:=parametresComplementaire.index_beneficiaire,
												dateavoir:=parametresComplementaire.dateDeReference)
					If windcomp > 0 Then
						If VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbmutuelle > 0 Then
							' In mode 2 the card contract is forced and the mutual flagged as
							' cancelled before a new lookup; a failed lookup leaves -1.
							If Strfse.facfse.ident.cc.modegestion = 2 Then
								forcecontratcomp(parametresComplementaire:=parametresComplementaire,
												 dateavoir:=date_de_reference_AMC,
												 compedi:="")
								parametresComplementaire.mutuelleAnnulee = True
								If Not recherche_OC(parametresComplementaire.index_beneficiaire,
													parametresComplementaire.dateDeReference,
													RTrim(parametresComplementaire.contrat),
													VITALE.assure.Fields(VITALE_CODE_REGIME),
													VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE),
													VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE),
													parametresComplementaire.routage,
													STSidentModule, contratCMU,
													parametresComplementaire.numeroAMC,
													widentct, cdmodegestion,
													origine_contexte_conventionnel) Then widentct = -1
							Else
								' In other modes a forced AMO "N" is added unless the previous
								' state already matched the chosen CMU case. For the caisse, other
								' or referenced choices the skip needs cetaitunecmu, and for the
								' outgoing choice it needs cetaitcmusortant; any other choice
								' always adds it.
								If choixcmucaisse Or choixcmuautre Or choixcmureferencee Then
									If Not cetaitunecmu Then ajouteforcageAMO("N")
								ElseIf choixcmusortant Then
									If Not cetaitcmusortant Then
										ajouteforcageAMO("N")
									End If
								Else
									ajouteforcageAMO("N")
								End If

								forcecontratcomp(parametresComplementaire:=parametresComplementaire,
												 dateavoir:=date_de_reference_AMC,
												 compedi:="")
								If Not recherche_OC(parametresComplementaire.index_beneficiaire,
													parametresComplementaire.dateDeReference,
													RTrim(parametresComplementaire.contrat),
													VITALE.assure.Fields(VITALE_CODE_REGIME),
													VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE),
													VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE),
													parametresComplementaire.routage,
													STSidentModule, contratCMU,
													parametresComplementaire.numeroAMC,
													widentct, cdmodegestion,
													origine_contexte_conventionnel) Then widentct = -1
							End If
						ElseIf (VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbdonneescomp > 0) Then
							' With only card data blocks, both mode cases force the contract and
							' look up again. Here the AMO "N" forcing is added after a successful
							' lookup instead of before it.
							If Strfse.facfse.ident.cc.modegestion = 2 Then
								forcecontratcomp(parametresComplementaire:=parametresComplementaire,
												 dateavoir:=date_de_reference_AMC,
												 compedi:="")
								If Not recherche_OC(parametresComplementaire.index_beneficiaire,
													parametresComplementaire.dateDeReference,
													RTrim(parametresComplementaire.contrat),
													VITALE.assure.Fields(VITALE_CODE_REGIME),
													VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE),
													VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE),
													parametresComplementaire.routage,
													STSidentModule, contratCMU,
													parametresComplementaire.numeroAMC,
													widentct, cdmodegestion,
													origine_contexte_conventionnel) Then widentct = -1 Else ajouteforcageAMO("N")
							Else
								forcecontratcomp(parametresComplementaire:=parametresComplementaire,
												 dateavoir:=date_de_reference_AMC,
												 compedi:="")
								If Not recherche_OC(parametresComplementaire.index_beneficiaire,
													parametresComplementaire.dateDeReference,
													RTrim(parametresComplementaire.contrat),
													VITALE.assure.Fields(VITALE_CODE_REGIME),
													VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE),
													VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE),
													parametresComplementaire.routage,
													STSidentModule, contratCMU,
													parametresComplementaire.numeroAMC,
													widentct, cdmodegestion,
													origine_contexte_conventionnel) Then widentct = -1 Else ajouteforcageAMO("N")
							End If

						End If
					Else
						' No valid block at the date: the contract is forced and looked up without
						' any AMO forcing.
						forcecontratcomp(parametresComplementaire:=parametresComplementaire,
										 dateavoir:=date_de_reference_AMC,
										 compedi:="")
						If Not recherche_OC(parametresComplementaire.index_beneficiaire,
											parametresComplementaire.dateDeReference,
											RTrim(parametresComplementaire.contrat),
											VITALE.assure.Fields(VITALE_CODE_REGIME),
											VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE),
											VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE),
											parametresComplementaire.routage,
											STSidentModule, contratCMU,
											parametresComplementaire.numeroAMC,
											widentct, cdmodegestion,
											origine_contexte_conventionnel) Then widentct = -1
					End If

					If parametresComplementaire.contrat <> "         M" Then
						' PATCH FSE17 contrat tiers payant à 0 bien que tiers payant sur AMC
						If (parametresComplementaire.attestationPresentee Or parametresComplementaire.tagDonneesFiches) Then
						Else
							' Unless an attestation was presented or fiche data is tagged, the
							' sheet is marked as having a forced mutual.
							Strfse.facfse.ident.mutuelleforcee = True
						End If

					End If
					' The sheet contract is read back from the card at date_de_reference_AMC after
					' the forcing, rather than copied from the request.
					Strfse.facfse.ident.cc.contrat = nocontratcomp(parametresComplementaire.index_beneficiaire,
																   date_de_reference_AMC,
																   en_AME:=Strfse.facfse.ident.en_AME)
					Strfse.facfse.ident.cc.origineContexteConventionnel = origine_contexte_conventionnel

				Else

					' When the card already carries the requested contract, a convention exists
					' and the mode is 2, the request takes the resolved routing, domain and host,
					' and the contract is forced again with the EDI contract. The "M" marker with
					' a different card contract does nothing here.
					If (nocontratcomp(parametresComplementaire.index_beneficiaire,
									  parametresComplementaire.dateDeReference,
									  en_AME:=Strfse.facfse.ident.en_AME)) = RTrim(parametresComplementaire.contrat) Then
						If VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbdonneescomp > 0 Then
							If Strfse.facfse.ident.cc.modegestion = 2 Then
								If (widentct > 0) Then
									parametresComplementaire.routage = Strfse.facfse.ident.cc.Routage
									parametresComplementaire.domaine = Strfse.facfse.ident.cc.domaine
									parametresComplementaire.hote = Strfse.facfse.ident.cc.hote
									forcecontratcomp(parametresComplementaire:=parametresComplementaire,
													 dateavoir:=date_de_reference_AMC,
													 compedi:=contratCMU)
								End If
							End If
						End If
					End If
				End If


				' utilisationSTS is recomputed only when widentct is non-zero, including -1; with
				' 0 it keeps its previous value. STS stays off when the practitioner setting is
				' off, the snapshot is at EOF, the row disables it with "N", or the card read type
				' is below 2.
				If widentct <> 0 Then
					If (Not PSutilisationSTS) Or (wsnapmut.EOF) Then
						utilisationSTS = False
					Else

						If (videsinull(wsnapmut("activationsts")) = "N") Or (VITALE_TYPE_LECTURE < 2) Then
							utilisationSTS = False
						Else
							'Exemple, lorsque l'on force le contrat complémentaire sur la carte, on est en droit d'utiliser les STS
							utilisationSTS = True
						End If
					End If
				End If

				' Full filling from card and row happens only for a type-2 read, and only when the
				' sheet is not enriched or the convention was found. Otherwise the request values
				' are copied as they are in the last branch.
				If (VITALE_TYPE_LECTURE = 2) _
				   And (Not ssvfse.fseEnrichie Or ssvfse.convention_trouvee) Then

					Strfse.facfse.ident.cc.origineContexteConventionnel = origine_contexte_conventionnel
					' Champs D00 : non accord du droit AMO
					If parametresComplementaire.reponseDevaforableAccordAMO Then
						' Field D00: "D" records an unfavourable AMO answer, and a single space
						' records its absence.
						Strfse.facfse.ident.cc.nonaccordAMO = "D"
					Else
						Strfse.facfse.ident.cc.nonaccordAMO = " "
					End If

					' Justification piece, by priority: the default is "4". It becomes "0" with
					' AMO forcing "N" on a non-CMU sheet, or with tagged fiche data. It becomes
					' "2" whenever an attestation is presented, since that assignment comes last.
					Strfse.facfse.ident.cc.piecejustif = "4" ' abs pec AMO
					If (siforcageAMO("N") And (Not Strfse.facfse.ident.topcmu)) Or parametresComplementaire.tagDonneesFiches Then Strfse.facfse.ident.cc.piecejustif = "0"

					If parametresComplementaire.attestationPresentee Then
						' ajout FSE17
						Strfse.facfse.ident.cc.piecejustif = "2" 'especes avance
					End If

					'par tranparence, on propage le reference de pec si elle existe
					If parametresComplementaire.priseEnCharge Then
						' InputBox returns an empty string on Cancel, so the reference is then
						' blank; otherwise it is stored uppercased.
						Strfse.facfse.ident.cc.referencejustif = UCase(InputBox("Saisissez la référence de prise en charge par l'Assurance complémentaire",
																															 "TransCAM"))
					End If
					' autres champs , contrat non STS
					' si le bénéficiaire a un contrat tiers payant dans la carte
					' et que le complémentaire a un contrat connu ou créé
					If (VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbmutuelle > 0) Then
						' Card holds mutual (coordinated) data: the switch is resolved with no
						' card switch, and STSidentModule only changes when the result is not
						' blank.
						Strfse.facfse.ident.cc.contrat = RTrim(parametresComplementaire.contrat)
						ret = traiteaiguillagests(lecteur:=3,
												  avecVitale:=Not cbvcontratmodifie,
												  priseCharge:=parametresComplementaire.attestationPresentee,
												  widentct:=widentct,
												  aiguillage:="",
												  aiguillagefourni:=parametresComplementaire.codeSTS,
												  aiguillagefichier:=videsinull(wsnapmut("aiguillageSTS")),
												  tpapier:=zerosinull(wsnapmut("attestationpapier")),
												  codeSTS:=indicateurDeTraitement,
												  wsnapmut:=wsnapmut)
						parametresComplementaire.codeSTS = indicateurDeTraitement
						Strfse.facfse.ident.cc.aiguillage = indicateurDeTraitement 'STSident

						If Trim(Strfse.facfse.ident.cc.aiguillage) <> "" Then
							Strfse.facfse.ident.STSidentModule =
								Strfse.facfse.ident.cc.aiguillage
						End If

						' vide au cas ou on vienne de faire une conversion pr comp assureur (en face)
						' complémentaire de gestion séparée
						Strfse.facfse.ident.cc.contratEDI = ""

						Strfse.facfse.ident.cc.domaine = traitedomaine(wsnapmut,
																	   parametresComplementaire.routage,
																	   parametresComplementaire.hote,
																	   parametresComplementaire.domaine,
																	   parametresComplementaire.attestationPresentee)

						Strfse.facfse.ident.cc.hote = traitehote(wsnapmut,
																 parametresComplementaire.routage,
																 parametresComplementaire.hote,
																 parametresComplementaire.domaine,
																 parametresComplementaire.attestationPresentee)

						' Set before traiteindictrt below, which reads it: a modified contract
						' with RO routing and no indicator gets "01".
						If cbvcontratmodifie Then
							If parametresComplementaire.indicateurDeTraitement = "" Then
								If parametresComplementaire.routage = "RO" Then _
									parametresComplementaire.indicateurDeTraitement = "01"
							End If
						End If

						' The indicator is computed only for a known convention (widentct > 0);
						' otherwise cc.indictrt is left as it was.
						If widentct > 0 Then
							Strfse.facfse.ident.cc.indictrt = traiteindictrt(cdmodegestion:=Strfse.facfse.ident.cc.modegestion,
																			 lectureSeule:=Not cbvcontratmodifie,
																			 ind:=parametresComplementaire.index_beneficiaire,
																			 priseCharge:=parametresComplementaire.attestationPresentee,
																			 tagDonneesFiches:=parametresComplementaire.tagDonneesFiches,
																			 prmindictrt:=parametresComplementaire.indicateurDeTraitement,
																			 tpapier:=videsinull(wsnapmut("attestationpapier")))
						End If
						' With avecAdrMutuelle, the AMC number is replaced by the row's
						' Numcontrat.
						If Strfse.facfse.ident.avecAdrMutuelle Then _
							Strfse.facfse.ident.cc.numeroAMC = videsinull(wsnapmut("Numcontrat"))
						Strfse.facfse.ident.cc.noadherent = parametresComplementaire.noAdherent

						Strfse.facfse.ident.cc.Routage = traiteroutage(wsnapmut,
																	   parametresComplementaire.routage,
																	   parametresComplementaire.hote,
																	   parametresComplementaire.domaine,
																	   parametresComplementaire.attestationPresentee)

						Strfse.facfse.ident.cc.service = "" : Strfse.facfse.ident.cc.typeservice = ""

						' The block is looked up at the AMO date minus one year. If one is found,
						' the card mutual record takes the contract and indicator, and the mode is
						' set to 1.
						windcomp = inddroitscomp140(indicebenef:=parametresComplementaire.index_beneficiaire,
													dateavoir:=DateAdd(DateInterval.Year, (-1), date_de_reference_AMO))

						If windcomp > 0 Then
							VITALE.cbenef(parametresComplementaire.index_beneficiaire).mutuelle(windcomp).Fields(VITALE_MUT_IDENT) =
								RTrim(parametresComplementaire.contrat)
							VITALE.cbenef(parametresComplementaire.index_beneficiaire).mutuelle(windcomp).Fields(VITALE_MUT_INDICTRT) =
								parametresComplementaire.indicateurDeTraitement
							Strfse.facfse.ident.cc.modegestion = 1
						End If

					ElseIf (VITALE.cbenef(parametresComplementaire.index_beneficiaire).nbdonneescomp > 0) Then

						' Card holds only data blocks. This path runs only with a known
						' convention, and it reads the STS switch, EDI contract, services and
						' service type from the card's first block.
						If widentct > 0 Then
							' Champs A00 : origine du contexte conventionnel 
							Strfse.facfse.ident.cc.origineContexteConventionnel = origine_contexte_conventionnel
							Strfse.facfse.ident.cc.contrat = RTrim(parametresComplementaire.contrat)
							' le contrat est connu et donc gestion TP possible
							ret = traiteaiguillagests(lecteur:=3,
													  avecVitale:=Not cbvcontratmodifie,
													  priseCharge:=parametresComplementaire.attestationPresentee,
													  widentct:=widentct,
													  aiguillage:=VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(1).Fields(VITALE_COMPL_AIGUILLAGESTS),
													  aiguillagefourni:=parametresComplementaire.codeSTS,
													  aiguillagefichier:=videsinull(wsnapmut("aiguillageSTS")),
													  tpapier:=zerosinull(wsnapmut("attestationpapier")),
													  codeSTS:=indicateurDeTraitement,
													  wsnapmut:=wsnapmut)
							parametresComplementaire.codeSTS = indicateurDeTraitement
							Strfse.facfse.ident.cc.domaine = traitedomaine(wsnapmut,
																		   parametresComplementaire.routage,
																		   parametresComplementaire.hote,
																		   parametresComplementaire.domaine,
																		   parametresComplementaire.attestationPresentee)

							Strfse.facfse.ident.cc.hote = traitehote(wsnapmut,
																	 parametresComplementaire.routage,
																	 parametresComplementaire.hote,
																	 parametresComplementaire.domaine,
																	 parametresComplementaire.attestationPresentee)
							Strfse.facfse.ident.cc.aiguillage = parametresComplementaire.codeSTS
							Strfse.facfse.ident.cc.contratEDI =
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(1).Fields(
									VITALE_COMPL_COMPEDI)
							' traiteindictrt receives the mode set by the earlier steps, before
							' the mode is reset from the routing just below.
							Strfse.facfse.ident.cc.indictrt = traiteindictrt(cdmodegestion:=Strfse.facfse.ident.cc.modegestion,
																			 lectureSeule:=Not cbvcontratmodifie,
																			 ind:=parametresComplementaire.index_beneficiaire,
																			 priseCharge:=parametresComplementaire.attestationPresentee,
																			 tagDonneesFiches:=parametresComplementaire.tagDonneesFiches,
																			 prmindictrt:=parametresComplementaire.indicateurDeTraitement,
																			 tpapier:=videsinull(wsnapmut("attestationpapier")))
							Strfse.facfse.ident.cc.noadherent = parametresComplementaire.noAdherent
							Strfse.facfse.ident.cc.Routage = traiteroutage(wsnapmut,
																		   parametresComplementaire.routage,
																		   parametresComplementaire.hote,
																		   parametresComplementaire.domaine,
																		   parametresComplementaire.attestationPresentee)
							Strfse.facfse.ident.cc.service =
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(1).Fields(
									VITALE_COMPL_SERVICESSTS)
							Strfse.facfse.ident.cc.typeservice =
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(1).Fields(
									VITALE_COMPL_TYPSERVSTS)
							Strfse.facfse.ident.cc.identifiantassureAMC = UCase(parametresComplementaire.noAssureAMC)

							'Le contrat STS n'est connu que au niveau AMO => AMO-Gestion séparée
							' En routage régime obligatoire, la gestion est en coordonné pas séparée
							If UCase(Strfse.facfse.ident.cc.Routage) = "RO" Then
								' The mode follows the routing that traiteroutage resolved above:
								' RO gives 1 and anything else gives 2. The routing call must stay
								' before this test because the test reads cc.Routage.
								Strfse.facfse.ident.cc.modegestion = 1
							Else
								Strfse.facfse.ident.cc.modegestion = 2
							End If

							'Les données STS sont dans les données C-comp
							'Les données de la mutuelle sont dans les données VITALE_MUT

							If Strfse.facfse.ident.cc.modegestion = 2 Then
								' gestion séparée
								windcomp = inddroitscomp140(indicebenef:=parametresComplementaire.index_beneficiaire,
															dateavoir:=DateAdd(DateInterval.Year, (-1), date_de_reference_AMC))
							Else
								' gestion coordonnée
								windcomp = inddroitscomp140(indicebenef:=parametresComplementaire.index_beneficiaire,
															dateavoir:=DateAdd(DateInterval.Year, (-1), date_de_reference_AMO))
							End If

							' Mode 2 searched the blocks at the AMC date minus one year, and mode
							' 1 at the AMO date minus one year. A found block takes the contract,
							' member, routing, domain, indicator and host from the request. The
							' STS check then repeats the earlier rule, with widentct 0 also
							' turning STS off.
							If (windcomp > 0) Then
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(windcomp).Fields(
									VITALE_COMPL_COMPB2) =
									parametresComplementaire.contrat
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(windcomp).Fields(
									VITALE_COMPL_ADHERENT) =
									parametresComplementaire.noAdherent
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(windcomp).Fields(
									VITALE_COMPL_ROUTAGE) =
									parametresComplementaire.routage
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(windcomp).Fields(
									VITALE_COMPL_DOMAINE) =
									parametresComplementaire.domaine
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(windcomp).Fields(
									VITALE_COMPL_INDICTRT) =
									parametresComplementaire.indicateurDeTraitement
								VITALE.cbenef(parametresComplementaire.index_beneficiaire).donneescomp(windcomp).Fields(
									VITALE_COMPL_IDENTHOTE) =
									parametresComplementaire.hote

								'Patch incompatibilité gestion coordonnée
								If (Not PSutilisationSTS) Or (wsnapmut.EOF) Or (widentct = 0) _
									Then
									utilisationSTS = False
								Else

									If (videsinull(wsnapmut("activationsts")) = "N") Or (VITALE_TYPE_LECTURE < 2) _
										Then
										utilisationSTS = False
									Else
										utilisationSTS = True
									End If
								End If
							End If
						End If
					End If
				Else
					' Fallback copy: contract, origin and routing go straight from the request
					' into the cc record, without table-based resolution.
					Strfse.facfse.ident.cc.contrat = RTrim(parametresComplementaire.contrat)
					Strfse.facfse.ident.cc.origineContexteConventionnel = origine_contexte_conventionnel
					Strfse.facfse.ident.cc.Routage = parametresComplementaire.routage
					If (ssvfse.fseEnrichie) Then
						' En mode enrichi, l'ajout de contrat complémentaire dans la bdd est suivie d'un calcul de
						' la part AMC par l'assurance complémentaire pour intégrer les données STS
						' Pour cela, plusieurs champs doivent être passés comme paramètre
						Strfse.facfse.ident.cc.domaine = parametresComplementaire.domaine
						Strfse.facfse.ident.cc.hote = parametresComplementaire.hote
						Strfse.facfse.ident.cc.aiguillage = parametresComplementaire.codeSTS
						Strfse.facfse.ident.cc.contratEDI = ""
						If UCase(Strfse.facfse.ident.cc.Routage) = "RO" Then
							Strfse.facfse.ident.cc.modegestion = 1
						Else
							Strfse.facfse.ident.cc.modegestion = 2
						End If
					Else
						' Non-enriched sheets are always treated as mode 1, with no switch and no
						' EDI contract; domain and host are still resolved through the snapshot.
						Strfse.facfse.ident.cc.modegestion = 1
						Strfse.facfse.ident.cc.aiguillage = ""
						Strfse.facfse.ident.cc.contratEDI = ""
						Strfse.facfse.ident.cc.domaine = traitedomaine(wsnapmut,
																	   parametresComplementaire.routage,
																	   parametresComplementaire.hote,
																	   parametresComplementaire.domaine,
																	   parametresComplementaire.attestationPresentee)

						Strfse.facfse.ident.cc.hote = traitehote(wsnapmut,
																 parametresComplementaire.routage,
																 parametresComplementaire.hote,
																 parametresComplementaire.domaine,
																 parametresComplementaire.attestationPresentee)
					End If

					' Indicator, member number and insured id come straight from the request here,
					' with no traiteindictrt call, and the service fields are cleared.
					Strfse.facfse.ident.cc.indictrt = parametresComplementaire.indicateurDeTraitement
					Strfse.facfse.ident.cc.noadherent = parametresComplementaire.noAdherent
					Strfse.facfse.ident.cc.identifiantassureAMC = UCase(parametresComplementaire.noAssureAMC)
					Strfse.facfse.ident.cc.service = "" : Strfse.facfse.ident.cc.typeservice = ""
				End If

			End If
		Else
			' Non-"C" origins skip the convention table and take their values from directory
			' results, using the routing mode computed at the start.
			chargerParametresComplementairesDeResultatsAnnuaire(cdmodegestion,
																Strfse.facfse.ident.en_AME,
																parametresComplementaire)
		End If
		' Every path that reaches here succeeds; only a refusal from the not-found handler returns
		' False.
		Return True
	End Function

End Module
End Namespace
