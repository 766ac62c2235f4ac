' Rescales one control, and through recursion every child of a container control, to the form's
' screen factors: heights and tops use f.KEcran, widths and lefts use f.KEcranHorizontal. For
' other controls, a target font size is read from the controls ini file or derived from the
' current point size. The control's type then decides the treatment: ignored, geometry only, or
' geometry plus a font fitted to the width available for its text. Controls in an sstab that sit
' at a negative Left are shifted by 75000 twips around the scaling and shifted back afterwards.
' Option Compare Text makes every TypeName and Select Case string comparison here
' case-insensitive, so lowercase names such as "listbox" or "timer" still match.
Option Compare Text
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Imports Teleservices.ImprimanteUtil
Imports Teleservices.fonctionsCommunes

Partial Module bascommun_frm
    ''' <summary>
    ''' f is typed Object, so KEcran, KEcranHorizontal, Handle and CreateGraphics are late-bound; a
    ''' form lacking them fails at run time. Controle is resized in place.
    ''' </summary>
    Public Sub AjusteControle(ByRef f As Object, ByRef Controle As Control) 'f:Form
        Dim bNonRempl As Double
        Dim s As Single
        Dim nbr As Double
        Dim nb1 As Single

        Dim i As Short
        Dim a As Integer

        Dim c As String
        Dim t As Integer
        Dim bLimit As Boolean
        Dim bAspectBouton As Boolean
        If f.name = "frmmenu" Then
            bNonRempl = bNonRempl
        End If
        c = Controle.Name
        If Controle.Name = "_bouton_8" Then
            bNonRempl = bNonRempl
        End If
        ' nbr multiplies the check/radio glyph offset and the button margin below, and its square
        ' root scales the size passed to GetAdjustedFont.
        nbr = getScreenScale(Screen.PrimaryScreen, f.Handle)

        If TypeOf Controle Is UserControl Then
            nbr = nbr
        End If

        ' For container types, the box itself is scaled and each child then gets its own recursive
        ' call, so every nested control is scaled once, relative to its parent.
        If TypeOf Controle Is GroupBox _
        Or TypeName(Controle) = "AxSSPanel" _
        Or TypeName(Controle) = "TabControl" _
        Or TypeName(Controle) = "TabPage" _
        Or TypeName(Controle) = "Panel" _
        Or TypeOf Controle Is UserControl Then
            ' Assigning to an Integer rounds the product; for example, Height 100 with KEcran 1.25
            ' gives 125.
            a = Controle.Height * f.KEcran
            Controle.Height = a

            ' Largeur mixte par raport à hauteur pb tailles police 813x1374 & 728x1024
            Controle.Width = Controle.Width * f.KEcranHorizontal
            Controle.Left = Controle.Left * f.KEcranHorizontal
            Controle.Top = Controle.Top * f.KEcran

            If TypeName(Controle) = "AxSSPanel" _
            Or TypeName(Controle) = "Panel" _
            Or TypeOf Controle Is UserControl Then
                With Controle
                    nb1 = .Font.Size
                    nb1 = .Font.SizeInPoints
                    If nb1 > 14 Then
                        bNonRempl = bNonRempl
                    End If
                    ' With the preference on, the size moves up one step in the table but is
                    ' capped at the proportional size. For example, 9.75 pt with KEcran 1.5 gives
                    ' 12 (cap 14.625), and with KEcran 1.1 it gives the cap, 10.725. Sizes not in
                    ' the table just scale.
                    If bpref(iPref_Police) Then
                        Select Case nb1
                            Case 8.25
                                s = 9.75
                            Case 9.75
                                s = 12
                            Case 12
                                s = 13.5
                            Case 13.5
                                s = 16.5
                            Case 16.5
                                s = 18
                            Case Else
                                s = nb1 * f.KEcran
                        End Select
                        If s > nb1 * f.KEcran Then s = nb1 * f.KEcran
                    Else
                        s = nb1 * f.KEcran
                    End If
                End With
            End If
            If f.kecran > 1.8 Then bNonRempl = bNonRempl

            If Controle.Name = "lmessage" Then
            Else
                bNonRempl = bNonRempl
            End If

            With Controle
                ' Children are visited after the container has been resized; the loop bound is
                ' read once when the loop starts.
                For i = 0 To .Controls.Count - 1
                    AjusteControle(f, .Controls(i))
                Next
            End With
        Else
            With Controle
                ' A non-zero Font.size stored in the ini for this control wins and skips the
                ' computed size below; when the ini path is empty, s keeps its initial 0, since it
                ' is a fresh local on each call.
                If NomCompletControleIni <> "" Then
                    s = LecIniVal(
                        "Font.size",
                        NomFrmControleIndex(Controle),
                        Nothing,
                        NomCompletControleIni)
                End If
                ' Errors are ignored until On Error GoTo 0, so a control without a usable Font or
                ' Left does not stop the scaling.
                On Error Resume Next
                If s = 0 Then
                    'font réelle pas dj définie dans l'ini de contrspropd'app
                    If .Font.Name = "ms sans serif" Then
                    Else
                    End If

                    nb1 = .Font.Size
                    nb1 = .Font.SizeInPoints
                    If nb1 > 14 Then
                        bNonRempl = bNonRempl
                    End If

                    ' Same table and cap as in the container branch, used when no ini size was
                    ' found.
                    If bpref(iPref_Police) Then
                        Select Case nb1
                            Case 8.25
                                s = 9.75
                            Case 9.75
                                s = 12
                            Case 12
                                s = 13.5
                            Case 13.5
                                s = 16.5
                            Case 16.5
                                s = 18
                            Case Else
                                s = nb1 * f.KEcran
                        End Select

                        If s > nb1 * f.KEcran Then s = nb1 * f.KEcran
                    Else
                        s = nb1 * f.KEcran
                    End If
                End If
                ' A control parked at a negative Left inside an sstab is moved right by 75000
                ' twips, so the scaling below works on its real position; bLimit remembers this so
                ' the shift can be removed at the end.
                If TypeName(Controle.Parent) = "sstab" Then
                    bLimit = _PixelsToTwipsX(.Left) < 0 'bpb bord d'une tabstrip , justif corrections ci dessous
                    If bLimit Then
                        .Left = _TwipsToPixelsX(_PixelsToTwipsX(.Left) + 75000)
                    End If
                    ' If Left is still negative after the shift, StopDev is called with an empty
                    ' message.
                    If _PixelsToTwipsX(.Left) < 0 Then
                        c = ""
                        StopDev(c)
                    End If
                End If
                On Error GoTo 0
                Select Case TypeName(Controle)
                    ' These types get no geometry or font change.
                    Case "Winsock", "AxWinsock", "CommonDialog", "PictureClip", "timer", "menu", "Inet", "Monthview", "AxInet", "AxGraph"
                    Case "ShapeContainer", "MenuStrip"
                    Case "TabControl"
                        a = .Height * f.KEcran
                        .Height = a
                        .Width = _
                       .Width * f.KEcranHorizontal
                        .Left = .Left * f.KEcranHorizontal
                        .Top = .Top * f.KEcran

                    Case "AxSSRibbon", "protectionbouton", "RadioButton", "Button", "AxSSPanel", "richtextbox", "AxATX45", "ATX45", "RichTextBoxPrintCtrl" _
                      , "ComboBox", "ColoredCombobox", "AdvancedCombobox" _
                      , "Label", "FileListBox", "listbox", "ListBoxTypeAhead", "CommandButton", "SSPanel", "SSTab", "PictureBox", "Panel" _
                      , "SScommand", "Frame", "PictureBox", "AxSSOption", "ssoption" _
                      , "SSFrame", "Altysecheck", "AxSSCheck", "SSCheck", "CheckBox", "OptionButton", "MSFlexGrid", "grid" _
                      , "treeview", "outline", "dtpicker", "AxMsFlexGrid"
                        On Error Resume Next '' qd saisissy (dtpicker de ms) pas install, evite crash EXE.
                        ' The scaled height is computed before the font is replaced and assigned
                        ' after it, so it overrides any height change caused by the new font.
                        a = .Height * f.KEcran
                        ' For list boxes, the scaled height is also written to the ini under the
                        ' control's key.
                        If TypeName(Controle) = "listbox" Then
                            If NomCompletControleIni <> "" Then
                                EcritureFichierIni(
                                    a,
                                    "Height",
                                    NomFrmControleIndex(Controle),
                                    NomCompletControleIni)
                            End If
                        End If

                        ' The typeface comes from Parametres.Ecran.NamePolice, then the size is
                        ' set to s.
                        .Font = FontChangeName(.Font,
                                               Parametres.Ecran.NamePolice)
                        .Font = FontChangeSize(.Font, s)
                        .Font = FontChangeSize(.Font, s)

                        .Height = a

                        .Width = .Width * f.KEcranHorizontal
                        .Left = .Left * f.KEcranHorizontal
                        .Top = .Top * f.KEcran
                        ' Rich text boxes and list boxes use nbr = 1 for the rest of this call, so
                        ' neither the margins nor the square-root factor apply screen scale to
                        ' them.
                        If TypeName(Controle) = "richtextbox" Or TypeName(Controle) = "listbox" Then
                            nbr = 1
                        End If
                        Dim gs As Graphics = CType(f.CreateGraphics(), Graphics)
                        Dim lStringWidth As Integer
                        Dim tSize As SizeF
                        ' lStringWidth starts as the control's unscaled width and becomes the
                        ' horizontal space the text may use when the font is fitted.
                        lStringWidth = Controle.Width

                        If TypeName(Controle) = "CheckBox" Then
                            Dim chk As CheckBox = Controle
                            If chk.Appearance = Appearance.Button Then
                                bAspectBouton = True
                            Else
                                bAspectBouton = False
                            End If
                        End If
                        ' Labels, plain check boxes and radio buttons that do not autosize may
                        ' wrap. The number of lines is Height divided by one measured line height,
                        ' rounded by CInt, and the budget becomes that many lines of the width
                        ' minus the glyph offset. For example, Height 40 and line height 13 give 3
                        ' lines; Width 200 with offset 30 gives 510.
                        If TypeName(Controle) = "Label" Or
                            (TypeName(Controle) = "CheckBox" And bAspectBouton = False) Or
                            TypeName(Controle) = "RadioButton" Then
                            If Controle.AutoSize = False Then
                                Dim lSongOptionLeft As Double = 0

                                If TypeName(Controle) = "CheckBox" Or TypeName(Controle) = "RadioButton" Then
                                    lSongOptionLeft = 30 * f.KEcranHorizontal * nbr
                                End If
                                tSize = gs.MeasureString(Controle.Text, .Font)
                                Dim lmultiLine As Integer
                                If tSize.Height > 0 Then
                                    lmultiLine = CInt(Controle.Height / tSize.Height)
                                    lStringWidth = (lStringWidth - lSongOptionLeft) * lmultiLine
                                End If
                            End If
                        End If
                        ' Push buttons and button-style check boxes lose a margin of 7 ×
                        ' KEcranHorizontal × nbr from the budget.
                        If TypeName(Controle) = "Button" Or bAspectBouton Then
                            If Controle.AutoSize = False Then
                                lStringWidth = lStringWidth - (7 * f.KEcranHorizontal) * nbr
                            End If
                        End If

                        ' The font is fitted to the width budget, with a size of s times the
                        ' square root of nbr; for example, s 12 with nbr 1.5 gives about 14.7.
                        .Font = GetAdjustedFont(gs,
                                                Controle.Text,
                                                .Font,
                                                lStringWidth,
                                                s * Sqrt(nbr), 2, True)
                        ' Resume Next is still active here, so Dispose is reached even if
                        ' measuring failed.
                        gs.Dispose()
                        On Error GoTo 0
                    Case "TextBox"
                        ' - est-ce un pb avec %16 qui doit rester poli ss serif ?
                        t = _PixelsToTwipsY(.Height)

                        On Error Resume Next
                        .Font = FontChangeName(.Font,
                                               Parametres.Ecran.NamePolice)
                        .Font = FontChangeSize(.Font, s)
                        .Font = FontChangeSize(.Font, s)

                        On Error GoTo 0
                        ' The font may already have resized the box. The height is set to t ×
                        ' KEcran only when the box is smaller than that, or whenever KEcran is
                        ' below 1. For example, with t 300 and KEcran 1.2, a box now at 330 twips
                        ' becomes 360, while one at 400 stays.
                        If _PixelsToTwipsY(.Height) < t * f.KEcran Or f.KEcran < 1 Then
                            .Height = _TwipsToPixelsY(t * f.KEcran)
                        End If
                        ' Geometry is converted to twips, scaled, and converted back to pixels.
                        .Width = _TwipsToPixelsX(_PixelsToTwipsX(.Width) * f.KEcranHorizontal)
                        .Left = _TwipsToPixelsX(_PixelsToTwipsX(.Left) * f.KEcranHorizontal)
                        .Top = _TwipsToPixelsY(_PixelsToTwipsY(.Top) * f.KEcran)
                    Case "Image", "VScrollBar", "ProgressBar", "Graph", "SpinButton", "OLE", "TreeView", "ssribbon", "DriveListBox", "DirListBox", "shape", "WebBrowser", "Chart"
                        .Width = _TwipsToPixelsX(_PixelsToTwipsX(.Width) * f.KEcranHorizontal)
                        ' Option Compare Text makes this test match DriveListBox, whose height is
                        ' left unchanged.
                        If TypeName(Controle) <> "drivelistbox" Then
                            .Height = _TwipsToPixelsY(_PixelsToTwipsY(.Height) * f.KEcran)
                        End If
                        .Left = _TwipsToPixelsX(_PixelsToTwipsX(.Left) * f.KEcranHorizontal)
                        .Top = _TwipsToPixelsY(_PixelsToTwipsY(.Top) * f.KEcran)
                    ' Lines are left as they are.
                    Case "Line"
                    ' Types not listed are left unchanged; in dev mode, StopDev is called.
                    Case Else
                        If FlgDev Then
                            c = ""
                            StopDev(c)
                        End If
                End Select
                ' Removes the 75000-twip shift added for sstab children, after Left has been
                ' scaled.
                If bLimit Then
                    .Left = _TwipsToPixelsX(_PixelsToTwipsX(.Left) - 75000)
                End If
            End With
        End If
    End Sub

End Module
