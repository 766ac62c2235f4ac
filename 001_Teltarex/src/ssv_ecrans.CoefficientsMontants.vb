' Handles coefficient entry for the prestations of a billing form and keeps the shared prestation
' structures in step. Keystrokes are filtered by maj_coeff_KeyPress, and the text is normalised by
' maj_coeff_Change, which then calls maj_montant_paye_coef to recompute and store the paid amount.
' Form row Index maps to prest(Index + 1) and to DecSP1(Index). The helpers count coded acts, find
' an act's CCAM rank, turn a typed coefficient into the rounded hundredths string, and load a
' prestation's code and price. Option Compare Text makes every string "=" here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports Teleservices

Partial Module ssv_ecrans

    ' maj du montant payé au moment d'un changement de coeff
	Public Sub maj_montant_paye_coef(ByVal Index As Short, ByRef f As Object)
		
		Dim montantcomp As Double
		Dim t_montant_paye As Double
		Dim absi As Double
		
		Dim montant_paye_normal As Double
		Dim somme As Double
		
		Dim sL As String = ""
		Dim prix As Double
		
		Dim qualifdep As String = ""
		
		Dim i As Short
		
		' The price with a blank complement is the fallback unit price when the simple act lookup
		' finds nothing.
		montant_paye_normal = ZenveLio.Interface_entree_complementaire.setComplementActe(0, ZenveLio.Strfse.facfse.prest(Index + 1).presta_Renamed, " ", 0)
		
		' A positive result means the lookup succeeded and filled prix, which then takes
		' precedence as the unit price.
		i = ZenveLio.Interface_entree_librairie.RechercheActeSimple(ZenveLio.Strfse.facfse.prest(Index + 1).presta_Renamed, 1, i, "", prix, sL, qualifdep)
		If i > 0 Then
			montantcomp = prix
		Else
			montantcomp = montant_paye_normal
		End If
		' Only the first row adds the complement surcharge, as the difference from the normal
		' price. For example, normal 10 and with the complement 15 give absi 5.
		If Index = 0 Then
			'complement de la premiere prestation
			t_montant_paye = ZenveLio.Interface_entree_complementaire.setComplementActe(0, (ZenveLio.Strfse.facfse.prest(1).presta_Renamed), UCase(f.Ccomplement.Text), 0)
			
			absi = t_montant_paye - montant_paye_normal
		Else
			absi = 0
		End If
		
		'meme formule de caclul pour les deux cas : 1ere ou autres prestation
		'mise à jour de la derniere prestation
		somme = f.coeff(Index).text
		
		ZenveLio.Strfse.facfse.prest(Index + 1).coefficient = somme
		
		ZenveLio.structures_publiques_librairie.DecSP1(Index).coef = CStr(somme)
		
		' Unit price times coefficient plus surcharge: for example, 2.5 × 3 + 5 gives 12.5.
		ZenveLio.Strfse.facfse.prest(Index + 1).montantpaye = montantcomp * somme + absi
		
		' The amount is passed in hundredths, so 12.5 is sent as 1250.
		f.montant(Index).text = PrixCadreDroite(ZenveLio.Strfse.facfse.prest(Index + 1).montantpaye * 100, iOffSetCCAM, 0, 0, Nothing, Nothing)
		
		ZenveLio.Strfse.facfse.prest(Index + 1).complementp = UCase(f.Ccomplement.Text)
		
		ZenveLio.Strfse.facfse.prest(Index + 1).rembcomp = 0
		
		' Totals for the whole FSE are recomputed after this row changes; the last flag is true
		' only for accident regime "08".
		ZenveLio.Interface_entree_librairie.recalculMontantsFse(True, True, (ZenveLio.Strfse.facfse.ident.regime_accident_de_travail = "08"))
        ZenveLio.interface_entree_vitale.DET_ChargementTravail("", -1, -1)
		
	End Sub
	Public Sub maj_coeff_Change(ByRef Index As Short, ByRef f As Object)
		Dim chaine As String
		Dim iPosSEP As Short
		Dim Part1 As String
		
		Dim Part2 As String
		Dim sTmp As String
		
		' Hidden rows are neither normalised nor recalculated.
		If f.coeff(Index).Visible = False Then
			Exit Sub
		End If
		chaine = f.coeff(Index).text
		
		' IndexOf is zero-based, so a comma in first position fails the "> 0" test and the whole
		' text stays in Part1.
		iPosSEP = chaine.IndexOf(",")
		
		Part1 = chaine
		Part2 = ""
		If iPosSEP > 0 Then
			Part1 = VB.Left(chaine, iPosSEP)
			Part2 = VB.Right(chaine, (chaine.Length - iPosSEP) - 1)
		End If
		
		sTmp = Part1 & Part2
		
		' An integer part over 4 digits is clamped, so "12345,6" becomes "9999,99".
		If Part1.Length > 4 Then
			Part1 = "9999"
			Part2 = "99"
			f.coeff(Index).SelectionStart = 999
		End If
		
		
		' Decimals are cut to 2 digits without rounding, so "1,234" becomes "1,23".
		If Part2.Length > 2 Then
			Part2 = VB.Left(Part2, 2)
			f.coeff(Index).SelectionStart = 999
		End If
		
		sTmp = Part1
		' A trailing comma is kept, so "3," survives while the user is still typing decimals.
		If Part2.Length > 0 Or iPosSEP > 0 Then
			sTmp = sTmp & "," & Part2
		End If
		
		f.coeff(Index).text = sTmp
		' A SelectionStart of 999 is past any possible length and places the caret at the end
		' after a rewrite.
		If sTmp <> chaine Then
			f.coeff(Index).SelectionStart = 999
		End If
		
		' gestion des erreurs de saisie
		If Not IsNumeric(f.coeff(Index).text) Then
			f.coeff(Index).text = "1"
		End If
		' Only rows holding a prestation trigger the amount update and the button refresh.
		If ZenveLio.Strfse.facfse.prest(Index + 1).num_prestation > 0 Then
			maj_montant_paye_coef(Index, f)
			f.maj_bouton_frm()
		End If
		
	End Sub
	''' <summary>
	''' The comparison is case-insensitive, so "ik" also counts as an allowance.
	''' </summary>
	Function estIndemnite(ByVal presta As String) As Boolean
		
		estIndemnite = False
		If presta = "IK" Or presta = "IKM" Or presta = "IKS" Or presta = "ID" Then
			estIndemnite = True
		End If
		
	End Function
	''' <summary>
	''' Returns how many CCAM acts occur up to and including the num_acte_absolu-th coded act. For
	''' acts general, CCAM, CCAM, position 3 gives 2 and position 1 gives 0. A position that is not
	''' found also returns 0.
	''' </summary>
	Public Function getNumActeCCAM(ByVal num_acte_absolu As Integer) As Integer
		
		Dim i_ccam As Integer
		Dim G_ACTES_i As Integer
		Dim Index As Short
		
		i_ccam = 0
		G_ACTES_i = 0
		For Index = 0 To 99
			If ZenveLio.Strfse.facfse.prest(Index).num_prestation > 0 Then
				If ZenveLio.Strfse.facfse.prest(Index).presta_Renamed.Length > 0 Then
					If ZenveLio.Strfse.facfse.prest(Index).prestaCCAM Then
						i_ccam = i_ccam + 1
					End If
					G_ACTES_i = G_ACTES_i + 1
					If num_acte_absolu = G_ACTES_i Then
						Return i_ccam
					End If
				End If
			End If
		Next Index
		
        '  retournera 0 en cas d'erreur!!!
        Return 0
	End Function
	
    ' nombre de prestations codees dans la prise en charge
    ' avec iOptions = 1 que les actes generaux
    ' avec iOptions = 2 seulement les actes ccam
    ' avec iOptions = 3 que les actes generaux et ccam
    ' avec iOptions = 4 tous les actes
    Public Function nb_presta(ByRef iOptions As Short) As Short

        Dim i As Short
        Dim nb_Acte_general As Integer
        Dim nb_Acte_ccam As Integer
        Dim nb_Acte_Indemnite As Integer

        nb_Acte_general = 0
        nb_Acte_ccam = 0
        nb_Acte_Indemnite = 0
        For i = 0 To 99
            If ZenveLio.Strfse.facfse.prest(i).num_prestation > 0 Then
                ' An entry with a number but no code is skipped and not counted.
                If ZenveLio.Strfse.facfse.prest(i).presta_Renamed Is Nothing Then
                    GoTo suite
                End If
                If ZenveLio.Strfse.facfse.prest(i).presta_Renamed.Length > 0 Then
                    If ZenveLio.Strfse.facfse.prest(i).prestaCCAM Then
                        nb_Acte_ccam = nb_Acte_ccam + 1
                    ElseIf (Not estIndemnite(ZenveLio.Strfse.facfse.prest(i).presta_Renamed)) Then
                        nb_Acte_general = nb_Acte_general + 1
                    Else
                        nb_Acte_Indemnite = nb_Acte_Indemnite + 1
                    End If
                End If
            End If
