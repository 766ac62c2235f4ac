' Drives the main MDI window's context help and keeps its menu bar and toolbar in step with the
' current menu number. The help handler looks up a documentation link for the active child form
' and its focused control in an INI file, then either opens a PDF at a page or shows a help window
' sized to the text and placed beside the control. maj_menu is the central refresh: it records the
' outgoing menu's active form, switches NumMenu, reloads toolbar images, tags and window-menu
' entries from defoutil, then sets menu visibility and the window title. maj_outil and
' getItemBarreOutilForFrm rely on the button and window-menu numbering that maj_menu sets up.
' Option Compare Text makes the = string tests here, such as form names, case-insensitive.
Option Compare Text

Imports Teleservices
Imports Teleservices.ImprimanteUtil

Partial Friend Class FrmMdi
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Hidden by maj_menu in menus 2 and 3 when FlgVersionAuxiliaire is set.
    ''' </summary>
    Public WithEvents menu_medical_consult As ToolStripMenuItem
    
    ''' <summary>
    ''' A second click while the help window is visible hides it again, so the same command both
    ''' shows and hides help.
    ''' </summary>
    Private Sub menu_aide_aide_Click(sender As Object, e As EventArgs) Handles menu_aide_aide.Click

        ' Any failure, including a null ActiveMdiChild or a child form without the late-bound tout
        ' member used below, ends in the outer Catch.
        Try
            If ActiveMdiChild.Name = "frmedit" _
            Or ActiveMdiChild.Name = "EDITRTF" Then Exit Sub

            If ActiveMdiChild.Name = "frmmenu" Then Exit Sub
            Dim Frm As Object = ActiveMdiChild
            mem_control_aide = ActiveMdiChild.ActiveControl
            ' Texte is a 255-character buffer that GetPrivateProfileString fills in place; retour
            ' receives the number of characters copied, and 0 means the key is missing or empty.
            Dim Texte As String = Space(255), retour As Integer, Section As String = "general"
            ' The first lookup uses the key "FormName.ControlName" in section general. If no
            ' control has focus, retour stays 0 and only the form-level key is tried.
            If mem_control_aide IsNot Nothing Then retour = GetPrivateProfileString(Section, ActiveMdiChild.Name & "." & mem_control_aide.Name, "", Texte, 255, RepertoireDocumentation & "LienDocumentation.ini")
            If retour = 0 Then
                retour = GetPrivateProfileString(Section, ActiveMdiChild.Name, "", Texte, 255, RepertoireDocumentation & "LienDocumentation.ini")
                If retour = 0 Then Exit Sub
            End If
            ' Keeps only the characters written by the INI read and drops the rest of the space
            ' padding.
            Texte = Microsoft.VisualBasic.Left(Texte, retour)
            ' A value containing a dot and a colon is read as "file:page", e.g. "guide.pdf:12" opens that file
            ' at page 12. Any other value is shown as text in the help window.
            If Texte.Contains(".") AndAlso Texte.Contains(":") Then
                ' Only the first two pieces are used, so text after a second colon is ignored.
                Dim t() As String = Texte.Split(":")
                Dim aPDF As New System.Diagnostics.Process
                aPDF.StartInfo.FileName = "AcroRd32.exe"
                aPDF.StartInfo.Arguments = "/A page=" & t(1) & " """ & RepertoireDocumentation & t(0) & """"
                aPDF.EnableRaisingEvents = False
                If aPDF.Start = False Then
                End If
                Exit Sub
            End If

            If aideFrm.Visible Then
                If mem_control_aide IsNot Nothing Then mem_control_aide.Focus()
                aideFrm.Visible = False
                Exit Sub
            End If

            ' The help form is rebuilt on every show rather than reused, so it picks up the new
            ' font and size below.
            aideFrm.Dispose()
            aideFrm = New frmaide

            mem_control_aide = ActiveMdiChild.ActiveControl

            ' The tag is always 1 here, so the Else branch that shows the text is the one that
            ' runs.
            Dim id As Integer = 1

            aideFrm.Tag = id

            ' Frm is declared as Object, so .font and later .tout are resolved at run time on
            ' whatever child form is active.
            Dim f As Font = CType(Frm.font, Font)

            Dim f0 As Font = aideFrm.Font

            Dim afficherFont As System.Drawing.Font
            ' Keeps the help form's font family but takes the size of the active child form's font
            ' and makes it bold.
            afficherFont = New System.Drawing.Font(f0.FontFamily, f.Size, FontStyle.Bold)
            aideFrm.Font = afficherFont
            aideFrm.ForeColor = System.Drawing.Color.Black


            If id = 0 Then
                If flg_sherpa = True Then MsgBox("pas d'HelpContextID pour le control " & mem_control_aide.Name & " dans la feuille " & ActiveMdiChild.Name)

            Else
                texte_aide = Texte
                If Not mem_control_aide Is Nothing Then
                    Dim objsize As System.Drawing.SizeF
                    objsize = New System.Drawing.SizeF()
                    Using g As Graphics = Graphics.FromHwnd(aideFrm.Handle)
                        ' The text is measured with the same font the help form will use, so the
                        ' window fits its content.
                        objsize = g.MeasureString(texte_aide, afficherFont)
                    End Using
                    ' Adds a 550-twip margin to each measured dimension, converted to pixels.
                    aideFrm.Width = CInt(objsize.Width + _TwipsToPixelsX(550))
                    aideFrm.Height = CInt(objsize.Height + _TwipsToPixelsY(550))
                    ' The starting position is just below the focused control, in the coordinates
                    ' of the control's parent.
                    aideFrm.Top = mem_control_aide.Top + mem_control_aide.Height
                    aideFrm.Left = mem_control_aide.Left
                    Try
                        ' A control directly on the container named tout needs no offset;
                        ' otherwise the parent's offset is added. A missing parent is ignored by
                        ' the inner Catch and the window keeps the control-relative position.
                        If mem_control_aide.Parent.Name = "tout" Then
                        Else
                            aideFrm.Top = aideFrm.Top + mem_control_aide.Parent.Top
                            aideFrm.Left = aideFrm.Left + mem_control_aide.Parent.Left
                        End If
                    Catch ex As Exception
                    End Try
                    aideFrm.Visible = True

                    ' If the bottom edge would pass the bottom of tout, the window flips above the
                    ' control. For example, a control at Top 400 with Height 20 and a 150-high
                    ' help window starts at 420; with tout 500 high, 570 overflows, so Top becomes
                    ' 420 - 20 - 150 = 250.
                    If aideFrm.Top + aideFrm.Height < Frm.tout.height Then
                    Else
                        aideFrm.Top = aideFrm.Top - mem_control_aide.Height - aideFrm.Height
                    End If

                    ' If flipping pushed the window to or above tout's top, it is placed at the
                    ' control's top instead and its height is cut to the space left in tout.
                    If aideFrm.Top > Frm.tout.Top Then
                    Else
                        aideFrm.Top = mem_control_aide.Top
                        If aideFrm.Height > Frm.tout.height - aideFrm.Top Then aideFrm.Height = Frm.tout.height - aideFrm.Top
                    End If


                    ' If the right edge would pass tout's width, the window's right edge is
                    ' aligned with the control's right edge.
                    If aideFrm.Left + aideFrm.Width < Frm.tout.Width Then
                    Else
                        aideFrm.Left = CInt(aideFrm.Left + mem_control_aide.Width - aideFrm.Width)

                    End If

                    aideFrm.Text = ""
                    aideFrm.BringToFront()
                    aideFrm.setTexte(texte_aide)
                Else
                    'pas de control actif
                End If
            End If
        Catch ex As Exception
            ' Errors are swallowed; only in debug mode is sp_arret called.
            If flg_debug Then sp_arret(1)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the toolbar item whose button number, combined with the current menu, appears in
    ''' numFrms; with no match, or an empty list, the first item is returned.
    ''' </summary>
    Function getItemBarreOutilForFrm(numFrms As List(Of Integer)) As ToolStripItem

        Dim imax As Integer = outils.Items.Count - 1

        For i As Integer = 0 To imax

            ' Takes the characters after the first 15 of the item name as the button number, e.g.
            ' "ToolStripButton12" gives "12" and Val returns 12.
            Dim numButton As Integer = CShort(Val(Mid(outils.Items(i).Name, 16, Len(outils.Items(i).Name) - 15)))


            ' Form numbers encode the menu in the hundreds and the zero-based button below it,
            ' e.g. NumMenu 2 and button 12 give 2*100 + 12 - 1 = 211.
            Dim num_frm As Integer = NumMenu * 100 + numButton - 1


            If numFrms.Contains(num_frm) Then
                Return outils.Items(i)
            End If
        Next

        Return outils.Items(0)
    End Function
    ''' <summary>
    ''' Refreshes the menu bar, toolbar and title for menu x. The bulk of the refresh runs only when
    ''' x differs from NumMenu or f is True; the title, the buttons from 12 on and the MDI size are
    ''' updated on every call.
    ''' </summary>
    Sub maj_menu(ByRef x As Short, Optional ByRef f As Boolean = False)

        Dim l, j1 As Short
        Dim ik As Integer

        If NumMenu <> x Or f = True Then

            mem_outil = False
            If x <> NumMenu Then
                ' Before switching, the active child's number is stored in the outgoing menu's
                ' slot, but only when NumMenu is a valid index of NumFrmRetourMenu.
                If NumMenu >= 0 And NumMenu <= UBound(NumFrmRetourMenu) Then NumFrmRetourMenu(NumMenu) = NumFrmChildActive
                NumMenu = x


            End If

            ' The auxiliary version maps menu 3 to 2 after the comparison with x, so a later call
            ' with x = 3 again differs from NumMenu and repeats the full refresh.
            If FlgVersionAuxiliaire And NumMenu = 3 Then NumMenu = 2

            '--------------------- menu A > E
            If NumMenu > 0 And NumMenu < 4 Then
                Dim nummen As Short
                ' Menus 1 to 3 use rows 0 to 2 of defoutil.
                nummen = NumMenu - 1
                For j1 = 0 To outils.Items.Count - 1
                    Dim imageName As String
                    ' Column 2 of defoutil holds a tag whose first character is an enable flag and
                    ' whose remainder is an image number.
                    imageName = defoutil(nummen, j1, 2)
                    Dim ii As Integer = CInt(Val(Mid(imageName, 2)))
                    ' Each menu owns a block of 3 * 17 = 51 images. For nummen 1 and the tag "12",
                    ' ii = 2 and ik = 51 + 2 = 53. An empty tag gives Val("") = 0, so the block's
                    ' first image is set just before the item is hidden.
                    ik = (3 * nummen * 17) + ii
                    outils.Items.Item(j1).Image = Imageoutils.Images.Item(ik)
                    outils.Items.Item(j1).Tag = defoutil(nummen, j1, 2)
                    If outils.Items.Item(j1).Tag = "" Then
                        outils.Items.Item(j1).Visible = False
                    Else
                        outils.Items.Item(j1).Visible = True
                        ' A tag starting with "0" disables the button unless flg_sherpa is set.
                        If Mid(CStr(outils.Items.Item(j1).Tag), 1, 1) = "0" And flg_sherpa = False Then
                            outils.Items.Item(j1).Enabled = False
                        Else
                            outils.Items.Item(j1).Enabled = True
                        End If

                    End If
                Next
                j1 = 0
                If FlgVersionAuxiliaire = True Then
                    Select Case NumMenu
                        Case 1
                            ToolStripButton5.Enabled = False
                            ToolStripButton6.Enabled = False
                            ToolStripButton8.Enabled = False
                        Case 2
                            ' In the auxiliary version, button 5 of menu 2 takes its image and tag
                            ' from entry 7 of row 2. nummen stays 2, so the window-menu loop below
                            ' also reads its captions from row 2.
                            nummen = 2
                            j1 = 7
                            ik = CInt((3 * nummen * 17) + Val(Mid(defoutil(nummen, j1, 2), 2)))
                            ToolStripButton5.Image = Imageoutils.Images.Item(ik)
                            ToolStripButton5.Tag = defoutil(nummen, j1, 2)
                            ToolStripButton3.Enabled = False
                            ToolStripButton6.Enabled = False
                            ToolStripButton7.Enabled = False
                            ToolStripButton10.Enabled = False
                            ' Places the message_fpatient label to the right of ToolStripButton1,
                            ' with a gap from ajust_screen("w", 200), working in twips and
                            ' converting back to pixels.
                            message_fpatient.Left = _TwipsToPixelsX(_PixelsToTwipsX(ToolStripButton1.Bounds.Left) + _PixelsToTwipsX(ToolStripButton1.Width) + ajust_screen("w", 200))


                    End Select
                End If
                outils.Visible = True
                j1 = 0
                Do
                    ' Maps entries 0 to 8 onto drop-down positions with 4 and 9 skipped: 0-3 stay
                    ' 0-3, 4-7 become 5-8, and 8 becomes 10. maj_outil uses the same mapping.
                    l = j1
                    If j1 > 3 Then l = l + 1
                    If j1 > 7 Then l = l + 1
                    menu_fenetre.DropDownItems(l).Text = defoutil(nummen, j1, 0)


                    ' An entry is hidden when Reduc of its caption, taken from column 0 of
                    ' defoutil, is empty.
                    If Reduc((menu_fenetre.DropDownItems(l).Text)) = "" Then
                        menu_fenetre.DropDownItems(l).Visible = False
                    Else
                        menu_fenetre.DropDownItems(l).Visible = True
                    End If

                    ' Entry j1 is enabled according to the "0" flag at the start of
                    ' ToolStripButton(j1 + 1)'s tag, so the window menu mirrors the toolbar. The
                    ' tags must already have been loaded above.
                    Select Case j1
                        Case 0
                            If Mid(CStr(ToolStripButton1.Tag), 1, 1) = "0" Then
                                menu_fenetre.DropDownItems(l).Enabled = False
                            Else
                                menu_fenetre.DropDownItems(l).Enabled = True
                            End If


                        Case 1
                            If Mid(CStr(ToolStripButton2.Tag), 1, 1) = "0" Then
                                menu_fenetre.DropDownItems(l).Enabled = False
                            Else
                                menu_fenetre.DropDownItems(l).Enabled = True
                            End If
                        Case 2
                            If Mid(CStr(ToolStripButton3.Tag), 1, 1) = "0" Then
                                menu_fenetre.DropDownItems(l).Enabled = False
                            Else
                                menu_fenetre.DropDownItems(l).Enabled = True
                            End If
                        Case 3
                            If Mid(CStr(ToolStripButton4.Tag), 1, 1) = "0" Then
                                menu_fenetre.DropDownItems(l).Enabled = False
                            Else
                                menu_fenetre.DropDownItems(l).Enabled = True
                            End If
                        Case 4
                            If Mid(CStr(ToolStripButton5.Tag), 1, 1) = "0" Then
                                menu_fenetre.DropDownItems(l).Enabled = False
                            Else
                                menu_fenetre.DropDownItems(l).Enabled = True
                            End If
                        Case 5
                            If Mid(CStr(ToolStripButton6.Tag), 1, 1) = "0" Then
                                menu_fenetre.DropDownItems(l).Enabled = False
                            Else
                                menu_fenetre.DropDownItems(l).Enabled = True
                            End If
                        Case 6
                            If Mid(CStr(ToolStripButton7.Tag), 1, 1) = "0" Then
                                menu_fenetre.DropDownItems(l).Enabled = False
                            Else
                                menu_fenetre.DropDownItems(l).Enabled = True
                            End If
                        Case 7
                            If Mid(CStr(ToolStripButton8.Tag), 1, 1) = "0" Then
                                menu_fenetre.DropDownItems(l).Enabled = False
                            Else
                                menu_fenetre.DropDownItems(l).Enabled = True
                            End If

                        Case 8
                            If Mid(CStr(ToolStripButton9.Tag), 1, 1) = "0" Then
                                menu_fenetre.DropDownItems(l).Enabled = False
                            Else
                                menu_fenetre.DropDownItems(l).Enabled = True
                            End If

                    End Select
                    j1 = CShort(j1 + 1)
                Loop While j1 <= 8
                If NumMenu = 1 Then ToolStripButton3.Visible = True
            Else
                outils.Visible = False
            End If

            Select Case NumMenu

                ' Menus 0, 1 and 4 to 6 share the short menu bar, and every full refresh that
                ' lands on them starts the update and support-contract searches again with
                ' callbacks into this form. Menu 7 falls into neither case, so the visibility of
                ' these menus is left as it was.
                Case 0, 1, 4, 5, 6

                    ' The access menu appears only on menu 0, when VersionTeltarex is neither 3
                    ' nor 4, and while flginstal is False.
                    If NumMenu = 0 And VersionTeltarex <> 3 And VersionTeltarex <> 4 Then
                        menu_acces.Visible = Not flginstal
                    Else
                        menu_acces.Visible = False
                    End If

                    If NumMenu = 1 Or NumMenu = 4 Then
                        menu_fichier.Visible = True
                    Else
                        menu_fichier.Visible = False
                    End If

                    If NumMenu = 1 Then
                        menu_edition.Visible = True
                    Else
                        menu_edition.Visible = False
                    End If

                    menu_administratif.Visible = False
                    menu_medical.Visible = False
                    menu_prescription.Visible = False
                    menu_document.Visible = False
                    menu_outil.Visible = False

                    menu_fenetre.Visible = False

                    menu_sesam.Visible = (NumMenu = 6)

                    mnuMaj.Visible = True
                    mnuAssistance.Visible = True
                    mAssistantMaj.onMajPsBase = AddressOf onMajPsBase
                    mAssistantMaj.rechercherMaj(AddressOf retourMaj, Me)
                    mAssistantSupport.rechercherContrat(AddressOf retourMajContrat, Me)


                Case 2, 3
                    menu_acces.Visible = False

                    menu_fichier.Visible = True
                    menu_edition.Visible = True
                    menu_administratif.Visible = True

                    menu_medical.Visible = True

                    menu_prescription.Visible = True

                    menu_document.Visible = True

                    menu_outil.Visible = True

                    menu_fenetre.Visible = True
                    ' In the auxiliary version, menus 2 and 3 hide several medical, document and
                    ' window entries and rename the antecedents entry.
                    If FlgVersionAuxiliaire = True Then

                        menu_fichier_zoom.Visible = False
                        menu_medical_antecedent.Text = "&Série et séances"
                        menu_medical_interdit.Visible = False
                        menu_medical_terrain.Visible = False
                        menu_medical_consult.Visible = False
                        menu_medical_maquette.Visible = False
                        menu_prescription.Visible = False
                        menu_document_bio.Visible = False
                        menu_document_image.Visible = False

                        menu_fenetre.Visible = False

                    End If
                    ' The stock menu needs both menu 3 and option_stock.
                    menu_stock.Visible = (NumMenu = 3 And option_stock)

            End Select
            menu_option.Visible = False
            menu_vide.Visible = True
        End If
        Select Case NumMenu

            Case 0
                communTeltarex.maj_FrmMdi_caption()
            Case 1
                Me.Text = "Logiciel TELTAREX Personnalisation"
            Case 2, 3

                communTeltarex.maj_FrmMdi_caption()

            Case 4
                Me.Text = "Logiciel TELTAREX Recettes"
            Case 5
                Me.Text = "Logiciel TELTAREX Sauvegarde"
            Case 6
                Me.Text = "Logiciel TELTAREX Sesam Vitale"
            Case 7
                Me.Text = "Logiciel TELTAREX Boite aux lettres"

        End Select


        ' The state of ToolStripButton12 follows flg_double only in menus 2 and 3.
        ' ToolStripButton13 is hidden only in menu 2 while flg_double is set.
        If (NumMenu = 2 Or NumMenu = 3) Then ToolStripButton12.Checked = flg_double

        If NumMenu = 2 And (flg_double = True) Then
            ToolStripButton13.Visible = False
        Else
            ToolStripButton13.Visible = True
        End If

        ' These two calls only ever check the buttons; they never uncheck them.
        If FlgPensebeteActif = True Then ToolStripButton14.Checked = True

        If FlgGlossaireActif = True Then ToolStripButton15.Checked = True

        With Parametres.Ecran
            ' The MDI height is the space between the bottom of the toolbar and the top of the
            ' status bar, plus the height of either bar when it is hidden. For example, statut.Top
            ' 700, outils.Top 24 and outils.Height 40 give 636, or 676 with the toolbar hidden.
            .MdiHeight = statut.Top - outils.Top - outils.Height
            If outils.Visible = False Then .MdiHeight = .MdiHeight + outils.Height
            If statut.Visible = False Then .MdiHeight = .MdiHeight + statut.Height
            .MdiWidth = Me.Width
        End With

    End Sub


    ''' <summary>
    ''' When NomMenu is given, it sets the check mark of the control of that name found by
    ''' controlsUtil.chercherControle. It then sets the check mark of the window-menu entry for the
    ''' zero-based button NumBouton to the same value.
    ''' </summary>
    Sub maj_outil(ByRef NumBouton As Short, Optional ByRef NomMenu As String = "", Optional ByRef flgCheck As Boolean = False)

        Dim j1 As Short

        If NomMenu <> "" Then
            Dim c As Object = Nothing
            If controlsUtil.chercherControle(NomMenu, Me, c) = True Then
                c.Checked = flgCheck
            End If
        End If
        ' Applies the same position mapping as maj_menu, so button 4 checks drop-down entry 5 and
        ' button 8 checks entry 10. Numbers from 9 up are ignored.
        j1 = NumBouton
        If NumBouton > 3 Then j1 = j1 + 1
        If NumBouton > 7 Then j1 = j1 + 1
        If NumBouton < 9 Then
            ' Entries that are not ToolStripMenuItem have no check mark and are skipped.
            If TypeOf menu_fenetre.DropDownItems(j1) Is ToolStripMenuItem Then
                CType(menu_fenetre.DropDownItems(j1), ToolStripMenuItem).Checked = flgCheck
            End If
        End If


    End Sub

End Class
