' Prints the current prescription and lays out one medication line for the screen or for PDF
' output. The print click handler does the work in order. It saves the prescription, reloads the
' stored copy and checks that its doctor matches the current doctor. It may then confirm with the
' user, ask for a pharmacy and send an ePrescription before printing through the shared
' PrintDocumentGeneral, first with the main page handler and then optionally with the duplicate
' handler, after which it may hand off to MSSanté and to a background DMP thread and update the
' consultation record. The medication method builds the text of one line, writes it for the chosen
' terminal, delegates the dosage, then writes the linking word. It leaves estFlgLie and
' estFlgSuivant set for the next call, so medications must be passed in prescription order.
Option Compare Text
Option Strict Off
Option Explicit On


Imports Teltarex.BasChaine
Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class FrmOrdonnance
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scroll bar that the print handler returns to its Minimum once the prescription has been
    ''' saved.
    ''' </summary>
    Public WithEvents ascenseur As System.Windows.Forms.VScrollBar
    ''' <summary>
    ''' Its checked state is one of the conditions for the DMP send after printing.
    ''' </summary>
    Public WithEvents cbDMP As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Its checked state is one of the conditions for creating an ePrescription before printing.
    ''' </summary>
    Public WithEvents cbEpresc As System.Windows.Forms.CheckBox
	
	''' <summary>
	''' Behaviour depends on the sender's caption. "Imprimer Sans Consentement" and "Duplicata"
	''' record no consent. "Dupliquer" prints even if the save fails, uses the duplicate page
	''' handler and skips the second copy.
	''' </summary>
	Private Sub BImprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BImprimer.Click
		Dim ocb_printer As PrintDialog
        '-- pour test si printer
        Dim kPrint As Integer

        Dim p As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        ' A red button ends the handler before any flag or printer state is touched.
        If sender.ForeColor = Color.Red Then
            Exit Sub
        End If
        ' Any other caption, including "Dupliquer", records consent as given.
        If sender.text = "Imprimer Sans Consentement" Or sender.Text = "Duplicata" Then
            BBasFrmOrdonnance.consentementConsultationEPrescription = False
        Else
            BBasFrmOrdonnance.consentementConsultationEPrescription = True
        End If
		' Cleared before any check, and put back if printing stops before the prescription is
		' saved.
		Dim flgAValiderAvant As Boolean = OrdonnanceEnCours.FlgOrdoAValiderALaSortie
		OrdonnanceEnCours.FlgOrdoAValiderALaSortie = False

		' When the ini asks for a printer choice at each print, cancelling the dialog restores the
		' saved validation flag and stops.
		If LecIniBool("Ordonnance", "choixChaqueImpression", False, Nothing) Then
			Cursor.Current = declare32.vbnormal
            ocb_printer = New PrintDialog
            Dim result As DialogResult = ocb_printer.ShowDialog()
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			If result = DialogResult.Cancel Then
				OrdonnanceEnCours.FlgOrdoAValiderALaSortie = flgAValiderAvant
				Exit Sub
            Else
                ' The chosen printer is matched by name to an installed printer index. For
                ' example, picking the printer at index 2 while Imprimante.num is 0 sets num to 2
                ' and drops PrintDocumentGeneral, so it is rebuilt for that printer further down.
                If GetPrivateProfileInt("options", "activerImprimantes", 1, tcecini) = 1 Then
                    For kPrint = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                        If Drawing.Printing.PrinterSettings.InstalledPrinters(kPrint) = ocb_printer.PrinterSettings.PrinterName Then
                            If Imprimante.num <> kPrint Then
                                Imprimante.num = kPrint
                                PrintDocumentGeneral = Nothing
                            End If
                            Exit For
                        End If
                    Next
                End If
            End If
		End If
		
		' The cursor in use here is put back at the end of the handler and on the medication-check
		' failure.
		Dim CurPtr As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
		Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim impressionReussie As Boolean = False

        ' An old prescription (FlgAncien) is not saved again. Otherwise the result of
        ' EnregistreEtMajOrdonnance decides whether printing goes on.
        If FlgAncien.Checked Then
            impressionReussie = True
        Else
            impressionReussie = EnregistreEtMajOrdonnance(OrdonnanceEnCours, False)
        End If

        ' "Dupliquer" goes on even when the save failed. Or evaluates both sides.
        If impressionReussie = True Or sender.Text = "Dupliquer" Then
            InitOrdoAnc()
            InitOrdoStandard()

            FlgImprime = True
            ascenseur.Value = ascenseur.Minimum
            ' The prescription is reloaded from the database by NumOrdo so that the stored copy is
            ' what gets printed. FlgEnCours is set again on the reloaded copy.
            If FlgAncien.Checked = False Then
                '-- relecture pour renvoi au printer
                OrdonnanceEnCours = TransfertOrdonnanceBaseMemoire(OrdonnanceEnCours.NumOrdo, patient)

                OrdonnanceEnCours.FlgEnCours = True
            End If

            ' A stored doctor number that differs from the current doctor skips printing, the
            ' interaction check and the final save.
            If OrdonnanceEnCours.NumMedecin <> Medecin.NumMedecin Then
                MsgBox("ERREUR lors de l'enregistrement de l'ordonnance (num_medecin_docu = " & CStr(OrdonnanceEnCours.NumMedecin) & ") " & " <> num_medecin = " & CStr(Medecin.NumMedecin) & ")." & CrLf & CrLf & _
                " Veuillez réessayer en cliquant sur Enregistrer puis Imprimer !", MsgBoxStyle.Critical)
            Else
                Dim testAvantImpression As Boolean = True

                ' bpref(65) turns on the medication coherence check and a Yes/No confirmation.
                ' Answering No skips printing but still recomputes interactions and saves at the
                ' end.
                If bpref(65) Then
                    If ControleMedicamentsOrdo(OrdonnanceEnCours) = False Then
                        MsgBox("ERREUR lors de l'enregistrement de l'ordonnance (médicaments incohérents)" & CrLf & CrLf & _
                               " Veuillez réessayer en cliquant sur Enregistrer puis Imprimer !", MsgBoxStyle.Critical)
                        FlgImprime = False
                        Cursor.Current = CurPtr
                        Exit Sub
                    End If
                    testAvantImpression = MsgBox("Confirmez-vous l'impression de l'ordonnance : " & OrdonnanceEnCours.NomOrdo & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes
                End If

                If testAvantImpression Then
                    ' Only the first TSO medication asks for a pharmacy, and only while
                    ' pharmacieHabilitee is empty. The name kept there is reused by later prints.
                    ' A dialog that returns nothing or an empty name stops printing.
                    For index As Integer = 0 To OrdonnanceEnCours.NbMedicament - 1
                        If OrdonnanceEnCours.Medicament(index).Posologie.FlgTSO And pharmacieHabilitee = "" Then
                            Dim pharmacienHabilite As New pharmacieOrdonnanceTSO
                            pharmacienHabilite.pourTSO = True
                            pharmacienHabilite.ShowDialog()
                            Dim result = pharmacienHabilite.pharmacieHabilitee
                            If result Is Nothing Then
                                pharmacieHabilitee = ""
                            Else
                                pharmacieHabilitee = result.raisonSociale
                            End If
                            If pharmacieHabilitee = "" Then
                                FlgImprime = False
                                MsgBox("L'ordonnance possède un médicament d'exception : le nom de la pharmacie doit être précisée")
                                Exit Sub
                            End If
                            Exit For
                        End If
                    Next

                    '<ePrescription>
                    ePrescription.statutEPresc = ePrescription.statutEPrescType.statutUnknown
                    ' The saved prescription number identifies the ePrescription request.
                    ePrescription.identifiantBase = OrdonnanceEnCours.NumOrdo
                    ' An ePrescription is tried only when the ini option is on (default 1), the
                    ' checkbox is ticked and fseAnonyme is negative.
                    If declare32.GetPrivateProfileint("options", "activerEPrescription", 1, NomCompletAppIni) = 1 And cbEpresc.Checked And ZenveLio.Strfse.facfse.ident.fseAnonyme < 0 Then
                        Dim lignePrescriptionRenouvellementSup31Jours As Boolean = False
                        'Boucle sur les médicaments de l'ordonnance pour vérifier qu'un médicament renouvélable a une durée de traitement inférieure à un mois
                        For i As Integer = 0 To OrdonnanceEnCours.NbMedicament - 1
                            ' The duration is rounded up first. For example, 31.2 days becomes 32,
                            ' which with one renewal triggers the prompt, while 31.0 does not. Yes
                            ' prints without ePrescription and No stops printing.
                            If Math.Ceiling(OrdonnanceEnCours.Medicament(i).Posologie.DureeEnJours) > 31 And OrdonnanceEnCours.Medicament(i).Posologie.NbRenouvellement > 0 Then
                                If MsgBox("Ligne concernée : " & i + 1 & vbCrLf & "La durée de traitement pour une ligne de prescription renouvelée ne peut dépasser 1 mois pour une ePrescription" & vbCrLf & "Souhaitez vous continuer sans ePrescription ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    lignePrescriptionRenouvellementSup31Jours = True
                                    Exit For
                                Else
                                    FlgImprime = False
                                    Exit Sub
                                End If
                            End If
                        Next
                        If Not lignePrescriptionRenouvellementSup31Jours Then
                            ' When creerEPrescription returns Nothing, no call is made and the
                            ' status stays unknown.
                            Dim requete = creerEPrescription(OrdonnanceEnCours)
                            If Not requete Is Nothing Then
                                ePrescription.AppelerCreerEPrescription(Date.Now, Me, requete)
                            End If
                        End If
                    End If

                    ' Graphics kept from earlier drawing are disposed and the list is emptied
                    ' before a new print job starts.
                    For idx As Integer = 0 To graphicsList.Count - 1
                        graphicsList(idx).Dispose()
                    Next
                    graphicsList.Clear()
                    GC.Collect()

                    Dim ps As Drawing.Printing.PrinterSettings = Nothing
                    ' The document is built only when absent, with settings filled by
                    ' InitPrinter_new. If that fails, the document stays Nothing and the printing
                    ' block is skipped. ps is set only on this path, so a reused document leaves
                    ' it Nothing for the DMP printer setup.
                    If PrintDocumentGeneral Is Nothing Then
                        Dim tmpPs As New Drawing.Printing.PrinterSettings() 'Use our own printer settings because we customized the papersize
                        If InitPrinter_new(tmpPs, Imprimante) Then
                            ps = tmpPs
                            PrintDocumentGeneral = New Drawing.Printing.PrintDocument()
                            PrintDocumentGeneral.PrinterSettings = tmpPs
                        End If
                    Else
                        ' Both page handlers are detached from a reused document, so only the one
                        ' added below is attached. Removing a handler that is not attached does
                        ' nothing.
                        Try
                            RemoveHandler PrintDocumentGeneral.PrintPage, AddressOf ImprimOrdonnance_new_duplicata
                        Catch ex As Exception

                        End Try
                        Try
                            RemoveHandler PrintDocumentGeneral.PrintPage, AddressOf ImprimOrdonnance_new_main
                        Catch ex As Exception

                        End Try
                    End If
                    ' No handler is attached when there is no document.
                    If PrintDocumentGeneral Is Nothing Then
                    ElseIf sender.Text = "Dupliquer" Then
                        AddHandler PrintDocumentGeneral.PrintPage, _
           AddressOf Me.ImprimOrdonnance_new_duplicata
                    Else
                        AddHandler PrintDocumentGeneral.PrintPage, _
           AddressOf Me.ImprimOrdonnance_new_main
                    End If

                    If PrintDocumentGeneral IsNot Nothing Then
                        ' These print-state flags are reset before each Print call.
                        debutImpression = True
                        impressionPourDMP = False
                        Dim impressionErreur As Boolean = False
                        AjouteJournal("Avant Impression ordonnance", True)
                        ' A print exception is shown and sets impressionErreur. That flag blocks
                        ' both the second copy and the DMP send.
                        Try
                            PrintDocumentGeneral.Print()
                        Catch ex As Exception
                            impressionErreur = True
                            MessageBox.Show("Erreur dans l'impression :" & ex.Message & vbCrLf & ex.StackTrace)
                        End Try
                        ' A second copy is printed when ModeForm is not 4, debug is off, bpref(49)
                        ' is set, the caption is not "Dupliquer" and the first print succeeded.
                        ' The main handler is swapped for the duplicate handler so this job uses
                        ' only the duplicate layout.
                        If (Not (ModeForm = 4) And Not flg_debug And bpref(49)) And (sender.Text <> "Dupliquer") And impressionErreur = False Then
                            Try
                                RemoveHandler PrintDocumentGeneral.PrintPage, AddressOf ImprimOrdonnance_new_main
                            Catch ex As Exception
                            End Try
                            AddHandler PrintDocumentGeneral.PrintPage, _
           AddressOf Me.ImprimOrdonnance_new_duplicata
                            debutImpression = True
                            impressionPourDMP = False
                            AjouteJournal("Avant Impression ordonnance2", True)
                            ' As for the first Print call, an exception here is reported and the
                            ' handler goes on.
                            Try
                                PrintDocumentGeneral.Print()
                            Catch ex As Exception
                                MessageBox.Show("Erreur dans l'impression :" & ex.Message & vbCrLf & ex.StackTrace)
                            End Try
                        End If

                        ' The MSSanté step runs when the ini option equals 1, even after a print
                        ' error.
                        If IIf(GetPrivateProfileInt("general", "prescMsSante", 0, Vitale_declaration.Filenameini) = 1, True, False) Then
                            btMsSante_Click(sender, e)
                        End If

                        '-- LE DMP IMPRIME CE QUI A ETE ECRIT A L'ECRAN AVS MAJ LIGNE, CF QD ON CLIQUE SUR LA DEMANDE D'ENVOI.
                        Dim EPres As Boolean = ePrescription.statutEPresc = 3
                        ' The DMP send needs all four: that ePrescription status, the
                        ' activationDMP ini flag, the ticked checkbox and no print error.
                        If EPres And LectureFichierIni("logiciel", "activationDMP", 0, Nothing) = 1 And cbDMP.Checked And Not impressionErreur Then
                            initialiserPrinterDMP(ps)
                            If PrintDocumentDMP IsNot Nothing Then
                                ' The send runs on a background thread so the form stays
                                ' responsive. IsBackground means the thread does not keep the
                                ' process alive at exit.
                                envoiDMPThread = New System.Threading.Thread(AddressOf envoi_dmp_presc)
                                envoiDMPThread.IsBackground = True
                                envoiDMPThread.Start()
                            End If
                        End If

                        ' The consultation num_consult is reselected and edition_ordonnance is
                        ' written to consult_data through the Sql helpers.
                        SelEnrTb(num_consult, consult, 0, "")
                        SqlInit()
                        SqlAjout("edition_ordonnance", True, False)
                        SqlUpdate(db_consult, "consult_data", "where num = " & num_consult, 0, False)
                    End If
                End If

                ' Runs after printing or after a refused confirmation. Interactions are
                ' recomputed, the sheet is redrawn and the prescription is saved again with the
                ' exit-validation flag cleared.
                CalculInteractionsOrdonnance(Me, OrdonnanceEnCours, patient)
                Feuille.Refresh()
                OrdonnanceEnCours.FlgOrdoAValiderALaSortie = False
                EnregistreEtMajOrdonnance(OrdonnanceEnCours, True)
            End If
        Else
            ' The save failed and no duplicate was asked for, so the validation flag is put back
            ' as it was on entry.
            OrdonnanceEnCours.FlgOrdoAValiderALaSortie = flgAValiderAvant
        End If
		
		FlgImprime = False
		
		Cursor.Current = CurPtr
		
	End Sub

    ' Gère l'affichage d'un médicament à l'écran

    Private Sub TransfertMedicamentMemoireEcranOrdonnancenew(ByRef g As System.Windows.Forms.PaintEventArgs, _
                                                             ByVal f As Font, _
                                                             ByVal p As Pen, _
                                                             ByRef x As Single, _
                                                             ByRef y As Single, _
                                                             ByRef Medicament As TypeMedicament, _
                                                             ByRef CouleurLigne1 As Integer, _
                                                             ByRef CouleurLigne2 As Integer, _
                                                             ByRef CouleurLigne3 As Integer, _
                                                             ByRef Idterminal As Short, _
                                                             Optional ByRef HauteurMax As Single = 0 _
                                                             )
        ' Idterminal selects the output. With 1, text is drawn on the screen sheet through
        ' feuilleprint with a scaled bold font, and Top and hauteur are recorded. With 3, text
        ' goes through pmesure and ImprimeChaine. With 2, no medication text is written here.
        ' Errors are caught and reported by number at the end.
        Dim FlgAglo As Boolean = False
        'configuration des substitutions Dci/Molecule RIEN
        Try
            Dim chDem As String
            Dim nbBoite As Integer
            Dim pt As Short
            Dim szMedicament As Double
            Dim kScreen As Double = getScreenScale(Screen.PrimaryScreen, Handle)
            '
            pt = Medicament.pt
            '
            Select Case Idterminal
                Case 1
                    ' Example: with KEcran, Kfeuille and kScreen all equal to 1, the screen font
                    ' is bold at 8.25 in the original font unit.
                    f = New Font(f.FontFamily, CSng(8.25F * KEcran * Kfeuille * kScreen), FontStyle.Bold, f.Unit)
                    p = New Pen(System.Drawing.ColorTranslator.FromOle(CouleurLigne1))
                    ' Top is recorded so that the height can be measured once all of this
                    ' medication's text has been written.
                    Medicament.Top = y
                Case 3
                    pmesure.Font = VB6.FontChangeBold(pmesure.Font, True)
                Case 2
            End Select

            '###########################################
            '    Libellé médicament
            '###########################################
            nbBoite = Medicament.Posologie.NbBoite
            chDem = ""

            Dim carSeparator As String
            If FlgSubstitutionDci And FlgAglo Then
                If chDem <> "" Then OrdonnanceEnCours.NomOrdo = chDem
                If bpref(40) Then
                    carSeparator = "+"
                    If NbOccurenceDansChaine(chDem, carSeparator) > 3 Then
                        chDem = ""
                    End If
                End If
            End If

            If chDem = "" Then
                ' The DCI label is used for substitution by denomination or for a DCI specialty,
                ' and the public name otherwise. The dosage is then appended.
                If Medicament.IdSubstitution = enumSubstitution.ParDenomination Or Medicament.FlgSpecialiteDCI Then
                    chDem = Medicament.LibelleDci
                Else
                    chDem = Medicament.LibellePublicMed
                End If
                chDem = chDem & " " & Medicament.Posologie.Dosage

                ' "(NC)" is added only on screen, for base-0 medications whose CIPACL13 is not 13
                ' characters long.
                If Medicament.TypeBase = 0 And Not (Len(Medicament.CIPACL13) = 13) And Idterminal = 1 Then
                    chDem = "(NC) " & chDem
                End If
            End If

            '################################################
            '    Ajout des éventuelles mentions voie, Non renouvelable/Non Substituable
            '################################################
            If ((Medicament.FlgLie = False) Or (dernierMedicament)) And estFlgLie = False Then
                If Medicament.Posologie.LibelleVoie <> "" And Medicament.Posologie.LibelleVoie <> "non applicable" _
                  And Medicament.Posologie.NuumVoie > 0 And Medicament.CodeSpecialiteGlobal <> "000000" _
                  And Medicament.CodeSpecialiteGlobal <> "000001" Then
                    chDem = chDem & "   "" Par Voie " & Medicament.Posologie.LibelleVoie & " """
                End If
            End If

            If (Medicament.Posologie.FlgNr = True) Then
                chDem = chDem & "    ""Non Remboursable"" "
            End If

            If Medicament.Posologie.FlgNs = True Then
                chDem = chDem & "    ""Non Substituable"
                ' A typeNS above Aucun adds its suffix inside the quotes. The closing quote is
                ' appended after it.
                If Medicament.Posologie.typeNS > eTypeNS.Aucun Then
                    Select Case Medicament.Posologie.typeNS
                        Case eTypeNS.MTE
                            chDem = chDem & " (MTE)"
                        Case eTypeNS.EFG
                            chDem = chDem & " (EFG)"
                        Case eTypeNS.CIF
                            chDem = chDem & " (CIF)"
                    End Select
                End If
                chDem = chDem & """"
            End If
            '################################################
            '    Ajout des éventuelles mentions Ne pas délivrer
            '################################################

            If Medicament.Posologie.NbBoite < 0 Then
                ' A negative box count marks the line as not to be delivered.
                chDem = chDem & "          ( A NE PAS DELIVRER )"
            End If

            Select Case Idterminal
                Case 1
                    '########################################
                    '    Ecriture ordonnance à l'écran
                    '########################################

                    If nbBoite > 0 Then
                        ' A positive box count is appended through Transformer. Zero or negative
                        ' counts show "1 boite" only when forceNbBoite is set.
                        chDem = chDem + "   " + Transformer(nbBoite, "¤ boite(s)", Nothing)
                    Else
                        If Medicament.forceNbBoite Then chDem = chDem + "   1 boite"
                    End If

                    ' A non-empty unit label and any global code other than 000000 are appended in
                    ' parentheses, with Nothing checked first.
                    If Not Medicament.UnitePrise.libelle Is Nothing Then
                        If Medicament.UnitePrise.libelle.Length > 0 Then
                            chDem += "(" + Medicament.UnitePrise.libelle + ")"
                        End If
                    End If
                    If Not Medicament.CodeSpecialiteGlobal Is Nothing Then
                        If Medicament.CodeSpecialiteGlobal.Length > 0 Then
                            If Medicament.CodeSpecialiteGlobal <> "000000" Then
                                chDem += "(" + Medicament.CodeSpecialiteGlobal + ")"
                            End If
                        End If
                    End If

                    ' Added lines are drawn with the green pen and the others with the line-1 pen.
                    If Medicament.ligneAjoutee Then
                        Me.feuilleprint(g, f, printerPenGreen, chDem & CrLf, x, y)
                    Else
                        Me.feuilleprint(g, f, p, chDem & CrLf, x, y)
                    End If

                Case 3
                    '########################################
                    '    Impression pour Documents PDF
                    '########################################
                    ImprimeChaine(chDem & CrLf, pmesure, 0, 0, 0)
                    ' The point size is saved and restored after the optional 6 × zoom resize.
                    szMedicament = pmesure.Font.SizeInPoints

                    If Flg_Os_NT Or Not bpref(57) Then pmesure.Font = VB6.FontChangeSize(pmesure.Font, 6 * Imprimante.zoom)
                    pmesure.Font = VB6.FontChangeSize(pmesure.Font, szMedicament)

                Case 2
            End Select
            '#############################################################################################
            '    Impression de la posologie sauf pour les médicaments inscrits à renouveler
            '#############################################################################################
            EditionPosologieSurOrdonnance_new(g, f, p, x, y, Medicament.Posologie, Idterminal, _
                 CouleurLigne2, CouleurLigne3, HauteurMax, "la prescription pour ce médicament est à renouveler ", False)

            ' The linking word goes after the dosage. "Puis" follows a medication marked as
            ' followed, and "Et" one marked as linked, unless it is the last. A medication after a
            ' linked one gets "Dans la même seringue" with its route.
            If Medicament.FlgSuivant And Not (dernierMedicament) Then
                feuilleprint(g, f, p, "Puis", x, y)
            ElseIf Medicament.FlgLie And Not (dernierMedicament) Then
                feuilleprint(g, f, p, "Et", x, y)
            ElseIf estFlgLie Then
                chDem = "Dans la même seringue"
                If Medicament.Posologie.LibelleVoie <> "" And Medicament.Posologie.LibelleVoie <> "non applicable" _
                  And Medicament.Posologie.NuumVoie > 0 And Medicament.CodeSpecialiteGlobal <> "000000" _
                  And Medicament.CodeSpecialiteGlobal <> "000001" Then
                    chDem = chDem & "   "" Par Voie " & Medicament.Posologie.LibelleVoie & " """
                End If
                feuilleprint(g, f, p, chDem, x, y)
            End If

            ' These values are read by the next call, both for the route rule and for the syringe
            ' line.
            estFlgLie = Medicament.FlgLie
            estFlgSuivant = Medicament.FlgSuivant

            Select Case Idterminal
                Case 1
                    feuilleprint(g, f, p, CrLf & "", x, y)
                Case 3
                    szMedicament = pmesure.Font.SizeInPoints
                    If Flg_Os_NT Or Not bpref(57) Then pmesure.Font = VB6.FontChangeSize(pmesure.Font, 6 * Imprimante.zoom)
                    pmesure.Font = VB6.FontChangeSize(pmesure.Font, szMedicament)
                Case 2
            End Select

            Select Case Idterminal
                Case 1
                    ' The height is how far y advanced while writing. For example, Top 100 and y
                    ' 160 give 60.
                    Medicament.hauteur = y - Medicament.Top
                Case 3
                Case 2
            End Select

        Catch ex As Exception
            ' Error 482 shows a printer message when printing to terminal 2 and is silent
            ' otherwise. Any other error shows its number and description.
            If ((Idterminal = 2) And (Err.Number = 482)) Then
                MsgBox("Impression impossible" & CrLf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
            Else
                If Err.Number <> 482 Then
                    MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Critical, "TransfertMedicamentMemoireEcranOrdonnance")
                End If
            End If
        End Try

    End Sub
End Class
