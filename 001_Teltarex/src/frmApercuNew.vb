' Shows a scanned paper form (a PNG-free JPG template) with patient, insured, prescriber and date
' fields drawn over it, either as an on-screen preview or on a real printer. Both paths build a
' PrintDocument whose PrintPage handler is ImprDEP or ImprMT, chosen by the public field action.
' Those handlers pass the shared flag flgPrinterClasse to TexteDEP or TexteMT. Those methods place
' every string through Posl using millimetre-like coordinates. The preview path loads the template
' into Image1 and the PictureBox background. The printer path reuses the image already loaded, so
' the form must be activated before BImprime is clicked.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports Teleservices
Imports Teleservices.ssv_ecrans
Imports Microsoft.VisualBasic.Compatibility
Imports PowerPacks = Microsoft.VisualBasic.PowerPacks
Friend Class frmApercuNew
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Printer description filled by InitImprimante during Load and read by InitPrinter_new and by
	''' TexteDEP for its font.
	''' </summary>
	Public Shared Imprimante As Teleservices.ImprimanteUtil.TypeImprimante

	''' <summary>
	''' Offsets read from the "traitant" section of the ini file at the start of each
	''' TexteDEP/TexteMT run.
	''' </summary>
	Dim xoff, yoff As Short
	Public KEcran, KEcranHorizontal As Double
	''' <summary>
	''' "DEP" selects the TexteDEP layout; any other value, including empty, selects TexteMT.
	''' </summary>
	Public action As String
	Public retour As String
	''' <summary>
	''' Recreated on every activation and every print click, so each run attaches exactly one
	''' PrintPage handler to a fresh document.
	''' </summary>
	Private PrintDocumentGeneral As PrintDocument = Nothing
	''' <summary>
	''' Set just before Print() so the PrintPage handlers know whether they render for the printer
	''' (True) or for the preview (False).
	''' </summary>
	Private flgPrinterClasse As Boolean

    ''' <summary>
    ''' Draws one string at position (x, y); the font name comes from the printer or screen
    ''' parameters, depending on Flgprinter, and the size is forced to 12 whatever font the caller
    ''' set.
    ''' </summary>
    Public Sub Posl(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal libelle As String, x As Object, y As Object, ByVal Flgprinter As Boolean)
        'ajoute une ligne de texte
        If Flgprinter = True Then
            ImprimanteUtil.printerFont = VB6.FontChangeName(ImprimanteUtil.printerFont, Parametres.Imprimante.NamePolice)
            ImprimanteUtil.printerFont = VB6.FontChangeSize(ImprimanteUtil.printerFont, 12)

            ' The value kept is x*59 twips, then converted to pixels for DrawString; for example x
            ' = 40 gives 2360 twips.
            ImprimanteUtil.printerX = CvMmTwips(x + xoff) : ImprimanteUtil.printerX = x * 59
            ImprimanteUtil.printerY = CvMmTwips(y + yoff) : ImprimanteUtil.printerY = y * 59
            ev.Graphics.DrawString(libelle, ImprimanteUtil.printerFont, ImprimanteUtil.printerBrush, New Point(ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil.printerX), ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil.printerY)))
        Else
            ' Same placement as the printer branch, only the font name differs; y = 55 becomes
            ' 3245 twips before conversion.
            With PictureBox
                ImprimanteUtil.printerFont = VB6.FontChangeName(ImprimanteUtil.printerFont, Parametres.Ecran.NamePolice)
                ImprimanteUtil.printerFont = VB6.FontChangeSize(ImprimanteUtil.printerFont, 12)
                ImprimanteUtil.printerX = CvMmTwips(x) : ImprimanteUtil.printerX = x * 59
                ImprimanteUtil.printerY = CvMmTwips(y)
                Dim y1 As Double = ImprimanteUtil._PixelsToTwipsY(y) : ImprimanteUtil.printerY = y * 59

                ev.Graphics.DrawString(libelle, ImprimanteUtil.printerFont, ImprimanteUtil.printerBrush, New Point(ImprimanteUtil._TwipsToPixelsX(ImprimanteUtil.printerX), ImprimanteUtil._TwipsToPixelsY(ImprimanteUtil.printerY)))
            End With
        End If
    End Sub

    ''' <summary>
    ''' Fills the "DEP" layout: beneficiary and insured identity, registration number box by box,
    ''' scheme label, birth date, patient address, series prescriber, treating doctor and today's
    ''' date.
    ''' </summary>
    Public Sub TexteDEP(ev As System.Drawing.Printing.PrintPageEventArgs, Optional Flgprinter As Boolean = False)
        Dim k As Short
        Dim m As Short
        Dim pos As Single
        Dim rs As DAO.Recordset
        Dim texte As String
        Dim nom_med, ville_med As String
        Dim rs_regime As DAO.Recordset
        Dim libelle_regime As String

        nom_med = ""

        If Flgprinter = True Then
            ' The printer path draws whatever Image1 holds; it is loaded only by the preview
            ' branch below.
            ev.Graphics.DrawImage(Image1.Image, New Point(0, 0))
        Else
            With PictureBox
                ' Gives the box an A4 portrait ratio; a width of 630 gives a height of 891.
                .Height = CInt(.Width * 297 / 210)
                .Visible = True
            End With
            With Image1
                .Top = 0
                .Left = 0
                .Height = PictureBox.ClientRectangle.Height
                .Width = PictureBox.ClientRectangle.Width
                ' Releases the previous bitmap before loading a new one, since each activation
                ' reloads the template file.
                If .Image IsNot Nothing Then .Image.Dispose()
                .Image = System.Drawing.Bitmap.FromFile(RepertoireServeur & "Modeles\EntentePrealable-1.jpg")
                .Visible = True
            End With

            PictureBox.BackgroundImageLayout = ImageLayout.None
            PictureBox.BackgroundImage = Image1.Image

            ev.Graphics.DrawImage(Image1.Image, New Point(0, 0))
        End If
        ImprimanteUtil.printerFont = New System.Drawing.Font(Imprimante.FontName, Imprimante.FontSize)
        ImprimanteUtil.printerBrush = basImprimante.printerPen.Brush

        xoff = LecIniVal("traitant", "xoff", Nothing, Nothing)
        yoff = LecIniVal("traitant", "yoff", Nothing, Nothing)

        Posl(ev, VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & "   " & VITALE.benef(benec).Fields(VITALE_PRENOM), 40, 45, Flgprinter)

        ' Pads the number with "?" to 13 characters, one per printed box; a number longer than 13
        ' makes the count negative and New String throws.
        texte = VITALE.assure.Fields(VITALE_NUMERO_IMMAT) & New String("?", 13 - Len(VITALE.assure.Fields(VITALE_NUMERO_IMMAT)))
        pos = 54
        ' Boxes are 5.1 units apart, so 13 characters run from 54 to 115.2, leaving the key to
        ' start at 123.
        For k = 1 To 13
            Posl(ev, Mid(texte, k, 1), pos, 55, Flgprinter)
            pos += 5.1 ' ** ANO - TS 1T-202
        Next
        texte = VITALE.assure.Fields(VITALE_CLE_MATRICULE) & New String("?", 2 - Len(VITALE.assure.Fields(VITALE_CLE_MATRICULE)))
        pos = 123
        For k = 1 To 2
            Posl(ev, Mid(texte, k, 1), pos, 55, Flgprinter)
            pos += 5.1  ' ** ANO - TS 1T-202
        Next

        ' Zero-pads regime, fund and centre to 2, 3 and 4 digits; values 1, 37 and 5 give "01 037
        ' 0005".
        texte = VB6.Format(Val(VITALE.assure.Fields(VITALE_CODE_REGIME)), "00") & " " &
                VB6.Format(VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), "000") & " " &
                VB6.Format(VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), "0000")

        Posl(ev, texte, 150, 61, Flgprinter) ' 00 370 0033 degeu : ne doit contenir que le regime!!

        rs_regime = Nothing
        ' The regime table is opened only to look up the fund label and is closed right after.
        BaseUtil.OuvertureTable(db_com, rs_regime, "ssv_regime_base", 0, False, "")

        libelle_regime = ssv_ecrans.getLibelleCaisse(rs_regime)
        rs_regime.Close()

        texte = UCase(libelle_regime)
        Posl(ev, texte, 150, 66, Flgprinter)

        ' Date Naissance
        texte = Replace(Vitale_function.cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)), "/", "")
        pos = 54
        For k = 1 To 8
            Posl(ev, Mid(texte, k, 1), pos, 62.5, Flgprinter)
            pos += 5.1 ' ** ANO - TS 1T-202
        Next

        '****Bénéficiaire

        Posl(ev, VITALE.benef(1).Fields(VITALE_NOM_PATRO) & "   " & VITALE.benef(1).Fields(VITALE_PRENOM), 40, 74.5, Flgprinter) ' 71  OREi Nom beneficiaire et prenom

        texte = VITALE.assure.Fields(VITALE_NUMERO_IMMAT) & New String("?", 13 - Len(VITALE.assure.Fields(VITALE_NUMERO_IMMAT)))
        pos = 54
        For k = 1 To 13
            Posl(ev, Mid(texte, k, 1), pos, 85, Flgprinter)
            pos += 5.1 ' ** ANO - TS 1T-202 
        Next
        texte = VITALE.assure.Fields(VITALE_CLE_MATRICULE) & New String("?", 2 - Len(VITALE.assure.Fields(VITALE_CLE_MATRICULE)))
        pos = 123
        For k = 1 To 2
            Posl(ev, Mid(texte, k, 1), pos, 85, Flgprinter)
            pos += 5.1 ' ** ANO - TS 1T-202
        Next

        '****Patient
        If patient.NumPatient > 0 Then
            ' The patient address field holds up to three lines separated by CrLf: street, second
            ' line and town; they end up in texte, nom_med and ville_med.
            rs = SqlSelect(db_pat, "patient_data", "where num = " & patient.NumPatient, "", "", "", "", 0, False)

            If rs.RecordCount > 0 Then
                texte = rs.Fields("adr_rue").Value
                nom_med = ""
                ville_med = ""
                m = InStr(texte, CrLf)
                If m > 0 Then
                    texte = Strings.Left(rs.Fields("adr_rue").Value, m - 1)
                    nom_med = Mid(rs.Fields("adr_rue").Value, m + 2)
                    m = InStr(nom_med, CrLf)
                    If m > 0 Then ville_med = Mid(nom_med, m + 2) : nom_med = Strings.Left(nom_med, m - 1)
                End If
                ' A postal code or town stored in their own columns takes precedence over the
                ' third address line.
                If rs.Fields("cp").Value <> "" Or rs.Fields("ville").Value <> "" Then
                    ville_med = rs.Fields("cp").Value & " " & rs.Fields("ville").Value
                End If

                Posl(ev, texte & "   " & nom_med & "   " & ville_med, 10, 96, Flgprinter) ' 60 
            End If
            rs.Close()
        End If
        ' texte still holds its last value here: the street line when a patient record was found,
        ' otherwise the uppercased regime label.
        Posl(ev, texte, 20, 115, Flgprinter)

        texte = ""
        ' Reorders the 8 leading characters as 7-8, 5-6, 1-4; "ABCDEFGH" becomes "GHEFABCD".
        ' Shorter values leave all boxes empty.
        If Len(nom_med) >= 8 Then
            texte = Mid(nom_med, 7, 2) & Mid(nom_med, 5, 2) & Mid(nom_med, 1, 4)
        End If

        pos = 59
        For k = 1 To 8
            ' Mid beyond the end of texte returns an empty string, so missing characters leave
            ' their boxes blank.
            Posl(ev, Mid(texte, k, 1), pos, 134.5, Flgprinter)
            pos += 5.1 ' ** ANO - TS 1T-202
        Next

        texte = ""
        If num_serie_active > 0 Then
            rs = SqlSelect(db_pat, "serie_data", "where num = " & num_serie_active, "", "", "", "", 0, False)
            ' Only the first matching series row is used, for the prescriber name and identifier.
            If rs.RecordCount > 0 Then texte = rs.Fields("nom_med").Value & "  " & rs.Fields("id_med").Value
            rs.Close()
        End If
        Posl(ev, texte, 10, 130, Flgprinter) ' 130

        If Medecin.NumMedecin > 0 Then
            rs = SqlSelect(db_com, "medecin_base", "where num = " & Medecin.NumMedecin, "", "", "", "", 0, False)
            If rs.RecordCount > 0 Then
                Posl(ev, (rs.Fields("nom").Value + "   " + rs.Fields("Prenom").Value), 15, 179, Flgprinter)

                ' Two spaces are appended before filling 11 boxes spaced 5 apart; a 9-character
                ' identifier fills 9 boxes and leaves 2 blank.
                texte = rs.Fields("numidentification").Value + "  "
                pos = 33
                For k = 1 To 11
                    Posl(ev, Mid(texte, k, 1), pos, 185, Flgprinter)
                    pos += 5
                Next
            End If
            rs.Close()
        End If

        ' Today's date without slashes fills 8 boxes from 27 onwards.
        texte = Replace(sDateJour, "/", "")
        pos = 27
        For k = 1 To 8
            Posl(ev, Mid(texte, k, 1), pos, 192, Flgprinter)
            pos += 5.1 ' ** ANO - TS 1T-202
        Next

        ' on met la date du jour
    End Sub

    ''' <summary>
    ''' Prints on the physical printer with the default print controller; when InitPrinter_new
    ''' returns False, the document keeps its default printer settings.
    ''' </summary>
    Private Sub BImprime_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BImprime.Click
        Dim oPrinterSettings As New PrinterSettings
        PrintDocumentGeneral = New PrintDocument
        If InitPrinter_new(oPrinterSettings, Imprimante) Then
            PrintDocumentGeneral.PrinterSettings = oPrinterSettings
        End If
        flgPrinterClasse = True
        If action = "DEP" Then
            AddHandler PrintDocumentGeneral.PrintPage, AddressOf ImprDEP
        Else
            AddHandler PrintDocumentGeneral.PrintPage, AddressOf ImprMT
        End If

        PrintDocumentGeneral.Print()
    End Sub

    ''' <summary>
    ''' Cancels any pending job on a compatibility Printer object before closing the form.
    ''' </summary>
    Private Sub BOK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Bok.Click
        Dim k As New PowerPacks.Printing.Compatibility.VB6.Printer
        k.KillDoc()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every activation and renders the page through a PreviewPrintController, which loads
    ''' the template and sets the PictureBox background without sending anything to a printer.
    ''' </summary>
    Sub frmApercuNew_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Activated
        DebutFormActivate(Me)

        Dim oPrinterSettings As New PrinterSettings
        PrintDocumentGeneral = New PrintDocument
        If InitPrinter_new(oPrinterSettings, Imprimante) Then
            PrintDocumentGeneral.PrinterSettings = oPrinterSettings
        End If
        ' The preview controller keeps the pages in memory instead of spooling them.
        PrintDocumentGeneral.PrintController = New PreviewPrintController
        flgPrinterClasse = False
        If action = "DEP" Then
            AddHandler PrintDocumentGeneral.PrintPage, AddressOf ImprDEP
        Else
            AddHandler PrintDocumentGeneral.PrintPage, AddressOf ImprMT
        End If

        PrintDocumentGeneral.Print()

        FinFormActivate(Me, False)

    End Sub

    ''' <summary>
    ''' InitImprimante must run here because both the preview and the print click read the shared
    ''' Imprimante.
    ''' </summary>
    Sub frmApercuNew_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load

        DebutFormLoad(Me, False)

        InitImprimante(Imprimante, Name)

        ' Sizes Image1 to the PictureBox before any template is loaded; TexteDEP and TexteMT
        ' resize it again.
        With Image1
            .Top = 0
            .Left = 0
            .Width = PictureBox.ClientRectangle.Width
            .Height = PictureBox.ClientRectangle.Height
        End With

        With PictureBox
        End With

    End Sub

    ''' <summary>
    ''' PrintPage handler; pd is the sending document and is not used.
    ''' </summary>
    Public Sub ImprDEP(ByVal pd As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        'Partie de la fonction qui traite du positionnement précis du papier dans l'imprimante
        TexteDEP(ev, flgPrinterClasse)
    End Sub
    Public Sub ImprMT(ByVal pd As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        'Partie de la fonction qui traite du positionnement précis du papier dans l'imprimante
        TexteMT(ev, flgPrinterClasse)
    End Sub

    ''' <summary>
    ''' Fills the "MT" layout, with the insured name from benef(1), the beneficiary from benec, the
    ''' birth date, patient address lines, the treating doctor twice and today's date.
    ''' </summary>
    Public Sub TexteMT(ev As System.Drawing.Printing.PrintPageEventArgs, Optional Flgprinter As Boolean = False)
        Dim k As Short
        Dim m As Short
        Dim pos As Single
        Dim rs As DAO.Recordset
        Dim nom_med, ville_med As String
        Dim texte As String

        texte = ""

        ' Resets the shared drawing position before the first Posl call.
        ImprimanteUtil.printerX = 0 : ImprimanteUtil.printerY = 0
        If Flgprinter = True Then
            ev.Graphics.DrawImage(Image1.Image, New Point(0, 0))
        Else
            With PictureBox
                .Height = CInt(.Width * 297 / 210)
                .Visible = True
            End With
            ' If the template file is missing, the preview draws whatever Image1 still holds; when
            ' it holds nothing, DrawImage fails.
            If FileIO.FileSystem.FileExists(RepertoireServeur & "Modeles\MedecinTraitant.jpg") Then
                With Image1
                    .Top = 0
                    .Left = 0
                    .Height = PictureBox.ClientRectangle.Height
                    .Width = PictureBox.ClientRectangle.Width
                    If .Image IsNot Nothing Then .Image.Dispose()
                    .Image = System.Drawing.Bitmap.FromFile(RepertoireServeur & "Modeles\MedecinTraitant.jpg")
                    .Visible = True
                End With

                PictureBox.BackgroundImageLayout = ImageLayout.None
                PictureBox.BackgroundImage = Image1.Image
            End If

            ev.Graphics.DrawImage(Image1.Image, New Point(0, 0))
        End If
        ' Arial is set here, but Posl renames the font on every call, so only its style survives.
        ImprimanteUtil.printerFont = New System.Drawing.Font("ARIAL", 12)
        ImprimanteUtil.printerBrush = basImprimante.printerPen.Brush

        xoff = LecIniVal("traitant", "xoff", Nothing, Nothing)
        yoff = LecIniVal("traitant", "yoff", Nothing, Nothing)

        '* Bénéficiaire

        Posl(ev, VITALE.benef(1).Fields(VITALE_NOM_PATRO), 56, 41, Flgprinter)
        Posl(ev, VITALE.benef(1).Fields(VITALE_PRENOM), 56, 47, Flgprinter)

        ' Same 13-box padding as in TexteDEP, with boxes 5.2 apart: 56 to 118.4, then the key at
        ' 125.
        texte = VITALE.assure.Fields(VITALE_NUMERO_IMMAT) & New String("?", 13 - Len(VITALE.assure.Fields(VITALE_NUMERO_IMMAT)))
        pos = 56
        For k = 1 To 13
            Posl(ev, Mid(texte, k, 1), pos, 58.5, Flgprinter)
            pos += 5.2 ' - TS 53
        Next
        texte = VITALE.assure.Fields(VITALE_CLE_MATRICULE) & New String("?", 2 - Len(VITALE.assure.Fields(VITALE_CLE_MATRICULE)))
        pos = 125
        For k = 1 To 2
            Posl(ev, Mid(texte, k, 1), pos, 58.5, Flgprinter)
            pos += 5.2 ' - TS 53
        Next

        Posl(ev, VITALE.benef(benec).Fields(VITALE_NOM_PATRO), 56, 70.5, Flgprinter) ' Nom-bénéficiare
        Posl(ev, VITALE.benef(benec).Fields(VITALE_PRENOM), 56, 77, Flgprinter) ' Prénom-bénéficiare
        ' The beneficiary and the doctor are also repeated on one line at y 214.
        Posl(ev, VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & "   " & VITALE.benef(benec).Fields(VITALE_PRENOM), 53, 214, Flgprinter) ' 71  OREi Nom beneficiaire et prenom

        texte = Replace(Vitale_function.cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)), "/", "")
        pos = 56
        For k = 1 To 8
            Posl(ev, Mid(texte, k, 1), pos, 89, Flgprinter)
            pos += 5.1 ' ** ANO - TS 1T-202
        Next


        'adresse patient
        If patient.NumPatient > 0 Then
            rs = SqlSelect(db_pat, "patient_data", "where num = " & patient.NumPatient, "", "", "", "", 0, False)
            If rs.RecordCount > 0 Then
                texte = rs.Fields("adr_rue").Value
                nom_med = ""
                ville_med = ""
                m = InStr(texte, CrLf)
                If m > 0 Then
                    texte = Strings.Left(rs.Fields("adr_rue").Value, m - 1)
                    nom_med = Mid(rs.Fields("adr_rue").Value, m + 2)
                    m = InStr(nom_med, CrLf)
                    If m > 0 Then ville_med = Mid(nom_med, m + 2) : nom_med = Strings.Left(nom_med, m - 1)
                End If
                If rs.Fields("cp").Value <> "" Or rs.Fields("ville").Value <> "" Then
                    ville_med = rs.Fields("cp").Value & " " & rs.Fields("ville").Value
                End If
                Posl(ev, texte, 56, 102, Flgprinter)
                Posl(ev, nom_med, 56, 108, Flgprinter)
                Posl(ev, ville_med, 56, 114, Flgprinter)

            End If
            rs.Close()
        End If

        If Medecin.NumMedecin > 0 Then
            'medecin traitant

            rs = SqlSelect(db_com, "medecin_base", "where num = " & Medecin.NumMedecin, "", "", "", "", 0, False)
            If rs.RecordCount > 0 Then

                Posl(ev, rs.Fields("nom").Value, 127, 144, Flgprinter) ' Nom-Médecin traitant
                Posl(ev, rs.Fields("PREnom").Value, 127, 151, Flgprinter) ' Prénom-Médecin traitant

                Posl(ev, rs.Fields("nom").Value + "   " + rs.Fields("PREnom").Value, 140, 214, Flgprinter) ' 130  OREi Nom médecin traitant et prenom

                ' 11 boxes spaced 5 apart starting at 131; two spaces pad short identifiers.
                texte = rs.Fields("numidentification").Value + "  "
                pos = 131
                For k = 1 To 11
                    Posl(ev, Mid(texte, k, 1), pos, 174, Flgprinter)
                    pos += 5
                Next
            End If
            rs.Close()
        End If


        ' Today's date fills 8 boxes near the bottom of the page at y 267.
        texte = Replace(sDateJour, "/", "")
        pos = 46
        For k = 1 To 8
            Posl(ev, Mid(texte, k, 1), pos, 267, Flgprinter) ' - TS 70
            pos += 5.1 ' ** ANO - TS 1T-202
        Next

    End Sub
    ''' <summary>
    ''' Appends spaces until the measured width of the text reaches that of iNbSpace spaces on a
    ''' compatibility Printer; input already wider comes back unchanged.
    ''' </summary>
    Private Function complete_avec_espace(ByVal sInput As String, ByVal iNbSpace As Short) As String
        Dim k As New PowerPacks.Printing.Compatibility.VB6.Printer
        Dim sOutput As String
        sOutput = sInput
        While k.TextWidth(sOutput) < k.TextWidth(New String(" ", iNbSpace))
            sOutput = sOutput & " "
        End While
        complete_avec_espace = sOutput
    End Function

    ''' <summary>
    ''' Returns xoff + nb_espace spaces; xoff = -2 and nb_espace = 5 give 3 spaces, and any sum
    ''' below zero gives an empty string. The parameter hides the xoff field.
    ''' </summary>
    Private Function AjoutEspace(ByVal xoff As Short, ByVal nb_espace As Short) As String
        If xoff >= -nb_espace Then
            AjoutEspace = New String(" ", xoff + nb_espace)
        Else
            AjoutEspace = ""
        End If
    End Function
    ''' <summary>
    ''' Same rule as AjoutEspace but repeats CrLf; yoff = 1 and nb_saut = 2 give three line breaks.
    ''' </summary>
    Private Function AjoutSaut(ByVal yoff As Short, ByVal nb_saut As Short) As String
        If yoff >= -nb_saut Then
            AjoutSaut = New System.Text.StringBuilder().Insert(0, CrLf, yoff + nb_saut).ToString()
        Else
            AjoutSaut = ""
        End If
    End Function

    ''' <summary>
    ''' Delegates deactivation handling to the shared form routine.
    ''' </summary>
    Sub frmApercuNew_Deactivate(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Deactivate

        FinFormDeactivate(Me, "")

    End Sub

    ''' <summary>
    ''' Delegates unload handling to the shared form routine once the form has closed.
    ''' </summary>
    Sub frmApercuNew_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        FinFormUnload(Me)

    End Sub

End Class
