' Builds a four-part RTF report in TexteRTF for the dates in tdate(0) to tdate(1) and the doctors
' selected in lmedecin. The sections are unpaid items, paper third-party payments awaiting
' settlement, FSE third-party payments awaiting settlement, and reliquats with overpayments. Each
' section writes a heading and column captions, then loops over every day and every selected
' doctor. For each pair it calls cimpaye, tiers or reliquat, which fill Laff with the lines to
' append. Column sums and a labelled total end each section. Both third-party passes share one
' recordset, opened from consult before the first pass and closed after the last section.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmcompta
	Inherits System.Windows.Forms.Form

	Private Sub _bouton_4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _bouton_4.Click
		
        ' The current cursor is kept so that it can be put back once the report is built, because
        ' the wait cursor stays on for all four passes.
        Dim temp As System.Windows.Forms.Cursor
        temp = System.Windows.Forms.Cursor.Current 'l'objet Cursor
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		
		debut_bouton_click()
		Dim Laff As String
		Laff = entete
		
		' The start date is printed with a four-digit year and the end date with a two-digit year.
		Laff = Laff & "Edition des impayés du " & VB6.Format(tdate(0).Text, "dd/mm/yyyy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy") & BasChaine.CrLf & BasChaine.CrLf
		
		Dim impaf As Integer
		Dim ftiers As Integer
		Dim trop_percu As Integer
		Dim impaye As Integer
		Dim impaclef As Integer
		Dim impayej As Short
		Dim Ltotal As String
		Dim nontrouve As Boolean
		Dim touspointes As Boolean
		Dim rs As DAO.Recordset
		Dim jourf As Integer
		Dim jour As Object
		Dim kk As Integer
		Dim medecin As Integer

        RTF.AjoutRtfSansK(TexteRTF, Laff, BasSysteme.Parametres.Ecran.NamePoliceChasseFixe, Imprimante.FontSize, True)
		Laff = Space(56) & "Impayés    Trop perçu" & BasChaine.CrLf
		
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, True)
		impaf = 0
		ftiers = 0
		trop_percu = 0
		impayej = 0
		
		' Dates become whole OLE Automation day numbers, so the loop runs once per calendar day,
		' both ends included. A three-day range gives three values of jourf, each turned back into
		' a "dd/mm/yy" string for the callees.
		For jourf = CInt(CDate(tdate(0).Text).ToOADate()) To CInt(CDate(tdate(1).Text).ToOADate())
			jour = VB6.Format(jourf, "dd/mm/yy")
			
			For kk = 0 To lmedecin.Items.Count - 1
				If lmedecin.GetSelected(kk) Then
					' The doctor identifier comes from the list item's ItemData, not from its
					' visible text.
					medecin = VB6.GetItemData(lmedecin, kk)
					Laff = ""
					impayej = 0
					trop_percu = 0
					' impaye and impaclef are not reset inside the loops. The totals line below
					' prints whatever values they hold once every day and doctor has been
					' processed.
					cimpaye(Laff, impayej, impaye, impaclef, jour, medecin, BasCommun.impaye)
					RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
					
					impaf = impaf + impayej
					ftiers = ftiers + trop_percu
				End If
			Next kk
		Next jourf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		
		Laff = Space(53) & "----------  ----------" & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		
		' The second column negates impaye, so a negative impaye is shown as a positive
		' overpayment.
		Laff = Space(51) & BasChaine.PrixCadreDroite(impaclef, 12, 0, 0, CDate(tdate(1).Text)) & BasChaine.PrixCadreDroite(-impaye, 12, 0, 0, CDate(tdate(1).Text)) & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		
		' The net of the two columns chooses the label. With impaclef 120 and impaye -50, ftiers
		' is 70 and the line reads "impayés" 70. With impaye -200, ftiers is -80 and the line
		' reads "trop perçus" 80, because Math.Abs drops the sign.
		ftiers = impaclef + impaye
		
		Ltotal = Space(7) & "Total "
		If ftiers > 0 Then
			Ltotal = Ltotal & "impayés : "
		Else
			Ltotal = Ltotal & "trop perçus :"
		End If
		
        Laff = Laff & Ltotal & BasChaine.PrixCadreDroite(Math.Abs(ftiers), 12, 0, 0, CDate(tdate(1).Text)) & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, True)
		
		'Entete du tiers payant
		Laff = BasChaine.CrLf & BasChaine.CrLf & BasChaine.CrLf & "Edition des tiers payants papiers en attente de reglement du " & VB6.Format(tdate(0).Text, "dd/mm/yyyy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy") & BasChaine.CrLf & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, BasSysteme.Parametres.Ecran.NamePoliceChasseFixe, Imprimante.FontSize, True)
		Laff = Space(46) & "Caisse      Non Pointé" & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, True)
		
		impaf = 0
		ftiers = 0
		nontrouve = True
		touspointes = False
		rs = Nothing
		
        ' One clone of consult is opened here and handed to every tiers call in both third-party
        ' passes. It is closed only after the last section.
        BasBase.OuvertureTableClone(rs, consult)
		
		For jourf = CInt(CDate(tdate(0).Text).ToOADate()) To CInt(CDate(tdate(1).Text).ToOADate())
			jour = VB6.Format(jourf, "dd/mm/yy")
			
			For kk = 0 To lmedecin.Items.Count - 1
				If lmedecin.GetSelected(kk) Then
					medecin = VB6.GetItemData(lmedecin, kk)
					Laff = ""
					impayej = 0
					trop_percu = 0
					' ftiers and impayej go to tiers, and impaf adds up impayej. The summary below
					' prints impaf as the number of third-party payments and ftiers as their
					' total.
					tiers(Laff, ftiers, impayej, nontrouve, medecin, jour, touspointes, BasCommun.impaye, rs)
					RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
					
					impaf = impaf + impayej
					ftiers = ftiers + trop_percu
				End If
			Next kk
		Next jourf
		Laff = Space(56) & "----------" & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		
		Laff = Space(51) & BasChaine.PrixCadreDroite(ftiers, 15, 0, 0, CDate(tdate(1).Text)) & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		
		Ltotal = CStr(impaf) & " tiers payant pour un total de : "
		' The summary sentence is built only while nontrouve is still True after the loops.
		' Otherwise Laff keeps the sum line written just above, and that line is written again.
		If nontrouve Then Laff = BasChaine.CrLf & Space(7) & Ltotal & BasChaine.PrixCadreDroite(ftiers, 15, 0, 0, CDate(tdate(1).Text)) & BasChaine.CrLf
		
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, True)
		
		'Entete du tiers payant
		Laff = BasChaine.CrLf & BasChaine.CrLf & BasChaine.CrLf & "Edition des tiers payants fse en attente de reglement du " & VB6.Format(tdate(0).Text, "dd/mm/yyyy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy") & BasChaine.CrLf & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, BasSysteme.Parametres.Ecran.NamePoliceChasseFixe, Imprimante.FontSize, True)
		Laff = Space(46) & "Caisse      Non Pointé" & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, True)
		
		impaf = 0
		ftiers = 0
		nontrouve = True
		' This flag is the only argument that differs from the paper pass. It uses the same
		' recordset, the same doctors and the same days.
		touspointes = True
		For jourf = CInt(CDate(tdate(0).Text).ToOADate()) To CInt(CDate(tdate(1).Text).ToOADate())
			jour = VB6.Format(jourf, "dd/mm/yy")
			
			For kk = 0 To lmedecin.Items.Count - 1
				If lmedecin.GetSelected(kk) Then
					medecin = VB6.GetItemData(lmedecin, kk)
					Laff = ""
					impayej = 0
					trop_percu = 0
					tiers(Laff, ftiers, impayej, nontrouve, medecin, jour, touspointes, BasCommun.impaye, rs)
                    RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
					
					impaf = impaf + impayej
					ftiers = ftiers + trop_percu
				End If
			Next kk
		Next jourf
		Laff = Space(56) & "----------" & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		
		Laff = Space(51) & BasChaine.PrixCadreDroite(ftiers, 15, 0, 0, CDate(tdate(1).Text)) & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		
		Ltotal = CStr(impaf) & " tiers payant pour un total de : "
		If nontrouve Then Laff = BasChaine.CrLf & Space(7) & Ltotal & BasChaine.PrixCadreDroite(ftiers, 15, 0, 0, CDate(tdate(1).Text)) & BasChaine.CrLf
		
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, True)
		
		Laff = BasChaine.CrLf & BasChaine.CrLf & BasChaine.CrLf
		Laff = Laff & "Edition des reliquats et trop percu du " & VB6.Format(tdate(0).Text, "dd/mm/yyyy") & " au " & VB6.Format(tdate(1).Text, "dd/mm/yy") & BasChaine.CrLf & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, BasSysteme.Parametres.Ecran.NamePoliceChasseFixe, Imprimante.FontSize, True)
		Laff = Space(55) & "Reliquat    Trop perçu" & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, True)
		
		impaf = 0
		ftiers = 0
		' reliquat receives impaye and impaclef, and the totals line reads them afterwards. Both
		' are cleared here so that values left over from the unpaid section do not carry into this
		' one.
		impaclef = 0
		impaye = 0
		
		For jourf = CInt(CDate(tdate(0).Text).ToOADate()) To CInt(CDate(tdate(1).Text).ToOADate())
			jour = VB6.Format(jourf, "dd/mm/yy")
			
			For kk = 0 To lmedecin.Items.Count - 1
				trop_percu = 0
				If lmedecin.GetSelected(kk) Then
					medecin = VB6.GetItemData(lmedecin, kk)
					Laff = ""
					impayej = 0
					trop_percu = 0
					reliquat(Laff, impaye, impaclef, impayej, medecin, jour, BasCommun.impaye)
					RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
					
					impaf = impaf + impayej
					ftiers = ftiers + trop_percu
				End If
			Next kk
		Next jourf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		
		Laff = Space(53) & "----------  ----------" & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		Laff = Space(51) & BasChaine.PrixCadreDroite(impaclef, 12, 0, 0, CDate(tdate(1).Text)) & BasChaine.PrixCadreDroite(-impaye, 12, 0, 0, CDate(tdate(1).Text)) & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, False)
		
		' This uses the same sign rule as the unpaid section: a positive net is labelled as
		' reliquats and a zero or negative net as overpayments, printed without its sign.
		ftiers = impaclef + impaye

		Ltotal = Space(7) & "Total "
		If ftiers > 0 Then
			Ltotal = Ltotal & "reliquats :"
		Else
			Ltotal = Ltotal & "trop perçus :"
		End If
        Laff = Laff & Ltotal & BasChaine.PrixCadreDroite(Math.Abs(ftiers), 12, 0, 0, CDate(tdate(1).Text)) & BasChaine.CrLf
        RTF.AjoutRtfSansK(TexteRTF, Laff, Imprimante.FontName, Imprimante.FontSize, True)
		
        ' It is called only once every section has been appended to TexteRTF.
        RTF.debut_rtf(TexteRTF)
		' This releases the recordset opened before the paper third-party pass.
		rs.Close()
		
		' The saved cursor is restored before fin_bouton_click, mirroring the debut_bouton_click
		' call at the start.
		System.Windows.Forms.Cursor.Current = temp
		
		fin_bouton_click()
		
	End Sub
End Class