suite:
        Next i

        ' Any option outside 1 to 4 yields 0.
        Select Case iOptions
            Case 1
                Return nb_Acte_general
            Case 2
                Return nb_Acte_ccam
            Case 3
                Return nb_Acte_general + nb_Acte_ccam
            Case 4
                Return nb_Acte_general + nb_Acte_ccam + nb_Acte_Indemnite
            Case Else
                Return 0
        End Select
    End Function
	
    ' 09/08/01 FSE V11 arrondi pour former la clé reglementaire
    Public Function arrondi_ssv(ByRef n As Double) As String
        Dim s As String
        Dim iPos As Short
        Dim b_arrondi_sup As Boolean

        s = CStr(n)
        ' The first decimal is inspected only when CStr produced a comma as the decimal separator.
        iPos = InStr(1, s, ",", CompareMethod.Text)
        b_arrondi_sup = False
        If iPos > 0 Then
            ' A first decimal of 5 or more rounds up, so 123.5 gives "124". Otherwise Int(n + 0.5)
            ' gives the same result as truncation, so 123.4 gives "123".
            If Val(Mid(s, iPos + 1, 1)) >= 5 Then
                b_arrondi_sup = True
            End If
        End If
        If b_arrondi_sup Then
            arrondi_ssv = CStr(Int(n) + 1)
        Else
            arrondi_ssv = CStr(Int(n + 0.5))
        End If

    End Function
	' 09/08/01 FSE V11 conversion coeff
	Public Function ConvCoeff(ByRef s As String) As String
		Dim i As Short
        Dim nDouble As Double
		
		
        ' "Text1" is handled like empty input and yields "0".
        If s = "Text1" Then s = ""

        ' Three forms are accepted: a plain number ("2,5" gives "250"), a trailing slash ("3/"
        ' gives "300") and a fraction ("1/2" gives "50").
        i = InStr(s, "/", CompareMethod.Text)
        If i = 0 Then
            If s = "" Then
                ConvCoeff = "0"
            Else
                nDouble = CDbl(StringUtil.VerifSepDeci(s)) * 100
                ConvCoeff = arrondi_ssv(nDouble)
            End If
        ElseIf i = Len(s) Then
            nDouble = CDbl(Left(StringUtil.VerifSepDeci(s), Len(s) - 1)) * 100
            ConvCoeff = arrondi_ssv(nDouble)
        Else
            nDouble = (CDbl(Mid(StringUtil.VerifSepDeci(s), 1, (i - 1))) / CDbl(Mid(StringUtil.VerifSepDeci(s), i + 1))) * 100
            ConvCoeff = arrondi_ssv(nDouble)
        End If

    End Function
	
    ' maj coeff
    Public Sub maj_coeff_KeyPress(ByRef Index As Short, ByRef KeyAscii As Short, ByRef f As Object)
        Dim s As String

        ' Every keystroke resets the text colour to black.
        f.coeff(Index).ForeColor = System.Drawing.Color.Black

        Select Case KeyAscii
            ' Control characters pass untouched.
            Case 0 To 31
            Case 48 To 57
                ' The digit is tested as if appended at the end. It is refused when the converted
                ' value exceeds 8 characters, which happens from a coefficient of 1,000,000 upward
                ' (100000000 has 9 digits).
                s = ConvCoeff(f.coeff(Index).text + Chr(KeyAscii))
                If Len(s) > 8 Then
                    KeyAscii = 0
                End If
            ' The decimal separator and "/" are refused at the start of the field and once a slash
            ' is already present.
            Case Asc(StringUtil.SepDeci), 47
                If f.coeff(Index).SelectionStart = 0 Then
                    KeyAscii = 0
                    Exit Sub
                End If
                If InStr(f.coeff(Index).text, "/") > 0 Then
                    KeyAscii = 0
                Else
                End If
            ' Every other character is refused.
            Case Else
                KeyAscii = 0
        End Select

    End Sub

    ' charge la prestation
    Public Sub chargePrestation(ByVal Index As Short, ByVal posIndex As Short)
        Dim i_ccam As Integer = 1
        Dim sCodeCCAM As String = Nothing
        Dim prix As Double
        Dim sL As String
        Dim qualifdep As String
        Dim TypePresta As Short

        ' Type 3 takes the code_acte of the CCAM table and other types take the NGAP name. Number
        ' 500 skips the table read and keeps the code already stored.
        If TypeActe(Index, "", Nothing) = 3 Then
            If Not ZenveLio.Strfse.facfse.prest(Index).num_prestation = 500 Then
                Call SelEnrTb(ZenveLio.Strfse.facfse.prest(Index).num_prestation, PrestationCcam, IdErreurSelEnrTbMessageEtEnr0, "")
                ZenveLio.Strfse.facfse.prest(Index).presta_Renamed = Trim(PrestationCcam.Fields("code_acte").Value)
            End If
        Else
            If Not ZenveLio.Strfse.facfse.prest(Index).num_prestation = 500 Then
                Call SelEnrTb(ZenveLio.Strfse.facfse.prest(Index).num_prestation, PrestationNgap, IdErreurSelEnrTbMessageEtEnr0, "")
                ZenveLio.Strfse.facfse.prest(Index).presta_Renamed = Trim(PrestationNgap.Fields("nom").Value)
            End If
        End If

        i_ccam = 1
        sCodeCCAM = ""
        sL = ""
        qualifdep = ""
        ' i_ccam starts at 1 and is later stored as the quantity.
        TypePresta = ZenveLio.Interface_entree_librairie.RechercheActeSimple(ZenveLio.Strfse.facfse.prest(Index).presta_Renamed, i_ccam, TypePresta, sCodeCCAM, prix, sL, qualifdep)
        ' Only a successful lookup fills DecSP1(posIndex) and prest(Index). The coefficient is
        ' reset to "1" and the reimbursement base to 0.
        If TypePresta > 0 Then
            ZenveLio.structures_publiques_librairie.DecSP1(posIndex).pos = Index
            ZenveLio.structures_publiques_librairie.DecSP1(posIndex).coef = "1"
            ZenveLio.structures_publiques_librairie.DecSP1(posIndex).qte = i_ccam
            ' "COX" is replaced by the equivalent code returned by the lookup.
            If ZenveLio.Strfse.facfse.prest(Index).presta_Renamed = "COX" Then
                ' 07/07/2004 V20.2  p-e tolerance FSE Mut SCP
                ZenveLio.Strfse.facfse.prest(Index).presta_Renamed = sCodeCCAM
            End If
            ' 13/11/2007 V7.2
            ' format INAM
            ' rempli les champs équivalent et complément de la structure publique librairie
            ZenveLio.structures_publiques_librairie.DecSP1(posIndex).acte = ZenveLio.Strfse.facfse.prest(Index).presta_Renamed
            ZenveLio.structures_publiques_librairie.DecSP1(posIndex).prix_acte = prix
            ZenveLio.structures_publiques_librairie.DecSP1(posIndex).acte_equiv = sCodeCCAM
            ' 05/03/2008 V,7,4
            ZenveLio.structures_publiques_librairie.DecSP1(posIndex).complement_prest = sL

            ' Under AME the expense qualifier is forced to "N" and overrides the looked-up value.
            If ZenveLio.Strfse.facfse.ident.en_AME Then
                ZenveLio.structures_publiques_librairie.DecSP1(posIndex).qualif_depense = "N"
                ZenveLio.Strfse.facfse.prest(Index).qualifdep = "N"
            Else
                ZenveLio.structures_publiques_librairie.DecSP1(posIndex).qualif_depense = qualifdep
                ZenveLio.Strfse.facfse.prest(Index).qualifdep = qualifdep
            End If
            ZenveLio.Strfse.facfse.prest(Index).quantite = i_ccam
            ZenveLio.Strfse.facfse.prest(Index).prixunitaire = prix
            ZenveLio.Strfse.facfse.prest(Index).baseremb = 0
        End If

    End Sub


	
End Module
