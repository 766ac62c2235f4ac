Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices

Module BasErreur
	
	''' <summary>
	''' Element 0 holds the current depth as text. Elements 1 to depth hold one entry per running
	''' routine, innermost last.
	''' </summary>
	Public SErrFatale() As String
	
	Public Const id_arret As Short = 1
	Public Const id_arreTMessage As Short = 2
	Public Const id_arret_continue As Short = 3
	
	Public Sub AjoutGestionErr(ByRef s As String)
		
		Dim NomErr As Short
        If Parametres.FlgSurveillance Then
            NomErr = Val(SErrFatale(0))
            ' At depth 0 nothing is recorded.
            If NomErr > 0 Then SErrFatale(NomErr) = SErrFatale(NomErr) & CrLf & "      Ajout: " & s
        End If
		
	End Sub
	
	'UPGRADE_NOTE: Paramètre v passé à ByRef avec une valeur par défaut. Cliquez pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
	Function OptionalGestionErr(Optional ByRef v As Object = Nothing) As String
		
		' If v cannot be joined to a string, the assignment is skipped and only the separator is
		' returned.
		on error resume next
		Dim s2 As String
		s2 = " , "
		If Not IsNothing(v) Then
			s2 = s2 & v
		End If
		OptionalGestionErr = s2
		
	End Function
	
	Sub FinGestionErr(ByRef s As String)
		
		Dim NomErr, i, j As Short
		
        If Parametres.FlgSurveillance Then
            NomErr = Val(SErrFatale(0))
            ' Matches only when the innermost entry starts with s, ignoring case under Option
            ' Compare Text. Any routine name that s is a prefix of also matches.
            If InStr(SErrFatale(NomErr), s, CompareMethod.Text) = 1 Then
                NomErr = NomErr - 1
            Else
                ' In development mode this returns, and the search below removes the nearest
                ' matching entry further down. If no entry matches, the depth stays as it was.
                ErrFatale("Erreur de gestion erreurs, une sub n a pas été démarrée : " & s)
                For i = NomErr To 1 Step -1
                    If InStr(SErrFatale(i), s, CompareMethod.Text) = 1 Then
                        For j = i + 1 To NomErr
                            SErrFatale(j - 1) = SErrFatale(j)
                        Next j
                        NomErr = NomErr - 1
                        Exit For
                    End If
                Next i
            End If
            SErrFatale(0) = NomErr
            ' This trims the array to the new depth, dropping the entry that was popped.
            ReDim Preserve SErrFatale(NomErr)
        End If
	End Sub
	
	Public Sub ErrFatale(ByRef nom As String)
		
		Dim NomErr As Short
		Dim s_msg As String
		
		' Err is read before any other call in this routine.
		s_msg = Err.Number & " - " & Err.Description & vbCrLf
		s_msg = TraductionString("ERREUR FATALE: ") & nom & vbCrLf & TraductionString("Erreur n° ") & s_msg
		
        NomErr = Val(SErrFatale(0))
		
		' The loop reuses the depth counter and lists the entries innermost first.
		For NomErr = NomErr To 1 Step -1
			s_msg = s_msg & "   - " & SupprimeVirgule(SErrFatale(NomErr)) & vbCrLf
		Next NomErr
		s_msg = s_msg & CrLf
		
		MsgStop(s_msg, "ErrFatale", True)
		' Outside development mode the program ends here, so callers never resume.
		If Not Parametres.FlgDev Then End
		
	End Sub
	
	'UPGRADE_NOTE: Paramètre v passé à ByRef avec une valeur par défaut. Cliquez pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
	Sub DebutGestionErr(ByRef nom As String, Optional ByRef v1 As Object = Nothing, Optional ByRef v2 As Object = Nothing, Optional ByRef v3 As Object = Nothing, Optional ByRef v4 As Object = Nothing, Optional ByRef v5 As Object = Nothing, Optional ByRef v6 As Object = Nothing, Optional ByRef v7 As Object = Nothing, Optional ByRef v8 As Object = Nothing, Optional ByRef v9 As Object = Nothing, Optional ByRef v10 As Object = Nothing, Optional ByRef v11 As Object = Nothing, Optional ByRef v12 As Object = Nothing, Optional ByRef v13 As Object = Nothing, Optional ByRef v14 As Object = Nothing, Optional ByRef v15 As Object = Nothing, Optional ByRef v16 As Object = Nothing)
		
		Dim NomErr As Short
		Dim s As Object
		
        If Parametres.FlgSurveillance Then
            NomErr = Val(SErrFatale(0))
            NomErr = NomErr + 1

            'Construit la chaine de caractère avec des virgules
            'les virgules inutiles seront traitées au moment de la restitution de l'erreur
            s = nom
            ' Each argument adds " , " and its value, and a missing one adds just " , ". For
            ' example, "Calc" with v1 = 5 gives "Calc , 5" followed by fifteen empty " , ".
            s = s + OptionalGestionErr(v1)
            s = s + OptionalGestionErr(v2)
            s = s + OptionalGestionErr(v3)
            s = s + OptionalGestionErr(v4)
            s = s + OptionalGestionErr(v5)
            s = s + OptionalGestionErr(v6)
            s = s + OptionalGestionErr(v7)
            s = s + OptionalGestionErr(v8)
            s = s + OptionalGestionErr(v9)
            s = s + OptionalGestionErr(v10)
            s = s + OptionalGestionErr(v11)
            s = s + OptionalGestionErr(v12)
            s = s + OptionalGestionErr(v13)
            s = s + OptionalGestionErr(v14)
            s = s + OptionalGestionErr(v15)
            s = s + OptionalGestionErr(v16)

            ' The slot is created before it is filled, and the depth is written last.
            ReDim Preserve SErrFatale(NomErr)
            SErrFatale(NomErr) = SupprimeVirgule(s)
            SErrFatale(0) = NomErr

        End If
	End Sub
	
	Sub InitGestionErreur()
        ' Must run before the other routines, which read SErrFatale whenever monitoring is on.
        Parametres.FlgSurveillance = True
		ReDim SErrFatale(0)
		SErrFatale(0) = 0
	End Sub
	
	'attention interactions avec code dans la procedure d'erreur, pas con
	
	Sub MsgDefaut(ByRef s_msg As String, Optional ByRef s_complement As String = "", Optional ByRef s_titre As String = "Erreur Logiciel Teltarex", Optional ByRef FlgMsgBox As Boolean = True, Optional ByRef FlgJournal As Boolean = True, Optional ByRef FlgTMessage As Boolean = True, Optional ByRef FlgFinPgm As Boolean = True)
		
		Dim s As String
		Dim s_texte As String
		Dim i As Short
		
		On Error GoTo err_Renamed
		'Sub avec property bag, pas avec le form, message d'erreur -->
		'descriptif de l'erreur+msg utilisateur
		
		s_texte = s_msg
		'UPGRADE_WARNING: La comparaison de chaînes nécessite une valeur de compareOption. Cliquez pour plus de détails: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C1DB27A3-0D01-489D-A09A-8C55AC8EF63C"'
		If s_complement <> "" Then s_texte = s_complement & CrLf & s_texte
		
		s = ""
        If System.Windows.Forms.Form.ActiveForm IsNot Nothing Then
            'UPGRADE_NOTE: La mise à niveau de l'objet Screen.ActiveForm.ActiveControl a été ignorée. Cliquez pour obtenir un complément d'information.
            'UPGRADE_NOTE: La mise à niveau de l'objet Screen.ActiveForm a été ignorée. Cliquez pour obtenir un complément d'information.
            'Erreur arrive avec tous ces pb de mnemo... double clique dans la liste mnemo.... impatience
            On Error Resume Next
            Dim nom_activeform As String
            ' The placeholder is set before each read, so a failed read under Resume Next leaves
            ' "????" in the text.
            nom_activeform = "????"
            nom_activeform = System.Windows.Forms.Form.ActiveForm.Name
            s = s & "Screen.ActiveForm: " & nom_activeform & "  "
            nom_activeform = "????"
            If System.Windows.Forms.Form.ActiveForm IsNot Nothing Then
                nom_activeform = System.Windows.Forms.Form.ActiveForm.ActiveControl.Name
                s = s & "Screen.ActiveForm.ActiveControl: " & nom_activeform & "  "
            End If
        End If
		If TestFormChargee("frmmdi") Then
            ' This loop leaves i on the index of frmmdi, which is used for its active control
            ' below.
            For i = System.Windows.Forms.Application.OpenForms.Count - 1 To 0 Step -1
                If System.Windows.Forms.Application.OpenForms.Item(i).Name = "frmmdi" Then
                    Exit For
                End If
            Next
            s = s & CrLf
            Dim nom_activeform As String
            nom_activeform = "????"
            If System.Windows.Forms.Form.ActiveForm IsNot Nothing Then
                'UPGRADE_NOTE: La mise à niveau de l'objet FrmMdi.ActiveForm a été ignorée. Cliquez pour obtenir un complément d'information.
                nom_activeform = System.Windows.Forms.Form.ActiveForm.Name
            End If
            s = s & "FrmMdi.ActiveForm: " & nom_activeform & "  "
            nom_activeform = "????"
            'UPGRADE_NOTE: La mise à niveau de l'objet FrmMdi.ActiveControl a été ignorée. Cliquez pour obtenir un complément d'information.
            If System.Windows.Forms.Application.OpenForms.Item(i).ActiveControl IsNot Nothing Then
                'UPGRADE_NOTE: La mise à niveau de l'objet FrmMdi.ActiveControl a été ignorée. Cliquez pour obtenir un complément d'information.
                nom_activeform = System.Windows.Forms.Application.OpenForms.Item(i).ActiveControl.Name
            End If
            s = s & "FrmMdi.ActiveControl: " & nom_activeform & "  "
        End If
		' From here on, a failure in the journal, message or exit calls is not sent to err_Renamed
		' but raised to the caller.
		On Error GoTo 0
		'UPGRADE_WARNING: La comparaison de chaînes nécessite une valeur de compareOption. Cliquez pour plus de détails: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C1DB27A3-0D01-489D-A09A-8C55AC8EF63C"'
		If s <> "" Then s = s & CrLf
		
		If FlgJournal Then AjouteJournal(s & s_texte & CrLf, True)
		If FlgTMessage Then ajout_tmessage(s_texte & CrLf & s)
		If FlgMsgBox Then MsgBox(s_texte, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, s_titre)
		' The program is stopped only after every requested output has been written.
		If FlgFinPgm Then communTeltarex.FinPgm()
		
		Exit Sub
		
