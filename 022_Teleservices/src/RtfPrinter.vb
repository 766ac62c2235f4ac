' Parses RTF text by hand and draws it through a clImpression graphic object in two passes, a
' measuring pass and a drawing pass. initialiserImpressionRTF cleans the text with nettoyerRTF,
' reads fonts, colours, margins and the body with getInfosRtf, decodes \'hh escapes and applies
' the header control words. It then runs imprRTF with pourMesure True to fill
' optionsImpressionRTFActuelles.h (line ordinates) and longueurPr (run widths), restores the body
' and resets the styles so a later imprRTF call with pourMesure False can draw using those arrays.
' imprRTF walks the body token by token, keeps a style stack on braces, hands control words to
' getFontModification and text to PrintTextMultiLignes, which wraps and calls imprimerTexte.
' Positions are kept in twips and converted to pixels when drawing, and Option Compare Text makes
' the = and Select Case comparisons of control words case-insensitive.
Option Compare Text

Imports DMPLibrary.ImprimanteUtil
Imports DMPLibrary
Imports Teleservices.fonctionsCommunes
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Text

Public Class RtfPrinter
    ''' <summary>
    ''' Shared working list used only by supprimerBalisesRedondantesLoc, which clears it at the
    ''' start of each call and at each \par; being Shared, its content is common to all instances.
    ''' </summary>
    Public Shared listeBalises As New List(Of String)

#Region "Structures"

    ''' <summary>
    ''' Vertical placement of text inside a table cell, set by \clvertalt, \clvertalc, \clvertalb
    ''' and \cltxtbrl; only VerticalRight is assigned in this class, and the two vertical values
    ''' switch drawing to vertical text and stop indents and wrapping from applying.
    ''' </summary>
    Private Enum TextAlign
        Top
        Center
        Bottom
        VerticalLeft
        VerticalRight
    End Enum
    ''' <summary>
    ''' Horizontal placement of a table, set by \tposxl, \posxr and \tposxr; the actual shift is
    ''' applied directly to printerX and posXTableau when those words are read.
    ''' </summary>
    Private Enum HorizontalAlignement
        Left
        Center
        Right
    End Enum

#Region "Options d'impression RTF"
    ''' <summary>
    ''' All per-document state shared by the measuring and drawing passes; because
    ''' optionsImpressionRTF is a Structure, changes must go through this field, since assigning it
    ''' to a local variable copies the value members.
    ''' </summary>
    Public optionsImpressionRTFActuelles As optionsImpressionRTF

    ''' <summary>
    ''' One layer of the character style stack; it is a class, so listeStyllRTF holds references and
    ''' cloneStyle is needed to give each '{' its own layer. taillePolice holds the \fs value in
    ''' half-points, and tailleCaracterePolice a width in twips computed in imprRTF from measuring
    ''' "a" and "aa".
    ''' </summary>
    Public Class styleRTF
        Public indexFontActuelle As Integer
        Public nomPolice As String
        Public tailleCaracterePolice As Single
        Public taillePolice As Single
        Public fontFamily As Integer
        Public fontWidth As Integer
        Public fontUnder As Boolean
        Public fontItalic As Boolean
        Public fontBold As Boolean
        Public fontStrike As Boolean
        Public fontShadow As Boolean
        Public fontStl As FontStyle
        Public fontColor As Color = Color.Black
        Public fontColorTmp As Boolean = True
        ''' <summary>
        ''' cloneStyle does not copy superScript and lowerScript, so a layer opened by '{' always
        ''' starts with both False.
        ''' </summary>
        Public superScript As Boolean = False
        Public lowerScript As Boolean = False
    End Class

    ''' <summary>
    ''' Paragraph settings, not stacked by braces; \pard resets them. modifierPositionX is a pending
    ''' indent in twips that imprRTF adds to printerX before the next text run and then sets back to
    ''' zero.
    ''' </summary>
    Public Class charactersSettings
        Public afficheImage As Boolean = False
        Public justifyFont As Boolean
        Public centerFont As Boolean
        Public modifierPositionX As Long
        Public modifierPositionX_Fi As Long 'première ligne d'un paragraphe
        Public modifierPositionX_Li As Long 'lignes suivantes d'un paragraphe
        Public modifierPositionX_Ri As Long
    End Class
    ''' <summary>
    ''' Working state of one document; h and longueurPr use index 0 as a counter and the following
    ''' slots as data, and inc_h and inc_longueur append to them during measurement.
    ''' </summary>
    Public Structure optionsImpressionRTF

        Dim texteEntete As String
        ''' <summary>
        ''' h(0) is the number of measured lines while measuring, and during drawing the index of
        ''' the line whose ordinate is being used.
        ''' </summary>
        Dim h() As Integer 'contient le y de toutes les lignes
        Dim indexHFooter As Integer
        Dim longueurPr() As Integer 'contient le x de la fin du dernier caractère
        Dim styllRTF As styleRTF
        ''' <summary>
        ''' Stack of style layers: imprRTF adds a clone on each '{' and removes the last one on each
        ''' '}', and styllRTF always points to the top.
        ''' </summary>
        Dim listeStyllRTF As List(Of styleRTF) 'pour stocker le style actif
        Dim charSettings As charactersSettings
        ''' <summary>
        ''' Font number to font name, filled from the \fonttbl entries read by getInfosRtf.
        ''' </summary>
        Dim listePolicesRtf As Generic.Dictionary(Of Integer, String)
        ''' <summary>
        ''' Ordinate in twips where the current page began; it is subtracted from printerY when
        ''' drawing so each new page starts at the top.
        ''' </summary>
        Dim decalagePageY As Single
        Dim defaultFont As Integer
    End Structure
    ''' <summary>
    ''' Result of getInfosRtf: polices maps font numbers to names, policesTotal to the raw entry
    ''' text, posFinEntete is the index where the body starts, posFinPolices the index just past the
    ''' font table, and marges holds \margl, \margt, \margr and \margb in X, Y, Width and Height, or
    ''' -1 where absent.
    ''' </summary>
    Public Structure structureRtf
        Dim polices As Generic.Dictionary(Of Integer, String)
        Dim policesTotal As Generic.Dictionary(Of Integer, String)

        Dim posFinEntete As Integer
        Dim posFinPolices As Integer

        Dim texteEnteteRTF As String
        Dim texteRtf As String
        Dim defaultFont As Integer
        Dim marges As RectangleF
    End Structure

    ''' <summary>
    ''' Set when a page break ends imprRTF so the next call does not run getFontModification on the
    ''' head of the carried-over text, which starts with plain text rather than a control word.
    ''' </summary>
    Private ignoreFontModification As Boolean = False
