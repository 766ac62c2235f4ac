Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Imports Teleservices
Partial Friend Class frmdocument
	Inherits System.Windows.Forms.Form
	
    'Ecriture du seul texte de la posologie, sur la ligne qui suit la ligne du medicament.
    'Cette méthode est utilisée pour l'édition du document et l'impression.
    Public Sub mededi_poso(ByRef graph As System.Drawing.Graphics, ByVal pto As Short, ByVal terminal As Short, ByVal c2 As Integer, ByVal c3 As Integer, ByVal height_max As Integer, ByVal s_renouv As String)

        Dim lg_comp As Integer

        Dim bLigne As Boolean
        Dim comp_med As String
        Dim s_num As Integer
        Dim sl As String
        Dim j As Integer
        Dim sfmt As String
        Dim num_fmt As Integer
        Dim s_tmp As String

        Dim Pen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(c2)) 'Ecriture du texte en noir

        feuille_font = VB6.FontChangeSize(feuille_font, 8.25!)
        feuille_font = VB6.FontChangeBold(feuille_font, False)

        tdocu(pto).nom_poso = ""
        comp_med = tdocu(pto).Posologie
        ' The reads from comp_med must keep this order and count: element count, then for each
        ' element unit, unit record, frequency, frequency record, duration, duration record and
        ' comment, then the renewal code.
        lg_comp = CInt(StringUtil.ExtrNum(comp_med, 0))
        For j = 1 To lg_comp '------------------------------- Boucle sur chaque élément de la posologie

            sfmt = ""
            s_tmp = StringUtil.Extr(comp_med, 0) '------ Transformer la posologie (chaine string) en 3 chaines string
            AnalyseUnitePoso(s_tmp, a_unite_poso, a_quart_poso, 0, False)
            num_fmt = CInt(Val(a_unite_poso))
            s_num = CInt(StringUtil.ExtrNum(comp_med, 0))

            ' Unit text is written only when there is an amount or a fraction and the unit record
            ' number is above zero.
            If (a_unite_poso <> "" Or a_quart_poso <> "") And s_num > 0 Then
                SelEnrTb(s_num, unite, 0, "")

                s_tmp = ""
                ' With unit part "2" and a fraction part, the amount reads "2 +" followed by the
                ' fraction. A zero unit part leaves only the fraction.
                If num_fmt > 0 Then s_tmp = s_tmp & a_unite_poso
                If a_quart_poso <> "" Then
                    If num_fmt > 0 Then s_tmp = s_tmp & " +"
                    s_tmp = s_tmp & a_quart_poso
                End If

                sfmt = sfmt & BasCommun.Transformer(s_tmp, unite.Fields("nom_edition").Value, num_fmt) & "  "
            End If

            '----------------------------------------------------- 
            'Chaine de transformation de la Fréquence
            num_fmt = CInt(StringUtil.ExtrNum(comp_med, 0))
            ' The record number is read even when the frequency is zero, so the next field stays
            ' aligned.
            s_num = CInt(StringUtil.ExtrNum(comp_med, 0))
            If num_fmt > 0 Then
                SelEnrTb(s_num, Frequence, 0, "")
                sfmt = sfmt & BasCommun.Transformer(num_fmt, Frequence.Fields("nom_edition").Value) & "  "
            End If

            '------------------------------------------------------
            'Chaine de transformation de la Durée
            num_fmt = CInt(StringUtil.ExtrNum(comp_med, 0))
            ' The record number is read even when the duration is zero, so the comment field stays
            ' aligned.
            s_num = CInt(StringUtil.ExtrNum(comp_med, 0))
            If num_fmt > 0 Then
                SelEnrTb(s_num, Duree, 0, "")
                sfmt = sfmt & BasCommun.Transformer(num_fmt, Duree.Fields("nom_edition").Value) & "  "
            End If

            'Si on en arrive là c'est qu'il y a un élément de posologie.
            If tdocu(pto).nom_poso <> "" Then tdocu(pto).nom_poso = tdocu(pto).nom_poso & " / "
            tdocu(pto).nom_poso = tdocu(pto).nom_poso & sfmt

            sl = sfmt
            bLigne = False

            If Len(sl) > 0 Then

                bLigne = True

                feuille_y = feuille_y + 5
                ' Traiter le retour ligne dans la posologie
                Call ImprimeChainenew(graph, feuille_font, Pen, 10, feuille_y, sl, feuille, 2, 0, 0)

            End If

            ' The comment is read before the class test, so for class 16 it is skipped without
            ' shifting the renewal code.
            sl = StringUtil.Extr(comp_med, 0)
            If Len(sl) > 0 And NumClasseDoc <> 16 Then
                feuille_font = VB6.FontChangeSize(feuille_font, 8.25!)
                feuille_font = VB6.FontChangeBold(feuille_font, False)
                Pen.Dispose()
                Pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(c3))
                feuille_font = VB6.FontChangeItalic(feuille_font, True)


                feuille_y = feuille_y + 5
                ' Traiter le retour ligne dans la posologie
                Call ImprimeChainenew(graph, feuille_font, Pen, 10, feuille_y, sl, feuille, 0, 0, 0)

                feuille_font = VB6.FontChangeItalic(feuille_font, False)
            End If

        Next j

        If terminal = 1 Then 'bon ici c'est la même taille pour OOL et G5
            feuille_font = VB6.FontChangeSize(feuille_font, 10)
            feuille_font = VB6.FontChangeBold(feuille_font, False)


            Pen.Dispose()
            If c3 = &HC0C0C0 Then 'pour OOL
                Pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(c3))
            Else
                ' As an OLE colour &HFF is pure red. The grey branch keeps the pen from c3.
                Pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(&HFF))
            End If
            feuille_font = VB6.FontChangeItalic(feuille_font, False)
        End If

        ' The renewal code is the last field: 0 prints nothing, 1 to 5 prints a count, 6 prints
        ' "not renewable", and any other value prints nothing.
        num_fmt = CInt(StringUtil.ExtrNum(comp_med, 0))
        Select Case num_fmt

            Case 0 '------------ Pas de texte pour le renonduvellement

            Case 1 To 5
                feuille_y = feuille_y + 20
                ' Str puts a leading space before positive numbers, so 3 gives "( à renouveler 3
                ' fois )".
                Call ImprimeChainenew(graph, feuille_font, Pen, 10, feuille_y, "( à renouveler" & Str(num_fmt) & " fois )", feuille, 10, 0, 0)

            Case 6 'A ne pas renouveler
                feuille_y = feuille_y + 20
                Call ImprimeChainenew(graph, feuille_font, Pen, 10, feuille_y, "( à ne pas renouveler )", feuille, 5, 0, 0)

        End Select
        Pen.Dispose()

    End Sub
	
	
	'Ecriture du seul texte de la posologie, sur la ligne qui suit la ligne du medicament.
	'Cette méthode est utilisée pour l'édition du document et l'impression.
	Public Sub mededi_poso_new(ByRef ev As PrintPageEventArgs, ByRef graphic As Graphics, ByVal pto As Short, ByVal pourMesure As Boolean, ByVal c2 As Integer, ByVal c3 As Integer, ByVal height_max As Integer, ByVal s_renouv As String)
		
		Dim lg_comp As Integer
		
		Dim bLigne As Boolean
		
		Dim comp_med As String
		Dim s_num As Integer
		Dim sl As String
		Dim j As Integer
		Dim sfmt As String
		Dim num_fmt As Integer
		Dim s_tmp As String
		Dim fsize As Integer

        Dim Pen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(c2))
		
        'deb modif
        ImprimanteUtil.printerFont = New System.Drawing.Font(ImprimanteUtil.printerFont.FontFamily, 10 * Imprimante.zoom)
        'fin modif
		
		tdocu(pto).nom_poso = ""
		comp_med = tdocu(pto).Posologie
		' These reads follow the same field order as in mededi_poso, so both must change together.
		lg_comp = CInt(StringUtil.ExtrNum(comp_med, 0))
		For j = 1 To lg_comp '------------------------------- Boucle sur chaque élément de la posologie
			
			sfmt = ""
			s_tmp = StringUtil.Extr(comp_med, 0) '------ Transformer la posologie (chaine string) en 3 chaines string
			AnalyseUnitePoso(s_tmp, a_unite_poso, a_quart_poso, 0, False)
			num_fmt = CInt(Val(a_unite_poso))
			s_num = CInt(StringUtil.ExtrNum(comp_med, 0))
			
			If (a_unite_poso <> "" Or a_quart_poso <> "") And s_num > 0 Then 
				SelEnrTb(s_num, unite, 0, "")
				
				s_tmp = ""
				If num_fmt > 0 Then s_tmp = s_tmp & a_unite_poso
				If a_quart_poso <> "" Then 
					If num_fmt > 0 Then s_tmp = s_tmp & " +"
					s_tmp = s_tmp & a_quart_poso
				End If
				
				sfmt = sfmt & BasCommun.Transformer(s_tmp, unite.Fields("nom_edition").Value, num_fmt) & "  "
			End If
			
			'----------------------------------------------------- Chaine de transformation de la Fréquence
			num_fmt = CInt(StringUtil.ExtrNum(comp_med, 0))
			s_num = CInt(StringUtil.ExtrNum(comp_med, 0))
			If num_fmt > 0 Then 
				SelEnrTb(s_num, Frequence, 0, "")
				sfmt = sfmt & BasCommun.Transformer(num_fmt, Frequence.Fields("nom_edition").Value) & "  "
			End If
			
			'------------------------------------------------------ Chaine de transformation de la Durée
			num_fmt = CInt(StringUtil.ExtrNum(comp_med, 0))
			s_num = CInt(StringUtil.ExtrNum(comp_med, 0))
			If num_fmt > 0 Then 
				SelEnrTb(s_num, Duree, 0, "")
				sfmt = sfmt & BasCommun.Transformer(num_fmt, Duree.Fields("nom_edition").Value) & "  "
			End If
			
			'Si on en arrive là c'est qu'il y a un élément de posologie.
			If tdocu(pto).nom_poso <> "" Then tdocu(pto).nom_poso = tdocu(pto).nom_poso & " / "
			tdocu(pto).nom_poso = tdocu(pto).nom_poso & sfmt
			
			sl = sfmt
			bLigne = False
			
			If Len(sl) > 0 Then 
				
				bLigne = True
				
				If j > 1 Then 
					' Later elements are prefixed with "Puis " and use an underlined font at the
					' current size.
					ImprimanteUtil.printerFont = New System.Drawing.Font(ImprimanteUtil.printerFont.FontFamily, ImprimanteUtil.printerFont.SizeInPoints, System.Drawing.FontStyle.Underline)
					ImprimeChaineNewPrinter(ev, graphic, "Puis ", Imprimante, pourMesure, 10, 15, height_max, True)
					ImprimeChaineNewPrinter(ev, graphic, sl, Imprimante, pourMesure, 10, 15, height_max, True)
				Else
					' The first element drops any style and rounds the size to whole points, so
					' 12.5 becomes 12.
					fsize = CInt(ImprimanteUtil.printerFont.SizeInPoints)
					ImprimanteUtil.printerFont = New System.Drawing.Font(ImprimanteUtil.printerFont.FontFamily, fsize)
					ImprimeChaineNewPrinter(ev, graphic, sl, Imprimante, pourMesure, 10, 15, height_max, True)
					ImprimanteUtil.printerY = ImprimanteUtil.printerY + 10
				End If
				
			End If
			
			sl = StringUtil.Extr(comp_med, 0)
			If Len(sl) > 0 And NumClasseDoc <> 16 Then 
				' The comment is printed in italic at 10 * zoom, indented 25 instead of 10.
				ImprimanteUtil.printerFont = New System.Drawing.Font(ImprimanteUtil.printerFont.FontFamily, 10 * Imprimante.zoom, System.Drawing.FontStyle.Italic)
				ImprimeChaineNewPrinter(ev, graphic, sl, Imprimante, pourMesure, 25, 15, height_max, True)
			End If
			
		Next j
		
		num_fmt = CInt(StringUtil.ExtrNum(comp_med, 0))
		Select Case num_fmt
			
			Case 0 '------------ Pas de texte pour le renonduvellement
				
			Case 1 To 5
				' The blank line is printed 6 pt smaller as a half-height spacer, and the next
				' line restores the size. The current size must be above 6 pt, or the Font
				' constructor throws.
				ImprimanteUtil.printerFont = New System.Drawing.Font(ImprimanteUtil.printerFont.FontFamily, ImprimanteUtil.printerFont.SizeInPoints - 6)
				ImprimeChaineNewPrinter(ev, graphic, " ", Imprimante, pourMesure, 0, 0, height_max, True)
				ImprimanteUtil.printerFont = New System.Drawing.Font(ImprimanteUtil.printerFont.FontFamily, ImprimanteUtil.printerFont.SizeInPoints + 6)
				' The renewal wording comes from the caller through s_renouv. The "not renewable"
				' wording is fixed.
				ImprimeChaineNewPrinter(ev, graphic, "( " & s_renouv & Str(num_fmt) & " fois )", Imprimante, pourMesure, 15, 7, height_max, True)
			Case 6 'A ne pas renouveler
				ImprimanteUtil.printerFont = New System.Drawing.Font(ImprimanteUtil.printerFont.FontFamily, ImprimanteUtil.printerFont.SizeInPoints - 6)
				ImprimeChaineNewPrinter(ev, graphic, " ", Imprimante, pourMesure, 0, 0, height_max, True)
				ImprimanteUtil.printerFont = New System.Drawing.Font(ImprimanteUtil.printerFont.FontFamily, ImprimanteUtil.printerFont.SizeInPoints + 6)
				ImprimeChaineNewPrinter(ev, graphic, "( à ne pas renouveler )", Imprimante, pourMesure, 15, 7, height_max, True)
				
		End Select
		
	End Sub
	
	'    Environ un cinquieme de page est retiré du haut de la feuille pour arriver
	'    à laisser un espace blanc pour le scotch.
	Public Sub edi_fin_ligne(ByVal terminal As Short, ByVal Flg_Os_NT As Boolean, ByVal height_max As Integer)
		
		Dim fsize As Integer
		
		Select Case terminal
			
			Case 1 'OOL_3
				
			Case 3 'G5
				' CInt rounds the size to whole points, so 8.25 becomes 8. Only terminal 3 changes
				' anything.
				fsize = CInt(pmesure.Font.SizeInPoints)
				pmesure.Font = VB6.FontChangeSize(pmesure.Font, fsize)
			Case 2 'ST3
				
		End Select
		
	End Sub
	
	''' <summary>
	''' Paints the prescription starting at the scrolled-to row, with the renewal banner, the ALD
	''' separator, colour-coded rows and price totals. feuille_y is the shared vertical cursor and
	''' is reset here.
	''' </summary>
	Private Sub edi_ordo_paint(ByRef pt_sel As Short, ByRef graph As System.Drawing.Graphics)

        Dim j As Short
        Dim npt As Short
        Dim oldCursor As System.Windows.Forms.Cursor

        oldCursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor 'Affichage d'un sablier de patientation pendant le formatage

        feuille_y = 0 'Curseur d'écriture à zéro // Ecriture en haut de page

        feuille_font = VB6.FontChangeItalic(feuille_font, False)
        ' The title size is scaled by KEcran, so 1.25 gives 15 pt.
        feuille_font = VB6.FontChangeSize(feuille_font, CSng(12 * KEcran))
        feuille_font = VB6.FontChangeBold(feuille_font, False)
        feuille_font = VB6.FontChangeUnderline(feuille_font, True)

        Dim Brush As New System.Drawing.SolidBrush(System.Drawing.Color.Red)
        Select Case tdocu(0).renouv
            Case 0 '------------ Pas de texte pour le renonduvellement

            Case 1 To 5
                graph.DrawString("Ordonnance à renouveler " & Str(tdocu(0).renouv) & " fois", feuille_font, Brush, New Point(10, 10))
                ' The list starts 30 below the top when a renewal banner is drawn.
                feuille_y = feuille_y + 30
            Case 6 'A ne pas renouveler
                graph.DrawString("Ordonnance à ne pas renouveler", feuille_font, Brush, New Point(10, 10))
                feuille_y = feuille_y + 30
        End Select

        Brush.Dispose()
        feuille_font = VB6.FontChangeUnderline(feuille_font, False)

        top_ald = feuille_y 'Repère la division entre médic ordinaires et ALD sur la zone d'écriture
        hauteur_ald = 0
        top_nald = 0
        hauteur_nald = 0
        top_titre = 0
        hauteur_titre = 0


        'Modification pour résoudre le problème du défilement non pris en compte
        If ascenseur.Value < 1 Then

            Try ' On lance en exception dans le cas ou le Scroll n'est pas actif

                ascenseur.Minimum = 1 ' Rows run from 1 (tedi(0) holds the count); the Value follows the Minimum.

            Catch ex As Exception

            End Try

        End If

        ' tedi(0).pt holds the row count, and tedi(j).pt is the row's index into tdocu.
        For j = ascenseur.Value To tedi(0).pt
            npt = tedi(j).pt

            ' The separator goes before the first non-ALD row. It is grey when no row is selected
            ' (pt_mouse_down = -1).
            If j = nb_ald + 1 Then
                If pt_mouse_down = -1 Then
                    EditionSeparateurAld(RGB(192, 192, 192), graph)
                Else
                    EditionSeparateurAld(IdCouleurAld, graph)
                End If
                feuille_y = feuille_y + 15
            End If
            ' When this list is not empty it must hold an entry for every row up to tedi(0).pt,
            ' since it is indexed by j - 1.
            If listeYbtModification.Count > 0 Then
                listeYbtModification.Item(CInt(j - 1)) = feuille_y
            End If

            ' The title is drawn only once, above the first visible row.
            If j = ascenseur.Value Then
                edi_titre(npt, 1, graph)
            End If

            ' Colour priority: selected row grey, then drug or terrain interaction, then forbidden
            ' or RMO (unless bpref(16)) in magenta, then a negative box count in grey, otherwise
            ' black.
            If j = pt_mouse_down Then
                edi_med(j, RGB(192, 192, 192), RGB(192, 192, 192), RGB(192, 192, 192), graph)
            ElseIf tdocu(npt).inter_med > 0 Or tdocu(npt).inter_terrain > 0 Then
                edi_med(j, select_color_ordo(npt), 0, 0, graph)
            ElseIf tdocu(npt).inter_interdit > 0 Or (tdocu(npt).inter_rmo > 0 And bpref(16) = False) Then
                edi_med(j, RGB(255, 0, 255), 0, 0, graph)
            ElseIf tdocu(npt).nb_boite < 0 Then
                edi_med(j, RGB(128, 128, 128), 0, 0, graph)
            Else
                edi_med(j, 0, 0, 0, graph)
            End If

        Next j

        ' After the loop j is tedi(0).pt + 1, so when every row is ALD (nb_ald equals the count)
        ' the separator is still drawn after the last row.
        If j = nb_ald + 1 Then EditionSeparateurAld(IdCouleurAld, graph)

        hauteur_nald = feuille_y
        ' Prices are held in cents. With prix 1250 and PrixSS 800 the amounts are 12.5, 8 and 4.5.
        If tdocu(0).prix > 0 Then
            memo.Text = "Total : " & BasChaine.PrixCadre(tdocu(0).prix / 100) & BasChaine.CrLf & "Rmb Sécu : " & BasChaine.PrixCadre(tdocu(0).PrixSS / 100) & BasChaine.CrLf & "Reste : " & BasChaine.PrixCadre((tdocu(0).prix - tdocu(0).PrixSS) / 100)
        Else
            memo.Text = ""
        End If
        ' The bar's highest reachable Value is Maximum - LargeChange + 1, so this lets the top row
        ' reach the last entry. With 12 rows and LargeChange 5, Maximum is 16 and Value can reach
        ' 12.
        ascenseur.Maximum = tedi(0).pt + ascenseur.LargeChange - 1
        ascenseur.Enabled = True
        System.Windows.Forms.Cursor.Current = oldCursor

    End Sub
	
	Private Sub enr_poso_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enr_poso.Click

        'Validation des donnees a enregistrer si on a pas clique sur "Sans posologie"
        If num_med > 1 Then

            Dim pos As Short
            Dim id As Integer
            Dim c_sql As Integer

            ' cposo.Tag holds the list index, and ItemData at that index holds the record number.
            pos = CShort(Val(cposo.Tag))
            id = VB6.GetItemData((cposo), pos)

            'Lecture de l'enregistrement sur lequel il y a eu double click
            SelEnrTb(id, Posologie, 0, "")

            ' Record 1 is the new-entry line, so saving it inserts a row. The first combo entry is
            ' saved as "* sans nom *".
            If id = 1 Then

                'Tentative d'insertion d'un nouvelle posologie
                SqlInit()

                If cposo.SelectedIndex = 0 Then
                    SqlAjout("nom", "* sans nom *", False)
                Else
                    SqlAjout("nom", cposo.Text, False)
                End If

                ' After an insert, the first entry is selected again after the refresh.
                pos = 0
            Else

                'Tentative d'update d'un ligne existante de la base
                SqlInit()

                'Ajout des variables globales particulieres de la table Posologie
                SqlAjout("nom", cposo.Text, False)

            End If

            'Ajout des variables globales
            SqlAjout("num_med", num_med, False)
            ' Val gives 0 for non-numeric text. CShort overflows above 32767.
            SqlAjout("nb_boite", CShort(Val(nb_boite.Text)), False)

            'Composition de la chaine de caractere de posologie
            SqlAjout("posologie", comp_poso(), False)

            SqlAjout("com_pat", BasChaine.SupprimeSep(tpat.Text), False)
            SqlAjout("com_med", BasChaine.SupprimeSep(tmed.Text), False)
            SqlAjout("com_contexte", BasChaine.SupprimeSep(tcontexte.Text), False)

            If id = 1 Then
                'INSERT
                c_sql = SqlInsert(db_loc, Posologie.Name, 0)
            Else
                'UPDATE
                SqlUpdate(db_loc, Posologie.Name, "where num = " & id, 0, False)
            End If

            'Rafraichit la liste des posologies
            lecmed(num_med, -1)
            ' This restores the index read before the save.
            cposo.SelectedIndex = pos
        End If
    End Sub
End Class
