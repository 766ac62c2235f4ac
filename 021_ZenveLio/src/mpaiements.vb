' Converts amounts between francs and euros and writes a billed FSE into the database. enregactes
' stores its acts in the actes table. enregpaiement stores one paiements row per payment slot in
' ereglement, plus optional rows owed to "CPAM" and "COMP". Both routines reuse the module-level
' recordset dnr, opening, filling and reassigning it, so they must not run interleaved. The FSE
' number comes from Strfse.facfse.ident.nofse at ssvfse.indicefse, and the practitioner and
' patient identifiers come from Teleservices globals, so all of these must be set before either
' routine is called.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace ZenveLio
Module mpaiements
    ''' <summary>
    ''' Shared recordset reused by enregactes and enregpaiement; each query reassigns it, so a
    ''' recordset opened by one routine does not survive a call to the other.
    ''' </summary>
    Public dnr As DAO.Recordset
	Public bqmed As DAO.Recordset
	'Remplacement les différents taux par un taux unique
	Public Const tauxeuro As Double = 6.55957
	
	''' <summary>
	''' One payment set for an FSE. enregpaiement reads slots 1 to nbpai of pai, so that loop never
	''' writes slot 0, and an nbpai above 10 would index past the array.
	''' </summary>
	Public Structure reglements
		Dim nbpai As Short 'Nb de paiements
		Dim mttpamo As Single 'Montant pris en charge AMO
		Dim mttpcomp As Single 'CMU-C ou Complémentaire
		Dim mttpcomp2 As Single 'Complémentaire 2
		<VBFixedArray(10)> Dim pai() As enrpaiement 'Nature des paiements
		''' <summary>
		''' Must be called before pai is used, because the VBFixedArray attribute does not allocate
		''' the array; ReDim pai(10) gives 11 slots, indexes 0 to 10.
		''' </summary>
		Public Sub Initialize()
			ReDim pai(10)
		End Sub
	End Structure
	
	
	''' <summary>
	''' One payment line. When typetp is 0, enregpaiement takes the mode from modereg and the bank
	''' from codbanq; otherwise it writes no bank and derives the mode from typetp.
	''' </summary>
	Public Structure enrpaiement
		Dim typetp As Integer 'Type de tiers payant : 0=payeur 1=IOA 2=CANCAL 3=CMU-AMC 4=Etrangers 5=CMU-C
		Dim modereg As Integer 'Mode de réglement
		Dim codbanq As String 'Code de la banque du cheque
		Dim montantpaye As Single ' Montant du paiement
		Dim payeur As String 'Nom du payeur
		Dim monnaie As String
		Dim hp As Short
		Dim datenc As String
	End Structure
	
	''' <summary>
	''' Turns a payment-currency amount into the tariff currency. It returns the amount unchanged
	''' when both codes match, converts francs to euros when the tariff code is 1, and converts
	''' euros to francs for any other tariff code.
	''' </summary>
	Function conversiondevisetarif(ByRef montant As Double) As Double
		
		If Teleservices.declare32.devisetarif = Teleservices.declare32.devisepaiement Then
			conversiondevisetarif = montant
		ElseIf Teleservices.declare32.devisetarif = 1 Then 
			conversiondevisetarif = franceuro(montant)
        Else
			conversiondevisetarif = eurofranc(montant)
		End If
		
	End Function
	
	''' <summary>
	''' Reverse of conversiondevisetarif. The amount is unchanged when both codes match, goes francs
	''' to euros when the tariff code is 0, and goes euros to francs otherwise; for example, tariff
	''' 0 and payment 1 with 100 sends 100 to franceuro.
	''' </summary>
	Function conversiondevisepaiement(ByRef montant As Double) As Double
		
		If Teleservices.declare32.devisetarif = Teleservices.declare32.devisepaiement Then
			conversiondevisepaiement = montant
		ElseIf Teleservices.declare32.devisetarif = 0 Then 
			conversiondevisepaiement = franceuro(montant)
        Else
			conversiondevisepaiement = eurofranc(montant)
		End If
		
	End Function
	
	''' <summary>
	''' CDbl parses the text with the current culture's decimal separator and throws on non-numeric
	''' text. The parsed value is converted from francs to euros.
	''' </summary>
	Function convfranceurotext(ByRef entree As String) As Double
		
		Dim parametre As Double
		
		parametre = CDbl(entree)
		convfranceurotext = franceuro(parametre)
		
	End Function
	
	
	''' <summary>
	''' Example: 10 euros gives 10 × 6.55957 = 65.5957 before the final arrondi1; both the input and
	''' the product go through arrondi1.
	''' </summary>
	Function eurofranc(ByRef entree As Double) As Double
		Dim sortie As Double
		
		sortie = arrondi1(entree) * tauxeuro
		eurofranc = arrondi1(sortie)
		
	End Function
	
	''' <summary>
	''' Example: 100 francs gives 100 / 6.55957 ≈ 15.2449 before the final arrondi1.
	''' </summary>
	Function franceuro(ByRef entree As Double) As Double
		Dim sortie As Double
		
		sortie = arrondi1(entree) / tauxeuro
		franceuro = arrondi1(sortie)
		
	End Function
	
	
	''' <summary>
	''' Writes one actes row per non-empty prestation of the current FSE, but only when no row with
	''' that FSE number exists yet. Otherwise it shows a message and writes nothing, so a second
	''' call does not duplicate the acts.
	''' </summary>
	Public Sub enregactes(ByVal nom_prenom_patient As String)
		
		Dim i, j As Short
		
		' Str puts a leading space before a positive number, which Trim removes. The same dynaset
		' that finds existing acts then receives the new rows.
		majcsv.sqlstr = "select * from actes where nofse=" & VB.Trim(Str(Strfse.facfse.ident.nofse(ssvfse.indicefse))) & " order by nofse"
		dnr = bdd.OpenRecordset(majcsv.sqlstr, CType(DAO.RecordsetTypeEnum.dbOpenDynaset, Object), CType(Teleservices.structures_publiques_generales.dbOptions, Object))
		
		If dnr.EOF And dnr.BOF Then
			For i = 0 To MAX_LIGNES 'Pour toutes les fiches de saisie
				' Entry lines are read from index 0 upward; the first empty prestasaisie ends the
				' outer loop, so lines after a gap are ignored.
				If Strfse.saisiefse(i).prestasaisie = "" Then Exit For 'Si l'acte est vide, alors plus d'actes dans cette fiche de saisie
				For j = 0 To MAX_LIGNES 'Pour tous les flags d'actes de la fiche de saisie
					' prestfac(j) is an index into facfse.prest. Every j up to MAX_LIGNES is
					' checked, and references to an empty presta are skipped rather than ending
					' the loop.
					If Strfse.facfse.prest(Strfse.saisiefse(i).prestfac(j)).presta_Renamed <> "" Then
						dnr.AddNew()
						dnr.Fields("nofse").Value = Strfse.facfse.ident.nofse(ssvfse.indicefse)
						dnr.Fields("DateFSE").Value = CDate(Strfse.saisiefse(i).datesaisie)
						dnr.Fields("IdPS").Value = Teleservices.structures_publiques_cps.identtableprat
						dnr.Fields("idpatient").Value = Teleservices.Vitale_declaration.identpatient
						dnr.Fields("prixacte").Value = Strfse.facfse.prest(Strfse.saisiefse(i).prestfac(j)).montantpaye
						dnr.Fields("monnaie").Value = IIf(Teleservices.declare32.devisetarif = 0, "F", "E")
						
						dnr.Fields("coefficient").Value = Strfse.facfse.prest(Strfse.saisiefse(i).prestfac(j)).coefficient
						dnr.Fields("quantite").Value = Strfse.facfse.prest(Strfse.saisiefse(i).prestfac(j)).quantite
						dnr.Fields("diviseur").Value = Strfse.facfse.prest(Strfse.saisiefse(i).prestfac(j)).diviseur
						
						dnr.Fields("Prestation").Value = Strfse.facfse.prest(Strfse.saisiefse(i).prestfac(j)).presta_Renamed
						dnr.Fields("patient").Value = nom_prenom_patient
						
						' Each row is saved before the next AddNew, so an error later in the loop
						' (for example CDate on an invalid datesaisie) leaves the earlier rows in
						' the table.
						dnr.Update(1, False)
					End If
				Next 
			Next 
		Else 
			MsgBox("Pente de l'acte")
		End If
		' Reached whether rows were added or the message was shown, so both paths close dnr.
		dnr.Close()
	End Sub
	
	
	
	
	''' <summary>
	''' Returns 0 after writing every row, and -1 when the max query is empty or no free identifier
	''' is found; rows written before a failure stay in paiements. Identifiers are allocated from
	''' the current maximum, so each new row first checks that its identpaiement is unused.
	''' </summary>
	Public Function enregpaiement(ByVal tpAMO As Boolean, ByVal tpAMC As Boolean, ByVal dateFds As String, ByVal nom_prenom_patient As String) As Integer
		
		Dim i As Short
		Dim cpamax As Short
		Dim cptr As Short
		Dim maxid As Integer
		
		enregpaiement = 0
		
		' cptr is never reset, so collisions are counted across the payment loop and both insurer
		' rows together: collisions one to four retry, and the fifth in the whole call aborts it.
		cptr = 0
		If (tpAMO) Then i = i + 1
		If (tpAMC) Then i = i + 1
		
		majcsv.sqlstr = "select max (identpaiement) as [maxpai] from paiements"
		dnr = bdd.OpenRecordset(majcsv.sqlstr, CType(DAO.RecordsetTypeEnum.dbOpenDynaset, Object), CType(Teleservices.structures_publiques_generales.dbOptions, Object))
		
		If dnr.EOF And dnr.BOF Then
			MsgBox("Enregistrement des paiements impossible ")
			Return -1
		Else 
			' maxid starts from the highest existing identifier as returned by zerosinull.
			' PAI_INDP then walks slots 1 to nbpai, and the loop is skipped when nbpai is 0.
			maxid = Teleservices.fonctionsCommunes.zerosinull(dnr.Fields("maxpai"))
			cpamax = ereglement.nbpai
			PAI_INDP = 1
			
			Do While PAI_INDP <= cpamax
				
				maxid = maxid + 1
' Retry point: the previous recordset is closed and the candidate identifier is looked up, and an
' empty result means it is free. Example: with a maximum of 41 the code tries 42, and if 42 exists
' it tries 43.
suite:
				dnr.Close()
				majcsv.sqlstr = "select * from paiements where identpaiement=" & VB.Trim(Str(maxid)) : majcsv.sqlstr = majcsv.sqlstr & ""
				dnr = bdd.OpenRecordset(majcsv.sqlstr, CType(DAO.RecordsetTypeEnum.dbOpenDynaset, Object), CType(Teleservices.structures_publiques_generales.dbOptions, Object))
				
				If dnr.EOF And dnr.BOF Then
				Else
					cptr = cptr + 1
					If cptr < 5 Then
						maxid = maxid + 1
						GoTo suite
					End If
					MsgBox("Enregistrement des paiements impossible ")
					dnr.Close()
					dnr = Nothing
					enregpaiement = -1
                    Exit Function
                End If
					
					dnr.AddNew()
					dnr.Fields("nofse").Value = Strfse.facfse.ident.nofse(ssvfse.indicefse)
					dnr.Fields("montantpaye").Value = ereglement.pai(PAI_INDP).montantpaye
					dnr.Fields("montantdu").Value = ereglement.pai(PAI_INDP).montantpaye
					dnr.Fields("montanttotal").Value = Strfse.facfse.ident.mttotal
					
					dnr.Fields("novisite").Value = Strfse.facfse.ident.nofse(ssvfse.indicefse)
					dnr.Fields("patient").Value = nom_prenom_patient
					
					' Payer names longer than 50 characters are cut to their first 50. An empty
					' payer falls back to the payer of the last slot, pai(nbpai), and if that is
					' empty too the field is left unset.
					If ereglement.pai(PAI_INDP).payeur <> "" Then
						If Len(ereglement.pai(PAI_INDP).payeur) <= 50 Then
							dnr.Fields("payeur").Value = ereglement.pai(PAI_INDP).payeur
						Else 
							dnr.Fields("payeur").Value = Left(ereglement.pai(PAI_INDP).payeur, 50)
						End If
					Else 
						If ereglement.pai(ereglement.nbpai).payeur <> "" Then
							If Len(ereglement.pai(ereglement.nbpai).payeur) <= 50 Then
								dnr.Fields("payeur").Value = ereglement.pai(ereglement.nbpai).payeur
							Else 
								dnr.Fields("payeur").Value = Left(ereglement.pai(ereglement.nbpai).payeur, 50)
							End If
						End If
					End If
					
					' Any non-zero hp writes "1".
					dnr.Fields("hp").Value = IIf(ereglement.pai(PAI_INDP).hp <> 0, "1", "0")
					
					dnr.Fields("identps").Value = Teleservices.structures_publiques_cps.identtableprat
					dnr.Fields("identpatient").Value = Teleservices.Vitale_declaration.identpatient
					
					dnr.Fields("devise").Value = ereglement.pai(PAI_INDP).monnaie
					
					dnr.Fields("datefds").Value = dateFds
					dnr.Fields("datepaiement").Value = dateFds
					dnr.Fields("datevisite").Value = dateFds
					dnr.Fields("remisenbanque").Value = ""
					
					' Third-party slots get no bank. Codes 1 and 5 give "DIF", 2 and 3 give
					' "CPAM", and 4 gives "AMG", all with mode "9"; a non-zero typetp outside 1 to
					' 5 leaves modereglement and typetierspayant unset.
					If ereglement.pai(PAI_INDP).typetp <> 0 Then
						dnr.Fields("banquepayeur").Value = ""
						Select Case ereglement.pai(PAI_INDP).typetp
							Case 1
								dnr.Fields("modereglement").Value = "9"
                                dnr.Fields("typetierspayant").Value = "DIF"
							Case 2
								dnr.Fields("modereglement").Value = "9"
								dnr.Fields("typetierspayant").Value = "CPAM"
							Case 3
								dnr.Fields("modereglement").Value = "9"
								dnr.Fields("typetierspayant").Value = "CPAM"
							Case 4
								dnr.Fields("modereglement").Value = "9"
								dnr.Fields("typetierspayant").Value = "AMG"
							Case 5
								dnr.Fields("modereglement").Value = "9"
                                dnr.Fields("typetierspayant").Value = "DIF"
                        End Select
					Else 
						dnr.Fields("typetierspayant").Value = ""
						' modereg indexes listeIdentifiantsReglements, and looked-up values of 10
						' or more are stored as 0 instead.
						If listeIdentifiantsReglements(ereglement.pai(PAI_INDP).modereg) < 10 Then
							dnr.Fields("modereglement").Value = listeIdentifiantsReglements(ereglement.pai(PAI_INDP).modereg)
						Else 
							dnr.Fields("modereglement").Value = 0
						End If
						' No bank code is stored for modereg 0 or 3; every other mode stores
						' codbanq trimmed.
						If ereglement.pai(PAI_INDP).modereg = 0 Then
							dnr.Fields("banquepayeur").Value = ""
						Else 
							If ereglement.pai(PAI_INDP).modereg = 3 Then
								dnr.Fields("banquepayeur").Value = ""
							Else 
								dnr.Fields("banquepayeur").Value = Trim(ereglement.pai(PAI_INDP).codbanq)
							End If
						End If
					End If
					
					' maxid is the identifier the lookup just proved free; the next slot starts
					' its search at maxid + 1.
					dnr.Fields("identpaiement").Value = maxid
					
					dnr.Update(1, False)
                PAI_INDP += 1
            Loop
				
				' When tpAMO is set and montantr1910 is non-zero, a further row records that
				' amount as owed to "CPAM" with nothing paid yet. Its identifier search continues
				' after the last one used and shares the same cptr count.
				If tpAMO And montantr1910 <> 0 Then 'CPAM
				
				    maxid = maxid + 1
suiteamo:
				    dnr.Close()
				    majcsv.sqlstr = "select * from paiements where identpaiement=" & VB.Trim(Str(maxid)) : majcsv.sqlstr = majcsv.sqlstr & ""
				    dnr = bdd.OpenRecordset(majcsv.sqlstr, CType(DAO.RecordsetTypeEnum.dbOpenDynaset, Object), CType(Teleservices.structures_publiques_generales.dbOptions, Object))
				
				    If dnr.EOF And dnr.BOF Then
				    Else
					    cptr = cptr + 1
					    If cptr < 5 Then
						    maxid = maxid + 1
						    GoTo suiteamo
					    Else
						    MsgBox("Enregistrement des paiements TPAMO impossible ")
						    dnr.Close()
						    dnr = Nothing
						    enregpaiement = -1
						    Exit Function
					    End If
				    End If
				
				    dnr.AddNew()
				    dnr.Fields("nofse").Value = Strfse.facfse.ident.nofse(ssvfse.indicefse)
				    dnr.Fields("montantpaye").Value = 0
				    dnr.Fields("montantdu").Value = montantr1910
				    dnr.Fields("montanttotal").Value = Strfse.facfse.ident.mttotal
				
				    dnr.Fields("novisite").Value = Strfse.facfse.ident.nofse(ssvfse.indicefse)
				    dnr.Fields("patient").Value = nom_prenom_patient

                dnr.Fields("hp").Value = ""

                dnr.Fields("identps").Value = Teleservices.structures_publiques_cps.identtableprat
                dnr.Fields("identpatient").Value = Teleservices.Vitale_declaration.identpatient
                dnr.Fields("datefds").Value = dateFds
                dnr.Fields("datepaiement").Value = dateFds
                dnr.Fields("datevisite").Value = dateFds
                dnr.Fields("remisenbanque").Value = ""
				    
				    dnr.Fields("modereglement").Value = "9"
				    dnr.Fields("typetierspayant").Value = "CPAM"
				    dnr.Fields("payeur").Value = "CPAM"
				    ' Currency here follows devisetarif ("F" for 0, "E" otherwise), while the
				    ' payment rows above copy each slot's monnaie.
				    If Teleservices.declare32.devisetarif = 0 Then
					    dnr.Fields("devise").Value = "F"
				    Else
					    dnr.Fields("devise").Value = "E"
				    End If
				    dnr.Fields("identpaiement").Value = maxid
				
				    dnr.Update(1, False)
				
			End If 'CPAM
				
				' Same pattern for montantc1910 under tpAMC, written with payer and third-party
				' type "COMP" and again sharing cptr.
				If tpAMC And montantc1910 <> 0 Then 'CPAMC
				
				    maxid = maxid + 1
suiteamc:
				    dnr.Close()
				    majcsv.sqlstr = "select * from paiements where identpaiement=" & VB.Trim(Str(maxid)) : majcsv.sqlstr = majcsv.sqlstr & ""
				    dnr = bdd.OpenRecordset(majcsv.sqlstr, CType(DAO.RecordsetTypeEnum.dbOpenDynaset, Object), CType(Teleservices.structures_publiques_generales.dbOptions, Object))
				
				    If dnr.EOF And dnr.BOF Then
				    Else
					    cptr = cptr + 1
					    If cptr < 5 Then
						    maxid = maxid + 1
						    GoTo suiteamc
					    Else
						    MsgBox("Enregistrement des paiements TPAMO impossible ")
						    dnr.Close()
						    enregpaiement = -1
                            Exit Function
                    End If
				    End If
				
				    dnr.AddNew()
				    dnr.Fields("nofse").Value = Strfse.facfse.ident.nofse(ssvfse.indicefse)
				    dnr.Fields("montantpaye").Value = 0
				    dnr.Fields("montantdu").Value = montantc1910
				    dnr.Fields("montanttotal").Value = Strfse.facfse.ident.mttotal
				
				    dnr.Fields("novisite").Value = Strfse.facfse.ident.nofse(ssvfse.indicefse)
				    dnr.Fields("patient").Value = nom_prenom_patient

                dnr.Fields("hp").Value = ""

                dnr.Fields("identps").Value = Teleservices.structures_publiques_cps.identtableprat
                dnr.Fields("identpatient").Value = Teleservices.Vitale_declaration.identpatient
                dnr.Fields("datefds").Value = dateFds
                dnr.Fields("datepaiement").Value = dateFds
                dnr.Fields("datevisite").Value = dateFds
                dnr.Fields("remisenbanque").Value = ""

                dnr.Fields("modereglement").Value = "9"
                dnr.Fields("typetierspayant").Value = "COMP"
                dnr.Fields("payeur").Value = "COMP"

                    If Teleservices.declare32.devisetarif = 0 Then
					    dnr.Fields("devise").Value = "F"
				    Else
					    dnr.Fields("devise").Value = "E"
				    End If
				
				    dnr.Fields("identpaiement").Value = maxid
				
				    dnr.Update(1, False)
				
			End If 'CMU-C
			End If
		
	End Function

End Module
End Namespace
