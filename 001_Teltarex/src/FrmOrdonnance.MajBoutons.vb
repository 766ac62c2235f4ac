' Refreshes the prescription form's buttons, checkboxes, labels and price summaries from the
' current prescription (OrdonnanceEnCours), the selected medicament (MedicamentEnCours) and the
' interaction results (OrdonnanceTraitement), and fills the standard-prescription, dosage and ATC
' class combos. MajBoutonsFrm is the central refresh and calls
' rafraichirBoutonsImprimerEnregistrer for the save and print buttons; both read ModeForm, where
' mode 3 turns editing off and mode 4 turns printing off. InitCPosologie must leave its "Nouvelle
' Posologie" item last, because the position counter and the save-dosage button depend on it.
' Option Compare Text makes every string comparison here case-insensitive, including the
' placeholder-text checks.
Option Compare Text

Imports TeleTransmission.TransmissionUtil
Imports TeleTransmission
Imports Telepaiement.PaiementUtil
Imports Telepaiement
Imports TeleVitale.VitaleUtil
Imports Teleservices.BaseUtil.PSSGBD
Imports Teleservices.BaseUtil
Imports Teleservices.ImprimanteUtil
Imports Teleservices.fonctionsCommunes
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class FrmOrdonnance
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Declared WithEvents so that handlers using Handles clauses can bind to these controls.
	''' </summary>
	Public WithEvents _SSubstitution_1 As CheckBox
	Public WithEvents _SSubstitution_0 As CheckBox
	Public WithEvents DatePrescription As TextBox
	Public WithEvents TNom As TextBox
	Public WithEvents memo As TextBox
	Public WithEvents BEnregistrer As Button
	Public WithEvents BImprimer As Button
	Public WithEvents BImprimerSansConsentement As Button
	Public WithEvents BAnnuler As Button
	Public WithEvents BAlerte As Button
	Public WithEvents BSupprimer As Button
	Public WithEvents BRenouvelementOrdo As Button
	Public WithEvents FlgStandard As CheckBox
	Public WithEvents FlgChronique As CheckBox
	Public WithEvents BRmo As Button
	Public WithEvents cbSansEntete As CheckBox
	Public WithEvents btPharmacie As Button

#Region "Combos"

	''' <summary>
	''' Fills COrdoStandard with the current doctor's standard prescriptions, stored as docu_data
	''' rows with num_patient 0.
	''' </summary>
	Private Sub InitOrdoStandard()
		Dim R21 As DAO.Recordset = Nothing

		With COrdoStandard
			'Init des items des ordonnance types

			.Items.Clear()
			' The list is left empty when the personal-list menu is checked and the current doctor
			' is not the titulaire; in every other case it is loaded.
			If FrmMdi.Menu_prescription_listeperso.Checked = False Or Medecin.NumMedecin = Medecin.NumMedecinTitulaire Then
				OuvertureTable(db_docu, R21, "docu_data", 0, False, "")
				R21.Index = "classe-num_medecin-num_patient"
				' Seek jumps to the first row matching (classe, doctor, patient 0) in index order,
				' so all matching rows follow one another.
				R21.Seek("=", BasCommun.Med, Medecin.NumMedecin, 0)

				While Not R21.EOF And Not R21.NoMatch
					' Because the scan starts at the seek position, it stops at the first row
					' whose key no longer matches.
					If R21.Fields("classe").Value <> BasCommun.Med Or R21.Fields("num_medecin").Value <> Medecin.NumMedecin Or R21.Fields("num_patient").Value <> 0 Then Exit While
					.Items.Add(New VB6.ListBoxItem(BasChaine.Reduc(R21.Fields("nom").Value), R21.Fields("num").Value))
					R21.MoveNext()
				End While
				R21.Close()
				R21 = Nothing
			End If
			.Text = "Prescriptions standards"
			'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet FrmMdi.Menu_prescription_listeperso. Cliquez pour plus d'informations.
			.Tag = CStr(FrmMdi.Menu_prescription_listeperso.Checked)
			' Caps the combo font at 10 points; smaller fonts are kept.
			If .Font.SizeInPoints > 10 Then .Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeSize(.Font, 10)
		End With

	End Sub

	''' <summary>
	''' Loads the saved dosages for one medicament, ordered by num, each item carrying its num as
	''' item data.
	''' </summary>
	Private Sub InitCPosologie(ByRef CPosologie As ComboBox, ByRef NumMedicament As String)

		Dim R21 As DAO.Recordset = Nothing
		Dim Filtre As String

		CPosologie.Items.Clear()
		CPosologie.Text = ""
		'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet zerosivide(). Cliquez pour plus d'informations.
		If zerosivide(NumMedicament) > 0 Then
			Filtre = "WHERE nummed = '" & NumMedicament & "'"
			R21 = SqlSelect(db_loc, "med_posologie", Filtre, "num", "", "", "", 0, False)
			While Not R21.EOF
				CPosologie.Items.Add(New VB6.ListBoxItem(R21.Fields("nom").Value, R21.Fields("num").Value))
				R21.MoveNext()
			End While
			R21.Close()
			R21 = Nothing
		End If
		' Always added last with data 0, so the list is never empty; MajBoutonsFrm treats the last
		' index as this placeholder.
		CPosologie.Items.Add(New VB6.ListBoxItem("Nouvelle Posologie", 0))

	End Sub

#End Region

	Private Sub MajBoutonsFrm()
		Dim Libelle As String, i As Short

		' Lets callers suppress the whole refresh while this flag is set.
		If bloqueMajBoutonsFrm Then Exit Sub

		Dim ch As String = ""

		CommunMajNouveauBoutonsFrm(Me)

		BAnnuler.Enabled = (ModeForm <> 3)

		With OrdonnanceEnCours
			' A prescription counts as old only when it is not chronic, not standard, not from
			' another doctor and not dated today; the result is written back to OrdonnanceEnCours.
			.FlgAncien = Not .FlgChronique And Not .FlgStandard And Not .FlgAutreMedecin And .DatePrescription <> sDateJour
			FlgAncien.Checked = .FlgAncien
			FlgAncien.Visible = False
			FlgChronique.Checked = .FlgChronique
			FlgChronique.Enabled = (ModeForm <> 3)
			FlgStandard.Checked = .FlgStandard
			FlgStandard.Enabled = (ModeForm <> 3)
			FlgAutreMedecin.Checked = .FlgAutreMedecin
			FlgAutreMedecin.Enabled = (ModeForm <> 3)
			' IdSubstitution 1 checks box 0 and 2 checks box 1; any other value leaves both
			' unchecked.
			_SSubstitution_0.Checked = (.IdSubstitution - 1) = 0
			_SSubstitution_1.Checked = (.IdSubstitution - 1) = 1
			DatePrescription.Visible = Not .FlgChronique And Not .FlgStandard
			Ldateprescription.Visible = DatePrescription.Visible
			DatePrescription.Enabled = (ModeForm <> 3)
			' A count of 6 shows the do-not-renew label in blue; any other positive count is shown
			' in red, and zero gives the plain label.
			If .NbRenouvellement = 6 Then
				BRenouvelementOrdo.Text = "A ne pas renouveler"
				BRenouvelementOrdo.ForeColor = System.Drawing.Color.Blue
			ElseIf .NbRenouvellement > 0 Then
				BRenouvelementOrdo.Text = "Renouveler " & CStr(.NbRenouvellement) & " fois"
				BRenouvelementOrdo.ForeColor = System.Drawing.Color.Red
			Else
				BRenouvelementOrdo.Text = "Renouvellement"
				BRenouvelementOrdo.ForeColor = System.Drawing.Color.Black
			End If
			BRenouvelementOrdo.Enabled = (ModeForm <> 3)
			' Duplication needs NumOrdo above 1, the same threshold
			' rafraichirBoutonsImprimerEnregistrer uses to switch to "Modifier", and no unsaved
			' changes.
			BDupliquer.Enabled = (.NumOrdo > 1) And Not .FlgModifiee
		End With

		rafraichirBoutonsImprimerEnregistrer()

		Dim pharmacieSurOrdo As Boolean = False
		' The first medicament flagged FlgTSO shows the pharmacy button flat and ends the scan.
		' FlgPharmaciePossible only shows it. This method only ever turns visibility on.
		For j As Integer = 0 To OrdonnanceEnCours.NbMedicament - 1
			If OrdonnanceEnCours.Medicament(j).Posologie.FlgTSO Then
				btPharmacie.Visible = True
				btPharmacie.FlatStyle = FlatStyle.Flat
				pharmacieSurOrdo = True
				Exit For
			ElseIf OrdonnanceEnCours.Medicament(j).Posologie.FlgPharmaciePossible Then
				btPharmacie.Visible = True
			End If
		Next
		If cbSansEntete.Checked Then
			btPharmacie.Visible = True
		End If
		' A flat style therefore marks a TSO medicament on the prescription; otherwise the
		' standard style is used.
		If Not pharmacieSurOrdo And btPharmacie.Visible Then
			btPharmacie.FlatStyle = FlatStyle.Standard
		End If

		With OrdonnanceTraitement
			BAlerte.Enabled = True
			' Level 0 gives black, 1 gives orange, and any other value, negative ones included,
			' gives red.
			If OrdonnanceTraitement.NiveauAlerte = 0 Then
				BAlerte.ForeColor = System.Drawing.Color.Black
			ElseIf OrdonnanceTraitement.NiveauAlerte = 1 Then
				BAlerte.ForeColor = System.Drawing.Color.Orange
			Else
				BAlerte.ForeColor = System.Drawing.Color.Red
			End If

			If .Interaction_Renamed Is Nothing Then
				BRmo.ForeColor = System.Drawing.Color.Black
			Else
				If UBound(.Interaction_Renamed) >= 5 Then ' on ne traite pas encore les alertes du 6
					' When element 5 is non-zero, the colour flips between red and black on each
					' call, so repeated refreshes make the button alternate.
					If .Interaction_Renamed(5) = 0 Then
						BRmo.ForeColor = System.Drawing.Color.Black
					ElseIf BRmo.ForeColor = System.Drawing.Color.Red Then
						BRmo.ForeColor = System.Drawing.Color.Black
					Else
						BRmo.ForeColor = System.Drawing.Color.Red
					End If
				Else
					BRmo.ForeColor = System.Drawing.Color.Black
				End If
			End If
		End With

		' The dosage uses 7, not 6, as its do-not-renew value.
		If MedicamentEnCours.Posologie.NbRenouvellement = 7 Then
			BrenouvelementPoso.Text = "A ne pas renouveler"
			BrenouvelementPoso.ForeColor = System.Drawing.Color.Blue
		ElseIf MedicamentEnCours.Posologie.NbRenouvellement > 0 Then
			BrenouvelementPoso.Text = "Renouveler " & CStr(MedicamentEnCours.Posologie.NbRenouvellement) & " fois"
			BrenouvelementPoso.ForeColor = System.Drawing.Color.Red
		Else
			BrenouvelementPoso.Text = "Renouvellement"
			BrenouvelementPoso.ForeColor = System.Drawing.Color.Black
		End If

		BImprimer.ForeColor = System.Drawing.Color.DarkViolet

		' These controls are switched off after the normal enabling above, so this block overrides
		' earlier results.
		If base_med_obselete Then
			BAlerte.Enabled = False
			BRmo.Enabled = False
			TNom.Enabled = False
			lnom.Items.Clear()
			lnom.Enabled = False
			BEnregistrer.Enabled = False
			BImprimer.Enabled = False
			BImprimerSansConsentement.Enabled = False
			COrdoAnc.Enabled = False
			COrdoStandard.Enabled = False
		End If

		If (_PixelsToTwipsX(lnom.Width) <> MemLnomWidth) And MemLnomWidth <> 0 And 0 Then 'gestion du redimensionnement de la fenêtre
			lnom.Left = _TwipsToPixelsX(MemLnomLeft)
			lnom.Height = _TwipsToPixelsY(MemLnomHeight)
			lnom.Width = _TwipsToPixelsX(MemLnomWidth)
			lnom.Refresh()
		End If

		MemLnomWidth = 0

		If FlgChronique.Checked Then
			FlgStandard.Checked = False
		End If

		' Shows the position as n/m, where m leaves out the trailing placeholder. For example,
		' three saved dosages give four items: index 1 shows "2/3", and index 3 (the placeholder)
		' blanks the text.
		If (MedicamentEnCours.Posologie.NumPosologie = 0) Or (CPosologie.SelectedIndex >= CPosologie.Items.Count - 1) Then
			TNumPoso.Text = ""
		Else
			TNumPoso.Text = CStr(CPosologie.SelectedIndex + 1) & "/" & CStr(CPosologie.Items.Count - 1)
		End If

		' Blue means chained dosing: several dosage entries, or one entry with more than one
		' intake.
		Select Case MedicamentEnCours.Posologie.NbPoso
			Case 0
				BChainage.ForeColor = System.Drawing.Color.Black
			Case 1
				If MedicamentEnCours.Posologie.poso(0).NbPrise > 1 Then
					BChainage.ForeColor = System.Drawing.Color.Blue
				Else
					BChainage.ForeColor = System.Drawing.Color.Black
				End If
			Case Else
				BChainage.ForeColor = System.Drawing.Color.Blue
		End Select

		' The simple quantity, frequency and duration fields are editable only when the chaining
		' colour is black.
		CQuantitePoso.Enabled = BChainage.ForeColor = System.Drawing.Color.Black
		CFrequencePoso.Enabled = BChainage.ForeColor = System.Drawing.Color.Black
		CDureePoso.Enabled = BChainage.ForeColor = System.Drawing.Color.Black
		NbUnitePoso.Enabled = BChainage.ForeColor = System.Drawing.Color.Black

		If CFrequencePoso.SelectedIndex >= 0 Then
			' Ajustement Frequence
			If VB6.GetItemData(CFrequencePoso, CFrequencePoso.SelectedIndex) >= 117 And VB6.GetItemData(CFrequencePoso, CFrequencePoso.SelectedIndex) <= 121 Then
				NbFrequencePoso.Enabled = False
			Else
				NbFrequencePoso.Enabled = BChainage.ForeColor = System.Drawing.Color.Black
			End If
		Else
			NbFrequencePoso.Enabled = BChainage.ForeColor = System.Drawing.Color.Black
		End If

		NbDureePoso.Enabled = BChainage.ForeColor = System.Drawing.Color.Black

		NbFrequencePoso.Visible = True
		NbDureePoso.Visible = True

		BEnregistrePoso.Text = "Enregistrement posologie"
		' Enabled only when the combo holds a typed or chosen name other than the placeholder;
		' NumPosologie 0 makes it a new save and any other value a modification.
		BEnregistrePoso.Enabled = (CPosologie.Text <> "") And (CPosologie.Text <> "Nouvelle Posologie")
		If BEnregistrePoso.Enabled And MedicamentEnCours.Posologie.NumPosologie = 0 Then BEnregistrePoso.Text = "Enr. Nouvelle Posologie:  " & CPosologie.Text
		If BEnregistrePoso.Enabled And MedicamentEnCours.Posologie.NumPosologie <> 0 Then BEnregistrePoso.Text = "Modification Posologie: " & CPosologie.Text

		BEnCours.Enabled = True
		' A selected medicament gives a detailed price breakdown in memo and a short summary in
		' TPrix; otherwise memo shows totals for the whole prescription.
		If MedicamentEnCours.NumMed > 0 Then
			With MedicamentEnCours
				Libelle = "Prix Posologie :" & CrLf
				If .FlgSpecialiteDCI Then
					Libelle = Libelle & "   Prix D.C. non comptabilisable" & CrLf
				Else
					If .NbBoiteCalcule > 0 Then Libelle = Libelle & "   Nb boite : " & .NbBoiteCalcule & CrLf
					Libelle = Libelle & "   Prix : " & VB6.Format(.PrixPosologie, "0.00 €")
					If .LibelleRegimePrix <> "" Then
						Libelle = Libelle & "   ( " & .LibelleRegimePrix & " )"
					End If
					Libelle = Libelle & CrLf
					If vidal.interface_vidal.estMedicamentPrisEnChargeAld(.NumUv) Then Libelle = Libelle & "PRIS EN CHARGE PAR l'ALD" & CrLf
					Libelle = Libelle & "   Rmbt : " & VB6.Format(.PrixRmbtPosologie, "0.00 €")
					If .LibelleModeRmbt <> "" Then
						Libelle = Libelle & "   ( " & .LibelleModeRmbt & " )"
					End If
					Libelle = Libelle & CrLf
					If .LibelleAgrement <> "" Then
						Libelle = Libelle & "   Agrément : " & .LibelleAgrement & CrLf
					End If
					Libelle = Libelle & "   Prix de l'UCD : "
					' Seule la base Vidal (VidalOrdonnanceLibrary) remplit PrixUcdSpecialite.
					If vidal.VidalLibrary Then
						Libelle = Libelle & VB6.Format(.PrixUcdSpecialite, "0.0000")
					Else
						Libelle = Libelle & VB6.Format(.PrixUcdUv, "0.0000")
					End If
					Libelle = Libelle & " €" & CrLf
				End If

				' Libelle is reset so it can be reused to build the shorter TPrix text.
				memo.Text = Libelle : Libelle = ""

				If vidal.interface_vidal.estMedicamentPrisEnChargeAld(.NumUv) Then Libelle = Libelle & "PRIS EN CHARGE PAR l'ALD"
				If .LibelleModeRmbt <> "" Then
					If Libelle <> "" Then Libelle = Libelle & CrLf
					Libelle = Libelle & "Rmbt: " & .LibelleModeRmbt
				End If

				If .prix <> 0 Then
					If Libelle <> "" Then Libelle = Libelle & CrLf
					Libelle = Libelle & "Prix: " & VB6.Format(.prix, "0.00 €")
				End If

				' Trims the restriction text. Mid at i + 14 skips "Ordonnancier" (12 characters)
				' plus two more, so "Ordonnancier: X" keeps "X". Text from one character before
				' "site de dis" is cut.
				If .LibellePrescriptionRestreinte <> "" Then
					ch = .LibellePrescriptionRestreinte
					i = InStr(ch, "Ordonnancier", vbTextCompare)
					If i > 0 Then
						ch = Mid(ch, i + 14)
					End If
					i = InStr(ch, "site de dis", vbTextCompare)
					If i > 2 Then
						ch = Strings.Left(ch, i - 2)
					End If
					ch = Trim(ch)
					If Libelle <> "" Then Libelle = Libelle & CrLf
					' Drops a CrLf only when the first one found is at the very end. "abc" & CrLf
					' has length 5 and CrLf at 4, so it becomes "abc"; an earlier CrLf ends the
					' loop.
					Do
						i = InStr(ch, CrLf, vbTextCompare)
						If i <> Len(ch) - 1 Then
							Exit Do
						End If
						ch = Strings.Left(ch, i - 1)
					Loop
					Libelle = Libelle & ch
				End If
				TPrix.Text = Libelle
				TPrix.Visible = (Libelle <> "")

				If ch <> "" Then
					TPrix.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(0))
				Else
					TPrix.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(0))
				End If
			End With
		Else

			Libelle = "Prix Ordonnance: " & CrLf
			If OrdonnanceEnCours.FlgUneSpecialiteDci Then
				Libelle = Libelle & "   Prix D.C. non comptabilisable" & CrLf
			Else
				Libelle = Libelle & "   Prix : " & VB6.Format(OrdonnanceEnCours.prix, "0.00") & " €" & CrLf
				Libelle = Libelle & "   Rmbt : " & VB6.Format(OrdonnanceEnCours.PrixRmbt, "0.00") & " €" & CrLf
			End If

			memo.Text = Libelle

		End If

		' Enabled when either combo shows something other than its placeholder text.
		BSupprimer.Enabled = (COrdoAnc.Text <> "Anciennes prescriptions") Or (COrdoStandard.Text <> "Prescriptions standards")

		FlgAncien.Visible = False

		' QBColor 12 (light red) flags a route list that has items but no selection.
		If CVoiePoso.SelectedIndex = -1 And CVoiePoso.Items.Count > 0 Then
			LParVoie.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(12))
		Else
			LParVoie.ForeColor = System.Drawing.ColorTranslator.FromOle(QBColor(0))
		End If

		If COrdoStandard.SelectedIndex = -1 And Not FlgStandard.Checked Then If COrdoStandard.Text <> "Prescriptions Standards" Then COrdoStandard.Text = "Prescriptions Standards"

		btAutre.Visible = FlgAutreMedecin.Checked

	End Sub

	''' <summary>
	''' Works out the save button's label and enabled state plus both print buttons. The checks run
	''' in order, and each can only turn things off.
	''' </summary>
	Public Sub rafraichirBoutonsImprimerEnregistrer()
		Dim actif As Boolean
		If ModeForm = 3 Then
			BEnregistrer.Text = ""
			actif = False
		Else
			If OrdonnanceEnCours.NumOrdo <= 1 Or OrdonnanceEnCours.FlgStandard Then
				BEnregistrer.Text = "Enregistrer"
			Else
				BEnregistrer.Text = "Modifier"
			End If
			actif = True
		End If

		' Printing comes on here; the cases below turn it off.
		BImprimer.Enabled = True
		BImprimerSansConsentement.Enabled = True

		' While the loading thread is alive, saving and printing are both blocked.
		If Not thrChargeOrdo Is Nothing Then
			If thrChargeOrdo.IsAlive Then
				actif = False
				BImprimer.Enabled = False
				BImprimerSansConsentement.Enabled = False
			End If
		End If

		BImprimer.Text = "Imprimer Avec" & vbCrLf & "Consentement"

		' An empty prescription, or one with a medicament selected for editing, blocks everything.
		' A standard prescription allows no printing and can be saved only once it has a name. An
		' old one changes nothing. Another doctor's blocks printing but still allows saving.
		If OrdonnanceEnCours.NbMedicament = 0 Or OrdonnanceEnCours.NumMedicamentSelectionne > 0 Then
			actif = False
			BImprimer.Enabled = False
			BImprimerSansConsentement.Enabled = False
		ElseIf FlgStandard.Checked Then
			BImprimer.Enabled = False
			BImprimerSansConsentement.Enabled = False
			actif = (COrdoStandard.Text <> "")
		ElseIf FlgAncien.Checked Then
		ElseIf FlgAutreMedecin.Checked Then
			BImprimer.Enabled = False
			BImprimerSansConsentement.Enabled = False
		End If

		' Mode 4 turns printing off and allows saving only for standard prescriptions.
		If ModeForm = 4 Then
			BImprimer.Enabled = False
			BImprimerSansConsentement.Enabled = False
			If Not FlgStandard.Checked Then
				actif = False
			End If
		End If

		BEnregistrer.Enabled = actif

	End Sub

	''' <summary>
	''' Builds a combo label of "dd/mm/yy name"; when num_patient or num_consult is 0, the date is
	''' left out and the label begins with a space.
	''' </summary>
	Public Function ItemCombo(ByRef r As DAO.Recordset) As String

		If r.Fields("num_patient").Value = 0 Or r.Fields("num_consult").Value = 0 Then
			ItemCombo = ""
		Else
			'UPGRADE_WARNING: Conversion de Format(r.Fields("Date").Value(), ) est à présent Format(r.Fields("Date").Value(),). Cliquez pour plus d'informations.
			ItemCombo = VB6.Format(CStr(r.Fields("Date").Value), "dd/mm/yy") & ""
		End If

		'UPGRADE_WARNING: Conversion de Reduc() est à présent BasChaine.Reduc(). Cliquez pour plus d'informations.
		ItemCombo = ItemCombo & " " & BasChaine.Reduc(r.Fields("nom").Value)

	End Function

	''' <summary>
	''' Copies date, doctor and consultation from the docu record into frmadmin and shows it. On
	''' "ok" outside mode 3, it writes the three values back to the docu_data row of the current
	''' NumOrdo.
	''' </summary>
	Public Sub administration_Click()
		With frmadmin
			.action = ""
			'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet docu.Fields().Value(). Cliquez pour plus d'informations.
			.Sdate = docu.Fields("date").Value
			'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet docu.Fields().Value(). Cliquez pour plus d'informations.
			.NumMedecin = docu.Fields("num_medecin").Value
			.commentaire = ""
			.Detail = 0
			'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet docu.Fields().Value(). Cliquez pour plus d'informations.
			.Numconsult = docu.Fields("num_consult").Value
			AffichageFrm(frmadmin, Nothing, False)
			If .retour = "ok" And ModeForm <> 3 Then
				' SqlInit, the SqlAjout calls and SqlUpdate run as one sequence that stages and
				' writes the three columns.
				SqlInit()
				'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet SqlAjout() . Cliquez pour plus d'informations.
				SqlAjout("date", CDate(.Sdate), False)
				'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet SqlAjout() . Cliquez pour plus d'informations.
				SqlAjout("num_medecin", CShort(.NumMedecin), False)
				'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet SqlAjout() . Cliquez pour plus d'informations.
				SqlAjout("num_consult", .Numconsult, False)
				'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet SqlUpdate(). Cliquez pour plus d'informations.
				SqlUpdate(db_docu, "docu_data", "where num =" & CStr(OrdonnanceEnCours.NumOrdo), 0, False)
				' Rebuilds the prescription combo so it shows the updated date and doctor.
				MajComboOrdo(OrdonnanceEnCours.NumOrdo)
			End If
		End With

	End Sub

	''' <summary>
	''' Fills the five ATC class combos and selects in each one the prefix of the code at that
	''' level.
	''' </summary>
	Public Sub MajCClasse(ByRef CodeClasseATC As String)
		Dim i As Short
		Dim ch As String
		Dim ch2(4) As String

		' Padding with seven spaces keeps each Left call from running short. "N02BE01" gives "N",
		' "N02", "N02B", "N02BE" and "N02BE01"; a short code gives prefixes ending in spaces.
		ch = CodeClasseATC & "       "

		ch2(0) = Strings.Left(ch, 1)
		ch2(1) = Strings.Left(ch, 3)
		ch2(2) = Strings.Left(ch, 4)
		ch2(3) = Strings.Left(ch, 5)
		ch2(4) = Strings.Left(ch, 7)

		' Held True only while the combos are being filled and selected.
		flg_selitem_click = True

		For i = 0 To UBound(ch2)

			vidal.interface_vidal.InitCClasse(tcclasse, i)

			Dim x As Integer = vidal.interface_vidal.getIdForAtcClass(ch2(i))
			' A negative id leaves that level unselected, but the combo is still shown.
			If x >= 0 Then
				SelItem(x, tcclasse(i), -1)
			End If
			' Level combos are editable only when IndexRecherche is 2.
			tcclasse(i).Enabled = (IndexRecherche = 2)
			tcclasse(i).Visible = True

		Next i

		flg_selitem_click = False

	End Sub

	''' <summary>
	''' Empties and disables all five ATC class combos, leaving them visible.
	''' </summary>
	Public Sub RazCClasse()
		_CClasse_0.Items.Clear()
		_CClasse_0.Enabled = False
		_CClasse_1.Items.Clear()
		_CClasse_1.Enabled = False
		_CClasse_2.Items.Clear()
		_CClasse_2.Enabled = False
		_CClasse_3.Items.Clear()
		_CClasse_3.Enabled = False
		_CClasse_4.Items.Clear()
		_CClasse_4.Enabled = False
	End Sub

End Class
