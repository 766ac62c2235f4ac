' Fills the two prescription-choice combos from the shared document recordset, sets the captions
' and enabled state of the renewal, print and save buttons, and deletes a document together with
' the links of its biology or imaging data. It also turns keys typed in the drug-name box into
' moves in the suggestion list lnom, hide/show changes in the drug cache and calls to transfert.
' The title routines load the therapeutic class record ct1 and draw its com_pat text, moving a
' shared vertical cursor so that later lines print below it. maj rebuilds the suggestion list
' after a change and reselects the drug that was current. Option Compare Text makes every string
' comparison here case-insensitive, such as the control-name and "med_base" checks.
Option Compare Text

Imports Teltarex.Imprimante
Imports DMPLibrary
Imports DMPLibrary.ApiEnum
Imports Teleservices.fonctionsCommunes
Imports Teleservices.ImprimanteUtil
Imports Teleservices.BaseUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmdocument
    Inherits System.Windows.Forms.Form

    Public WithEvents DatePrescription As System.Windows.Forms.TextBox
    Public WithEvents Ldateprescription As System.Windows.Forms.Label
    Public WithEvents Administration As System.Windows.Forms.Button
    Public WithEvents cbEpresc As System.Windows.Forms.CheckBox
    Public WithEvents cbDMP As System.Windows.Forms.CheckBox
    Public WithEvents cbConsentement As System.Windows.Forms.CheckBox
    Public WithEvents cbHN As System.Windows.Forms.CheckBox
    Public WithEvents imprimeSansConsentement As System.Windows.Forms.Button
    Public WithEvents btMsSante As System.Windows.Forms.Button

	''' <summary>
	''' Draws the class title of document line pt at x = 10, ten units below feuille_y, then moves
	''' feuille_y down by the text height plus 10 so that whatever is drawn next starts below the
	''' title.
	''' </summary>
	Private Sub edi_titre(ByRef pt As Short, ByRef terminal As Short, ByRef graph As System.Drawing.Graphics)


        ' An e-prescription line has no drug record to follow, so the class record is read with
        ' key 0. Any other line reaches its class through the drug's clasthe01 field.
        If tdocu(pt).ligneEprescription Then
            SelEnrTb(0, ct1, 0, "")
        Else
            SelEnrTb(tdocu(pt).num, med, 0, "")
            SelEnrTb(med.Fields("clasthe01").Value, ct1, 0, "")
        End If
        ' feuille_font is shared state, so it stays at 12 pt bold for anything drawn after this
        ' title.
        feuille_font = VB6.FontChangeSize(feuille_font, 12)
        feuille_font = VB6.FontChangeBold(feuille_font, True)
        feuille.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
        Dim feuille_brush As New System.Drawing.SolidBrush(Drawing.Color.Black)

        graph.DrawString(BasChaine.Reduc(videsinull(ct1.Fields("com_pat")), 0), feuille_font, feuille_brush, New PointF(10, feuille_y + 10))
        feuille_brush.Dispose()
        ' With a measured height of 19, feuille_y grows by 29: 10 for the offset used when drawing
        ' and 19 for the text.
        feuille_y = feuille_y + graph.MeasureString(BasChaine.Reduc(videsinull(ct1.Fields("com_pat")), 0), feuille_font).Height + 10

    End Sub

    ''' <summary>
    ''' Printer version of the title. Positions are kept in twips and converted to pixels only when
    ''' drawing, and the font size is scaled by Imprimante.zoom, so a zoom of 1.5 gives 18 pt. It
    ''' always goes through the drug record, even for e-prescription lines. It then advances
    ''' printerY by twice the font height less one pixel, which leaves a blank line under the title.
    ''' </summary>
    Private Sub edi_titre_new(ByRef graphic As Graphics, ByRef pt As Short)
        SelEnrTb(tdocu(pt).num, med, 0, "")
        SelEnrTb(med.Fields("clasthe01").Value, ct1, 0, "")
        printerFont = New Font(printerFont.FontFamily, 12 * Imprimante.zoom, FontStyle.Bold)
        ' The x position adds the printer's ScaleLeft offset to printerX, and both are converted
        ' from twips to pixels.
        graphic.DrawString(BasChaine.Reduc(videsinull(ct1.Fields("com_pat")), 0), printerFont, printerBrush, _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft), _TwipsToPixelsY(printerY))
        printerY = printerY + 2 * _PixelsToTwipsY(printerFont.Height - 1)
    End Sub


    ''' <summary>
    ''' Rebuilds ordo_anc from the current patient's documents of class NumClasseDoc, and
    ''' ordo_standard from that class's standard documents, the ones stored with patient number 0.
    ''' itemDataOrdoAnc and ordo_anc.couleurs get one entry per item added, so each stays the same
    ''' length as the combo.
    ''' </summary>
    Private Sub init_combo()
        Dim pt As Short

        'Sous menu des anciennes ordos

        ordo_anc.Items.Clear()
        ordo_anc.couleurs.Clear()
        itemDataOrdoAnc.Clear()

        pt = 0
        ' A table recordset uses the three-part index and seeks the first date from 01/01/1900
        ' onward, so the seek lands on the first record of this class and patient. Other recordset
        ' types seek an exact match on the two-part index.
        If docu.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
            IndexEnr(docu, "classe-num_patient-date")
            SeekEnr(docu, ">=", NumClasseDoc, patient.NumPatient, CDate("01/01/1900"), Nothing, Nothing)
        Else
            IndexEnr(docu, "classe-num_patient")
            SeekEnr(docu, "=", NumClasseDoc, patient.NumPatient, Nothing, Nothing, Nothing)
        End If

        ' The index keeps records of one class and patient together, so the loop ends at the first
        ' record belonging to another pair, at end of file, or when the seek found nothing.
        Do While Not (docu.EOF Or NoMatch(docu))
            If docu.Fields("num_patient").Value <> patient.NumPatient Or docu.Fields("classe").Value <> NumClasseDoc Then
                Exit Do
                'ON SORT DE LA BOUCLE ET ON SORT DE SUB INIT_CMB
            End If

            'PAS LAS AVEC liste_perso si postit imprimante ou courrier
            If bascommun_frm.bpref(30) And CalculNumMedecinTitulaire(docu.Fields("num_medecin").Value) <> Medecin.NumMedecinTitulaire Then
                'passe prochaine pres
            Else
                ' Chronic documents go to the top, and pt counts them, so every other document is
                ' inserted just after the chronic block. Both groups end up newest-read first.
                ' Reading A (not chronic), B (chronic), C (not chronic) gives [A], then [B, A],
                ' then [B, C, A].
                If docu.Fields("chronique").Value Then
                    ordo_anc.Items.Insert(0, New VB6.ListBoxItem(Me.item_combo(), docu.Fields("num").Value))
                    ' The document number sits at the same position as the combo item, so a
                    ' selected index maps straight back to its document.
                    itemDataOrdoAnc.Insert(0, CStr(docu.Fields("num").Value))
                    ordo_anc.couleurs.Add(Color.White)
                    pt = pt + 1
                Else
                    ordo_anc.Items.Insert(pt, New VB6.ListBoxItem(Me.item_combo(), docu.Fields("num").Value))
                    itemDataOrdoAnc.Insert(pt, CStr(docu.Fields("num").Value))
                    ordo_anc.couleurs.Add(Color.White)
                End If
            End If

            docu.MoveNext()
        Loop

        ' The caption is set after filling and shows as a prompt until a choice is made.
        CType(ordo_anc, ComboBox).Text = "Anciennes prescriptions"

        'Sous menu des prescriptions standards

        ordo_standard.Items.Clear()

        ' Same seek as above with patient 0, the number that marks standard documents.
        If docu.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
            IndexEnr(docu, "classe-num_patient-date")
            SeekEnr(docu, ">=", NumClasseDoc, 0, CDate("01/01/1900"), Nothing, Nothing)
        Else
            IndexEnr(docu, "classe-num_patient")
            SeekEnr(docu, "=", NumClasseDoc, 0, Nothing, Nothing, Nothing)
        End If

        Do While Not (docu.EOF Or docu.NoMatch)
            ' Leaving the patient-0 range ends the standard list.
            If docu.Fields("num_patient").Value <> 0 Then
                'ON SORT DE LA BOUCLE ET ON SORT DE SUB INIT_CMB
                Exit Do
            End If

            'PAS LES AVEC liste_perso SI POSTIT ou courriel
            If FrmMdi.Menu_prescription_listeperso.Checked = False Or CalculNumMedecinTitulaire(docu.Fields("num_medecin").Value) = Medecin.NumMedecinTitulaire Then
                ' With the personal-list menu checked, only documents whose titular doctor is the
                ' current one are offered. Otherwise every standard document is listed.
                ordo_standard.Items.Add(New VB6.ListBoxItem(Me.item_combo(), docu.Fields("num").Value))
            End If
            docu.MoveNext()
        Loop

        ordo_standard.Text = "Prescriptions standards"
        ' The Tag keeps, as text, the personal-list state this list was built with.
        ordo_standard.Tag = CStr(FrmMdi.Menu_prescription_listeperso.Checked)

    End Sub

    ''' <summary>
    ''' Does nothing while flg_maj_ecran is set. A renouv of 6 means "do not renew", and any other
    ''' positive value is a count. With renouv = 3, Str gives " 3", so the caption reads "Renouveler
    ''' 3 fois".
    ''' </summary>
    Private Sub maj_bouton()
        If flg_maj_ecran Then Exit Sub
        CommunMajBoutonsFrm(Me)

        If tdocu(0).renouv = 6 Then
            renouvele_ordo.Text = "A ne pas renouveler"
            renouvele_ordo.ForeColor = Color.Blue
            renouvele_ordo.Font = VB6.FontChangeSize(renouvele_ordo.Font, 9)
        ElseIf tdocu(0).renouv > 0 Then
            renouvele_ordo.Text = "Renouveler" & Str(tdocu(0).renouv) & " fois"
            renouvele_ordo.ForeColor = Color.Red
            renouvele_ordo.Font = VB6.FontChangeSize(renouvele_ordo.Font, 10)
        Else
            renouvele_ordo.Text = "Renouvellement"
            renouvele_ordo.ForeColor = Color.Black
            renouvele_ordo.Font = VB6.FontChangeSize(renouvele_ordo.Font, 8.5)

        End If

        imprime.ForeColor = Color.DarkViolet
        imprime.Text = "Imprimer Avec" & vbCrLf & "Consentement"

        imprimeSansConsentement.ForeColor = Color.DarkViolet
        imprimeSansConsentement.Text = "Imprimer Sans" & vbCrLf & "Consentement"


        enregistre.Text = "Enregistrer"

        'PAS DE LIGNE A IMPRIMER
        If tdocu(0).num = 0 Then
            ' A first line numbered 0 means the document has no lines, so there is nothing to save
            ' or print.
            enregistre.Enabled = False
            imprime.Enabled = False
            imprimeSansConsentement.Enabled = False
        Else
            ' Des lignes : le document s'imprime (en duplicata en lecture seule).
            imprime.Enabled = True
            imprimeSansConsentement.Enabled = True
            ' ModeForm 3 shows a saved document read-only, so printing makes a duplicate and
            ' saving is turned off.
            If ModeForm = 3 Then
                imprime.Text = "Duplicata Avec" & vbCrLf & "Consentement"
                imprimeSansConsentement.Text = "Duplicata Sans" & vbCrLf & "Consentement"
                enregistre.Enabled = False
            Else
                ' A document marked standard can be saved but not printed.
                If standard.Checked Then
                    imprime.Enabled = False
                    imprimeSansConsentement.Enabled = False
                    enregistre.Enabled = True
                End If
            End If
        End If

        ' In ModeForm 4 printing is always off, and saving stays on only for a standard document.
        If ModeForm = 4 Then
            imprime.Enabled = False
            imprimeSansConsentement.Enabled = False
            If Not standard.Checked Then enregistre.Enabled = False
        End If

        ' If lnom's width no longer matches the width stored in mem_width, its font and geometry
        ' are reset from the mem_* values, which are in twips. mem_width is then cleared, so this
        ' reset runs only once until new values are stored.
        If _PixelsToTwipsX(lnom.Width) <> mem_width And mem_width <> 0 Then
            lnom.Font = VB6.FontChangeSize(lnom.Font, CSng(8 * KEcran))
            lnom.Left = _TwipsToPixelsX(mem_left)
            lnom.Height = _TwipsToPixelsY(mem_height)
            lnom.Width = _TwipsToPixelsX(mem_width)
            lnom.Refresh()
        End If
        mem_width = 0
        ' The dosage frame and the suggestion list are never shown at the same time.
        frame_poso.Visible = Not ((lnom.Visible))

    End Sub


    '---------------------------------
    Public Function ctrl_eff_enr(ByRef n As Integer) As Boolean
        ' Returns True only when record n exists, ctrl_medecin accepts it, and n is above 1 and
        ' differs from the recordset's sep_demo property. The work is done on a clone of
        ' BasCommun.docu, which is closed before returning.
        Dim rep As Boolean
        Dim docu As DAO.Recordset

        docu = Nothing
        OuvertureTableClone(docu, BasCommun.docu)

        rep = SelEnrTb(n, docu, 0, "")
        If rep Then rep = ctrl_medecin(docu, n, True)
        ' Documents 0 and 1, and the one numbered sep_demo, can never be deleted.
        If n <= 1 Or n = docu.Properties("sep_demo").Value Then rep = False

        docu.Close()
        docu = Nothing

        ctrl_eff_enr = rep

    End Function

    '---------------------------------
    Public Function eff_enr(ByRef n As Integer) As Boolean
        ' Deletes document n only when ctrl_eff_enr allows it, and returns that same verdict.
        Dim rep As Boolean
        Dim docu As DAO.Recordset

        docu = Nothing
        OuvertureTableClone(docu, BasCommun.docu)

        If SelEnrTb(n, docu, 0, "") Then rep = ctrl_eff_enr(n)

        If rep Then
            ' on efface les data associées
            Select Case docu.Fields("classe").Value
                Case 13
                    SqlInit()
                    SqlAjout("num_document", 0, False)
                    ' Biology rows (class 13) and, below, imaging rows (class 16) are kept but
                    ' unlinked by setting their num_document to 0.
                    SqlUpdate(db_pat, "bio_data", "where num_document = " & CStr(n), 0, False)
                    Exit Select
                Case 16                'Imagerie
                    SqlInit()
                    SqlAjout("num_document", 0, False)
                    SqlUpdate(db_pat, "image_data", "where num_document = " & CStr(n), 0, False)
                    Exit Select
            End Select

            OuvertureTableClone(docu, BasCommun.docu)

            ' n is sought again on the reopened clone before DeleteEnr removes it.
            SelEnrTb(n, docu, 0, "")
            DeleteEnr(docu, n, Nothing)

        End If

        docu.Close()
        docu = Nothing

        eff_enr = rep

    End Function


    '----------------------------
    Public Function item_combo() As String
        ' Builds a combo label from the shared docu's current record: the date as dd/mm/yy, a
        ' space, then the name. Standard documents, and any with consultation 0, have no date, so
        ' their label starts with a space.
        If docu.Fields("num_patient").Value = 0 Or docu.Fields("num_consult").Value = 0 Then
            item_combo = ""
        Else
            item_combo = VB6.Format(CStr(docu.Fields("Date").Value), "dd/mm/yy") & ""
        End If

        item_combo = item_combo & " " & BasChaine.Reduc(docu.Fields("nom").Value, 0)

    End Function

    '-----------------------------
    Private Sub commun_keydown(ByRef KeyCode As Short, ByRef Shift As Short, ByRef c As Control)
        Dim num_tmp As Integer

        'Fleche haut ou bas
        Select Case KeyCode
            Case Keys.Up
                If c.Name <> "tnom" Then Exit Sub
                If lnom.Visible = False Then
                    lnom.Visible = True
                End If
                ' The bound checks keep the selection inside the list, so the first and last items
                ' stay put.
                If lnom.SelectedIndex > 0 Then lnom.SelectedIndex -= 1
                tnom.SelectionStart = 9999
                KeyCode = 0

            Case Keys.Down
                If c.Name <> "tnom" Then Exit Sub
                If lnom.Visible = False Then
                    lnom.Visible = True
                End If
                If lnom.SelectedIndex < lnom.Items.Count - 1 Then lnom.SelectedIndex += 1
                tnom.SelectionStart = 9999
                KeyCode = 0

            Case Keys.PageUp
                If c.Name <> "tnom" Then Exit Sub
                If lnom.Visible = False Then
                    lnom.Visible = True
                End If
                If lnom.Items.Count > 0 Then lnom.SelectedIndex = 0
                tnom.SelectionStart = 9999
                KeyCode = 0

            Case Keys.PageDown
                If c.Name <> "tnom" Then Exit Sub
                If lnom.Visible = False Then
                    lnom.Visible = True
                End If
                If lnom.Items.Count > 0 Then lnom.SelectedIndex = lnom.Items.Count - 1
                tnom.SelectionStart = 9999
                KeyCode = 0

            Case Keys.Delete
                ' In modification mode the line held in pt_tempo is deselected and the sheet
                ' redrawn before the current entry is cleared and num_med reset.
                If flgmod1 >= id_flgmod1_modif Then
                    'deselect
                    transfert(pt_tempo, -3, 0)
                    pt_mouse_down = -1
                    feuille.Refresh()
                End If
                transfert(-2, -3, 0)
                num_med = 0
                KeyCode = 0
                If tnom.Enabled Then tnom.Focus()

            Case Keys.Insert
                ' Bit 4 of the VB6 shift mask is Alt. Alt+Insert opens frmdefvar1 to define a
                ' variable for imaging (16), parameters (14) or biology (13). tampon(0) and
                ' tampon(1) pass the kind and number, and tampon(2) carries the text left of the
                ' caret in and back out.
                If (Shift And 4) > 0 Then
                    'PAS SUR LES PATIENTS ET SUR LE HISTORIQUE
                    If CompareNumSupSepDemo(num_med, med) = True Or num_med <= 1 Then
                        Select Case NumClasseDoc
                            Case 16
                                tampon(0) = "image"
                                tampon(1) = calcul_num_var_ext(BasCommun.extension.Imagerie, num_med)

                            Case 14
                                tampon(0) = "para"
                                tampon(1) = calcul_num_var_ext(BasCommun.extension.Parametres, num_med)

                            Case 13
                                tampon(0) = "bio"
                                tampon(1) = calcul_num_var_ext(BasCommun.extension.Biologie, num_med)

                        End Select

                        tampon(2) = Microsoft.VisualBasic.Left(tnom.Text, tnom.SelectionStart)
                        AffichageFrm(frmdefvar1, Nothing, False)
                        tnom.Text = CStr(tampon(2))
                        tnom.SelectionStart = 9999

                        'SI OUI DESINSTALLER LE 21/01 18H00
                        If _recherche_0.Checked Then
                            ' The active search mode is rerun so the list matches the text
                            ' returned by the dialog.
                            tnom_KeyUp(tnom, New System.Windows.Forms.KeyEventArgs(Keys.Left))
                        End If

                        'SI OUI DESINSTALLER LE 21/01 18H00
                        If _recherche_1.Checked Then
                            clasthe01_SelectedIndexChanged(clasthe01, New System.EventArgs)
                        End If
                        tnom.SelectionStart = 9999

                    End If

                    KeyCode = 0

                End If

            Case Keys.Scroll
                If (Shift And 4) > 0 Then
                    ' Alt+ScrollLock toggles the full-list flag and rebuilds the list.
                    FlgListeComplete = If(FlgListeComplete <> True, True, False)
                    maj()
                End If

            Case Keys.Enter  'touche entree equivalent touche insert
                ' When the name text is red (OLE colour 255), Enter only runs transfert(-2, -3,
                ' 0).
                If System.Drawing.ColorTranslator.ToOle(tnom.ForeColor) = 255 Then
                    transfert(-2, -3, 0)
                Else
                    If lnom.Visible Then
                        If lnom.Items.Count > 0 Then
                            ' With nothing selected, the first drug is taken. Holding any modifier
                            ' keeps the list open.
                            If lnom.SelectedIndex = -1 Then lnom.SelectedIndex = 0
                            If Shift = 0 Then lnom.Visible = False
                            frame_poso.Visible = True
                            frame_poso.Enabled = True
                            num_tmp = VB6.GetItemData(lnom, lnom.SelectedIndex)
                            lecmed(num_tmp, -1)
                            tnom.Text = med.Fields("nom").Value
                            cposo.SelectedIndex = 0
                            cposo.SelectionStart = 0
                            ' flgmod1 becomes 2 and keeps its bit 8, so 9 becomes 10 and 3 becomes
                            ' 2.
                            flgmod1 = 2 + (flgmod1 And 8)
                            ' Information is disabled for drugs beyond the demo separator or from
                            ' an obsolete base.
                            If CompareNumSupSepDemo(num_med, med) = True Or base_med_obselete = True Then
                                informations.Enabled = False
                            Else
                                informations.Enabled = True
                            End If
                        End If
                    Else
                        ' With the list hidden, Enter sends the entry to the document with
                        ' transfert(-2, -5, 1), then clears it.
                        transfert(-2, -5, 1)
                        transfert(-2, -3, 0)
                        feuille.Refresh()
                    End If

                    If tnom.Enabled And frmconsult.FlgTestPrescription = False Then tnom.Focus()

                End If

                KeyCode = 0

            Case Keys.Left
                ' Alt+Left sets s_cache to False for the current drug, in db_med for med_base and
                ' in db_com otherwise, and removes its cache_base row. Alt+Right sets it to True
                ' and inserts a fresh row after the delete, so only one row remains. Both force
                ' the full list on, and the list is rebuilt even without Alt.
                If (Shift And 4) > 0 And num_med > 0 Then
                    SqlInit()
                    SqlAjout(BasCommun.s_cache, False, False)
                    If med.Name = "med_base" Then
                        SqlUpdate(db_med, med.Name, "where num = " & CStr(num_med), 0, False)
                    Else
                        SqlUpdate(db_com, med.Name, "where num = " & CStr(num_med), 0, False)
                    End If

                    SqlDelete(db_loc, "cache_base", "num_classe=" & CStr(NumClasseDoc) & " and nummed=" & CStr(num_med), 0)
                    If Not FlgListeComplete Then FlgListeComplete = True
                End If
                maj()
                KeyCode = 0


            Case Keys.Right  ' fleche droite
                If (Shift And 4) > 0 And num_med > 0 Then
                    SqlInit()
                    SqlAjout(BasCommun.s_cache, True, False)
                    If med.Name = "med_base" Then
                        SqlUpdate(db_med, med.Name, "where num = " & CStr(num_med), 0, False)
                    Else
                        SqlUpdate(db_com, med.Name, "where num = " & CStr(num_med), 0, False)
                    End If

                    SqlDelete(db_loc, "cache_base", "num_classe=" & CStr(NumClasseDoc) & " and nummed=" & CStr(num_med), 0)

                    SqlInit()
                    SqlAjout("num_classe", NumClasseDoc, False)
                    SqlAjout("num_tb", num_med, False)
                    SqlAjout("nummed", num_med, False)
                    SqlInsert(db_loc, "cache_base", 0)

                    If Not FlgListeComplete Then FlgListeComplete = True
                End If
                maj()
                KeyCode = 0

            ' These keys are accepted but do nothing, and KeyCode is left unchanged.
            Case Keys.Home
            Case Keys.End
            Case Keys.Select
            Case Keys.Print
            Case Keys.Execute
            Case Keys.PrintScreen


        End Select

    End Sub

    ''' <summary>
    ''' Puts back the saved search text mem_rmed and reruns whichever search mode is checked. It
    ''' then reselects the drug that was current, whose number was kept in num_tmp before the search
    ''' ran.
    ''' </summary>
    Public Sub maj()
        Dim num_tmp As Integer

        num_tmp = num_med
        tnom.Text = mem_rmed

        tnom.SelectionStart = 9999

        If _recherche_0.Checked Then
            tnom_KeyUp(tnom, New System.Windows.Forms.KeyEventArgs(Keys.Left))
        End If

        If _recherche_1.Checked Then
            clasthe01_SelectedIndexChanged(clasthe01, New System.EventArgs)
        End If

        SelItem(num_tmp, lnom, -1)
        tnom.SelectionStart = 9999

    End Sub

End Class
