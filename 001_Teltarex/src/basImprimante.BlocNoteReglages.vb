' Printing helpers for the patient-file screens: a prevention notebook printout, printer lookup by
' saved index or name, date spacing for pre-printed forms, graph and grid printing, and extraction
' of a payment body from stored payment strings. Option Compare Text makes every string comparison
' here case-insensitive, including printer-name matches and the empty-text tests. The notebook
' routine builds its own Printer object. The graph and position routines use the shared Printer,
' whose state persists between calls. RechercheNumImprimante reads the saved printer settings from
' the ini file and resolves them against the installed printers by name.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Teleservices
Imports Teleservices.ImprimanteUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module basImprimante
	
	' pour Fsp.
	
	
	Sub imprime_blocnote(ByRef n As Integer, ByRef Imprimante As TypeImprimante, ByRef f1 As Object)
		Dim s As String
		Dim rs As DAO.Recordset
		
		' This local instance shadows the shared Printer, so setup and EndDoc here do not touch
		' the one used by Print_Graph.
		Dim Printer As New PowerPacks.Printing.Compatibility.VB6.Printer
		rs = Nothing
		BasBase.OuvertureTableClone(rs, tbPatient)
		
		' Nothing prints unless both the record selection and the printer setup succeed, but the
		' recordset is closed in every case.
		If BasBase.SelEnrTb(n, rs, IdErreurSelEnrTbMessageEtEnr0, "") Then
			If InitPrinter(Printer, Imprimante) Then
				Printer.Font = VB6.FontChangeItalic(Printer.Font, False)
				Printer.Font = VB6.FontChangeBold(Printer.Font, True)
				s = "    PREVENTION DOSSIER N° " & VB6.Format(n, "0") & "   Edition du " & sDateJour & crlf & crlf
				ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0#, False)
				
				Printer.Font = VB6.FontChangeBold(Printer.Font, False)
				s = "Nom : " + rs.Fields("nom").Value + crlf
				s = s & "Prénom : " + rs.Fields("prenom").Value + crlf
				' The birth-name line is added only when sexe is 2 and nom_fille is non-empty.
				If rs.Fields("sexe").Value = 2 And rs.Fields("nom_fille").Value <> "" Then
					s = s & "Nom de naissance :" + rs.Fields("nom_fille").Value + crlf
				End If
				s = s & "Date de naissance : " + rs.Fields("date_nais").Value + crlf + crlf
				
				ImprimeChainePrinterprinter(Printer, s, Imprimante, 10, 0, 0#, True)
				
				s = f1._texte_bn_0.text
				
				If s <> "" Then
					Printer.Font = VB6.FontChangeBold(Printer.Font, True)
					s = "Vaccins et préventions à faire pour le patient:" & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0#, False)
					
					s = f1._texte_bn_0.text
					Printer.Font = VB6.FontChangeBold(Printer.Font, False)
					s = s & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 10, 0, 0#, True)
				End If
				
				s = f1._texte_bn_1.text
				If s <> "" Then
					Printer.Font = VB6.FontChangeBold(Printer.Font, True)
					s = "Vaccins et préventions effectués pour le patient:" & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0#, False)
					
					s = f1._texte_bn_1.text
					Printer.Font = VB6.FontChangeBold(Printer.Font, False)
					s = s & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 10, 0, 0#, True)
				End If
				
				s = f1._texte_bn_2.text
				If s <> "" Then
					Printer.Font = VB6.FontChangeBold(Printer.Font, True)
					s = "Divers concernant le patient:" & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0#, False)
					
					s = f1._texte_bn_2.text
					Printer.Font = VB6.FontChangeBold(Printer.Font, False)
					s = s & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 10, 0, 0#, True)
				End If
				
				s = f1._texte_bn_4.text
				If s <> "" Then
					Printer.Font = VB6.FontChangeBold(Printer.Font, True)
					s = "Vaccins et préventions à faire pour les membres de la famille :" & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0#, False)
					
					s = f1._texte_bn_4.text
					Printer.Font = VB6.FontChangeBold(Printer.Font, False)
					s = s & crlf & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 10, 0, 0#, True)
				End If
				
				s = f1._texte_bn_5.text
				If s <> "" Then
					Printer.Font = VB6.FontChangeBold(Printer.Font, True)
					s = "Vaccins et préventions effectués pour les membres de la famille :" & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0#, False)
					
					s = f1._texte_bn_5.text
					Printer.Font = VB6.FontChangeBold(Printer.Font, False)
					s = s & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 10, 0, 0#, True)
				End If
				
				s = f1._texte_bn_6.text
				If s <> "" Then
					Printer.Font = VB6.FontChangeBold(Printer.Font, True)
					s = "Divers pour les membres de la famille :" & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0#, False)
					
					s = f1._texte_bn_6.text
					Printer.Font = VB6.FontChangeBold(Printer.Font, False)
					s = s & crlf
					ImprimeChainePrinterprinter(Printer, s, Imprimante, 10, 0, 0#, True)
				End If
				
				' A failure when ending the document is reported in a message box and not raised,
				' so the caller cannot tell the print failed.
				Try 
					Printer.EndDoc()
				Catch ex As Exception
					MsgBox("Impression impossible" & crlf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
				End Try
			End If
		End If
		rs.Close()
	End Sub
	''' <summary>
	''' Returns the index of the installed printer whose name matches, or -1. Because of Option
	''' Compare Text, "hp laser" matches "HP Laser".
	''' </summary>
	Function RechercheNumImprimanteParNom(ByVal nom As String) As Integer
		
		Dim i, res As Integer
		
		res = -1
		For i = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
			If nom = Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i) Then
				res = i
				Exit For
			End If
		Next 
		RechercheNumImprimanteParNom = res
		
	End Function
	''' <summary>
	''' Returns -1 whenever NumImprimanteParDefaut is negative. A saved index beyond the printer
	''' count falls back to the default. A saved index of -1, or a blank saved name, gives the
	''' default, or -1 when FlgPasImprimanteParDefaut is set. Otherwise the default is returned
	''' unless activerImprimantes is 1, in which case the saved name is looked up among the
	''' installed printers. activerImprimantes counts as 1 when the key is absent.
	''' </summary>
	Function RechercheNumImprimante(ByRef Section As String, Optional ByRef FlgPasImprimanteParDefaut As Boolean = False) As Short
		Dim NomImprimante As String
		Dim NumImprimante As Integer
		
		RechercheNumImprimante = -1
		If NumImprimanteParDefaut > -1 Then
			'  ' Lecture dans le fichier ini 'CR_INI' par defaut
			NumImprimante = LecIniVal(Section, "Imprimante")
			
			If NumImprimante > Printers.Count - 1 Then
				NumImprimante = NumImprimanteParDefaut
			End If
			NomImprimante = LecIniString(Section, "NomImprimante")
			If NumImprimante = -1 Or NomImprimante = "" Then
				If FlgPasImprimanteParDefaut Then
					RechercheNumImprimante = -1
				Else
					RechercheNumImprimante = NumImprimanteParDefaut
				End If
			Else
				If NomImprimante = "" Then
					RechercheNumImprimante = NumImprimante
				Else
					RechercheNumImprimante = NumImprimanteParDefaut
					If GetPrivateProfileInt("options", "activerImprimantes", 1, tcecini) = 1 Then
						Dim i As Short
						For i = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
							' 10/01/2020 bug avec la fonction format de printer1.Printer.DeviceName pb de format numéro d'imprimante (EVO FAC 51)
							If NomImprimante = Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i) Then
								RechercheNumImprimante = i
								Exit For
							End If
						Next 
					End If
				End If
			End If
		End If
	End Function
	''' <summary>
	''' Scans the paiement_data rows of the receipt and returns the first non-empty field extracted
	''' at position 4 for AMO or 3 otherwise. It returns "" when no row has one.
	''' </summary>
	Function recup_caisse_paiements(ByRef bCaisseAMO As Boolean, ByRef num_recette As Integer) As String
		' On recupere la ligne concernant l'organisme de paiement
		' contenu dans la table paiement_data champs s
		' Cette chaine est structuree de la facon ci dessous
		' CC"centre de paiement"//NC"numcheque"TY"type AMO"TN"taux AMO"montantAMO"SCAISSE 1"FC"francs carte"OC"montant carte"FA"francs amc"MA"montant amc"
		' extraction du centre de paiement
		Dim pos_caisse_paie As Short
		Dim s1, Retour As String
		Dim rs As DAO.Recordset
		Retour = ""
		If bCaisseAMO Then
			pos_caisse_paie = 5
		Else
			pos_caisse_paie = 4
		End If
		rs = basSQL.SqlSelect(db_pat, "paiement_data", "where num_recette = " & num_recette, "", "", "", "", 0, False)
        If rs.RecordCount > 0 Then
            While Not rs.EOF
                s1 = BasChaine.Reduc(rs.Fields("s"), 0)
                Retour = StringUtil.Extr(s1, pos_caisse_paie - 1)
                If Retour <> "" Then
                    Exit While
                End If
                rs.MoveNext()
            End While
        End If
        rs.Close()
		recup_caisse_paiements = Retour
	End Function
	
	''' <summary>
	''' Converts a page dimension to an offset position: size / dCoeff plus the x or y offset,
	''' rounded to Integer. For example, a width of 12000, dCoeff 100 and xoff 5 give 125. Any stype
	''' other than "x" or "y" returns 0.
	''' </summary>
	Public Function ajust_print_fsp(ByRef stype As String, ByRef dCoeff As Double) As Integer
		Select Case stype
			Case "x"
				ajust_print_fsp = Printer.Width / dCoeff + xoff
			Case "y"
				ajust_print_fsp = Printer.Height / dCoeff + yoff
		End Select
	End Function
	
	''' <summary>
	''' Same computation as ajust_print_fsp, on the shared Printer's current size.
	''' </summary>
	Public Function ajust_print(ByRef stype As String, ByRef dCoeff As Double) As Integer
		Select Case stype
			Case "x"
				ajust_print = Printer.Width / dCoeff + xoff
			Case "y"
				ajust_print = Printer.Height / dCoeff + yoff
		End Select
	End Function
	''' <summary>
	''' Spreads the date digits with iNbSpace spaces between each pair. For example, the digits
	''' "05032021" in long format with 1 space give "0 5 0 3 2 0 2 1". Short format keeps six digits
	''' and forces at least one space, so "050321" with 0 requested gives "0 5 0 3 2 1".
	''' </summary>
	Public Function Format_Date_Print(ByRef Sdate As String, ByRef bLongFormat As Boolean, Optional ByRef iNbSpace As Short = 0) As String
		' IN: Sdate: date à traiter
		' LongFormat: Sdate au format "dd{Séparateur}mm{Séparateur}aaaa" ou "dd{Séparateur}mm{Separateur}aa"
		' iNbSpace:nombre de caractères Space  à insérer entre les caractères de la date
		Dim sTemp As String
		If bLongFormat Then
			If IsDate(Sdate) Then
				sTemp = VB6.Format(Sdate, "ddmmyyyy")
			Else
				' A string IsDate rejects keeps its characters and loses only its slashes. A
				' shorter result still gets all its separator spaces, with empty pieces between
				' them.
				sTemp = Replace(Sdate, "/", "")
			End If
			Format_Date_Print = Left(sTemp, 1) & New String(" ", iNbSpace) & Mid(sTemp, 2, 1) & New String(" ", iNbSpace) & Mid(sTemp, 3, 1) & New String(" ", iNbSpace) & Mid(sTemp, 4, 1) & New String(" ", iNbSpace) & Mid(sTemp, 5, 1) & New String(" ", iNbSpace) & Mid(sTemp, 6, 1) & New String(" ", iNbSpace) & Mid(sTemp, 7, 1) & New String(" ", iNbSpace) & Mid(sTemp, 8, 1)
		Else
			If IsDate(Sdate) Then
				sTemp = VB6.Format(Sdate, "ddmmyy")
			Else
				sTemp = Replace(Sdate, "/", "")
			End If
			If iNbSpace = 0 Then iNbSpace = 1
			
			Format_Date_Print = Left(sTemp, 1) & New String(" ", iNbSpace) & Mid(sTemp, 2, 1) & New String(" ", iNbSpace) & Mid(sTemp, 3, 1) & New String(" ", iNbSpace) & Mid(sTemp, 4, 1) & New String(" ", iNbSpace) & Mid(sTemp, 5, 1) & New String(" ", iNbSpace) & Mid(sTemp, 6, 1)
		End If
	End Function
	
	''' <summary>
	''' The graph sets landscape orientation and fills from the top left corner. The grid picture
	''' then starts three quarters down the page, or at the top when there is no graph. Any error
	''' jumps to L0 and shows its number and description.
	''' </summary>
	Public Sub Print_Graph(ByVal GraphVisible As Boolean, ByRef tabval As AxMSFlexGridLib.AxMSFlexGrid)
        On Error GoTo L0
        If GraphVisible Then
            Printer.Orientation = vbPRORLandscape
            ' The graph comes from the clipboard, so it must be copied there before this call (as a PNG stream where
            ' the clipboard keeps no bitmap).
            Call Printer.PaintPicture(If(Clipboard.GetImage(), Image.FromStream(CType(Clipboard.GetData("PNG"), IO.Stream))), 1, 1)
        Else
            Printer.Orientation = vbPRORPortrait
        End If
        If tabval.Visible Then
            Printer.Font = VB6.FontChangeSize(Printer.Font, 10)
            If GraphVisible Then
                ' With a height of 8000, this gives 4000 + 2000 = 6000.
                Printer.CurrentY = (Printer.Height / 2) + (Printer.Height / 4)
            Else
                Printer.CurrentY = 1
            End If
            Printer.CurrentX = 1
            Call Printer.PaintPicture(tabval.Picture, Printer.CurrentX, Printer.CurrentY)
        End If
        Printer.EndDoc()
        Exit Sub
L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "Erreur lors de l'impression du graphique!")
        Exit Sub
    End Sub
	
	''' <summary>
	''' When the printer initialises and consultation lNumconsult exists, sets its edition_feuille
	''' field to True through the basSQL update sequence. Nothing is sent to the printer here.
	''' </summary>
	Public Sub ImprimeFacture(ByRef lNumconsult As Integer, ByRef Imprimante As TypeImprimante)
		Dim rs As DAO.Recordset
		
		If InitPrinter(Printer, Imprimante) Then
			rs = basSQL.SqlSelect(db_consult, "consult_data", "where num = " & lNumconsult, "", "", "", "", 0, False)
			If rs.RecordCount > 0 Then
				' SqlInit clears the pending field list before SqlAjout queues the single field
				' that SqlUpdate writes.
				basSQL.SqlInit()
				basSQL.SqlAjout("edition_feuille", True, False)
				Call basSQL.SqlUpdate(db_consult, "consult_data", "where num = " & lNumconsult, 0, False)
			End If
			rs.Close()
		End If
		
	End Sub
End Module
