' Converts prescription dosage ("posologie") data between a separator-delimited string, a database
' row and e-prescription request objects. DecompPosologie parses the string form and, when
' FlgControleDecomp is set, rebuilds it with CompPosologie to compare the two; CompOrdo writes a
' whole prescription the same way, using the next separator level for each medicament. The creer*
' functions build the request: one shared header with patient, prescriber and prescription number,
' then one line per medicament index. The line builders also read the invoice context in
' facfse.ident and the card situation.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports Teleservices.ePrescription
Imports Teleservices.ePrescriptionService
Imports Teleservices.FeuilleDeSoin
Imports Teleservices.FeuilleDeSoin.Const
Imports Teleservices.FeuilleDeSoin.DataFSE
Imports Teleservices.fonctionsCommunes
Imports Teleservices.StringUtil
Imports ZenveLio.Strfse


Partial Module BBasFrmOrdonnance
	
	''' <summary>
	''' Fills Posologie from its serialized form by reading fields in sequence with a shared cursor
	''' i, so the field order must match what CompPosologie writes.
	''' </summary>
	Public Sub DecompPosologie(ByVal sPosologie As String, ByRef Posologie As BBasFrmOrdonnance.TypePosologie)
		Const SepPosologie As String = "|"
		Const SepPoso As String = "#"
		Dim s As String
		Dim i As Short
		Dim j As Short
		Dim Nbpos As Short
		Dim fl As Short
		Dim k As Short
		Dim DataFinAPoso As String
		
		Try
			' NumVersionNorme is kept across the reset so that a version already set by the caller
			' survives RazPosologie.
			fl = Posologie.NumVersionNorme
			Posologie = RazPosologie()
			Posologie.NumVersionNorme = fl
			s = sPosologie
			i = 0
			' The leading number selects the layout: 0 is the older unstructured layout, 1 the
			' structured one, and 2 is read with the layout-1 parser but marks the data as norm
			' version 2.
			Nbpos = StringUtil.ExtrNum(s, i)
			If Nbpos = 2 Then
				Nbpos = 1
				fl = 2
				Posologie.NumVersionNorme = 2
			End If
			Select Case Nbpos
				Case 0
					'Pas de chiffre en début de libelle posologie , pas de données structurées
					' Renouvellement compatibilité V5
					'poso=llgMdtoNr,llgMdtoNS,NuumVoie,comPoso,NbRenou
					' Renouvellement  V6
					'<techVer><RAZ input="" scr=""/>,<NR input="" scr=""/>,<Ns input="" scr=""/>,<Voie input="" scr="" native=""/>,Posologie input="" scr="" native="",<Renou input="" scr=""/>
					Posologie.FlgValide = False
					' Each dosage entry is decoded by DecompPoso and inherits the parent's norm
					' version, so a leading 2 gives version 2 to every entry.
					Posologie.NbPoso = StringUtil.ExtrNum(s, i)
					If Posologie.NbPoso > 0 Then ReDim Posologie.poso(Posologie.NbPoso - 1)
					For j = 0 To Posologie.NbPoso - 1
						Posologie.poso(j).numVersionNorme = Posologie.NumVersionNorme
						DataFinAPoso = Extr(s, i)
						DecompPoso(DataFinAPoso, Posologie.poso(j))
					Next 
					Posologie.LibelleNumPosologie = Extr(s, i)
					Posologie.NbBoite = CInt(StringUtil.ExtrNum(s, i))
					Posologie.ComMed = Extr(s, i)
					Posologie.ComPatient = Extr(s, i)
					Posologie.ComContexte = Extr(s, i)
					Posologie.Dosage = Extr(s, i)
					Posologie.FlgNr = StringUtil.ExtrBool(s, i)
					Posologie.FlgNs = StringUtil.ExtrBool(s, i)
					Posologie.NuumVoie = CInt(StringUtil.ExtrNum(s, i))
					Posologie.LibellePosologie = Extr(s, i)
					Posologie.NbRenouvellement = CShort(StringUtil.ExtrNum(s, i))
					' The trailing non-substitution type may be absent in older strings; a failed
					' read is ignored and typeNS keeps its reset value.
					Try
						Posologie.typeNS = CType(StringUtil.ExtrNum(s, i), BBasFrmOrdonnance.eTypeNS)
					Catch ex As Exception
						' rien
					End Try
					
				Case 1
					'Pas de chiffre en début de libelle posologie , données structurées
					' Renouvellement compatibilité V5
					'|1|<poso><techVer><RAZ input="" scr=""/>,<NR input="" scr=""/>,<Ns input="" scr=""/>,<Voie input="" scr="" native=""/><duree UT="jour" NbPeriode="1"/>Posologie input="" scr="" native=""</poso>|1|libelMed|ComMed|CompPatient|ComContexte|Dosage|llgMdtoNr|llgMdtorNS|<Renou input="" scr=""/>|NuumVoie|LibellePosologie|SEP4|SEP5|SEP6
					
					Posologie.NbPoso = StringUtil.ExtrNum(s, i)
					If Posologie.NbPoso > 0 Then ReDim Posologie.poso(Posologie.NbPoso - 1)
					For j = 0 To Posologie.NbPoso - 1
						Posologie.poso(j).numVersionNorme = Posologie.NumVersionNorme
						DataFinAPoso = Extr(s, i)
						DecompPoso(DataFinAPoso, Posologie.poso(j))
					Next 
					
					' Unlike layout 0, layout 1 carries the stored row number, and it reads
					' NbRenouvellement before NuumVoie.
					Posologie.NumPosologie = CInt(StringUtil.ExtrNum(s, i))
					Posologie.LibelleNumPosologie = Extr(s, i)
					Posologie.NbBoite = CInt(StringUtil.ExtrNum(s, i))
					Posologie.ComMed = Extr(s, i)
					Posologie.ComPatient = Extr(s, i)
					Posologie.ComContexte = Extr(s, i)
					Posologie.Dosage = Extr(s, i)
					Posologie.FlgNr = StringUtil.ExtrBool(s, i)
					Posologie.FlgNs = StringUtil.ExtrBool(s, i)
					Posologie.NbRenouvellement = CShort(StringUtil.ExtrNum(s, i))
					Posologie.NuumVoie = CInt(StringUtil.ExtrNum(s, i))
					Posologie.LibelleVoie = Extr(s, i)
					' typeNS and the duration are the last fields; if any of them fails to read,
					' the fields read before it are kept and the rest stay at their reset values.
					Try
						Posologie.typeNS = CType(StringUtil.ExtrNum(s, i), BBasFrmOrdonnance.eTypeNS)
						Posologie.Duree.NbDuree = CShort(StringUtil.ExtrNum(s, i))
						Posologie.Duree.NumUniteDuree = CInt(StringUtil.ExtrNum(s, i))
					Catch ex As Exception
						' rien
					End Try
					
				Case 2
					' incompréhensible
				Case Else
					' A leading number other than 0, 1 or 2 clears s and hands it to StopDev, so
					' nothing more is decoded.
					s = ""
					StopDev(s)
			End Select
			' At least one dosage entry is always reported, even when the string declared none.
			If Posologie.NbPoso = 0 Then Posologie.NbPoso = 1
			
			' This runs only when parsing did not throw; the outer Catch skips it and leaves
			' Posologie partly filled.
			Call MajPosologie(Posologie)
			
		Catch EE As System.Exception
			' pas de log
		End Try
		
		' Round-trip check: the first character of the input is used as the separator, so the
		' check assumes the string begins with its own separator.
		If BasSysteme.FlgControleDecomp Then
			s = CompPosologie(Posologie, Left(sPosologie, 1))
			BasSysteme.stopdevDifferenceString(sPosologie, s)
		End If
		
	End Sub
	
	''' <summary>
	''' Saves a posologie against a medicament code in med_posologie, inserting a new row the first
	''' time and updating it afterwards.
	''' </summary>
	Public Sub TransfertPosologieMemoireBase(ByRef Posologie As BBasFrmOrdonnance.TypePosologie, ByRef NumMedCip13 As String)
		
		' SqlInit must come before the SqlAjout column values, which the following SqlInsert or
		' SqlUpdate then writes.
		SqlInit()
		SqlAjout("NumMed", NumMedCip13)
		SqlAjout("Nom", Posologie.LibelleNumPosologie)
		SqlAjout("Posologie", CompPosologie(Posologie, StringUtil.sep0))
		
		' A zero or negative number means the posologie is not stored yet; the value returned by
		' SqlInsert becomes NumPosologie, so a second call updates that row.
		If Not Posologie.NumPosologie > 0 Then
			Posologie.NumPosologie = SqlInsert(db_loc, "med_posologie")
		Else
			SqlUpdate(db_loc, "med_posologie", "where num = " & Posologie.NumPosologie)
		End If
		
	End Sub
	
	''' <summary>
	''' Removes every span that starts at "ID=" and ends just before the next "TITRE", matching
	''' case-insensitively; an empty string is returned unchanged.
	''' </summary>
	Public Function conv_newfiche(ByRef s1 As String) As String
		
		Dim s3 As String
		Dim ind1 As Integer
		Dim i As Integer
		ind1 = 1
		s3 = s1
		If s3 = "" Then
		Else
			' Example: "xID=12TITRE" finds "ID=" at 2 and "TITRE" at 7, giving "x" & "TITRE" =
			' "xTITRE".
			ind1 = InStr(ind1, s3, "ID=", CompareMethod.Text)
			Do While (ind1 > 0)
				i = InStr(ind1, s3, "TITRE", CompareMethod.Text)
				' An "ID=" with no "TITRE" after it stops the loop and leaves that span in place.
				If i = 0 Then
					System.Diagnostics.Debugger.Break()
					Exit Do
				Else
					s3 = Left(s3, ind1 - 1) & Mid(s3, i)
					i = 0
					' The search resumes three characters past the cut, inside the "TITRE" that
					' now sits there, so the same span cannot match twice.
					ind1 = ind1 + Len("ID=")
					ind1 = InStr(ind1, s3, "ID=", CompareMethod.Text)
				End If
			Loop 
		End If
		
		conv_newfiche = s3
		
	End Function
	
	''' <summary>
	''' Serializes a prescription as a chain of fields, each followed by sep, starting with sep and
	''' the format number 2.
	''' </summary>
	Public Function CompOrdo(ByRef Ordonnance As BBasFrmOrdonnance.TypeOrdonnance, ByRef sep As String) As String
		
		Dim s As String
		Dim I1 As Short
		
		s = sep
		s = s & 2 & sep
		
		s = s & Ordonnance.NbMedicament & sep
		For I1 = 0 To Ordonnance.NbMedicament - 1
			' Each medicament is written with the next separator level from SepSuivant, so its
			' inner fields cannot be confused with the prescription's own separators.
			s = s & CompMedicament(Ordonnance.Medicament(I1), BasChaine.SepSuivant(sep)) & sep
		Next 
		s = s & Ordonnance.NumMedecin & sep & Ordonnance.NumPatient & sep & Ordonnance.Numconsult & sep
		s = s & Ordonnance.NomOrdo & sep & Ordonnance.DatePrescription & sep
		' DatePrescription is written a second time at the end of this group; a reader must skip
		' it by position.
		s = s & Ordonnance.FlgStandard & sep & Ordonnance.FlgChronique & sep & Ordonnance.FlgAutreMedecin & sep & Ordonnance.DatePrescription & sep
		s = s & Ordonnance.NbAld & sep & Ordonnance.NbRenouvellement & sep
		s = s & Ordonnance.prix & sep & Ordonnance.PrixRmbt & sep
		s = s & Ordonnance.IdSubstitution & sep
		s = s & Ordonnance.LibelleAllergieControle & sep
		s = s & Ordonnance.AutreMedecin & sep
		CompOrdo = s
		
	End Function

	''' <summary>
	''' Maps a non-substitution reason to its short code; any other value gives an empty string.
	''' </summary>
	Function getTexteMotifNS(typeNS As eTypeNS) As String
    Select Case typeNS
      Case eTypeNS.MTE : Return "MTE"
      Case eTypeNS.EFG : Return "EFG"
      Case eTypeNS.CIF : Return "CIF"
      Case Else
        Return ""
    End Select
  End Function

  ''' <summary>
  ''' Gives the display label for a special prescription type, or an empty string for any type not
  ''' listed.
  ''' </summary>
  Function getTexteTypeMedicamentSpecial(typeMed As eTypeMedicamentSpecial) As String
    Select Case typeMed
      Case eTypeMedicamentSpecial.horsAMM : Return "Prescription hors AMM"
      Case eTypeMedicamentSpecial.RTU : Return "Prescription sous Recommandation Temporaire d'Utilisation"
      Case eTypeMedicamentSpecial.ANTIBIO : Return "Traitement Antibiotique Soumis à Protocole"
      Case eTypeMedicamentSpecial.AAC : Return "Prescription au titre d'un accès compassionnel en dehors du cadre d'une AMM"
      Case eTypeMedicamentSpecial.BIO : Return "Prescription conditionnée par des résultats de biologie"
      Case eTypeMedicamentSpecial.PRO : Return "Usage Professionnel"
      Case eTypeMedicamentSpecial.AAP : Return "La prise en charge de cette spécialité intervient dans le cadre d'une prise en charge ""précoce"" par l'Assurance maladie. A ce titre, cette prise en charge ne peut être que transitoire "
      Case eTypeMedicamentSpecial.ABS : Return "Prescription à but thérapeutique en l'absence de spécialités équivalentes disponibles"
      Case Else
        Return ""
    End Select
  End Function

	''' <summary>
	''' Builds the request header shared by all prescription lines: norm version, patient,
	''' prescriber and one prescription number.
	''' </summary>
	Function creerCommunEPrescription() As SE_CREEREPRESCR_SE_CREEREPRESCR

    ' Without loaded card-situation fields there is no prescriber, and without a full birth date
    ' (dd/mm/yyyy) no patient date: Nothing is returned.
    If Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields Is Nothing OrElse Len(tbPatient.Fields("date_nais").Value) < 10 Then
      Return Nothing
    End If

    Dim result As New SE_CREEREPRESCR_SE_CREEREPRESCR
		result.VersionNorme = "03.00"
    result.PATIENT = New PATIENT_SE_CREEREPRESCR

    ' The birth date is taken by position from dd/mm/yyyy, so "07/03/1985" becomes "1985-03-07";
    ' only the length is checked above.
    Dim dateNai As String =
          tbPatient.Fields("date_nais").Value.Substring(6, 4) & "-" &
          tbPatient.Fields("date_nais").Value.Substring(3, 2) & "-" &
          tbPatient.Fields("date_nais").Value.Substring(0, 2)
    result.PATIENT.DateNai = dateNai

    ' Weight is sent only when positive, and PoidsSpecified must be set for the optional value to
    ' be emitted.
    If patient.Poids > 0 Then
      result.PATIENT.Poids = patient.Poids
      result.PATIENT.PoidsSpecified = True
    End If

    If patient.taille > 0 Then result.PATIENT.Taille = patient.taille
		result.PATIENT.Prenom = patient.prenom

    result.PRESCRIPTEUR = New PRESCRIPTEUR_SE_CREEREPRESCR
    ' The prescriber specialty is read from field 13 of the current card situation.
    result.PRESCRIPTEUR.Specialite = Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(13)

    ReDim result.PRESCRIPTION(1)
    result.PRESCRIPTION(0) = New PRESCRIPTION_SE_CREEREPRESCR
    result.PRESCRIPTION(0).Date = Date.Now
    ' The prescription number is derived from the same timestamp that is stored as the
    ' prescription date.
    result.PRESCRIPTION(0).Numero = creerIdentifiantUniquePrescription(result.PRESCRIPTION(0).Date)
    result.PRESCRIPTION(0).DateSpecified = True

    Return result
  End Function

	''' <summary>
	''' Builds the request line for medicament index i. possedePsychotrope is only ever set to True
	''' here, so across calls it records whether any line holds a psychotropic or narcotic drug.
	''' </summary>
	Function creerLigneMedicament(i As Integer, ordonnance As BBasFrmOrdonnance.TypeOrdonnance, ByRef possedePsychotrope As Boolean) As LIGMEDICAMENTEUX_SE_CREEREPRESCR
		Dim med = ordonnance.Medicament(i)
		Dim result As New LIGMEDICAMENTEUX_SE_CREEREPRESCR
		Dim bExeptionCIP = False

		result.NumLigne = i + 1

    ' A 13-character CIPACL13 takes priority over CIP; the value "0" marks a manually entered
    ' medicament, which is sent as a free-text line ("04") unless the item comes from the appliDPI
    ' base.
    If med.CIPACL13 Is Nothing Then
      result.CIP = med.CIP
    Else
      ' medicament manuel
      If med.CIPACL13 = "0" Then
        bExeptionCIP = True
      End If
      If med.CIPACL13.Length = 13 Then
        result.CIP = med.CIPACL13
      Else
        result.CIP = med.CIP
      End If
    End If

		If med.FlgPsychotrope Or med.FlgStupefiant Then possedePsychotrope = True

		If med.TypeBase = typeBDM.appliDPI Then
			result.TypeEltPrescrit = "02"
      result.Molecules = med.LibellePublicSpecialite
      ' Truncation to 300 happens first; replacing vbCrLf (two characters) with the literal text
      ' \r (two characters) keeps the length unchanged.
      result.Molecules = Left(result.Molecules, 300)
			result.Molecules = result.Molecules.Replace(vbCrLf, "\r")  ' le serveur centralisateur devant détecter les retour chariots incongruents il faut \r\n around
			' Empty virtual-medicament and Medicabase codes are sent as Nothing so those elements
			' are left out.
			result.IdMVN = IIf(videsinothing(med.codeMedicamentVirtuel).Length = 0, Nothing, med.codeMedicamentVirtuel)
			result.Medicabase = IIf(videsinothing(med.CodeMedicabase).Length = 0, Nothing, med.CodeMedicabase)
    Else
			If bExeptionCIP Then
				result.TypeEltPrescrit = "04"
        result.CommentairePM = med.LibelleMed.Replace(vbCrLf, "\r")
      Else
        result.TypeEltPrescrit = "01"
        result.Specialite = med.LibellePublicSpecialite
      End If
    End If

    ' A duration in days, rounded up (7.2 gives 8), replaces the box count; otherwise a computed
    ' count of 0 is sent as 1 box.
    If med.Posologie.DureeEnJours > 0 Then
      result.Duree = Math.Ceiling(med.Posologie.DureeEnJours)
    Else
      result.NbConditionnement = IIf(med.NbBoiteCalcule = 0, 1, med.NbBoiteCalcule)
    End If

		' With no dosage text, the box count is used instead, for example "1 produit(s)".
		result.Posologie = IIf(med.Posologie.LibellePosologie.Length = 0, result.NbConditionnement & " produit(s)", med.Posologie.LibellePosologie.Replace(vbCrLf, "\r"))
		result.NbRenouv = med.Posologie.NbRenouvellement
		' The first NbAld medicaments are the ALD ones: with NbAld = 2, indices 0 and 1 are marked
		' and index 2 is not.
		result.EstEnRapportALD = (i < ordonnance.NbAld)
		result.EstEnRapportALDSpecified = True
    ' Prevention and work-accident context come from the current invoice identity and are the same
    ' on every line.
    result.EstEnRapportPrev = facfse.ident.actionprevention
    result.EstEnRapportPrevSpecified = True
    result.EstEnRapportAccident = facfse.ident.en_accident_de_travail
    result.EstEnRapportAccidentSpecified = True
    result.EstNonRemb = med.Posologie.FlgNr
		result.EstNonRembSpecified = True
		result.EstNonSub = med.Posologie.FlgNs
		result.EstNonSubSpecified = True
    ' A non-substitution reason is added only when the line is marked non-substitutable.
    If result.EstNonSub Then
      result.MotifNonSub = getTexteMotifNS(med.Posologie.typeNS)
    End If
    ' Each flag is true for just one special type, so at most one of the three is set.
    result.EstHorsAMM = IIf(med.TypeMedicamentSpecial = eTypeMedicamentSpecial.horsAMM, True, False)
    result.EstHorsAMMSpecified = True
    result.RTU = IIf(med.TypeMedicamentSpecial = eTypeMedicamentSpecial.RTU, True, False)
    result.RTUSpecified = True
    result.TrtAntiBio = IIf(med.TypeMedicamentSpecial = eTypeMedicamentSpecial.ANTIBIO, True, False)
    result.TrtAntiBioSpecified = True
    Return result
  End Function

  ''' <summary>
  ''' Builds the request line for medical device index i; possedePsychotrope is not changed here.
  ''' </summary>
  Function creerLigneDispositifMedical(i As Integer, ordonnance As BBasFrmOrdonnance.TypeOrdonnance, ByRef possedePsychotrope As Boolean) As LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR
		Dim med = ordonnance.Medicament(i)
    Dim codeLPP As String = ""
    Dim tarifLPP, baseRemb As Single
    Dim libelleMarque As String = ""
		' LPP data is looked up by grouping code when there is one, otherwise by medicament
		' number; the code and prices come back through the ByRef arguments.
		If videsinothing(med.CodeRegroupement).Length > 0 Then
      libelleMarque = vidal.interface_vidal.getInfosLPP(med.CodeRegroupement, tarifLPP, baseRemb, codeLPP)
		Else
      libelleMarque = vidal.interface_vidal.getInfosLppNum(med.NumMed, tarifLPP, baseRemb, codeLPP)
    End If

    ' When the lookup finds no label, the public medicament name is used instead.
    If libelleMarque.Length = 0 Then
      libelleMarque = med.LibellePublicMed
    End If

		Dim result As New LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR
		result.NumLigne = i + 1

    If med.CodeRef13 IsNot Nothing AndAlso med.CodeRef13.Length > 0 Then
      result.CodeREF13 = med.CodeRef13
    End If
    If videsinothing(med.CIPACL13).Length > 0 Then
      ' A CIPACL13 of "0" is not sent as an ACL code.
      If med.CIPACL13 <> "0" Then
        result.CodeACL = med.CIPACL13
			End If
    End If
    If codeLPP.Length > 0 Then
      result.CodeLPP = codeLPP
    End If

    result.LibelleLPPLibre = libelleMarque
    ' The brand label is sent, cut to 80 characters, only when it differs from the LPP label
    ' already sent.
    If libelleMarque <> med.LibellePublicMed Then result.LibelleMarque = Left(med.LibellePublicMed, 80)


    If med.Posologie.DureeEnJours > 0 Then
      result.DureeLocationLPP = Math.Ceiling(med.Posologie.DureeEnJours)
    Else
      ' Unlike medicament lines, a computed box count of 0 is sent as is, with no fallback to 1.
      result.NbConditionnement = med.NbBoiteCalcule
    End If

		result.NbRenouv = med.Posologie.NbRenouvellement
		result.EstEnRapportALD = (i < ordonnance.NbAld)
		result.EstEnRapportALDSpecified = True
    result.EstEnRapportPrev = facfse.ident.actionprevention
    result.EstEnRapportPrevSpecified = True
    result.EstEnRapportAccident = facfse.ident.en_accident_de_travail
    result.EstEnRapportAccidentSpecified = True
    result.EstNonRemb = med.Posologie.FlgNr
    result.EstNonRembSpecified = True
    Return result
  End Function

End Module
