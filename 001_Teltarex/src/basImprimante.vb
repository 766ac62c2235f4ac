' Resolves printers by installed-list index or by name into cached VB6-compatible Printer objects,
' and sets up a measurement Graphics for the printer found. It also fills font, size and quality
' combo boxes, writes text at millimetre positions, and loads per-form print settings from INI
' sections. InitImprimante reads a section, may fall back to a shared section, and reconciles the
' stored name and index with the installed printers before calling InitPrinter on the shared
' Printer. getImprimante turns an index into a name for getImprimanteStr, which fills printerList
' on demand. The INI flag activerImprimantes, with a default of 1, gates every lookup in the
' installed printer list. Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text

Imports System.Drawing.Text
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Teleservices.ImprimanteUtil
Imports Teleservices.structures_publiques_generales
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module basImprimante
    ''' <summary>
    ''' Millimetre offsets that PrintXY adds to every position before scaling.
    ''' </summary>
    Public xoff As Short
    Public yoff As Short
    ''' <summary>
    ''' Replaced on each successful getImprimanteStr call, so it measures for the printer most
    ''' recently returned.
    ''' </summary>
    Public measurementGraphics As Graphics
    ''' <summary>
    ''' Index into InstalledPrinters. A value of -1 makes InitImprimante do nothing, and
    ''' getImprimanteStr uses this index as its fallback printer.
    ''' </summary>
    Public NumImprimanteParDefaut As Short
    Public ImprimanteConfig As TypeImprimante
    Public texteLoc_imprimante As RichTextBox
    Public ImprimanteLoc As TypeImprimante

    Public Printer As New Printer
    ''' <summary>
    ''' Stays Nothing until the first name lookup. It is keyed by DeviceName and is rebuilt in full
    ''' whenever a name is missed.
    ''' </summary>
    Public printerList As Dictionary(Of String, Printer) = Nothing

    Private printSettings As New System.Drawing.Printing.PrinterSettings

    Public printerPen As Pen = Pens.Black
    Public printerPenGreen As Pen = Pens.LightGreen
    Private _nouvelleVersion As Boolean = False
    Public typeDocImpression As String = ""


    'Variables pour savoir si on est sur du frmApercuNew
    Private hauteurRGPD As Integer = 0


    Public Sub initialiserImprimantes()
        Dim i As Short = 0
        Dim prName As String
        ' A new dictionary is built on every call. A printer whose name is already present makes
        ' Add throw, the exception is swallowed, and the first entry is kept. Any printer that
        ' fails to read is skipped.
        printerList = New Dictionary(Of String, Printer)
        For i = 0 To Printers.Count - 1
            Try
                prName = Printers.Item(i).DeviceName
                If LCase(prName) = "rendering subsystem" Then Continue For
                printerList.Add(prName, Printers.Item(i))
            Catch ex As Exception
            End Try
        Next
    End Sub

    Public Function getImprimante_new(ByVal num As Integer) As System.Drawing.Printing.PrinterSettings
        Dim NumLoc As Integer
        Dim prName As String = ""
        Dim PS_loc As New Printing.PrinterSettings
        NumLoc = num
        ' When the flag is 0 or the index is -1, a new PrinterSettings is returned unchanged,
        ' which targets the system default printer.
        If GetPrivateProfileInt("options", "activerImprimantes", 1, tcecini) = 1 Then
            If Not NumLoc = -1 Then
                ' An out-of-range index throws here, and nothing in this function catches it.
                prName = Printing.PrinterSettings.InstalledPrinters(NumLoc)
                PS_loc.PrinterName = prName 'NOM DE SON IMPRIMANTE
            End If
        End If
        Return PS_loc

    End Function
    Public Function getImprimanteStr(ByVal prName As String) As Printer
        Dim pr As Printer = Nothing
        ' Charger la liste des imprimantes s'il y a lieu:
        If printerList Is Nothing Then
            ' A missing key throws KeyNotFoundException. It is swallowed and leaves pr as Nothing.
            initialiserImprimantes()
            Try
                pr = printerList.Item(prName)
            Catch ex As Exception
            End Try
        Else
            Try
                pr = printerList.Item(prName)
            Catch ex As Exception
            End Try
            ' A miss forces one rebuild, so printers added since the list was last built can still
            ' be found.
            If pr Is Nothing Then
                initialiserImprimantes()
                Try
                    pr = printerList.Item(prName)
                Catch ex As Exception
                End Try
            End If
        End If
        If GetPrivateProfileInt("options", "activerImprimantes", 1, tcecini) = 1 Then
            If pr Is Nothing Then
                ' Falls back to the printer at NumImprimanteParDefaut in the installed list, if it
                ' is in the list. prName is replaced so printSettings below targets the printer
                ' actually returned.
                Try
                    prName = Printing.PrinterSettings.InstalledPrinters(NumImprimanteParDefaut)
                    pr = printerList.Item(prName)
                Catch ex As Exception
                End Try
            End If
        End If
        ' When no printer is found, printSettings and measurementGraphics keep the values they had
        ' before the call.
        If pr Is Nothing Then Return Nothing
        printSettings = New System.Drawing.Printing.PrinterSettings
        printSettings.PrinterName = prName
        Try
            measurementGraphics = printSettings.CreateMeasurementGraphics()
        Catch ex As NotImplementedException
            ' Mono n'a pas de Graphics de mesure d'imprimante : celui d'une image en tient lieu.
            measurementGraphics = Graphics.FromImage(New Bitmap(1, 1))
        End Try
        Return pr
    End Function

    Public Function getImprimante(ByVal num As Integer) As Printer
        ' Renvoie le lecteur correspondant:
        AjouteJournal("num impr = " & num, True)
        Dim NumLoc As Integer = num
        Dim prName As String = ""
        If NumLoc = -1 Then
            NumLoc = NumImprimanteParDefaut
            Dim prs As New Printing.PrinterSettings
            ' An index of -1 means the system default printer, whose name comes from a fresh
            ' PrinterSettings.
            prName = prs.PrinterName
        Else
            ' When the flag is 0, prName stays empty. That lookup fails, the fallback is also
            ' gated by the flag, and the result is Nothing.
            If GetPrivateProfileInt("options", "activerImprimantes", 1, tcecini) = 1 Then prName = Printing.PrinterSettings.InstalledPrinters(NumLoc)

        End If

        Return getImprimanteStr(prName)
    End Function


    ''' <summary>
    ''' Récupère la liste des polices système dans la collection InstalledFontCollection
    ''' </summary>
    ''' <returns>array de FontFamily</returns>
    Public Function getInstalledFonts() As FontFamily()
        Dim fontCol As New InstalledFontCollection
        Try             'essayer de n'afficher que les polices installées
            Dim optionDialog As New FontDialog
            ' The returned list depends only on fontCol. Whatever this reflective call does, its
            ' exceptions are swallowed.
            Dim methodInfo As Reflection.MethodInfo = GetType(FontDialog).GetMethod("setoption", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If methodInfo IsNot Nothing Then
                methodInfo.Invoke(optionDialog, {Hex(40000), False})
            End If
        Catch ex As Exception

        End Try
        Return fontCol.Families
    End Function

    Public Sub InitComboPoliceTaille(ByRef cpolice As ComboBox, ByRef Ctaille As ComboBox)
        Dim fo As Short
        Dim curs As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        ' Any failing step is skipped, so the cursor is still restored at the end.
        On Error Resume Next
        Dim fonts As FontFamily() = getInstalledFonts()

        'initialisation des polices
        With cpolice
            .Items.Clear()
            For Each fm As FontFamily In fonts
                .Items.Add(fm.Name)
            Next
        End With

        'initialisation des tailles de police
        With Ctaille
            .Items.Clear()
            ' This adds 22 sizes: 6, 8, and so on up to 48. Each item shows the number and carries
            ' the size as its value.
            For fo = 6 To 48 Step 2
                .Items.Add(New VB6.ListBoxItem(VB6.Format(fo, "#0"), fo))
            Next
        End With
        Cursor.Current = curs
    End Sub


    Public Sub InitComboQualite(ByRef cqualite As ComboBox)
        Dim curs As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        On Error Resume Next
        'initialisation des qualités d'impression
        With cqualite
            .Items.Clear()
            ' The values follow the VB6 PrintQuality codes, from -4 for highest to -1 for draft.
            ' InitImprimante defaults to -3, which is Moyenne.
            .Items.Add(New VB6.ListBoxItem("Haute", -4))
            .Items.Add(New VB6.ListBoxItem("Moyenne", -3))
            .Items.Add(New VB6.ListBoxItem("Basse", -2))
            .Items.Add(New VB6.ListBoxItem("Brouillon", -1))
        End With
        Cursor.Current = curs
    End Sub

    Public Sub PrintXY(ByRef Imprimante As Printer, ByRef Xmm As Double, ByRef Ymm As Double, ByRef Texte As String, Optional ByRef pas As Double = 0)
        'fonction permettant d'afficher un texte a l'endroit precis donne par x et y en mm
        'sur lequel il est possible d'avoir un pas regulier
        Dim i As Short
        Dim cx As Integer
        With Imprimante
            ' The page is treated as 210 x 297 mm. For example, with Xmm=100, xoff=5 and
            ' ScaleWidth=2100, CurrentX becomes 105*2100/210 = 1050.
            .CurrentX = (Xmm + xoff) * .ScaleWidth / 210
            ' TextHeight is subtracted so that Ymm gives the bottom of the text line, not its top.
            .CurrentY = ((Ymm + yoff) * .ScaleHeight / 297) - .TextHeight(Texte)
            If pas = 0 Then
                Imprimante.Write(Texte)
            Else
                For i = 1 To Len(Texte)
                    ' Fixed pitch: each character starts pas mm after the previous start, whatever
                    ' the glyph width. With pas=5 and ScaleWidth=2100, each step is 50 units.
                    cx = .CurrentX
                    Imprimante.Write(Mid(Texte, i, 1))
                    .CurrentX = cx + pas * .ScaleWidth / 210
                Next i
            End If
        End With
    End Sub

    ''' <summary>
    ''' Codes 12, 13 and anything above 15 fall through to "Bac n°" plus the number. InitImprimante
    ''' uses 7 as its default bin.
    ''' </summary>
    Public Function NomBacImprimante(ByRef NumBacImprimante As Short) As String
        Select Case NumBacImprimante
            Case 1
                Return "Bac du Haut"
            Case 2
                Return "Bac du Bas"
            Case 3
                Return "Bac du Mmilieu"
            Case 4
                Return "Bac Manuel"
            Case 5
                Return "Bac Enveloppes"
            Case 6
                Return "Bac Enveloppes Manuel"
            Case 7, 15
                Return "Bac par Defaut"
            Case 8
                Return "Bac avec Traction"
            Case 9
                Return "Bac papier de petit format"
            Case 10
                Return "Bac papier de grand format"
            Case 11
                Return "Bac de grande capacité"
            Case 14
                Return "Bac à papier attaché"
            Case Else
                Return "Bac n°" & NumBacImprimante
        End Select
    End Function

    Public Sub InitImprimante(ByRef Imprimante As TypeImprimante, ByVal NomSection As String)
        Dim i As Short
        Dim ss As String
        Dim prtieLoc As Boolean

        ' With no default printer index, Imprimante is left exactly as passed in.
        If Not (NumImprimanteParDefaut = -1) Then
            Imprimante.NomSection = NomSection

            Imprimante.num = LecIniVal(Imprimante.NomSection, "NumImpri", -1, Nothing)
            Imprimante.nom = LecIniString(Imprimante.NomSection, "NomImpri", "", Nothing)
            Imprimante.FontName = LecIniString(Imprimante.NomSection, "FontName", "Arial", Nothing)
            Imprimante.FontSize = LecIniVal(Imprimante.NomSection, "FontSize", 10, Nothing)
            If Imprimante.FontSize = 0 Then Imprimante.FontSize = 10

            ' Paper size and margins are kept in twips. The defaults are A4 at 210 x 297 mm, a 20
            ' mm top margin and 10 mm for the other margins.
            Imprimante.HauteurPapier = LecIniVal(Imprimante.NomSection, "HauteurPapier", CvMmTwips(297), Nothing)
            Imprimante.LargeurPapier = LecIniVal(Imprimante.NomSection, "LargeurPapier", CvMmTwips(210), Nothing)
            Imprimante.MargeHaut = LecIniVal(Imprimante.NomSection, "MargeHaut", CvMmTwips(20), Nothing)
            Imprimante.MargeBas = LecIniVal(Imprimante.NomSection, "MargeBas", CvMmTwips(10), Nothing)
            Imprimante.MargeGauche = LecIniVal(Imprimante.NomSection, "MargeGauche", CvMmTwips(10), Nothing)
            Imprimante.MargeDroite = LecIniVal(Imprimante.NomSection, "MargeDroite", CvMmTwips(10), Nothing)
            ' The INI stores a percentage, so 100 becomes a zoom of 1.0.
            Imprimante.zoom = LecIniVal(Imprimante.NomSection, "Zoom", 100, Nothing) / 100
            Imprimante.color = LecIniVal(Imprimante.NomSection, "color", CType(1, Short), Nothing)
            Imprimante.qualite = LecIniVal(Imprimante.NomSection, "qualite", CType(-3, Short), Nothing)
            Imprimante.PaperBin = LecIniVal(Imprimante.NomSection, "PaperBin", CType(7, Short), Nothing)

            Imprimante.ScaleLeft = LecIniVal(Imprimante.NomSection, "ScaleLeft", 0, Nothing)
            Imprimante.ScaleTop = LecIniVal(Imprimante.NomSection, "ScaleTop", 0, Nothing)
            Imprimante.Largeur = LecIniVal(Imprimante.NomSection, "Largeur", 0, Nothing)
            Imprimante.hauteur = LecIniVal(Imprimante.NomSection, "Hauteur", 0, Nothing)
            Imprimante.orientation = 1
            ' When this flag is true and the stored name and index still agree with the installed
            ' list, InitPrinter is skipped.
            prtieLoc = LecIniBool(Imprimante.NomSection, "ParametreV2", Nothing, Nothing)
            ' With no stored printer name, the form section is mapped to a shared section whose
            ' values override the current ones. Under Option Compare Text this mapping ignores
            ' case.
            If Imprimante.nom = "" Then
                Imprimante.nom = "Imprimante par Défaut de Windows"
                Imprimante.num = -1
                ss = ""
                Select Case Imprimante.NomSection
                    Case "frmresume"
                        ss = "synthese"
                    Case "frmordonnance", "frmdocument"
                        ss = "ordonnance"
                    Case "frmrecette", "frmBio", "frmcompta"
                        ss = "recette"
                    Case "frmconsult", "frmseance"
                        ss = "feuille_de_soins"
                    Case "frmedition"
                        ss = "transport"
                    Case "frmApercuNew"
                        ss = "traitant"
                End Select
                If Not ss = "" Then
                    '=== crée un lecteur imprimante par défaut présente en pour l'ordonnance ============
                    Imprimante.num = LecIniVal(ss, "Imprimante", Imprimante.num, Nothing)
                    Imprimante.FontName = LecIniString(ss, "police", Imprimante.FontName, Nothing)
                    Imprimante.FontSize = LecIniVal(ss, "taille", Imprimante.FontSize, Nothing)
                    Imprimante.qualite = LecIniVal(ss, "qualite", Imprimante.qualite, Nothing)

                    ' Margins in the shared section are read as millimetres with a default of 0. A
                    ' missing key therefore gives a margin of 0 rather than the form-section
                    ' value.
                    Imprimante.MargeHaut = CvMmTwips(LecIniString(ss, "MargeHaut", 0, Nothing))

                    Imprimante.MargeBas = CvMmTwips(LecIniString(ss, "margebas", 0, Nothing))
                    Imprimante.MargeDroite = CvMmTwips(LecIniString(ss, "MargeDroitee", 0, Nothing))
                    Imprimante.MargeGauche = CvMmTwips(LecIniString(ss, "margegauche", 0, Nothing))

                    Imprimante.zoom = LecIniVal(ss, "zoom", Imprimante.zoom * 100, Nothing) / 100
                End If
                ' The shared-section path always reapplies the printer settings.
                prtieLoc = False
            End If

            ' The Windows default printer needs no reconciliation with the installed list.
            If Imprimante.num = -1 And Imprimante.nom = "Imprimante par Défaut de Windows" Then
            ElseIf Not (Imprimante.nom = "") Then
                Dim varPrinter As String = ""
                i = 0
                If GetPrivateProfileInt("options", "activerImprimantes", 1, tcecini) = 1 Then
                    ' After the loop, i is the index of the matching name, or Count if there is no
                    ' match. For example, with three printers and a match on the second, i=1. A
                    ' stored num of 2 is then corrected to 1, and nom takes the installed
                    ' spelling.
                    For Each varPrinter In Printing.PrinterSettings.InstalledPrinters
                        If varPrinter = Imprimante.nom Then Exit For
                        i += 1
                    Next
                    If i >= Printing.PrinterSettings.InstalledPrinters.Count Or Not Imprimante.num = i Then
                        ' An unknown name resets the entry to the Windows default printer, with
                        ' num set to -1.
                        If i >= Printing.PrinterSettings.InstalledPrinters.Count Then
                            Imprimante.num = -1
                        Else
                            Imprimante.num = i
                        End If

                        If Imprimante.num = -1 Then
                            Imprimante.nom = "Imprimante par Défaut de Windows"
                        Else
                            Imprimante.nom = varPrinter
                        End If
                        prtieLoc = False
                    End If
                End If
            End If
            If prtieLoc = False Then
                ' Settings are applied to the shared Printer object.
                InitPrinter(Printer, Imprimante)
            End If
        End If
    End Sub

End Module