#End Region
    ''' <summary>
    ''' Table state for one nesting level, one entry per level in tabInfosList.
    ''' taillesColonnesTableau holds cumulative right edges of the cells in twips, so a cell spans
    ''' from entry col-1 to entry col; yRowTableau is the top of the current row and
    ''' maxHeightRowTableau the tallest cell seen in it.
    ''' </summary>
    Private Class infosTableau
        Public indexImbricationTableau As Short = 1
        Public maxHeightRowTableau As Integer = 0
        Public taillesColonnesTableau() As Integer
        Public alignementHorizontalTableau As HorizontalAlignement = HorizontalAlignement.Left
        Public alignementVerticalTableau As TextAlign = TextAlign.Top
        Public ligneActuelleTableau As Integer = 0
        Public colonneActuelleTableau As Integer = 0
        Public colonneActuelleTableauPosX As Integer = 0
        Public posXTableau As Integer = 0
        Public posYTableau As Integer = 0
        Public margeGaucheTableau As Integer = 0
        Public margeDroiteTableau As Integer = 0
        Public hauteurLigneTableau As Integer = 0
        Public xCellTableau As Integer = 0
        Public yRowTableau As Integer = 0
        Public tableauAligneSurTexte As Boolean = True
        Public termineImbrication As Boolean = False
    End Class

    Private alignementTexte As TextAlign = TextAlign.Top
    ''' <summary>
    ''' Pen position saved when a table starts, used by \row to send the pen back when the table is
    ''' not aligned on the text.
    ''' </summary>
    Private savePrinterXAvantTableau As Integer = 0
    Private savePrinterYAvantTableau As Integer = 0
    ''' <summary>
    ''' Colour table from \colortbl; entry k holds the colour of \cf(k+1), because the empty default
    ''' entry before the first ';' is skipped when it is built.
    ''' </summary>
    Private tabCouleurs() As Color
    ''' <summary>
    ''' True between the start of a table and the \row that ends it; it changes how line breaks,
    ''' wrapping and drawing place the pen.
    ''' </summary>
    Private estTableau As Boolean = False
    Private beginTableau As Boolean = False
    Private estFooter As Boolean = False
    ''' <summary>
    ''' True only while imprRTF is running recursively on a footer group, so text placement does not
    ''' take its y from h.
    ''' </summary>
    Private estSubFooter As Boolean = False
    ''' <summary>
    ''' Height of the footer in twips, learned in the measuring pass and used in the drawing pass to
    ''' place the footer above the bottom margin.
    ''' </summary>
    Private hauteurFooter As Integer = 0
    ''' <summary>
    ''' Pen position in twips; x is relative to the left bound of the graphic and y to the top of
    ''' the whole document, with decalagePageY taken off at draw time.
    ''' </summary>
    Public printerX As Integer
    Public printerY As Integer
    ''' <summary>
    ''' Height of lines wrapped inside the current cell during measurement, added when the cell's
    ''' height is computed at \cell and reset there.
    ''' </summary>
    Public ajouteHauteurPourMesureTableau As Integer = 0
    ''' <summary>
    ''' baseHauteurFont is the pixel height of the font at the start of the line and
    ''' decalageHauteurFont the pixel shift that keeps a smaller or larger font centred on it.
    ''' </summary>
    Private baseHauteurFont As Integer
    Private decalageHauteurFont As Integer
    Private niveauImbricationTableau As Integer = 0
    ''' <summary>
    ''' Index in tabInfosList of the table level being processed.
    ''' </summary>
    Private indexTableau As Short = 0
    Private tabInfosList As New List(Of infosTableau)

    ''' <summary>
    ''' True until the first drawing call after a measurement, which then rebuilds tabInfosList from
    ''' a single fresh entry so drawing does not reuse measured table state.
    ''' </summary>
    Private EtaitEnModeMesure As Boolean = True
#End Region

#Region "initRTF"

    ''' <summary>
    ''' Reads the header of a complete RTF string: default font, font table, colour table, margins
    ''' and the bounds of the body; tabCouleurs is replaced by the colour table read here.
    ''' </summary>
    Public Shared Function getInfosRtf(ByVal tmpstr As String, ByRef tabCouleurs() As Color) As structureRtf
        Const STR_FONTTBL As String = "{\fonttbl"
        Dim retour As structureRtf
        Dim posFin As Integer
        Dim i As Integer

        retour = Nothing
        retour.defaultFont = -1

        Dim tabPolices As Generic.Dictionary(Of Integer, String) = New Generic.Dictionary(Of Integer, String)
        Dim tabPolicesTotal As Generic.Dictionary(Of Integer, String) = New Generic.Dictionary(Of Integer, String)

        'Récupération du numéro de la police par défaut
        Dim defaultFont = tmpstr.IndexOf("\deff")

        If defaultFont > 0 Then
            Dim defaultfontStr As String = tmpstr.Substring(defaultFont + 5)
            retour.defaultFont = lireNombre(defaultfontStr)
        End If

        ' Récupération de la liste des polices
        i = tmpstr.IndexOf(STR_FONTTBL)
        posFin = i

        ' Each pass looks for the next "{\" from i; j lands on the backslash and type holds the 10
        ' characters after "\f", so a group such as "{\fonttbl" itself, whose next character is
        ' 'o', just moves i forward by one.
        While i < tmpstr.Length
            Dim j As Integer = tmpstr.IndexOf("{\", i) + 1
            Dim type As String = tmpstr.Substring(j + 2, 10)

            If Not IsNumeric(type(0)) Then
                i += 1
                Continue While
            End If
            ' For "{\f0\fswiss Arial;}" type starts with "0\fswiss A" and the font number read is
            ' 0.
            Dim num_police As Integer = lireNombre(type)
            Dim pos_deb_nom As Integer = j
            ' j moves to the first space, which ends the family control words that come before the
            ' name.
            While tmpstr(j) <> " "
                j += 1
            End While
            If i >= tmpstr.Length Then
                Exit While
            End If

            ' ";}" marks the end of an entry; lireBalise returns the entry from its backslash to
            ' its closing brace, so posFin becomes the index of the ';' just before that brace.
            Dim i_fin_nom_police As Integer = tmpstr.IndexOf(";}", j)
            If i_fin_nom_police >= 0 Then
                posFin = i_fin_nom_police

                Dim posfin_entete_rtf As Integer = pos_deb_nom
                Dim entete_rtf As String = lireBalise(tmpstr, posfin_entete_rtf)
                posFin = pos_deb_nom + entete_rtf.Length - 2

                'Pour déterminer la position de la fin du nom de la police, il est nécessaire de passer par dessus les sous-balises du nom de la police.
                'Pour détecter les sous-balises uns utlise le principe de nesting
                Dim next_bal As Integer = entete_rtf.IndexOf("{")
                ' When the entry holds nested groups, j is moved onto the closing brace of the
                ' nested group so the name is read after it.
                If next_bal >= 0 Then j = pos_deb_nom
                While next_bal >= 0

                    Dim pos_fin_bal As Integer = next_bal
                    Dim stl As String = lireBalise(entete_rtf, pos_fin_bal)
                    j += pos_fin_bal
                    next_bal = entete_rtf.IndexOf("{", pos_fin_bal)
                End While
            End If

            ' The name is taken between j+1 and the ';'; if control words remain in it, only the
            ' part after the last backslash is kept and its leading letters and digits are
            ' dropped, so "\fcharset0 Arial" gives "Arial".
            If i_fin_nom_police >= 0 And posFin - (j + 1) > 0 Then
                Dim str_police As String = tmpstr.Substring(j + 1, posFin - (j + 1))
                If str_police.Contains("\") Then
                    Dim posSlash As Short = str_police.LastIndexOf("\")
                    str_police = str_police.Substring(posSlash + 1)
                    lireChaine(str_police)
                    lireNombre(str_police)
                    str_police = str_police.Trim()
                End If
                ' Dictionary.Add throws on a font number already present, so a table that lists
                ' the same number twice stops the parsing.
                tabPolices.Add(num_police, Trim(str_police))
                tabPolicesTotal.Add(num_police, tmpstr.Substring(pos_deb_nom, posFin - pos_deb_nom))
            End If
            ' i steps over ";}" and then to the next brace; a '}' there closes the font table and
            ' ends the loop.
            i = posFin + 2

            ' Passage au nom suivant
            While tmpstr(i) <> "}" And tmpstr(i) <> "{"
                i += 1
            End While
            If tmpstr(i) = "}" Then
                Exit While
            End If
        End While

        'Récupération des couleurs
        ReDim tabCouleurs(1)
        tabCouleurs(0) = Color.FromArgb(0, 0, 0)
        Dim chaineRechercheCouleur As String = "{\colortbl"
        Dim iCouleur As Integer = tmpstr.IndexOf(chaineRechercheCouleur)
        Dim posPremierPointVirgule As Integer
        Dim lgChaineRechercheCouleur As Integer
        If iCouleur > 0 Then
            posPremierPointVirgule = tmpstr.IndexOf(";", iCouleur)
            ' Length from "{\colortbl" through its first ';', so the empty default entry is cut
            ' off before splitting.
            lgChaineRechercheCouleur = posPremierPointVirgule - iCouleur + 1
            Dim chaineCouleurs As String = lireBalise(tmpstr, iCouleur)
            Dim chaineCouleursSansEntete As String = chaineCouleurs.Substring(lgChaineRechercheCouleur)
            ' For "{\colortbl;\red255\green0\blue0;\red0\green0\blue255;}" the split gives three
            ' pieces, the last being "}", so \cf1 maps to red, \cf2 to blue and the extra slots
            ' stay black or empty.
            Dim arrCouleurs() As String = chaineCouleursSansEntete.Split(";"c)
            ReDim tabCouleurs(arrCouleurs.Length)
            For iBalise As Integer = 0 To arrCouleurs.Length - 1
                Dim red As Integer = 0
                Dim green As Integer = 0
                Dim blue As Integer = 0

                ' Each component is read after its keyword and stays 0 when the keyword is absent
                ' from the piece.
                Dim i_couleur As Integer = arrCouleurs(iBalise).IndexOf("\red")
                If i_couleur >= 0 Then
                    Dim str_red As String = arrCouleurs(iBalise).Substring(i_couleur + 4)
                    red = fonctionsCommunes.zerosivideInt(lireNombre(str_red))
                End If

                i_couleur = arrCouleurs(iBalise).IndexOf("\green")
                If i_couleur >= 0 Then
                    Dim str_green As String = arrCouleurs(iBalise).Substring(i_couleur + 6)
                    green = fonctionsCommunes.zerosivideInt(lireNombre(str_green))
                End If

                i_couleur = arrCouleurs(iBalise).IndexOf("\blue")
                If i_couleur >= 0 Then
                    Dim str_blue As String = arrCouleurs(iBalise).Substring(i_couleur + 5)
                    blue = fonctionsCommunes.zerosivideInt(lireNombre(str_blue))
                End If

                tabCouleurs(iBalise) = Color.FromArgb(red, green, blue)
            Next
        End If

        'Récupération des filtres
        Dim balise_stylesheet As String = "\stylesheet" ' Si plusieurs feuilles RTF dans le même fichier RTF (voir stylejournee.rtf)
        ' When a stylesheet is present, posFin is moved to its start so the margin and body
        ' searches begin after it.
        Dim index_balise_stylesheet As Integer = tmpstr.IndexOf(balise_stylesheet)
        If index_balise_stylesheet > 0 Then
            Dim str As String = lireBalise(tmpstr, index_balise_stylesheet)
            If index_balise_stylesheet > posFin Then posFin = index_balise_stylesheet
        End If

        'Lecture des marges du texte (doc originel / reçu par email)
        retour.marges = New RectangleF(-1, -1, -1, -1)
        'Gauche
        i = tmpstr.IndexOf("\margl", posFin)
        If i >= 0 Then
            Dim strMargeL As String = tmpstr.Substring(i + 6, 10)
            retour.marges.X = lireNombre(strMargeL)
        End If
        'Droite
        i = tmpstr.IndexOf("\margr", posFin)
        If i >= 0 Then
            Dim strMargeR As String = tmpstr.Substring(i + 6, 10)
            retour.marges.Width = lireNombre(strMargeR)
        End If
        'Haut
        i = tmpstr.IndexOf("\margt", posFin)
        If i >= 0 Then
            Dim strMargeT As String = tmpstr.Substring(i + 6, 10)
            retour.marges.Y = lireNombre(strMargeT)
        End If
        'Bas
        i = tmpstr.IndexOf("\margb", posFin)
        If i >= 0 Then
            Dim strMargeB As String = tmpstr.Substring(i + 6, 10)
            retour.marges.Height = lireNombre(strMargeB)
        End If

        Dim pos_deb_corps As Integer = tmpstr.IndexOf("\lang", posFin)
        Dim pos_deb_corps2 As Integer = tmpstr.IndexOf("\viewkind", posFin)
        If pos_deb_corps2 <> -1 Then pos_deb_corps = pos_deb_corps2
        ' Without either (Mono's RichTextBox writes neither), the body follows the font table.
        If pos_deb_corps = -1 Then pos_deb_corps = posFin
        pos_deb_corps = tmpstr.IndexOf("\", pos_deb_corps + 1)

        retour.posFinEntete = pos_deb_corps
        ' posFin is the ';' ending the font table, so +2 points just past its closing brace.
        retour.posFinPolices = posFin + 2
        retour.polices = tabPolices
        retour.policesTotal = tabPolicesTotal

        'Corps du texte et fin du texte
        Dim pos_fin_corps As Integer = tmpstr.LastIndexOf("}")
        retour.texteRtf = tmpstr.Substring(pos_deb_corps, pos_fin_corps - pos_deb_corps)
        retour.texteEnteteRTF = tmpstr.Substring(0, pos_deb_corps)

        Return retour
    End Function

#End Region

    ''' <summary>
    ''' Returns the leading run of letters and digits, so "f2\b" gives "f2"; unlike lireChaine and
    ''' lireNombre it leaves str unchanged.
    ''' </summary>
    Public Shared Function lireChaineBalise(ByRef str As String) As String
        Dim retour As String = ""
        For i As Integer = 0 To str.Length - 1
            If Char.IsLetter(str.Chars(i)) Or Char.IsDigit(str.Chars(i)) Then
                retour += str.Chars(i)
            Else
                Exit For
            End If
        Next
        Return retour

    End Function
    ''' <summary>
    ''' Returns and removes the leading letters of str, so "fs24 x" gives "fs" and leaves "24 x";
    ''' Char.IsLetter also accepts accented letters.
    ''' </summary>
    Public Shared Function lireChaine(ByRef str As String) As String
        Dim retour As String = ""

        For i As Integer = 0 To str.Length - 1
            If Char.IsLetter(str.Chars(i)) Then
                retour += str.Chars(i)
            Else
                Exit For
            End If
        Next
        str = str.Substring(retour.Length)
        Return retour

    End Function
    ''' <summary>
    ''' Returns and removes the leading digits of str, with a '-' allowed only as the first
    ''' character, so "-360\li" gives "-360"; the result is empty when str does not start with a
    ''' number, and callers convert the string themselves.
    ''' </summary>
    Public Shared Function lireNombre(ByRef str As String) As String
        Dim retour As String = ""

        For i As Integer = 0 To str.Length - 1
            If Char.IsDigit(str.Chars(i)) Or (i = 0 And str.Chars(i) = "-") Then
                retour += str.Chars(i)
            Else
                Exit For
            End If
        Next
        str = str.Substring(retour.Length)
        Return retour

    End Function
    ''' <summary>
    ''' True for a digit or a minus sign, used to decide whether a control word carries a parameter.
    ''' </summary>
    Public Function estNombre(ByVal car As Char) As Boolean
        Return IsNumeric(car) Or car = "-"
    End Function

    ''' <summary>
    ''' Words listed here are ignored by getFontModification apart from reading a number after them.
    ''' </summary>
    Public Function estTrashyInstructionAvecChaine(ByVal instruction As String) As Boolean

        Select Case instruction
            Case "bkmkstart", "bkmkend"
                Return True
            Case Else
                Return False
        End Select

    End Function
    ''' <summary>
    ''' Control words whose numeric parameter has no effect on the layout; getFontModification reads
    ''' their number and drops it so it is not printed as text.
    ''' </summary>
    Public Function estTrashyInstructionAvecNombre(ByVal instruction As String) As Boolean

        Select Case instruction
            Case "s", "sectunlocked", "trwWidth", "fet", "trleft", "linex", "liney", "posx", "posy", "dxfrtext", "dfrmtxtx", "dfrmtxty", "clwWidth", "clftsWidth", "uc", "lin", "rin", "trautofit", "trpaddfl", "trpaddfr", "hyphpar", "pararsid", "arsid", "brdrw", "alang", "lang", "langfe", "langfenp", "langnp",
                 "pnseclvl", "pnstart", "pnindent", "viewscale", "kerning", "headery", "footery", "colsx", "sectlinegrid", "sa", "sb", "sl", "slmult", "tx", "cs", "stshfdbch", "adeff", "rsid", "af", "insrsid", "rsidroot", "yr", "afs", "fcs", "cgrid", "outlinelevel", "irow", "irowband", "ts", "tblind", "tblindtype", "charrsid", "yts", "tblrsid", "trpaddfb", "trpaddft", "tabsnoovrlp"
                Return True
            Case "ilfomacatclnup"
                Return True
            Case Else
                Return False
        End Select

    End Function
    ''' <summary>
    ''' Converts totalWidth from pixels to twips and moves left by the last cumulative column edge,
    ''' so the table's right side meets totalWidth; with totalWidth worth 9000 twips and a last edge
    ''' of 3000, printerX becomes 6000.
    ''' </summary>
    Private Sub alignRightTableau(ByVal totalWidth As Single)
        printerX = _PixelsToTwipsX(totalWidth)
        'Décaler dernière colonne
        If Me.tabInfosList(indexTableau).taillesColonnesTableau Is Nothing Then Exit Sub
        If Me.tabInfosList(indexTableau).taillesColonnesTableau.Length > 0 Then
            'On assume que le moins dans la position du texte revient à la dernière colonne
            printerX -= Me.tabInfosList(indexTableau).taillesColonnesTableau(Me.tabInfosList(indexTableau).taillesColonnesTableau.Length - 1)
        End If
    End Sub

    ''' <summary>
    ''' Walks the control words at the start of the text after posDebut, with every '}' removed,
    ''' dropping each word and its number and appending letters read by lireChaine when a word is
    ''' followed by a space and not by another backslash; posFin is not changed.
    ''' </summary>
    Public Shared Function lireChaineSansFormat(ByRef tmpstr As String, ByVal posDebut As Integer, ByRef posFin As Integer) As String

        Dim s3 As String = ""
        ' lecture de la variable jusqu'a rencontrer un séparateur
        Dim s As String = tmpstr.Substring(posDebut)
        s = s.Replace("}", "")
        s = s.Replace("}", "")

        While s(0) = "\"
            s = s.Substring(1)
            Dim str2 As String = lireChaine(s)

            str2 = lireNombre(s)
            If s.Chars(0) = " " Then
                If s.Chars(1) <> "\" Then
                    s3 += lireChaine(s)
                End If
            End If
        End While
        Return s3
    End Function

    ''' <summary>
    ''' Starting a table from ordinary text stores the current printerY as the row top and saves it;
    ''' when a table is already open, the new level's row top is copied from its parent level, or 0
    ''' at level index 0.
    ''' </summary>
    Private Sub initialiserTableau()
        If Not estTableau Then
            tabInfosList(indexTableau).maxHeightRowTableau = 0
            tabInfosList(indexTableau).yRowTableau = printerY
            savePrinterYAvantTableau = printerY
        Else
            If indexTableau > 0 Then
                tabInfosList(indexTableau).yRowTableau = tabInfosList(indexTableau - 1).yRowTableau
            Else
                tabInfosList(indexTableau).yRowTableau = 0
            End If

        End If

        estTableau = True
        tabInfosList(indexTableau).tableauAligneSurTexte = True
        tabInfosList(indexTableau).colonneActuelleTableau = 0
        tabInfosList(indexTableau).colonneActuelleTableauPosX = 0

        ' The column edge array starts with two slots and a first edge of 0, which \cell and
        ' \cellx then extend.
        tabInfosList(indexTableau).taillesColonnesTableau = New Integer(1) {}
        tabInfosList(indexTableau).taillesColonnesTableau(0) = 0
        tabInfosList(indexTableau).ligneActuelleTableau = 0
        tabInfosList(indexTableau).hauteurLigneTableau = 0
        tabInfosList(indexTableau).posXTableau = printerX
        tabInfosList(indexTableau).xCellTableau = tabInfosList(indexTableau).posXTableau
        tabInfosList(indexTableau).posYTableau = 0
        tabInfosList(indexTableau).alignementVerticalTableau = TextAlign.Top
        tabInfosList(indexTableau).alignementHorizontalTableau = HorizontalAlignement.Left
        alignementTexte = TextAlign.Top
        savePrinterXAvantTableau = printerX
        beginTableau = False

        ajouteHauteurPourMesureTableau = 0
    End Sub

    ''' <summary>
    ''' Appends one cumulative cell edge per "\cellx" found at an index above 0, adding the column
    ''' number times both cell gaps; with \trgaph108 and "\cellx3000\cellx6000" the edges are 3216
    ''' and 6432.
    ''' </summary>
    Private Sub lireTailleColonnesTableau(ByRef tmpstr As String)

        Dim bc As Integer = tmpstr.IndexOf("\cellx")
        While bc > 0

            tabInfosList(indexTableau).colonneActuelleTableauPosX += 1
            ReDim Preserve tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableauPosX - 1)
            ' Substring(bc + 6, 10) needs at least 10 characters after the keyword, otherwise it
            ' throws.
            Dim str As String = tmpstr.Substring(bc + 6, 10)
            tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableauPosX - 1) = fonctionsCommunes.zerosivideInt(lireNombre(str)) + (tabInfosList(indexTableau).colonneActuelleTableauPosX * (tabInfosList(indexTableau).margeGaucheTableau + tabInfosList(indexTableau).margeDroiteTableau))

            bc = tmpstr.IndexOf("\cellx", bc + 1)

        End While

    End Sub
    ''' <summary>
    ''' Applies the control word at the head of tmpstr, whose backslash the caller has already
    ''' removed, to the style, the paragraph settings, the table state or the pen, and consumes its
    ''' parameter so tmpstr is left at what follows. max and decalageY are the caller's line-height
    ''' accumulators, changed only by \row and read by \cell.
    ''' </summary>
    Private Sub getFontModification(ByRef tmpstr As String, ByRef styllRTF As styleRTF, ByRef charSettings As charactersSettings, ByRef graphic As clImpression, ByRef max As Integer, ByRef decalageY As Integer)

        Dim balise As String = lireChaine(tmpstr)

        If balise = "fs" Then

            ' \fs is in half-points; imprRTF divides it by 2 when it builds the Font, so \fs24
            ' gives 12 points.
            styllRTF.taillePolice = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
        ElseIf balise = "footer" Or balise = "footerr" Then
            estFooter = True

        ElseIf balise = "cf" Then 'couleur de police
            Dim num As Integer = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
            ' \cf0 and numbers past the table leave the colour unchanged; \cf1 reads slot 0
            ' because the default entry was skipped when the table was built.
            If num < tabCouleurs.Length And num > 0 Then
                styllRTF.fontColor = tabCouleurs(num - 1)
                styllRTF.fontColorTmp = True
            End If
        ElseIf balise = "trrh" Then

            tabInfosList(indexTableau).hauteurLigneTableau = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
        ElseIf balise = "itap" Then

            ' \itap gives the nesting level of the paragraph; the loop below follows the next
            ' \itap markers of the same level and their \nestcell.
            Dim niv As Integer = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
            Dim iNestCellBlocTableInfos As Integer = tmpstr.IndexOf("{\*\nesttableprops")
            Dim iNestCellDebut As Integer = tmpstr.IndexOf("\nestcell")
            Dim iNestCell As Integer = -1
            Dim iNestRowDebut As Integer = iNestCellDebut

            Dim iNestRowId As Integer = -1
            Dim iNestRow As Integer = -1
            While True

                iNestRowDebut = tmpstr.IndexOf("\itap", iNestRowDebut + 1)

                If iNestRowDebut = -1 Then Exit While

                Dim iNestRowIdStr As String = tmpstr.Substring(iNestRowDebut + 5, 10)
                iNestRowId = lireNombre(iNestRowIdStr)
                If iNestRowId <> niv Then
                    Exit While
                End If

                iNestCell = tmpstr.IndexOf("\nestcell", iNestRowDebut)
                iNestRowDebut = iNestCell

                If iNestCell = -1 Then
                    iNestRowDebut = -1
                    Exit While
                End If
            End While

            ' Looks for an existing level entry with this nesting number; if none exists, entry
            ' indexTableau is reused when no table is open, otherwise a new entry is appended and
            ' made current, and in both cases the table is initialised.
            Dim indexTableauTarget As Short = -1
            For iIndexTableau As Short = 0 To tabInfosList.Count - 1
                If tabInfosList(iIndexTableau).indexImbricationTableau = niv Then
                    indexTableauTarget = iIndexTableau
                    Exit For
                End If
            Next

            If indexTableauTarget < 0 Then
                If niveauImbricationTableau = 0 Then
                    tabInfosList(indexTableau).indexImbricationTableau = niv
                Else
                    Dim nouvelInfosTableau As New infosTableau
                    nouvelInfosTableau.indexImbricationTableau = niv
                    tabInfosList.Add(nouvelInfosTableau)
                    indexTableau = tabInfosList.Count - 1
                End If
                niveauImbricationTableau += 1
                initialiserTableau()
            Else
                indexTableau = indexTableauTarget
            End If

            ' When a "{\*\nesttableprops" group comes before the first \nestcell, its \cellx
            ' widths are read, the group is replaced by \nestend so the level is marked finished
            ' when that point is reached, and each word inside it is applied.
            If iNestCellBlocTableInfos >= 0 And (iNestCellBlocTableInfos < iNestCellDebut Or iNestCellDebut = -1) Then

                Dim bloc_te As Integer = iNestCellBlocTableInfos
                Dim strTailleColonnes As String = lireBalise(tmpstr, bloc_te)
                lireTailleColonnesTableau(strTailleColonnes)
                tmpstr = tmpstr.Remove(iNestCellBlocTableInfos, strTailleColonnes.Length)
                tmpstr = tmpstr.Insert(iNestCellBlocTableInfos, "\nestend")

                Dim arrstrTailleColonnes As String() = strTailleColonnes.Split("\"c)
                ' Splitting "{\*\nesttableprops\trowd..." on '\' gives "{", "*" and
                ' "nesttableprops" first, so index 3 is the first real property word.
                For ibs = 3 To arrstrTailleColonnes.Count - 1
                    If Trim(arrstrTailleColonnes(ibs)).Length > 0 Then getFontModification(arrstrTailleColonnes(ibs), styllRTF, charSettings, graphic, max, decalageY)
                Next
            End If

        ElseIf balise = "nestend" Then
            ' Marks the current level finished; the next \trowd then closes it.
            tabInfosList(indexTableau).termineImbrication = True
        ElseIf balise = "trowd" Then

            ' At the top level \trowd starts a new table on entry 0; inside a finished nested
            ' level it closes that level and returns the pen to the parent cell's left edge plus
            ' its gap, at the parent row's top.
            If niveauImbricationTableau = 0 Then

                tabInfosList(indexTableau).indexImbricationTableau = 0
                niveauImbricationTableau += 1
                initialiserTableau()
                lireTailleColonnesTableau(indexTableau)
            Else
                If tabInfosList(indexTableau).termineImbrication Then
                    niveauImbricationTableau -= 1
                    indexTableau -= 1
                    tabInfosList(indexTableau).colonneActuelleTableauPosX = 0
                    tabInfosList.RemoveAt(tabInfosList.Count - 1)
                    printerX = tabInfosList(indexTableau).posXTableau + tabInfosList(indexTableau).margeGaucheTableau
                    If tabInfosList(indexTableau).colonneActuelleTableau > 0 Then printerX += tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableau - 1)
                    printerY = tabInfosList(indexTableau).yRowTableau
                End If
            End If

        ElseIf balise = "trgaph" Then
            ' \trgaph is used as the gap on both sides of each cell.
            tabInfosList(indexTableau).margeGaucheTableau = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
            tabInfosList(indexTableau).margeDroiteTableau = tabInfosList(indexTableau).margeGaucheTableau
        ElseIf balise = "cellx" Then
            ' Ajouter la taille d'une colonne à la statistique et passer à la suivante
            If indexTableau = 0 Then
                tabInfosList(indexTableau).colonneActuelleTableauPosX += 1
                ReDim Preserve tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableauPosX)
                tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableauPosX - 1) = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr)) + (tabInfosList(indexTableau).colonneActuelleTableauPosX * (tabInfosList(indexTableau).margeGaucheTableau + tabInfosList(indexTableau).margeDroiteTableau))
            Else
                lireNombre(tmpstr)
            End If
        ElseIf balise = "intbl" Then
            'Début de la structure
            If Not beginTableau Then
                tabInfosList(indexTableau).colonneActuelleTableauPosX = 0
                beginTableau = True
            End If

        ElseIf balise = "tdfrmtxtLeft" Then
            'Décalage du tableau par rapport au texte environnant
            lireNombre(tmpstr)
        ElseIf balise = "tdfrmtxtRight" Then
            lireNombre(tmpstr)
        ElseIf balise = "tposxl" Then
            tabInfosList(indexTableau).alignementHorizontalTableau = HorizontalAlignement.Left
        ElseIf balise = "posxr" Then
            'tableau aligné à droite
            tabInfosList(indexTableau).tableauAligneSurTexte = False
            tabInfosList(indexTableau).alignementHorizontalTableau = HorizontalAlignement.Right
            ' In the first column the table is pushed against the right margin, computed in pixels
            ' as total width minus left bound minus margin width.
            If tabInfosList(indexTableau).colonneActuelleTableau = 0 Then
                'Première colonne du tableau
                alignRightTableau(graphic.getTotalSize.Width - graphic.getBounds.Left - graphic.getMarginBounds.Width)
                tabInfosList(indexTableau).posXTableau = printerX
                tabInfosList(indexTableau).xCellTableau = tabInfosList(indexTableau).posXTableau
            End If

        ElseIf balise = "tposxr" Then
            'tableau aligné à droite
            tabInfosList(indexTableau).tableauAligneSurTexte = False
            tabInfosList(indexTableau).alignementHorizontalTableau = HorizontalAlignement.Right
            ' A top-level table uses the page's right margin; a nested one uses the right edge of
            ' the parent's current cell, converted to pixels, minus the parent's right gap.
            Dim xr As Single = 0
            If indexTableau = 0 Then
                xr = graphic.getTotalSize.Width - graphic.getBounds.Left - graphic.getMarginBounds.Width
            Else
                xr = _TwipsToPixelsX(tabInfosList(indexTableau - 1).posXTableau + tabInfosList(indexTableau - 1).taillesColonnesTableau(tabInfosList(indexTableau - 1).colonneActuelleTableau) + graphic.getMarginBounds.Left - tabInfosList(indexTableau - 1).margeDroiteTableau)
            End If
            alignRightTableau(xr)
            tabInfosList(indexTableau).posXTableau = printerX
            tabInfosList(indexTableau).xCellTableau = tabInfosList(indexTableau).posXTableau
        ElseIf balise = "tposx" Then
            ' \tposx places the table at an absolute x in twips.
            tabInfosList(indexTableau).posXTableau = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
            printerX = tabInfosList(indexTableau).posXTableau
            tabInfosList(indexTableau).xCellTableau = tabInfosList(indexTableau).posXTableau

        ElseIf balise = "tposy" Then
            tabInfosList(indexTableau).posYTableau = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
            ' A nested table's \tposy is relative to the top of the parent's current row.
            If indexTableau > 0 Then
                tabInfosList(indexTableau).posYTableau += tabInfosList(indexTableau - 1).yRowTableau
            End If
            tabInfosList(indexTableau).yRowTableau = tabInfosList(indexTableau).posYTableau
            printerY = tabInfosList(indexTableau).yRowTableau
        ElseIf balise = "clvertalt" Then
            alignementTexte = TextAlign.Top
        ElseIf balise = "clvertalc" Then
            alignementTexte = TextAlign.Center
        ElseIf balise = "clvertalb" Then
            alignementTexte = TextAlign.Bottom
        ElseIf balise = "cltxlrtb" Then
        ElseIf balise = "cltxtbrl" Then
            alignementTexte = TextAlign.VerticalRight
        ElseIf balise = "trpaddl" Then
            tabInfosList(indexTableau).margeGaucheTableau = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
        ElseIf balise = "trpaddr" Then
            tabInfosList(indexTableau).margeDroiteTableau = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
        ElseIf balise = "cell" Or balise = "nestcell" Then
            'déplacer vers la droite pour la manipulation de la colonne. Dans le straight on mesure la taille de la colonne
            tabInfosList(indexTableau).colonneActuelleTableau += 1
            If tabInfosList(indexTableau).taillesColonnesTableau Is Nothing Or tabInfosList(indexTableau).taillesColonnesTableau.Length <= tabInfosList(indexTableau).colonneActuelleTableau Then
                ReDim Preserve tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableau)
            End If
            printerX = tabInfosList(indexTableau).posXTableau + tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableau - 1)
            tabInfosList(indexTableau).xCellTableau = printerX
            Dim hTxtDebutCell As Single = _PixelsToTwipsY(printerFont.Height - 1)
            ' The finished cell's height is its text height plus one font line and any wrapped
            ' height; with a row top of 1000, printerY 1600 and a 240-twip line it is 840, kept
            ' when larger than the row's current maximum.
            If printerY - tabInfosList(indexTableau).yRowTableau + ajouteHauteurPourMesureTableau + hTxtDebutCell + decalageY > tabInfosList(indexTableau).maxHeightRowTableau Then
                tabInfosList(indexTableau).maxHeightRowTableau = (printerY - tabInfosList(indexTableau).yRowTableau) + ajouteHauteurPourMesureTableau + hTxtDebutCell
            End If
            If alignementTexte = TextAlign.Center Then
            End If
            ajouteHauteurPourMesureTableau = 0
            decalageHauteurFont = 0
            baseHauteurFont = printerFont.Height
            ' Each cell's text starts again from the row's top.
            printerY = tabInfosList(indexTableau).yRowTableau

        ElseIf balise = "row" Then
            tabInfosList(indexTableau).ligneActuelleTableau += 1

            tabInfosList(indexTableau).colonneActuelleTableau = 0
            Dim reinitTableau As Boolean = False
            ' The table ends here when the row counter reaches the length of the column-edge
            ' array, when no further \row follows, or when the next \trowd is not after the next
            ' \row, including when there is no \trowd.
            If tabInfosList(indexTableau).ligneActuelleTableau >= tabInfosList(indexTableau).taillesColonnesTableau.Length Then
                reinitTableau = True
            Else
                Dim pos_fin_rowtext As Integer = tmpstr.IndexOf("\row")
                If pos_fin_rowtext < 0 Then
                    reinitTableau = True
                Else
                    Dim pos_deb_rowtext As Integer = tmpstr.IndexOf("\trowd")
                    If pos_deb_rowtext < pos_fin_rowtext Then reinitTableau = True
                End If
            End If

            ' Closing the table drops all nested level entries and places the pen below the row,
            ' at row top plus its tallest cell (or plus decalageY when nothing was measured),
            ' never above max.
            If reinitTableau Then
                estTableau = False
                niveauImbricationTableau = 0
                If tabInfosList(0).tableauAligneSurTexte Then
                    savePrinterXAvantTableau = tabInfosList(0).posXTableau
                    savePrinterYAvantTableau = tabInfosList(0).yRowTableau
                End If
                If tabInfosList.Count > 1 Then
                    tabInfosList.RemoveRange(1, tabInfosList.Count - 1)
                End If

                indexTableau = 0
                If tabInfosList(indexTableau).tableauAligneSurTexte Then
                    printerY = tabInfosList(indexTableau).yRowTableau + tabInfosList(indexTableau).maxHeightRowTableau
                    If tabInfosList(indexTableau).maxHeightRowTableau = 0 Then
                        printerY += decalageY
                    End If
                    If max > printerY Then
                        printerY = max
                    End If
                    tabInfosList(indexTableau).yRowTableau = printerY
                    max = printerY
                    printerX = savePrinterXAvantTableau
                Else
                    printerX = savePrinterXAvantTableau
                    printerY = savePrinterYAvantTableau
                End If
                If max > printerY Then printerY = max
                tabInfosList(indexTableau).yRowTableau = printerY
                max = printerY
            Else
                ' Another row follows: its top is this row's top plus its tallest cell.
                printerY = tabInfosList(indexTableau).yRowTableau + tabInfosList(indexTableau).maxHeightRowTableau
                If tabInfosList(indexTableau).maxHeightRowTableau = 0 Then printerY += decalageY
                If max > printerY Then printerY = max
                tabInfosList(indexTableau).yRowTableau = printerY
                max = 0
            End If

            ' Tells the drawing pass that the next text line must take its y from h again.
            apresFinTableau = True

        ElseIf balise = "f" Then
            styllRTF.indexFontActuelle = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
            ' An unknown font number falls back to font 0, so the name lookup in imprRTF finds a
            ' key.
            If Not optionsImpressionRTFActuelles.listePolicesRtf.ContainsKey(styllRTF.indexFontActuelle) Then
                styllRTF.indexFontActuelle = 0
            End If
            ' When the number is directly followed by é or è, the pen is moved right by one
            ' character width.
            If tmpstr.Chars(0) = "é" Or tmpstr.Chars(0) = "è" Then
                printerX += optionsImpressionRTFActuelles.styllRTF.tailleCaracterePolice
            End If
        ElseIf balise = "b" Then
            ' A parameter of 0 (\b0) clears the style bit, while another parameter or the bare
            ' word sets it.
            If estNombre(tmpstr(0)) Then
                If Val(lireNombre(tmpstr)) = 0 Then
                    styllRTF.fontStl = styllRTF.fontStl And Not FontStyle.Bold
                Else
                    styllRTF.fontStl = styllRTF.fontStl Or FontStyle.Bold
                End If
            Else
                styllRTF.fontStl = styllRTF.fontStl Or FontStyle.Bold
            End If
        ElseIf balise = "i" Then
            If estNombre(tmpstr(0)) Then
                If Val(lireNombre(tmpstr)) = 0 Then
                    styllRTF.fontStl = styllRTF.fontStl And Not FontStyle.Italic
                Else
                    styllRTF.fontStl = styllRTF.fontStl Or FontStyle.Italic
                End If
            Else
                styllRTF.fontStl = styllRTF.fontStl Or FontStyle.Italic
            End If
        ElseIf balise = "strike" Then
            If estNombre(tmpstr(0)) Then
                If Val(lireNombre(tmpstr)) = 0 Then
                    styllRTF.fontStl = styllRTF.fontStl And Not FontStyle.Strikeout
                Else
                    styllRTF.fontStl = styllRTF.fontStl Or FontStyle.Strikeout
                End If
            Else
                styllRTF.fontStl = styllRTF.fontStl Or FontStyle.Strikeout
            End If
        ElseIf balise = "ul" Then
            If estNombre(tmpstr(0)) Then
                If Val(lireNombre(tmpstr)) = 0 Then
                    styllRTF.fontStl = styllRTF.fontStl And Not FontStyle.Underline
                Else
                    styllRTF.fontStl = styllRTF.fontStl Or FontStyle.Underline
                End If
            Else
                styllRTF.fontStl = styllRTF.fontStl Or FontStyle.Underline
            End If
        ElseIf balise = "ulnone" Then
            styllRTF.fontStl = styllRTF.fontStl And Not FontStyle.Underline
        ElseIf balise = "fi" Then
            ' \fi sets the first-line indent and adds it to the pending indent; \li makes the
            ' pending indent the sum of \fi and \li; \ri adds up over successive words until \pard
            ' resets it.
            If (estNombre(tmpstr(0)) Or tmpstr.Chars(0) = "-") Then
                Dim nb As Integer = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
                charSettings.modifierPositionX_Fi = nb
                charSettings.modifierPositionX += nb
            End If
        ElseIf balise = "li" Then
            If (estNombre(tmpstr(0)) Or tmpstr.Chars(0) = "-") Then
                Dim nb As Integer = fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
                charSettings.modifierPositionX_Li = nb
                charSettings.modifierPositionX = charSettings.modifierPositionX_Fi + nb
            End If
        ElseIf balise = "ri" Then
            If (estNombre(tmpstr(0)) Or tmpstr.Chars(0) = "-") Then
                charSettings.modifierPositionX_Ri += fonctionsCommunes.zerosivideInt(lireNombre(tmpstr))
            End If
        ElseIf balise = "pict" Then
            'Affichage d'image
            charSettings.afficheImage = True


        ElseIf balise = "qc" Then ' center
            charSettings.centerFont = True
        ElseIf balise = "ql" Then 'left
            charSettings.centerFont = False
        ElseIf balise = "qj" Then
            charSettings.justifyFont = True
        ElseIf balise = "pard" Then
            charSettings.justifyFont = False
            charSettings.centerFont = False
            charSettings.modifierPositionX_Fi = 0
            charSettings.modifierPositionX_Li = 0
            charSettings.modifierPositionX_Ri = 0
            If Not estTableau Then printerX = 0
        ElseIf balise = "par" Then
            ' The "\par" is put back at the head of the text so imprRTF sees it and turns it into
            ' a line break.
            tmpstr = "\par" & tmpstr

        ElseIf balise = "super" Then 'exposant
            styllRTF.superScript = True

        ElseIf balise = "lower" Then 'indice
            styllRTF.lowerScript = True
        ElseIf balise = "tab" Then 'tabulation
            ' A tab moves the pen by a fixed 650 twips, with no tab stops.
            printerX += 650

        ElseIf balise.Contains("trftsWidth") Then
            If estNombre(tmpstr(0)) Then lireNombre(tmpstr)
        ElseIf estTrashyInstructionAvecNombre(balise) Then
            If estNombre(tmpstr(0)) Then lireNombre(tmpstr)
        ElseIf estTrashyInstructionAvecChaine(balise) Then
            Dim str1 As String = lireNombre(tmpstr)
        ElseIf balise.Length = 0 Then
            If tmpstr(0) = "~" Then
                tmpstr = " " & tmpstr.Remove(0, 1)
                Exit Sub
            Else
                Exit Sub
            End If
        Else
            ' Any other word is ignored after its numeric parameter is read.
            Dim str1 As String = lireNombre(tmpstr)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Appends a line ordinate equal to the current last one plus max, then resets max; with h =
    ''' {1, 1440} and max 240, h becomes {2, 1440, 1680}.
    ''' </summary>
    Public Shared Sub inc_h(ByRef h() As Integer, ByRef max As Integer)
        Dim blanc As Boolean = False
        ReDim Preserve h(h(0) + 1)
        h(h(0) + 1) = h(h(0)) + max
        h(0) += 1
        max = 0
    End Sub

    ''' <summary>
    ''' Appends a measured width with the same counter convention as h; imprimerTexte reads these
    ''' widths back in the same order when drawing justified text.
    ''' </summary>
    Public Sub inc_longueur(ByVal longueur As Long)
        ReDim Preserve optionsImpressionRTFActuelles.longueurPr(optionsImpressionRTFActuelles.longueurPr(0) + 1)
        optionsImpressionRTFActuelles.longueurPr(optionsImpressionRTFActuelles.longueurPr(0) + 1) = longueur
        optionsImpressionRTFActuelles.longueurPr(0) += 1
    End Sub

    ''' <summary>
    ''' Runs initialisation and the measuring pass on a new instance and returns the last positive
    ''' value among h(1) to h(Length - 2), in twips.
    ''' </summary>
    Public Shared Function getHauteurTexte(ByRef graph As clImpression, ByVal textToPrint As String) As Integer

        Dim imprPourHauteur As New RtfPrinter
        imprPourHauteur.initialiserImpressionRTF(graph, textToPrint, SystemFonts.DefaultFont, True)
        Dim hauteur As Integer = 0
        For i As Integer = imprPourHauteur.optionsImpressionRTFActuelles.h(0) To imprPourHauteur.optionsImpressionRTFActuelles.h.Length - 2
            If imprPourHauteur.optionsImpressionRTFActuelles.h(i) > 0 Then hauteur = imprPourHauteur.optionsImpressionRTFActuelles.h(i)

        Next
        Return hauteur
    End Function
    ''' <summary>
    ''' Measures the text with trailing spaces in twips and, when it is wider than one character,
    ''' takes off 4.2 twips per non-space character (unless the style is exactly Italic) and one
    ''' character width; 300 twips for "abc" with a 100-twip character gives 287 and then 187.
    ''' </summary>
    Public Function getLongueurTexte(ByRef graphic As clImpression, ByVal textToPrint As String) As Integer
        If Right(textToPrint, 1) = " " Then
        End If

        Dim longueur As Long = _PixelsToTwipsX(graphic.measureStringFormat(textToPrint, printerFont, 2000, New StringFormat(StringFormatFlags.MeasureTrailingSpaces)).Width)

        Dim nbEspaces As Integer = 0
        For i As Integer = 0 To textToPrint.Length - 1
            If textToPrint(i) = " " Then nbEspaces += 1
        Next
        If longueur > optionsImpressionRTFActuelles.styllRTF.tailleCaracterePolice Then
            'Pour "forcer" words à ne pas cadreriser le texte une police normale saute sinon
            If optionsImpressionRTFActuelles.styllRTF.fontStl <> FontStyle.Italic Then longueur -= (4.2 * (textToPrint.Length - nbEspaces))
            longueur -= (optionsImpressionRTFActuelles.styllRTF.tailleCaracterePolice)
        End If
        Return CInt(longueur)
    End Function

    ''' <summary>
    ''' Reads \picw and \pich as hundredths of a millimetre, 2540 per inch at 96 pixels per inch, so
    ''' 5080 gives 192 pixels, and decodes the hex data that follows the last control word.
    ''' </summary>
    Public Sub imprImage(ByRef graphic As clImpression, ByRef strImage As String, ByVal pourmesure As Boolean)
        Dim facteurx As Single = 96
        Dim facteury As Single = 96

        supprimerCommentaires(strImage, True)
        Dim largeur As Single = 0
        Dim hauteur As Single = 0
        Dim index As Integer = strImage.IndexOf("\")
        While index >= 0
            strImage = strImage.Substring(index + 1)
            Dim balise As String = lireChaine(strImage)
            If balise = "picw" Then
                largeur = lireNombre(strImage)
            ElseIf balise = "pich" Then
                hauteur = lireNombre(strImage)
            Else
            End If

            If balise = "picwgoal" Then
                lireNombre(strImage)
            End If
            If balise = "pichgoal" Then
                lireNombre(strImage)
            End If
            If balise = "blipupi" Then
                lireNombre(strImage)
            End If
            index = strImage.IndexOf("\")
        End While

        Dim hexStr As String = ""
        ' Substring(1) drops the separator after the last control word, and a following LF is
        ' dropped too, so the hex pairs start at index 0.
        hexStr = strImage.Substring(1)  'c'est plus important que l'on croit
        If hexStr.Chars(0) = vbLf Then hexStr = hexStr.Substring(1)

        hexStr = hexStr.ToUpper
        hexStr = hexStr.Replace(vbCrLf, "")
        hexStr = hexStr.Trim()

        Dim bbb(hexStr.Length / 2 - 1) As Byte
        ' A pair that is not hex stops the conversion, leaving the remaining bytes at zero.
        Try
            For j As Integer = 0 To hexStr.Length / 2 - 1
                bbb(j) = Convert.ToByte(hexStr(j * 2) & hexStr(j * 2 + 1), 16)
            Next
        Catch ex As Exception
        End Try

        Dim memStream As New IO.MemoryStream(bbb)
        ' Image.FromStream throws when the bytes are not an image, and that exception leaves this
        ' method.
        Dim image As Image = Image.FromStream(memStream)

        Dim wImage As Single = facteurx * (largeur / 2540) 'pix = pouces * 96       mm/25,4 = pouces
        Dim hImage As Single = facteury * (hauteur / 2540)
        Dim rect As New Rectangle(0, 0, Convert.ToInt32(wImage), Convert.ToInt32(hImage))

        If Not pourmesure Then
            Try
                graphic.drawImage(image, CSng(_TwipsToPixelsX(printerX) + graphic.getBounds.Left), CSng(_TwipsToPixelsY(printerY - optionsImpressionRTFActuelles.decalagePageY)), wImage, hImage)
            Catch ex As Exception
                Structures_publiques_services.teleservices_librairie.afficherPopUp(ex.Message, popupErreurType.erreur)
            End Try

        End If
        ' Measuring and drawing both move the pen by the image size, so the measured layout
        ' matches the drawn one.
        printerY += Convert.ToInt32(_PixelsToTwipsY(hImage))
        printerX += Convert.ToInt32(_PixelsToTwipsY(wImage))
        image.Dispose()
        memStream.Dispose()
    End Sub
    ''' <summary>
    ''' Copies a style layer for a new '{', except superScript and lowerScript, which start False in
    ''' the copy.
    ''' </summary>
    Public Function cloneStyle(ByRef stylInput As styleRTF) As styleRTF
        Dim nouveauStyle As New styleRTF
        nouveauStyle.indexFontActuelle = stylInput.indexFontActuelle
        nouveauStyle.nomPolice = stylInput.nomPolice
        nouveauStyle.tailleCaracterePolice = stylInput.tailleCaracterePolice
        nouveauStyle.taillePolice = stylInput.taillePolice
        nouveauStyle.fontFamily = stylInput.fontFamily
        nouveauStyle.fontWidth = stylInput.fontWidth
        nouveauStyle.fontUnder = stylInput.fontUnder
        nouveauStyle.fontItalic = stylInput.fontItalic
        nouveauStyle.fontBold = stylInput.fontBold
        nouveauStyle.fontStrike = stylInput.fontStrike
        nouveauStyle.fontShadow = stylInput.fontShadow
        nouveauStyle.fontStl = stylInput.fontStl
        nouveauStyle.fontColor = stylInput.fontColor
        nouveauStyle.fontColorTmp = stylInput.fontColorTmp

        Return nouveauStyle
    End Function
    ''' <summary>
    ''' Ends a line. In a table the pen goes back to the cell's x plus indents and down by max, with
    ''' the text height kept in max, or when measuring added to the cell's extra height. Outside a
    ''' table measuring appends a line through inc_h, while drawing only moves to the next entry of
    ''' h and clears initPrinterY so the next text takes its y from there.
    ''' </summary>
    Public Sub sautDeLigne(ByVal hauteurTexte As Single, ByVal pourMesure As Boolean, ByRef max As Integer, ByRef oldPrinterFont As Font)
        If estTableau Then
            If max < hauteurTexte Then
                If pourMesure Then
                    ajouteHauteurPourMesureTableau += hauteurTexte
                Else
                    max = hauteurTexte
                End If
            End If
            decalageHauteurFont = 0
            baseHauteurFont = printerFont.Height
            printerX = tabInfosList(indexTableau).xCellTableau
            If alignementTexte = TextAlign.VerticalLeft Or alignementTexte = TextAlign.VerticalRight Then

            Else
                printerX += optionsImpressionRTFActuelles.charSettings.modifierPositionX_Li + optionsImpressionRTFActuelles.charSettings.modifierPositionX_Fi
            End If
            printerY += max
            max = 0
        Else

            If pourMesure Then
                max += hauteurTexte
                inc_h(optionsImpressionRTFActuelles.h, max)
            Else
                optionsImpressionRTFActuelles.h(0) += 1
                initPrinterY = False
                oldPrinterFont = printerFont
            End If
            decalageHauteurFont = 0
            baseHauteurFont = printerFont.Height
            If alignementTexte = TextAlign.VerticalLeft Or alignementTexte = TextAlign.VerticalRight Then

            Else
                printerX = optionsImpressionRTFActuelles.charSettings.modifierPositionX_Li + optionsImpressionRTFActuelles.charSettings.modifierPositionX_Fi

            End If
            ' Negative indents are clamped so the pen never goes left of the left bound.
            If printerX < 0 Then printerX = 0

        End If
        optionsImpressionRTFActuelles.charSettings.modifierPositionX = 0
    End Sub
    ''' <summary>
    ''' Removes, between pos and posFin, a font word (\fN or \afN) that repeats the current font
    ''' selection since the last \par; only those words enter listeBalises, and each new one
    ''' replaces its content. pos and posFin are moved left by what is removed so they stay valid
    ''' for the caller.
    ''' </summary>
    Public Shared Sub supprimerBalisesRedondantesLoc(ByRef texteEntete As String, ByRef pos As Integer, ByRef posFin As Integer)
        If pos = posFin Then Exit Sub

        listeBalises.Clear()
        Dim sousChaine As String = ""
        If posFin < 0 Then
            sousChaine = texteEntete.Substring(pos + 1)
        Else
            sousChaine = texteEntete.Substring(pos + 1, posFin - pos - 1)
        End If

        Dim arrElements As String() = sousChaine.Split("\"c)
        For ie As Integer = 0 To arrElements.Length - 1
            If arrElements(ie).Length <= 0 Then Continue For
            Dim cev As String = lireChaineBalise(arrElements(ie))
            ' \cell words are never removed, since they drive the table layout.
            If cev = "cell" Then
                'ne pas supprimer les \cell
            ElseIf cev = "par" Then
                listeBalises.Clear()
            ElseIf listeBalises.Contains(cev) Then
                ' The space after a removed word goes with it only when lireChaineInverse shows
                ' that the text just before is not a control word, or is a hex escape.
                If texteEntete(pos + 1 + cev.Length + 1) = " " Then
                    Dim strLire = lireChaineInverse(texteEntete, pos)
                    If Not strLire.Contains("\") Or strLire.Contains("'\") Then
                        texteEntete = texteEntete.Remove(pos + 1, cev.Length + 2)
                        pos -= (cev.Length + 2)
                        posFin -= (cev.Length + 2)
                    Else
                        texteEntete = texteEntete.Remove(pos + 1, cev.Length + 1)
                        pos -= (cev.Length + 1)
                        posFin -= (cev.Length + 1)
                    End If

                Else
                    texteEntete = texteEntete.Remove(pos + 1, cev.Length + 1)
                    pos -= (cev.Length + 1)
                    posFin -= (cev.Length + 1)
                End If
            Else
                Dim cevLu As String = cev
                Dim cev2 As String = lireChaine(cevLu)
                If cev2 = "f" Or cev2 = "af" Then
                    Dim sauvBaliseChecked As Boolean = False
                    For ib As Short = 0 To listeBalises.Count - 1
                        cevLu = listeBalises(ib)
                        Dim cev3 As String = lireChaine(cevLu)
                        If cev3 = "f" Or cev3 = "af" Then
                            listeBalises(ib) = cev
                            Exit For
                        End If
                    Next
                    If Not sauvBaliseChecked Then
                        listeBalises.Clear()
                        listeBalises.Add(cev)
                    End If

                End If
            End If
            ' pos moves past the element and its backslash, then steps back one when the next
            ' character is '\', so pos always points at the character just before a backslash.
            pos += arrElements(ie).Length + 1
            If texteEntete.Length > pos Then
                If texteEntete(pos) = "\" Then
                    pos -= 1
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Processes one brace group: the text before each nested '{' is handled locally, the nested
    ''' group recursively, and the rest up to the group's '}'; pos is returned on that closing
    ''' brace.
    ''' </summary>
    Public Shared Sub supprimerBalisesRedondantes(ByRef texteEntete As String, ByRef pos As Integer)
        Dim posFin As Integer = texteEntete.IndexOf("}", pos + 1)
        Dim posCoDeb As Integer = texteEntete.IndexOf("{", pos + 1)

        Dim pos_oo As Integer = pos
        While posCoDeb > 0 And posCoDeb < posFin

            Dim pos_avant_op As Integer = pos_oo
            supprimerBalisesRedondantesLoc(texteEntete, pos_oo, posCoDeb)
            supprimerBalisesRedondantes(texteEntete, posCoDeb)
            posFin = texteEntete.IndexOf("}", posCoDeb + 1)
            Dim posCoFin As Integer = texteEntete.IndexOf("{", posCoDeb + 1)
            pos = posCoDeb
            pos_oo = posCoDeb
            If posCoFin > posCoDeb Then posCoDeb = posCoFin
        End While
        supprimerBalisesRedondantesLoc(texteEntete, pos, posFin)
        pos = posFin
    End Sub
    ''' <summary>
    ''' Reads backwards from pos until a space, which is excluded, or a backslash, which is
    ''' included, so the result is reversed: for "ab \fs24" ending at '4' it is "42sf\".
    ''' </summary>
    Public Shared Function lireChaineInverse(ByVal str As String, ByVal pos As Integer) As String
        Dim chaine As String = ""
        Dim index As Integer = pos
        ' lecture de la variable jusqu'a rencontrer un séparateur
        For c = index To 0 Step -1
            If str.Chars(c) = "\" Then
                chaine += str.Chars(c)
                Exit For
            ElseIf str.Chars(c) = " " Then
                Exit For
            Else
                chaine += str.Chars(c)
            End If
        Next

        Return chaine
    End Function
    ''' <summary>
    ''' Removes each occurrence of balise found at an index above 0, with its number when avecNombre
    ''' is set; "\afs24" is skipped because no digits follow "\af". A following space is removed too
    ''' when the text before is not a control word, so "Hello \hich world" gives "Hello world".
    ''' </summary>
    Public Shared Sub supprimeBaliseSuperflue(ByRef rtfTexte As String, ByVal balise As String, Optional ByVal avecNombre As Boolean = False)
        Dim iDepart As Integer = 0
        Dim iBalise As Integer = rtfTexte.IndexOf(balise, iDepart)
        Dim lgBalise As Short
        While iBalise > 0
            Dim mot As String = ""
            mot = lireChaineInverse(rtfTexte, iBalise - 1)
            lgBalise = balise.Length
            If avecNombre Then
                ' The number is only read when at least 20 characters follow the keyword.
                If rtfTexte.Length > iBalise + lgBalise + 20 Then
                    Dim s3 As String = rtfTexte.Substring(iBalise + lgBalise, 20)
                    Dim str2 As String = lireNombre(s3)
                    If str2.Length = 0 Then
                        iDepart = iBalise
                        iBalise = rtfTexte.IndexOf(balise, iBalise + lgBalise)
                        Continue While
                    End If
                    lgBalise += str2.Length
                End If
            End If
            If (Not mot.Contains("\") Or mot.Contains("'\")) And rtfTexte.Chars(iBalise + lgBalise) = " " Then lgBalise += 1

            rtfTexte = rtfTexte.Remove(iBalise, lgBalise)
            iDepart = iBalise
            iBalise = rtfTexte.IndexOf(balise, iBalise)
        End While
    End Sub
    ''' <summary>
    ''' Removes a fixed set of control words that do not affect the layout, the \afN words when
    ''' printing, an empty nested-table paragraph and "\~", then drops repeated font words from the
    ''' body and removes "{\*" groups, first from the body start and then from the whole text.
    ''' </summary>
    Public Shared Function nettoyerRTF(ByVal rtfTexte As String, Optional ByVal pourImpression As Boolean = False) As String
        supprimeBaliseSuperflue(rtfTexte, "\lang1036") ' français
        supprimeBaliseSuperflue(rtfTexte, "\lang3084") ' français ' anglais US 1033
        supprimeBaliseSuperflue(rtfTexte, "\langnp3084")
        supprimeBaliseSuperflue(rtfTexte, "\langfe1036")
        supprimeBaliseSuperflue(rtfTexte, "\af31505\f31505")
        supprimeBaliseSuperflue(rtfTexte, "\fswiss\fcharset0\fprq2")
        supprimeBaliseSuperflue(rtfTexte, "\froman\fcharset0\fprq2")
        supprimeBaliseSuperflue(rtfTexte, "\fnil\fcharset0\fprq0")
        supprimeBaliseSuperflue(rtfTexte, "\hich")
        supprimeBaliseSuperflue(rtfTexte, "\dbch")
        supprimeBaliseSuperflue(rtfTexte, "\brdrnone")
        supprimeBaliseSuperflue(rtfTexte, "\rtlch")
        supprimeBaliseSuperflue(rtfTexte, "\trbrdrv")
        supprimeBaliseSuperflue(rtfTexte, "\brdrs")
        supprimeBaliseSuperflue(rtfTexte, "\brdrtbl")
        supprimeBaliseSuperflue(rtfTexte, "\clbrdrl")
        supprimeBaliseSuperflue(rtfTexte, "\clbrdrb")
        supprimeBaliseSuperflue(rtfTexte, "\clbrdrr")
        supprimeBaliseSuperflue(rtfTexte, "\clbrdrt")
        supprimeBaliseSuperflue(rtfTexte, "\cltxlrtb")
        supprimeBaliseSuperflue(rtfTexte, "\loch") ' unicode char repr
        supprimeBaliseSuperflue(rtfTexte, "\ltrch")
        supprimeBaliseSuperflue(rtfTexte, "\nonshppict")
        If pourImpression Then
            supprimeBaliseSuperflue(rtfTexte, "\af", True)
        End If

        rtfTexte = rtfTexte.Replace("{\nonesttables" & vbCrLf & "\par }", "")
        rtfTexte = rtfTexte.Replace("\~", " ")
        ' For TELTAREX, \line becomes a CRLF, which imprRTF then treats as the line break, as the
        ' one after each \par (Mono's RichTextBox writes an LF there).
        If structures_publiques_generales.nomApplication.ToUpper = "TELTAREX" Then rtfTexte = rtfTexte.Replace("\line", vbCrLf).Replace("\par" & vbLf, "\par" & vbCrLf)

        Dim tabCouleurs As Color()
        Dim rtfInfos As structureRtf = getInfosRtf(rtfTexte, tabCouleurs)

        Dim posFinEntete As Integer = rtfInfos.posFinEntete
        supprimerBalisesRedondantes(rtfTexte, posFinEntete)

        supprimerCommentaires(rtfTexte, pourImpression, False, rtfInfos.posFinEntete)
        supprimerCommentaires(rtfTexte, pourImpression, True)

        Return rtfTexte
    End Function

    ''' <summary>
    ''' Lookup tables indexed by letter offset from 'a' or by digit value; a space marks a letter
    ''' that has no small form, and LowerscriptToNormal and SuperscriptToNormal skip those slots.
    ''' </summary>
    Public Shared lowerscriptChr() As Char = "ₐ   ₑ  ₕᵢⱼₖₗₘₙₒₚ ᵣₛₜᵤᵥ ₓ  ".ToCharArray
    Public Shared lowerscriptNbr() As Char = "₀₁₂₃₄₅₆₇₈₉₊₋₌₍₎".ToCharArray
    Public Shared superscriptChr() As Char = "ᵃᵇᶜᵈᵉᶠᵍʰⁱʲᵏˡᵐⁿᵒᵖ ʳˢᵗᵘᵛʷˣʸᶻ".ToCharArray
    Public Shared superscriptNbr() As Char = "⁰¹²³⁴⁵⁶⁷⁸⁹⁺⁻⁼⁽⁾".ToCharArray

    ''' <summary>
    ''' Maps digits and letters to the small characters in the tables; upper and lower case map the
    ''' same, and other characters, including spaces and any non-ASCII character that Encoding.ASCII
    ''' turns into '?', are dropped, so "x2" gives lowerscriptChr(23) followed by lowerscriptNbr(2).
    ''' </summary>
    Public Shared Function toLowerscript(ByVal str As String) As String
        Dim s As String = ""
        Dim ascii_carac() As Byte
        ascii_carac = System.Text.Encoding.ASCII.GetBytes(str)
        For p As Integer = 0 To ascii_carac.Length - 1

            Dim no_car As Integer = ascii_carac(p)
            If no_car >= Asc("0") And no_car <= Asc("9") Then
                s += lowerscriptNbr(no_car - Asc("0"))
            ElseIf no_car >= Asc("A") And no_car <= Asc("Z") Then
                s += lowerscriptChr(no_car - Asc("A"))
            ElseIf no_car >= Asc("a") And no_car <= Asc("z") Then
                s += lowerscriptChr(no_car - Asc("a"))
            End If
        Next
        Return s
    End Function
    Public Shared Function toSuperscript(ByVal str As String) As String
        Dim s As String = ""
        Dim ascii_carac() As Byte
        ascii_carac = System.Text.Encoding.ASCII.GetBytes(str)
        For p As Integer = 0 To ascii_carac.Length - 1

            Dim no_car As Integer = ascii_carac(p)
            If no_car >= Asc("0") And no_car <= Asc("9") Then
                s += superscriptNbr(no_car - Asc("0"))
            ElseIf no_car >= Asc("A") And no_car <= Asc("Z") Then
                s += superscriptChr(no_car - Asc("A"))
            ElseIf no_car >= Asc("a") And no_car <= Asc("z") Then
                s += superscriptChr(no_car - Asc("a"))
            End If
        Next
        Return s
    End Function
    ''' <summary>
    ''' Looks each character up in the digit table and then the letter table, so letters come back
    ''' in lower case; characters found in neither, including spaces, are dropped.
    ''' </summary>
    Public Shared Function LowerscriptToNormal(ByVal str As String) As String
        Dim retour As String = ""
        For p As Integer = 0 To str.Length - 1
            For p2 As Short = 0 To lowerscriptNbr.Length - 1
                If lowerscriptNbr(p2) = str.Chars(p) Then
                    retour += CStr(Chr(Asc("0") + p2))
                    Exit For
                End If
            Next
            For p2 As Short = 0 To lowerscriptChr.Length - 1
                If lowerscriptChr(p2) = str.Chars(p) And lowerscriptChr(p2) <> " "c Then
                    retour += CStr(Chr(Asc("a") + p2))
                    Exit For
                End If
            Next
        Next
        Return retour
    End Function

    Public Shared Function SuperscriptToNormal(ByVal str As String) As String
        Dim retour As String = ""
        For p As Integer = 0 To str.Length - 1
            For p2 As Short = 0 To superscriptNbr.Length - 1
                If superscriptNbr(p2) = str.Chars(p) Then
                    retour += CStr(Chr(Asc("0") + p2))
                    Exit For
                End If
            Next
            For p2 As Short = 0 To superscriptChr.Length - 1
                If superscriptChr(p2) = str.Chars(p) And superscriptChr(p2) <> " "c Then
                    retour += CStr(Chr(Asc("a") + p2))
                    Exit For
                End If
            Next
        Next
        Return retour
    End Function

    ''' <summary>
    ''' Height accumulator in twips for the current line, shared by imprRTF, sautDeLigne and
    ''' getFontModification through ByRef parameters.
    ''' </summary>
    Public max As Integer

    ''' <summary>
    ''' True once the current line's y has been taken from h during drawing, so later runs on the
    ''' same line keep printerY.
    ''' </summary>
    Private initPrinterY As Boolean = False
    Private apresFinTableau As Boolean = False
    ''' <summary>
    ''' Consumes optionsImpressionRTFActuelles.texteEntete one token at a time: '{' pushes a style
    ''' layer, '}' pops one, control words go to getFontModification, and text between tokens is
    ''' measured or drawn. In drawing mode it stops at the page bottom, leaving the rest of the text
    ''' for the next call.
    ''' </summary>
    Public Sub imprRTF(ByRef graphic As clImpression, ByRef default_font As Font, ByVal pourMesure As Boolean)
        Dim posBalise As Integer = -1
        Dim balise As Integer

        Dim accolade1 As Integer
        Dim accolade2 As Integer

        Dim str2 As String = ""
        Dim str As String = ""
        Dim x_tmp As Integer = 0
        Dim y_tmp As Integer = 0
        Dim xLigne_tmp As Integer = 0
        Dim max_ As Integer

        Dim ignoreBalise As Boolean = False
        Dim ajouteLigne As Boolean = False

        If optionsImpressionRTFActuelles.h(0) = 0 Then
            max = 0
            optionsImpressionRTFActuelles.h(0) = 1
            ReDim Preserve optionsImpressionRTFActuelles.h(1)
            optionsImpressionRTFActuelles.h(1) = printerY
        End If

        initPrinterY = False
        apresFinTableau = False
        Dim oldPrinterFont As Font = default_font
        Dim x As Integer
        Dim MapCharacters As Byte
        Dim posLettre As Integer
        Dim s As String = ""
        decalageHauteurFont = 0
        printerFont = default_font

        baseHauteurFont = printerFont.Height

        Dim posBaliseHeader As Integer = optionsImpressionRTFActuelles.texteEntete.IndexOf("\header")
        Dim posBaliseTrow As Integer = optionsImpressionRTFActuelles.texteEntete.IndexOf("\trowd")

        Dim styllRTFTmp As styleRTF = cloneStyle(optionsImpressionRTFActuelles.styllRTF)
        optionsImpressionRTFActuelles.listeStyllRTF.Add(styllRTFTmp)
        optionsImpressionRTFActuelles.styllRTF = styllRTFTmp

        ' The first drawing call after a measurement rebuilds the table state, so table positions
        ' are recomputed for drawing.
        If pourMesure Then
            EtaitEnModeMesure = True
        ElseIf EtaitEnModeMesure Then
            tabInfosList.Clear()
            indexTableau = 0
            niveauImbricationTableau = 0
            tabInfosList.Add(New infosTableau)
            EtaitEnModeMesure = False
        End If
        While optionsImpressionRTFActuelles.texteEntete.Length > 0

            ' posBalise from the previous pass points at the token found: a '}' pops the style
            ' stack, a backslash is dropped so getFontModification sees the word itself, and
            ' anything else keeps the text from that point.
            If posBalise >= 0 Then
                s = CStr(optionsImpressionRTFActuelles.texteEntete.Chars(posBalise))
                If s = "}" Then
                    optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Substring(posBalise + 1)
                    optionsImpressionRTFActuelles.listeStyllRTF.RemoveAt(optionsImpressionRTFActuelles.listeStyllRTF.Count - 1)
                    If optionsImpressionRTFActuelles.listeStyllRTF.Count > 0 Then optionsImpressionRTFActuelles.styllRTF = optionsImpressionRTFActuelles.listeStyllRTF(optionsImpressionRTFActuelles.listeStyllRTF.Count - 1)
                ElseIf s = "\" Or s = "" Then
                    optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Substring(posBalise + 1)
                Else
                    optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Substring(posBalise)
                End If
            End If
            If ignoreFontModification Then
                ignoreFontModification = False
            Else
                If s = "\" Or s = "" Then
                    getFontModification(optionsImpressionRTFActuelles.texteEntete, optionsImpressionRTFActuelles.styllRTF, optionsImpressionRTFActuelles.charSettings, graphic, max, y_tmp)
                    ' The footer group is handled as a whole: state is saved, the group is
                    ' measured or drawn by a recursive call, then state is restored and the text
                    ' resumes after the group.
                    If Me.estFooter Then
                        'Sauvegarder la position avant traitement Footer
                        Dim posSave As Integer = 0
                        Dim pos_avant As String = RtfPrinter.lireBalise(optionsImpressionRTFActuelles.texteEntete, posSave)
                        Dim ordo_avant As Integer = printerY

                        ' The body resumes at the lower of printerY and the current line's
                        ' measured ordinate.
                        If optionsImpressionRTFActuelles.h(optionsImpressionRTFActuelles.h(0)) > printerY Then
                            ordo_avant = optionsImpressionRTFActuelles.h(optionsImpressionRTFActuelles.h(0))
                        End If
                        Dim absci_avant As Integer = printerX

                        Dim strSave As String = optionsImpressionRTFActuelles.texteEntete
                        Dim hh(optionsImpressionRTFActuelles.h.Length) As Integer
                        For i As Integer = 0 To optionsImpressionRTFActuelles.h.Length - 1
                            hh(i) = optionsImpressionRTFActuelles.h(i)
                        Next
                        Dim longueurPRsave(optionsImpressionRTFActuelles.longueurPr.Length) As Integer
                        For i As Integer = 0 To optionsImpressionRTFActuelles.longueurPr.Length - 1
                            longueurPRsave(i) = optionsImpressionRTFActuelles.longueurPr(i)
                        Next
                        Dim printerFont_ As Font = printerFont
                        Dim printerPen_ As Pen = printerPen
                        Dim styllRTF_ As styleRTF = cloneStyle(optionsImpressionRTFActuelles.styllRTF)


                        printerX = 0

                        'Calculer la position du footer
                        If pourMesure Then
                            'On ne passe les coordonnées suivantes que lorsque les infos sont en train de mesurer
                            printerY = 0
                            optionsImpressionRTFActuelles.h(0) = 0 'refaire la mesure depuis la fin
                        Else
                            ' When drawing, the footer starts at page height minus top margin
                            ' minus margin height minus one default line, converted to twips,
                            ' minus the footer height and a further 100 twips.
                            printerY = _PixelsToTwipsY(graphic.getTotalSize.Height - graphic.getMarginBounds.Top - graphic.getMarginBounds.Height - default_font.Height) - hauteurFooter - 100
                        End If
                        optionsImpressionRTFActuelles.texteEntete = pos_avant
                        estFooter = False
                        estSubFooter = True
                        max = printerY
                        imprRTF(graphic, default_font, pourMesure)
                        estSubFooter = False

                        ' After measuring, indexHFooter holds the footer's line count and
                        ' hauteurFooter its last ordinate; the footer lines, moved down by
                        ' footerOrdo, are appended to the saved body lines and ordo_avant is
                        ' appended as the next body line.
                        If pourMesure Then


                            optionsImpressionRTFActuelles.indexHFooter = optionsImpressionRTFActuelles.h(0)
                            hauteurFooter = optionsImpressionRTFActuelles.h(optionsImpressionRTFActuelles.h(0))

                            Dim footerOrdo As Integer = _PixelsToTwipsY(graphic.getTotalSize.Height - graphic.getMarginBounds.Top - graphic.getMarginBounds.Height - default_font.Height) - hauteurFooter

                            Dim posInsertHFooter As Short = hh.Length - 2 'Pour bien décaler h au cas où y aurait un ajout de page

                            ReDim Preserve hh(optionsImpressionRTFActuelles.indexHFooter + hh.Length - 1)
                            For ih As Integer = 1 To optionsImpressionRTFActuelles.indexHFooter
                                hh(posInsertHFooter + ih) = optionsImpressionRTFActuelles.h(ih) + footerOrdo
                                hh(0) += 1
                            Next


                            ReDim Preserve optionsImpressionRTFActuelles.h(hh.Length)  ' les colonnes du footer
                            For ih As Integer = 0 To hh.Length - 1
                                optionsImpressionRTFActuelles.h(ih) = hh(ih)
                            Next
                            ReDim Preserve optionsImpressionRTFActuelles.h(optionsImpressionRTFActuelles.h(0) + 1)
                            optionsImpressionRTFActuelles.h(0) += 1
                            optionsImpressionRTFActuelles.h(optionsImpressionRTFActuelles.h(0)) = ordo_avant  'Sauvegarder la sauvegarde effectuée avant traitement du footer

                        Else
                            ' When drawing, h(0) jumps over the footer's line entries.
                            optionsImpressionRTFActuelles.h(0) += optionsImpressionRTFActuelles.indexHFooter
                        End If

                        ' The font, pen, brush and style used before the footer are restored, so
                        ' footer formatting does not leak into the body.
                        printerFont = printerFont_
                        printerPen = printerPen_
                        printerClBrush = graphic.createBrush(printerPen.Color)
                        optionsImpressionRTFActuelles.styllRTF = styllRTF_
                        'Restaurer Positions

                        printerY = ordo_avant
                        printerX = absci_avant
                        x_tmp = 0
                        max = 0
                        optionsImpressionRTFActuelles.decalagePageY = 0
                        ignoreFontModification = False
                        optionsImpressionRTFActuelles.texteEntete = strSave.Substring(pos_avant.Length)
                        estFooter = False
                    End If
                    ' The text up to the next '}' is the picture's data; the '}' itself is skipped
                    ' along with it.
                    If optionsImpressionRTFActuelles.charSettings.afficheImage Then
                        Dim index As Integer = optionsImpressionRTFActuelles.texteEntete.IndexOf("}")
                        imprImage(graphic, optionsImpressionRTFActuelles.texteEntete.Substring(0, index), pourMesure)
                        optionsImpressionRTFActuelles.charSettings.afficheImage = False
                        posBalise = index
                        optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Substring(posBalise + 1)
                    End If
                    ' The font name follows the current font number, so a \f read above takes
                    ' effect on the next text.
                    optionsImpressionRTFActuelles.styllRTF.nomPolice = optionsImpressionRTFActuelles.listePolicesRtf.Item(optionsImpressionRTFActuelles.styllRTF.indexFontActuelle)


                    ' One space after a control word is its delimiter, not text.
                    If (optionsImpressionRTFActuelles.texteEntete(0)) = " " Then
                        optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Substring(1, optionsImpressionRTFActuelles.texteEntete.Length - 1)
                    End If

                Else
                End If
            End If
            posBalise = optionsImpressionRTFActuelles.texteEntete.IndexOf("\")
            accolade1 = optionsImpressionRTFActuelles.texteEntete.IndexOf("{")
            accolade2 = optionsImpressionRTFActuelles.texteEntete.IndexOf("}")

            ' When measuring outside a table, the absence of further control words ends the text,
            ' and a last line at least one font high is appended; when drawing, the loop also
            ' stops once every measured line is used.
            If pourMesure Then
                If Not estTableau Then
                    If posBalise < 0 Then
                        'refaire pour paragraphe vide
                        Dim hTxtDebutCell As Single = _PixelsToTwipsY(printerFont.Height - 1)
                        If max < hTxtDebutCell Then max = hTxtDebutCell
                        inc_h(optionsImpressionRTFActuelles.h, max)
                        Exit While
                    End If
                End If
            Else
                If posBalise < 0 Or optionsImpressionRTFActuelles.h(0) >= optionsImpressionRTFActuelles.h.Length Then
                    Exit While
                End If
            End If

            ' A '{' before the next control word and before the next '}' opens a new style layer
            ' and is skipped; a '}' coming first is left for the next pass, which pops the layer.
            If (accolade1 < posBalise Or posBalise < 0) And accolade1 < accolade2 And accolade1 >= 0 Then
                'Ajoute une nouvelle couche dans la pile des styles
                styllRTFTmp = cloneStyle(optionsImpressionRTFActuelles.styllRTF)
                optionsImpressionRTFActuelles.listeStyllRTF.Add(styllRTFTmp)
                optionsImpressionRTFActuelles.styllRTF = styllRTFTmp
                posBalise = accolade1 + 1
            ElseIf (accolade2 < posBalise Or posBalise < 0) And (accolade2 < accolade1 Or accolade1 < 0) And accolade2 >= 0 Then
                posBalise = accolade2
            Else
            End If

            If posBalise < 0 Then Exit While
            ' str2 is the plain text before the token.
            str2 = optionsImpressionRTFActuelles.texteEntete.Substring(0, posBalise)
            ' A leading "\par", but not "\pard" or "\pararsid", becomes the line-break marker for
            ' the inner loop and its four characters are skipped.
            If optionsImpressionRTFActuelles.texteEntete.Length >= 4 Then
                If Left(optionsImpressionRTFActuelles.texteEntete, 4) = "\par" Then
                    Dim ajouteSautDeLigneLaTrace As Boolean = True
                    If optionsImpressionRTFActuelles.texteEntete.Length >= 5 Then
                        If Left(optionsImpressionRTFActuelles.texteEntete, 5) = "\pard" Then
                            ajouteSautDeLigneLaTrace = False
                        End If
                        If optionsImpressionRTFActuelles.texteEntete.Length >= 9 Then
                            If Left(optionsImpressionRTFActuelles.texteEntete, 9) = "\pararsid" Then
                                ajouteSautDeLigneLaTrace = False
                            End If
                        End If
                    End If

                    If ajouteSautDeLigneLaTrace Then
                        str2 = "\par"
                        posBalise += 4
                    End If
                End If
            End If
            ' The text before a '{' token is the brace itself, not text to print.
            If str2 = "{" And posBalise = accolade1 + 1 Then str2 = ""
            ' The pending indent from \fi or \li is applied once, before the first text of the
            ' paragraph.
            If str2.Length > 0 Then
                If Not (alignementTexte = TextAlign.VerticalLeft Or alignementTexte = TextAlign.VerticalRight) Then
                    printerX += optionsImpressionRTFActuelles.charSettings.modifierPositionX
                End If
                If printerX < 0 Then printerX = 0
                optionsImpressionRTFActuelles.charSettings.modifierPositionX = 0
            End If

            ' CRLFs are not line breaks, and are dropped, outside TELTAREX or when the text has a
            ' header or a table. Otherwise line breaks are CRLF (from \line in nettoyerRTF) and
            ' \par is dropped.
            If structures_publiques_generales.nomApplication.ToUpper <> "TELTAREX" Or posBaliseHeader > 0 Or posBaliseTrow > 0 Then
                str2 = str2.Replace(vbCrLf, "")
            Else
                str2 = str2.Replace("\par", "")
            End If

            str2 = str2.Replace("{", "")
            ' Splits str2 at its first line-break marker; InStr is 1-based, so 0 means no marker
            ' (plain text), 1 means the marker starts the string (a line break), and a larger
            ' value sends the text part through case 0 before the marker is handled.
            While str2 <> ""
                Dim posPar As Short
                If structures_publiques_generales.nomApplication.ToUpper <> "TELTAREX" Then
                    posPar = InStr(str2, "\par")
                Else
                    posPar = InStr(str2, vbCrLf)
                End If

                Dim strRest As String = ""
                If posPar > 1 Then
                    strRest = str2.Substring(posPar - 1)
                    str2 = str2.Substring(0, posPar - 1)
                    posPar = 0
                End If

                ajouteLigne = False
                Select Case posPar
                    Case 0

                        If pourMesure Then

                        Else
                            If optionsImpressionRTFActuelles.h(0) >= optionsImpressionRTFActuelles.h.Length Then Exit Sub
                            If apresFinTableau And Not estSubFooter And Not estTableau Then
                                apresFinTableau = False
                                printerY = optionsImpressionRTFActuelles.h(optionsImpressionRTFActuelles.h(0))
                                initPrinterY = True
                            ElseIf Not initPrinterY Then
                                If Not estTableau And Not estSubFooter Then
                                    If optionsImpressionRTFActuelles.h(0) <> 1 Then
                                        printerY = optionsImpressionRTFActuelles.h(optionsImpressionRTFActuelles.h(0))
                                        initPrinterY = True
                                    End If
                                End If
                            End If
                            If ImprimanteUtil.FlgOrdoDuplicata1page Then printerY += iSauvePositionY
                        End If

                        ' Sub- and superscript are drawn by swapping in small Unicode characters
                        ' before measuring, not by shrinking the font.
                        If optionsImpressionRTFActuelles.styllRTF.superScript Then str2 = toSuperscript(str2) Else If optionsImpressionRTFActuelles.styllRTF.lowerScript Then str2 = toLowerscript(str2)
                        Try
                            Dim str2Save As String = str2

                            Dim flgTraiteTabulationSol As Boolean = False
                            ' A leading space advances the pen by one character width, and the
                            ' advance is taken back when the run is wider than one character and
                            ' the pen is not at the left edge.
                            If Left(str2, 1) = " " Then
                                printerX += optionsImpressionRTFActuelles.styllRTF.tailleCaracterePolice
                            End If

                            If Right(str2, 1) = " " Then
                            End If

                            Dim ls As Integer = graphic.measureStringFormat(str2Save, printerFont, 2000, New StringFormat(StringFormatFlags.MeasureTrailingSpaces)).Width
                            Dim lss As Long = _PixelsToTwipsX(ls)
                            If lss > optionsImpressionRTFActuelles.styllRTF.tailleCaracterePolice And printerX > 0 And Left(str2, 1) = " " Then
                                printerX -= optionsImpressionRTFActuelles.styllRTF.tailleCaracterePolice
                            End If
                            ' Centred text is collected in str and printed as one piece at the
                            ' next line break.
                            If optionsImpressionRTFActuelles.charSettings.centerFont Then
                                str += str2
                            Else
                                If str2.Length > 0 Then
                                    If optionsImpressionRTFActuelles.styllRTF.taillePolice > 0 Then
                                        Try
                                            ' The Font is built from the top style layer with the
                                            ' size in points (half of \fs); when the style cannot
                                            ' be applied to that font, a regular style is used
                                            ' instead.
                                            printerFont = New Font(optionsImpressionRTFActuelles.styllRTF.nomPolice, optionsImpressionRTFActuelles.styllRTF.taillePolice / 2, optionsImpressionRTFActuelles.styllRTF.fontStl)
                                        Catch ex As Exception
                                            printerFont = New Font(optionsImpressionRTFActuelles.styllRTF.nomPolice, optionsImpressionRTFActuelles.styllRTF.taillePolice / 2, FontStyle.Regular)
                                        End Try

                                        printerPen = New Pen(optionsImpressionRTFActuelles.styllRTF.fontColor)
                                        ' The vertical shift is half the height difference rounded
                                        ' away from zero: a base of 20 pixels and a new font of 15
                                        ' give 2.5, so 3.
                                        Dim ha As Double = (baseHauteurFont - printerFont.Height) / 2

                                        'arrondi entier supérieur si positif (Math.Ceiling), inférieur si négatif (Math.Floor)
                                        Dim arrondi As Integer
                                        If ha > 0 Then
                                            arrondi = CInt(Math.Ceiling(ha))
                                        Else
                                            arrondi = CInt(Math.Floor(ha))
                                        End If
                                        decalageHauteurFont = arrondi

                                        printerClBrush = graphic.createBrush(printerPen.Color)
                                    End If
                                    ls = graphic.measureString("a", printerFont).Width
                                    Dim x1 As Integer = _PixelsToTwipsX(ls)
                                    ls = graphic.measureString("aa", printerFont).Width
                                    Dim x2 As Integer = _PixelsToTwipsX(ls)
                                    ' tailleCaracterePolice is the width of "a" minus the extra
                                    ' width of a second "a"; with "a" at 160 twips and "aa" at 260
                                    ' it is 60.
                                    optionsImpressionRTFActuelles.styllRTF.tailleCaracterePolice = x1 - (x2 - x1)
                                End If
                                Dim xTmp2 As Single = x_tmp
                                If pourMesure Then
                                    max += x_tmp
                                End If
                                x_tmp = 0
                                ' A False return only happens when drawing below the page bottom:
                                ' the unprinted rest is kept in str2 for the next page, and
                                ' ajouteLigne records that wrapped lines were already advanced.
                                If PrintTextMultiLignes(graphic, str2, printerX, x_tmp, default_font, pourMesure, False) = False Then

                                    str2 = str2 & strRest

                                    If x_tmp > 0 Then ajouteLigne = True
                                    Exit While
                                Else
                                    ' When measuring, the height of wrapped lines goes into max,
                                    ' and into the cell's extra height in a table.
                                    If pourMesure Then
                                        If estTableau Then ajouteHauteurPourMesureTableau += x_tmp
                                        max += x_tmp
                                        x_tmp = 0
                                    Else
                                    End If
                                    printerX += getLongueurTexte(graphic, str2)
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                        str2 = strRest
                    Case 1
                        'Sauvegarde du texte avant le code de manipulation
                        If optionsImpressionRTFActuelles.charSettings.centerFont Then
                            x_tmp = 0
                            PrintTextMultiLignes(graphic, str, printerX, x_tmp, default_font, pourMesure, True)
                            str = ""
                        End If

                        If pourMesure Then
                            max += x_tmp
                            x_tmp = 0
                        Else
                        End If
                        ' The line height is one font line when measuring or inside a table,
                        ' raised in a table to the wrapped height; when drawing outside a table
                        ' max is passed, since sautDeLigne then only moves to the next entry of h.
                        Dim ordo_libre As Single = max
                        If pourMesure OrElse estTableau Then
                            ordo_libre = _PixelsToTwipsY(printerFont.Height - 1)
                            If estTableau Then
                                If ordo_libre < x_tmp Then
                                    ordo_libre = x_tmp
                                    x_tmp = 0
                                End If
                            End If
                        End If
                        sautDeLigne(ordo_libre, pourMesure, max, oldPrinterFont)
                        ' Removes the marker: "\par" as a whole, or otherwise the two characters
                        ' of a CRLF.
                        If str2 = "\par" Then
                            str2 = ""
                        Else
                            str2 = Mid(str2, posPar + 2)
                        End If


                End Select
            End While

            If pourMesure Then
            Else
                Dim limiteBasPage As Single = _PixelsToTwipsY(graphic.getTotalSize.Height - graphic.getMarginBounds.Height - default_font.Height)
                ' When drawing passes the bottom limit, the unprinted text becomes the new
                ' texteEntete, decalagePageY takes the current y, and the measured ordinates still
                ' ahead are shifted by printerY minus the current line ordinate minus one font
                ' line plus the top margin.
                If printerY - optionsImpressionRTFActuelles.decalagePageY > _PixelsToTwipsY(graphic.getTotalSize.Height - graphic.getMarginBounds.Height - default_font.Height) Then
                    'Passage à la page suivante
                    optionsImpressionRTFActuelles.texteEntete = str2 & optionsImpressionRTFActuelles.texteEntete.Substring(posBalise)
                    Dim ancienDecalagePageY As Integer = optionsImpressionRTFActuelles.decalagePageY
                    optionsImpressionRTFActuelles.decalagePageY = printerY
                    Dim decalagePage As Integer = (printerY - optionsImpressionRTFActuelles.h(optionsImpressionRTFActuelles.h(0)) - _PixelsToTwipsY(printerFont.Height)) + _PixelsToTwipsY(graphic.getMarginBounds.Top)
                    If decalagePage > 0 Then
                        Dim indexH As Integer = optionsImpressionRTFActuelles.h(0)
                        ' Footer entries in h are never shifted, since the footer stays at the
                        ' same place on each page.
                        If optionsImpressionRTFActuelles.indexHFooter > 0 Then
                            If indexH < optionsImpressionRTFActuelles.indexHFooter + 1 Then
                                indexH = optionsImpressionRTFActuelles.indexHFooter + 1
                            End If
                        End If
                        ' When a wrapped line was cut, its own entry is shifted too and the rest
                        ' is shifted less by the height already advanced.
                        If ajouteLigne Then
                            optionsImpressionRTFActuelles.h(indexH) += decalagePage
                            decalagePage -= x_tmp
                            indexH += 1
                        End If
                        For iLigne As Integer = indexH To optionsImpressionRTFActuelles.h.Length - 1
                            optionsImpressionRTFActuelles.h(iLigne) += decalagePage
                        Next
                    End If
                    decalageHauteurFont = 0
                    baseHauteurFont = printerFont.Height
                    ignoreFontModification = True
                    ' Asks the graphic for another page; the next imprRTF call continues from the
                    ' carried-over text.
                    graphic.setMorePage(True)
                    Exit While
                End If
            End If

        End While
    End Sub

    ''' <summary>
    ''' Returns the text from pos through the closing brace it finds, following nested groups
    ''' recursively, so "{\f0 Arial;}" from 0 gives the whole group and sets pos to 11. When no
    ''' closing brace is found, pos becomes -1 and the rest of the string is returned.
    ''' </summary>
    Public Shared Function lireBalise(ByRef texteEntete As String, ByRef pos As Integer) As String
        Dim retour As String = ""
        Dim posFin As Integer = texteEntete.IndexOf("}", pos + 1)
        Dim posCoDeb As Integer = texteEntete.IndexOf("{", pos + 1)
        While posCoDeb > 0 And posCoDeb < posFin
            retour = lireBalise(texteEntete, posCoDeb)
            If posCoDeb < 0 Then
                posFin = -1
                Exit While
            End If
            posFin = texteEntete.IndexOf("}", posCoDeb + 1)
            Dim posCoFin As Integer = texteEntete.IndexOf("{", posCoDeb + 1)
            If posCoFin > posCoDeb Then posCoDeb = posCoFin
        End While
        If posFin < 0 Then
            retour = texteEntete.Substring(pos)
        Else
            'inclut les accolades { et }
            retour = texteEntete.Substring(pos, 1 + posFin - pos)
        End If
        pos = posFin
        Return retour
    End Function
    ''' <summary>
    ''' Removes each "{\*" group found after pos, a match at index 0 excepted, including its braces;
    ''' nested table property groups are kept unless they contain \*\datastore, since \itap reads
    ''' them. With pourEntete a space is inserted when removal would join a word to following
    ''' letters, so "\b{\*\x y}word" becomes "\b word".
    ''' </summary>
    Public Shared Sub supprimerCommentaires(ByRef texteEntete As String, ByVal pourImpressionSeulement As Boolean, Optional ByVal pourEntete As Boolean = False, Optional ByVal pos As Integer = 0)
        Dim placeholder As Integer = 0

        ' Suppression des commentaires
        pos = texteEntete.IndexOf("{\*", pos)
        While pos > 0
            Dim pos_oo As Integer = pos
            Dim strx As String = lireBalise(texteEntete, pos_oo)
            Dim txSup As String = ""
            If pos_oo < 0 Then
                txSup = strx
                ' An unclosed group is taken to run to the end of the text.
                pos_oo = pos + strx.Length - 1
            Else
                txSup = texteEntete.Substring(pos, 1 + pos_oo - pos)
            End If
            If txSup.Contains("\nesttableprops") And Not txSup.Contains("\*\datastore") Then
                pos += 1
            Else

                texteEntete = texteEntete.Remove(pos, 1 + pos_oo - pos) ' car on retire aussi la délimitation complète du bloc supprimé

                If pourEntete Then
                    If texteEntete(pos - 1) <> " " And Char.IsLetter(texteEntete(pos)) Then
                        texteEntete = texteEntete.Insert(pos, " ")
                        pos += 1
                    End If
                End If

            End If
            pos = texteEntete.IndexOf("{\*", pos)
        End While

    End Sub

    ''' <summary>
    ''' Converts RTF to plain text through a RichTextBox, which the Using block disposes.
    ''' </summary>
    Public Shared Function rtfTexteToTexte(ByVal rtf As String) As String

        Using r As New System.Windows.Forms.RichTextBox()
            r.Rtf = rtf
            Return r.Text
        End Using

    End Function

    ''' <summary>
    ''' Must run before imprRTF: it allocates h, longueurPr and the style objects, cleans and parses
    ''' the RTF, runs the measuring pass and then resets the style state so the drawing pass starts
    ''' from the same point as the measurement.
    ''' </summary>
    Public Sub initialiserImpressionRTF(ByRef graphic As clImpression, ByVal s2 As String, ByRef default_font As Font, Optional ByVal pourHauteurTexte As Boolean = False)
        estTableau = False
        printerY = _PixelsToTwipsY(graphic.getBounds().Top)
        iSauvePositionY = 0
        hauteurFooter = 0

        optionsImpressionRTFActuelles = New optionsImpressionRTF
        optionsImpressionRTFActuelles.indexHFooter = 0

        optionsImpressionRTFActuelles.texteEntete = ""
        ReDim optionsImpressionRTFActuelles.h(1)
        ReDim optionsImpressionRTFActuelles.longueurPr(1)


        ' Adds a fresh table entry, so entry indexTableau exists when table words are read during
        ' measurement.
        tabInfosList.Add(New infosTableau)
        ignoreFontModification = False
        estFooter = False
        alignementTexte = TextAlign.Top
        ' longueurPr was just reallocated, so its counter is 0 here and its first width slot is
        ' set to 0.
        If optionsImpressionRTFActuelles.longueurPr(0) = 0 Then
            ReDim Preserve optionsImpressionRTFActuelles.longueurPr(optionsImpressionRTFActuelles.longueurPr(0) + 1)
            optionsImpressionRTFActuelles.longueurPr(optionsImpressionRTFActuelles.longueurPr(0) + 1) = 0
            optionsImpressionRTFActuelles.longueurPr(0) += 1
        End If

        optionsImpressionRTFActuelles.styllRTF = New styleRTF
        optionsImpressionRTFActuelles.styllRTF.indexFontActuelle = 0
        optionsImpressionRTFActuelles.listeStyllRTF = New List(Of styleRTF)
        optionsImpressionRTFActuelles.charSettings = New charactersSettings
        optionsImpressionRTFActuelles.listePolicesRtf = New Generic.Dictionary(Of Integer, String)


        optionsImpressionRTFActuelles.decalagePageY = 0
        ' Cleaning for printing also removes \afN words before the header is parsed.
        s2 = nettoyerRTF(s2, True)
        Dim rtfinfos As structureRtf = getInfosRtf(s2, tabCouleurs)
        interneTeleservice.Log("Apres getInfosRtf")
        optionsImpressionRTFActuelles.listePolicesRtf = rtfinfos.polices
        optionsImpressionRTFActuelles.texteEntete = rtfinfos.texteRtf
        optionsImpressionRTFActuelles.defaultFont = rtfinfos.defaultFont

        optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Replace("\rquote", "'")
        Dim x As Integer = 0

        ' Each \'hh escape is replaced by the character it encodes; a pair that is not hex makes
        ' Convert.ToByte throw out of this method.
        While x < optionsImpressionRTFActuelles.texteEntete.Length - 1
            x = optionsImpressionRTFActuelles.texteEntete.IndexOf("\'", x)
            If x < 0 Then
                Exit While
            End If
            Dim ss As String
            ss = optionsImpressionRTFActuelles.texteEntete.Chars(x + 2) & optionsImpressionRTFActuelles.texteEntete.Chars(x + 3)
            Dim myStr As Char = Encoding.GetEncoding(1252).GetChars(New Byte() {Convert.ToByte(ss, 16)})(0)
            optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Remove(x, 4)
            ' The two hex digits after \' are decoded as a Windows-1252 byte, so 9C and 8C
            ' already give œ and Œ.
            If myStr = Convert.ToChar(156) Then ' "œ"
                optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Insert(x, "œ")
            ElseIf myStr = Convert.ToChar(140) Then ' "Œ"
                optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Insert(x, "Œ")
            Else
                optionsImpressionRTFActuelles.texteEntete = optionsImpressionRTFActuelles.texteEntete.Insert(x, CStr(myStr))
            End If
            x += 1
        End While

        interneTeleservice.Log("Apres bouclez 1 impr init")
        optionsImpressionRTFActuelles.styllRTF.fontStl = 0
        optionsImpressionRTFActuelles.styllRTF.fontColor = Color.Black
        Dim lenth As Integer = 0
        Dim h_func2 As Integer = 0

        optionsImpressionRTFActuelles.h(0) = 0
        optionsImpressionRTFActuelles.charSettings.centerFont = False
        optionsImpressionRTFActuelles.charSettings.modifierPositionX_Li = 0
        optionsImpressionRTFActuelles.charSettings.modifierPositionX_Ri = 0
        optionsImpressionRTFActuelles.styllRTF.indexFontActuelle = 0
        Dim posDeb As String
        ' The header after the font table is applied word by word through getFontModification,
        ' stepping to the next backslash each time; lenth and h_func2 only serve as its ByRef
        ' accumulators.
        If rtfinfos.posFinPolices < rtfinfos.texteEnteteRTF.Length Then
            posDeb = rtfinfos.texteEnteteRTF.Substring(rtfinfos.posFinPolices, rtfinfos.texteEnteteRTF.Length - rtfinfos.posFinPolices)

            While posDeb.Length > 0

                getFontModification(posDeb, optionsImpressionRTFActuelles.styllRTF, optionsImpressionRTFActuelles.charSettings, graphic, lenth, h_func2)
                Dim posx As Integer = posDeb.IndexOf("\")
                If posx < 0 Then Exit While
                posDeb = posDeb.Substring(posx + 1)
            End While
        End If
        ' \deff overrides the font number set by the header words.
        If optionsImpressionRTFActuelles.defaultFont >= 0 Then
            optionsImpressionRTFActuelles.styllRTF.indexFontActuelle = optionsImpressionRTFActuelles.defaultFont
            optionsImpressionRTFActuelles.styllRTF.nomPolice = optionsImpressionRTFActuelles.listePolicesRtf.Item(optionsImpressionRTFActuelles.styllRTF.indexFontActuelle)
        End If

        ' The body is kept aside because the measuring pass consumes texteEntete, and it is put
        ' back afterwards.
        posDeb = optionsImpressionRTFActuelles.texteEntete
        printerY = _PixelsToTwipsY(graphic.getBounds.Top)
        lenth = 0
        imprRTF(graphic, default_font, True)

        optionsImpressionRTFActuelles.texteEntete = posDeb

        ' The measuring pass changed the style and paragraph objects, so fresh ones are made and
        ' the header applied again for drawing.
        optionsImpressionRTFActuelles.styllRTF = New styleRTF
        optionsImpressionRTFActuelles.listeStyllRTF = New List(Of styleRTF)
        optionsImpressionRTFActuelles.charSettings = New charactersSettings
        optionsImpressionRTFActuelles.styllRTF.fontStl = 0
        optionsImpressionRTFActuelles.charSettings.centerFont = False
        optionsImpressionRTFActuelles.charSettings.modifierPositionX_Li = 0
        optionsImpressionRTFActuelles.charSettings.modifierPositionX_Ri = 0
        optionsImpressionRTFActuelles.styllRTF.indexFontActuelle = 0

        estTableau = False
        estFooter = False
        If rtfinfos.posFinPolices < rtfinfos.texteEnteteRTF.Length Then
            posDeb = rtfinfos.texteEnteteRTF.Substring(rtfinfos.posFinPolices, rtfinfos.texteEnteteRTF.Length - rtfinfos.posFinPolices)

            While posDeb.Length > 0
                getFontModification(posDeb, optionsImpressionRTFActuelles.styllRTF, optionsImpressionRTFActuelles.charSettings, graphic, lenth, h_func2)
                Dim posx As Integer = posDeb.IndexOf("\")
                If posx < 0 Then Exit While
                posDeb = posDeb.Substring(posx + 1)
            End While
        End If
        If optionsImpressionRTFActuelles.defaultFont >= 0 Then
            optionsImpressionRTFActuelles.styllRTF.indexFontActuelle = optionsImpressionRTFActuelles.defaultFont
            optionsImpressionRTFActuelles.styllRTF.nomPolice = optionsImpressionRTFActuelles.listePolicesRtf.Item(optionsImpressionRTFActuelles.styllRTF.indexFontActuelle)
        End If

        alignementTexte = TextAlign.Top


        optionsImpressionRTFActuelles.h(0) = 1
        optionsImpressionRTFActuelles.longueurPr(0) = 1

    End Sub
    ''' <summary>
    ''' Draws one run at printerX converted to pixels plus the left bound, and at printerY minus the
    ''' page offset. Each call moves longueurPr(0) on by one, pairing the run with the width stored
    ''' at that position during measurement, which justified text uses.
    ''' </summary>
    Public Sub imprimerTexte(ByRef graphic As clImpression, ByVal printerX As Single, ByRef textToPrint As String)

        optionsImpressionRTFActuelles.longueurPr(0) += 1
        Dim s As SizeF
        Dim marges As RectangleF = graphic.getMarginBounds
        Dim pos_x As Single = graphic.getBounds.Left
        If estTableau Then

            Dim drawstringFormat As New StringFormat

            If alignementTexte = TextAlign.VerticalLeft Or alignementTexte = TextAlign.VerticalRight Then
                drawstringFormat.FormatFlags = StringFormatFlags.DirectionVertical
            Else
                drawstringFormat.FormatFlags = 0

            End If
            graphic.drawStringFormat(textToPrint, printerFont, printerClBrush, _TwipsToPixelsX(printerX) + pos_x, _TwipsToPixelsY(printerY - optionsImpressionRTFActuelles.decalagePageY), drawstringFormat)
        Else
            If optionsImpressionRTFActuelles.charSettings.justifyFont Then
                drawStringJustified(graphic, textToPrint, printerFont, printerClBrush, _TwipsToPixelsX(printerX) + pos_x, _TwipsToPixelsY(printerY - optionsImpressionRTFActuelles.decalagePageY) + decalageHauteurFont, _TwipsToPixelsX(optionsImpressionRTFActuelles.longueurPr(optionsImpressionRTFActuelles.longueurPr(0))), graphic.getTotalSize.Width - marges.Width - pos_x)
            Else
                graphic.drawStringPos(textToPrint, printerFont, printerClBrush, _TwipsToPixelsX(printerX) + pos_x, _TwipsToPixelsY(printerY - optionsImpressionRTFActuelles.decalagePageY) + decalageHauteurFont)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Prints or measures a run, wrapping at the right margin or at the current cell's right edge.
    ''' It returns True when done, and False only when drawing with the pen already below the page
    ''' bottom; decalageY accumulates the height of the lines it adds.
    ''' </summary>
    Public Function PrintTextMultiLignes(ByRef graphic As clImpression, ByRef textToPrint As String, ByRef printerX As Single, ByRef decalageY As Integer, ByRef default_font As Font, ByVal pourMesure As Boolean, ByVal centrer As Boolean) As Boolean
        Dim s As SizeF

        Dim longueur As Single = _PixelsToTwipsX(graphic.measureStringFormat(textToPrint, printerFont, 2000, New StringFormat(StringFormatFlags.MeasureTrailingSpaces)).Width)
        If estTableau Then
            ' A current cell with a zero right edge takes no text.
            If tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableau) = 0 Then Return True
        End If
        textToPrint = textToPrint.Replace(vbLf, "")

        If pourMesure Then
        Else
            If printerY - optionsImpressionRTFActuelles.decalagePageY > _PixelsToTwipsY(graphic.getTotalSize.Height - graphic.getMarginBounds.Height - default_font.Height) Then Return False
        End If
        Dim sizeTotal As SizeF = graphic.getTotalSize
        Dim marges As RectangleF = graphic.getMarginBounds
        Dim bounds As RectangleF = graphic.getBounds()

        Dim wrap_x As Single = _PixelsToTwipsX(sizeTotal.Width - marges.Width - marges.Left)
        Dim ll As Single = wrap_x
        If estTableau Then
            wrap_x = tabInfosList(indexTableau).posXTableau + tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableau)
            ll = tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableau)
            If tabInfosList(indexTableau).colonneActuelleTableau > 0 Then ll -= tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableau - 1)
        End If
        ' Text that overflows is split on spaces and words are taken while they fit; vertical text
        ' in a table is never wrapped.
        If printerX + longueur > wrap_x And Not (estTableau And (alignementTexte = TextAlign.VerticalLeft Or alignementTexte = TextAlign.VerticalRight)) Then
            Dim words() As String = textToPrint.Split(" "c)
            Dim s1 As String = ""
            Dim xs1 As Single = 0
            Dim iw As Short = 0
            While True

                Dim s2 As String = ""
                If iw > 0 Then
                    s2 = " "
                End If
                s2 += words(iw)
                Dim xs2 As Single = _PixelsToTwipsX(graphic.measureStringFormat(s1 + s2, printerFont, 2000, New StringFormat(StringFormatFlags.MeasureTrailingSpaces)).Width)
                If printerX + xs2 > wrap_x Then
                    Exit While
                End If
                xs1 = xs2
                s1 += s2
                iw += 1
                If iw >= words.Length Then Exit While
            End While
            ' When no word fits even at the paragraph's left indent, the whole text is printed or
            ' measured as it is, so the recursion always ends.
            If printerX = optionsImpressionRTFActuelles.charSettings.modifierPositionX_Li And s1.Length = 0 Then
                If pourMesure Then
                    inc_longueur(getLongueurTexte(graphic, textToPrint.Replace(" ", "")))
                Else
                    Dim xTmp2 As Single = printerX

                    If centrer Then
                        ' Centring offsets the run by half the line width minus half the right
                        ' indent minus half the text width; with 6000, 0 and 2000 twips the run
                        ' starts 2000 twips further right.
                        xTmp2 += (ll / 2) - (optionsImpressionRTFActuelles.charSettings.modifierPositionX_Ri / 2) - (longueur / 2)
                    End If
                    imprimerTexte(graphic, xTmp2, textToPrint)
                End If
                Return True
            End If
            If s1.Length > 0 Then
                If pourMesure Then
                    inc_longueur(getLongueurTexte(graphic, s1.Replace(" ", "")))
                Else
                    Dim xTmp2 As Single = printerX
                    If centrer Then
                        xTmp2 += (ll / 2) - (optionsImpressionRTFActuelles.charSettings.modifierPositionX_Ri / 2) - (xs1 / 2)
                    End If
                    imprimerTexte(graphic, xTmp2, s1)
                End If
            Else
            End If
            baseHauteurFont = printerFont.Height
            decalageHauteurFont = 0
            printerX = optionsImpressionRTFActuelles.charSettings.modifierPositionX_Li
            If printerX < 0 Then printerX = 0

            ' In a table the next line starts at the cell's left edge plus its gap, and a first
            ' word wider than the cell makes the whole text go out on this line.
            If estTableau Then
                printerX = tabInfosList(indexTableau).posXTableau + tabInfosList(indexTableau).margeGaucheTableau
                If tabInfosList(indexTableau).colonneActuelleTableau > 0 Then
                    printerX += tabInfosList(indexTableau).taillesColonnesTableau(tabInfosList(indexTableau).colonneActuelleTableau - 1)
                End If


                Dim iSTest2 As Single = graphic.measureStringFormat(words(0), printerFont, 2000, New StringFormat(StringFormatFlags.MeasureTrailingSpaces)).Width

                If printerX + _PixelsToTwipsX(iSTest2) > wrap_x Then
                    If pourMesure Then
                        inc_longueur(getLongueurTexte(graphic, textToPrint.Replace(" ", "")))
                    Else
                        Dim xTmp2 As Single = printerX
                        If centrer Then
                            xTmp2 += ((ll / 2) - (optionsImpressionRTFActuelles.charSettings.modifierPositionX_Ri / 2) - (longueur / 2))
                        End If
                        imprimerTexte(graphic, xTmp2, textToPrint)
                    End If
                    Return True
                End If
            End If
            ' Line spacing is the font height plus 2 pixels in twips, minus 50 twips; only the
            ' drawing pass moves printerY, while decalageY records it in both passes.
            Dim interligne As Single = (_PixelsToTwipsY(printerFont.Height + 2) - 50)
            If pourMesure Then

            Else
                printerY += interligne
            End If
            decalageY += interligne

            textToPrint = ""

            ' The words left over are joined again and handled by a recursive call on the next
            ' line.
            For iMot As Integer = iw To words.Length - 1
                If iMot > iw Then textToPrint += " "
                textToPrint += words(iMot)
            Next
            Return PrintTextMultiLignes(graphic, textToPrint, printerX, decalageY, default_font, pourMesure, centrer)
        Else
            Dim interligne As Single = (_PixelsToTwipsY(printerFont.Height + 2) - 50)
            If pourMesure Then
                inc_longueur(getLongueurTexte(graphic, textToPrint.Replace(" ", "")))
            Else

                decalageY += interligne

                Dim xTmp2 As Single = printerX
                If centrer Then
                    xTmp2 += ((ll / 2) - (optionsImpressionRTFActuelles.charSettings.modifierPositionX_Ri / 2) - (longueur / 2))

                End If
                imprimerTexte(graphic, xTmp2, textToPrint)
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Spreads the free width over the gaps between words, in pixels: with lenTotal 600, lengthOri
    ''' 500 and 5 words each gap grows by 25.
    ''' </summary>
    Public Sub drawStringJustified(ByRef graphic As clImpression, ByVal texte As String, ByVal printerFont As Font, ByVal printerBrush As clBrush, ByVal x As Integer, ByVal y As Integer, ByVal lengthOri As Integer, ByVal lenTotal As Integer)
        texte = RTrim(texte)
        Dim tabT() As String = texte.Split(" "c)
        Dim xStr As Double = x
        Dim increment As Double = ((lenTotal - lengthOri) * 1.0 / (tabT.Length - 1))
        ' A gap wider than one font height, or the infinite value from dividing a positive gap by
        ' zero for a single word, draws the text unjustified.
        If increment > printerFont.Height Then
            graphic.drawStringPos(texte, printerFont, printerBrush, x, y)
            Exit Sub
        End If
        For i As Integer = 0 To tabT.Length - 1
            graphic.drawStringPos(tabT(i), printerFont, printerBrush, CSng(xStr), y)
            xStr += _TwipsToPixelsX(getLongueurTexte(graphic, (tabT(i)))) + increment
        Next

    End Sub

End Class
