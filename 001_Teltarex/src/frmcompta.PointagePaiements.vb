' Manages the part of the accounting form that reconciles payments and prints a cheque deposit
' slip. A list holds payment lines keyed by record id. Items with id 0 cannot be selected. A
' double-click edits one payment, and "pointage" marks the selected payments as paid on the date
' typed in date_paie. Quick buttons set a date range in tdate. _bouton_0 walks that range day by
' day for every selected doctor, builds the deposit slip into TexteRTF, and ends with the totals.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports Teleservices.BaseUtil
Partial Friend Class frmcompta
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Builds one fixed-width list line from the current recette, tbPatient and paiement records,
    ''' so those three must already point at the same payment: date padded to 12, name padded with
    ''' dots to 30, social security number to 20, then the amount right-aligned in 10.
    ''' </summary>
    Public Function item_tiers() As String
        Dim s As String
        item_tiers = ChaineCadreGauche(recette("date").Value, 12, " ", 0, 0)
        ' The name goes through decode_fisc, so it is masked when the fisc box is checked.
        item_tiers = item_tiers & ChaineCadreGauche(decode_fisc(tbPatient("nom").Value) & "  " & decode_fisc(tbPatient("prenom").Value), 30, ".", 0, 0)
        item_tiers = item_tiers & ChaineCadreGauche(tbPatient("num_ss").Value, 20, " ", 0, 0)
        item_tiers = item_tiers & PrixCadreDroite(paiement("montant").Value, 10, 0, 0, recette("date").Value, Nothing)
    End Function
	Private Sub date_paie_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_paie.TextChanged
		maj_boutons()
	End Sub
	
	Private Sub date_paie_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_paie.Enter
        ' Saves the text as it was on entry in Tag, before any edit.
        date_paie.Tag = date_paie.Text
		maj_boutons()
	End Sub
	
	Private Sub date_paie_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles date_paie.KeyPress
		' date_keypress may rewrite or cancel the key; a returned code of 0 means the key is
		' swallowed.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		date_keypress(date_paie, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub date_paie_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_paie.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		date_keyup(date_paie)
	End Sub
	
	Private Sub date_paie_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_paie.Leave
		' Completes date validation when focus leaves the field.
		date_lostfocus(date_paie, Nothing, True, Nothing)
	End Sub
	
	''' <summary>
	''' Deselects any item whose ItemData is 0, so header or spacer lines can never stay selected.
	''' </summary>
	Private Sub liste_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Liste.SelectedIndexChanged
		Dim i As Short
		For i = 0 To Liste.Items.Count - 1
			If VB6.GetItemData(Liste, CInt(i)) = 0 Then
                ' The handler is detached around SetSelected so that deselecting does not re-enter
                ' this method.
                RemoveHandler Liste.SelectedIndexChanged, AddressOf liste_SelectedIndexChanged
                Liste.SetSelected(CInt(i), False)
                AddHandler Liste.SelectedIndexChanged, AddressOf liste_SelectedIndexChanged
            End If
		Next 
	End Sub
	
	
	Private Sub liste_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Liste.DoubleClick
        Dim i As Short
        Dim num As Integer
        Dim tb As DAO.Recordset
        ' Lines with ItemData 0 carry no payment and are ignored.
        If VB6.GetItemData(Liste, Liste.SelectedIndex) = 0 Then
            Exit Sub
        Else
            ' Follows the chain from payment to recette to patient so that item_tiers and frmtiers
            ' see consistent records.
            SelEnrTb(VB6.GetItemData(Liste, Liste.SelectedIndex), paiement, IdErreurSelEnrTbMessageEtEnr0, "")
            SelEnrTb(paiement("num_recette").Value, recette, IdErreurSelEnrTbMessageEtEnr0, "")
            SelEnrTb(recette("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
            tampon(0) = tbPatient("nom").Value + "   " + tbPatient("prenom").Value
            ' After decomp on the payment's s field, mode 2 shows s(4) and any other mode shows
            ' s(5).
            decomp(paiement("s").Value)
            If paiement("mode").Value = 2 Then
                tampon(1) = s(4)
            Else
                tampon(1) = s(5)
            End If
            tampon(2) = paiement("montant").Value
            tampon(3) = paiement("date_depot").Value

            AffichageFrm(My.Forms.frmtiers, Nothing, False)
            ' frmtiers signals acceptance by leaving "ok" in tampon(0), and tampon(1) holds the
            ' amount entered.
            If tampon(0) = "ok" Then
                'réencodage du montant du paiement  s'il a changé
                If paiement("montant").Value <> centimes(tampon(1)) Then
                    ' Splits the payment: a clone gets every field but the first and keeps the
                    ' difference, and the original keeps the entered amount. For example, 10000
                    ' with 6000 entered gives a new record of 4000 and leaves the original at
                    ' 6000.
                    OuvertureTableClone(tb, paiement)
                    AddNewEnr(tb, 0)
                    For i = 1 To tb.Fields.Count - 1
                        tb.Fields(i).Value = paiement(i).Value
                    Next
                    tb.Fields("montant").Value = paiement("montant").Value - centimes(tampon(1))
                    num = UpdateEnr(tb, False)
                    EditEnr(paiement, Nothing)
                    paiement("montant").Value = centimes(tampon(1))
                    UpdateEnr(paiement, False)
                End If
                ' Redraws the edited line from the freshly updated records.
                VB6.SetItemString(Liste, Liste.SelectedIndex, item_tiers())
            End If
            _bouton_5_Click(_bouton_5, New System.EventArgs())

        End If
	End Sub

    Private Sub pointage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pointage.Click
        Dim j As Short, i As Short
        Dim id As Integer

        Dim texte(0) As type_montant
        Flg_tiers = False

        ' Walks backwards so that RemoveAt does not shift the indexes still to visit.
        For i = Liste.Items.Count - 1 To 0 Step -1
            If Liste.GetSelected(i) Then
                id = VB6.GetItemData(Liste, i)
                If id > 0 Then
                    SelEnrTb(id, paiement, IdErreurSelEnrTbMessageEtEnr0, "")
                    EditEnr(paiement, id)
                    paiement("paye").Value = True
                    ' Converts the amount only when the stored deposit date and the new date fall
                    ' on different sides of 2002. A 2001 deposit settled in 2003 fails both tests
                    ' and takes the last branch.
                    If (Year(paiement("date_depot").Value) >= 2002) = (Year(CDate(date_paie.Text)) >= 2002) Then
                        'rien à faire, le montant est dans le bon format (euro)
                    ElseIf Year(paiement("date_depot").Value) >= 2002 Then
                        'date_depot de la recette en EURO
                        paiement("montant").Value = ConvEuroFranc(CInt(paiement("montant").Value))
                    Else
                        'date_depot de la recette en FRANCs
                        paiement("montant").Value = ConvFrancEuro(CInt(paiement("montant").Value))
                    End If
                    ' The pointage date replaces the deposit date once the amount matches its era.
                    paiement("date_depot").Value = date_paie.Text
                    UpdateEnr(paiement, False)

                    ' Paid lines leave the list at once, so they cannot be ticked twice.
                    Liste.Items.RemoveAt(i)
                End If
            End If
        Next
    End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        commun_aide_keydown(KeyCode)
    End Sub
	
	Sub export_ag2035()
		' frmtrf_cpt reads the target format from tampon(0).
		tampon(0) = "ag2035" 'configuration pour nouvelle verion ag2035-02 (sans #1 ni #7)
        AffichageFrm(My.Forms.frmtrf_cpt, Nothing, False)
	End Sub
	
	Sub export_ciel()
		tampon(0) = "ciel"
        AffichageFrm(My.Forms.frmtrf_cpt, Nothing, False)
	End Sub
	
	''' <summary>
	''' Returns one "*" per character when fisc is checked, for example "DUPONT" gives "******".
	''' Otherwise it returns the text unchanged, and an empty input gives an empty result.
	''' </summary>
	Private Function decode_fisc(ByVal s1 As String) As String
		decode_fisc = ""
		If fisc.CheckState Then
			Dim i As Short
			For i = 1 To Len(s1)
				decode_fisc = decode_fisc & "*"
			Next 
		Else
			decode_fisc = s1
		End If
	End Function
	
	Private Sub maj_boutons()
        Dim i As Short
        Dim selection As Short

        ' flg_maj_ecran suppresses refreshes while the screen is being updated.
        If flg_maj_ecran Then Exit Sub
        CommunMajBoutonsFrm(Me)
        selection = 0
        ' selection becomes -1, which is True, as soon as one doctor is selected. Buttons 0 to 9
        ' are enabled only then.
        For i = 0 To lmedecin.Items.Count - 1
            If lmedecin.GetSelected(CInt(i)) = True Then selection = -1 : Exit For
        Next
        _bouton_0.Enabled = selection
        _bouton_1.Enabled = selection
        _bouton_2.Enabled = selection
        _bouton_3.Enabled = selection
        _bouton_4.Enabled = selection
        _bouton_5.Enabled = selection
        _bouton_6.Enabled = selection
        _bouton_7.Enabled = selection
        _bouton_8.Enabled = selection
        _bouton_9.Enabled = selection

        ' Pointage needs a date to write into date_depot.
        If date_paie.Text = "" Then
            pointage.Enabled = False
        Else
            pointage.Enabled = True
        End If
	End Sub
	
	Private Sub auto_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles auto_Renamed.Click
        Dim Index As Short = auto_Renamed.GetIndex(eventSender)
        Dim nb_jour As Short

        Select Case Index
            Case 0 'jour J
                ' Every case except the last rewrites both tdate fields from tdate(0) or tdate(1),
                ' so those must hold valid dates or CDate throws.
                tdate(0).Text = sDateJour
                tdate(1).Text = tdate(0).Text
            Case 1 'semaine S
                'nombre de jours avant ce jour dans la semaine
                nb_jour = Weekday(CDate(tdate(0).Text), FirstDayOfWeek.Sunday) - 1
                If nb_jour = 0 Then nb_jour = 7
                'date début
                tdate(0).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(0).Text).ToOADate - nb_jour + 1), "dd/mm/yyyy")
                'date fin
                tdate(1).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(0).Text).ToOADate + 6), "dd/mm/yyyy")
            Case 2 'MOIS
                ' Subtracting the day number minus one lands on the first of the month. The end is
                ' one day before the first of the following month.
                nb_jour = Microsoft.VisualBasic.Day(CDate(tdate(0).Text))
                tdate(0).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(0).Text).ToOADate - nb_jour + 1), "dd/mm/yyyy")
                tdate(1).Text = VB6.Format(System.DateTime.FromOADate(DateAdd(Microsoft.VisualBasic.DateInterval.Month, 1, CDate(tdate(0).Text)).ToOADate - 1), "dd/mm/yyyy")
            Case 3 'ANNEE
                nb_jour = Microsoft.VisualBasic.Year(CDate(tdate(0).Text))
                tdate(0).Text = "01/01/" & VB6.Format(nb_jour, "#")
                tdate(1).Text = "31/12/" & VB6.Format(nb_jour, "#")
            Case 4 '<<
                'UPGRADE_WARNING: Variable tdate has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="163BB56D-D68A-4F2F-BAB5-89602583C8EF"'
                tdate(0).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(0).Text).ToOADate - 1), "dd/mm/yyyy")
                tdate(1).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(1).Text).ToOADate - 1), "dd/mm/yyyy")
            Case 5 '>>
                tdate(0).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(0).Text).ToOADate + 1), "dd/mm/yyyy")
                tdate(1).Text = VB6.Format(System.DateTime.FromOADate(CDate(tdate(1).Text).ToOADate + 1), "dd/mm/yyyy")
            Case Else
                ' Any other index is handed to gestion_arret with the form name.
                gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "auto_click", Index)
        End Select

    End Sub
	
	Private Sub debut_bouton_click()
		' Swaps the list view for the RTF report sized from the printer's font and paper, and
		' disables buttons 0 to 6 while a report is shown.
		Liste.Items.Clear()
		Liste.Visible = False
        InitRtfSansK(Me, TexteRTF, Imprimante.FontName, Imprimante.FontSize, False, 0, 0, 0, Imprimante.LargeurPapier, 0, Imprimante.HauteurPapier, False)
        TexteRTF.Visible = True
		_bouton_0.Enabled = False
		_bouton_1.Enabled = False
		_bouton_2.Enabled = False
		_bouton_3.Enabled = False
		_bouton_4.Enabled = False
		_bouton_5.Enabled = False
		_bouton_6.Enabled = False
	End Sub
    Private Sub _bouton_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _bouton_0.Click
        Dim c As Short
        Dim Curseur_sablier As System.Windows.Forms.Cursor
        Dim j As Short
        Dim ii As Integer
        Dim nbr_cheques As Integer
        Dim montant, gtotal As Integer
        Dim flg_f As Boolean
        Dim datej As System.DateTime
        Dim s As String
        Dim sTotal As String
        Dim DateEncours As Object
        Dim Date_premiere, date_derniere, date_encours As Integer

        Curseur_sablier = System.Windows.Forms.Cursor.Current
        ' The previous cursor is saved so it can be restored once the slip is built.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        debut_bouton_click()
        SelEnrTb(Medecin.NumMedecinTitulaire, tbMedecin, IdErreurSelEnrTbMessageEtEnr0, "")
        ' The slip starts with the bank text stored on the main doctor's record.
        lec_texteRTF(tbMedecin("banque").Value, TexteRTF)

        TexteRTF.SelectionStart = Len(TexteRTF.Text)
        s = CrLf


        AjoutRtfSansK(TexteRTF, s, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)
        AjoutRtfSansK(TexteRTF, s, Imprimante.FontName, Imprimante.FontSize, False, Nothing, Nothing, Nothing, Nothing)

        j = 0
        nbr_cheques = 0
        gtotal = 0

        'ecriture des chèques
        datej = CDate(tdate(0).Text)
        ' Dates become whole OLE Automation day numbers so the loop below steps one calendar day
        ' at a time. If the start is after the end, no day is visited.
        date_premiere = CInt(datej.ToOADate)
        datej = CDate(tdate(1).Text)
        date_derniere = CInt(datej.ToOADate)

        For date_encours = date_premiere To date_derniere
            DateEncours = VB6.Format(date_encours, "dd/mm/yy")
            'recherche des patients ayant payés par chèques 
            For ii = 0 To lmedecin.Items.Count - 1
                flg_f = lmedecin.GetSelected(ii)
                If flg_f Then
                    Dim icim As Integer = VB6.GetItemData(lmedecin, ii)
                    Dim marge As String = "     "
                    ' depot_cheque receives the running count and grand total, which are used in
                    ' the totals line. No other line in this method changes them.
                    depot_cheque(s, nbr_cheques, gtotal, marge, icim, DateEncours)
                    AjoutRtfSansK(TexteRTF, s, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                End If
            Next
        Next

        'totalisation
        sTotal = ChaineCadreGauche(CStr(nbr_cheques) & " chèques pour un total de : ", 35, " ", 0, 0)
        sTotal = sTotal & PrixCadreDroite(gtotal, 20, 0, 0, CDate(tdate(1).Text), Nothing)
        s = s & CrLf & sTotal & CrLf & CrLf
        s = s & "                        Date: " & sDateJour & CrLf
        s = s & "                    signature du remettant" & CrLf & CrLf & CrLf & CrLf & CrLf
        s = s & "Observation: dépot des chèques du " & VB6.Format(tdate(0).Text, "dd/mm/yy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy")

        AjoutRtfSansK(TexteRTF, s, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

        ' The cursor is restored only after the report text is complete.
        debut_rtf(TexteRTF)
        System.Windows.Forms.Cursor.Current = Curseur_sablier
        fin_bouton_click()
    End Sub

End Class
