' Renders a prescription's dosage block either onto a printed page or onto the on-screen sheet,
' and handles several of the form's control events. The printer path walks each dosage entry in
' turn: its label, then an italic patient comment, then a repeat duration, then a renewal note. It
' moves a shared vertical cursor, ImprimanteUtil.printerY, and stops early once that cursor passes
' HauteurMax. Both paths swap fonts held in shared state, and RemplacePoliceImprimante disposes
' the font it replaces. Feuille_Paint redraws the sheet on every paint and places the modification
' buttons on the first paint only.
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Teltarex.ControlesSpeciaux
Imports Teleservices
Imports Interface_ALTAPI.Altapi

Imports Teleservices.Propriétés_NOMEN

Partial Friend Class FrmOrdonnance
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Declared WithEvents so that cbConsentement_CheckedChanged can subscribe to it through its
    ''' Handles clause.
    ''' </summary>
    Public WithEvents cbConsentement As System.Windows.Forms.CheckBox

    Private Sub EditionPosologieSurOrdonnance_new_imprimante(ByRef ev As PrintPageEventArgs, ByRef graphic As Graphics, ByVal f As System.Drawing.Font, ByVal p As Pen, ByRef poso As BBasFrmOrdonnance.TypePosologie, ByRef CouleurLigne2 As Integer, ByRef CouleurLigne3 As Integer, ByRef HauteurMax As Single, ByRef sRenouvelement As String, ByVal pourMesure As Boolean, Optional ByRef FlgInformationSeulement As Boolean = False)

        Dim i As Short
        Dim SLibelle As String
        Dim SLibelleJustifie As String
        Dim PSize As Double
        Dim FlgLibellePosoPrinted As Boolean


        ' These two indents are passed in this order to ImprimeChaineNewPrinter for every dosage
        ' label.
        Const DefaultIndentFirstLine As Short = 10
        Const DefaultIndentOtherLine As Short = 15

        Try
            ' Resets the shared font to regular 10 points times the zoom, so a style left by an
            ' earlier call does not carry into this block.
            ImprimanteUtil.printerFont = New Font(ImprimanteUtil.printerFont.FontFamily, 10 * Imprimante.zoom, FontStyle.Regular)

            For i = 0 To poso.NbPoso - 1
                With poso.poso(i)
                    SLibelle = .LibellePoso
                    FlgLibellePosoPrinted = False

                    ' When FlgInformationSeulement is true, labels and duration are skipped and
                    ' only patient comments print.
                    If Len(SLibelle) > 0 And Not FlgInformationSeulement Then
                        FlgLibellePosoPrinted = True
                        If i = 0 Then
                            ' Rebuilding the font from family and size alone drops any bold,
                            ' italic or underline style. For example, italic 10pt becomes regular
                            ' 10pt before the first label.
                            PSize = ImprimanteUtil.printerFont.SizeInPoints
                            RemplacePoliceImprimante(New Font(ImprimanteUtil.printerFont.FontFamily, CType(PSize, Single)))
                            ImprimeChaineNewPrinter(ev, graphic, SLibelle, Imprimante, pourMesure, DefaultIndentFirstLine, DefaultIndentOtherLine, HauteurMax, False)
                        Else
                            ' Each later entry is introduced by an underlined " Puis " printed
                            ' with zero indents and no height limit, and the style is then set
                            ' back to regular.
                            RemplacePoliceImprimante(New Font(ImprimanteUtil.printerFont, FontStyle.Underline))
                            ImprimeChaineNewPrinter(ev, graphic, " Puis ", Imprimante, pourMesure, 0, 0, 0, False)
                            RemplacePoliceImprimante(New Font(ImprimanteUtil.printerFont, FontStyle.Regular))
                            ImprimeChaineNewPrinter(ev, graphic, SLibelle, Imprimante, pourMesure, DefaultIndentFirstLine, DefaultIndentOtherLine, HauteurMax, False)
                        End If

                        ' Example: with HauteurMax 15000 and printerY reaching 15200, the method
                        ' returns at once, and the remaining entries, the duration and the renewal
                        ' note are not printed.
                        If HauteurMax > 0 And ImprimanteUtil.printerY > HauteurMax Then
                            Exit Sub
                        End If

                    End If

                    SLibelle = .ComPatient
                    If Len(SLibelle) > 0 Then
                        RemplacePoliceImprimante(New Font(ImprimanteUtil.printerFont.FontFamily, 10 * Imprimante.zoom, FontStyle.Italic))
                        ' The comment is justified to the printer width minus 2200 twips, with
                        ' CrLf appended so it ends its own line.
                        SLibelleJustifie = JustifieChaine_new(SLibelle & CrLf, ImprimanteUtil.printerFont, ev, 0, 0, Printer.Width - 2200, 0)
                        ' The X position is printerX plus the page's ScaleLeft margin, both
                        ' converted from twips to pixels.
                        If Not pourMesure Then graphic.DrawString(SLibelleJustifie, ImprimanteUtil.printerFont, ImprimanteUtil.printerBrush, CSng(ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil.printerX) + CSng(ImprimanteUtil._TwipsToPixelsX(Imprimante.ScaleLeft))), CSng(ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil.printerY)))
                        ' The measured pixel height is converted back to twips and added to
                        ' printerY, whether or not the text was drawn.
                        ImprimanteUtil.printerY = CInt(ImprimanteUtil.printerY + ImprimanteUtil._PixelsToTwipsY(graphic.MeasureString(SLibelleJustifie, ImprimanteUtil.printerFont).Height))
                        If HauteurMax > 0 And ImprimanteUtil.printerY > HauteurMax Then Exit Sub
                        RemplacePoliceImprimante(New Font(ImprimanteUtil.printerFont, FontStyle.Regular))
                    End If

                End With 'poso.poso()

            Next i

            If Len(poso.Duree.LibelleDuree) > 0 And Not FlgInformationSeulement Then
                ' The duration line uses indents 5 and 10 and has no height check of its own
                ' before the renewal note.
                ImprimeChaineNewPrinter(ev, graphic, "Répéter " & poso.Duree.LibelleDuree, Imprimante, pourMesure, 5, DefaultIndentFirstLine, HauteurMax, False)
            End If

            With poso
                ' A value of 0 prints nothing. Values 1 to 6 print the count after sRenouvelement,
                ' for example 3 gives "( " & sRenouvelement & "3 fois )". A value of 7 prints the
                ' no-renewal note, and any other value prints nothing.
                Select Case .NbRenouvellement
                    Case 0
                    Case 1 To 6
                        ImprimeChaineNewPrinter(ev, graphic, "( " & sRenouvelement & poso.NbRenouvellement & " fois )" & CrLf, Imprimante, pourMesure, DefaultIndentOtherLine, 7, HauteurMax, False)
                        If HauteurMax > 0 And ImprimanteUtil.printerY > HauteurMax Then Exit Sub
                    Case 7
                        ImprimeChaineNewPrinter(ev, graphic, "( à ne pas renouveler )" & CrLf, Imprimante, pourMesure, DefaultIndentOtherLine, 7, HauteurMax, False)
                        If HauteurMax > 0 And ImprimanteUtil.printerY > HauteurMax Then Exit Sub
                End Select
            End With 'poso

        Catch ex As Exception
            ' Error 482 gets a printer message. Any other error shows its number, description and
            ' stack trace. printerY stays wherever printing stopped.
            If Err.Number = 482 Then
                MsgBox("Impression impossible" & CrLf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
            ElseIf Err.Number <> 482 Then
                MsgBox(Err.Number & " : " & Err.Description & ControlChars.NewLine & ex.StackTrace, MsgBoxStyle.Critical, "ErreurEditionposo")
            End If
            Exit Sub
        End Try

    End Sub

    Private Sub RemplacePoliceImprimante(ByVal nouvellePolice As Font)
        Dim anciennePolice As Font = ImprimanteUtil.printerFont
        ImprimanteUtil.printerFont = nouvellePolice
        If anciennePolice IsNot Nothing AndAlso anciennePolice IsNot nouvellePolice Then anciennePolice.Dispose()
    End Sub

    ''' <summary>
    ''' Screen version of the dosage block. For Idterminal 1 it draws on Feuille with coloured pens,
    ''' for 3 it writes into pmesure through ImprimeChaine, and for 2 it writes nothing for the
    ''' entries. Any other value reaches StopDev.
    ''' </summary>
    Private Sub EditionPosologieSurOrdonnance_new(ByRef g As PaintEventArgs, ByVal f As System.Drawing.Font, ByVal p As Pen, ByRef x As Single, ByRef y As Single, ByRef poso As BBasFrmOrdonnance.TypePosologie, ByRef Idterminal As Short, ByRef CouleurLigne2 As Integer, ByRef CouleurLigne3 As Integer, ByRef HauteurMax As Single, ByRef sRenouvelement As String, Optional ByRef FlgInformationSeulement As Boolean = False)

        Dim i As Short
        Dim SLibelle As String
        Dim FlgLibellePosoPrinted As Boolean
        ' Screen scale factor used in the Idterminal 1 font size: 8.25 × KEcran × Kfeuille ×
        ' kFormEcran. For example, with the first two at 1 and a scale of 1.5 the size is 12.375.
        Dim kFormEcran As Double = bascommun_frm.getScreenScale(Screen.PrimaryScreen, Me.Handle)
        Dim penOrigine As Pen = p

        Try
            Select Case Idterminal
                Case 1
                    ' Keeps the caller's style and unit but removes underline, using f.Style And
                    ' Not Underline.
                    f = New Font(BasSysteme.Parametres.Ecran.NamePolice, CSng(8.25 * KEcran * Kfeuille * kFormEcran), f.Style And Not FontStyle.Underline, f.Unit)
                    p = New Pen(ColorTranslator.FromOle(CouleurLigne2))
                Case 2, 3
                    Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeSize(Me.pmesure.Font, 10 * Imprimante.zoom)
                    Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeBold(Me.pmesure.Font, False)
            End Select


            For i = 0 To poso.NbPoso - 1
                With poso.poso(i)
                    SLibelle = .LibellePoso
                    ' Each entry starts again with a CouleurLigne2 pen, so the CouleurLigne3 pen
                    ' from the previous entry's comment is not reused. FromOle reads the integers
                    ' as OLE colour values.
                    If p IsNot Nothing AndAlso p IsNot penOrigine Then p.Dispose()
                    p = New Pen(ColorTranslator.FromOle(CouleurLigne2))
                    FlgLibellePosoPrinted = False

                    If Len(SLibelle) > 0 And Not FlgInformationSeulement Then
                        Select Case Idterminal
                            Case 1
                                ImprimeChainenew(g.Graphics, f, p, x, y, SLibelle & CrLf, Me.Feuille, 0, 0, 0)
                            Case 3
                                ' The first and the later entries are written with the same
                                ' indents, 10 and 15.
                                If i = 0 Then
                                    ImprimeChaine(SLibelle, Me.pmesure, 10, 15, 0)
                                Else
                                    Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeUnderline(Me.pmesure.Font, True)
                                    Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeUnderline(Me.pmesure.Font, False)
                                    ImprimeChaine(SLibelle, Me.pmesure, 10, 15, 0)
                                End If
                            Case 2
                            Case Else
                                fonctionsCommunes.StopDev("")
                        End Select
                    End If

                    SLibelle = .ComPatient
                    If Len(SLibelle) > 0 Then
                        Select Case Idterminal
                            Case 1
                                ' Patient comments on screen switch to a CouleurLigne3 pen and go
                                ' through FeuillePrint.
                                If p IsNot Nothing AndAlso p IsNot penOrigine Then p.Dispose()
                                p = New Pen(ColorTranslator.FromOle(CouleurLigne3))
                                FeuillePrint(g, f, p, SLibelle & CrLf, x, y)
                            Case 3
                                ' Sets regular 10pt times zoom in italic for the comment, then
                                ' turns italic off again so later lines are upright.
                                Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeSize(Me.pmesure.Font, 10 * Imprimante.zoom)
                                Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeBold(Me.pmesure.Font, False)
                                Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeItalic(Me.pmesure.Font, True)
                                ImprimeChaine((SLibelle & CrLf), Me.pmesure, 25, 15, 0)
                                Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeItalic(Me.pmesure.Font, False)
                            Case 2
                            Case Else
                                fonctionsCommunes.StopDev("")
                        End Select
                    End If

                End With 'poso.poso()

            Next i

            If Len(poso.Duree.LibelleDuree) > 0 And Not FlgInformationSeulement Then
                Select Case Idterminal
                    Case 1
                        ImprimeChainenew(g.Graphics, f, p, x, y, "Répéter " & poso.Duree.LibelleDuree & CrLf, Me.Feuille, 0, 0, 0)
                    Case 3
                        ' After the loop, i equals poso.NbPoso, so this branch is taken only when
                        ' there are no entries. For example, NbPoso 2 leaves i at 2, which selects
                        ' Else. Both branches write the same text with indents 10 and 15.
                        If i = 0 Then
                            ImprimeChaine("Répéter " & poso.Duree.LibelleDuree, Me.pmesure, 10, 15, 0)
                        Else
                            Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeUnderline(Me.pmesure.Font, True)
                            Me.pmesure.Font = VB.Compatibility.VB6.Support.FontChangeUnderline(Me.pmesure.Font, False)
                            ImprimeChaine("Répéter " & poso.Duree.LibelleDuree, Me.pmesure, 10, 15, 0)
                        End If
                End Select
            End If

            ' On screen, the renewal note keeps CouleurLigne3 only when it equals 12632256;
            ' otherwise the pen gets OLE colour 255.
            If Idterminal = 1 Then
                Me.Feuille.Font = VB.Compatibility.VB6.Support.FontChangeSize(Me.Feuille.Font, CSng(10 * KEcran))
                Me.Feuille.Font = VB.Compatibility.VB6.Support.FontChangeBold(Me.Feuille.Font, False)
                If CouleurLigne3 = 12632256 Then
                    p.Color = ColorTranslator.FromOle(CouleurLigne3)
                Else
                    p.Color = ColorTranslator.FromOle(255)
                End If
                Me.Feuille.Font = VB.Compatibility.VB6.Support.FontChangeItalic(Me.Feuille.Font, False)
            End If

            With poso
                Select Case .NbRenouvellement
                    Case 0
                    Case 1 To 6
                        Select Case Idterminal
                            Case 1
                                ' The screen text uses the fixed wording "à renouveler" rather
                                ' than sRenouvelement, with indent 10. The no-renewal note uses
                                ' indent 5.
                                ImprimeChainenew(g.Graphics, f, p, x, y, "( à renouveler " & poso.NbRenouvellement & " fois )", Me.Feuille, 10, 0, 0)
                            Case 3
                                ImprimeChaine("( " & sRenouvelement & poso.NbRenouvellement & " fois )" & CrLf, Me.pmesure, 15, 7, 0)
                            Case 2
                        End Select
                    Case 7
                        Select Case Idterminal
                            Case 1
                                ImprimeChainenew(g.Graphics, f, p, x, y, "( à ne pas renouveler )", Me.Feuille, 5, 0, 0)
                            Case 3
                                ImprimeChaine("( " & "à ne pas renouveler" & " )" & CrLf, Me.pmesure, 15, 7, 0)
                            Case 2
                        End Select
                End Select
            End With 'poso

        Catch ex As Exception
            ' The printer message appears only for Idterminal 2. Error 482 on other terminals
            ' shows no message at all.
            If Idterminal = 2 And Err.Number = 482 Then
                MsgBox("Impression impossible" + CrLf + "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
            ElseIf Err.Number <> 482 Then
                MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Critical, "ErreurEditionposo")
            End If
            Exit Sub
        Finally
            ' Runs even after the Exit Sub in Catch, so every pen created here is released.
            If p IsNot Nothing AndAlso p IsNot penOrigine Then p.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' listeBtModification and listeYbtModification are read by the same index, so the Y list must
    ''' be at least as long. Each button that is not Nothing keeps its X, takes its stored Y, is
    ''' added to _zz_0 and then reparented to Feuille. It is brought to front so it draws over the
    ''' sheet.
    ''' </summary>
    Private Sub refreshListeModif()
        For i As Integer = 0 To listeBtModification.Count - 1
            If listeBtModification(i) IsNot Nothing Then
                listeBtModification(i).Location = New Point(listeBtModification(i).Location.X, CInt(listeYbtModification(i)))
                Me._zz_0.Controls.Add(listeBtModification(i))
                listeBtModification(i).Parent = Me.Feuille
                listeBtModification(i).BringToFront()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The sheet is redrawn from OrdonnanceEnCours on every paint. The boutonPaint flag limits
    ''' button placement to the first paint until something clears the flag.
    ''' </summary>
    Private Sub Feuille_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Feuille.Paint
        TransfertOrdonnanceMemoireEcran(e, OrdonnanceEnCours)
        If boutonPaint = False Then
            Me.Invoke(refreshListeModif_callback)
            boutonPaint = True
        End If
    End Sub

    Private Sub Feuille_Click(sender As System.Object, e As System.EventArgs)

    End Sub
    Private Sub TNom_HandleCreated(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' All six option buttons share SSClasseSemp_ClickEvent, which receives the clicked control as
    ''' sender.
    ''' </summary>
    Private Sub _SSClasseSemp_1_Click(sender As System.Object, e As System.EventArgs) Handles _SSClasseSemp_1.Click
        SSClasseSemp_ClickEvent(sender, e)
    End Sub

    Private Sub _SSClasseSemp_2_Click(sender As System.Object, e As System.EventArgs) Handles _SSClasseSemp_2.Click
        SSClasseSemp_ClickEvent(sender, e)
    End Sub

    Private Sub _SSClasseSemp_3_Click(sender As System.Object, e As System.EventArgs) Handles _SSClasseSemp_3.Click
        SSClasseSemp_ClickEvent(sender, e)
    End Sub

    Private Sub _SSClasseSemp_4_Click(sender As System.Object, e As System.EventArgs) Handles _SSClasseSemp_4.Click
        SSClasseSemp_ClickEvent(sender, e)
    End Sub

    Private Sub _SSClasseSemp_5_Click(sender As System.Object, e As System.EventArgs) Handles _SSClasseSemp_5.Click
        SSClasseSemp_ClickEvent(sender, e)
    End Sub

    Private Sub _SSClasseSemp_6_Click(sender As System.Object, e As System.EventArgs) Handles _SSClasseSemp_6.Click
        SSClasseSemp_ClickEvent(sender, e)

    End Sub

    ''' <summary>
    ''' Applies a standard prescription. It first resets the treatment and clears the current drug.
    ''' If a standard one is selected, it loads a copy, merges it into OrdonnanceEnCours, compacts
    ''' it with the treatment, and only then recomputes interactions. It finishes by repainting the
    ''' sheet and refreshing the buttons.
    ''' </summary>
    Private Sub COrdoStandard_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles COrdoStandard.SelectionChangeCommitted
        Dim NumOrdoStandard As Integer
        ' With no selection the number is 0, so nothing is loaded and the combo text is reset.
        If COrdoStandard.SelectedIndex > -1 Then
            NumOrdoStandard = VB.Compatibility.VB6.Support.GetItemData(COrdoStandard, COrdoStandard.SelectedIndex)
        Else
            NumOrdoStandard = 0
        End If
        Dim Ordo As BBasFrmOrdonnance.TypeOrdonnance
        Dim j As Short
        BBasFrmOrdonnance.InitOrdonnanceTraitement(Me, BBasFrmOrdonnance.OrdonnanceTraitement, BasCommun.patient, FlgToutesLesAlertes.Checked)
        BBasFrmOrdonnance.MedicamentEnCours = BBasFrmOrdonnance.RazMedicament()
        TransfertMedicamentMemoireEcran(BBasFrmOrdonnance.MedicamentEnCours)
        COrdoAnc.Text = "Anciennes prescriptions"
        If NumOrdoStandard > 0 Then
            Ordo = BBasFrmOrdonnance.TransfertOrdonnanceBaseMemoire(NumOrdoStandard, BasCommun.patient)
            BBasFrmOrdonnance.MajOrdonnanceEnVersion8(Ordo, BasCommun.patient)
            Ordo.FlgStandard = False
            ' The original number and label are saved before NumOrdo is zeroed, so the copy stores
            ' as a new prescription that still refers to its source.
            Ordo.AncienNumOrdoStandard = Ordo.NumOrdo
            Ordo.AncienLibelleOrdoStandard = COrdoStandard.Text
            Ordo.NumOrdo = 0
            For j = 0 To Ordo.NbMedicament - 1
                ' Chronic flags are cleared on every copied drug.
                Ordo.Medicament(j).FlgcChronique = False
            Next j
            BBasFrmOrdonnance.MajOrdonnance(Ordo)
            BBasFrmOrdonnance.CompacteOrdonnances(Ordo, BBasFrmOrdonnance.OrdonnanceEnCours)
        Else
            COrdoStandard.Text = "Prescriptions standards"
        End If
        BBasFrmOrdonnance.CompacteAvecOrdonnanceTraitement(BBasFrmOrdonnance.OrdonnanceEnCours)
        BBasFrmOrdonnance.CalculInteractionsOrdonnance(Me, BBasFrmOrdonnance.OrdonnanceTraitement, BasCommun.patient)
        Feuille.Refresh()
        MajBoutonsFrm()
    End Sub
    Private Sub CPosologie_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CPosologie.SelectionChangeCommitted
        ' bloqueChangeTextePosologie suppresses this handler. When it is not set, NumPosologie is
        ' zeroed before MajBoutonsFrm and CPosologie_Click run, so both see zero.
        If Not bloqueChangeTextePosologie Then
            MedicamentEnCours.Posologie.NumPosologie = 0
            MajBoutonsFrm()
            CPosologie_Click(sender, e)
        End If
    End Sub
    Private Sub cbConsentement_CheckedChanged(sender As Object, e As EventArgs) Handles cbConsentement.CheckedChanged
        ' The consent checkbox drives both the label's visibility and
        ' consentementConsultationEPrescription.
        lblConsentement.Visible = cbConsentement.Checked
        consentementConsultationEPrescription = cbConsentement.Checked
    End Sub

    Private Sub BImprimerSansConsentement_Click(sender As Object, e As EventArgs) Handles BImprimerSansConsentement.Click
        ' Delegates to BImprimer_Click with this button as sender. The consent flag is whatever
        ' cbConsentement last set.
        BImprimer_Click(sender, e)
    End Sub
End Class
