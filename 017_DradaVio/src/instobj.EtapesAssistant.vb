' Runs a step-by-step setup wizard on one form, and the shared counter etapeinstall decides which
' step is shown. Continue, Back and the initial load all change that counter and then call
' gereetape, which first checks the earlier steps through controleobjetok and then shows the frame
' for the current step. Step 4 is filled from the chosen INI file according to argLogiciel, and
' step 6 hands over to the update routines. Option Compare Text makes every string "=" and Select
' Case below case-insensitive, so an argLogiciel or INI value of "cardio" still matches "CARDIO".
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports VB = Microsoft.VisualBasic
Partial Friend Class instobj
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Shows the frame for the current etapeinstall, preloading its fields from the INI file named
	''' in Text1. Steps 1 to 5 only change what is on screen. Step 6 saves the chosen paths, runs
	''' the updates and closes the form.
	''' </summary>
	Sub gereetape()
		
		
		' Back is enabled by default and disabled again only on step 1, so etapeinstall cannot
		' drop to 0 through the Back button.
		Command3.Enabled = True
		' These locals are twips, converted to pixels for each frame's position. Because they hide
		' the VB Left function, every string Left below has to be written as
		' Microsoft.VisualBasic.Left or VB.Left.
		Dim Left, Top As Short
		Top = 100
		Left = 840
        ' When a check fails, the wizard steps back one step and calls itself, which checks again
        ' at the lower step. Example: Continue from step 2 with a missing INI file checks step 3
        ' silently and fails, then checks step 2, shows one message, fails again, and lands on
        ' step 1.
        If Not controleobjetok() Then
            If etapeinstall > 1 Then etapeinstall = etapeinstall - 1 : gereetape() : Exit Sub
        End If
		' A 255-character buffer for GetPrivateProfileString. The call returns the number of
		' characters it copied (stored in largeur), so Left(buffer, largeur) cuts off the unused
		' padding.
		Dim tempo As New Compatibility.VB6.FixedLengthString(255)
		Dim fileok As String
		Dim res As DAO.Recordset
		Dim sql As Object
		Dim largeur As Object
		Select Case etapeinstall
			Case 1
				Command3.Enabled = False
				Frame2.Visible = False
				Frame1.Top = VB6.TwipsToPixelsY(Top)
				Frame1.Left = VB6.TwipsToPixelsX(Left)
				Frame1.Visible = True
				' Proposes a configuration file found through Getpathini in the Windows directory,
				' and the user can replace it with Command4.
				Text1.Text = Getpathini("fisim32.ini", GetWindowsDir())
			Case 2
				Frame1.Visible = False
				Frame3.Visible = False
				Frame2.Top = VB6.TwipsToPixelsY(Top)
				Frame2.Left = VB6.TwipsToPixelsX(Left)
				Text3.Enabled = False
				Text3.Text = Text1.Text
				' With an empty default, a missing [path] poste key returns 0, so the workstation
				' name and the label both come out empty.
				largeur = GetPrivateProfileString("path", "poste", "", tempo.Value, 255, Text1.Text)
				' Keeps the workstation name in setupo.fposte as well as showing it.
				setupo.fposte = Microsoft.VisualBasic.Left(tempo.Value, CInt(largeur))
				Label2.Text = "Poste : " & Microsoft.VisualBasic.Left(tempo.Value, CInt(largeur))
				Frame2.Visible = True
			Case 3
				Frame2.Visible = False
				' All step 4 frames are hidden here because Back from step 4 comes to this step.
				Frame5(0).Visible = False
				Frame5(1).Visible = False
				Frame5(2).Visible = False
				Frame5(3).Visible = False
				Frame5(4).Visible = False
				Frame5(5).Visible = False
				Frame5(99).Visible = False
				GBlGDT.Visible = False
				Frame3.Top = VB6.TwipsToPixelsY(Top)
				Frame3.Left = VB6.TwipsToPixelsX(Left)
				Frame3.Visible = True
				' These defaults are applied every time step 3 is shown, so after going back a box
				' the user had cleared is ticked again.
				If argLogiciel = "GROSSESSE" Then
					Check1(0).CheckState = System.Windows.Forms.CheckState.Checked ' si grossesse cochage des bases utiles à la grossesse par défaut
					Check1(1).CheckState = System.Windows.Forms.CheckState.Checked
					Check1(2).Visible = False
                    Check1(3).CheckState = System.Windows.Forms.CheckState.Checked
                    Check1(4).CheckState = System.Windows.Forms.CheckState.Checked
					Check1(5).Visible = False
				End If
				If argLogiciel = "VACCINS" Or argLogiciel = "PREVENTION" Then
					Check1(0).CheckState = System.Windows.Forms.CheckState.Checked ' si vaccin cochage des bases utiles au vaccin par défaut
					Check1(1).Visible = False
					Check1(2).Visible = False
                    Check1(3).CheckState = System.Windows.Forms.CheckState.Checked
                    ' For vaccines and prevention the fifth base is cleared as well as hidden, so
                    ' a tick left from an earlier visit cannot be carried forward.
                    Check1(4).CheckState = System.Windows.Forms.CheckState.Unchecked
                    Check1(4).Visible = False
					Check1(5).Visible = False
				End If
			Case 4
				' Restores the Continue caption, since step 5 turns this button into Terminer and
				' Back from step 5 comes here.
				Command1.Text = "&Continuer >"
				Frame3.Visible = False
				Framerecap.Visible = False
				Select Case argLogiciel
					Case "CARDIO"
						Frame4.Visible = False
						Frame5(1).Top = VB6.TwipsToPixelsY(Top)
						Frame5(1).Left = VB6.TwipsToPixelsX(Left)
						Frame5(1).Visible = True
						tempo.Value = Space(255)
						' The default only applies when the key is missing, and a key that exists
						' but is empty returns 0, so the Else branch covers that case with the
						' same path.
						largeur = GetPrivateProfileString("objsai1", "mdb", "C:\IXRANIX\bd\objsai.mdb", tempo.Value, 255, Text1.Text)
						If largeur > 0 Then
							Text5.Text = Microsoft.VisualBasic.Left(tempo.Value, CInt(largeur))
						Else
							Text5.Text = "C:\IXRANIX\bd\objsai.mdb"
						End If
					' These products need no device settings, so they share the generic frame
					' Frame5(99).
					Case "VESTIBULOMETRIE", "SAISIE", "GROSSESSE", "VACCINS", "PREVENTION", "INTEGRATION", "ANESTHESIE", "ALLERGOLOGIE", "MHTML", "PHOTO", "OPHTALMO"
						Frame4.Visible = False
						Frame5(99).Top = VB6.TwipsToPixelsY(Top)
						Frame5(99).Left = VB6.TwipsToPixelsX(Left)
						Frame5(99).Visible = True
					Case "VEONYS"
						tempo.Value = Space(255)
						' Unlike the other products, these values are read from filenameini rather
						' than Text1. In this code filenameini is only set to Text1 at step 6, so
						' here it still holds its earlier value.
						largeur = GetPrivateProfileString("veo2000", "nommedic", "", tempo.Value, 255, filenameini)
						Text6.Text = VB.Left(tempo.Value, largeur)
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("veo2000", "examinateur", "", tempo.Value, 255, filenameini)
						Text7.Text = VB.Left(tempo.Value, largeur)
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("veo2000", "cabmedic", "", tempo.Value, 255, filenameini)
						Text8.Text = VB.Left(tempo.Value, largeur)
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("veo2000", "ad1medic", "", tempo.Value, 255, filenameini)
						Text9.Text = VB.Left(tempo.Value, largeur)
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("veo2000", "ad2medic", "", tempo.Value, 255, filenameini)
						Text10.Text = VB.Left(tempo.Value, largeur)
						Frame4.Visible = False
						Frame5(4).Top = VB6.TwipsToPixelsY(Top)
						Frame5(4).Left = VB6.TwipsToPixelsX(Left)
						' Height and Width are assigned directly in pixels, unlike Top and Left,
						' which are converted from twips.
						Frame5(4).Height = 116
						Frame5(4).Width = 376
						Frame5(4).Visible = True
					Case "LOFFMED"
						Frame4.Visible = False
						Frame5(5).Top = VB6.TwipsToPixelsY(Top)
						Frame5(5).Left = VB6.TwipsToPixelsX(Left)
						Frame5(5).Height = 131
						Frame5(5).Width = 339
						Frame5(5).Visible = True
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("path", "poste", "", tempo.Value, 255, Text1.Text)
						fileok = Microsoft.VisualBasic.Left(tempo.Value, largeur)
						' dbase was read from the [path] mdb key when step 2 passed its check, so
						' this query needs that step to have run first.
						mydb = DAODBEngine_definst.OpenDatabase(dbase, False, False)
						' Apostrophes in the workstation name are doubled to keep the SQL literal
						' intact. The pattern 'offmed*' uses the Jet wildcard, so it matches every
						' typeobjet starting with offmed.
						sql = "select * from typeobjet where poste='" & Replace(fileok, "'", "''") & "' and typeobjet like 'offmed*'"
						res = mydb.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot)
						While Not res.EOF
							' Each existing offmed row ticks its own box. Boxes are only ever
							' ticked here, never cleared, so ticks from an earlier visit to step 4
							' remain.
							Select Case UCase(videsinull(res.Fields("typeobjet")))
								Case "OFFMEDE"
									CheckOM(0).CheckState = System.Windows.Forms.CheckState.Checked
								Case "OFFMEDS"
									CheckOM(1).CheckState = System.Windows.Forms.CheckState.Checked
								Case "OFFMEDO"
									CheckOM(2).CheckState = System.Windows.Forms.CheckState.Checked
							End Select
							res.MoveNext()
						End While
						res.Close()
						mydb.Close()
					' Reuses the five-field frame of VEONYS, relabels the first three fields for
					' the consultant, and hides the last two.
					Case "MATHSTD", "CAPECHO"
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("METRIS", "nomConsultant", "", tempo.Value, 255, Text1.Text)
						Text6.Text = Microsoft.VisualBasic.Left(tempo.Value, largeur)
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("METRIS", "prenomconsultant", "", tempo.Value, 255, Text1.Text)
						Text7.Text = Microsoft.VisualBasic.Left(tempo.Value, largeur)
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("METRIS", "idconsultant", "", tempo.Value, 255, Text1.Text)
						Text8.Text = Microsoft.VisualBasic.Left(tempo.Value, largeur)
						Label10.Text = "Nom consultant"
						Label11.Text = "Prénom consultant"
						Label12.Text = "Id consultant"
						Label13.Visible = False
						Label14.Visible = False
						Text9.Visible = False
						Text10.Visible = False
						Frame4.Visible = False
						Frame5(4).Top = VB6.TwipsToPixelsY(Top)
						Frame5(4).Left = VB6.TwipsToPixelsX(Left)
						Frame5(4).Height = 116
						Frame5(4).Width = 376
						Frame5(4).Visible = True
					Case "IMPEDANCEMETRIE"
						Frame4.Visible = False
						Frame5(2).Top = VB6.TwipsToPixelsY(Top)
						Frame5(2).Left = VB6.TwipsToPixelsX(Left)
						Frame5(2).Visible = True
						' The setting and port controls are hidden but still loaded below, so the
						' values carried to step 5 match the INI file.
						Label16.Visible = False
						Label8.Visible = False
						Textevitessei.Visible = False
						Combo2.Visible = False
						tlabelexe.Text = ""
						tlabelexe.Visible = False
						tTextcheminexe.Visible = False
						ttextchemindata.Visible = False
						tlabeldata.Visible = False
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("orl01", "setting", "", tempo.Value, 255, Text1.Text)
						If largeur > 0 Then
							Textevitessei.Text = VB.Left(tempo.Value, largeur)
						End If
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("orl01", "commport", "", tempo.Value, 255, Text1.Text)
						If largeur > 0 Then
							' The stored port number N selects item N-1. For example, "3" selects
							' index 2. A non-numeric value gives Val 0 and so index -1, which
							' means no selection.
							Combo2.SelectedIndex = Val(VB.Left(tempo.Value, largeur)) - 1
						Else
							Combo2.Text = ""
						End If
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("orl01", "materiel", "", tempo.Value, 255, Text1.Text)
						' The list is rebuilt on every visit so that repeated visits do not add
						' duplicate entries.
						Comboapptymp.Items.Clear()
						Comboapptymp.Items.Add("AUCUN")
						Comboapptymp.Items.Add("AT22")
						Comboapptymp.Items.Add("AT235")
						Comboapptymp.Items.Add("AT235U")
						Comboapptymp.Items.Add("A756")
						Comboapptymp.Items.Add("AZ26")
						Comboapptymp.Items.Add("A766")
						Comboapptymp.Items.Add("OTOSUITE")
						Comboapptymp.Items.Add("AUDIOCONSOLE")
						Comboapptymp.Items.Add("DIAGNOSTICSUITE")
						Comboapptymp.Items.Add("AUTRE")
						' Only values that appear among the cases get an explicit selection. AUCUN
						' also clears the port choice.
						Select Case VB.Left(tempo.Value, largeur)
							Case "AUCUN"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf("AUCUN")
								Combo2.SelectedIndex = -1
							Case "AT22"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "AT235"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "AT235U"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "A756"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "AZ26"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "OTOSUITE"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "AUDIOCONSOLE"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "DIAGNOSTICSUITE"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "AUTRE"
								Comboapptymp.SelectedIndex = Comboapptymp.Items.IndexOf(VB.Left(tempo.Value, largeur))
						End Select
					Case "AUDIOMETRIE"
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("orl03", "commport", "", tempo.Value, 255, Text1.Text)
						' Trim turns the returned count into a string, and Val converts it back
						' for the test.
						largeur = Trim(largeur)
						' Only ports 1 to 32 are accepted. For example, "5" selects index 4, while
						' "40" or an empty value leaves the port box blank.
						If Val(largeur) > 0 And Val(VB.Left(tempo.Value, largeur)) < 33 Then
							Combo1.SelectedIndex = Val(VB.Left(tempo.Value, largeur)) - 1
						Else
							Combo1.Text = ""
						End If
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("orl03", "setting", "", tempo.Value, 255, Text1.Text)
						If largeur > 0 Then
							Textevitessea.Text = VB.Left(tempo.Value, largeur)
						Else
							Textevitessea.Text = ""
						End If
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("orl03", "materiel", "", tempo.Value, 255, Text1.Text)
						Comboappareils.Items.Clear()
						Comboappareils.Items.Add("AUCUN")
						Comboappareils.Items.Add("AC40")
						Comboappareils.Items.Add("AC33")
						Comboappareils.Items.Add("AD28")
						Comboappareils.Items.Add("AD27")
						Comboappareils.Items.Add("AMC2")
						Comboappareils.Items.Add("AA30")
						Comboappareils.Items.Add("AM1X7")
						Comboappareils.Items.Add("AD229")
						Comboappareils.Items.Add("A321")
						Comboappareils.Items.Add("ITERA")
						Comboappareils.Items.Add("OTOSUITE")
						Comboappareils.Items.Add("AUDIOCONSOLE")
						Comboappareils.Items.Add("DIAGNOSTICSUITE")
						Comboappareils.Items.Add("AUTRE")
						' Unknown or empty materiel values fall to Case Else and select AUCUN.
						Select Case VB.Left(tempo.Value, largeur)
							Case "AUCUN"
								Comboappareils.SelectedIndex = Comboappareils.Items.IndexOf("AUCUN")
								Combo1.Text = ""
                            Case "AC40", "AC40B", "AC33", "AC33B", "AD28", "AD27", "AMC2", "AA30", "AM1X7", "AD229", "A321", "ITERA", "AUTRE"
                                Comboappareils.SelectedIndex = Comboappareils.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "OTOSUITE"
								Comboappareils.SelectedIndex = Comboappareils.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "AUDIOCONSOLE"
								Comboappareils.SelectedIndex = Comboappareils.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case "DIAGNOSTICSUITE"
								Comboappareils.SelectedIndex = Comboappareils.Items.IndexOf(VB.Left(tempo.Value, largeur))
							Case Else
								Comboappareils.SelectedIndex = Comboappareils.Items.IndexOf("AUCUN")
						End Select
						Frame4.Visible = False
						Frame5(0).Top = VB6.TwipsToPixelsY(Top)
						Frame5(0).Left = VB6.TwipsToPixelsX(Left)
						Frame5(0).Height = 131
						Frame5(0).Width = 419
						Frame5(0).Visible = True
					Case "VIDEO2"
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("video01", "compedale", "", tempo.Value, 255, Text1.Text)
						If largeur > 0 Then
							' Same mapping as the other port lists: a stored value N selects index
							' N-1.
							Combo3.SelectedIndex = Val(VB.Left(tempo.Value, largeur)) - 1
						Else
							Combo3.Text = ""
						End If
						tempo.Value = Space(255)
						largeur = GetPrivateProfileString("video01", "pedale", "", tempo.Value, 255, Text1.Text)
						' A pedal value of "0" turns the pedal off and clears its port. Any value
						' other than "0" or "1" leaves Check2 as it is.
						Select Case VB.Left(tempo.Value, largeur)
							Case "0"
								Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
								Combo3.Text = ""
							Case "1"
								Check2.CheckState = System.Windows.Forms.CheckState.Checked
						End Select
						' GetPrivateProfileInt returns the default 0 when the key is missing, and
						' any non-zero value counts as on.
						largeur = GetPrivateProfileInt("video01", "inversionpedale", 0, Text1.Text)
						If largeur = 0 Then
							Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
						Else
							Check3.CheckState = System.Windows.Forms.CheckState.Checked
						End If
						' Option1(10) and Option1(11) are the two choices of one setting: 0
						' selects the first, anything else the second.
						largeur = GetPrivateProfileInt("video01", "optpedale", 0, Text1.Text)
						If largeur = 0 Then
							Option1(10).Checked = True
						Else
							Option1(11).Checked = True
						End If
						largeur = GetPrivateProfileInt("video01", "pascap", 0, Text1.Text)
						If largeur = 0 Then
							Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
						Else
							Check4.CheckState = System.Windows.Forms.CheckState.Checked
						End If
						Frame4.Visible = False
						Frame5(3).Top = VB6.TwipsToPixelsY(Top)
						Frame5(3).Left = VB6.TwipsToPixelsX(Left)
						Frame5(3).Visible = True
					Case "LGDT"
						Frame4.Visible = False
                        Frame5(0).Visible = False
                        Frame5(3).Visible = False
                        Frame5(1).Visible = False
                        tempo.Value = Space(255)
                        ' Each GDT key has its own default, which fills the field when the key is
                        ' missing. Mid from position 1 keeps the same leading characters as Left.
                        largeur = GetPrivateProfileString("lGDT", "repexe", "C:\Program Files (x86)\INNOFORCE\DiagnosticManager", tempo.Value, 255, Text1.Text)
                        lGDTrepexe.Text = Mid(tempo.Value, 1, largeur)
                        tempo.Value = Space(255)
                        largeur = GetPrivateProfileString("lGDT", "repdata", "c:\GDT", tempo.Value, 255, Text1.Text)
                        lGDTREPDATA.Text = Mid(tempo.Value, 1, largeur)
                        tempo.Value = Space(255)
                        largeur = GetPrivateProfileString("lGDT", "pw", "", tempo.Value, 255, Text1.Text)
                        lgdtpw.Text = Mid(tempo.Value, 1, largeur)
                        tempo.Value = Space(255)
                        largeur = GetPrivateProfileString("lGDT", "usr", "", tempo.Value, 255, Text1.Text)
                        lgdtusr.Text = Mid(tempo.Value, 1, largeur)
                        tempo.Value = Space(255)
                        largeur = GetPrivateProfileString("lGDT", "pdata", "patient.gdt", tempo.Value, 255, Text1.Text)
                        lGDTpdata.Text = Mid(tempo.Value, 1, largeur)
                        tempo.Value = Space(255)
                        largeur = GetPrivateProfileString("lGDT", "fichierretour", "PROGIFEX.*", tempo.Value, 255, Text1.Text)
                        lGDTfichierretour.Text = Mid(tempo.Value, 1, largeur)
                        GBlGDT.Top = VB6.TwipsToPixelsY(Top)
                        GBlGDT.Left = VB6.TwipsToPixelsX(Left)
                        GBlGDT.Height = 131
                        GBlGDT.Width = 419
                        GBlGDT.Visible = True
                End Select
			Case 5
				' Hides whichever step 4 frame is showing, since only one of them is visible for a
				' given product.
				Frame5(0).Visible = False
				Frame5(1).Visible = False
				Frame5(2).Visible = False
				Frame5(3).Visible = False
				Frame5(4).Visible = False
				Frame5(5).Visible = False
				Frame5(99).Visible = False
				GBlGDT.Visible = False
				' On this step Continue becomes Terminer, and the next click moves to step 6.
				Command1.Text = "&Terminer"
				Framerecap.Top = VB6.TwipsToPixelsY(Top)
				Framerecap.Left = VB6.TwipsToPixelsX(Left)
				Select Case argLogiciel
					Case "AUDIOMETRIE"
                        ' Turns the list index into a port number for the later update. For
                        ' example, index 2 gives port 3, and no selection gives 0.
                        If Combo1.SelectedIndex > -1 Then
                            portcom = Combo1.SelectedIndex + 1
                        Else
                            portcom = 0
                        End If
					Case "IMPEDANCEMETRIE"
                        If Combo2.SelectedIndex > -1 Then
                            portcom = Combo2.SelectedIndex + 1
                        Else
                            portcom = 0
                        End If
					Case "VIDEO2"
                        If Combo3.SelectedIndex > -1 Then
                            portcom = Combo3.SelectedIndex + 1
                        Else
                            portcom = 0
                        End If
				End Select
				' Builds a read-only summary from the INI file: the file path, the licence
				' holder's name and first name, and the workstation.
				Text4.Text = "Fichier de configuration : " & Text1.Text & vbCrLf
				tempo.Value = Space(255)
				largeur = GetPrivateProfileString("licence", "nom", "", tempo.Value, 255, Text1.Text)
				Text4.Text = Text4.Text & "Utilisateur : " & Microsoft.VisualBasic.Left(tempo.Value, largeur) & " "
				tempo.Value = Space(255)
				largeur = GetPrivateProfileString("licence", "prenom", "", tempo.Value, 255, Text1.Text)
				Text4.Text = Text4.Text & Microsoft.VisualBasic.Left(tempo.Value, largeur) & vbCrLf
				tempo.Value = Space(255)
				largeur = GetPrivateProfileString("path", "poste", "", tempo.Value, 255, Text1.Text)
				Text4.Text = Text4.Text & "Poste : " & Microsoft.VisualBasic.Left(tempo.Value, largeur) & vbCrLf
				Framerecap.Visible = True
			Case 6
				' Keeps the chosen objects folder and the INI path in chemindesobjets and
				' filenameini for the update routines that follow.
				chemindesobjets = Text2.Text
				Me.Visible = False 'on cache la fenetre avec le choix de la base
				fcMain.Visible = True
				fcMain.Label1.Text = "Mise à jour des bases et paramètres ..."
                filenameini = Text1.Text
				' Runs the common update first and then the one for the product. Products that
				' have no case below, such as OPHTALMO or PHOTO, get only the common update.
				updbasemajobj()
				Select Case argLogiciel
                    Case "AUDIOMETRIE" : majaudiometrie()
					Case "IMPEDANCEMETRIE" : majimpedancemetrie()
					Case "SAISIE" : Me.Hide() : majsaisie()
					Case "GROSSESSE" : Me.Hide() : majgrossesse()
					Case "VACCINS" : Me.Hide() : majvaccins()
					Case "PREVENTION" : Me.Hide() : majprevention()
					Case "INTEGRATION" : Me.Hide() : majintegrat()
					Case "ALLERGOLOGIE" : Me.Hide() : majallergo()
					Case "ANESTHESIE" : Me.Hide() : majanesth()
					Case "CARDIO" : Me.Hide() : majcardio()
					Case "VIDEO2" : Me.Hide() : majvideo()
					Case "MATHSTD", "CAPECHO" : Me.Hide() : majmetris()
					Case "VEONYS" : Me.Hide() : majve2000()
					Case "LOFFMED" : Me.Hide() : majloffmed()
					Case "MHTML" : Me.Hide() : majmhtml()
                    Case "LGDT" : Me.Hide() : majlGDT()
				End Select
				' Clearing abandon marks the run as completed, as opposed to Command2, which sets
				' it before closing.
				abandon = False
				fcMain.Label1.Text = "Fin de la mise à jour des bases et paramètres ..."
				Me.Close()
		End Select
		
	End Sub

	''' <summary>
	''' Checks what the steps before etapeinstall entered: the configuration file of step 1 (which
	''' gives the IxraNix database dbase), the objects folder of step 2.
	''' </summary>
	Function controleobjetok() As Boolean
		' Starts as passed, and each failed check below sets it to False.
		controleobjetok = True
		' Dir returns an empty string for a missing file. The message appears only at step 2, so
		' stepping back from a higher step through gereetape shows it once.
		If etapeinstall >= 2 AndAlso Dir(Text1.Text) = "" Then
			If etapeinstall = 2 Then MsgBox("Fichier de configuration introuvable : " & Text1.Text, MsgBoxStyle.Exclamation, Me.Text)
			controleobjetok = False
		ElseIf etapeinstall = 2 Then
			' Reads dbase only when step 2 passes, so if the INI file is changed on step 1 it is
			' read again on the next visit to step 2.
			dbase = ReadIniFile(Text1.Text, "path", "mdb")
		ElseIf etapeinstall = 3 AndAlso Trim(Text2.Text) = "" Then
			MsgBox("Entrez le chemin des objets", MsgBoxStyle.Exclamation, Me.Text)
			controleobjetok = False
		End If
	End Function
	''' <summary>
	''' Sets the title and the proposed objects folder, then starts the wizard at step 1.
	''' </summary>
	Private Sub instobj_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Text = cpfrm
		Text2.Text = argDestinationDir
		etapeinstall = 1
		gereetape()
	End Sub
	''' <summary>
	''' Goes to the next step. On step 5 this click reaches step 6, which runs the updates and
	''' closes the form.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		etapeinstall = etapeinstall + 1
		gereetape()
	End Sub
	''' <summary>
	''' Goes back one step. gereetape still runs its checks, so an empty objects folder can send the
	''' user further back.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		etapeinstall = etapeinstall - 1
		gereetape()
	End Sub
	''' <summary>
	''' Cancels the wizard and sets abandon so that the update is not treated as done.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		abandon = True
		Me.Close()
	End Sub
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		' The filter string is in label|pattern form. When the dialog is cancelled, Text1 keeps
		' its value.
		Cd1Open.Filter = "fisim32.ini|*.ini"
		Cd1Open.FileName = Text1.Text
		If Cd1Open.ShowDialog() = DialogResult.OK Then Text1.Text = Cd1Open.FileName
	End Sub
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		' Chooses the database path shown in Text5 for CARDIO. When the dialog is cancelled, Text5
		' keeps its value.
		Cd1Open.Filter = "objsai.mdb|*.mdb"
		Cd1Open.FileName = Text5.Text
		If Cd1Open.ShowDialog() = DialogResult.OK Then Text5.Text = Cd1Open.FileName
	End Sub
End Class
