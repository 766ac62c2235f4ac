' Runs a three-screen installation menu driven by setup2.fst, an ini-style file in the application
' folder. Screen 1 lists the sections named by the form section's itemN keys, plus any unlisted
' subfolders when reference is yes. Screen 2 shows the check0 to check21 boxes of the chosen
' entry's section. Screen 3 lists the numbered sections whose names occur in the rubN keys of the
' ticked boxes. g_ecran records the screen, Command2 (next) and Command1 (back) branch on it, and
' Frame3 is moved on or off the form instead of opening other forms. Each list item's details sit
' in a myarray column reached through its ItemData, and command-line arguments can launch matching
' entries through installerApplication on load.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft

Friend Class frmMenuInstallation
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Application folder with a trailing backslash; launch paths are built from MyPath, the
	''' entry's rep folder and its exe name.
	''' </summary>
	Dim MyPath As String
	''' <summary>
	''' Current name from the Dir enumeration started in frmMenuInstallation_Load; loadfirstlist
	''' advances it with Dir() until it comes back empty.
	''' </summary>
	Dim myNAme As String
	''' <summary>
	''' Shared buffer for every ini read. ismodule also writes it, so each read first refills it
	''' with Space(255) rather than trusting what is left in it.
	''' </summary>
	Dim varpath As String
    ''' <summary>
    ''' Title of the entry being built, falling back to the rep folder name when titre is empty;
    ''' loadfirstlist's folder scan also reuses it to hold rep values.
    ''' </summary>
    Dim varpatitre As String
    Dim varpatexe As String
	Dim varpatlib1 As String
	Dim varpatlib2 As String
    ''' <summary>
    ''' Row index is the field: 0 path to launch, 1 description, 2 warning, 3 "yes" when the entry
    ''' leads to the speciality screen, 4 ini section name, 5 to 8 the lancedradavio, dossier,
    ''' logiciel and objet keys. Column is the list item's ItemData + 1, so column 0 is never
    ''' filled.
    ''' </summary>
    Dim myarray(8, 99) As String
	''' <summary>
	''' Last three characters of the selected entry's launch path, lower-cased, used to choose the
	''' OK button caption.
	''' </summary>
	Dim var As String
	''' <summary>
	''' Current screen: 1 first list, 2 checkbox screen, 3 filtered list.
	''' </summary>
	Dim g_ecran As Short
	Dim gstrSrcPath As String
	Dim checkarray() As String
	''' <summary>
	''' Set by loadcheck from the section's checkall key; when true every box starts ticked and the
	''' checkbox screen is passed over.
	''' </summary>
	Dim g_chekall As Boolean
	''' <summary>
	''' Keeps command-line handling to the first load, since Command1 reruns
	''' frmMenuInstallation_Load.
	''' </summary>
	Dim g_argsdone As Boolean
	''' <summary>
	''' Builds screen 2 from the section named in row 4 of the selected entry; g_rubrique keeps that
	''' name for ismodule and loadlistend afterwards.
	''' </summary>
	Sub loadcheck()
		
		g_rubrique = myarray(4, VB6.GetItemData(List1, List1.SelectedIndex) + 1)
		
		' Each read fills a 255-space buffer, trims the padding and drops one final character,
		' Len(vbNullChar) being 1, to leave the value; a missing key yields the given default.
		varpath = Microsoft.VisualBasic.Space(255)
		GetPrivateProfileString(g_rubrique, "libellecheck", "", varpath, 255, Filenameini)
		varpath = Trim(varpath)
		varpath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
		
		If varpath <> "" And Not IsDbNull(varpath) Then
			Label7.Text = varpath
		End If
		
		varpath = Microsoft.VisualBasic.Space(255)
		GetPrivateProfileString(g_rubrique, "picturecheck", "", varpath, 255, Filenameini)
		varpath = Trim(varpath)
		varpath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
		
		If varpath <> "" And Not IsDbNull(varpath) Then
			If My.Computer.FileSystem.FileExists(gstrSrcPath & varpath) Then
				Picture1.BackgroundImageLayout = ImageLayout.None
				Picture1.BackgroundImage = System.Drawing.Image.FromFile(gstrSrcPath & varpath)
			End If
		End If
		
		varpath = Microsoft.VisualBasic.Space(255)
		GetPrivateProfileString(g_rubrique, "checkall", "", varpath, 255, Filenameini)
		varpath = Trim(varpath)
		varpath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
		
		' Only the exact lower-case text yes turns checkall on; Yes or YES leave it off.
		If varpath = "yes" Then
			g_chekall = True
		Else
			g_chekall = False
		End If
		
		Dim i As Object
		' Keys check0 to check21 each drive one box; a box whose key is missing is hidden and
		' unticked, so a choice from an earlier section cannot feed ismodule.
		For i = 0 To 21
			varpath = Microsoft.VisualBasic.Space(255)
			GetPrivateProfileString(g_rubrique, "check" & Trim(Str(i)), "", varpath, 255, Filenameini)
			varpath = Trim(varpath)
			varpath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
			
			If varpath <> "" And Not IsDbNull(varpath) Then
				Check2(i).Visible = True
				Check2(i).Text = ""
				
				If g_chekall = True Then
					' Setting Checked raises CheckStateChanged, so ischeck runs and enables
					' Command2 as soon as a box is ticked.
					Check2(i).Checked = True
				Else
					Check2(i).Checked = False
				End If
				
				Check2(i).Text = varpath
			Else
				Check2(i).Visible = False
				Check2(i).Checked = False
				Check2(i).Text = ""
			End If
		Next i
		
		' Box 21 stays hidden even when its key exists; ischeck shows it once ticked and
		' Label8_DoubleClick reveals it.
		Check2(21).Visible = False
		' Moving Frame3 to the top-left corner puts the checkbox screen over the list.
		Frame3.Top = 0
		Frame3.Left = 0
		g_ecran = 2
		
		' With checkall the choice is never shown: g_ecran is already 2, so Command2_Click goes
		' straight on to loadlistend.
		If g_chekall = True Then
			Command2_Click(Command2, New System.EventArgs())
		End If
	End Sub
	''' <summary>
	''' Builds screen 3 by walking sections 00 to g_items and keeping those ismodule accepts for the
	''' ticked boxes, storing each one's keys in myarray the same way loadfirstlist does.
	''' </summary>
	Sub loadlistend()
		
		Dim i As Integer
        Dim varmyPath As String
        Dim myrep As String
		Dim var As String
		Dim varlancedradavio As String
		Dim vardossier As String
		Dim varobjet As String
		Dim varlogiciel As String
		
		
		' Moving Frame3 down by 5000 twips takes the checkbox screen out of view so the list shows
		' again.
		Frame3.Top = VB6.TwipsToPixelsY(5000)
		List1.Items.Clear()
		Label4.Text = ""
		Label5.Text = ""
		varpath = Microsoft.VisualBasic.Space(255)
		GetPrivateProfileString(g_rubrique, "picturesetup", "", varpath, 255, Filenameini)
		varpath = Trim(varpath)
		varpath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
		
		' A missing or unreadable picture leaves the background as it was: FromFile runs even when
		' Dir finds nothing, and its exception is caught here.
		Try
			If varpath <> "" And Not IsDbNull(varpath) Then
				If Dir(gstrSrcPath & varpath) <> "" Then
					Me.BackgroundImageLayout = ImageLayout.None
				End If
				Me.BackgroundImage = System.Drawing.Image.FromFile(gstrSrcPath & varpath)
			End If
		Catch e As Exception
		End Try
		For i = 0 To g_items
			' Section names have two digits: i = 7 gives 07, i = 12 gives 12.
			myrep = Trim(VB6.Format(i, "00"))
			' ismodule rewrites varpath, which is why the buffer is refilled before rep is read.
			If ismodule(myrep) Then
				varpath = Microsoft.VisualBasic.Space(255)
				GetPrivateProfileString(myrep, "rep", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				varmyPath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				varpath = Microsoft.VisualBasic.Space(255)
				If varmyPath <> "" Then
					GetPrivateProfileString(myrep, "titre", " ", varpath, 255, Filenameini)
					varpath = Trim(varpath)
					varpatitre = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
					If varpatitre = "" Then
						varpatitre = varmyPath
					End If
					varpath = Microsoft.VisualBasic.Space(255)
					GetPrivateProfileString(myrep, "exe", " ", varpath, 255, Filenameini)
					varpath = Trim(varpath)
					varpatexe = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
					varpath = Microsoft.VisualBasic.Space(255)
                    GetPrivateProfileString(myrep, "lib1", " ", varpath, 255, Filenameini)
					varpath = Trim(varpath)
					varpatlib1 = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
					varpath = Microsoft.VisualBasic.Space(255)
                    GetPrivateProfileString(myrep, "lib2", " ", varpath, 255, Filenameini)
					varpath = Trim(varpath)
					varpatlib2 = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
					
					varpath = Microsoft.VisualBasic.Space(255)
					GetPrivateProfileString(myrep, "lancedradavio", " ", varpath, 255, Filenameini)
					varpath = Trim(varpath)
					varlancedradavio = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
					varpath = Microsoft.VisualBasic.Space(255)
					GetPrivateProfileString(myrep, "dossier", " ", varpath, 255, Filenameini)
					varpath = Trim(varpath)
					vardossier = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
					varpath = Microsoft.VisualBasic.Space(255)
					GetPrivateProfileString(myrep, "objet", " ", varpath, 255, Filenameini)
					varpath = Trim(varpath)
					varobjet = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
					varpath = Microsoft.VisualBasic.Space(255)
					GetPrivateProfileString(myrep, "logiciel", " ", varpath, 255, Filenameini)
					varpath = Trim(varpath)
					varlogiciel = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
					varpath = Microsoft.VisualBasic.Space(255)
					' Entries on this screen get no in row 3, so selecting them enables OK instead
					' of leading to another checkbox screen.
					var = "no"
					' The new item's ItemData is the count before the Add, so its column is the
					' count after it: the first item gets ItemData 0 and column 1. ReDim Preserve
					' keeps one spare column past that and may only grow the last dimension.
					List1.Items.Add(New VB6.ListBoxItem(varpatitre, List1.Items.Count))
                    ReDim Preserve myarray(8, List1.Items.Count + 1)
                    ' For example MyPath, rep Tools and exe setup.exe join into MyPath followed by
                    ' Tools\setup.exe.
                    myarray(0, List1.Items.Count) = MyPath & varmyPath & "\" & varpatexe
                    myarray(1, List1.Items.Count) = varpatlib1
                    myarray(2, List1.Items.Count) = varpatlib2
                    myarray(3, List1.Items.Count) = var
                    myarray(4, List1.Items.Count) = myrep
                    myarray(5, List1.Items.Count) = varlancedradavio
                    myarray(6, List1.Items.Count) = vardossier
                    myarray(7, List1.Items.Count) = varlogiciel
                    myarray(8, List1.Items.Count) = varobjet
				End If
			End If
		Next 
		' g_ecran 3 makes List1_SelectedIndexChanged enable Command1 as the way back.
		g_ecran = 3
		If List1.Items.Count <> 0 Then
			List1.SelectedIndex = 0
		End If
	End Sub
	''' <summary>
	''' Builds screen 1 from the form section: caption, background picture, then the sections named
	''' by item0, item1 and so on up to g_items.
	''' </summary>
	Sub loadfirstlist()
		
        Dim myrep As String
		Dim var As Object
		Dim varlancedradavio As String
		Dim vardossier As String
		Dim varobjet As String
		Dim varlogiciel As String
		
		Frame3.Top = VB6.TwipsToPixelsY(5000)
		
		Label4.Text = ""
		Label5.Text = ""
		varpath = Microsoft.VisualBasic.Space(255)
		' When the key is missing the default néant becomes the caption.
		GetPrivateProfileString("form", "caption", "néant", varpath, 255, Filenameini)
		varpath = Trim(varpath)
		varpath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
		
		If varpath <> "" And Not IsDbNull(varpath) Then
			Me.Text = varpath
		End If
		
		varpath = Microsoft.VisualBasic.Space(255)
		GetPrivateProfileString("form", "picture", "", varpath, 255, Filenameini)
		varpath = Trim(varpath)
		varpath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
		Me.BackgroundImageLayout = ImageLayout.None
		
		If varpath <> "" And Not IsDbNull(varpath) Then
			If My.Computer.FileSystem.FileExists(gstrSrcPath & varpath) Then
				Me.BackgroundImage = System.Drawing.Image.FromFile(gstrSrcPath & varpath)
			End If
		End If
		
		varpath = Microsoft.VisualBasic.Space(255)
		GetPrivateProfileString("form", "items", " ", varpath, 255, Filenameini)
		varpath = Trim(varpath)
		' g_items is the highest index tried; an items value of 0 becomes 100, so up to 101 itemN
		' keys are read.
		g_items = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
		If g_items = 0 Or IsDbNull(g_items) Then
			g_items = 100
		End If
		
		varpath = Microsoft.VisualBasic.Space(255)
		
		Dim j As Object
		For j = 0 To g_items
			varpath = Microsoft.VisualBasic.Space(255)
			GetPrivateProfileString("form", "item" & Trim(Str(j)), "", varpath, 255, Filenameini)
			varpath = Trim(varpath)
			myrep = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
			' The list ends at the first itemN key that is missing or empty; later keys are not
			' read even if present.
			If myrep = "" Or IsDbNull(myrep) Then
				Exit For
			End If
			varpath = Microsoft.VisualBasic.Space(255)
			GetPrivateProfileString(myrep, "rep", " ", varpath, 255, Filenameini)
			varpath = Trim(varpath)
            Dim varMyPath As String
            varMyPath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
			varpath = Microsoft.VisualBasic.Space(255)
			' A section without a rep key adds no entry, but the loop goes on to the next itemN.
			If varMyPath <> "" Then
                GetPrivateProfileString(myrep, "titre", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				varpatitre = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				If varpatitre = "" Then
                    varpatitre = varMyPath
				End If
				varpath = Microsoft.VisualBasic.Space(255)
                GetPrivateProfileString(myrep, "exe", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				varpatexe = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				varpath = Microsoft.VisualBasic.Space(255)
				
				GetPrivateProfileString(myrep, "lib1", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				varpatlib1 = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				varpath = Microsoft.VisualBasic.Space(255)
				GetPrivateProfileString(myrep, "lib2", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				varpatlib2 = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				
				varpath = Microsoft.VisualBasic.Space(255)
				GetPrivateProfileString(myrep, "lancedradavio", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				varlancedradavio = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				varpath = Microsoft.VisualBasic.Space(255)
				GetPrivateProfileString(myrep, "dossier", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				vardossier = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				varpath = Microsoft.VisualBasic.Space(255)
				GetPrivateProfileString(myrep, "objet", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				varobjet = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				varpath = Microsoft.VisualBasic.Space(255)
				GetPrivateProfileString(myrep, "logiciel", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				varlogiciel = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				varpath = Microsoft.VisualBasic.Space(255)
				GetPrivateProfileString(myrep, "formcheck", " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				' formcheck goes into row 3; only the value yes makes the entry lead to the
				' checkbox screen.
				var = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				
				List1.Items.Add(New VB6.ListBoxItem(varpatitre, List1.Items.Count))
                ReDim Preserve myarray(8, List1.Items.Count + 1)
                myarray(0, List1.Items.Count) = MyPath & varMyPath & "\" & varpatexe
                myarray(1, List1.Items.Count) = varpatlib1
                myarray(2, List1.Items.Count) = varpatlib2
                myarray(3, List1.Items.Count) = var
                myarray(4, List1.Items.Count) = myrep
                myarray(5, List1.Items.Count) = varlancedradavio
                myarray(6, List1.Items.Count) = vardossier
                myarray(7, List1.Items.Count) = varlogiciel
                myarray(8, List1.Items.Count) = varobjet
			End If
		Next 
		
		If List1.Items.Count <> 0 Then
			List1.SelectedIndex = 0
		End If
		
		g_ecran = 1
		varpath = Microsoft.VisualBasic.Space(255)
		GetPrivateProfileString("form", "reference", "yes", varpath, 255, Filenameini)
		varpath = Trim(varpath)
		varpath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
		
		' With reference at its default yes, every folder of the application directory that no
		' numbered section names through rep is appended as a plain setup.exe entry.
		If varpath = "yes" Then
			' This continues the Dir enumeration started in frmMenuInstallation_Load. No other Dir call may run
			' between that start and this loop.
			While myNAme <> ""
				If myNAme <> "." And myNAme <> ".." And myNAme <> "picture" Then
					
					' Names whose fourth-last character is a dot, such as setup.exe, are taken as
					' files and skipped; Tools passes because its fourth-last character is o.
					If Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(myNAme, 4), 1) <> "." Then
						Dim k As Object
						' Looks through sections 00 to g_items for a rep equal to the folder name,
						' ignoring case; with no match, varpatitre ends holding the last section's
						' rep and the test below adds the folder.
						For k = 0 To g_items
							varpath = Microsoft.VisualBasic.Space(255)
							GetPrivateProfileString(VB6.Format(k, "00"), "rep", " ", varpath, 255, Filenameini)
							varpath = Trim(varpath)
							varpatitre = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
							If LCase(varpatitre) = LCase(myNAme) Then
								Exit For
							End If
						Next k
						If LCase(varpatitre) <> LCase(myNAme) Then
							' Rows 5 to 8 stay unset for these entries, so their logiciel value is
							' Nothing, which the command-line match in frmMenuInstallation_Load
							' tests for.
							List1.Items.Add(New VB6.ListBoxItem(LCase(myNAme), List1.Items.Count))
							ReDim Preserve myarray(8, List1.Items.Count + 1)
							myarray(0, List1.Items.Count) = MyPath & myNAme & "\setup.exe"
							myarray(1, List1.Items.Count) = "Cliquez sur installer."
							myarray(2, List1.Items.Count) = ""
							myarray(3, List1.Items.Count) = ""
							myarray(4, List1.Items.Count) = ""
						End If
					End If
				End If
				' Dir() without arguments returns the next name of the enumeration; an empty
				' string ends the loop.
				myNAme = Dir()
			End While
		End If
		If List1.Items.Count <> 0 Then
			List1.SelectedIndex = 0
		End If
	End Sub
	Sub loadlist()
	End Sub
	Sub loadspe()
	End Sub
	''' <summary>
	''' Joins the texts of the ticked boxes with commas, so boxes reading A and C give A,C, and
	''' writes them as specia in the setupixranix section of fisetup2.ini; nothing is written when
	''' no box is ticked.
	''' </summary>
	Sub savespecia()
        Dim retval As Short
		Dim myrepspecia As String
		Dim nbrchek As Integer
		myrepspecia = ""
		nbrchek = Check2.Count()
		Dim j As Object
		For j = 0 To nbrchek - 1
			If Check2(j).Checked = True Then
				If myrepspecia = "" Then
					myrepspecia = myrepspecia & Check2(j).Text
				Else
					myrepspecia = myrepspecia & "," & Check2(j).Text
				End If
			End If
		Next 
		
		
		If myrepspecia <> "" Then
            retval = WritePrivateProfileString("setupixranix", "specia", myrepspecia, "fisetup2.ini")
		End If
	End Sub
	''' <summary>
	''' Copies the objet key of section numrub into g_objet and, when it is not empty, into the
	''' setupixranix section of fisetup2.ini.
	''' </summary>
	Sub savenameobjet(ByRef numrub As String)
		
        Dim retval As Short
        varpath = Microsoft.VisualBasic.Space(255)
		GetPrivateProfileString(numrub, "objet", " ", varpath, 255, Filenameini)
		varpath = Trim(varpath)
		g_objet = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
		If g_objet <> "" Then
            retval = WritePrivateProfileString("setupixranix", "objet", g_objet, "fisetup2.ini")
		End If
	End Sub
	Function showmodule(ByRef modulerep As String) As Short
	End Function
	''' <summary>
	''' Returns -1 when the section name modulerep occurs in the rubN key of any ticked box i, else
	''' 0, including when no box is ticked. InStr is a plain substring search, so 03 is found in a
	''' value such as 01,03,05.
	''' </summary>
	Function ismodule(ByRef modulerep As String) As Short
		
		Dim i As Object
        Dim nbrchek As Integer
        Dim retval As Short
		nbrchek = Check2.Count()
		For i = 0 To nbrchek - 1
			If Check2(i).Checked = True Then
				varpath = Microsoft.VisualBasic.Space(255)
				' Keys come from g_rubrique, which loadcheck sets, so loadcheck must have run
				' first.
				retval = GetPrivateProfileString(g_rubrique, "rub" & Trim(CStr(i)), " ", varpath, 255, Filenameini)
				varpath = Trim(varpath)
				varpath = Microsoft.VisualBasic.Left(varpath, Len(varpath) - Len(vbNullChar))
				retval = InStr(1, varpath, modulerep)
				If retval <> 0 Then
					ismodule = -1
					Exit For
				Else
					ismodule = 0
				End If
			End If
		Next i
	End Function
	''' <summary>
	''' Every box change re-evaluates whether Command2 may go on.
	''' </summary>
	Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        Dim Index As Short = Check2.GetIndex(CType(eventSender, System.Windows.Forms.CheckBox))
        ischeck()
    End Sub

    ''' <summary>
    ''' End stops the whole application at once.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        End
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' ItemData + 1 is the entry's myarray column; the button passes no source folder and no
        ' extra arguments.
        installerApplication(VB6.GetItemData(List1, List1.SelectedIndex) + 1, "", "")
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' Back: from screen 2 the form reloads to screen 1, and from screen 3 it returns to the
        ' checkboxes unless checkall passed over them, in which case it also reloads. Screen 1 has
        ' no back step.
        Select Case g_ecran
            Case 1
            Case 2
                ' Reloading reruns loadfirstlist and restarts the Dir enumeration; g_argsdone
                ' keeps the command line from acting twice.
                frmMenuInstallation_Load(Me, New System.EventArgs())
            Case 3
                If g_chekall = True Then
                    frmMenuInstallation_Load(Me, New System.EventArgs())
                Else
                    Command1.Enabled = True
                    Command2.Enabled = True
                    Frame3.Top = 0
                    g_ecran = 2
                End If
        End Select
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' Next: screen 1 goes to the checkbox screen of the selected entry, screen 2 to the
        ' filtered list; screen 3 has no next step.
        Select Case g_ecran
            Case 1
                loadcheck()
                Command1.Enabled = True
                ' Command2 stays off until a box is ticked and ischeck turns it back on.
                Command2.Enabled = False
            Case 2
                Command1.Enabled = True
                Command2.Enabled = True
                loadlistend()
            Case 3
        End Select
    End Sub
    ''' <summary>
    ''' Enables Command2 only while at least one box is ticked, and shows box 21 only while it is
    ''' ticked.
    ''' </summary>
    Sub ischeck()
		
		Dim i As Object
        Dim ischek As Integer
        Dim nbrchek As Integer
        If (Check2.Item(21).CheckState = CheckState.Checked) Then
            Check2.Item(21).Visible = True
        Else
            Check2.Item(21).Visible = False
        End If
        ischek = 0
        nbrchek = Check2.Count()
        For i = 0 To nbrchek - 1
            If Check2(i).CheckState = CheckState.Checked Then
                ischek = -1
                Exit For
            End If
        Next i

        If ischek = -1 Then
            Command2.Enabled = True
        Else
            Command2.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Splits a command line at spaces outside quotes and strips the quotes of each part: abc "x y"
    ''' 'z' gives abc, x y and z. Both quote characters flip the same flag, so an apostrophe inside
    ''' a double-quoted span ends it. RemoveEmptyEntries drops the gaps left by runs of spaces.
    ''' </summary>
    Public Shared Function CreateArgs(ByVal commandLine As String) As String()
        Dim sb As New System.Text.StringBuilder(commandLine)
        Dim inQuote As Boolean = False
        Dim index As Integer
        Dim parts() As String

        ' Convert the space to a newline unless it is within quotes. 
        For index = 0 To sb.Length - 1
            If sb.Chars(index).Equals(""""c) Or _
            sb.Chars(index).Equals("'"c) Then
                inQuote = Not inQuote
            End If
            If sb.Chars(index).Equals(" "c) AndAlso Not inQuote Then
                sb.Chars(index) = ControlChars.Lf
            End If
        Next
        ' Split the string at the newline characters 
        parts = sb.ToString().Split(New [Char]() {ControlChars.Lf}, _
            StringSplitOptions.RemoveEmptyEntries)
        For index = 0 To parts.Length - 1
            parts(index) = ClearQuotes(parts(index))
        Next
        Return parts
    End Function
    ' Removes the first and last quote 
    Private Shared Function ClearQuotesCar(ByVal stringWithQuotes As String, _
    ByVal car As Char) As String
        ' Removes every lone occurrence of car and collapses each doubled pair to one: a""b gives
        ' a"b and "x y" gives x y. The scan starts at the first occurrence.
        Dim index As Integer = stringWithQuotes.IndexOf(car)
        Dim sb As System.Text.StringBuilder

        ' If quotes are not present, return the original string 
        If index = -1 Then
            Return stringWithQuotes
        End If
        ' Instantiate a StringBuilder using the string containing
        ' quotes.
        sb = New System.Text.StringBuilder(stringWithQuotes)

        ' Starting with the first quote, find the quote chars
        Do While index < sb.Length
            ' Decrement lowers index from p to p-1, then index + 1 evaluates to p, so Math.Max
            ' picks p and the character at p is removed; after index += 1 the scan resumes at p,
            ' the character that moved into place. For a doubled pair index first moves to the
            ' second one, so only that one goes.
            If sb.Chars(index).Equals(car) Then
                ' Two quote chars found. Increment past the
                ' second one.
                If index <> sb.Length - 1 AndAlso _
                    sb.Chars(index + 1).Equals(car) Then
                    index += 1
                End If
                ' Remove the quote char
                sb.Remove(Math.Max(Threading. _
                    Interlocked.Decrement(index), index + 1), 1)
            End If
            index += 1
        Loop

        Return sb.ToString()
    End Function
    ' Removes the first and last quote 
    Private Shared Function ClearQuotes(ByVal stringWithQuotes As String) As String
        ' Double quotes are cleared before single ones, so '"a"' ends as a.
        stringWithQuotes = ClearQuotesCar(stringWithQuotes, """"c)
        stringWithQuotes = ClearQuotesCar(stringWithQuotes, "'"c)
        Return stringWithQuotes
    End Function

    Private Sub frmMenuInstallation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim mygraphics As System.Drawing.Graphics
        Dim xdpi As Single
        Dim ydpi As Single
        Dim scale As Single = 1
        ' scale stays 1 whatever the DPI, so the form is always 475 by 357.
        mygraphics = Me.CreateGraphics
        xdpi = mygraphics.DpiX
        ydpi = mygraphics.DpiY
        mygraphics.Dispose()
        scale = 1

        Me.Width = 475 * scale
        Me.Height = 357 * scale

        CenterForm(Me)
        ' Show runs before the list is filled, so the form appears while the ini file is read.
        Me.Show()

        List1.Items.Clear()

        g_connect = True

        ' Command() gives the arguments after the program name; an empty line yields no parts and
        ' nothing is launched.
        Dim commandLine As String = Trim(Command())
        Dim param() As String = CreateArgs(commandLine)

        gstrSrcPath = My.Application.Info.DirectoryPath

        If Microsoft.VisualBasic.Right(gstrSrcPath, 1) <> "\" Then
            gstrSrcPath = gstrSrcPath & "\"
        End If
        MyPath = gstrSrcPath

        ' Runs on every load, so a reload from Command1 restarts the folder scan at the first
        ' name.
        myNAme = Dir(MyPath, FileAttribute.Directory) ' Devient pas vide.
        Filenameini = MyPath & "setup2.fst"
        ' Without setup2.fst no entries are listed and the argument matching below finds nothing.
        If System.IO.File.Exists(Filenameini) Then
            loadfirstlist()
        End If
        Dim ifquickstart As Boolean = False
        ' param(0) picks entries by their logiciel key, ignoring case; param(1) is passed on as
        ' the source and param(2) onward are joined as arguments.
        If param.Length > 0 And Not g_argsdone Then
            g_argsdone = True

            Dim mylogiciel As String = param(0)


            Dim i As Integer
            For i = 0 To List1.Items.Count - 1
                Dim uselogiciel As String = myarray(7, VB6.GetItemData(List1, i) + 1)

                If uselogiciel IsNot Nothing AndAlso mylogiciel.ToUpper = uselogiciel.ToUpper Then
                    Dim myfrom As String = ""
                    Dim argss As String = ""
                    If param.Length > 1 Then
                        myfrom = param(1)
                        Dim j As Integer = 0
                        ' Example: prog src quick "a b" c gives myfrom src and argss quick 'a b'
                        ' c; quick is passed on as well as setting the flag.
                        For j = 2 To param.Length - 1
                            If j = 2 Then
                                If param(2) = "quick" Then
                                    ifquickstart = True
                                End If

                            End If
                            ' CreateArgs removed the quotes, so parts containing spaces are
                            ' wrapped in single quotes again to stay one argument.
                            If param(j).Contains(" ") Then
                                param(j) = "'" & param(j) & "'"
                            End If

                            argss += param(j)
                            argss += " "
                        Next
                        argss = Trim(argss)
                    End If
                    ' Every matching entry is launched, not just the first.
                    installerApplication(VB6.GetItemData(List1, i) + 1, myfrom, argss)
                End If
            Next
        End If

        ' quick ends the application right after launching instead of leaving the menu open.
        If ifquickstart = True Then
            End
        Else
            Opacity = 100
        End If

    End Sub
    ''' <summary>
    ''' Each double-click flips g_connect, which Load sets to true, and switches Label2 between two
    ''' colours to show the state.
    ''' </summary>
    Private Sub Label2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label2.DoubleClick
        If g_connect = True Then
            g_connect = False
            Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        Else
            g_connect = True
            Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)
        End If
    End Sub
    ''' <summary>
    ''' Reveals box 21 only when its check21 key gave it text.
    ''' </summary>
    Private Sub Label8_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label8.DoubleClick
        If Check2.Item(21).Text <> "" Then
            Check2.Item(21).Visible = True
        End If
    End Sub
    Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
        ' Mono's sorted list drops the selection on each Add and tells so: no entry then.
        If List1.SelectedIndex < 0 Then Exit Sub
        ' Row 2 holds the warning, shown under an Attention heading and a blank line.
        If myarray(2, VB6.GetItemData(List1, List1.SelectedIndex) + 1) <> "" Then
            Label5.Text = "Attention :" & Chr(13) & Chr(10)
            Label5.Text = Label5.Text & Chr(13) & Chr(10)
            Label5.Text = Label5.Text & myarray(2, VB6.GetItemData(List1, List1.SelectedIndex) + 1)
        Else
            Label5.Text = ""
        End If
        Label4.Text = myarray(1, VB6.GetItemData(List1, List1.SelectedIndex) + 1)
        var = myarray(0, VB6.GetItemData(List1, List1.SelectedIndex) + 1)
        ' A path ending in setup.exe gives exe and the Installer caption; a path ending in .pdf
        ' gives pdf and Ouvrir.
        var = LCase(Microsoft.VisualBasic.Right(var, 3))

        Select Case var
            Case "exe", "com", "bat"
                cmdOK.Text = "&Installer"
            Case Else
                cmdOK.Text = "&Ouvrir"
        End Select
        ' Entries with formcheck yes cannot be launched; only Command2 is enabled, leading to
        ' their checkbox screen.
        If myarray(3, VB6.GetItemData(List1, List1.SelectedIndex) + 1) = "yes" Then
            cmdOK.Enabled = False
            Command1.Enabled = False
            Command2.Enabled = True
        Else
            cmdOK.Enabled = True
            Command1.Enabled = False
            Command2.Enabled = False
        End If
        ' On screen 3 Command1 stays available as the way back.
        If g_ecran = 3 Then
            Command1.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Double-click launches only when OK is enabled, so formcheck yes entries are not launched
    ''' this way.
    ''' </summary>
    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        If cmdOK.Enabled = True Then
            cmdOK_Click(cmdOK, New System.EventArgs())
        End If
    End Sub

    Private Sub frmMenuInstallation_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged

    End Sub
End Class
