' Turns a patient's prescriptions into a plain-text treatment summary, builds blank prescription
' structures, handles the dose text boxes, and serializes a posology into a separator-delimited
' string. LibelleTraitement reads the shared patient, date and preference globals along with the
' ordonnance structures passed to it. The Raz* functions return fresh instances, and those holding
' arrays are allocated with their count already matching. AnalyseUnitePoso is the one parser
' behind all the whole-plus-quarter dose handlers, and each handler writes its normalized output
' back into the box. CompPosologie, CompPoso and CompPrise nest, and each level passes
' SepSuivant(sep) down so that inner fields use a different separator from the outer ones.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices

Partial Module BBasFrmOrdonnance
	
    ''' <summary>
    ''' Sorts valid medications into three buffers and emits them as sections in a fixed order
    ''' (chronic, other, current prescription), whatever the input order. It then appends up to two
    ''' lists of medications with an invalid posology whose ATC code shares its first five
    ''' characters with a current medication, or with Medicament.
    ''' </summary>
    Function LibelleTraitement(ByRef OrdonnanceTraitement As TypeOrdonnance, ByRef OrdonnanceEnCours As TypeOrdonnance, ByRef Medicament As TypeMedicament) As String
        Dim i As Short
        Dim poso As Short
        Dim sChronique As String = ""
        Dim sOrdonnance As String = ""
        Dim sTraitement As String = ""
        ' The result is built by assigning to the function name, so each later line appends to it.
        LibelleTraitement = CrLf & "TRAITEMENT de " & patient.nom & " " & patient.prenom & " ( Date de naissance: " & VB6.Format(patient.DateNaissance, "dd/mm/yyyy") & " ) à la date du " & VB6.Format(sDateJour, "dd/mm/yyyy") & CrLf & CrLf
        LibelleTraitement = LibelleTraitement + CrLf
        If OrdonnanceTraitement.NbMedicament > 0 Then
            For i = 0 To OrdonnanceTraitement.NbMedicament - 1
                With OrdonnanceTraitement.Medicament(i)
                    If .Posologie.FlgValide Then
                        Dim lign As String = ""
                        lign = lign & "   " & .LibelleTraitement
                        If fonctionsCommunes.FlgDev Then
                            lign = lign & "  (  " & VB6.Format(.Posologie.DateDebut, "dd/mm/yyyy") & " => " & VB6.Format(.Posologie.DateFin, "dd/mm/yyyy") & " )"
                        End If
                        lign = lign & CrLf
                        ' InStr returns 1 only when the label starts with "(NC)" (case-insensitive
                        ' under Text compare). Such medications get their name line but no dose
                        ' lines.
                        If InStr(.LibelleTraitement, "(NC)", CompareMethod.Text) <> 1 Then
                            For poso = 0 To .Posologie.NbPoso - 1
                                With .Posologie.poso(poso)
                                    If .FlgValide Then
                                        lign = lign & "         " & .LibellePoso
                                        ' End dates on or after 31/12/2099 count as open-ended, so
                                        ' the date range is printed only for bounded doses.
                                        If .DateFin < CDate("31/12/2099") Then
                                            lign = lign & "  ( du " & .DateDebut & " au  " & .DateFin & " )"
                                        End If
                                        lign = lign & CrLf
                                    End If
                                End With
                            Next
                        End If
                        If lign <> "" Then
                            ' FlgordoEnCours takes precedence: a medication flagged both current
                            ' and chronic goes to the current-prescription section only.
                            If .FlgordoEnCours Then
                                sOrdonnance = sOrdonnance & lign & CrLf
                            ElseIf .FlgOrdoChronique Then
                                sChronique = sChronique & lign & CrLf
                            Else
                                sTraitement = sTraitement & lign & CrLf
                            End If
                        End If
                    End If
                End With
            Next
        End If
        If sChronique <> "" Then
            LibelleTraitement = LibelleTraitement & "TRAITEMENT CHRONIQUE"
            ' The warning is added only when the matching preference is off and the ordonnance
            ' does not force all alerts.
            If Not (bpref(iPref_Alerte_OrdoChronique) Or OrdonnanceTraitement.FlgToutesLesAlertes) Then
                LibelleTraitement = LibelleTraitement & " ***   NON UTILISE DANS LE CALCUL DES ALERTES   ***"
            End If
            LibelleTraitement = LibelleTraitement & CrLf & sChronique & CrLf
        End If
        If sTraitement <> "" Then
            LibelleTraitement = LibelleTraitement & "TRAITEMENT EN COURS"
            If Not (bpref(iPref_Alerte_AutreOrdo) Or OrdonnanceTraitement.FlgToutesLesAlertes) Then
                LibelleTraitement = LibelleTraitement & " ***   NON UTILISE DANS LE CALCUL DES ALERTES   ***"
            End If
            LibelleTraitement = LibelleTraitement & CrLf & sTraitement & CrLf
        End If

        If sOrdonnance <> "" Then
            LibelleTraitement = LibelleTraitement & "ORDONNANCE EN COURS"
            If Not (bpref(iPref_Alerte_OrdoJour) Or OrdonnanceTraitement.FlgToutesLesAlertes) Then
                LibelleTraitement = LibelleTraitement & " ***   NON UTILISE DANS LE CALCUL DES ALERTES   ***"
            End If
            LibelleTraitement = LibelleTraitement & CrLf & sOrdonnance & CrLf
        End If

        ' Runs only when the current ordonnance has medications and is dated today. sChronique is
        ' reused as a buffer because the chronic section is already written.
        If OrdonnanceEnCours.NbMedicament > 0 And OrdonnanceEnCours.DatePrescription = sDateJour Then
            sChronique = ""
            For j As Short = 0 To OrdonnanceTraitement.NbMedicament - 1
                For i = 0 To OrdonnanceEnCours.NbMedicament - 1
                    With OrdonnanceTraitement.Medicament(j)
                        ' Matching compares the first five characters, so "C09AA01" and "C09AA05"
                        ' match. Medications with a valid posology were already listed above,
                        ' which is why they are excluded here. The empty-code test stops two blank
                        ' codes from matching each other.
                        If Left(.CodeClasseATC, 5) = Left(OrdonnanceEnCours.Medicament(i).CodeClasseATC, 5) And Not .Posologie.FlgValide And Not .FlgordoEnCours And .CodeClasseATC <> "" Then
                            Dim lign As String = ""
                            lign = lign & "      " & .LibelleTraitement
                            lign = lign & "   ( Classe ATC: " & .CodeClasseATC & ")"
                            lign = lign & CrLf
                            For poso = 0 To .Posologie.NbPoso - 1
                                With .Posologie.poso(poso)
                                    lign = lign & "         " & .LibellePoso
                                    If .DateFin < CDate("31/12/2099") Then
                                        lign = lign & "  ( du " & .DateDebut & " au  " & .DateFin & " )"
                                    End If
                                    If fonctionsCommunes.FlgDev Then
                                        lign = lign & "  (  " & VB6.Format(.DateDebut, "dd/mm/yyyy") & " => " & VB6.Format(.DateFin, "dd/mm/yyyy") & " )"
                                    End If
                                    lign = lign & CrLf
                                End With
                            Next
                            If lign <> "" Then
                                sChronique = sChronique & lign & CrLf
                            End If
                            ' Leaves the inner loop at the first match, so each treatment
                            ' medication is listed at most once even if several current
                            ' medications share its class.
                            Exit For
                        End If
                    End With
                Next
            Next
            If sChronique <> "" Then
                LibelleTraitement = LibelleTraitement & CrLf & "MEDICAMENTS PRECEDEMMENT PRESCRITS ( depuis moins d'un an) , APPARTENANT A LA CLASSE ATC DES MEDICAMENTS DE l'ORDONNANCE EN COURS" & CrLf & sChronique
            End If
        End If
        
        ' Same five-character class match against the single Medicament. Unlike the block above,
        ' medications on the current prescription are not excluded here.
        If Medicament.FlgValide Then
            sChronique = ""
            For j As Short = 0 To OrdonnanceTraitement.NbMedicament - 1
                With OrdonnanceTraitement.Medicament(j)
                    If Left(.CodeClasseATC, 5) = Left(Medicament.CodeClasseATC, 5) And Not .Posologie.FlgValide And .CodeClasseATC <> "" Then
                        Dim lign As String = ""
                        lign = lign & "      " & .LibelleTraitement
                        If .Posologie.DateFin < CDate("31/12/2099") Then
                            lign = lign & "  ( du " & .Posologie.DateDebut & " au " & .Posologie.DateFin & " )"
                        End If
                        lign = lign & "   ( " & .CodeClasseATC & " : " & .LibelleClasseATC & " )"
                        lign = lign & CrLf
                        For poso = 0 To .Posologie.NbPoso - 1
                            With .Posologie.poso(poso)
                                lign = lign & "         " & .LibellePoso
                                If .DateFin < CDate("31/12/2099") Then
                                    lign = lign & "  ( du " & .DateDebut & " au  " & .DateFin & " )"
                                End If
                                lign = lign & CrLf
                            End With
                        Next
                        If lign <> "" Then
                            sChronique = sChronique & lign & CrLf
                        End If
                    End If
                End With
            Next
            If sChronique <> "" Then
                LibelleTraitement = LibelleTraitement & CrLf & "MEDICAMENTS PRECEDEMMENT PRESCRITS, APPARTENANT A LA CLASSE ATC DE " & Medicament.LibellePublicMed & "   ( " & Medicament.CodeClasseATC & " : " & Medicament.LibelleClasseATC & " )" & CrLf & sChronique
            End If
        End If
        
    End Function
	
	''' <summary>
	''' Loads record NumPosologie from med_posologie and decodes its packed Posologie field into a
	''' new structure, then copies num and nom. When no record exists, the blank TypePosologie is
	''' returned. The recordset is closed in both cases.
	''' </summary>
	Public Function TransfertPosologieBaseMemoire(ByRef NumPosologie As Integer) As TypePosologie
		Dim rs As DAO.Recordset
		Dim posolgie As TypePosologie
		
        posolgie = New TypePosologie()
		
		rs = basSQL.SelEnrNum(db_loc, "med_posologie", NumPosologie)
		
		If rs.RecordCount > 0 Then
			
			DecompPosologie(rs.Fields("Posologie").Value, posolgie)
			
			posolgie.NumPosologie = rs.Fields("num").Value
			posolgie.LibelleNumPosologie = rs.Fields("nom").Value
			
		End If
		
		rs.Close()
		
		rs = Nothing
		
		TransfertPosologieBaseMemoire = posolgie
	End Function
	
	''' <summary>
	''' Does nothing unless bpref(8) is set. Otherwise it seeks the patient's class-12 records
	''' through the classe-num_patient index of a clone of docu.
	''' </summary>
	Public Sub maj_med_chronique()
		
		Dim rs As DAO.Recordset = Nothing
		
		If Not bpref(8) Then Exit Sub
		
		OuvertureTableClone(rs, docu)
		
		BaseUtil.IndexEnr(rs, "classe-num_patient")
		
		BaseUtil.SeekEnr(rs, "=", CShort(12), patient.NumPatient)
		
		' Walks the consecutive index entries and stops at end of table, when the seek found
		' nothing, or at the first record whose patient or class differs. Each of these exits
		' closes the recordset.
		Do Until rs.EOF Or rs.NoMatch
			If rs.Fields("num_patient").Value <> patient.NumPatient Or rs.Fields("classe").Value <> 12 Then
				
				rs.Close()
				Exit Sub
				
			End If
			
			
			rs.MoveNext()
		Loop 
		rs.Close()
	End Sub
	
	''' <summary>
	''' Each new ordonnance is stamped with the current doctor, consultation, patient and today's
	''' date, and marked to be validated on exit.
	''' </summary>
	Public Function RazOrdonnance() As TypeOrdonnance
		
        RazOrdonnance = New TypeOrdonnance
		
		With RazOrdonnance
			.NumMedecin = Medecin.NumMedecin
			.Numconsult = num_consult
			.NumPatient = patient.NumPatient
			.DatePrescription = sDateJour
			.FlgOrdoAValiderALaSortie = True
		End With
		
	End Function
	
	Public Function RazOrdonnanceEnCours() As TypeOrdonnance
		RazOrdonnanceEnCours = RazOrdonnance()
		RazOrdonnanceEnCours.FlgEnCours = True
	End Function
	
	''' <summary>
	''' Allocates exactly one default intake so NbPrise matches the array length. CompPoso loops on
	''' NbPrise and relies on this.
	''' </summary>
	Public Function RazPoso() As TypePoso
        RazPoso = New TypePoso
		ReDim RazPoso.Prise(0)
		RazPoso.NbPrise = 1
		RazPoso.Prise(0) = RazPrise()
	End Function
	
	Public Function RazPrise() As TypePrise
        RazPrise = New TypePrise
	End Function
	
	Public Function RazVoie() As TypeVoie
		RazVoie = New TypeVoie
	End Function
	
	Public Function RazEpp() As TypeEpp
		RazEpp = New TypeEpp
	End Function
	
	Public Function RazPosoSemp() As TypePosoSemp
		RazPosoSemp = New TypePosoSemp
	End Function
	
	Public Function RazPosologieSemp() As TypePosologieSemp
        RazPosologieSemp = New TypePosologieSemp
		' ReDim with upper bound 11 gives twelve entries, indices 0 to 11.
		ReDim RazPosologieSemp.PosoSemp(11)
	End Function
	
	Public Function RazClasse() As TypeClasse
		RazClasse = New TypeClasse
	End Function
	
	Public Function razUnite() As TypeUnite
		razUnite = New TypeUnite
	End Function
	
	Public Function RazSubstance() As TypeSubstance
		RazSubstance = New TypeSubstance
	End Function
	
	Public Function RazProduit() As TypeProduit
		RazProduit = New TypeProduit
	End Function
	
	''' <summary>
	''' Holds the same invariant as RazPoso: NbPoso equals the number of allocated poso entries,
	''' each one a RazPoso with its single intake.
	''' </summary>
	Public Function RazPosologie() As TypePosologie
		RazPosologie = New TypePosologie
		RazPosologie.NbPoso = 1
		ReDim RazPosologie.poso(0)
		RazPosologie.poso(0) = RazPoso()
	End Function
	
	''' <summary>
	''' Val reads the leading number and yields 0 for text that is not a number. Anything below 1
	''' clears the box, otherwise the box is rewritten as the bare number: "3abc" becomes "3" and
	''' returns 3, while "0" or "abc" clears the box and returns 0.
	''' </summary>
	Public Function PosoChange(ByRef c As System.Windows.Forms.TextBox) As Short
		If Val(c.Text) < 1 Then
			c.Text = ""
		Else
			c.Text = Val(c.Text)
		End If
		PosoChange = Val(c.Text)
	End Function
	
    ''' <summary>
    ''' Setting KeyAscii to 0 swallows the keystroke so "+" or "-" is never typed into the box.
    ''' There is no floor here: "-" on "0" gives "-1".
    ''' </summary>
    Public Sub PosoKeyPress(ByRef c As TextBox, ByRef KeyAscii As Short)
        If KeyAscii = Asc("+") Then
            c.Text = Val(c.Text) + 1
            KeyAscii = 0
        ElseIf KeyAscii = Asc("-") Then
            c.Text = Val(c.Text) - 1
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' The right button adds one and the middle button subtracts one. The left button is left to
    ''' normal text editing.
    ''' </summary>
    Public Sub PosoMouseDown(ByRef c As TextBox, ByRef Button As Short)
        Select Case Button
            Case VB6.MouseButtonConstants.RightButton
                c.Text = Val(c.Text) + 1
            Case VB6.MouseButtonConstants.MiddleButton
                c.Text = Val(c.Text) - 1
        End Select
    End Sub
	
	''' <summary>
	''' The parsed value comes back through the ByRef Valeur argument, which is bound to the
	''' function's own result. When FlgAUtoriseVirgule is omitted, the decimal separator is allowed.
	''' Setting SelectionStart to 9999 puts the caret at the end of the text.
	''' </summary>
	Public Function NbUnitePosoChange(ByRef c As System.Windows.Forms.TextBox, Optional ByRef FlgAUtoriseVirgule As Object = Nothing) As Single
		Dim sunite As String = ""
		Dim sQuart As String = ""
		
		AnalyseUnitePoso((c.Text), sunite, sQuart, NbUnitePosoChange, IsNothing(FlgAUtoriseVirgule) OrElse CBool(FlgAUtoriseVirgule))
		
		c.Text = sunite & sQuart
		c.SelectionStart = 9999
	End Function
	
    ''' <summary>
    ''' Splits the text at its first space: the part before is the whole number, the rest (space
    ''' included) is the quarter. When there is no space, the loop ends at Len+1, so the whole
    ''' string becomes sEntier and sFraction is empty.
    ''' </summary>
    Public Sub AnalyseUnitePoso(ByRef s As String, ByRef sUnite As String, ByRef sQuart As String, Optional ByRef Valeur As Single = 0, Optional ByVal FlgAUtoriseVirgule As Boolean = False)

        Dim i As Short

        For i = 1 To Len(s)
            If Mid(s, i, 1) = " " Then
                Exit For
            End If
        Next

        Dim InxDebFraction As Integer = i

        Dim sEntier As String = Mid(s, 1, i - 1)

        ' Scanning right to left means deleting character i never shifts the positions still to be
        ' visited. Digits are kept, the decimal separator only when allowed, and anything else is
        ' dropped: "2x" becomes "2".
        For i = Len(sEntier) To 1 Step -1
            Select Case Asc(Mid(sEntier, i, 1))
                Case 48 To 57

                Case Asc(StringUtil.SepDeci)
                    If Not FlgAUtoriseVirgule Then
                        sEntier = Mid(sEntier, 1, i - 1) & Mid(sEntier, i + 1)
                    End If
                Case Else
                    sEntier = Mid(sEntier, 1, i - 1) & Mid(sEntier, i + 1)
            End Select
        Next

        Dim sFraction As String = Mid(s, InxDebFraction)

        Select Case sFraction
            ' Partial forms such as " 1" or " 3/" are accepted so a quarter can be typed one
            ' character at a time. Any other text is dropped, so "2 5/8" parses as "2".
            Case "", " ", " 1", " 3", " 1/", " 3/", " 1/4", " 1/2", " 3/4"
            Case Else
                sFraction = ""
        End Select

        sUnite = sEntier
        sQuart = sFraction

        ' A failing CDbl skips the assignment instead of raising, leaving Valeur as it was before
        ' the call.
        On Error Resume Next

        If sEntier = "" Then
            Valeur = 0
        Else
            Valeur = CDbl(sEntier)
        End If

        Valeur = Valeur + ValeurQuart(sFraction)

    End Sub

    ''' <summary>
    ''' Maps the negative codes -2 to -5 to positions taken from the ordonnance (-3 and -4 both give
    ''' NbAld), then clamps the result into 0..NbMedicament. For example, pt = -1 becomes 0, and pt
    ''' = 7 with four medications becomes 4.
    ''' </summary>
    Public Function ModifPt(ByRef pt As Short, ByRef Ordonnance As TypeOrdonnance) As Short
        If pt = -2 Then
            ModifPt = Ordonnance.ascenseur
        ElseIf pt = -3 Then
            ModifPt = Ordonnance.NbAld
        ElseIf pt = -4 Then
            ModifPt = Ordonnance.NbAld
        ElseIf pt = -5 Then
            ModifPt = Ordonnance.NbMedicament
        Else
            ModifPt = pt
        End If
        If ModifPt < 0 Then ModifPt = 0
        If ModifPt > Ordonnance.NbMedicament Then ModifPt = Ordonnance.NbMedicament
    End Function

    ''' <summary>
    ''' Steps the whole part by one and keeps the quarter: right click turns "1 1/2" into "2 1/2".
    ''' The middle button subtracts one, with Math.Max holding the result at zero or above.
    ''' </summary>
    Public Sub NbUnitePosoMouseDown(ByRef c As System.Windows.Forms.TextBox, ByRef Button As Short)

        Dim sunite As String = ""
        Dim sQuart As String = ""

        AnalyseUnitePoso((c.Text), sunite, sQuart, , True)

        Select Case Button
            Case VB6.MouseButtonConstants.RightButton
                c.Text = Val(sunite) + 1 & sQuart
            Case VB6.MouseButtonConstants.MiddleButton
                c.Text = Math.Max(Val(sunite) - 1, 0) & sQuart
        End Select

        Dim t As String = c.Text

        ' Re-parsing strips a minus sign as a non-digit, so the step down above stops at zero.
        AnalyseUnitePoso(t, sunite, sQuart, , True)

        c.Text = sunite & sQuart

        c.SelectionStart = 9999

    End Sub

    ''' <summary>
    ''' "+" walks the quarters upward: from "1" to "1 1/4", "1 1/2", "1 3/4", then "2 ". Because
    ''' Trim(" ") is "", "2 " counts as a whole number. A partial fraction such as "1/" matches no
    ''' case, so the key is swallowed and nothing changes.
    ''' </summary>
    Public Sub NbUnitePosoKeyPress(ByRef c As System.Windows.Forms.TextBox, ByRef KeyAscii As Short)

        Dim sunite As String = ""
        Dim sQuart As String = ""

        AnalyseUnitePoso((c.Text), sunite, sQuart, , True)

        If KeyAscii = Asc("+") Then
            Select Case Trim(sQuart)
                Case ""
                    sQuart = " 1/4"
                Case "1/4"
                    sQuart = " 1/2"
                Case "1/2"
                    sQuart = " 3/4"
                Case "3/4"
                    sQuart = " "
                    sunite = Val(sunite) + 1
            End Select
            KeyAscii = 0
        ElseIf KeyAscii = Asc("-") Then
            Select Case Trim(sQuart)
                ' "-" on a whole number borrows one unit: "2" becomes "1 3/4". From "0" or an
                ' empty box, nothing changes.
                Case ""
                    If Val(sunite) >= 1 Then
                        sQuart = " 3/4"
                        sunite = Val(sunite) - 1
                    End If
                Case "1/4"
                    sQuart = " "
                Case "1/2"
                    sQuart = " 1/4"
                Case "3/4"
                    sQuart = " 1/2"
            End Select
            KeyAscii = 0
        End If

        Dim t As String = sunite & sQuart

        ' Re-parsing cleans up the text: sunite may have become a number through the implicit
        ' conversion, and the quarter text is checked against the accepted list again.
        AnalyseUnitePoso(t, sunite, sQuart, , True)

        c.Text = sunite & sQuart

    End Sub

    ''' <summary>
    ''' Output is positional: a leading separator, then 2 or 1 depending on vidal.VidalLibrary, the
    ''' poso count, each poso, and the fixed fields. Any change to field order must match whatever
    ''' reads this string back.
    ''' </summary>
    Public Function CompPosologie(ByRef Posologie As TypePosologie, ByRef sep As String) As String

        Dim j As Short

        If vidal.VidalLibrary Then
            CompPosologie = sep & 2 & sep
        Else
            CompPosologie = sep & 1 & sep
        End If

        CompPosologie = CompPosologie & Posologie.NbPoso & sep

        For j = 0 To Posologie.NbPoso - 1
            ' SepSuivant(sep) gives the next nesting level its own separator, so a poso's fields
            ' cannot be mistaken for posology fields.
            CompPosologie = CompPosologie & CompPoso(Posologie.poso(j), SepSuivant(sep)) & sep
        Next

        ' The doubled separator after ComMed writes an empty field, so ComContexte and every later
        ' field sit one position further along.
        CompPosologie = CompPosologie & Posologie.NumPosologie & sep & Posologie.LibelleNumPosologie & sep & Posologie.NbBoite & sep & Posologie.ComMed & sep & sep & Posologie.ComContexte & sep & Posologie.Dosage & sep & Posologie.FlgNr & sep & Posologie.FlgNs & sep & Posologie.NbRenouvellement & sep & Posologie.NuumVoie & sep & Posologie.LibelleVoie & sep & Posologie.typeNS & sep & Posologie.Duree.NbDuree & sep & Posologie.Duree.NumUniteDuree & sep

    End Function

    Public Function CompPoso(ByRef poso As TypePoso, ByRef sep As String) As String

        Dim i As Short

        ' Writes a constant 1, then the intake count. Each intake is then serialized one nesting
        ' level deeper using SepSuivant again.
        CompPoso = sep & 1 & sep & poso.NbPrise & sep

        For i = 0 To poso.NbPrise - 1
            CompPoso = CompPoso & CompPrise(poso.Prise(i), SepSuivant(sep)) & sep
        Next

        CompPoso = CompPoso & poso.Duree.NbDuree & sep & poso.Duree.NumUniteDuree & sep & poso.ComPatient & sep & poso.DateDebutModifie & sep & poso.DateFinModifie & sep

    End Function

    ''' <summary>
    ''' Writes a leading separator and a constant 1, then the quantity and frequency fields in fixed
    ''' order, each followed by sep.
    ''' </summary>
    Public Function CompPrise(ByRef Prise As TypePrise, ByRef sep As String) As String

        CompPrise = sep & 1 & sep
        CompPrise = CompPrise & Prise.QuantitePrise & sep & Prise.LibelleQuantitePriseSaisie & sep & Prise.NumUniteQuantite & sep & Prise.FrequencePrise & sep & Prise.NumUniteFrequence & sep


    End Function

End Module
