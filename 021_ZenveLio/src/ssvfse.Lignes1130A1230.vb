' Builds the numbered records of an outgoing claim by appending entries to the shared list fsessv,
' each tagged with a Type equal to its function's suffix. Each function gets a new slot index from
' ajouteindfsessv, stores it in the shared indfsessv, sizes Fields and FieldsCount to match, and
' fills the fields from the card data in VITALE, the claim identity facfse.ident, the current
' situation situcps(situec) and bloc1cps. The selectors benec, situec and indicefse must already
' be set, and the order of calls sets the order of the records. Several functions add nothing when
' their trigger field is empty, and every function returns 1 either way. Option Compare Text makes
' every equality test here ignore case, so "o" matches "O".
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices

Namespace ZenveLio
Partial Public Module ssvfse


	''' <summary>
	''' Always appends a nine-field record that joins the insured's identification on the card with
	''' the current beneficiary's birth data, coverage and the carnetm flag.
	''' </summary>
	Function mef_1130() As Object

		indfsessv = ajouteindfsessv(indfsessv)

		fsessv(indfsessv).Fields = New String(8) {}
		fsessv(indfsessv).FieldsCount = 9
		fsessv(indfsessv).Type = 1130

		fsessv(indfsessv).Fields(0) = VITALE.assure.Fields(VITALE_TYPE_IDENTIFICATION)
		fsessv(indfsessv).Fields(1) = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
		' Val drops any padding and "00" restores two digits, so "7" becomes "07". An empty key (a
		' patient with no number yet) gives "00".
		fsessv(indfsessv).Fields(2) = CInt(Val(VITALE.assure.Fields(VITALE_CLE_MATRICULE))).ToString("00")

		fsessv(indfsessv).Fields(3) = VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)
		fsessv(indfsessv).Fields(4) = VITALE.benef(benec).Fields(VITALE_RANG_GEMELLAIRE)
		fsessv(indfsessv).Fields(5) = VITALE.benef(benec).Fields(VITALE_QUALITE)

		' The two branches write the same values, so the coverage fields are filled when
		' codeCouvertureRenseigne, avecAdr, fsesansvitale, fseTLA or mode_desynchro holds. A TLA
		' claim with a coverage code fails the first test but passes the second. Both fields are
		' blank only when none of these holds.
		If (facfse.ident.codeCouvertureRenseigne And facfse.ident.fseTLA = False) Or facfse.ident.avecAdr Then
            fsessv(indfsessv).Fields(6) = facfse.ident.couvfse(indicefse).ald
            ' CInt followed by "0000" pads the situation to four digits, so 12 is written as
            ' "0012".
            fsessv(indfsessv).Fields(7) = CInt(facfse.ident.couvfse(indicefse).situation).ToString("0000")
        Else
            If (facfse.ident.fsesansvitale) Or (facfse.ident.fseTLA) Or (facfse.ident.mode_desynchro) Then
                fsessv(indfsessv).Fields(6) = facfse.ident.couvfse(indicefse).ald
                fsessv(indfsessv).Fields(7) = CInt(facfse.ident.couvfse(indicefse).situation).ToString("0000")
            Else
                fsessv(indfsessv).Fields(6) = ""
                fsessv(indfsessv).Fields(7) = ""
            End If

        End If


        ' Because comparison ignores case, a lowercase "o" also passes and is copied unchanged.
        ' Any other value gives a blank field.
        If facfse.ident.carnetm = "O" Then
            fsessv(indfsessv).Fields(8) = facfse.ident.carnetm
        Else
            fsessv(indfsessv).Fields(8) = ""
        End If

        ' The result is a boxed Short of 1 whether or not anything was appended.
        mef_1130 = CShort(1)

	End Function
	Function mef_1140() As Object


		' VB string comparison treats Nothing as equal to "", so a missing field also prevents the
		' record from being added. Both fields 5 and 7 must be present.
		If (situcps(situec).Fields(5) <> "" And situcps(situec).Fields(7) <> "") Then
			indfsessv = ajouteindfsessv(indfsessv)
			fsessv(indfsessv).Fields = New String(2) {}
			fsessv(indfsessv).FieldsCount = 3
			fsessv(indfsessv).Type = 1140

			fsessv(indfsessv).Fields(0) = situcps(situec).Fields(4)
			fsessv(indfsessv).Fields(1) = situcps(situec).Fields(5)
			fsessv(indfsessv).Fields(2) = StringUtil.ucasejc(situcps(situec).Fields(7))
		End If
		mef_1140 = CShort(1)


	End Function
	Function mef_1150() As Object


		' Field 10 of the current situation is the only trigger. Field 4 is always the constant
		' "2".
		If situcps(situec).Fields(10) <> "" Then
			indfsessv = ajouteindfsessv(indfsessv)

			fsessv(indfsessv).Fields = New String(4) {}
			fsessv(indfsessv).FieldsCount = 5
			fsessv(indfsessv).Type = 1150

			fsessv(indfsessv).Fields(0) = situcps(situec).Fields(8)
			fsessv(indfsessv).Fields(1) = situcps(situec).Fields(9)
			fsessv(indfsessv).Fields(2) = StringUtil.ucasejc(bloc1cps.Fields(5))
			fsessv(indfsessv).Fields(3) = StringUtil.ucasejc(bloc1cps.Fields(6))
			fsessv(indfsessv).Fields(4) = "2"
		End If
		mef_1150 = CShort(1)


	End Function
	Function mef_1151() As Object


		' Trim lets a padded category such as " 6" match. The record is added only for categories
		' 6 or 8, and only when situation field 10 is also set.
		If Trim(bloc1cps.Fields(1)) = "6" Or Trim(bloc1cps.Fields(1)) = "8" Then
			If situcps(situec).Fields(10) <> "" Then
				indfsessv = ajouteindfsessv(indfsessv)

				fsessv(indfsessv).Fields = New String(1) {}
				fsessv(indfsessv).FieldsCount = 2
				fsessv(indfsessv).Type = 1151

				' Mid keeps at most the first 10 characters. A shorter value is copied whole.
				fsessv(indfsessv).Fields(0) = Mid(bloc1cps.Fields(2), 1, 10)
				fsessv(indfsessv).Fields(1) = bloc1cps.Fields(3)
			End If
		End If
		mef_1151 = CShort(1)

	End Function
	Function mef_1160() As Object


		indfsessv = ajouteindfsessv(indfsessv)

		fsessv(indfsessv).Fields = New String(1) {}
		fsessv(indfsessv).FieldsCount = 2
		fsessv(indfsessv).Type = 1160

		' Always appended, even when the beneficiary's certified number fields are empty.
		fsessv(indfsessv).Fields(0) = VITALE.benef(benec).Fields(VITALE_NIR_CERTIFIE)
		fsessv(indfsessv).Fields(1) = VITALE.benef(benec).Fields(VITALE_CLE_NIR_CERTIFIE)
		mef_1160 = CShort(1)

	End Function
	Function mef_1170() As Object

		indfsessv = ajouteindfsessv(indfsessv)

		fsessv(indfsessv).Fields = New String(0) {}
		fsessv(indfsessv).FieldsCount = 1
		fsessv(indfsessv).Type = 1170

        ' The single field holds whatever LireParametre returns for DATE_REF_OPPV from bdd.
        fsessv(indfsessv).Fields(0) = LireParametre(bdd, "DATE_REF_OPPV", "")
        mef_1170 = CShort(1)

	End Function
	Function mef_1180() As Object


		indfsessv = ajouteindfsessv(indfsessv)

		fsessv(indfsessv).Fields = New String(6) {}
		fsessv(indfsessv).FieldsCount = 7

		fsessv(indfsessv).Type = 1180

		fsessv(indfsessv).Fields(0) = facfse.ident.IPS
        fsessv(indfsessv).Fields(1) = facfse.ident.topMT
        fsessv(indfsessv).Fields(2) = ""
        fsessv(indfsessv).Fields(3) = ""
        ' The names are written only when IPS is "O" or "M". Otherwise fields 4 and 5 stay blank.
        Select Case facfse.ident.IPS

            Case "O", "M"

                ' Each branch gives the same result as taking the first 25 characters. A
                ' 30-character surname keeps characters 1 to 25, and first names are cut the same
                ' way at 15.
                If Len(StringUtil.ucasejc(Trim(facfse.ident.nomOriente))) <= 25 Then
                    fsessv(indfsessv).Fields(4) = StringUtil.ucasejc(Trim(facfse.ident.nomOriente))
                Else
                    fsessv(indfsessv).Fields(4) = Mid(StringUtil.ucasejc(Trim(facfse.ident.nomOriente)), 1, 25)
                End If
                If Len(StringUtil.ucasejc(Trim(facfse.ident.prenomOriente))) <= 15 Then
                    fsessv(indfsessv).Fields(5) = StringUtil.ucasejc(Trim(facfse.ident.prenomOriente))
                Else
                    fsessv(indfsessv).Fields(5) = Mid(StringUtil.ucasejc(Trim(facfse.ident.prenomOriente)), 1, 15)
                End If

            Case Else

                fsessv(indfsessv).Fields(4) = ""
                fsessv(indfsessv).Fields(5) = ""
        End Select
        ' Only the values "O" and "C" give "O". A null character, any other value, or an empty
        ' value gives a blank.
        If vbcartecps.optioncoordination = vbNullChar Then
            fsessv(indfsessv).Fields(6) = ""
        Else
            If vbcartecps.optioncoordination = "O" Or vbcartecps.optioncoordination = "C" Then
                fsessv(indfsessv).Fields(6) = "O"
            Else
                fsessv(indfsessv).Fields(6) = ""
            End If
        End If
        ' This line runs after the coordination test and overrides it. A situation whose field 12
        ' is "1" forces "O" even when optioncoordination is blank.
        If situcps(situec).Fields(12) = "1" Then fsessv(indfsessv).Fields(6) = "O"

        mef_1180 = CShort(1)

	End Function
	Function mef_1211() As Object


		' The record exists only when a prescriber id is present. In that case datpres must hold a
		' date CDate can parse, because it is converted without the empty check used in mef_1212.
		If facfse.ident.idprescripteur <> "" Then

			indfsessv = ajouteindfsessv(indfsessv)

			fsessv(indfsessv).Fields = New String(6) {}
			fsessv(indfsessv).FieldsCount = 7
			fsessv(indfsessv).Type = 1211

			' The id is split into its first 8 characters and its last character. A 9-character id
			' "123456789" gives "12345678" and "9".
			fsessv(indfsessv).Fields(0) = Left(facfse.ident.idprescripteur, 8)
			fsessv(indfsessv).Fields(1) = Right(facfse.ident.idprescripteur, 1)

			' Only the calendar day is kept. The time part is always written as "0000", giving 12
			' characters.
			fsessv(indfsessv).Fields(2) = CDate(facfse.ident.datpres).ToString("yyyyMMdd") & "0000"

			fsessv(indfsessv).Fields(3) = facfse.ident.idprescription

            ' When typps is "A", the RPPS number comes from the claim. Otherwise it is taken from
            ' bloc1cps, but only for categories 6 or 8 compared without Trim, so a padded "6 "
            ' leaves both fields blank.
            If typps = "A" Then
                fsessv(indfsessv).Fields(4) = Left(facfse.ident.noRPPS, 10)
                fsessv(indfsessv).Fields(5) = Right(facfse.ident.noRPPS, 1)
            Else
                If bloc1cps.Fields(1) = "6" Or bloc1cps.Fields(1) = "8" Then
                    fsessv(indfsessv).Fields(4) = Left(bloc1cps.Fields(2), 10)
                    fsessv(indfsessv).Fields(5) = Mid(bloc1cps.Fields(3), 1, 1)
                Else
                    fsessv(indfsessv).Fields(4) = ""
                    fsessv(indfsessv).Fields(5) = ""
                End If
            End If

            fsessv(indfsessv).Fields(6) = facfse.ident.idstructure
		End If

		mef_1211 = CShort(1)

	End Function
	Function mef_1212() As Object

		indfsessv = ajouteindfsessv(indfsessv)
		fsessv(indfsessv).Fields = New String(0) {}
		fsessv(indfsessv).FieldsCount = 1
		fsessv(indfsessv).Type = 1212

		' The record is always appended. An empty datpres gives a blank field instead of the CDate
		' error it would otherwise raise.
		If facfse.ident.datpres = "" Then
            fsessv(indfsessv).Fields(0) = ""
        Else
            fsessv(indfsessv).Fields(0) = CDate(facfse.ident.datpres).ToString("yyyyMMdd") & "0000"
        End If


        mef_1212 = CShort(1)

	End Function
	Function mef_1213() As Object

		If facfse.ident.idprescripteur <> "" Then

            indfsessv = ajouteindfsessv(indfsessv)
            fsessv(indfsessv).Fields = New String(7) {}
            fsessv(indfsessv).FieldsCount = 8
            fsessv(indfsessv).Type = 1213

            fsessv(indfsessv).Fields(0) = Left(facfse.ident.idprescripteur, 8)
            fsessv(indfsessv).Fields(1) = Right(facfse.ident.idprescripteur, 1)

            ' The specialty is padded to two digits, so 5 becomes "05". Unlike mef_1211, the RPPS
            ' fields below always come from noRPPS, whatever typps is.
            fsessv(indfsessv).Fields(2) = facfse.ident.speciaprescripteur.ToString("00")

            fsessv(indfsessv).Fields(3) = CDate(facfse.ident.datpres).ToString("yyyyMMdd") & "0000"
            fsessv(indfsessv).Fields(4) = facfse.ident.idprescription
            fsessv(indfsessv).Fields(5) = Left(facfse.ident.noRPPS, 10)
            fsessv(indfsessv).Fields(6) = Right(facfse.ident.noRPPS, 1)
            fsessv(indfsessv).Fields(7) = facfse.ident.idstructure

        End If
		mef_1213 = CShort(1)

	End Function
	Function mef_1214() As Object


		' The layout matches mef_1213, but it is written only for a volunteer claim that also has
		' a prescriber id.
		If facfse.ident.idprescripteur <> "" And facfse.ident.benevole Then


            indfsessv = ajouteindfsessv(indfsessv)

            fsessv(indfsessv).Fields = New String(7) {}
            fsessv(indfsessv).FieldsCount = 8
            fsessv(indfsessv).Type = 1214


            fsessv(indfsessv).Fields(0) = Left(facfse.ident.idprescripteur, 8)
            fsessv(indfsessv).Fields(1) = Right(facfse.ident.idprescripteur, 1)

            fsessv(indfsessv).Fields(2) = facfse.ident.speciaprescripteur.ToString("00")

            fsessv(indfsessv).Fields(3) = CDate(facfse.ident.datpres).ToString("yyyyMMdd") & "0000"

            fsessv(indfsessv).Fields(4) = facfse.ident.idprescription

            fsessv(indfsessv).Fields(5) = Left(facfse.ident.noRPPS, 10)
            fsessv(indfsessv).Fields(6) = Right(facfse.ident.noRPPS, 1)
            fsessv(indfsessv).Fields(7) = facfse.ident.idstructure


        End If
		mef_1214 = CShort(1)

	End Function
	Function mef_1220() As Object

		If facfse.ident.atnbjours <> "" Then

            indfsessv = ajouteindfsessv(indfsessv)

            fsessv(indfsessv).Fields = New String(1) {}
            fsessv(indfsessv).FieldsCount = 2
            fsessv(indfsessv).Type = 1220

            fsessv(indfsessv).Fields(0) = facfse.ident.atnbjours
            ' Unlike the prescription dates, the real hour and minute are kept. An end date with
            ' no time gives a value ending in "0000".
            fsessv(indfsessv).Fields(1) = CDate(facfse.ident.atdatefin).ToString("yyyyMMddHHmm")

        End If

        mef_1220 = CShort(1)

    End Function

    Function mef_1230() As Object


        ' Length is read directly, so origine_prescription must not be Nothing. Only its first
        ' character is written.
        If (facfse.ident.origine_prescription.Length > 0) Then
            indfsessv = ajouteindfsessv(indfsessv)
            fsessv(indfsessv).Fields = New String(0) {}
            fsessv(indfsessv).FieldsCount = 1
            fsessv(indfsessv).Type = 1230
            fsessv(indfsessv).Fields(0) = Left(facfse.ident.origine_prescription, 1)
        End If
        mef_1230 = CShort(1)
    End Function

End Module
End Namespace