err_Renamed: 
		' A failure inside this routine shows this box and returns, so the program is not stopped
		' even if FlgFinPgm is set.
		MsgBox("MsgDefaut : " & vbCrLf & Err.Number & " - " & Err.Description)
		
	End Sub
	
	Sub sp_arret(Optional ByRef id As Short = id_arret, Optional ByRef libelle As String = "")
		
		Dim s As String
		
		s = "sp_arret(" & id & ") - " & libelle
		fonctionsCommunes.StopDev(s)
		
		' id_arret writes to every output and stops. id_arreTMessage skips the message box.
		' id_arret_continue writes only the journal and keeps running. Any other id only calls
		' StopDev.
		Select Case id
			Case id_arret
				MsgDefaut(libelle, "", "sp_arret")
			Case id_arreTMessage
				MsgDefaut(libelle, , "sp_arret", False)
			Case id_arret_continue
				MsgDefaut(libelle, , "sp_arret", False, True, False, False)
		End Select
		
	End Sub
	
	Sub gestion_arret(ByVal s1 As String, ByVal s2 As String, ByVal s3 As String)
		
		Dim s, libelle As String
		Const id As Short = 1
		
		libelle = "Arret du programme " & CrLf & "  - Ecran: " & s1 & _
			  CrLf & "  - sub : " & s2 & CrLf & "  - " & s3
		sp_arret(id, libelle)
		s = ""
		fonctionsCommunes.StopDev(s)
		
	End Sub
	
	Public Sub close_tmessage()
		
        TMessageBox = Nothing
		
	End Sub
	
	Sub ajout_tmessage(ByRef s As String)
		
		On Error Resume Next
		
        ' Does nothing once close_tmessage has cleared the box.
        If TMessageBox Is Nothing Then Exit Sub
		
        TMessageBox.Text = TMessageBox.Text & TimeString & " : " & s & CrLf
        TMessageBox.Refresh()
	End Sub
End Module
