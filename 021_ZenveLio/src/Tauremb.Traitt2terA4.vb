' Each function applies one reimbursement rule: it writes a rate and a justification code back
' through its ByRef arguments and returns a status, where 1 means the rule set the rate, 0 means
' it does not apply, and a negative value is an error. traitt2ter sorts cases by patient regime.
' It hands most regimes to traittgen and handles regime 9 itself, using the zero-padded cc code.
' traitt3 and traitt36 read flags from the shared Strfse record, and traitt37 reads its rate from
' the prestadiv table into the shared snapbase37 recordset. Option Compare Text makes every string
' comparison below case-insensitive, so "o" matches "O".
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.CAMCCTrans
Imports Teleservices.RecupNumeroOrdreUniciteFSE

Namespace ZenveLio
Partial Module Tauremb
	
	''' <summary>
	''' Splits cc into a one-digit prefix and a four-digit rule code, then either delegates to
	''' traittgen or applies the regime 9 table. The return value of traittgen is passed through
	''' unchanged.
	''' </summary>
	Public Function traitt2ter(ByRef t2tregimpat As Short, ByRef t2ttyps As String, ByRef t2tcc As String, ByRef t2tald As Object, ByRef t2tacc As Object, ByRef t2tdate As Object, ByRef t2tpresta As Object, ByRef t2tspecia As Object, ByRef tauxt2ter As Object, ByRef tauxcomt2ter As Object, ByRef justt2ter As Object) As Short
		
		Dim listtrait As Short
		Dim depscc As String
		Dim codregl As String
		
		depscc = " "
		codregl = Space(4)
		
		' Padding keeps short codes aligned: "901" becomes "00901", so depscc is "0" and codregl
		' is "0901". "10900" gives "1" and "0900". PadLeft never truncates, so a longer code still
		' takes its first and last four characters.
		depscc = Left(t2tcc.PadLeft(5, "0"), 1)
		
		codregl = Right(t2tcc.PadLeft(5, "0"), 4)
		
		'  traitement du t2ter ./. t3
		Select Case t2tregimpat
			
			' These regimes reach traittgen with their own regime number.
			Case 1, 2, 10, 90
				'************************************************************************
				'******************Regime de la TTR SRGUOcoP-AB1E/Saisonnier/Vacataire******
				'************************************************************************
				'V660: code regime Requalification
				'V661: code regime Requalification
				listtrait = traittgen(t2tregimpat, t2ttyps, t2tcc, t2tald, t2tacc, t2tdate, t2tpresta, t2tspecia, tauxt2ter, tauxcomt2ter, justt2ter)
				traitt2ter = listtrait
				Exit Function
				
			Case 9
				
				' Prefixes 1 to 3 depend on the ald flag. "O" gives a full rate with justification
				' 4 and returns at once. "N" falls through to the rule-code table. An empty or
				' other value returns -12. Prefix "0" goes straight to the table, and any other
				' prefix returns -7.
				Select Case depscc
					Case "1", "2", "3"
						If t2tald = "" Then
							tauxt2ter = 0 : justt2ter = 0 : traitt2ter = -12 : Exit Function
						End If
						If t2tald = "O" Then
							tauxt2ter = 100
							justt2ter = 4S
							Return 1
						ElseIf t2tald = "N" Then
							'on laisse poursuivre le traitement
						Else
							tauxt2ter = 0 : justt2ter = 0 : traitt2ter = -12 : Exit Function
						End If
					Case "0"
					Case Else
						tauxt2ter = 0 : justt2ter = 0 : traitt2ter = -7 : Exit Function
				End Select
				
				' The four-digit rule code picks the rate table. Within each table, the prestation
				' code sets the split between tauxt2ter and tauxcomt2ter, for example 70/30 for
				' "B" under 0900.
				Select Case codregl
					Case "0900"
						Select Case t2tpresta
							Case "B"
								tauxt2ter = 70
								tauxcomt2ter = 30
								justt2ter = 0S
								listtrait = 1
							Case "SNG", "PHA", "PH1", "CPH", "UPH", "ORC", "ORP", "VAG", "VEH"
								tauxt2ter = 100
								tauxcomt2ter = 0
								justt2ter = 0S
								listtrait = 1
							Case "PH7", "PH4", "MX7"
								tauxt2ter = 65
								tauxcomt2ter = 35
								justt2ter = 0S
								listtrait = 1
							Case "PHN"
								' PHN gets -1 as its rate in every table, together with a
								' complementary rate of 0.
								tauxt2ter = -1
								tauxcomt2ter = 0
								justt2ter = 0S
								listtrait = 1
							Case Else
								' Any prestation not listed under 0900 gets 75/25.
								tauxt2ter = 75
								tauxcomt2ter = 25
								justt2ter = 0S
								listtrait = 1
						End Select
					' Every case under 0901 to 0904 uses justification 5, not 0.
					Case "0901"
						Select Case t2tpresta
							Case "PHN"
								tauxt2ter = -1
								tauxcomt2ter = 0
								justt2ter = 5S
								listtrait = 1
							Case Else
								tauxt2ter = 100
								tauxcomt2ter = 0
								justt2ter = 5S
								listtrait = 1
						End Select
					Case "0902", "0903", "0904"
						Select Case t2tpresta
							Case "PH4"
								tauxt2ter = 65
								tauxcomt2ter = 35
								justt2ter = 5S
								listtrait = 1
							Case "PHN"
								tauxt2ter = -1
								tauxcomt2ter = 0
								justt2ter = 5S
								listtrait = 1
							Case Else
								tauxt2ter = 100
								tauxcomt2ter = 0
								justt2ter = 5S
								listtrait = 1
						End Select
					' An unknown rule code returns -7 and leaves tauxcomt2ter as the caller passed
					' it.
					Case Else
						tauxt2ter = 0
						justt2ter = 0
						listtrait = -7
				End Select
				traitt2ter = listtrait
				Exit Function
				
			Case 6, 8, 12, 14, 15, 91, 92, 93, 94, 95, 96, 99  '06 Grossesse pathologique ou sans arret de travail
				' pathologique ou pathologique   ou amiante  , 88	Maladie ALD
				'******************36	Saisonniers de santé malades******************************
				listtrait = traittgen(1, t2ttyps, t2tcc, t2tald, t2tacc, t2tdate, t2tpresta, t2tspecia, tauxt2ter, tauxcomt2ter, justt2ter)
				traitt2ter = listtrait
				Exit Function
			Case Else
				' Regimes that are not listed are delegated with their own number.
				listtrait = traittgen(t2tregimpat, t2ttyps, t2tcc, t2tald, t2tacc, t2tdate, t2tpresta, t2tspecia, tauxt2ter, tauxcomt2ter, justt2ter)
				traitt2ter = listtrait
				Exit Function
		End Select
	End Function
	
	''********************************************************************
	''*************Regime de la TTR Service national actif****************
	''********************************************************************
	Public Function traitt3(ByRef t3regimpat As Object, ByRef t3typs As Object, ByRef t3cc As Object, ByRef t3dateremb As Object, ByRef t3presta As Object, ByRef tauxt3 As Object, ByRef justt3 As Object) As Short

        ' MATFSE < > " " --> MATFSE = "O"
        If Strfse.facfse.ident.matfse = "O" Or Strfse.facfse.ident.acctfse = "O" Then
            ' Either shared flag set to "O" gives a full rate. Otherwise the status is 0 and the
            ' outputs are left untouched.
            tauxt3 = 100
            justt3 = 0S
            traitt3 = 1
        Else
            traitt3 = 0
        End If
	End Function
    ''********************************************************************
	''****************Regime de la TTR Actes exonères*********************
	''********************************************************************
	'' En france métropolitaine uniquement
    Public Function traitt35(ByRef t35regimpat As Object, ByRef t35typs As Object, ByRef t35cc As Object, ByRef t35dateremb As Object, ByRef t35presta As Object, ByRef t35actexo As Object, ByRef t35traitexo As Object, ByRef tauxt35 As Object, ByRef justt35 As Object) As Short

        ' Exempt acts take precedence over exempt treatment. The justification is only filled when
        ' it is still 0, so a code set earlier, such as 4, is kept.
        If t35actexo = "O" Then
            tauxt35 = 100
            If justt35 = 0 Then justt35 = 1S
            traitt35 = 1
        ElseIf t35traitexo = "O" Then
            tauxt35 = 100
            If justt35 = 0 Then justt35 = 3S
            traitt35 = 1
        Else
            traitt35 = 0
        End If
	End Function
	''********************************************************************
	''************Regime de la TTR Reseau de soins partenaire*************
	''********************************************************************
    Public Function traitt36(ByRef t36regimpat As Object, ByRef t36typs As Object, ByRef t36cc As Object, ByRef t36dateremb As Object, ByRef datnaist36 As Object, ByRef t36presta As Object, ByRef t36trentej As Object, ByRef tauxt36 As Object, ByRef justt36 As Object) As Short

        ' A full rate needs both the thirty-day flag and a series of acts in the shared invoice
        ' record.
        If t36trentej = "O" And Strfse.facfse.ident.actes_en_serie Then
            tauxt36 = 100
            justt36 = 3S
            traitt36 = 1
        Else
            traitt36 = 0
        End If
	End Function
	''********************************************************************
	''*************Regime des Lesions radiques
	''********************************************************************

    Public Function traitt37(ByRef t37regimpat As Object, ByRef t37typs As Object, ByRef t37cc As Object, ByRef t37dateremb As Object, ByRef t37presta As Object, ByRef codbudget As Object, ByRef tauxt37 As Object, ByRef justt37 As Object) As Short
		Dim reqt37 As String
		' The prestation code is trimmed, and any single quote is doubled so the code stays inside
		' the SQL string literal.
		reqt37 = "select * from prestadiv where codeprestation='" & Replace(Trim(t37presta), "'", "''") & "'"
		' The snapshot goes into the module-level snapbase37, which stays open after the function
		' returns.
		snapbase37 = accesbd32.bdd.OpenRecordset(reqt37, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
		
		' EOF and BOF are both true only when the query returned no rows, so an unknown prestation
		' returns -8.
		If snapbase37.EOF And snapbase37.BOF Then
			tauxt37 = 0
			justt37 = 0
			traitt37 = -8
		Else
			snapbase37.MoveFirst()
			' Budget "N3" reads the TRtheorAMPIN3 column, and any other budget reads TRtheorAMPI.
			If codbudget = "N3" Then
				tauxt37 = snapbase37.Fields("TRtheorAMPIN3").Value
				justt37 = 0S
				traitt37 = 1
			Else
				tauxt37 = snapbase37.Fields("TRtheorAMPI").Value
				justt37 = 0S
				traitt37 = 1
			End If
		End If
	End Function
	''********************************************************************
	''********************Regime du Travail penible***********************
	''*********************************************************************
    Public Function traitt4(ByRef t4regimpat As Object, ByRef t4typs As Object, ByRef t4cc As Object, ByRef t4dateremb As Object, ByRef t4presta As Object, ByRef t4coeffk As Object, ByRef tauxt4 As Object, ByRef justt4 As Object) As Short

        ' Only these prestation codes qualify. A coefficient of 60 or more gives a full rate with
        ' justification 3, so 60 passes and 59 does not.
        If t4presta = "ORT" Or t4presta = "TO" Or t4presta = "Z" Or t4presta = "K" Or t4presta = "KE" Or t4presta = "KC" Or t4presta = "D" Or t4presta = "DC" Then
            If t4coeffk >= 60S Then
                tauxt4 = 100
                justt4 = 3S
                traitt4 = 1
                Exit Function
            End If
        End If
        ' A listed code below the threshold also ends here, with the outputs left untouched.
        traitt4 = 0
	End Function
End Module
End Namespace
