Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.Drawing.Printing
Friend Class frmconfig
	Inherits System.Windows.Forms.Form
	
	Public KEcran As Double
	Public KEcranHorizontal As Double
	
	''*******************************************************************************
	'' Procédure appelée pour mettre à jour le bouton de validation
	''*******************************************************************************
	Public Sub maj_bouton()
		
		ok.Enabled = True
		' Only the printer, font and size lists can disable OK. Colour and source never do.
		If Cimprimante.SelectedIndex = - 1 Or cpolice.SelectedIndex = - 1 Or Ctaille.SelectedIndex = - 1 Then ok.Enabled = False
	End Sub
	Private Sub BParDefaut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BParDefaut.Click
		Dim Index As Integer = BParDefaut.GetIndex(eventSender)
		
		'* Redéfinition des dimensions des marges par défauts
		
		Select Case Index
			
			Case 0
				'* Format papier :  A4
				THauteur.Text = "297"
				TLargeur.Text = "210"
				TMarge(0).Text = "10"
				TMarge(1).Text = "10"
				TMarge(2).Text = "20"
				TMarge(3).Text = "10"
				
				'* Imprimante par défaut
			Case 1
				' Picks the first entry of the sorted list. WinForms throws if the list is empty.
				Cimprimante.SelectedIndex = 0
				SelCombo("arial", cpolice, -1)
				SelItem(10, Ctaille, -1)
				color(1).Checked = True
		End Select
	End Sub
	
	''*******************************************************************************
	'' Procédure appelée quand une autre imprimante est sélectionnée
	''*******************************************************************************
	Private Sub cimprimante_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cimprimante.SelectedIndexChanged
		
		Dim OldCursor As System.Windows.Forms.Cursor
		' The previous cursor is put back at the end, whichever branch runs.
		OldCursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' With no default printer the list is cleared and locked. The Else branch never re-enables
		' Cimprimante.
		If Cimprimante.SelectedIndex = - 1 Or basImprimante.NumImprimanteParDefaut = - 1 Then
			Cimprimante.SelectedIndex = - 1
			Cimprimante.Enabled = False
			cpolice.Enabled = False
			Ctaille.Enabled = False
		Else
			cpolice.Enabled = True
			Ctaille.Enabled = True
		End If
		maj_bouton()
		System.Windows.Forms.Cursor.Current = OldCursor
	End Sub
	
	''*******************************************************************************
	'' Procédure appelée quand la couleur est changée
	''*******************************************************************************
	Private Sub color_Click(ByRef Index As Short, ByRef Value As Short)
		maj_bouton()
	End Sub
	
	''*******************************************************************************
	'' Procédure appelée quand la police est changée
	''*******************************************************************************
	Private Sub cpolice_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cpolice.SelectedIndexChanged
		maj_bouton()
	End Sub
	
	''*******************************************************************************
	''Procédure appelée quand la source est changée
	''*******************************************************************************
	Private Sub Csource_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Csource.SelectedIndexChanged
		maj_bouton()
	End Sub
	
	''*******************************************************************************
	'' Procédure appelée quand la taille est changée
	''*******************************************************************************
	Private Sub Ctaille_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ctaille.SelectedIndexChanged
		maj_bouton()
	End Sub
	
	''*******************************************************************************
	'' Initialisation de la fenêtre
	''*******************************************************************************
	Public Sub frmconfig_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim maxwidth As Integer, ItestVB6 As Boolean, i As Integer
		bascommun_frm.DebutFormLoad(Me, False)
		
		'* Montre le rectangle représentant le papier
		'* Montre les marges
		'* Montre les 2 lignes traduisant la hauteur
		
		'* Dimensionnement des controles ainsi que leurs positions
		
		'* Calcul pour positionnement  de TMarge(0) : marge haut
		TMarge(0).Top = SPapier.Top + TMarge(0).Height / 2
		' Centres the box on the paper's top edge. With SPapier at 36 and 135 wide and a 35-wide
		' box, 36 + 67.5 - 17.5 = 86. The Double result is rounded when stored in the Integer
		' property.
		TMarge(0).Left = SPapier.Left + (SPapier.Width / 2) - (TMarge(0).Width / 2)
		
		' The bottom-margin box straddles the paper's lower edge, half above and half below.
		TMarge(1).Top = SPapier.Top + SPapier.Height - (TMarge(1).Height / 2)
		'* Calcul pour positionnement  de TMarge(1) : marge bas
		TMarge(1).Left = SPapier.Left + (SPapier.Width / 2) - (TMarge(1).Width / 2)
		
		'* Calcul pour positionnement  de TMarge(2) : marge gauche
		TMarge(2).Top = SPapier.Top + (SPapier.Height / 2) - (TMarge(2).Height / 2)
		' 36 - 17.5 = 18.5, which rounds to even and gives 18.
		TMarge(2).Left = SPapier.Left - TMarge(2).Width / 2
		
		'* Calcul pour positionnement  de TMarge(3) : marge droite
		TMarge(3).Top = SPapier.Top + (SPapier.Height / 2) - (TMarge(3).Height / 2)
		' 36 + 135 - 17.5 = 153.5, which rounds to even and gives 154.
		TMarge(3).Left = SPapier.Left + SPapier.Width - (TMarge(3).Width / 2)
		
		'* Calcul pour positionnement de la textbox papier : TLargeur
		TLargeur.Top = SPapier.Top + SPapier.Height + (TLargeur.Height * 2)
		' Left-aligned with the top-margin box, not centred on its own wider width.
		TLargeur.Left = TMarge(0).Left
		
		'* Calcul pour positionnement de la textbox papier : THauteur
		THauteur.Top = SPapier.Top + (SPapier.Height / 2) - (THauteur.Height / 2)
		' Leaves one box width of gap right of the paper: 36 + 135 + 47 = 218.
		THauteur.Left = SPapier.Left + SPapier.Width + THauteur.Width
		
		'* Calcul pour positionnement des lignes de largeur
		With llargeur0
			.X1 = SPapier.Left
			.X2 = .X1 + SPapier.Width
			.Y1 = TLargeur.Top
			.Y2 = .Y1
			' Arrowhead size is a tenth of the drawn paper width: 135 * 0.1 = 13.5, stored as 14.
			' The heads below spread maxwidth / 2 = 7 to each side.
			maxwidth = (.X2 - .X1) * 0.1
		End With
		
		With llargeur1
			' llargeur1 and llargeur2 form the head at the left end, llargeur3 and llargeur4 the
			' head at the right end.
			.X1 = llargeur0.X1
			.Y1 = llargeur0.Y1
			.X2 = .X1 + maxwidth
			.Y2 = .Y1 + maxwidth / 2
		End With
		
		With llargeur2
			.X1 = llargeur0.X1
			.Y1 = llargeur0.Y1
			.X2 = .X1 + maxwidth
			.Y2 = .Y1 - maxwidth / 2
		End With
		
		With llargeur3
			.X1 = llargeur0.X2
			.Y1 = llargeur0.Y2
			.X2 = .X1 - maxwidth
			.Y2 = .Y1 + maxwidth / 2
		End With
		
		With llargeur4
			.X1 = llargeur0.X2
			.Y1 = llargeur0.Y2
			.X2 = .X1 - maxwidth
			.Y2 = .Y1 - maxwidth / 2
		End With
		
		'* Calcul pour positionnement des lignes de hauteur
		With lhauteur0
			' Vertical dimension line through the middle of THauteur, spanning the full drawn
			' paper height.
			.X1 = THauteur.Left + (THauteur.Width / 2)
			.X2 = .X1
			.Y1 = SPapier.Top
			.Y2 = .Y1 + SPapier.Height
		End With
		
		With lhauteur1
			' lhauteur1 and lhauteur2 form the head at the top end, lhauteur3 and lhauteur4 the
			' head at the bottom end.
			.X1 = lhauteur0.X1
			.Y1 = lhauteur0.Y1
			.X2 = .X1 + maxwidth / 2
			.Y2 = .Y1 + maxwidth
		End With
		
		With lhauteur2
			.X1 = lhauteur0.X1
			.Y1 = lhauteur0.Y1
			.X2 = .X1 - maxwidth / 2
			.Y2 = .Y1 + maxwidth
		End With
		
		With lhauteur3
			.X1 = lhauteur0.X2
			.Y1 = lhauteur0.Y2
			.X2 = .X1 - maxwidth / 2
			.Y2 = .Y1 - maxwidth
		End With
		
		With lhauteur4
			.X1 = lhauteur0.X2
			.Y1 = lhauteur0.Y2
			.X2 = .X1 + maxwidth / 2
			.Y2 = .Y1 - maxwidth
		End With

		' The same test decides how the printer combo is filled here and how the chosen printer
		' number is stored in ok_Click.
		ItestVB6 = estSectionVB6(basImprimante.ImprimanteConfig.NomSection)
		'* Remplissage de la Combo des imprimantes avec les succès d'impression
		InitComboImprimante(Cimprimante, ItestVB6)

		'* Remplissage de la combo des polices
		InitComboPoliceTaille(cpolice, Ctaille)
		
		'*Remplissage des sources pour environnement Windows NT
		
		With Csource
			.Items.Clear()
			i = .Items.Add("Alimentation automatique")
			SetItemData(Csource, i, 7)
			i = .Items.Add("Alimentation manuelle")
			SetItemData(Csource, i, 4)
		End With
	End Sub

	Function estSectionVB6(nomSection As String) As Boolean 'Pgm resume En Vb6 nomSection = frmresume
		' Option Compare Text makes these section names match whatever their case.
		If nomSection = "frmfpatient" Or nomSection = "frmblocnote" Or nomSection = "frmrecette" Or nomSection = "frmbio" Or nomSection = "frmimage" Or nomSection = "frmantecedent" Or nomSection = "frmrecherche" Or nomSection = "frmstat" Or nomSection = "frmresume" Then
			Return True
		Else
			Return False
		End If
	End Function
	
	''*******************************************************************************
	''Recherche sur quelle imprimante on doit imprimer
	''   entree:    num = index dans le tableau printer
	''  sortie: -1 impossible d'avoir le bon num
	''    >=0 : bon num imprimante
	''*******************************************************************************
	Function getCorrespondanceNumVB6(ByVal num As Integer) As Integer
		Dim j As Short
		Dim imprimanteVB6 As String
		Dim imprimanteNet As String
		
		Try
			j = 0
			imprimanteVB6 = Printers(num).DeviceName
			
			For Each imprimanteNet In PrinterSettings.InstalledPrinters
				
				' Option Compare Text already makes = case-insensitive, so LCase only repeats
				' that.
				If LCase(imprimanteNet) = LCase(imprimanteVB6) Then
					getCorrespondanceNumVB6 = j
					Exit Function
				End If
				j = j + 1
				
			Next imprimanteNet
		Catch excep As Exception
		End Try
		
		' Reached when no installed printer matches or when Printers(num) or the enumeration
		' throws. A match has already left with its position.
		getCorrespondanceNumVB6 = -1 'exit function pour sortir si on trouve
	End Function

	''*******************************************************************************
	''Validation des choix et mise à jour de la config
	''*******************************************************************************
    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        Dim ItestVB6 As Boolean
        ItestVB6 = estSectionVB6(basImprimante.ImprimanteConfig.NomSection)

        With basImprimante.ImprimanteConfig
            If ItestVB6 = True Then
                ' In these sections the combo's ItemData is passed to Printers() as an index. It
                ' is turned into a position in PrinterSettings.InstalledPrinters, and becomes -1
                ' if no name matches.
                .num = getCorrespondanceNumVB6(GetItemData(Cimprimante, Cimprimante.SelectedIndex))
            Else
                .num = GetItemData(Cimprimante, Cimprimante.SelectedIndex)
            End If
            .nom = Cimprimante.Text
            .FontName = GetItemString(cpolice, cpolice.SelectedIndex)
            ' The size saved is the entry's ItemData, not its displayed text.
            .FontSize = GetItemData(Ctaille, Ctaille.SelectedIndex)
            If color(1).Checked Then
                ' color(1) is "Noir et Blanc" and is stored as 1, "Couleur" as 2. frmconfig_Shown
                ' relies on the same mapping.
                .color = 1
            Else
                .color = 2
            End If

            ' Margins and paper size are stored in twips. frmconfig_Shown turns them back into
            ' millimetres, so a typed value comes back only as exactly as the two conversions
            ' allow.
            .MargeHaut = CvMmTwips(TMarge(0).Text)
            .MargeBas = CvMmTwips(TMarge(1).Text)
            .MargeGauche = CvMmTwips(TMarge(2).Text)
            .MargeDroite = CvMmTwips(TMarge(3).Text)
            .HauteurPapier = CvMmTwips(THauteur.Text)
            .LargeurPapier = CvMmTwips(TLargeur.Text)
        End With
        ' Closing raises FormClosed, which hands the form to FinFormUnload.
        Close()
    End Sub

    ''*******************************************************************************
    '' Procédure appelée quand le bouton annuler est cliqué : on met à jour la fenêtre
    ''*******************************************************************************
    Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Annule.Click
        ' Reloads the saved configuration into the controls and drops the edits; the window is not
        ' closed.
        frmconfig_Shown(Me, New EventArgs())
    End Sub
	
	''********************************************************************************
	''Exécuté quand le form est désactivé
	''********************************************************************************
	Public Sub frmconfig_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		bascommun_frm.FinFormDeactivate(Me, "")
	End Sub
	
	''********************************************************************************
	''Exécuté quand le form est libéré
	''********************************************************************************
	Public Sub frmconfig_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		bascommun_frm.FinFormUnload(Me)
	End Sub

	Private Sub frmconfig_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		Dim i As Short
		bascommun_frm.DebutFormActivate(Me)

		'* Sélection de l'imprimante courante (ou par défaut)
		With basImprimante.ImprimanteConfig
			SelItem(.num, Cimprimante, 0)
			SelCombo(.FontName, cpolice, 0)
			SelItem(.FontSize, Ctaille, 0)
			If .color = 1 Then
				color(1).Checked = True
			Else
				color(0).Checked = True
			End If
		End With
		
		For i = 0 To TMarge.Count - 1
			TMarge(i).TextAlign = HorizontalAlignment.Center
		Next i
		
		TMarge(0).Text = CvTwipsMm(basImprimante.ImprimanteConfig.MargeHaut)
		TMarge(0).TextAlign = HorizontalAlignment.Center
		TMarge(1).Text = CvTwipsMm(basImprimante.ImprimanteConfig.MargeBas)
		TMarge(1).TextAlign = HorizontalAlignment.Center
		TMarge(2).Text = CvTwipsMm(basImprimante.ImprimanteConfig.MargeGauche)
		TMarge(2).TextAlign = HorizontalAlignment.Center
		TMarge(3).Text = CvTwipsMm(basImprimante.ImprimanteConfig.MargeDroite)
		TMarge(3).TextAlign = HorizontalAlignment.Center
		THauteur.Text = CvTwipsMm(basImprimante.ImprimanteConfig.HauteurPapier)
		THauteur.TextAlign = HorizontalAlignment.Center
		TLargeur.Text = CvTwipsMm(basImprimante.ImprimanteConfig.LargeurPapier)
		TLargeur.TextAlign = HorizontalAlignment.Center
		
		bascommun_frm.FinFormActivate(Me, False)
	End Sub
End Class
