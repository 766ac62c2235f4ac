' Parses the serialized prescription strings used by the document form into its line arrays,
' prices biology and paramedical lines from the NGAP tariff table, and handles many of the
' prescription editor's keyboard and button events. decomp_ordo fills a TypeDocument array whose
' slot 0 is a header holding counts and flags. It looks up each medication in med and prices it
' through prix_bio/prix_para and their PrixSS counterparts. decomp_ordo_t reads the same item
' layout but keeps only the numbers. Enter in the posology fields and letter keys in lnom are
' forwarded to the tnom handlers, so a single search path serves the whole form.
Option Compare Text
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmdocument
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' t is used in two halves. In normal mode, items go to slots 1 to (UBound(t)-1)/2 and the
	''' count goes in t(0).num. With f True, items are appended after t(0).num_poso in the upper
	''' half, from (UBound(t)-1)/2+1 to UBound(t). For UBound 61 these are slots 1–30 and 31–61.
	''' Returns False when some medication number is no longer in med, and True otherwise, including
	''' when the limit check stops parsing.
	''' </summary>
	Private Function decomp_ordo(ByRef s As String, ByRef t() As BasCommun.TypeDocument, ByRef num_classe As Short, Optional ByRef f As Object = Nothing) As Boolean
		Dim ss As String
		Dim j As Short
		Dim k As Short
		Dim n As Short
		Dim valeur As String
		Dim t_prix As Short
		Dim nb_max As Short
		Dim limite As Short
		Dim flg_ajout As Boolean
		Dim end_ordo As Short
		
		decomp_ordo = True
		
		If IsNothing(f) Then
			flg_ajout = False
		Else
			flg_ajout = CBool(f)
		End If
		
        valeur = s
        ' The first field of the string is the number of items that follow.
        nb_max = CShort(Teleservices.StringUtil.ExtrNum(valeur, 0))
		' The incoming count is checked against t(0).num even in add mode. With 25 existing lines
		' and 6 incoming, 31 > 30 stops here, nothing is parsed and True is returned.
		If nb_max + t(0).num > 30 Then
            BasErreur.MsgDefaut("Vous avez atteint le nombre maximum de médicaments sur cette ordonnance !", "", "édition ordonnance", True, False, True, False)
			Exit Function
		End If
		
		
		' t_prix is the last filled slot and doubles as the running count. limite is the highest
		' slot the loop fills before spilling into UBound(t).
		If flg_ajout = True Then 
			t_prix = t(0).num_poso
			end_ordo = (UBound(t) - 1) / 2 + 1
			limite = UBound(t)
		Else 
			t_prix = CShort(t(0).num)
			end_ordo = 1
			limite = (UBound(t) - 1) / 2
		End If
		While nb_max <> 0
			' Once t_prix reaches limite, every further item is written to the last slot, each
			' replacing the one before.
			If t_prix < limite Then
				k = t_prix + 1
			Else
				k = UBound(t)
			End If
			
			' Successive ExtrNum/Extr calls read successive fields of valeur. Per item the order
			' is medication number, ald flag, posology number, posology text, then four text
			' fields. Reading from valeur leaves s as it was.
			t(k).num = CInt(Teleservices.StringUtil.ExtrNum(valeur, 0))
			t(k).ald = CBool(Teleservices.StringUtil.ExtrNum(valeur, 0))
			t(k).num_poso = CInt(Teleservices.StringUtil.ExtrNum(valeur, 0))
			ss = Teleservices.StringUtil.Extr(valeur, 0)
			t(k).Posologie = ss
			' Defaults for the optional part, kept when the posology text has no '@'.
			t(k).nb_boite = 0
			t(k).nr = False
			t(k).NS = False
			t(k).HN = False
			t(k).Dosage = ""
			
			' Text from the '@' onward carries box count, nr, NS, dosage and HN. Mid(ss, j) keeps
			' the '@' at the front of ss.
			j = InStr(ss, "@")
			If j > 0 Then
				t(k).Posologie = VB.Left(ss, j - 1)
				ss = VB.Mid(ss, j)
				
				t(k).nb_boite = CShort(Teleservices.StringUtil.ExtrNum(ss, 0))
				t(k).nr = Teleservices.StringUtil.ExtrBool(ss, 0)
                t(k).NS = Teleservices.StringUtil.ExtrBool(ss, 0)
				t(k).Dosage = Teleservices.StringUtil.Extr(ss, 0)
				
				' HN is the last optional field. Any exception while reading it is ignored, which
				' leaves HN False.
				Try 
                    t(k).HN = Teleservices.StringUtil.ExtrBool(ss, 0)
				Catch ex As Exception
				End Try
			End If
			
			t(k).renouv = renouv(t(k).Posologie)
			t(k).tpat = Teleservices.StringUtil.Extr(valeur, 0)
			t(k).tcontexte = Teleservices.StringUtil.Extr(valeur, 0)
			t(k).tmed = Teleservices.StringUtil.Extr(valeur, 0)
			' tiammed is read here so the cursor moves past its field. Its value is cleared again
			' after pricing.
			t(k).tiammed = Teleservices.StringUtil.Extr(valeur, 0)
			
			
			
			Select Case num_classe
				
				Case 14 'PARA
					
					' For paramedical lines the Posologie record replaces num_poso and tmed, so
					' the stored comment text comes from that table and not from the string.
					BasBase.SelEnrTb((t(k).num_poso), Posologie, 2, "")
					
					t(k).num_poso = Posologie.Fields("num").Value
					t(k).tmed = BasChaine.SupprimeSep(BasChaine.Reduc(Posologie.Fields("com_med"), 0))
			End Select
			
            ' Interaction counters are reset for every line. Only the two prices are recomputed
            ' below.
            t(k).inter_med = 0
            t(k).inter_interdit = 0
            t(k).inter_terrain = 0
            t(k).inter_rmo = 0
            t(k).prix = 0
            t(k).PrixSS = 0

           ' A medication missing from med gets num 0 and sets the result to False, but parsing
           ' goes on with the next item.
           If BasBase.SelEnrTb((t(k).num), med, 2, "") = False Then
                t(k).num = 0
                affiche_prescription_obselete()
                decomp_ordo = False
            End If

            ' Class 13 prices biology acts and class 14 paramedical acts. Every other class keeps
            ' both prices at 0.
            Select Case num_classe
                Case 13
                    t(k).prix = prix_bio(CStr(med.Fields("lettre_clef").Value), CInt(med.Fields("coeff").Value), CDate(docu.Fields("date").Value))
                    t(k).PrixSS = PrixSS_bio(CStr(med.Fields("lettre_clef").Value), CInt(med.Fields("coeff").Value), CDate(docu.Fields("date").Value))

                Case 14
                    t(k).prix = prix_para(CStr(med.Fields("lettre_clef").Value), CInt(med.Fields("coeff").Value), CDate(docu.Fields("date").Value))
                    t(k).PrixSS = PrixSS_para(CStr(med.Fields("lettre_clef").Value), CInt(med.Fields("coeff").Value), CDate(docu.Fields("date").Value))
                    ' Paramedical prices scale with the box count: a price of 300 with nb_boite 3
                    ' gives 900.
                    If t(k).nb_boite > 1 Then
                        t(k).prix = t(k).nb_boite * t(k).prix
                        t(k).PrixSS = t(k).nb_boite * t(k).PrixSS
                    End If
            End Select

            ' on affiche 0 comme prix quand c'est negatif
            If t(k).prix < 0 Then
                t(k).prix = 0
            End If
            If t(k).PrixSS < 0 Then
                t(k).PrixSS = 0
            End If

            t(k).tiammed = ""
            If flg_ajout = True Then
                ' In add mode, a line whose medication already appears between end_ordo and t_prix
                ' does not advance t_prix. The next item then reuses slot k, and the duplicate
                ' stays out of the count.
                For n = end_ordo To t_prix
                    If t(n).num = t(k).num Then Exit For
                Next 
                If n > t_prix Then
                    t_prix = t_prix + 1
                End If
            Else
                t_prix = t_prix + 1
            End If
            nb_max = nb_max - 1
		End While 
		' The final count goes back to the header field it was read from: num_poso in add mode,
		' num otherwise. Only normal mode reads the trailing header fields.
		If flg_ajout = True Then
			t(0).num_poso = CStr(t_prix)
		Else
			t(0).num = CStr(t_prix)
			t(0).renouv = Teleservices.StringUtil.ExtrNum(valeur, 0)
			' Renewal counts outside 0–6 are stored as 0.
			If t(0).renouv > 6 Or t(0).renouv < 0 Then t(0).renouv = 0
            t(0).inter_rmo = Teleservices.StringUtil.ExtrNum(valeur, 0)
            t(0).inter_terrain = Teleservices.StringUtil.ExtrNum(valeur, 0)

            ' The last two fields set the form-level substitution flags.
            FlgSubstitutionDci = Teleservices.StringUtil.ExtrBool(valeur, 0)
            FlgSubstitutionMol = Teleservices.StringUtil.ExtrBool(valeur, 0)
			
		End If
		
	End Function
	
	''' <summary>
	''' Opens frmadmin prefilled with the document's date, doctor and consultation number. On an
	''' "ok" return, and unless ModeForm is 3, the three values are written to docu_data row n_data,
	''' and the document combo and screen are refreshed.
	''' </summary>
	Public Sub administration_Click()
		With frmadmin
			.action = ""
			.Sdate = docu.Fields("date").Value
			.NumMedecin = docu.Fields("num_medecin").Value
			.commentaire = ""
			.Detail = 0
			.Numconsult = docu.Fields("num_consult").Value
			AffichageFrm(frmadmin, Nothing, False)
			
			If (.retour = "ok") And ModeForm <> 3 Then
                SqlInit()
                SqlAjout("date", CDate(.Sdate), False)
                SqlAjout("num_medecin", CShort(.NumMedecin), False)
                SqlAjout("num_consult", .Numconsult, False)
                SqlUpdate(db_docu, "docu_data", "where num =" & CStr(n_data), 0, False)
				
				
				maj_combo_docu((docu.Fields("num").Value))
				maj_ecran()
			End If
		End With
	End Sub
	
	''' <summary>
	''' Returns the taux field of the remb record selected by code.
	''' </summary>
	Private Function pourcentage_remb(ByVal code As Integer) As Short
		
		BasBase.SelEnrTb(code, remb, 0, "")
		pourcentage_remb = remb.Fields("taux").Value
	End Function
	
	''' <summary>
	''' Only letter B, in any case, is priced; other letters return 0. The result is the B tariff
	''' valid at ddate, times coeff, times 0.65, rounded by CInt: coeff 10 with tariff 30 gives 195.
	''' </summary>
	Private Function PrixSS_bio(ByVal lettre As String, ByVal coeff As Integer, ByVal ddate As Date) As Integer
		
		If VB.LCase(lettre) = "b" Then
			
			BaseUtil.IndexEnr(PrestationNgap, "nom")
			BaseUtil.SeekEnr(PrestationNgap, "=", "B")
			PrixSS_bio = CInt((coeff * ssv_ecrans.calcul_date_av_ap(PrestationNgap, "montant_ss", ddate)) * 0.65)
			
		End If
	End Function
	
	''' <summary>
	''' Same lookup as PrixSS_bio without the 0.65 factor: coeff 10 with tariff 30 gives 300.
	''' </summary>
	Private Function prix_bio(ByVal lettre As String, ByVal coeff As Integer, ByVal ddate As Date) As Integer
		
		If VB.LCase(lettre) = "b" Then
			
			BaseUtil.IndexEnr(PrestationNgap, "nom")
			BaseUtil.SeekEnr(PrestationNgap, "=", "B")
			prix_bio = CInt(coeff * ssv_ecrans.calcul_date_av_ap(PrestationNgap, "montant_ss", ddate))
			
		End If
	End Function
	
	''' <summary>
	''' Option Compare Text makes these Select Case matches case-insensitive. Flat "F" lines use
	''' coeff × 100 × 0.65, so coeff 3 gives 195. Unmatched letters return 0.
	''' </summary>
	Private Function PrixSS_para(ByVal lettre As String, ByVal coeff As Integer, ByVal ddate As Date) As Integer
		
		Select Case lettre
			Case "ami", "amo", "amk", "amy"
				
				BaseUtil.IndexEnr(PrestationNgap, "nom")
				BaseUtil.SeekEnr(PrestationNgap, "=", lettre)
				PrixSS_para = CInt((coeff * ssv_ecrans.calcul_date_av_ap(PrestationNgap, "montant_ss", ddate)) * 0.65)
			Case "F"
				PrixSS_para = CInt(coeff * 0.65 * 100)
		End Select
	End Function
	
	''' <summary>
	''' Full-price counterpart of PrixSS_para: "F" with coeff 3 gives 300.
	''' </summary>
	Private Function prix_para(ByVal lettre As String, ByVal coeff As Integer, ByVal ddate As Date) As Integer
		
		Select Case lettre
			Case "ami", "amo", "amk", "amy"
				
				BaseUtil.IndexEnr(PrestationNgap, "nom")
				BaseUtil.SeekEnr(PrestationNgap, "=", lettre)
				prix_para = CInt(coeff * ssv_ecrans.calcul_date_av_ap(PrestationNgap, "montant_ss", ddate))
			Case "F"
				prix_para = coeff * 100
		End Select
	End Function
	
	''' <summary>
	''' The higher of the two interaction scores picks the colour. inter_med 150 with inter_terrain
	''' 5 passes the &gt;99 test and returns orange.
	''' </summary>
	Private Function select_color_ordo(ByRef pto As Short) As Integer
		
		If tdocu(pto).inter_med > 999 Or tdocu(pto).inter_terrain > 999 Then
			select_color_ordo = vbRed
		ElseIf tdocu(pto).inter_med > 99 Or tdocu(pto).inter_terrain > 99 Then 
			select_color_ordo = &H80FF 'orange
		ElseIf tdocu(pto).inter_med > 9 Or tdocu(pto).inter_terrain > 9 Then 
			select_color_ordo = vbGreen
		ElseIf tdocu(pto).inter_med > 0 Or tdocu(pto).inter_terrain > 0 Then 
			select_color_ordo = vbBlue
		Else
			select_color_ordo = vbBlack
		End If
	End Function
	
    ''' <summary>
    ''' Enter here is handled as Enter in tnom. KeyData \ &amp;H10000 isolates the modifier bits
    ''' (Shift 1, Ctrl 2, Alt 4), and multiplying back restores them, so Ctrl+Enter arrives as
    ''' Ctrl+Enter.
    ''' </summary>
    Private Sub duree_poso_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles duree_poso.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call tnom_KeyDown(tnom, New System.Windows.Forms.KeyEventArgs(KeyCode Or (Shift * &H10000)))
            KeyCode = 0
        End If
    End Sub

    ''' <summary>
    ''' Delete goes to the list opposite the one showing its placeholder caption. When both show
    ''' their captions, both receive Delete.
    ''' </summary>
    Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        If ordo_anc.Text = "Anciennes prescriptions" Then
            Call ordo_standard_KeyDown(ordo_standard, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Delete))
        End If
        If ordo_standard.Text = "Prescriptions standards" Then
            Call ordo_anc_KeyDown(ordo_anc, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Delete))
        End If
    End Sub

    ''' <summary>
    ''' Same Enter forwarding to tnom as duree_poso_KeyDown.
    ''' </summary>
    Private Sub frequence_poso_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles frequence_poso.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call tnom_KeyDown(tnom, New System.Windows.Forms.KeyEventArgs(KeyCode Or (Shift * &H10000)))
            KeyCode = 0
        End If
    End Sub

    Private Sub lnom_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lnom.Enter
        ' mem_width 0 means nothing has been recorded yet, so the list's original left, height and
        ' width in twips are captured on the first focus only.
        If mem_width = 0 Then
            mem_left = Teleservices.ImprimanteUtil._PixelsToTwipsX(lnom.Left)
            mem_height = Teleservices.ImprimanteUtil._PixelsToTwipsY(lnom.Height)
            mem_width = Teleservices.ImprimanteUtil._PixelsToTwipsX(lnom.Width)
        End If
    End Sub

    Private Sub lnom_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles lnom.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' And binds tighter than Or. In ModeForm 3 every key is swallowed, and with _recherche_1
        ' checked every key except Enter is swallowed.
        If ModeForm = 3 Or _recherche_1.Checked And KeyAscii <> System.Windows.Forms.Keys.Enter Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub lnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lnom.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Select Case KeyCode
            ' A letter typed in the list restarts the search in tnom with that letter. Chr of the
            ' key code yields the upper-case letter.
            Case System.Windows.Forms.Keys.A To System.Windows.Forms.Keys.Z
                tnom.Text = Chr(KeyCode)
                tnom.SelectionStart = 9999
                Call tnom_KeyUp(tnom, New System.Windows.Forms.KeyEventArgs(KeyCode Or (Shift * &H10000)))
                KeyCode = 0

            Case System.Windows.Forms.Keys.PageDown, System.Windows.Forms.Keys.Down
                ' This runs only on the last row of a list holding at least 21 items. flg_une_page
                ' is True just while tnom_KeyUp runs with key value 150.
                If lnom.SelectedIndex > -1 And lnom.Items.Count >= 21 And lnom.SelectedIndex = lnom.Items.Count - 1 Then
                    tnom.SelectionStart = 9999
                    flg_une_page = True
                    Call tnom_KeyUp(tnom, New System.Windows.Forms.KeyEventArgs(CType(150, System.Windows.Forms.Keys)))
                    flg_une_page = False
                End If
        End Select
    End Sub

    Private Sub nb_boite_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nb_boite.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call tnom_KeyDown(tnom, New System.Windows.Forms.KeyEventArgs(KeyCode Or (Shift * &H10000)))
            KeyCode = 0
        End If
    End Sub

    Private Sub nb_duree_poso_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nb_duree_poso.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call tnom_KeyDown(tnom, New System.Windows.Forms.KeyEventArgs(KeyCode Or (Shift * &H10000)))
            KeyCode = 0
        End If
    End Sub

    Private Sub nb_frequence_poso_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nb_frequence_poso.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call tnom_KeyDown(tnom, New System.Windows.Forms.KeyEventArgs(KeyCode Or (Shift * &H10000)))
            KeyCode = 0
        End If
    End Sub

    Private Sub nb_unite_poso_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nb_unite_poso.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call tnom_KeyDown(tnom, New System.Windows.Forms.KeyEventArgs(KeyCode Or (Shift * &H10000)))
            KeyCode = 0
        End If
    End Sub

    Private Sub nposo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nposo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call tnom_KeyDown(tnom, New System.Windows.Forms.KeyEventArgs(KeyCode Or (Shift * &H10000)))
            KeyCode = 0
        End If
    End Sub

    Private Sub optimise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optimise.Click
    End Sub

    ''' <summary>
    ''' Every typed character is swallowed, so this list's text cannot be edited by typing.
    ''' </summary>
    Private Sub ordo_anc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ordo_anc.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Call commun_aide_keydown(KeyCode)
    End Sub

    ''' <summary>
    ''' Reads the count nb, then fills t from t(nb) down to t(1), so the first item in the string
    ''' lands in the highest slot. Each item is one number followed by seven skipped fields, the
    ''' same eight fields per item that decomp_ordo reads. A count of 0 leaves only t(0) = 0.
    ''' </summary>
    Public Sub decomp_ordo_t(ByRef s As String, ByRef t() As Integer)
		Dim i As Short
		Dim nb As Short
		Dim ss As String
		Dim valeur As String
		
		valeur = s
        nb = CShort(Teleservices.StringUtil.ExtrNum(valeur, 0))
		ReDim t(nb)
		t(0) = nb
		
		While nb
            t(nb) = Teleservices.StringUtil.ExtrNum(valeur, 0)
			
			For i = 1 To 7
                ss = Teleservices.StringUtil.Extr(valeur, 0)
			Next 
			nb = nb - 1
		End While 
		
	End Sub
	
	''' <summary>
	''' A value of 6 shows the do-not-renew caption. 1 to 5 read "Renouveler n fois", with Str
	''' adding a leading space for positive numbers. 0 or less shows the neutral caption in the
	''' smaller font.
	''' </summary>
	Private Sub edi_poso()
		
		If renouv_poso = 6 Then
			renouvele_poso.Text = "A ne pas renouveler"
			renouvele_poso.ForeColor = System.Drawing.Color.Blue
			renouvele_poso.Font = VB6.FontChangeSize(renouvele_poso.Font, 10)
		ElseIf renouv_poso > 0 
			renouvele_poso.Text = "Renouveler" & Str(renouv_poso) & " fois"
			renouvele_poso.ForeColor = System.Drawing.Color.Red
			renouvele_poso.Font = VB6.FontChangeSize(renouvele_poso.Font, 10)
		Else
			renouvele_poso.Text = "Renouvellement"
			renouvele_poso.ForeColor = System.Drawing.Color.Black
			renouvele_poso.Font = VB6.FontChangeSize(renouvele_poso.Font, 8.5!)
		End If
	End Sub
	
	''' <summary>
	''' Resets the search to the first option before switching class, then re-runs the search on
	''' tnom_en_cours through tnom_KeyUp with key 0. Classes other than Med, para and 13 leave
	''' _recherche_1 and tclasse as they were.
	''' </summary>
	Public Sub menu_classe(ByRef Index As Short)
		
		_recherche_0.Checked = True
        recherche_ClickEvent(_recherche_0, New System.EventArgs())
		tclasse.BringToFront()
		
		Select Case Index
			
			Case bascommun.Med
				_recherche_1.Enabled = True
				tclasse.Visible = False
			Case bascommun.para, 13 ' 13 : biologie
				_recherche_1.Enabled = False
				tclasse.Visible = True
		End Select
		
		' _recherche_1 is enabled only for the Med class when VersionTeltarex is 2.
		If bascommun.VersionTeltarex <> 2 Then
			_recherche_1.Enabled = False
		End If
		' The chosen class is also saved to the ini file under init/f_classe.
		classe = Index
		BasSysteme.EcritureFichierIni(classe, "init", "f_classe")
		
		tnom.Text = tnom_en_cours
		tnom.SelectionStart = 9999
		tnom_KeyUp(tnom, New System.Windows.Forms.KeyEventArgs(0))
		
	End Sub
	
	
	Private Sub selitem_color(ByRef n As Integer, ByRef c As ComboBox)
		
		' The combo is enabled only when _recherche_1 is checked and the combo has items. Item n
		' is selected in every case.
		c.Enabled = _recherche_1.Checked
		If c.Items.Count = 0 And _recherche_1.Checked Then
			c.Enabled = False
		End If
		BasCombo.SelItem(n, c, -1)
	End Sub
	
	Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click

		' Moves ascenseur to the right edge of feuille (Left + Width, converted through twips),
		' then clears both prescription lists and the current prescription before repainting.
		ascenseur.Left = Teleservices.ImprimanteUtil._TwipsToPixelsX(((Teleservices.ImprimanteUtil._PixelsToTwipsX(feuille.Left) + Teleservices.ImprimanteUtil._PixelsToTwipsX(feuille.Width))))
		ordo_anc.SelectedIndex = -1
		ordo_standard.SelectedIndex = -1
		raz_ordo()
		
		feuille.Refresh()
		transfert(-2, -3, 0)
	End Sub

	Private Sub anteriorite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles anteriorite.Click
		Dim cr As Integer
		' Nothing happens for num_med 0 or 1.
		If num_med <= 1 Then
			Exit Sub
		End If
        ' Class 13 maps the item to its biology variable number and class 16 to its parameters
        ' variable number. The result is placed in tampon(0) before frmcourbe1 is shown.
        Select Case NumClasseDoc
            Case 13
                cr = bascommun.calcul_num_var_ext(bascommun.extension.Biologie, num_med)
            Case 16
                cr = bascommun.calcul_num_var_ext(bascommun.extension.Parametres, num_med)
            Case Else
                BasErreur.gestion_arret(ActiveForm.Name, "anteriorite_click", NumClasseDoc)
        End Select

    tampon(0) = cr

    Call AffichageFrm(frmcourbe1, Nothing, False)
	End Sub
	
	''' <summary>
	''' Repaints feuille whenever the scroll value changes.
	''' </summary>
	Private Sub ascenseur_Change(ByVal newScrollValue As Integer)
		feuille.Refresh()
	End Sub

End Class
