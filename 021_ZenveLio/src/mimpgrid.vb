' Prints tabular grid data in three ways. The first is a line-oriented listing that goes to a
' print preview buffer, to a printer via the VB6 compatibility printer, or to a file. The second
' is a paged PrintDocument report of a Fisigrille grid that inserts per-lot billing subtotals. The
' third prints a single block of text. In the listing path, impression_grille_selection sets the
' shared state (mode, ini file, column widths, lines per page), then calls entetedatepage and
' impression_ligne_grille_variable, which both emit through imprimeligne and use eject for page
' breaks. In the report path, imprimerbordereauiris prepares column percentages and selection, and
' then each PrintPage event calls imprimerunepageiris until ligneencours reaches the row count.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility
Imports Teleservices.declare32
Namespace ZenveLio
Module mimpgrid
    '--- Variable pour les procedures d'affichage et d'impression des grilles de données

    Public Structure strpage
        ''' <summary>
        ''' Page buffer for the preview mode, indexed by the current line number mi_nlpage; eject
        ''' and impression_grille_selection clear indices 1 to 90 between pages.
        ''' </summary>
        <VBFixedArray(90)> Public ligne() As String
        Public Sub Initialize()
            ReDim ligne(90)
        End Sub
    End Structure

    ''' <summary>
    ''' Row filter used by the PrintDocument report: every row, rows flagged in a Boolean array
    ''' indexed by row, or rows whose first cell reads "OUI".
    ''' </summary>
    Public Enum typeselectionexport As Integer
        exportertout = 1
        selectionsurtableau = 2
        selectionsurpremierecolonne = 3
    End Enum

    '--- Package d'imprimantes
    Private WithEvents PrintDocumentfisigrille As New PrintDocument
    ''' <summary>
    ''' Shared printer object that every listing routine draws on when mi_optapercu is 0.
    ''' </summary>
    Private mi_imprimante As New VB6.Printer
    Public WithEvents PrintDocumentGeneral As New PrintDocument
    '--- Buffer de page d'apercu avant impression

    Public mi_pageapercu As strpage
    Public mi_fichierini As String
    ''' <summary>
    ''' Output mode tested by every listing routine: -1 fills mi_pageapercu for preview, 0 draws on
    ''' mi_imprimante, 1 writes to file number 1.
    ''' </summary>
    Public mi_optapercu As Short
    Public mi_margegauche As Short
    ''' <summary>
    ''' Current line within the page. entetedatepage resets it to 1, and each emitted line adds one.
    ''' In printer mode it also sets the vertical position as line times text height.
    ''' </summary>
    Public mi_nlpage As Short
    Public mi_maxlpage As Short
    Public mi_polimp As String
    Public mi_taillimp As Short
    ''' <summary>
    ''' Page counter for the listing; entetedatepage increments it and ejects before every page
    ''' after the first.
    ''' </summary>
    Public mi_nopage As Integer
    Public mi_enchargement As Boolean
    ''' <summary>
    ''' Width in characters of each listing column (indices 0 to 50), taken from the header text
    ''' length; a width of 0 drops that column from the output.
    ''' </summary>
    Public mi_largeurcolonne(50) As Short     '---Variables utilisees par les procedures de d'impression et d'apercu avant impression
    Public mi_deuxiemepartie As Boolean
    Public yfincadre As Integer
    ''' <summary>
    ''' Last byte position written in file number 1; each character written in file mode advances it
    ''' by one.
    ''' </summary>
    Public mi_deplafichier As Integer
    ''' <summary>
    ''' One-shot request to open the print dialog in landscape; imprimerbordereauiris clears it
    ''' after use.
    ''' </summary>
    Public forcerpaysage As Boolean
    Public bordereauiris As Boolean
    Private numeropage As Integer 'numéro de page pour impression
    Private xpage As Single 'espace gauche pour impression
    Private ypage As Single 'espace haut pour impression
    Private wpen As Pen 'stylo a ecrire (couleur)
    Private wfont As Font 'police d'écriture
    Private deplagauche As Single
    ''' <summary>
    ''' Index of the next grid row to print in the PrintDocument report; it persists between
    ''' PrintPage events so each page continues where the last one stopped.
    ''' </summary>
    Public ligneencours As Long 'pointeur pour connaitre ligne en cours d'impression Listefs
    '--- Variable pour les totaux de facturation de bordereau iris
    Private biris_monttotf As Double 'facturation
    Private biris_monttotra As Double 'remboursement amo
    Private biris_monttotrc As Double 'remboursement complementaire
    Private biris_nbfac As Integer 'nombre de factures
    ''' <summary>
    ''' Lot number of the rows currently being totalled; a change of lot triggers the subtotal line.
    ''' </summary>
    Private biris_anclot As Integer
    '--- Variables pour l'impression de la grille fisigrille
    Private fgtabsel() As Boolean
    ''' <summary>
    ''' Share of the printable width given to each column, in whole percent, computed once per
    ''' report.
    ''' </summary>
    Private tabcol() As Integer
    Private totalpages As Integer
    Private fgselection As typeselectionexport
    Public fgr As Fisigrille.Fisigrille
    ''' <summary>
    ''' Grid rows per page, after the title lines have been deducted.
    ''' </summary>
    Public linesPerPage As Integer = 72
    Public fgtitre() As String
    '===========================================================
    '---------  imprimer la grille avec perso fichier ini  -----
    Public Sub impression_ligne_grille_variable(ByRef grille As Object, ByRef noligne As Object)

        ' Builds one grid row. In preview and file mode it becomes a fixed-width text line; in
        ' printer mode each cell is drawn at its own X position.
        Dim imp As VB6.Printer = mi_imprimante
        Dim valexpr As String, xcol As Short
        Dim depxcol As Integer
        Dim textereduit As String
        valexpr = ""
        ' Running horizontal offset of the current column, in grid width units before scaling by
        ' the ini coefficient.
        depxcol = mi_margegauche

        grille.Row = noligne
        If noligne >= grille.Rows - 1 Then
            xcol = 0
        End If

        ' Reads cells through the grid's current Row/col, so setting col is what selects the cell
        ' for grille.Text.
        For xcol = 0 To grille.Cols - 1
            grille.col = xcol
            If mi_largeurcolonne(xcol) > 0 Then ' uniquement les colonnes gardées
                'pour les colonnes texte,numéro de facture et année
                If grille.Text = "" Or xcol = 0 Then
                    ' The first column and empty cells are left-padded in the text line but
                    ' right-aligned when printed.
                    valexpr = valexpr & imp_formats(grille.Text, mi_largeurcolonne(xcol)) & " "
                    ' mi_optapercu is tested as a boolean, so both preview (-1) and file (1) take
                    ' the text-line path, and only 0 draws on the printer.
                    If mi_optapercu Then
                    Else
                        imp.CurrentY = mi_nlpage * imp.TextHeight("X")
                        ' Right alignment: the column's right edge (offset plus width, times the
                        ' coefficient from the ini file, default 1) minus the printed text width.
                        imp.CurrentX = mi_margegauche + (depxcol + grille.colwidth(xcol)) * GetPrivateProfileInt("impressions", "coefficient", 1, mi_fichierini) - imp.TextWidth(grille.Text)
                        imp.Print(grille.Text)
                    End If

                    'pour les colonnes numéro de dossier, heure entree ou sortie ,numéro de lot, reçu le
                Else
                    ' Centered grid columns are right-justified in the text line and right-aligned
                    ' on paper.
                    If grille.colalignment(xcol) = 1 Then ''texte centré
                        valexpr = valexpr & imp_formatsd(grille.Text, mi_largeurcolonne(xcol)) & " "
                        If mi_optapercu Then
                        Else
                            imp.CurrentY = mi_nlpage * imp.TextHeight("X")
                            imp.CurrentX = mi_margegauche + (depxcol + grille.colwidth(xcol)) * GetPrivateProfileInt("impressions", "coefficient", 1, mi_fichierini) - imp.TextWidth(grille.Text)
                            imp.Print(grille.Text)
                        End If
                    Else
                        valexpr = valexpr & imp_formats(grille.Text, mi_largeurcolonne(xcol)) & " "
                        If mi_optapercu Then
                        Else
                            imp.CurrentY = mi_nlpage * imp.TextHeight("X")
                            ' Other columns start at the column's left edge, scaled by the same
                            ' coefficient.
                            imp.CurrentX = mi_margegauche + depxcol * GetPrivateProfileInt("impressions", "coefficient", 1, mi_fichierini)
                            If xcol < grille.Cols - 1 Then
                                If imp.TextWidth(Trim(grille.Text)) < (grille.colwidth(xcol) * GetPrivateProfileInt("impressions", "coefficient", 1, mi_fichierini)) Then
                                    imp.Print(grille.Text)

                                Else
                                    ' Text that is too wide is cut one character at a time until
                                    ' it fits the scaled column width; the last column is never
                                    ' cut.
                                    textereduit = Trim(grille.Text)
                                    Do While imp.TextWidth(textereduit) > grille.colwidth(xcol) * GetPrivateProfileInt("impressions", "coefficient", 1, mi_fichierini) And Len(textereduit) > 0
                                        textereduit = Left(textereduit, Len(textereduit) - 1)
                                    Loop
                                    imp.Print(textereduit)

                                End If
                            Else
                                imp.Print(grille.Text)
                            End If
                        End If
                    End If
                End If
            End If
            ' Advances by the grid width plus a 100-unit gap for every column, including dropped
            ' ones, so hidden columns still take space on paper.
            depxcol = depxcol + grille.colwidth(xcol) + 100
        Next
        ' In printer mode the cells are already drawn, so only the line counter advances;
        ' otherwise imprimeligne stores or writes the line and advances it.
        If mi_optapercu Then
            imprimeligne(valexpr)
        Else
            mi_nlpage = mi_nlpage + 1
        End If
    End Sub
    '================================
    '--- apercu de la ligne dans la page
    Public Sub aperculigne(ByRef Texte As Object, ByRef ligne As Object)

    End Sub
    ''' <summary>
    ''' Ends the current page in the current output mode; file mode does nothing.
    ''' </summary>
    Public Sub eject()
        Dim imp As VB6.Printer = mi_imprimante
        Dim li As Short
        Select Case mi_optapercu
            ' Preview: spins DoEvents until other code sets mi_pagesuivante, then clears the page
            ' buffer unless mi_abandon is set.
            Case -1
                structures_publiques_librairie.mi_pagesuivante = False
                While Not structures_publiques_librairie.mi_pagesuivante
                    System.Windows.Forms.Application.DoEvents()
                End While
                structures_publiques_librairie.mi_pagesuivante = False
                If structures_publiques_librairie.mi_abandon Then
                    Exit Sub
                End If
                ' Clears the page only after the user has moved on, so the buffer holds the page
                ' being viewed until then.
                For li = 1 To 90
                    mi_pageapercu.ligne(li) = ""
                Next


            Case 0

                ' Printer mode: starts a new physical page.
                imp.NewPage()

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Formats the amount with two decimals, keeps the rightmost longueur characters when too long,
    ''' and otherwise left-pads until the length exceeds longueur: 3.5 with longueur 6 gives "
    ''' 3.50", which is 7 characters.
    ''' </summary>
    Public Function imp_formatn(ByRef entree As Double, ByRef longueur As Object) As String
        'fonction pour formater le prix
        Dim sortie As String = entree.ToString("0.00")
        If Len(sortie) > longueur Then
            imp_formatn = Right(sortie, longueur)
        Else
            Do While Len(sortie) <= longueur
                sortie = " " & sortie
            Loop
            imp_formatn = sortie
        End If
    End Function
    ''' <summary>
    ''' Left-justifies: keeps the first longueur characters, or right-pads until the length exceeds
    ''' longueur, so "AB" with longueur 4 gives "AB" followed by three spaces.
    ''' </summary>
    Public Function imp_formats(ByRef entree As String, ByRef longueur As Object) As String
        Dim sortie As String = entree

        If Len(entree) > longueur Then
            imp_formats = Left(sortie, longueur)
        Else
            Do While Len(sortie) <= longueur
                sortie = sortie & " "
            Loop
            imp_formats = sortie
        End If
    End Function
    '================================
    '--- Fonction de formatage numérique
    Public Function imp_formatsd(ByRef entree As String, ByRef longueur As Object) As String
        ' Right-justifies: builds longueur - Len(entree) + 1 spaces and appends the text, so "12"
        ' with longueur 5 gives four spaces then "12". Text that is too long keeps its rightmost
        ' characters.
        Dim sortie As String = ""
        If Len(entree) > longueur Then
            imp_formatsd = Right(entree, longueur)
        Else
            Do While Len(sortie) <= longueur - Len(entree)
                sortie = sortie & " "
            Loop
            imp_formatsd = sortie & entree
        End If
    End Function

    '==================================
    '--- Procedure d'impression d'une grille avec menu
    Public Sub impression_grille_selection(ByRef ngrille As Object, ByRef entete As String, ByRef dateedition As Object, ByRef fichierini As Object, ByRef apercu As Object, ByRef tableauselection As Object)
        '-----------------------------------------------
        Dim imp As VB6.Printer = mi_imprimante
        Dim xcol As Short
        Dim rc As Short
        Dim val64 As Integer
        Dim nlignes As Short '--- Nombre de lignes par page à imprimer

        ' Header row 0 sets each column's character width to its label length, so an empty header
        ' hides that column in all rows.
        ngrille.Row = 0
        For xcol = 0 To ngrille.Cols - 1
            ngrille.col = xcol
            mi_largeurcolonne(xcol) = Len(ngrille.Text)
        Next
        ' Clears the preview buffer before the first page.
        For rc = 1 To 90
            mi_pageapercu.ligne(rc) = ""
        Next
        mi_optapercu = apercu
        mi_fichierini = fichierini
        ' Default lines per page from the ini key nbligne1 (50 if absent). Printer mode overrides
        ' it by orientation, and file mode never paginates.
        nlignes = GetPrivateProfileInt("impressions", "nbligne1", 50, mi_fichierini)
        mi_maxlpage = nlignes
        mi_maxlpage = nlignes
        mi_nopage = 0
        Select Case mi_optapercu
            Case -1
                structures_publiques_librairie.interface_librairie.montrerApercu()

            Case 0
                ' A zero return from the printer choice aborts the whole print, restoring the
                ' default cursor.
                If structures_publiques_librairie.interface_librairie.choix_imprimante() = 0 Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    Exit Sub
                End If
                ' Orientation 1 reads nblignep (default 50); any other value reads nblignel
                ' (default 40).
                If imp.Orientation = 1 Then
                    nlignes = GetPrivateProfileInt("impressions", "nblignep", 50, mi_fichierini)
                    mi_maxlpage = nlignes
                Else
                    nlignes = GetPrivateProfileInt("impressions", "nblignel", 40, mi_fichierini)
                    mi_maxlpage = nlignes
                End If


                ' GetPrivateProfileString fills the space buffer and returns the copied length, so
                ' Left(xm1, val64) yields the font name, with "Lineprinter" as the default at size
                ' 10.
                Dim xm1 As String = Space(254)
                val64 = GetPrivateProfileString("impressions", "polimp", "Lineprinter", xm1, 250, mi_fichierini)
                imp.Font = New System.Drawing.Font(Left(xm1, val64), 10, imp.Font.Style)


            Case 1
        End Select
        ' First page: title, ini header lines, the grid header row and a blank line (no blank in
        ' file mode).
        entetedatepage(entete, dateedition)
        impression_ligne_grille_variable(ngrille, 0)
        If mi_optapercu <> 1 Then imprimeligne("")
        Dim indice As Integer
        ' Rows 1 to Rows-1 are printed only when tableauselection has a true entry at the same row
        ' index.
        For indice = 1 To ngrille.Rows - 1
            If tableauselection(indice) Then
                ' Once the line counter passes mi_maxlpage, the title and column header are
                ' repeated; entetedatepage performs the eject.
                If mi_optapercu <> 1 And mi_nlpage > mi_maxlpage Then
                    entetedatepage(entete, dateedition)
                    impression_ligne_grille_variable(ngrille, 0)
                    imprimeligne("")
                End If
                impression_ligne_grille_variable(ngrille, indice)
            End If
        Next

        ' Closes the job per mode: waits for the last preview page then closes the preview, ends
        ' the printer document, or closes file number 1.
        Select Case mi_optapercu
            Case -1
                eject()
                structures_publiques_librairie.interface_librairie.fermerApercu()
            Case 0
                imp.EndDoc()
            Case 1
                FileClose(1)
        End Select
    End Sub

    '================================
    '--- imprime une ligne sur l'imprimante ou le fichier
    Public Sub imprimeligne(ByRef Texte As Object)
        Dim car As String
        Dim imp As VB6.Printer = mi_imprimante
        Dim ci As Integer
        car = Space(1)
        ' Emits one text line in the current mode; the line counter advances in every mode.
        Select Case mi_optapercu

            Case -1
                ' Preview stores the line at index mi_nlpage of the buffer.
                mi_pageapercu.ligne(mi_nlpage) = Texte

            Case 0

                ' Printer mode places the line at the left margin, at line number times the height
                ' of "X".
                imp.CurrentY = mi_nlpage * imp.TextHeight("X")
                imp.CurrentX = mi_margegauche
                imp.Print(Texte)

            Case 1
                ' File mode writes one character per position with FilePut, then CR and LF,
                ' continuing from mi_deplafichier.
                For ci = 1 To Len(Texte)
                    mi_deplafichier = mi_deplafichier + 1
                    car = Mid(Texte, ci, 1)
                    FilePut(1, car, mi_deplafichier)
                Next
                mi_deplafichier = mi_deplafichier + 1
                car = Chr(13)
                FilePut(1, car, mi_deplafichier)
                mi_deplafichier = mi_deplafichier + 1
                car = Chr(10)
                FilePut(1, car, mi_deplafichier)

            Case Else

        End Select
        ' Counted even in file mode and for unknown modes, so callers can rely on it for
        ' pagination.
        mi_nlpage = mi_nlpage + 1
    End Sub
    '================================
    '--- Imprime l'entete du listing
    Public Sub entetedatepage(ByRef Texte As String, ByRef dateetat As Object)
        Dim xm11 As String
        Dim varx As Integer
        Dim xi As Short
        mi_nlpage = 1
        mi_nopage = mi_nopage + 1

        '-----------------------------------------------

        If mi_nopage > 1 Then
            ' Page breaks happen here, so the first call of a job never ejects.
            eject()
        End If
        ' Without a valid date, 18 spaces replace the 10-character date plus its 8-space gap,
        ' keeping the title aligned.
        If IsDate(dateetat) Then

            imprimeligne(CDate(dateetat).ToString("dd/MM/yyyy") & "        " & imp_formats(Texte, 70) & "     Page : " & mi_nopage)
        Else
            imprimeligne("                  " & imp_formats(Texte, 70) & "     Page : " & mi_nopage)
        End If
        ' File output gets only the title line. Other modes print entetel1 to entetel3 even when
        ' empty (as blank lines) and entetel4 to entetel9 only when non-empty.
        If mi_optapercu <> 1 Then
            xm11 = Space(254)
            varx = GetPrivateProfileString("impressions", "entetel1", "", xm11, 250, mi_fichierini)
            imprimeligne(Left(xm11, varx))
            ''
            xm11 = Space(254)
            varx = GetPrivateProfileString("impressions", "entetel2", "", xm11, 250, mi_fichierini)
            imprimeligne(Left(xm11, varx))
            ''
            xm11 = Space(254)
            varx = GetPrivateProfileString("impressions", "entetel3", "", xm11, 250, mi_fichierini)
            imprimeligne(Left(xm11, varx))

            xm11 = Space(254)
            For xi = 4 To 9
                varx = GetPrivateProfileString("impressions", "entetel" & xi, "", xm11, 250, mi_fichierini)
                If varx > 0 Then
                    imprimeligne(Left(xm11, varx))
                End If
            Next
        End If

    End Sub
    '================================
    '--- impression d'une grille fisigrille avec une ligne par patient
    '--- et avec orientation paysage
    Public Function imprimerbordereauiris(ByRef Listefs As Fisigrille.Fisigrille, ByVal pdi As System.Windows.Forms.PrintDialog, Optional ByVal titre() As String = Nothing, Optional ByVal lignesParPage As Integer = 60, Optional ByVal lignesParPagepaysage As Integer = 45, Optional ByVal police As String = "Arial", Optional ByVal taille As Single = 10, Optional ByVal selection As typeselectionexport = typeselectionexport.exportertout, Optional ByVal tabsel() As Boolean = Nothing) As Integer
        Dim largeurTot As Integer
        Dim rajout As Long
        Dim rep As DialogResult
        Dim res As Integer
        res = 0
        ' Set to true here on every call, so the lot totals below are always reset and lot
        ' subtotals are always printed.
        bordereauiris = True
        fgr = Listefs
        ligneencours = 0

        ' Sized to the column count, indexed by column.
        ReDim tabcol(fgr.Columns.Count)
        '--- Calcul de la largeur totale des colonnes : c'est la base pour 100 % a repartir entre les colonnes
        If bordereauiris Then
            biris_anclot = 0
            biris_monttotf = 0
            biris_monttotra = 0
            biris_monttotrc = 0
            biris_nbfac = 0
        End If
        largeurTot = 0
        ' The total adds 1 per column and is capped at the grid width. Widths 100, 200 and 300
        ' give 603, hence 17, 33 and 50 percent after rounding to Integer.
        For rajout = 0 To fgr.Columns.Count - 1
            largeurTot = largeurTot + fgr.Columns(CInt(rajout)).Width + 1
        Next
        '--- Regler le bug de largeurs supérieures à 100%
        If largeurTot > fgr.Width Then
            largeurTot = fgr.Width
        End If

        '--- Calcul des pourcentages
        For rajout = 0 To fgr.Columns.Count - 1
            tabcol(rajout) = (fgr.Columns(CInt(rajout)).Width * 100) / largeurTot

        Next
        fgselection = selection
        fgtabsel = tabsel
        '--- Controles de validité du tableau de selection
        If selection = typeselectionexport.selectionsurtableau Then
            ' A table selection needs an array whose upper bound equals the row count; otherwise
            ' the function returns -2 before any dialog.
            If tabsel Is Nothing Then
                res = -2
                Return res
            Else
                If Not UBound(tabsel) = fgr.RowCount Then
                    res = -2
                    Return res
                End If
            End If
        End If
        ligneencours = 0
        numeropage = 0
        fgtitre = titre
        '---- les valeurs initiales de la police et du stylo sont définies dans la liste pas ici,donc modifiable par l'utilisateur
        wfont = New Font(police, taille, FontStyle.Regular)
        wpen = Pens.Black

        rajout = 0
        If forcerpaysage Then

            ' Sets landscape on the dialog's defaults so the dialog opens in landscape, then
            ' clears the request.
            pdi.PrinterSettings.DefaultPageSettings.Landscape = True
            forcerpaysage = False
        End If
        ' Cancel prints nothing and still returns 0.
        rep = pdi.ShowDialog
        If rep <> DialogResult.Cancel Then 'valider est activé
            PrintDocumentfisigrille.PrinterSettings = pdi.PrinterSettings
            PrintDocumentfisigrille.DefaultPageSettings.Landscape = pdi.PrinterSettings.DefaultPageSettings.Landscape
            'lignes par page dépend de l'orientation de la page=papier
            If pdi.PrinterSettings.DefaultPageSettings.Landscape = False Then 'portrait

                ' UBound(fgtitre) title lines are deducted from the rows per page: a three-line
                ' title with 60 lines leaves 58 grid rows.
                If fgtitre Is Nothing Then
                    linesPerPage = lignesParPage
                Else
                    linesPerPage = lignesParPage - UBound(fgtitre)
                End If
            Else 'paysage
                If fgtitre Is Nothing Then
                    linesPerPage = lignesParPagepaysage
                Else
                    linesPerPage = lignesParPagepaysage - UBound(fgtitre)
                End If
            End If

            ' Page count shown by %totalpages: 120 rows at 45 per page gives Fix(2.67) + 1 = 3.
            totalpages = Fix(fgr.RowCount / linesPerPage) + 1
            ' Print raises PrintPage repeatedly; the handler drives imprimerunepageiris until no
            ' rows remain.
            PrintDocumentfisigrille.Print()

        End If
        imprimerbordereauiris = res
    End Function
    '---
    Private Sub imprimerentete(ByRef e As System.Drawing.Printing.PrintPageEventArgs, ByVal titre() As String)
        Dim li As Integer
        ' Draws each non-null title line after substituting its tokens, moving down one text
        ' height per line.
        If titre IsNot Nothing Then
            ' --- Fisigrille imprime eleme un titre (%page par exemple)
            For li = 0 To UBound(titre)
                If Not titre(li) Is Nothing Then
                    Dim zre As String
                    zre = titre(li)
                    ' Tokens are replaced case-insensitively, and %datell precedes %datel and
                    ' %date so the longer tokens are not consumed by the shorter ones.
                    zre = Replace(zre, "%page", Format(numeropage, "#####"), , , CompareMethod.Text)
                    zre = Replace(zre, "%datell", Format(Now, "dddd d MMMM yyyy"), , , CompareMethod.Text)
                    zre = Replace(zre, "%datel", Format(Now, "dd MMMM yyyy"), , , CompareMethod.Text)
                    zre = Replace(zre, "%date", Format(Now, "dd/MM/yyyy"), , , CompareMethod.Text)
                    zre = Replace(zre, "%totalpages", Format(totalpages, "#####"), , , CompareMethod.Text)
                    e.Graphics.DrawString(zre, wfont, wpen.Brush, xpage, ypage)
                    ypage = ypage + e.Graphics.MeasureString("X", wfont).Height
                End If
            Next
        End If
        ' Column headers are truncated to their column share and laid out with the same offsets as
        ' the data rows.
        If fgr.ColumnHeadersVisible Then

            deplagauche = e.MarginBounds.Left / 15 'pour que la première colonne soit positionnée au même endroit
            For li = 0 To fgr.ColumnCount - 1
                xpage = deplagauche
                e.Graphics.DrawString(tronquealalargeur(fgr.Columns(li).HeaderText, li, e), wfont, wpen.Brush, xpage, ypage)
                deplagauche = deplagauche + decalagecolonne(li, e)
            Next
            ypage = ypage + e.Graphics.MeasureString("X", wfont).Height
        End If
    End Sub
    '--------------------------------
    Public Sub imprimerunepageiris(ByRef e As System.Drawing.Printing.PrintPageEventArgs)
        Dim i As Integer = 0
        Dim loktot As Boolean
        Dim metdefoot As String = ""
        Dim ligneentete As String = ""
        Dim contenucellule As String = ""
        ' Each page restarts from the top-left margin, divided by 15 like every other margin-based
        ' position in this report.
        xpage = e.MarginBounds.Left / 15
        ypage = e.MarginBounds.Top / 15

        ' Used by the %page token, so it must be incremented before the header is drawn.
        numeropage = numeropage + 1

        If ligneencours < fgr.Rows.Count Then 'il reste des lignes a imprimer
            ' Column 10 of the next row is split into its first 2 characters, characters 4 to 6
            ' and the last 3. The label built from them replaces the second-to-last title line
            ' when the title has at least two lines.
            contenucellule = fgr.Rows(ligneencours).Cells(10).Value
            metdefoot = donnpatient.libelledestinataire(Left(contenucellule, 2), Mid(contenucellule, 4, 3), Right(contenucellule, 3), False)
            If metdefoot <> "" AndAlso fgtitre IsNot Nothing AndAlso UBound(fgtitre) >= 1 Then
                fgtitre(UBound(fgtitre) - 1) = metdefoot
            End If
        End If
        '
        '--- Impression de l'entete
        If Not fgtitre Is Nothing Then
            imprimerentete(e, fgtitre)
            ' The title lines are already deducted from linesPerPage.
        End If
        '
        '--- Impression de la grille

        deplagauche = e.MarginBounds.Left / 15 'pour que la première colonne soit positionnée au même endroit
        Dim gt As Short
        ' At most linesPerPage rows are drawn per page. Unselected rows are consumed without
        ' counting toward the limit or drawing anything.
        While i < linesPerPage And ligneencours < fgr.Rows.Count
            loktot = True
            ' With Option Compare Text, the "OUI" test on the first cell ignores case.
            If fgselection = typeselectionexport.selectionsurtableau Then
                If Not fgtabsel(ligneencours) Then
                    loktot = False
                End If
            ElseIf fgselection = typeselectionexport.selectionsurpremierecolonne Then
                ' Controle de la colonne n°1
                If Not fgr.Rows(ligneencours).Cells(0).Value = "OUI" Then
                    loktot = False
                End If
            End If
            If bordereauiris Then
                '--- lignes pour calcul des totaux sur le changement de lot de facturation
                If numeropage = 1 And ligneencours = 0 Then
                    ' The first row of the report sets the starting lot, taken from column 1
                    ' through modimp.apresslash.
                    biris_anclot = Val(modimp.apresslash(fgr.Rows(ligneencours).Cells(1).Value))
                End If
            End If

            If loktot = True Then
                ' A lot change prints the subtotal of the previous lot, resets the totals to the
                ' new lot and ends the page without consuming the row, so the next page begins
                ' with that row.
                If biris_anclot <> Val(modimp.apresslash(fgr.Rows(ligneencours).Cells(1).Value)) Then
                    imprimeligne("", e)
                    imprimeligne("Lot : " & Format(biris_anclot, "####0") & " Nombre de factures : " & Format(biris_nbfac, "##0") & " Total facturation : " & Format(biris_monttotf, "####0.00") & " Total remboursement AMO: " & Format(biris_monttotra, "####0.00") & " Total remboursement Comp: " & Format(biris_monttotrc, "####0.00"), e)
                    imprimeligne("", e)
                    biris_anclot = Val(modimp.apresslash(fgr.Rows(ligneencours).Cells(1).Value))
                    biris_monttotf = 0
                    biris_monttotra = 0
                    biris_monttotrc = 0
                    biris_nbfac = 0
                    Exit Sub
                End If
                For gt = 0 To fgr.ColumnCount - 1
                    ' DBNull cells draw nothing, but the column offset still advances.
                    If Not IsDBNull(fgr.Rows(ligneencours).Cells(gt).Value) Then
                        If estaligneadroite(ligneencours, gt) Then
                            ' Right-aligned cells end 10 units before the column's right edge:
                            ' column start plus share, minus the text width.
                            xpage = deplagauche + decalagecolonne(gt, e) - e.Graphics.MeasureString(tronquealalargeur(Trim(fgr.Rows(ligneencours).Cells(gt).Value), gt, e), wfont).Width - 10
                            e.Graphics.DrawString(tronquealalargeur(Trim(fgr.Rows(ligneencours).Cells(gt).Value), gt, e), wfont, wpen.Brush, xpage, ypage)
                        Else
                            xpage = deplagauche
                            e.Graphics.DrawString(tronquealalargeur(Trim(fgr.Rows(ligneencours).Cells(gt).Value), gt, e), wfont, wpen.Brush, xpage, ypage)
                        End If
                    End If
                    deplagauche = deplagauche + decalagecolonne(gt, e)
                Next gt
                '-----------------------------------------------
                ' calcul partiel par lot de la facturation
                biris_nbfac = biris_nbfac + 1
                ' Columns 7, 8 and 9 hold the billed, AMO-reimbursed and complementary-reimbursed
                ' amounts summed for the lot.
                biris_monttotf = biris_monttotf + CDbl(fgr.Rows(ligneencours).Cells(7).Value)
                biris_monttotra = biris_monttotra + CDbl(fgr.Rows(ligneencours).Cells(8).Value)
                biris_monttotrc = biris_monttotrc + CDbl(fgr.Rows(ligneencours).Cells(9).Value)
                '-----------------------------------------------
                ypage = ypage + e.Graphics.MeasureString("X", wfont).Height
            End If
            ' Advances over every examined row, selected or not, and resets X for the next row.
            ligneencours = ligneencours + 1
            deplagauche = e.MarginBounds.Left / 15
            If loktot Then i = i + 1
        End While
        '-----------------------------------------------
        ''derniere page
        If ligneencours = fgr.RowCount Then
            ' After the last row has been consumed, the totals of the final lot close the report.
            imprimeligne("", e)
            imprimeligne("Lot : " & Format(biris_anclot, "####0") & " Nombre de factures : " & Format(biris_nbfac, "##0") & " Total facturation : " & Format(biris_monttotf, "####0.00") & " Total remboursement AMO: " & Format(biris_monttotra, "####0.00") & " Total remboursement Comp: " & Format(biris_monttotrc, "####0.00"), e)
            imprimeligne("", e)
        End If
    End Sub
    ''' <summary>
    ''' Draws one line at the current left offset and moves down one text height.
    ''' </summary>
    Private Sub imprimeligne(ByVal texte As String, ByRef e As System.Drawing.Printing.PrintPageEventArgs)
        xpage = deplagauche
        e.Graphics.DrawString(texte, wfont, wpen.Brush, xpage, ypage)
        ypage = ypage + e.Graphics.MeasureString("X", wfont).Height
    End Sub
    ''' <summary>
    ''' Appends characters while the text built so far plus 10 stays below the column's share of the
    ''' page width minus twice the scaled margin; otherwise it appends ".." and stops. Text that
    ''' fits is returned whole, and empty input returns "".
    ''' </summary>
    Private Function tronquealalargeur(ByVal texteentree As String, ByVal colonne As Short, ByRef e As System.Drawing.Printing.PrintPageEventArgs) As String
        Dim i As Short
        Dim resultat As String = ""
        Dim largeurCar As Single = 0
        For i = 1 To Len(texteentree)
            largeurCar = e.Graphics.MeasureString(resultat, wfont).Width
            If largeurCar + 10 >= (e.PageBounds.Width - 2 * e.MarginBounds.Left / 15) * tabcol(colonne) / 100 Then
                resultat = resultat & ".."
                Exit For
            Else
                resultat = resultat & Mid(texteentree, i, 1)
            End If
        Next
        largeurCar = e.Graphics.MeasureString(resultat, wfont).Width
        Return resultat
    End Function
    '--- utilité
    Private Function estaligneadroite(ByVal ligne As Integer, ByVal colonne As Integer) As Boolean
        Dim retour As Boolean = False
        ' True for any of the three right alignments in the cell's inherited style.
        If fgr.Rows(ligne).Cells(colonne).InheritedStyle.Alignment = DataGridViewContentAlignment.MiddleRight Or fgr.Rows(ligne).Cells(colonne).InheritedStyle.Alignment = DataGridViewContentAlignment.TopRight Or fgr.Rows(ligne).Cells(colonne).InheritedStyle.Alignment = DataGridViewContentAlignment.BottomRight Then
            retour = True
        End If
        Return retour
    End Function
    ''' <summary>
    ''' Width of a column in drawing units: for a page width of 850, a margin of 100 and a 17
    ''' percent share, (850 - 13.33) * 17 / 100 is about 142.
    ''' </summary>
    Private Function decalagecolonne(ByVal colonne As Short, ByRef e As System.Drawing.Printing.PrintPageEventArgs) As Integer
        Return (e.PageBounds.Width - 2 * e.MarginBounds.Left / 15) * tabcol(colonne) / 100
    End Function
    ' Déclenche la méthode aux pages successives jusqu'à la dernière
    Private Sub PrintDocumentfisigrille_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocumentfisigrille.PrintPage
        ' HasMorePages stays true while rows remain, including after a page ended early on a lot
        ' change.
        imprimerunepageiris(e)
        If ligneencours < fgr.RowCount Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False

        End If
    End Sub
    ' Impression d'une zone de texte...
    Private zoneTexteImpression As String
    ''' <summary>
    ''' Keeps the text in a module field for the handler, then prints it on one page with a new
    ''' PrintDocument.
    ''' </summary>
    Public Sub imprimerZoneTexte(ByVal texte As String)
        zoneTexteImpression = texte
        Dim ptex As New PrintDocument
        AddHandler ptex.PrintPage, AddressOf imprimer_zone_texte
        ptex.Print()
    End Sub
    ' Imprime la zone de texte
    Public Sub imprimer_zone_texte(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Using zoneFont As New Font("Arial", 10)
            ' Draws the whole text in Arial 10 at an offset of 10 from mi_margegauche and
            ' mi_nlpage; since HasMorePages is never set, only one page is produced.
            e.Graphics.DrawString(zoneTexteImpression, zoneFont, Brushes.Black, mi_margegauche + 10, mi_nlpage + 10)
        End Using
    End Sub

End Module
End Namespace
