' Draws the lower parts of a prescription page with GDI+. The parts are a multi-font text block
' decoded from a serialized string, a footer with the e-prescription consent text, QR code and
' number, a DUPLICATA stamp, two footer lines read from the ini file, and a renewal notice. The
' routines share the module-level printerX, printerY and printerFont. They hold positions in twips
' and convert to pixels only when calling DrawString. When FlgOrdoDuplicata1page is set,
' iSauvePositionY is added to the vertical positions. bas_page_new can run with pourMesure set, so
' its height is worked out first and nothing is drawn.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports Teleservices.ImprimanteUtil
Imports Teleservices.WordUtil
Imports System.Drawing
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Teleservices.StringUtil
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Teltarex.basPrint
Imports System.Linq
Imports QRCoder

Partial Module basImprimante

    ''' <summary>
    ''' Reads s2 as a count followed by that many entries, each holding a font name, size,
    ''' underline/italic/bold/strikeout flags and a text. The text is printed in two passes over the
    ''' same string. The first pass only measures line heights into h2, and the second pass draws
    ''' each CrLf-separated segment at the bottom of its line. Segments without a CrLf continue on
    ''' the same line from the current printerX.
    ''' </summary>
    Public Sub imprATX45(ByRef ev As System.Drawing.Printing.PrintPageEventArgs, ByRef graphic As System.Drawing.Graphics, ByVal s2 As String, ByVal margeGauche As Single, ByRef default_font As Drawing.Font)

        ' Index 0 acts as a cursor. In the printing pass h2(h2(0)) is read as the bottom of the
        ' current line, so h2(0) starts at 1 there and goes up by one at each CrLf.
        Dim h2(1) As Integer
        Dim nb_ligne, messur As Short
        Dim s_texte, s4 As String
        Dim h As Integer
        Dim par As Short
        Dim a As Long
        Dim hauteur_ligne, hauteur_ligne1, hauteur_ligne2 As Single

        ' margeGauche is reduced by twice the page's left margin divided by 56.7, and the result
        ' is added to every x passed to DrawString below.
        margeGauche = CType(margeGauche - (2 * ev.MarginBounds.Left) / 56.7, Single)
        h2(0) = 0
        s_texte = s2

        'lecture du nb de ligne et de la fonte à exploiter
        par = ExtrNum(s_texte)

        'initialisation de la hauteur à balayer pour trouver la ligne la plus haute de l'etat
        h = 0
        'balayage des lignes d'état pour trouver la plus haute ligne d'encrier
        For nb_ligne = 1 To par

            'definition de la police gras/italique/taille
            Dim printFontStyle As FontStyle
            printFontStyle = FontStyle.Regular
            Dim s3 As String
            ' An empty font name keeps the family of the current printerFont.
            s3 = Extr(s_texte)
            If s3.Length = 0 Then s3 = printerFont.Name
            ' The four flags after the size are read in a fixed order (underline, italic, bold,
            ' strikeout). Any non-zero value turns the style on.
            Dim t As Single = ExtrNum(s_texte) 'taille de fonte transformé en twips
            If CBool(ExtrNum(s_texte)) Then
                printFontStyle = printFontStyle Or FontStyle.Underline
            End If
            If CBool(ExtrNum(s_texte)) Then
                printFontStyle = printFontStyle Or FontStyle.Italic
            End If

            If CBool(ExtrNum(s_texte)) Then
                printFontStyle = printFontStyle Or FontStyle.Bold
            End If
            If CBool(ExtrNum(s_texte)) Then
                printFontStyle = printFontStyle Or FontStyle.Strikeout
            End If

            If printFontStyle = FontStyle.Regular Then
                printerFont = New Font(s3, t + 0.75)
            Else
                printerFont = New Font(s3, t + 0.75F, printFontStyle)
            End If

            s4 = Extr(s_texte)          'extration d'une ligne entière de texte
            While s4 <> ""

                ' The position of the first CrLf picks the case. 0 means the rest is a single
                ' segment, 1 means the text starts with a line break, and anything else means text
                ' comes before a break.
                messur = InStr(s4, BasChaine.CrLf)   'recherche du premier separateur de ligne dans la chaine

                'on lit toute la chaine en séparant les lignes entre elles.
                ''On en profite pour trouver la hauteur maxi de la ligne car le niveau du bas de ligne
                '
                Select Case messur
                    Case 0 'pas de "enter" trouvé dans la ligne
                        ' The height is the font height in pixels minus one, converted to twips. h
                        ' keeps the largest value seen so far in the block and is never lowered.
                        hauteur_ligne = _PixelsToTwipsY(printerFont.Height - 1)
                        If h < hauteur_ligne Then h = CType(hauteur_ligne, Integer) 'on comptabilise la hauteur la plus grande de la ligne en cours (h)
                        s4 = ""
                    Case 1
                        hauteur_ligne1 = _PixelsToTwipsY(printerFont.Height - 1)
                        If h < hauteur_ligne1 Then h = CType(hauteur_ligne1, Integer) 'on comptabilise la hauteur la plus grande de la ligne en cours (h)
                        ' Each line break hands the running maximum to inc_h so it can be recorded
                        ' in h2 as a line boundary.
                        RtfPrinter.inc_h(h2, h)
                        s4 = Mid(s4, messur + 2)
                    Case Else
                        'pour traiter la meme chose pour le premier juste en dessous que pour le second 
                        'j'ai inversé les deux case pour simplifier le code
                        hauteur_ligne2 = _PixelsToTwipsY(printerFont.Height - 1)
                        If h < hauteur_ligne2 Then h = CType(hauteur_ligne2, Integer) 'on comptabilise la hauteur la plus grande de la ligne en cours (h)
                        RtfPrinter.inc_h(h2, h)
                        s4 = Mid(s4, messur + 2)
                End Select
            End While
        Next

        ' Records the final line, which has no trailing CrLf.
        RtfPrinter.inc_h(h2, h)

        '
        ''balayage de chaque état
        ''s2=état,h()=hauteur balayée maxi,y,debut(),fin()
        'balayage impression
        h2(0) = 1
        ' Rewinds to the start of the serialized string so the printing pass reads the same
        ' entries again.
        s_texte = s2
        par = ExtrNum(s_texte)


        'impression des critères 
        printerX = 0

        ' With the single-page duplicate flag, printing starts one text height below the saved
        ' position instead of at the first recorded line bottom.
        If FlgOrdoDuplicata1page Then
            printerY = iSauvePositionY + Printer.TextHeight("a")
        Else
            printerY = h2(1)
        End If
        a = 0
        For nb_ligne = 1 To par
            'définition de la police choisie
            'definition de la police gras/italique/taille

            Dim printFontStyle As FontStyle
            printFontStyle = FontStyle.Regular
            Dim s3 As String
            s3 = Extr(s_texte)
            If s3.Length = 0 Then s3 = printerFont.Name
            Dim t As Single = ExtrNum(s_texte)
            If CBool(ExtrNum(s_texte)) Then
                printFontStyle = printFontStyle Or FontStyle.Underline
            End If
            If CBool(ExtrNum(s_texte)) Then
                printFontStyle = printFontStyle Or FontStyle.Italic
            End If
            If CBool(ExtrNum(s_texte)) Then
                printFontStyle = printFontStyle Or FontStyle.Bold
            End If
            If CBool(ExtrNum(s_texte)) Then
                printFontStyle = printFontStyle Or FontStyle.Strikeout
            End If
            ' The style is always passed here, even when it is Regular.
            printerFont = New Font(s3, t, printFontStyle)

            'impressiond es ligne d'état (bordure et texte)
            s4 = Extr(s_texte)
            While s4 <> ""

                messur = InStr(s4, BasChaine.CrLf)
                Select Case messur

                    Case 0 'pas de "enter" dans la chaine

                        ' Puts the baseline at the line bottom, raised by the font size converted
                        ' from points to twips (20 twips per point). For example, a 10 pt font at
                        ' a line bottom of 3000 gives printerY = 2800.
                        printerY = h2(h2(0)) - (printerFont.SizeInPoints * 20)
                        If FlgOrdoDuplicata1page Then
                            printerY = printerY + iSauvePositionY
                        End If

                        Try
                            Dim chaine As String = s4
                            Dim espaceSuprAFin As Boolean = False
                            ' MeasureString leaves out a trailing space by default. The last space
                            ' is therefore replaced by "a" so the measured width counts it, and
                            ' the flag records the swap.
                            If Right(s4, 1) = " " Then
                                chaine = s4.Remove(s4.Length - 1) & "a"
                                espaceSuprAFin = True
                            End If

                            Dim stringSize As System.Drawing.SizeF = graphic.MeasureString(chaine, printerFont)

                            Dim largeurTexte As Long = _PixelsToTwipsX(stringSize.Width)
                            ' Segments after the first on a line are pulled left by 4×size twips,
                            ' and by twice that if a space was swapped. For example, at 10 pt with
                            ' printerX = 460, the segment is drawn at 420.
                            If largeurTexte > printerFont.SizeInPoints * 4 And printerX > 0 Then
                                printerX -= printerFont.SizeInPoints * 4
                                If espaceSuprAFin = True Then
                                    printerX -= printerFont.SizeInPoints * 4
                                End If
                            End If

                            ' Twips are converted to pixels just before drawing, and the adjusted
                            ' left margin is added only to x.
                            graphic.DrawString(s4, printerFont, printerBrush, _TwipsToPixelsX(printerX) + margeGauche, _TwipsToPixelsY(printerY))

                            'si les 4 espaces ont été retirés je les remet pour la suite du texte
                            If largeurTexte > printerFont.SizeInPoints * 4 Then
                                ' The same reduction is taken off the measured width whether or
                                ' not printerX was moved. For example, at 10 pt a first segment
                                ' 500 twips wide drawn at 0 leaves printerX at 460.
                                largeurTexte -= printerFont.SizeInPoints * 4
                                If espaceSuprAFin = True Then
                                    largeurTexte -= printerFont.SizeInPoints * 4
                                End If
                            End If
                            ' Any error while measuring or drawing is swallowed, and the segment
                            ' then adds nothing to printerX.
                            printerX += largeurTexte
                        Catch ex As Exception
                        End Try

                        s4 = "" 'fin de boucle
                    Case 1 'début de la ligne (message ?) en cas ou premier enter séparateur de ligne

                        ' A leading CrLf draws nothing. It moves to the next recorded line bottom
                        ' and resets x to the left edge.
                        h2(0) += 1 'on force le passage à la ligne directement sous la première ligne de texte
                        printerX = 0
                        a = 0
                        s4 = Mid(s4, messur + 2) 'on supprime de la chaine le séparateur de ligne
                    Case Else 'par security on prend toujours 1 comme valeur de départ pour la ligne en cours (juste sous la première ligne d'écriture'

                        ' Draws the text before the CrLf at the current line, then moves to the
                        ' next line. The rest after the CrLf goes back through the loop.
                        printerY = h2(h2(0)) - printerFont.SizeInPoints * 20
                        If FlgOrdoDuplicata1page Then
                            printerY = printerY + iSauvePositionY
                        End If

                        Dim s5 As String
                        s5 = ""
                        If Right(s4, 1) = " " Then
                            s5 = s4.Remove(s4.Length - 1) & "a"
                        End If


                        ' s5 holds text only when s4 ends with a space. Otherwise an empty string
                        ' is measured, and the 4×size pull-back is not applied.
                        Dim stringSize As System.Drawing.SizeF = graphic.MeasureString(s5, printerFont)
                        Dim largeurTexte As Long = _PixelsToTwipsX(stringSize.Width)
                        If largeurTexte > printerFont.SizeInPoints * 4 And printerX > 0 Then
                            printerX -= printerFont.SizeInPoints * 4
                        End If
                        ' Only the part before the CrLf is drawn, which is the first messur − 1
                        ' characters.
                        graphic.DrawString(Left(s4, messur - 1), printerFont, printerBrush, _TwipsToPixelsX(printerX) + margeGauche, _TwipsToPixelsY(printerY))
                        h2(0) += 1 'on force le passage à la ligne directement sous la première ligne de texte
                        printerX = 0
                        a = 0
                        s4 = Mid(s4, messur + 2) 'on supprime de la chaine le séparateur de ligne
                End Select

            End While
        Next

    End Sub


    ''' <summary>
    ''' Lays out the page footer upward from memCurrentY. It writes the e-prescription consent text
    ''' beside a QR code, the prescription number below it, and then the fixed Ligne2 sentence. With
    ''' pourMesure set, only printerY is advanced and neither the QR code nor Ligne2 is drawn.
    ''' </summary>
    Public Sub bas_page_new(ByVal ev As PrintPageEventArgs, ByRef Imprimante As TypeImprimante, ByVal interligne As Integer, ByVal memCurrentY As Integer, ByVal pourMesure As Boolean, ByVal impressionpourDMP As Boolean)
        Dim p As Pen = New Pen(Color.Black)
        Dim Ligne1 As String
        Dim Ligne2 As String
        Dim police As Object = New Font(BasSysteme.Parametres.Imprimante.NamePolice, 8, FontStyle.Regular)
        Ligne1 = ""
        Ligne2 = "Membre d'une association agréée, le règlement des honoraires par chèque est accepté."
        ' Both callers give the bottom of the page in pixels; below it is reckoned in twips.
        memCurrentY = _PixelsToTwipsY(memCurrentY)
        ' These heights are in pixels and are converted to twips wherever they are subtracted from
        ' memCurrentY.
        Dim hauteur1 As Single = measurementGraphics.MeasureString(Ligne1, police).Height
        Dim hauteur2 As Single = measurementGraphics.MeasureString(Ligne2, police).Height

        'Récupération du paramétrage des options d'impression
        Dim optionsImpressionStandard As String = ""
        Try
            optionsImpressionStandard = ""
        Catch ex As Exception

        End Try

        Dim rprinter As New RtfPrinter
        rprinter.printerY = printerY

        ' bottom stays 0 unless an RTF option string is decoded, and it shifts Ligne2 and the
        ' consent block upward.
        Dim bottom As Integer = 0
        Dim impressionStandard As New clImpressionStandard
        impressionStandard.ev = ev

        If optionsImpressionStandard.Length > 0 Then
            If Mid(optionsImpressionStandard, 1, 6) = "{\rtf1" Then
                rprinter.initialiserImpressionRTF(impressionStandard, optionsImpressionStandard, Control.DefaultFont)
                ' Walks the RTF line bottoms from the cursor in h(0) to the second-last entry and
                ' keeps the last positive value as the block height.
                For i As Integer = rprinter.optionsImpressionRTFActuelles.h(0) To rprinter.optionsImpressionRTFActuelles.h.Length - 2
                    If rprinter.optionsImpressionRTFActuelles.h(i) > 0 Then
                        bottom = rprinter.optionsImpressionRTFActuelles.h(i)
                    End If
                Next
                bottom = _TwipsToPixelsY(bottom)
            End If
        End If
        Dim left As Integer = impressionStandard.getMarginBounds().Left
        ' This is the left margin in twips plus 10. It is the x for Ligne2 and, after subtracting
        ' ScaleLeft, for the prescription number.
        Dim x_courrier As Integer = _PixelsToTwipsX(left) + 10

        'bug dmp 28/07/2014 inscription EP
        'impression du message demandant son consentement à la consultation de l'EP
        If ePrescription.statutEPresc = ePrescription.statutEPrescType.PAS_EP Then
            ePrescription.logEPrescription("", "", "", "PR_HORS_EP")
        End If
        ' For a normal print while the request is still running, the e-prescription thread is
        ' given up to two seconds to finish. This wait is skipped when measuring or printing for
        ' DMP.
        If Not impressionpourDMP Then
            If ePrescription.statutEPresc = ePrescription.statutEPrescType.EN_COURS And Not pourMesure Then
                If Not IsNothing(ePrescription.ePrescThread) Then
                    ePrescription.ePrescThread.Join(2000)
                End If
            End If
        End If

        ' The consent block is laid out when the e-prescription is processed, or when only
        ' measuring, so the reserved height covers it in both cases.
        If ePrescription.statutEPresc = ePrescription.statutEPrescType.TRAITE Or pourMesure Then
            If ePrescription.statutEPresc = ePrescription.statutEPrescType.TRAITE Then
                Try
                    SqlInit()
                    SqlAjout("ePrescription", ePrescription.identifiantUniqueEPrescription, False)
                    ' Stores the unique e-prescription identifier in the docu_data row matching
                    ' identifiantBase. A failure here is ignored and printing goes on.
                    SqlUpdate(db_docu, "docu_data", "where num = " & ePrescription.identifiantBase, 0, False)
                Catch ex As Exception
                End Try
            End If


            Dim consentement As String
            ' The consent answer is built into the first sentence as OUI or NON.
            If BBasFrmOrdonnance.consentementConsultationEPrescription Then consentement = "OUI" Else consentement = "NON"
            Dim policeEP As Object = New Font("ARIAL", 9, FontStyle.Regular)

            Dim ligne1ePresc As String = "Le patient ou le ou les titulaire(s) de l’autorité parentale a (ont) accepté que je puisse consulter ce qui a été délivré ou exécuté sur la présente prescription : " & consentement & "."

            Dim ligne2ePresc As String = "Les données de la prescription sont transmises électroniquement à l’assurance maladie qui traite vos données dans le cadre de ses missions. Pour en savoir plus sur la gestion de vos données personnelles et pour exercer vos droits, reportez-vous à https://www.ameli.fr."

            Dim ligne3ePresc As String = ligne1ePresc & vbCrLf & vbCrLf & ligne2ePresc
            ' This width is computed but not used later in the routine.
            Dim largeurEP As Long = _PixelsToTwipsX(measurementGraphics.MeasureString(ligne3ePresc, policeEP).Width)
            'Impression consentement EP
            If pourMesure Then
                ' When measuring, the block starts just below the Ligne2 height plus half the RTF
                ' height. The final position is what the caller reads back.
                printerY = _PixelsToTwipsY(hauteur2) + _PixelsToTwipsY(bottom / 2)
            Else
                ' When printing, the block sits above Ligne2: two Ligne2 heights, half the RTF
                ' height and 110 pixels above the page bottom. With the two-line preference it is
                ' raised by two more text heights.
                printerY = memCurrentY - _PixelsToTwipsY(2 * hauteur2 + bottom / 2 + 110)
                If bpref(iPref_2Lignes) Then
                    printerY -= Printer.TextHeight("a") * 2
                End If
            End If

            'impression QR Code pour e-prescription
            Dim Awidth As Integer = 35
            ' The QR side in pixels is 35 divided by 0.264583333, which is about 132.28 and is
            ' stored as 132.
            Dim width As Integer = Awidth / 0.264583333
            ' The text starts 10 pixels to the right of the QR code, so the code and the text sit
            ' side by side.
            printerX = _PixelsToTwipsX(left + width + 10) - Imprimante.ScaleLeft
            Dim memfont As Font = printerFont
            printerFont = policeEP
            Dim tempPrinterY As Integer = printerY
            Dim tempLargeur As Integer = Imprimante.Largeur
            ' Largeur is narrowed by printerX during the call so wrapped text stays to the right
            ' of the QR code. The original width is restored right after.
            Imprimante.Largeur = Imprimante.Largeur - printerX
            BasChaine.ImprimeChaineNewPrinter(ev, ev.Graphics, ligne3ePresc, Imprimante, pourMesure, 0, 0, 0, False)
            Imprimante.Largeur = tempLargeur
            ' The QR code is centred vertically between the start of the text and the printerY
            ' left after printing it.
            Dim centerY As Integer = _TwipsToPixelsY((printerY + tempPrinterY) / 2)
            Dim top As Integer = centerY - width / 2

            If Not pourMesure Then
                ' Rearranges the birth date from positions day(0–1), month(3–4) and year(6–9) into
                ' year-month-day. For example, "05/03/1980" becomes "1980-03-05".
                Dim datePatient As String = tbPatient!date_nais.Value.Substring(6, 4) & "-" & tbPatient!date_nais.Value.Substring(3, 2) & "-" & tbPatient!date_nais.Value.Substring(0, 2)
                Dim tKEY As String = ePrescription.creerQrCodeEPrescription(ePrescription.identifiantUniqueEPrescription, patient.nom, patient.prenom, datePatient)
                ePrescription.RenderQrCode(QRCodeGenerator.ECCLevel.M, tKEY, 1, Nothing, left, top, Awidth, ev.Graphics)
            End If

            'impression du numéro de e-prescription
            printerX = x_courrier - Imprimante.ScaleLeft
            If pourMesure Then
                ' The number goes one QR height below the block start when measuring, or just
                ' under the drawn QR code when printing.
                printerY = tempPrinterY + _PixelsToTwipsY(width)
            Else
                printerY = _PixelsToTwipsY(top + width)
            End If
            BasChaine.ImprimeChaineNewPrinter(ev, ev.Graphics, "e-prescription N°" & ePrescription.identifiantUniqueEPrescription, Imprimante, pourMesure, 0, 0, 0, False)
            printerFont = memfont
        Else
            ' Any other status is marked as an error, and a running e-prescription thread is
            ' aborted.
            ePrescription.statutEPresc = ePrescription.statutEPrescType.ERREUR
            If Not IsNothing(ePrescription.ePrescThread) Then
                ePrescription.ePrescThread.Abort()
            End If
        End If

        If Not pourMesure Then
            ' Ligne2 goes one line height plus the RTF height above the page bottom. This uses the
            ' original memCurrentY, not the consent block's position.
            memCurrentY = memCurrentY - _PixelsToTwipsY(hauteur2 + bottom)
            ev.Graphics.DrawString(Ligne2, police, p.Brush, _TwipsToPixelsX(x_courrier), _TwipsToPixelsY(memCurrentY))
            If optionsImpressionStandard.Length > 0 Then
                If Mid(optionsImpressionStandard, 1, 6) = "{\rtf1" Then
                    rprinter.initialiserImpressionRTF(impressionStandard, optionsImpressionStandard, Control.DefaultFont)
                    ' Each RTF line bottom is shifted down by the new Ligne2 position plus its
                    ' height minus bottom, so the RTF block prints just under Ligne2.
                    For i As Integer = rprinter.optionsImpressionRTFActuelles.h(0) To rprinter.optionsImpressionRTFActuelles.h.Length - 1
                        rprinter.optionsImpressionRTFActuelles.h(i) += memCurrentY + _PixelsToTwipsY(hauteur2 - bottom)
                    Next
                    rprinter.imprRTF(impressionStandard, Control.DefaultFont, pourMesure)
                End If
            End If
        End If



    End Sub

    ''' <summary>
    ''' Writes "DUPLICATA" in 25 pt bold at the bottom right. The memCurrentY argument is replaced,
    ''' so the position comes only from the page height, interligne and the bottom margin.
    ''' </summary>
    Public Sub impri_dupli_new(ByRef graphic As Graphics, ByRef Imprimante As TypeImprimante, ByVal interligne As Integer, ByVal memCurrentY As Integer)
        'ecrire en bas à droite "DUPLICATA" sur le bon
        Dim dupli As String
        Dim Police_N As Object = New Font(BasSysteme.Parametres.Imprimante.NamePolice, 25, FontStyle.Bold)
        Dim p As Pen = New Pen(Color.Black)
        dupli = "DUPLICATA"
        ' Moves up from the page height by two interlignes and the bottom margin, then by one text
        ' height.
        memCurrentY = Imprimante.hauteur - _TwipsToPixelsY(interligne * 2) - Imprimante.MargeBas
        memCurrentY = memCurrentY - Printer.TextHeight(dupli)
        Dim twipsX As Double = _PixelsToTwipsX(graphic.MeasureString(dupli, Police_N).Width)
        Dim twipsY As Double = Printer.TextWidth(dupli)
        ' The stamp is right-aligned, so its right edge meets Largeur after shifting by ScaleLeft.
        printerX = Imprimante.Largeur - twipsX + Imprimante.ScaleLeft
        printerY = memCurrentY
        graphic.DrawString(dupli, Police_N, p.Brush, _TwipsToPixelsX(printerX), _TwipsToPixelsY(printerY))
    End Sub

    ''' <summary>
    ''' Prints the ini entries TexteBas1 and then TexteBas0 from the Ordonnance section, stacking
    ''' upward from memCurrentY. TexteBas0 therefore lands above TexteBas1, and an empty entry takes
    ''' no space.
    ''' </summary>
    Public Sub DeuxLignes_new(ByRef graphic As Graphics, ByRef Imprimante As TypeImprimante, ByVal interligne As Integer, ByVal memCurrentY As Integer)
        'impression de deux lignes en bas de page
        Dim ligne As String
        Dim Police_N As Object = New Font(BasSysteme.Parametres.Imprimante.NamePolice, 8, FontStyle.Regular)
        Dim p As Pen = New Pen(Color.Black)
        ' Works out to ScaleLeft − 16.5 twips. For example, with ScaleLeft 0 it gives −16.5.
        printerX = 283.5 + Imprimante.ScaleLeft - 300
        ligne = LecIniString("Ordonnance", "TexteBas1", Nothing, Nothing)
        If ligne <> "" Then
            ' Each printed line first raises memCurrentY by one interligne and its own height, so
            ' the next entry goes above it.
            memCurrentY = memCurrentY - _TwipsToPixelsY(interligne)
            memCurrentY = memCurrentY - Printer.TextHeight(ligne)
            printerY = memCurrentY
            graphic.DrawString(ligne, Police_N, p.Brush, _TwipsToPixelsX(printerX), _TwipsToPixelsY(printerY))
        End If
        printerX = 283.5 + Imprimante.ScaleLeft - 300
        ligne = LecIniString("Ordonnance", "TexteBas0", Nothing, Nothing)
        If ligne <> "" Then
            memCurrentY = memCurrentY - _TwipsToPixelsY(interligne)
            memCurrentY = memCurrentY - Printer.TextHeight(ligne)
            printerY = memCurrentY
            graphic.DrawString(ligne, Police_N, p.Brush, _TwipsToPixelsX(printerX), _TwipsToPixelsY(printerY))
        End If
    End Sub

    ''' <summary>
    ''' Prints the renewal notice in 14 pt of the current family at the current printerY. Values 1
    ''' to 5 give the count and 6 gives the "not to be renewed" text. Zero and any other value print
    ''' nothing.
    ''' </summary>
    Public Sub impri_renou_new(ByRef ev As System.Drawing.Printing.PrintPageEventArgs, ByRef graphic As System.Drawing.Graphics, ByRef Imprimante As TypeImprimante, ByVal nbRenouvellement As Short)
        printerFont = New Font(printerFont.FontFamily, 14, FontStyle.Regular)
        Printer.ForeColor = 0
        ' The duplicate offset is added before printing, matching imprATX45.
        If FlgOrdoDuplicata1page Then
            printerY = printerY + iSauvePositionY
        End If
        ' Str puts a leading space before positive numbers, so 3 gives "renouveler  3 fois" with
        ' two spaces.
        Select Case nbRenouvellement
            Case 0


            Case 1 To 5
                ImprimeChaineNewPrinter(ev, graphic, "Ordonnance à renouveler " & Str(nbRenouvellement) & " fois", Imprimante, False, 20, 10, -1, False)

            Case 6
                ImprimeChaineNewPrinter(ev, graphic, "Ordonnance à ne pas renouveler", Imprimante, False, 20, 10, -1, False)

        End Select
    End Sub


End Module
