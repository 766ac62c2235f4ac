' Configures a printer from a TypeImprimante record and saves the result to the ini file under the
' record's NomSection. InitPrinter_new fills a PrinterSettings object, while InitPrinter drives a
' VB6-compatibility Printer. Both refuse to run without a default printer number, derive each
' margin as at least half the gap between page and printable area, compute the usable width and
' height, and end by writing ParametreV2. The record is ByRef, so its computed fields reach the
' caller. InitPrinter_new also resets shared ImprimanteUtil drawing state and measurementGraphics,
' and reports failure only through its return value; InitPrinter shows a message box.
Option Strict Off
Option Explicit On

Imports Teleservices
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility

Partial Module basImprimante



    ''' <summary>
    ''' Returns False before touching any settings when the default printer number or the requested
    ''' printer number is rejected; otherwise replaces pr with the printer from getImprimante_new
    ''' and returns True once the ini writes are done.
    ''' </summary>
    Public Function InitPrinter_new(ByRef pr As PrinterSettings, ByRef Imprimante As ImprimanteUtil.TypeImprimante) As Boolean

        Dim tailleDocScaleWidth As Single
        Dim tailleDocScaleHeight As Single
        Dim MgLeft As Integer
        Dim MgRight As Integer
        Dim MgBottom As Integer
        Dim MgTop As Integer

        ' Unlike InitPrinter, this path fails silently with no message box.
        If NumImprimanteParDefaut <= -1 Then
            InitPrinter_new = False
            Exit Function
        End If


        ' The range check runs only when activerImprimantes reads 1, which is also the default
        ' when the key is absent. A num of -1 passes, as do 0 up to one below the installed
        ' printer count.
        If GetPrivateProfileInt("options", "activerImprimantes", 1, structures_publiques_generales.tcecini) = 1 Then
            If (Imprimante.num < -1) Or (Imprimante.num >= PrinterSettings.InstalledPrinters.Count) Then
                InitPrinter_new = False
                Exit Function
            End If
        End If

        ' Shared drawing state is reset here, so any later drawing through ImprimanteUtil starts
        ' at the origin with the record's font and the brush of printerPen.
        ImprimanteUtil.printerFont = New System.Drawing.Font(Imprimante.FontName, Convert.ToSingle(Imprimante.FontSize))
        ImprimanteUtil.printerBrush = printerPen.Brush

        ImprimanteUtil.printerX = 0
        ImprimanteUtil.printerY = 0

        pr = getImprimante_new(Imprimante.num)

        ' For this exact width and height pair the loop picks the printer's own A4 entry. With no
        ' Exit For, the last A4 entry wins, and the paper size stays unchanged if the driver lists
        ' none.
        If Imprimante.LargeurPapier = 11907 And Imprimante.HauteurPapier = 16840 Then
            For i = 0 To pr.PaperSizes.Count - 1
                If pr.PaperSizes(i).Kind = Drawing.Printing.PaperKind.A4 Then
                    Dim pp As Drawing.Printing.PaperSize = pr.PaperSizes(i)
                    pr.DefaultPageSettings.PaperSize = pp
                End If
            Next
        Else
            ' Any other size becomes a custom paper built from each stored dimension divided by
            ' 56.7 and rounded by CInt, so a width of 11340 gives 200.
            Dim pp As New Drawing.Printing.PaperSize("Custom", CInt(Imprimante.LargeurPapier / 56.7), CInt(Imprimante.HauteurPapier / 56.7))
            pr.DefaultPageSettings.PaperSize = pp
        End If


        Try
            measurementGraphics = pr.CreateMeasurementGraphics()
        Catch ex As NotImplementedException
            ' Mono ne donne pas de surface de mesure d'imprimante : celle d'une image en tient lieu.
            measurementGraphics = Graphics.FromImage(New Bitmap(1, 1))
        End Try
        ' Only orientation 1 gives portrait; any other value, 0 included, gives landscape.
        If Imprimante.orientation = 1 Then
            pr.DefaultPageSettings.Landscape = False
        Else
            pr.DefaultPageSettings.Landscape = True
        End If


        Imprimante.Largeur = Imprimante.LargeurPapier - MgLeft - MgRight - CvMmTwips(0.5)
        Imprimante.hauteur = Imprimante.HauteurPapier - MgTop - MgBottom - CvMmTwips(0.5)


        ' The scale extents come from Printer rather than from pr, and are copied into the record
        ' before the differences below are taken.
        Imprimante.ScaleWidth = Printer.ScaleWidth
        Imprimante.ScaleHeight = Printer.ScaleHeight
        ' A negative width gap is clamped to 0 here, before the margins use it.
        tailleDocScaleWidth = Imprimante.ScaleWidth - Imprimante.Largeur
        If tailleDocScaleWidth < 0 Then
            tailleDocScaleWidth = 0
        End If
        tailleDocScaleHeight = Imprimante.ScaleHeight - Imprimante.hauteur

        ' Each stored margin is raised to half the gap when smaller. With a gap of 1000, a
        ' MargeGauche of 300 becomes 500, while 800 is kept; an odd half such as 250.5 is rounded
        ' by the Integer assignment.
        MgLeft = Imprimante.MargeGauche
        If MgLeft < tailleDocScaleWidth / 2 Then
            MgLeft = tailleDocScaleWidth / 2
        End If
        MgRight = Imprimante.MargeDroite
        If MgRight < tailleDocScaleWidth / 2 Then
            MgRight = tailleDocScaleWidth / 2
        End If
        MgBottom = Imprimante.MargeBas
        If MgBottom < tailleDocScaleHeight / 2 Then
            MgBottom = tailleDocScaleHeight / 2
        End If
        MgTop = Imprimante.MargeHaut
        If MgTop < tailleDocScaleHeight / 2 Then
            MgTop = tailleDocScaleHeight / 2
        End If

        If tailleDocScaleHeight < 0 Then
            tailleDocScaleHeight = 0
        End If


        ' Here the origin is the resolved margin itself, while InitPrinter stores a negative
        ' offset instead.
        Imprimante.ScaleLeft = MgLeft
        Imprimante.ScaleTop = MgTop

        ' Left and right go through the X conversion and top and bottom through the Y one, so each
        ' follows the resolution of its own axis.
        pr.DefaultPageSettings.Margins.Left = ImprimanteUtil._TwipsToPixelsX(MgLeft)
        pr.DefaultPageSettings.Margins.Top = ImprimanteUtil._TwipsToPixelsY(MgTop)

        pr.DefaultPageSettings.Margins.Right = ImprimanteUtil._TwipsToPixelsX(MgRight)
        pr.DefaultPageSettings.Margins.Bottom = ImprimanteUtil._TwipsToPixelsY(MgBottom)


        ' The full record is persisted, including the values computed above, so the next load sees
        ' the resolved layout.
        EcritureFichierIni(Imprimante.num, Imprimante.NomSection, "NumImpri", Nothing)
        EcritureFichierIni(Imprimante.nom, Imprimante.NomSection, "NomImpri", Nothing)
        EcritureFichierIni(Imprimante.FontName, Imprimante.NomSection, "FontName", Nothing)
        EcritureFichierIni(Imprimante.FontSize, Imprimante.NomSection, "FontSize", Nothing)
        EcritureFichierIni(Imprimante.HauteurPapier, Imprimante.NomSection, "HauteurPapier", Nothing)
        EcritureFichierIni(Imprimante.LargeurPapier, Imprimante.NomSection, "LargeurPapier", Nothing)
        EcritureFichierIni(Imprimante.MargeHaut, Imprimante.NomSection, "MargeHaut", Nothing)
        EcritureFichierIni(Imprimante.MargeBas, Imprimante.NomSection, "MargeBas", Nothing)
        EcritureFichierIni(Imprimante.MargeGauche, Imprimante.NomSection, "MargeGauche", Nothing)
        EcritureFichierIni(Imprimante.MargeDroite, Imprimante.NomSection, "MargeDroite", Nothing)
        ' The zoom factor is stored as a whole percentage, so 1.25 is written as 125.
        EcritureFichierIni(CInt(Imprimante.zoom * 100), Imprimante.NomSection, "zoom", Nothing)
        EcritureFichierIni(Imprimante.color, Imprimante.NomSection, "color", Nothing)
        EcritureFichierIni(Imprimante.PaperBin, Imprimante.NomSection, "PaperBin", Nothing)
        EcritureFichierIni(Imprimante.qualite, Imprimante.NomSection, "qualite", Nothing)

        EcritureFichierIni(Imprimante.ScaleLeft, Imprimante.NomSection, "ScaleLeft", Nothing)
        EcritureFichierIni(Imprimante.ScaleTop, Imprimante.NomSection, "ScaleTop", Nothing)

        EcritureFichierIni(Imprimante.Largeur, Imprimante.NomSection, "Largeur", Nothing)
        EcritureFichierIni(Imprimante.hauteur, Imprimante.NomSection, "Hauteur", Nothing)

        ' ParametreV2 is written last, after every other key of the section.
        EcritureFichierIni(True, Imprimante.NomSection, "ParametreV2", Nothing)


        InitPrinter_new = True
    End Function


    ''' <summary>
    ''' Initialisation de l'imprimante avec les paramètres de l'utilisateur
    ''' </summary>
    ''' <param name="printer">Imprimante avec laquelle plotter (situé dans le projet)</param>
    ''' <param name="Imprimante">Infos des imprimante</param>
    ''' <returns>Booléen réussite ou echec</returns>
    ''' <remarks>Initialise seulement les paramètres envoyés par l'utilisateur</remarks>
    Public Function InitPrinter(ByRef printer As PowerPacks.Printing.Compatibility.VB6.Printer, ByRef Imprimante As ImprimanteUtil.TypeImprimante) As Boolean

        Dim tailleDocScaleWidth As Single
        Dim tailleDocScaleHeight As Single
        Dim MgLeft As Integer
        Dim MgRight As Integer
        Dim MgBottom As Integer
        Dim MgTop As Integer

        ' Preset to False, so every path except the success exit below returns False.
        InitPrinter = False

        ' With no default printer number set, or an out-of-range printer number, nothing is
        ' changed: the error message is shown and False is returned.
        If NumImprimanteParDefaut <= -1 Then
        Else
            ' Same gate as InitPrinter_new: the check runs only when activerImprimantes is 1, a
            ' num of -1 is accepted, and a failure jumps to the message box.
            If GetPrivateProfileInt("options", "activerImprimantes", 1, structures_publiques_generales.tcecini) = 1 Then
                If (Imprimante.num < -1) Or (Imprimante.num >= PrinterSettings.InstalledPrinters.Count) Then
                    GoTo affiche_erreur
                End If
            End If

            printer = getImprimante(Imprimante.num)
            AjouteJournal(("test0 Imprimante.LargeurPapier = " & CStr(Imprimante.LargeurPapier) & " printer width = " & CStr(printer.Width) & " scale = " & CStr(printer.ScaleWidth)), True)

            With printer
                ' Any pending document is abandoned and closed before page settings change.
                .KillDoc()
                .EndDoc()
                ' Each property is set only when it differs. An exception is swallowed and skips
                ' the remaining settings in this block, so later steps work with whatever the
                ' printer accepted.
                Try

                    If printer.Orientation <> Imprimante.orientation Then
                        .Orientation = Imprimante.orientation
                    End If
                    If printer.ScaleMode <> 1 Then
                        .ScaleMode = 1
                    End If

                    If printer.Width <> Imprimante.LargeurPapier Then
                        .Width = Imprimante.LargeurPapier
                    End If
                    If printer.Height <> Imprimante.HauteurPapier Then
                        .Height = Imprimante.HauteurPapier
                    End If

                Catch ex As Exception

                End Try

                ' Once ScaleMode is 1 (twips), the gap between the physical page and the scale
                ' area is measured on each axis and clamped at 0.
                tailleDocScaleWidth = .Width - .ScaleWidth
                If tailleDocScaleWidth < 0 Then
                    tailleDocScaleWidth = 0
                End If
                tailleDocScaleHeight = .Height - .ScaleHeight

                If tailleDocScaleHeight < 0 Then
                    tailleDocScaleHeight = 0
                End If
            End With


            AjouteJournal("test1", True)

            ' Each margin is raised to at least half the gap on its axis, as in InitPrinter_new.
            MgLeft = Imprimante.MargeGauche
            If MgLeft < tailleDocScaleWidth / 2 Then
                MgLeft = tailleDocScaleWidth / 2
            End If
            MgRight = Imprimante.MargeDroite
            If MgRight < tailleDocScaleWidth / 2 Then
                MgRight = tailleDocScaleWidth / 2
            End If
            MgBottom = Imprimante.MargeBas
            If MgBottom < tailleDocScaleHeight / 2 Then
                MgBottom = tailleDocScaleHeight / 2
            End If
            MgTop = Imprimante.MargeHaut
            If MgTop < tailleDocScaleHeight / 2 Then
                MgTop = tailleDocScaleHeight / 2
            End If

            ' The usable area is the paper size less both resolved margins and a further
            ' CvMmTwips(0.5).
            Imprimante.Largeur = Imprimante.LargeurPapier - MgLeft - MgRight - CvMmTwips(0.5)
            Imprimante.hauteur = Imprimante.HauteurPapier - MgTop - MgBottom - CvMmTwips(0.5)


            ' The origin is shifted so that x = 0 falls at the requested margin, measured from the
            ' paper edge, when half the gap is unprintable on each side. With a gap of 400 and
            ' MgLeft 800, ScaleLeft is -600.
            Imprimante.ScaleLeft = -MgLeft + (tailleDocScaleWidth / 2)
            Imprimante.ScaleTop = -MgTop + (tailleDocScaleHeight / 2)


            ' The scale extents are read after ScaleMode and the size have been applied.
            Imprimante.ScaleWidth = printer.ScaleWidth
            Imprimante.ScaleHeight = printer.ScaleHeight


            AjouteJournal("test2", True)

            ' An A4-sized record forces paper size code 9, the A4 kind, when the printer is not
            ' already on it.
            If (Imprimante.LargeurPapier = CvMmTwips(210)) And (Imprimante.HauteurPapier = CvMmTwips(297)) And (printer.PaperSize <> 9) Then
                printer.PaperSize = 9
            End If

            Dim fontTmp As System.Drawing.Font
            With printer
                fontTmp = .Font
                'notation pour le miantien de la retrocompatibilite
                printer.Font = Compatibility.VB6.Support.FontChangeSize(printer.Font, Imprimante.FontSize)
                ' The name is first cleared and then set, with the size applied both before and
                ' after; the calls after it clear bold, italic, strikeout and underline and set
                ' charset 0, so no earlier style carries over.
                printer.Font = Compatibility.VB6.Support.FontChangeName(printer.Font, "")
                printer.Font = Compatibility.VB6.Support.FontChangeName(printer.Font, Imprimante.FontName)
                printer.Font = Compatibility.VB6.Support.FontChangeSize(printer.Font, Imprimante.FontSize)
                printer.Font = Compatibility.VB6.Support.FontChangeBold(printer.Font, False)
                printer.Font = Compatibility.VB6.Support.FontChangeItalic(printer.Font, False)
                printer.Font = Compatibility.VB6.Support.FontChangeGdiCharSet(printer.Font, 0)
                printer.Font = Compatibility.VB6.Support.FontChangeStrikeout(printer.Font, False)
                printer.Font = Compatibility.VB6.Support.FontChangeUnderline(printer.Font, False)
                fontTmp = Nothing

                ' Solid fill in black, black ink, a single copy and Duplex 1 (simplex) are reset
                ' on every call.
                .FillStyle = 0
                .FillColor = 0
                .ForeColor = 0
                .Copies = 1
                .Duplex = 1

                .ColorMode = Imprimante.color

                Try
                    ' Only positive values are applied. If the printer then reports a different
                    ' quality, the record takes the reported value, which is what gets saved. For
                    ' example, a qualite of 0 with a printer reporting 600 stores 600. A failure
                    ' leaves qualite as it was.
                    If Imprimante.qualite > 0 Then
                        .PrintQuality = Imprimante.qualite
                    Else
                    End If
                    If .PrintQuality <> Imprimante.qualite Then
                        Imprimante.qualite = printer.PrintQuality
                    End If
                Catch ex As Exception
                End Try

                ' The origin computed above takes effect here, and the pen is placed at that
                ' origin.
                .ScaleLeft = Imprimante.ScaleLeft
                .ScaleTop = Imprimante.ScaleTop

                .CurrentX = 0
                .CurrentY = 0
            End With
            AjouteJournal("test3", True)


            ' The persisted keys and their order match InitPrinter_new, but qualite may already
            ' hold the value the printer reported.
            EcritureFichierIni(Imprimante.num, Imprimante.NomSection, "NumImpri", Nothing)
            EcritureFichierIni(Imprimante.nom, Imprimante.NomSection, "NomImpri", Nothing)
            EcritureFichierIni(Imprimante.FontName, Imprimante.NomSection, "FontName", Nothing)
            EcritureFichierIni(Imprimante.FontSize, Imprimante.NomSection, "FontSize", Nothing)

            EcritureFichierIni(Imprimante.HauteurPapier, Imprimante.NomSection, "HauteurPapier", Nothing)
            EcritureFichierIni(Imprimante.LargeurPapier, Imprimante.NomSection, "LargeurPapier", Nothing)
            EcritureFichierIni(Imprimante.MargeHaut, Imprimante.NomSection, "MargeHaut", Nothing)
            EcritureFichierIni(Imprimante.MargeBas, Imprimante.NomSection, "MargeBas", Nothing)
            EcritureFichierIni(Imprimante.MargeGauche, Imprimante.NomSection, "MargeGauche", Nothing)
            EcritureFichierIni(Imprimante.MargeDroite, Imprimante.NomSection, "MargeDroite", Nothing)
            EcritureFichierIni(CInt(Imprimante.zoom * 100), Imprimante.NomSection, "zoom", Nothing)
            EcritureFichierIni(Imprimante.color, Imprimante.NomSection, "color", Nothing)
            EcritureFichierIni(Imprimante.PaperBin, Imprimante.NomSection, "PaperBin", Nothing)
            EcritureFichierIni(Imprimante.qualite, Imprimante.NomSection, "qualite", Nothing)

            EcritureFichierIni(Imprimante.ScaleLeft, Imprimante.NomSection, "ScaleLeft", Nothing)
            EcritureFichierIni(Imprimante.ScaleTop, Imprimante.NomSection, "ScaleTop", Nothing)

            EcritureFichierIni(Imprimante.Largeur, Imprimante.NomSection, "Largeur", Nothing)
            EcritureFichierIni(Imprimante.hauteur, Imprimante.NomSection, "Hauteur", Nothing)

            EcritureFichierIni(True, Imprimante.NomSection, "ParametreV2", Nothing)

            AjouteJournal("test4", True)

            ' With FlgDev set, the outline of the usable Largeur by hauteur area is drawn from the
            ' origin as a visual check.
            If fonctionsCommunes.FlgDev Then
                printerLine(printer, 0, 0, Imprimante.Largeur, 0, Nothing, "")
                printerLine(printer, 0, 0, 0, Imprimante.hauteur, Nothing, "")
                printerLine(printer, Imprimante.Largeur, 0, Imprimante.Largeur, Imprimante.hauteur, Nothing, "")
                printerLine(printer, 0, Imprimante.hauteur, Imprimante.Largeur, Imprimante.hauteur, Nothing, "")
            End If
            ' The pen is put back at the origin after any drawing, so callers always start there.
            printer.CurrentX = 0
            printer.CurrentY = 0

            InitPrinter = True
            Exit Function

        End If


' Reached through the GoTo when the printer number is out of range, and by falling through when no
' default printer is set; the success path exits before this point.
affiche_erreur:
        MsgBox("Initialisation de l'imprimante impossible" & CrLf & "Vérifier le paramétrage des imprimantes", MsgBoxStyle.Exclamation, "Imprimantes")

    End Function

End Module
