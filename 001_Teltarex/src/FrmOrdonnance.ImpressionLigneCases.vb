' Prints one medicine's block on a prescription page and handles the form's search and
' prescription-type controls. The print routine builds the medicine's title line and justifies and
' draws it. It then prints the dosage instructions, an optional pharmacy line and a connector
' word, all by advancing the shared ImprimanteUtil.printerY cursor in twips. In measuring mode it
' only advances the cursor and records the block's height. The estFlgLie and estFlgSuivant fields
' carry the previous medicine's link flags, so medicines must be passed in prescription order. The
' event handlers save checkbox states to the ini file, rerun the search, keep the chronic,
' standard and other-doctor flags mutually exclusive, and return focus to the name box.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Drawing
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks
Imports Connexpertise
Imports QRCoder
Imports Teleservices

Partial Friend Class FrmOrdonnance
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public WithEvents SSRetire As System.Windows.Forms.CheckBox
	Public WithEvents SSHopital As System.Windows.Forms.CheckBox
	Public WithEvents Feuille As System.Windows.Forms.PictureBox
#End Region

	''' <summary>
	''' When pourMesure is True nothing is drawn, but the cursor moves exactly as when printing, so
	''' the measured height matches the printed one. A positive HauteurMax stops the block as soon
	''' as the cursor passes it. Errors are caught and shown in a message box; error 482 gets the
	''' check-your-printer message.
	''' </summary>
	Private Sub TransfertMedicamentMemoireEcranOrdonnance_new(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByRef graphic As Graphics, ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef CouleurLigne1 As Integer, ByRef CouleurLigne2 As Integer, ByRef CouleurLigne3 As Integer, ByVal pourMesure As Boolean, Optional ByRef HauteurMax As Single = 0)
		Dim NbMedicamentLigne As Short
		Dim Boite As Integer
		Dim DoseUnitaire As Double
		Dim temptext As String
		Dim texteJustifie As String
		Dim Dci As String
		Dim Substitue As Boolean
		Dim posologie As String
		Dim i As Integer
        Dim FlgSubstitutionMed As Boolean = False
        Try

		NbMedicamentLigne = Medicament.pt
		' The title font is 10 pt bold scaled by the printer zoom, for example 15 pt at zoom 1.5.
		ImprimanteUtil.printerFont = New Font(ImprimanteUtil.printerFont.FontFamily, 10 * Imprimante.zoom, FontStyle.Bold)
		ImprimanteUtil.printerX = 0
		' Top keeps the starting Y in twips so the block height can be worked out at the end.
		Medicament.Top = ImprimanteUtil.printerY

		'*** AFFICHE LE NOM DU MEDICAMENT
		Boite = Medicament.Posologie.NbBoite
		temptext = ""
        If FlgSubstitutionDci And FlgSubstitutionMed Then
            If temptext <> "" Then OrdonnanceEnCours.NomOrdo = temptext
            If bpref(40) Then
                If NbOccurenceDansChaine(temptext, "+") > 3 Then temptext = ""
            End If
        End If
        'si substitution vers mol
        If FlgSubstitutionMol And temptext = "" And False Then
            If temptext <> "" Then OrdonnanceEnCours.NomOrdo = temptext
            If bpref(40) Then
                If NbOccurenceDansChaine(temptext, "+") > 3 Then temptext = ""
            End If
        End If

		If temptext = "" Then
            ' The generic (DCI) label is used when substitution is by denomination or the
            ' specialty is flagged as DCI; otherwise the public name is used. The dosage is
            ' appended in both cases.
            If Medicament.IdSubstitution = enumSubstitution.ParDenomination Or Medicament.FlgSpecialiteDCI Then
                temptext = Medicament.LibelleDci
            Else
                temptext = Medicament.LibellePublicMed
            End If
            temptext = temptext & " " & Medicament.Posologie.Dosage
            If Medicament.TypeBase = 0 And Not Len(Medicament.CIPACL13) = 13 And pourMesure = False Then
            End If
        End If

		' The route is added only when the previous medicine was not linked, and this one is
		' either unlinked or the last. It is skipped when the route label is empty or "non
		' applicable", when the route number is 0, or when the specialty code is "000000" or
		' "000001".
		If (Not Medicament.FlgLie Or dernierMedicament) And estFlgLie = False Then
			If Medicament.Posologie.LibelleVoie <> "" And Medicament.Posologie.LibelleVoie <> "non applicable" And Medicament.Posologie.NuumVoie > 0 And Medicament.CodeSpecialiteGlobal <> "000000" And Medicament.CodeSpecialiteGlobal <> "000001" Then
				temptext = temptext & "   "" Par Voie " & Medicament.Posologie.LibelleVoie & " """
			End If
		End If

		If Medicament.Posologie.FlgNr Then
			temptext = temptext & "    ""Non Remboursable"" "
		End If
		If Medicament.Posologie.FlgNs Then
			temptext = temptext & "    ""Non Substituable"
			' The non-substitutable reason is added in parentheses only when a type beyond Aucun
			' is set.
			If Medicament.Posologie.typeNS > eTypeNS.Aucun Then temptext = temptext & " (" & getTexteMotifNS(Medicament.Posologie.typeNS) & ")"
			temptext = temptext & """"
		End If

		Dim st As String

		If Medicament.TypeMedicamentSpecial > eTypeMedicamentSpecial.Aucun Then
			st = getTexteTypeMedicamentSpecial(Medicament.TypeMedicamentSpecial)
			If st.Length > 0 Then temptext = temptext & " (" & st & ")"
		End If

		' A negative box count prints the do-not-deliver notice. Because the count is then not
		' above zero, a box count follows only if forceNbBoite is set, and that count is "1
		' boite".
		If Medicament.Posologie.NbBoite < 0 Then
			temptext = temptext & "          ( A NE PAS DELIVRER )"
		End If

		If Boite > 0 Then
			temptext = temptext & "   " & transformer(Boite, "¤ boite(s)", Nothing)
		Else
			If Medicament.forceNbBoite Then
				temptext = temptext & "   1 boite"
			End If
		End If

		If (Not Medicament.UnitePrise.libelle Is Nothing) Then
			If Medicament.UnitePrise.libelle.Length > 0 Then
				temptext = temptext & "(" & Medicament.UnitePrise.libelle & ")"
			End If
		End If

		' The specialty code is appended unless it is Nothing, empty or "000000"; "000001" is
		' still printed.
		If (Not Medicament.CodeSpecialiteGlobal Is Nothing) Then
			If Medicament.CodeSpecialiteGlobal.Length > 0 Then
				If Medicament.CodeSpecialiteGlobal <> "000000" Then
					temptext = temptext & "(" & Medicament.CodeSpecialiteGlobal & ")"
				End If
			End If
		End If

        ' The title is wrapped to the printer width minus 2200 twips before drawing and measuring.
        texteJustifie = JustifieChaine_new(temptext, ImprimanteUtil.printerFont, ev, 0, 0, Printer.Width - 2200, 0)
        If pourMesure = False Then
            ' Added lines are drawn with the green pen's brush and all other lines with the normal
            ' brush. X is the left scale offset plus printerX, both converted from twips to
            ' pixels.
            If Medicament.ligneAjoutee Then
                graphic.DrawString(texteJustifie, ImprimanteUtil.printerFont, printerPenGreen.Brush, ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil.printerX) + ImprimanteUtil._TwipsToPixelsX(Imprimante.ScaleLeft), ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil.printerY))
            Else
                graphic.DrawString(texteJustifie, ImprimanteUtil.printerFont, ImprimanteUtil.printerBrush, ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil.printerX) + ImprimanteUtil._TwipsToPixelsX(Imprimante.ScaleLeft), ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil.printerY))
            End If
        End If
        ' The cursor moves by the measured text height converted back to twips. This step runs
        ' whether or not the text was drawn.
        ImprimanteUtil.printerY = ImprimanteUtil.printerY + ImprimanteUtil._PixelsToTwipsY(graphic.MeasureString(texteJustifie, ImprimanteUtil.printerFont).Height)
        DoseUnitaire = Printer.Font.SizeInPoints
        ' The dosage lines that follow use the same font, set to regular weight.
        ImprimanteUtil.printerFont = New Font(ImprimanteUtil.printerFont, FontStyle.Regular)
        ' If the title alone passes HauteurMax, the method returns before the dosage, and
        ' Medicament.hauteur is left unchanged.
        If HauteurMax > 0 And ImprimanteUtil.printerY > HauteurMax Then Exit Sub
        EditionPosologieSurOrdonnance_new_imprimante(ev, graphic, ImprimanteUtil.printerFont, printerPen, Medicament.Posologie, CouleurLigne2, CouleurLigne3, HauteurMax, "la prescription pour ce médicament est à renouveler ", pourMesure, False)

        If pharmacieHabilitee.Length > 0 Then
            ImprimeChaineNewPrinter(ev, graphic, "A délivrer par la pharmacie " & pharmacieHabilitee, Imprimante, pourMesure, 0, 0, 0, False)
        End If
        ' Only one connector is printed. "Puis" (next) takes priority over "Et" (and), and neither
        ' is printed for the last medicine. "Dans la même seringue" (same syringe) applies when
        ' the previous medicine was linked. Each branch switches to 12 pt bold scaled by zoom and
        ' then restores the saved font.
        If Medicament.FlgSuivant And dernierMedicament = False Then
            Dim policeSauvee As Font = ImprimanteUtil.printerFont
            ImprimanteUtil.printerFont = New Font(ImprimanteUtil.printerFont.FontFamily, 12 * Imprimante.zoom, FontStyle.Bold)
            ImprimeChaineNewPrinter(ev, graphic, "Puis", Imprimante, pourMesure, 0, 0, 0, False)
            ImprimanteUtil.printerFont = policeSauvee
        ElseIf Medicament.FlgLie And dernierMedicament = False Then
            Dim policeSauvee As Font = ImprimanteUtil.printerFont
            ImprimanteUtil.printerFont = New Font(ImprimanteUtil.printerFont.FontFamily, 12 * Imprimante.zoom, FontStyle.Bold)
            ImprimeChaineNewPrinter(ev, graphic, "Et", Imprimante, pourMesure, 0, 0, 0, False)
            ImprimanteUtil.printerFont = policeSauvee
        ElseIf estFlgLie Then
            Dim policeSauvee As Font = ImprimanteUtil.printerFont
            ImprimanteUtil.printerFont = New Font(ImprimanteUtil.printerFont.FontFamily, 12 * Imprimante.zoom, FontStyle.Bold)
            temptext = "Dans la même seringue"
            If Medicament.Posologie.LibelleVoie <> "" And Medicament.Posologie.LibelleVoie <> "non applicable" And Medicament.Posologie.NuumVoie > 0 And Medicament.CodeSpecialiteGlobal <> "000000" And Medicament.CodeSpecialiteGlobal <> "000001" Then
                temptext = temptext & "   "" Par Voie " & Medicament.Posologie.LibelleVoie & " """
            End If
            ImprimeChaineNewPrinter(ev, graphic, temptext, Imprimante, pourMesure, 0, 0, 0, False)
            ImprimanteUtil.printerFont = policeSauvee
        End If
        ' These flags are read by the next call, in the route test and in the same-syringe branch.
        estFlgLie = Medicament.FlgLie
        estFlgSuivant = Medicament.FlgSuivant
        ' A fixed 100-twip gap separates this medicine from the next one.
        ImprimanteUtil.printerY = ImprimanteUtil.printerY + 100
        DoseUnitaire = ImprimanteUtil.printerFont.SizeInPoints
        ImprimanteUtil.printerFont = New Font(ImprimanteUtil.printerFont, FontStyle.Regular)
        If HauteurMax > 0 And ImprimanteUtil.printerY > HauteurMax Then Exit Sub
        ' The height is stored only in measuring mode, in twips, from Top to the cursor after the
        ' gap.
        If pourMesure Then Medicament.hauteur = ImprimanteUtil.printerY - Medicament.Top

        Catch er As Exception
            If Err.Number = 482 Then
                MsgBox("Impression impossible" & CrLf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
            Else
                MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Critical, "TransfertMedicamentMemoireEcranOrdonnance")
            End If
        End Try
    End Sub

	Public Sub FrmOrdonnance_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		'De cette forme, on revient sur la forme principale
        FinFormUnload(Me)

    End Sub

    Private Sub TPoso_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TPoso.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
	End Sub

	''' <summary>
	''' Only EndScroll is forwarded, so ascenseur_Change runs once when the user lets go of the
	''' thumb, not on every intermediate position.
	''' </summary>
	Private Sub ascenseur_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles ascenseur.Scroll

		'Fin d'une action sur l'ascenseur.

		Select Case eventArgs.Type

			Case System.Windows.Forms.ScrollEventType.EndScroll
				ascenseur_Change(eventArgs.NewValue)

		End Select
	End Sub
	''' <summary>
	''' Each element of the control array passes its click to the shared handler along with the
	''' original sender.
	''' </summary>
	Private Sub _SSClasseSemp_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSClasseSemp_0.Click
		SSClasseSemp_ClickEvent(sender, e)
	End Sub
	Private Sub _SSubstitution_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSubstitution_0.Click
		SSubstitution_ClickEvent(sender, e)
	End Sub
	Private Sub _SSubstitution_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSubstitution_1.Click
		SSubstitution_ClickEvent(sender, e)
	End Sub

	''' <summary>
	''' The checkbox state is written to key SSRetire in the "init" section. Focus then returns to
	''' the name box, where a SelectionStart past the text length puts the caret at the end.
	''' </summary>
	Private Sub SSRetire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSRetire.Click
        With sender
        EcritureFichierIni(.checked, "init", "SSRetire", Nothing)
		End With
		If TNom.Enabled And TNom.Visible Then
			TNom.Focus()
            TNom.SelectionStart = 999
		End If
	End Sub
	''' <summary>
	''' Recalculating and rerunning the search happen on MouseUp, separately from the Click that
	''' saves the state.
	''' </summary>
	Private Sub SSRetire_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SSRetire.MouseUp
		CalculSw()
		RelanceRecherche()
	End Sub
	Private Sub SSHopital_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSHopital.Click
        With sender
        EcritureFichierIni(.checked, "init", "SSHopital", Nothing)
		End With
		If TNom.Enabled And TNom.Visible Then
			TNom.Focus()
            TNom.SelectionStart = 999
		End If
	End Sub
	Private Sub SSHopital_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SSHopital.MouseUp
		CalculSw()
		RelanceRecherche()
	End Sub
	' Mode de recherche choisi (nom, classe ATC, substance, intention) : gardé et la recherche relancée.
	Private Sub SSRecherche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSRecherche_0.Click, _SSRecherche_1.Click, _SSRecherche_2.Click, _SSRecherche_3.Click
		' The mode is recalculated before the search index is written, and only then is the search
		' rerun.
		CalculSw()
		EcritureFichierIni(IndexRecherche, "init", "IndexRecherche")
		RelanceRecherche()
	End Sub

	''' <summary>
	''' A left click reloads the current prescription number from the database and marks it in
	''' progress. It then upgrades it to the version 8 layout, repaints the sheet, updates and
	''' merges it with the treatment. Buttons and focus are refreshed for any mouse button.
	''' </summary>
	Private Sub FlgAncien_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FlgAncien.MouseDown

		If e.Button = MouseButtons.Left Then
			'Affiche la traduction de la dernière ordonnance

            Cursor.Current = Cursors.WaitCursor
            OrdonnanceEnCours = TransfertOrdonnanceBaseMemoire(OrdonnanceEnCours.NumOrdo, patient)
            OrdonnanceEnCours.FlgEnCours = True

            MajOrdonnanceEnVersion8(OrdonnanceEnCours, patient)
            Feuille.Refresh()
            MajOrdonnance(OrdonnanceEnCours)
            CompacteAvecOrdonnanceTraitement(OrdonnanceEnCours)
            Cursor.Current = Cursors.Default
        End If
        MajBoutonsFrm()
		If TNom.Enabled And TNom.Visible Then
			TNom.Focus()
            TNom.SelectionStart = 999
		End If
    End Sub
    ''' <summary>
    ''' "Other doctor" clears the chronic and standard flags. Unchecking it drops the stored doctor,
    ''' and btAutre is visible only while the flag is set.
    ''' </summary>
    Private Sub FlgAutreMedecin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FlgAutreMedecin.Click
        With OrdonnanceEnCours
            .FlgAutreMedecin = sender.checked

            If .FlgAutreMedecin Then
                .FlgChronique = False
                .FlgStandard = False
            Else
                .AutreMedecin = Nothing
            End If
            btAutre.Visible = .FlgAutreMedecin
            MajBoutonsFrm()

            If TNom.Enabled And TNom.Visible Then
                TNom.Focus()
                TNom.SelectionStart = 999
            End If
        End With
    End Sub
    ''' <summary>
    ''' The checkbox is copied into the treatment so it decides whether every alert is kept.
    ''' </summary>
    Private Sub FlgToutesLesAlertes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FlgToutesLesAlertes.Click
        OrdonnanceTraitement.FlgToutesLesAlertes = FlgToutesLesAlertes.Checked
    End Sub

    ''' <summary>
    ''' Enter is passed to the name box's key handler with only the Shift modifier kept.
    ''' SuppressKeyPress stops the checkbox from handling the key itself.
    ''' </summary>
    Private Sub FlgNr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlgNr.KeyDown


        If e.KeyCode = Keys.Enter Then
            tnom_KeyDown(TNom, New System.Windows.Forms.KeyEventArgs(e.KeyCode Or (e.Modifiers And Keys.Shift)))
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub FlgNs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlgNs.KeyDown
        If e.KeyCode = Keys.Enter Then
            tnom_KeyDown(TNom, New System.Windows.Forms.KeyEventArgs(e.KeyCode Or (e.Modifiers And Keys.Shift)))
            e.SuppressKeyPress = True
        End If
    End Sub

	''' <summary>
	''' The chronic flag swaps the prescription number with a saved one. For example, unchecking
	''' with NumOrdo 57 saves 57 and sets NumOrdo to 0, and checking again brings back 57. Checking
	''' also clears the standard and other-doctor flags.
	''' </summary>
	Private Sub FlgChronique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlgChronique.Click
		With OrdonnanceEnCours
        .FlgChronique = sender.checked

        If .FlgChronique Then
            .FlgStandard = False
            .FlgAutreMedecin = False
            .NumOrdo = .AncienNumOrdoChronique
        Else
            .AncienNumOrdoChronique = .NumOrdo
            .NumOrdo = 0
        End If
        MajOrdonnance(OrdonnanceEnCours)
        CompacteAvecOrdonnanceTraitement(OrdonnanceEnCours)
		MajBoutonsFrm()

        If TNom.Enabled And TNom.Visible Then
            TNom.Focus()
            TNom.SelectionStart = 999
        End If
    End With
    End Sub
	''' <summary>
	''' Checking "standard" clears the other two flags and moves focus to the standard-prescription
	''' combo with the caret at the end. The combo text is emptied when nothing is selected in it.
	''' Unchecking sets NumOrdo to 0 and sends focus back to the name box.
	''' </summary>
	Private Sub FlgStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlgStandard.Click
		With OrdonnanceEnCours
        .FlgStandard = sender.checked

        If .FlgStandard Then
            .FlgChronique = False
            .FlgAutreMedecin = False
            If COrdoStandard.SelectedIndex = -1 Then
                COrdoStandard.Text = ""
            End If
            COrdoStandard.Focus()
            COrdoStandard.SelectionStart = 9999
        Else
            .NumOrdo = 0
            If TNom.Enabled And TNom.Visible Then
                TNom.Focus()
                TNom.SelectionStart = 999
            End If
        End If
        MajOrdonnance(OrdonnanceEnCours)
        MajBoutonsFrm()
    End With
	End Sub
End Class
