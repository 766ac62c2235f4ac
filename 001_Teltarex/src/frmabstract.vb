' Displays information about the medicine held in MedicamentEnCours: an abstract page in a
' WebBrowser and three text pages (composition, SMR/ASMR evaluations and other details) in the
' Texte box. Load binds the five memo buttons to Memo_Click. Each activation and the first showing
' refresh the medicine, enable buttons to match what loaded, and open the first enabled page. Text
' pages are built as strings, then written by InitTextBox (clears and sets the font) followed by
' AjouteTextBox (appends), and BImprime prints them. Option Compare Text makes every = and <>
' between strings here ignore case, including the section-name and "Pas d'information" tests.
Option Compare Text
Imports Microsoft
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Teleservices
Imports VB = Microsoft.VisualBasic
Friend Class frmabstract
	Inherits System.Windows.Forms.Form
    Private Voie, med As DAO.Recordset
    Private num_uv As Integer
    Private num_produit As Integer
	Private LibelleAbstract(10) As String 'Contient les différents libellé si le medicament est composé de plusieur produit
	Private LibelleFiche As String ''' représente , les libellés d'un médicament composé de plusieurs produits

	'Coef K, Pour redimensionner la taille des abstracts suivant la résolution utilisée
	Public KEcran As Double
	''' <summary>
	''' Screen scaling factor applied to explicit font sizes by InitTextBox and AjouteTextBox,
	''' unless their FlgSansK argument is True.
	''' </summary>
	Public KEcranHorizontal As Double

	''' <summary>
	''' Indexes 0 to 4 hold the five menu buttons, assigned in frmabstract_Load; index 1 is the
	''' abstract page, 2 composition, 3 ASMR and 4 details.
	''' </summary>
	Private memo(4) 'sert à stocker les menus de gauche

	''' <summary>
	''' Filled once in frmabstract_Load by InitImprimante and passed to InitPrinter on each print.
	''' </summary>
	Private Imprimante As ImprimanteUtil.TypeImprimante
	''' <summary>
	''' Prints the current text of Texte as one document; when InitPrinter reports the printer is
	''' not ready, nothing is printed.
	''' </summary>
	Private Sub BImprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BImprime.Click
		Dim Print As New PowerPacks.Printing.Compatibility.VB6.Printer

		Dim ImprimantePrete As Boolean

		ImprimantePrete = InitPrinter(Print, Imprimante)

		With Print
			If ImprimantePrete Then
				.Font = VB6.FontChangeName(.Font, Texte.Font.Name)
				.Font = VB6.FontChangeSize(.Font, Texte.Font.SizeInPoints)
				' The size copied from Texte on the line above is immediately replaced by 8
				' points, so only the font name carries over from the screen.
				.Font = VB6.FontChangeSize(.Font, 8)
				' The value 2 is landscape for the VB6-compatible printer.
				.Orientation = 2

				.Print(Texte.Text)
				.EndDoc()
			End If

		End With
	End Sub
    ''' <summary>
    ''' Builds a composition text for product n directly from DAO tables rather than from
    ''' MedicamentEnCours: one heading per section, then one line per substance in that section.
    ''' </summary>
    Function composition_produit(ByRef n As Integer) As String
        Dim section As DAO.Recordset
        Dim unite1 As DAO.Recordset
        Dim nomsection As DAO.Recordset
        Dim dci As DAO.Recordset
        Dim ligne As DAO.Recordset
        Dim libellesection As String
        composition_produit = ""
        Dim index As String
        index = "num"
        ' The index is chosen before each seek, and the loops below depend on it: records are
        ' visited in num, num_section, ordre order, and each loop stops at the first key that no
        ' longer matches.
        IndexEnr(unite1, index)
        index = "num-num_section"
        IndexEnr(section, index)
        index = "num-num_section-ordre"
        IndexEnr(ligne, index)
        SeekEnr(section, "=", n, 0)
        ' Section loop for product n, leaving at the first record that belongs to another product.
        While Not section.NoMatch And Not section.EOF
            If section.Fields("num").Value <> n Then Exit While
            Dim num As Integer = section.Fields("num_nom_section").Value
            Dim sys As Integer = 0
            index = ""
            SelEnrTb(num, nomsection, sys, index)
            ' A section numbered 0 whose name is neither of the two active-ingredient headings
            ' ends the whole composition, not just that section.
            If nomsection.Fields("nom").Value <> "Principes actifs" And nomsection.Fields("nom").Value <> "Liste indicative de principes actifs" And section.Fields("num_section").Value = 0 Then
                Exit While
            End If
            composition_produit = composition_produit & xcase(nomsection.Fields("nom").Value)
            If nomsection.Fields("nom").Value <> "Principes actifs" And nomsection.Fields("nom").Value <> "Liste indicative de principes actifs" Then
                ' Only sections other than the active-ingredient headings receive a per-dose or
                ' per-quantity note; per-dose is tested first, so a section with both flags shows
                ' only the per-dose text.
                If CBool(section.Fields("pour_unite").Value) Then
                    composition_produit = composition_produit & "  " & "( Pour une unité de prise )"
                ElseIf CBool(section.Fields("pour_quantite").Value) Then
                    Dim num1 As Integer = section.Fields("unite1").Value
                    Dim sys1 As Integer = 0
                    index = ""
                    ' The unite1 recordset is reused for both units, so each unit name must be
                    ' read right after its own lookup.
                    SelEnrTb(num1, unite1, sys1, index)
                    composition_produit = composition_produit & " " & "pour" & " " & VB6.Format(section.Fields("quantite1").Value, "0") & " " & unite1.Fields("nom").Value
                    If section.Fields("quantite2").Value > 0 Then
                        Dim num2 As Integer = section.Fields("unite2").Value
                        Dim sys2 As Integer = 0
                        index = ""
                        SelEnrTb(num2, unite1, sys2, index)
                        composition_produit = composition_produit & " " & VB6.Format(section.Fields("quantite2").Value, "0") & " " & unite1.Fields("nom").Value
                    End If
                End If
            End If
            composition_produit = composition_produit & CrLf
            ' Positions on the first line of this section; the inner loop stops when either num or
            ' num_section changes.
            SeekEnr(ligne, ">=", n, section.Fields("num_section").Value, 0)
            While Not ligne.EOF And Not ligne.NoMatch
                If ligne.Fields("num").Value <> n Or ligne.Fields("num_section").Value <> section.Fields("num_section").Value Then Exit While
                Dim num4 As Integer = ligne.Fields("num_sub").Value
                Dim sys4 As Integer = 0
                index = ""
                SelEnrTb(num4, dci, sys4, index)
                Dim num3 As Integer = ligne.Fields("unite").Value
                Dim sys3 As Integer = 0
                index = ""
                SelEnrTb(num3, unite1, sys3, index)
                ' Substances that have a quantity are shown in upper case; those without one go
                ' through xcase.
                If ligne.Fields("quantite").Value > 0 Then
                    libellesection = "   " & UCase(dci.Fields("nom").Value)
                Else
                    libellesection = "   " & xcase(dci.Fields("nom").Value)
                End If

                If ligne.Fields("quantite").Value > 0 Then
                    ' Dots are appended until the label is 41 characters, so quantities line up in
                    ' a fixed-pitch font; for example, "   ABC" (6 characters) receives 35 dots.
                    While Len(libellesection) <= 40
                        libellesection = libellesection & "."
                    End While

                    libellesection = libellesection & "   " & VB6.Format(ligne.Fields("quantite").Value, "") & " " & unite1.Fields("nom").Value
                End If

                If dci.Fields("typedci").Value <> 0 Then
                    libellesection = libellesection & ("      ( DCI: " & dci.Fields("nomdci").Value) + " )"
                End If

                composition_produit = composition_produit & libellesection & CrLf

                ligne.MoveNext()

            End While

            section.MoveNext()

        End While

    End Function
    ''' <summary>
    ''' Builds the composition page from the in-memory MedicamentEnCours structure: for each product
    ''' a heading, then each section with its dosage basis, then each substance padded to a fixed
    ''' column with its quantity.
    ''' </summary>
    Public Function CompositionProduit() As String

        CompositionProduit = ""

        Dim libellesection As String = ""
        Dim Nproduit As Short
        Dim Nsection As Short
        Dim Nsubstances As Short

        With MedicamentEnCours

            CompositionProduit = CompositionProduit & CrLf

            For Nproduit = 0 To .NbProduit - 1

                With .produit(Nproduit)

                    CompositionProduit = CompositionProduit & "COMPOSITION DU PRODUIT : " & .LibelleProduit
                    ' The product code is appended to the heading only when FlgDev is set.
                    If FlgDev Then
                        CompositionProduit = CompositionProduit & "  " & "(" & .CodeProduit & " )"
                    End If

                    CompositionProduit = CompositionProduit & CrLf

                    For Nsection = 0 To .NbSection - 1

                        With .Section(Nsection)

                            CompositionProduit = CompositionProduit & "   " & .LibelleSection

                            If .FlgUniteprise Then
                                CompositionProduit = CompositionProduit & "  " & "( Pour une unité de prise )"
                            ' The quantity note appears only when the quantity is positive, and it
                            ' uses the plural unit label above 1; for example, 2 gives the
                            ' libellePluriel form and 1 gives libelle.
                            ElseIf .FlgQuantite And .Quantite > 0 Then
                                CompositionProduit = CompositionProduit & "  " & "( Pour une Quantité:" & " " & CStr(.Quantite) & " "
                                If .Quantite > 1 Then
                                    CompositionProduit = CompositionProduit & .UniteQuantite.libellePluriel
                                Else
                                    CompositionProduit = CompositionProduit & .UniteQuantite.libelle
                                End If
                                CompositionProduit = CompositionProduit & " )"
                            End If
                            ' A specific quantity is shown alongside either basis above, always
                            ' with the singular unit label.
                            If .QuantiteSpecifique > 0 Then
                                CompositionProduit = CompositionProduit & "  " & "( Pour une Quantité Spécifique:" & " " & CStr(.QuantiteSpecifique) & " " & .UniteQuantiteSpecifique.libelle & " )"
                            End If

                            CompositionProduit = CompositionProduit & CrLf

                            For Nsubstances = 0 To .NbSubstance - 1

                                With .substance(Nsubstances)

                                    If .QuantiteSubstance > 0 Then
                                        libellesection = "      " & UCase(.LibelleSubstance)
                                    Else
                                        libellesection = "      " & xcase(.LibelleSubstance)
                                    End If

                                    If .QuantiteSubstance > 0 Then
                                        ' The same 41-character dot padding used in
                                        ' composition_produit, here with a six-space indent.
                                        While Len(libellesection) <= 40
                                            libellesection = libellesection & "."
                                        End While

                                        libellesection = libellesection & "   " & CStr(.QuantiteSubstance) & " "
                                        If .QuantiteSubstance > 1 Then
                                            libellesection = libellesection & .UniteQuantiteSubstance.libellePluriel
                                        Else
                                            libellesection = libellesection & .UniteQuantiteSubstance.libelle
                                        End If
                                    End If

                                    CompositionProduit = CompositionProduit & libellesection & CrLf

                                End With

                            Next Nsubstances

                        End With

                    Next Nsection

                End With

                CompositionProduit = CompositionProduit & CrLf

                ' For a medicine flagged FlgSpecialiteDCI, only the first product is listed.
                If .FlgSpecialiteDCI Then
                    Exit For
                End If

            Next Nproduit

            CompositionProduit = CompositionProduit & CrLf

        End With

    End Function
    ''' <summary>
    ''' This runs on every activation, so the medicine data is reloaded and the first page is
    ''' selected again each time the form regains focus; and once shown (Mono raises no Activated
    ''' for this modal window).
    ''' </summary>
    Sub frmabstract_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated, Me.Shown

        Dim ResultatBrowser As Boolean
        Dim i As Short

		' DebutFormActivate and FinFormActivate bracket the refresh; every path through the nested
		' Ifs reaches the closing call.
		DebutFormActivate(Me)

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' Both views are hidden first. If either update call returns False, they stay hidden and
		' the buttons keep their previous state.
		WebBrowser.Visible = False
		Texte.Visible = False

		With MedicamentEnCours

			' The first evaluation flag is cleared before the refresh, so memo(3) is enabled only
			' when the update calls mark it valid again.
			.Smr(0).FlgValide = False
			.LibelleEvenement = ""
			If vidal.interface_vidal.MajUvDansMedicament(MedicamentEnCours, 6) Then

				'Seulement si le medicament est connu
				If vidal.interface_vidal.MajSpecialiteDansMedicament(MedicamentEnCours, 6) Then

					MajMedicament(MedicamentEnCours, patient)

					nom.Text = .LibellePublicSpecialite & "  (  Num: " & .CodeSpecialiteGlobal & ")"

					'********* action abstract pour le medicament principal (ne pas faire de MenuClique) **********

					'#############   09032020 pour la lancer vidal
					ResultatBrowser = vidal.interface_vidal.InitWebBrowser(.CodeSpecialiteGlobalPourAbstract, WebBrowser, True)

					' The abstract button is enabled only when the browser could be initialised
					' for this medicine.
					memo(1).Enabled = ResultatBrowser
					'#############   09032020 pour la lancer vidal

					memo(2).Enabled = True
					memo(3).Enabled = .Smr(0).FlgValide
					memo(4).Enabled = True

					' Finds the first enabled button from 1 upward. Because memo(2) is always
					' enabled just above, i ends as 1 or 2, and that page is opened through
					' Memo_Click as if clicked.
					For i = 1 To UBound(memo)
						If memo(i).Enabled Then
							Exit For
						End If
					Next i
					If i <> 0 And i < UBound(memo) Then
						Memo_Click(memo(i), New System.EventArgs)
					End If

				End If

			End If

        End With

        FinFormActivate(Me, False)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
    Private Sub frmabstract_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim Keycode As Short = eventArgs.KeyCode
        ' KeyData carries the modifier keys in its upper 16 bits, so dividing by &H10000 gives 1
        ' for Shift, 2 for Control and 4 for Alt, combined as a sum.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        gestion_clavier(Keycode, Me)
    End Sub
    Public Sub frmabstract_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		DebutFormLoad(Me, False)

		' Printer settings are read under the key "frmordonnance", not under this form's own name.
		InitImprimante(Imprimante, "frmordonnance")

		' The designer controls are copied into the memo array so they can be addressed by index.
		' Their Click handlers are attached here, once per load, and all five share Memo_Click.
		memo(0) = _memo_0
		memo(1) = _memo_1
		memo(2) = _memo_2
		memo(3) = _memo_3
		memo(4) = _memo_4

		AddHandler _memo_0.Click, AddressOf Memo_Click
		AddHandler _memo_1.Click, AddressOf Memo_Click
		AddHandler _memo_2.Click, AddressOf Memo_Click
		AddHandler _memo_3.Click, AddressOf Memo_Click
		AddHandler _memo_4.Click, AddressOf Memo_Click

    End Sub
    Public Sub frmabstract_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        FinFormUnload(Me)

    End Sub
    ''' <summary>
    ''' Clears the text box and sets its font. The name, size, bold and italic settings each fall
    ''' back to the control's current value when omitted, and an explicit size is multiplied by
    ''' KEcran unless FlgSansK is set.
    ''' </summary>
    Public Sub InitTextBox(ByRef c As System.Windows.Forms.TextBox, Optional ByRef name_ As Object = Nothing, Optional ByRef size_ As Object = Nothing, Optional ByRef gras_ As Object = Nothing, Optional ByRef gauche_ As Object = Nothing, Optional ByRef droite_ As Object = Nothing, Optional ByRef premier_gauche_ As Object = Nothing, Optional ByRef largeur_ As Object = Nothing, Optional ByRef protect_ As Object = Nothing, Optional ByRef hauteur_ As Object = Nothing, Optional ByRef italic_ As Object = Nothing, Optional ByRef FlgSansK As Boolean = False)
        Dim nom As String
        Dim taille As Short
        Dim gras As Boolean
        Dim Italic As Boolean
        Dim k As Double

        Application.DoEvents()

        If FlgSansK Then
            k = 1
        Else
            k = KEcran
        End If

        If IsNothing(name_) Then
            nom = c.Name
        Else
            nom = name_
        End If

        If IsNothing(size_) Then
            taille = c.Font.SizeInPoints
        Else
            ' Example: with KEcran at 1.2, a requested size of 10 becomes CShort(12), which is 12
            ' points; fractional results are rounded by CShort.
            taille = CShort(size_ * k)
        End If

        If IsNothing(gras_) Then
            gras = c.Font.Bold
        Else
            gras = CBool(gras_)
        End If

        If IsNothing(italic_) Then
            Italic = c.Font.Italic
        Else
            Italic = CBool(italic_)
        End If

        Application.DoEvents()

        c.Text = ""
        c.Font = VB6.FontChangeName(c.Font, nom)
        c.Font = VB6.FontChangeSize(c.Font, taille)
        c.Font = VB6.FontChangeBold(c.Font, gras)
        c.Font = VB6.FontChangeItalic(c.Font, Italic)

        Application.DoEvents()

        c.Font = VB6.FontChangeName(c.Font, nom)
        c.Font = VB6.FontChangeSize(c.Font, taille)
        c.Font = VB6.FontChangeBold(c.Font, gras)
        c.Font = VB6.FontChangeItalic(c.Font, Italic)

    End Sub
	Private Sub Memo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' The page number is the last character of the clicked control's name, so "_memo_3" gives
		' 3; this relies on single-digit suffixes.
		Dim BoutonClique As Short = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
		Dim sSaut As String = ""

		Dim Fiche, titre As String
		Dim s As Short

        Dim Tspecialite(50) As Integer

		' Every page starts with the text box shown and printing hidden; only the text pages turn
		' printing back on.
		WebBrowser.Visible = False
		Texte.Visible = True

		BImprime.Visible = False

		Select Case BoutonClique

			Case 1 'Abstract
                Texte.Visible = False
                WebBrowser.Visible = True

            Case 2 'Composition
                ' Each text page first clears Texte through InitTextBox with the fixed-pitch font
                ' from the screen parameters, because AjouteTextBox appends rather than replaces.
                InitTextBox(Texte, Parametres.Ecran.NamePoliceChasseFixe, , False, 400, , -300)
                Fiche = CompositionProduit

                AjouteTextBox(Texte, Fiche)
                BImprime.Visible = True

            Case 3 'ASMR

                InitTextBox(Texte, Parametres.Ecran.NamePoliceChasseFixe, , False, 400, , -300)

                Fiche = CrLf

                ' A medicine in a generic group that is not its own referent is labelled as
                ' generic, and the evaluations are introduced as those of the referent medicine.
                If MedicamentEnCours.CodeGroupeGenerique <> "" And (MedicamentEnCours.CodeSpecialiteGlobalReferent <> MedicamentEnCours.CodeSpecialiteGlobal) Then
                    Fiche = Fiche & "Le médicament   " & MedicamentEnCours.LibellePublicMed & "   est un GENERIQUE" & CrLf
                    Fiche = Fiche & "le SMR et l’ASMR n’ont pas été évalués par la commission de la transparence (CT)" & CrLf & CrLf

                    Fiche = Fiche & "SMR et ASMR pour le médicament REFERENT : " & MedicamentEnCours.LibelleMedReferent & CrLf & CrLf
                Else
                    Fiche = Fiche & "SMR et ASMR pour le médicament : " & MedicamentEnCours.LibellePublicMed & CrLf & CrLf
                End If
                ' Every Smr entry is scanned and only those flagged valid are written; entries
                ' with no valid flag leave just the heading.
                For s = 0 To UBound(MedicamentEnCours.Smr)
                    If MedicamentEnCours.Smr(s).FlgValide Then
                        Fiche = Fiche & "Indication : " & MedicamentEnCours.Smr(s).Indication
                        Fiche = Fiche & " ( Date : " & MedicamentEnCours.Smr(s).DateSmr & " ) " & CrLf
                        Fiche = Fiche & "   -   Niveau : " & MedicamentEnCours.Smr(s).niveau
                        If MedicamentEnCours.Smr(s).LibelleNiveau <> "Pas d'information" Then
                            Fiche = Fiche & "   " & MedicamentEnCours.Smr(s).LibelleNiveau
                        End If

                        Fiche = Fiche & CrLf
                        Fiche = Fiche & "   -   " & MiseEnFormeChaine(MedicamentEnCours.Smr(s).IndicationHas, 7) & CrLf
                        Fiche = Fiche & "   -   URL : " & MedicamentEnCours.Smr(s).Url & CrLf
                        Fiche = Fiche & CrLf
                    End If
                Next s
                AjouteTextBox(Texte, Fiche)
                BImprime.Visible = True

            Case 4 'Divers

                InitTextBox(Texte, Parametres.Ecran.NamePoliceChasseFixe, , False, 400, , -300)

                ' Fiche has not been assigned on this path, and concatenation treats Nothing as an
                ' empty string, so the page holds just the details and a line break.
                Fiche = Fiche & DetailsMedicament(MedicamentEnCours) & CrLf

                AjouteTextBox(Texte, Fiche)
                BImprime.Visible = True

            ' Any other suffix, including 0 from memo(0), goes to sp_arret with the routine name.
            Case Else
                sp_arret(id_arret, "Memo_Click")

        End Select

        ' Putting the caret at the start scrolls the box back to the top of the new text.
        Texte.SelectionStart = 0
        Texte.SelectionLength = 0

    End Sub
    ''' <summary>
    ''' Appends s to the text box and then reapplies the font, using the same fallback and KEcran
    ''' scaling rules as InitTextBox; the fallback name here comes from the current font.
    ''' </summary>
    Public Sub AjouteTextBox(ByRef c As System.Windows.Forms.TextBox, ByRef s As String, Optional ByRef name_ As Object = Nothing, Optional ByRef size_ As Object = Nothing, Optional ByRef gras_ As Object = Nothing, Optional ByRef gauche_ As Object = Nothing, Optional ByRef droite_ As Object = Nothing, Optional ByRef premier_gauche_ As Object = Nothing, Optional ByRef italic_ As Object = Nothing, Optional ByRef FlgSansK As Boolean = False)
		Dim nom As String
		Dim taille As Short
		Dim gras As Boolean
		Dim Italic As Boolean
		Dim k As Double

		If FlgSansK Then
			k = 1
		Else
			k = KEcran
		End If

		If IsNothing(size_) Then
			taille = c.Font.SizeInPoints
		Else
			taille = CShort(size_ * k)
		End If

		If IsNothing(gras_) Then
			gras = c.Font.Bold
		Else
			gras = CBool(gras_)
		End If

		If IsNothing(name_) Then
			nom = c.Font.Name
		Else
			nom = name_
		End If

		If IsNothing(italic_) Then
			Italic = c.Font.Italic
		Else
			Italic = CBool(italic_)
		End If

		' An empty string leaves both the text and the font unchanged.
		If s = "" Then Exit Sub

		c.Text = c.Text & s
		c.Font = VB6.FontChangeName(c.Font, nom)
		c.Font = VB6.FontChangeSize(c.Font, taille)
		c.Font = VB6.FontChangeBold(c.Font, gras)
		c.Font = VB6.FontChangeItalic(c.Font, Italic)

		Application.DoEvents()

	End Sub
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		' The form is only hidden, so FormClosed does not run here; the next showing raises
		' Activated again and reloads the medicine.
		Me.Hide()
	End Sub
	Private Sub Texte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Texte.Click
		'Ouvre un browser sur l'adresse souhaitée si l'utilisateur clique sur un link
		Dim strUrl As String
		Dim s, c As String
		Dim i, K As Integer

		' The text is scanned at the caret position after a click, so clicking anywhere on a line
		' that contains an address opens it.
		s = Texte.Text
		i = Texte.SelectionStart

		strUrl = ExtraitLigne(s, i, 0) & " "
		K = InStr(strUrl, "http", CompareMethod.Text)

		If K > 0 Then
			c = Mid(strUrl, K)
			K = InStr(c, " ", CompareMethod.Text)
			If K > 0 Then
				c = Microsoft.VisualBasic.Left(c, K)
			Else
				c = ""
			End If
			c = ModifHttpVidal(c)
			ShellExecute(Me.Handle.ToInt32,  "open",  c,  0,  0,  SW_SHOWNORMAL)
		End If

	End Sub
	Private Sub Texte_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Texte.DoubleClick

	End Sub
	Private Sub texte_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Texte.Enter
        ' Entering and leaving the text box notify the glossary form with the same arguments apart
        ' from the fourth value, 7 on entry and 6 on exit.
        frmglossaire.GestionGlossaire(Texte, -8, 2, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
    End Sub
	Private Sub Texte_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Texte.KeyDown

		Dim Keycode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		frmglossaire.GestionGlossaire(Texte, Keycode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)

		' A key code of 0 after the glossary call marks the key as consumed, so the TextBox does
		' not process it.
		If Keycode = 0 Then
			eventArgs.Handled = True
		End If

	End Sub
	Private Sub texte_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Texte.Leave
        frmglossaire.GestionGlossaire(Texte, -8, 2, 6, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
	End Sub
    Sub frmabstract_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        ' The deactivation counterpart of DebutFormActivate and FinFormActivate, called with an
        ' empty string.
        FinFormDeactivate(Me, "")
    End Sub
End Class
