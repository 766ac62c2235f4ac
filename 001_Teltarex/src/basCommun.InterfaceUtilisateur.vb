' Shared form helpers: a record for dialog parameters, a routine that scales a form and its
' controls from screen factors, and keystroke handlers for text boxes, list boxes and date fields.
' Redimensionne is late bound: it reads and writes the form's KEcran and KEcranHorizontal members
' and passes each control to AjusteControle. commun_textbox_keyup and list_to_text pair a text box
' with a list box, and BasCommun.bBloc keeps letter keys from starting a search while list_to_text
' writes the text. date_keypress runs on KeyPress before date_keyup runs on KeyUp. They
' communicate through Bloc_KeyPress, which ctrl_texte_keypress clears once it has applied it.
' Option Compare Text makes every string equality test here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Drawing2D
Imports stdole
Imports CTRLTeltarexDotnet.CADControls
Partial Module bascommun_frm
	
	
	''' <summary>
	''' Plain field record with no logic of its own; only sChoix needs allocating, which Initialize
	''' does.
	''' </summary>
	Public Structure T_dialog
		
        Dim sFormCaption As String
		
        Dim lFormLeft As Integer
		
        Dim lFormTop As Integer
		
        Dim sMessage As String
		<VBFixedArray(3)> Dim sChoix() as string '3
		
        Dim sCheckLib As String
		
        Dim iChoixDef As Short
		
        Dim iChoixUtilisateur As Short
		
        Dim bCheckUtilisateur As Boolean
 
        ''' <summary>
        ''' VBFixedArray only records the size, so a new structure's sChoix is Nothing until
        ''' Initialize runs. ReDim sChoix(3) gives four slots, indices 0 to 3.
        ''' </summary>
        Public Sub Initialize()
            ReDim sChoix(3) '3
        End Sub
	End Structure
	
	
	
	
    '===============================================================
    ' FONCTION    : Redimensionne
    ' --------------------------------------------------------------
    ' DESCRIPTION : FONCTION GENERQUE QUI REDIMENSIONNE LA FEN TRE
    '                EN FONCTION DE L'ECRAN ACTIF
    '
    ' PARAM TRES  : 	f = FORM A REDIMENSIONNER
    '                 Facteur multiplicatif
    '
    ' RETOUR      : Aucun
    '
    ' HISTORIQUE  :	15 11 2006 Ajout du multiplicateur horizontal
    '                   Si celui-ci est diff rent des autres valeurs
    '                   et que retaillage horizontal different est pr sent
    '                   dans le fichier ini alors le multiplicateur horizontal
    '                   est bas sur l'ecran 1
    ' 01/06/2005
    '
    ' POINTS EN SUSPENS :
    ' --------------------------------------------------------------
    ' ROUTINES APPELANTES : Initialisation de formulaire.
    ' --------------------------------------------------------------
    ' ROUTINES APPELEES   : Centre Controle
    ' --------------------------------------------------------------
    '===============================================================
    Public Sub Redimensionne(ByRef f As Object, Optional ByRef FlgForce16_9Dans4_3 As Boolean = False)
        Dim sTypeLecIni As String
        Dim sRubLectureIni As String
        Dim sDefautLectIni As String
        Dim vResultatLecIni As Object

        Dim J As Short
        Dim c As Double
        Dim newh As Integer
        Dim oControleTout As System.Windows.Forms.Control
        oControleTout = Nothing
        ' Option Strict Off lets these calls bind at run time, so the form must expose KEcran and
        ' KEcranHorizontal, and a tout member when an MDI child has one; a missing member fails
        ' only when reached.
        With f

            ' Looks for a control named tout, ignoring case because of Option Compare Text; if
            ' several match, the last one is kept.
            For J = 0 To .Controls.Count - 1
                If .Controls(J).name = "tout" Then

                        oControleTout = (CType(.Controls(J), System.Windows.Forms.Control))
                End If
            Next
            ' MDI children take the vertical factor from K2 or from the MDI client height; other
            ' forms take it from the screen settings and their Tag.
            If Not (CType(f, Object).MdiParent Is Nothing) Then

                    ' Only the form named frmvide takes K2 directly, whatever controls it holds.
                    If (CType(f, Object).Name = "frmvide") Then

                        CType(f, Object).KEcran = Parametres.Ecran.K2
                        ' The horizontal factor copies the vertical one unless an ini file name is
                        ' set and LecIniVal returns 1 for Options/retaillageHorizontalDifferent
                        ' with default "0"; in that case it uses K1. The same test recurs in the
                        ' two branches below.
                        If NomCompletAppIni Is Nothing Then
                            CType(f, Object).KEcranHorizontal = CType(f, Object).KEcran
                        Else

                            sTypeLecIni = "Options"
                            sRubLectureIni = "retaillageHorizontalDifferent"
                            sDefautLectIni = "0"
                            vResultatLecIni = Nothing
                            If LecIniVal(sTypeLecIni, sRubLectureIni, sDefautLectIni, vResultatLecIni) = 1 Then

                                    CType(f, Object).KEcranHorizontal = CType(Parametres.Ecran.K1, Object)
                            Else

                                    CType(f, Object).KEcranHorizontal = CType(f, Object).KEcran
                            End If
                        End If
                    Else
                        ' tout is scaled to fill the MDI client height: MdiHeight 900 and a tout
                        ' height of 600 give KEcran 1.5. An MDI child that is neither frmvide nor
                        ' holds tout keeps its previous KEcran.
                        If (Not oControleTout Is Nothing) Then

                            If (FlgForce16_9Dans4_3 = True) Then
                                CType(f, Object).KEcran = Parametres.Ecran.MdiHeight / CType(f, Object).tout.height
                            Else
                                CType(f, Object).KEcran = Parametres.Ecran.MdiHeight / CType(f, Object).tout.height
                            End If

                            If NomCompletAppIni Is Nothing Then
                                CType(f, Object).KEcranHorizontal = CType(f, Object).KEcran
                            Else
                                sTypeLecIni = "Options"
                                sRubLectureIni = "retaillageHorizontalDifferent"
                                sDefautLectIni = "0"
                                vResultatLecIni = Nothing
                                ' In this branch, a different horizontal factor is the MDI client
                                ' width divided by tout's width, not K1.
                                If LecIniVal(sTypeLecIni, sRubLectureIni, sDefautLectIni, vResultatLecIni) = 1 Then

                                        CType(f, Object).KEcranHorizontal = CType(Parametres.Ecran.MdiWidth / CType(f, Object).tout.Width, Object)
                                Else

                                        CType(f, Object).KEcranHorizontal = CType(f, Object).KEcran
                                End If
                            End If
                        End If
                    End If
                    ' Factors above 22 are divided by 15, so 30 becomes 2. Factors up to 22 are
                    ' unchanged, and KEcranHorizontal is never divided.
                    If (CType(f, Object).kecran > 2) Then
                        If (CType(f, Object).kecran > 22) Then
                            CType(f, Object).kecran = CType(f, Object).kecran / 15
                        End If
                    End If

                    ' Both factors then shrink by 3.5 percent, so 1.5 becomes 1.4475. Forms
                    ' outside an MDI parent skip this step.
                    CType(f, Object).KEcran = CType(f, Object).KEcran * 0.965
                    CType(f, Object).KEcranHorizontal = CType(f, Object).KEcranHorizontal * 0.965

                    ' Only the controls are scaled here; the MDI child's own width and height are
                    ' left as they are.
                    For J = 0 To CType(.Controls.Count - 1, Short)
                        AjusteControle(f, .Controls(J))
                    Next
                Else

                    ' Tag "1" or "2" selects K1 or K2; any other Tag keeps the default k.
                    CType(f, Object).KEcran = Parametres.Ecran.k
                    If (CType(f, Object).Tag = "1") Then
                        CType(f, Object).KEcran = Parametres.Ecran.K1
                    End If
                    If (CType(f, Object).Tag = "2") Then
                        CType(f, Object).KEcran = Parametres.Ecran.K2
                    End If
                    If NomCompletAppIni Is Nothing Then
                        CType(f, Object).KEcranHorizontal = CType(f, Object).KEcran
                    Else

                        sTypeLecIni = "Options"
                        sRubLectureIni = "retaillageHorizontalDifferent"
                        sDefautLectIni = "0"
                        vResultatLecIni = Nothing
                        If LecIniVal(sTypeLecIni, sRubLectureIni, sDefautLectIni, vResultatLecIni) = 1 Then

                                CType(f, Object).KEcranHorizontal = CType(Parametres.Ecran.K1, Object)
                        Else

                                CType(f, Object).KEcranHorizontal = CType(f, Object).KEcran
                        End If
                    End If
                    ' Controls are scaled before the form itself. Any exception silently ends the
                    ' rest of this block, which can leave the form partly resized.
                    Try
                        For J = 0 To CType(.Controls.Count - 1, Short)
                            AjusteControle(f, .Controls(J))
                        Next
                        newh = CType(CType(f, Object).Height, Integer)
                        CType(f, Object).Width = CType(f, Object).Width * CType(f, Object).KEcranHorizontal
                        CType(f, Object).Height = CType(newh * CType(f, Object).KEcran, Object)
                    Catch ex As Exception
                    End Try
                End If
                ' Last, tout is centred in the form by CentreControle and moved back to the left
                ' edge if its Left came out negative. Errors here are ignored.
                Try
                    If Not oControleTout Is Nothing Then
                        CentreControle(oControleTout, f)
                        If oControleTout.Left < 0 Then oControleTout.Left = 0
                    End If
                Catch ex As Exception
                End Try

            End With
    End Sub
	
	
    '===============================================================
	' FONCTION    : commun_textbox_keyup
	' --------------------------------------------------------------
	' DESCRIPTION : Placer la procedure associ e  l' v nement KeyUp
	'                dans la form ou est contenue la texbox
	'               Permet la recherche dans la liste associ e
	' PARAM TRES  : Text1 : TextBox
	'               list1 : List Box
	'
	' RETOUR      :
	'
	' HISTORIQUE  :
	' 12/01/2005
	'
	' POINTS EN SUSPENS :
	' --------------------------------------------------------------
	' ROUTINES APPELANTES :
	' --------------------------------------------------------------
	' ROUTINES APPELEES   :
	' --------------------------------------------------------------
	'===============================================================
	Public Sub commun_textbox_keyup(ByRef Text1 As System.Windows.Forms.TextBox, ByRef list1 As System.Windows.Forms.ListBox, ByRef KeyCode As Short)
		
		' And binds tighter than Or, so bBloc only blocks letters. Down, Up, Delete and Back run
		' the search even while bBloc is set.
		If (Not BasCommun.bBloc) And ((KeyCode >= Asc("A")) And (KeyCode <= Asc("Z"))) Or (KeyCode = System.Windows.Forms.Keys.Down) Or (KeyCode = System.Windows.Forms.Keys.Up) Or (KeyCode = System.Windows.Forms.Keys.Delete) Or (KeyCode = System.Windows.Forms.Keys.Back) Then
			' flg_selitem_click stays True until after DoEvents, so handlers run by the events it
			' processes see it set.
			BasCommun.flg_selitem_click = True
            Text1.Text = BasChaine.Reduc(Text1.Text, CShort(21))
			' Putting SelectionStart past the end is clamped to the text length, which leaves the
			' caret after the last character.
			Text1.SelectionStart = Len(Text1.Text) + 1
			Text1.Refresh()
			
			Search_InList(KeyCode, Text1.Text, list1)
			' Focus returns to the text box after the list search, so typing carries on there.
			Text1.Focus()
            System.Windows.Forms.Application.DoEvents()
			BasCommun.flg_selitem_click = False
		End If
		
	End Sub
	
	'===============================================================
	' FONCTION    : list_to_text
	' --------------------------------------------------------------
	' DESCRIPTION : Placer la procedure associ e sur :
	'                 - l' v nement Change
	'                 - ou  l' v nement Click
	'                   de la Listbox
	' PARAM TRES  : list1 : ListBox
	'               Text1 : TextBoxs
	'
	' RETOUR      :
	'
	' HISTORIQUE  :
	' 12/01/2005
	'
	' POINTS EN SUSPENS :
	' --------------------------------------------------------------
	' ROUTINES APPELANTES :
	' --------------------------------------------------------------
	' ROUTINES APPELEES   :
	' --------------------------------------------------------------
	'===============================================================
	Public Sub list_to_text(ByRef list1 As System.Windows.Forms.ListBox, ByRef Text1 As System.Windows.Forms.TextBox)
		' A hidden list writes nothing, and a list with no selection gives empty text. bBloc is
		' raised only for the assignment, and commun_textbox_keyup ignores letter keys while it is
		' set.
		If list1.Visible Then
			BasCommun.bBloc = True
			Text1.Text = If(list1.SelectedIndex < 0, "", VB6.GetItemString(list1, list1.SelectedIndex))
			BasCommun.bBloc = False
		End If
	End Sub

	
	
	
	
	'===============================================================
	' FONCTION    : getindex
	' --------------------------------------------------------------
	' DESCRIPTION : Extraire l'index d'un controle cr  par chargement
	'                dynamique
	'               --> A supprimer ???
	'
	' PARAM TRES  :
	'
	' RETOUR      :
	'
	' HISTORIQUE  :
	' 30/04/2002
	'
	' POINTS EN SUSPENS :
	' --------------------------------------------------------------
	' ROUTINES APPELANTES :
	' --------------------------------------------------------------
	' ROUTINES APPELEES   :
	' --------------------------------------------------------------
	'===============================================================
	Public Function getindex(ByVal o As Object) As Short
		Dim l_pos As Short
		' Takes the text after the last underscore: for "txtNom_12", l_pos is 7 and Mid gives
		' "12", so the result is 12. With no underscore, l_pos is 0 and the whole name goes to
		' CShort, which throws unless the name is numeric.
		l_pos = InStrRev(o.name, "_")
		getindex = CShort(Mid(o.name, l_pos + 1, Len(o.name) - l_pos))
		
	End Function

	
    Public Function ajust_screen(ByRef s_type As String, ByRef l_num As Integer, Optional ByRef bforce_ajust As Boolean = False) As Integer

        ' The value comes back unchanged; s_type and bforce_ajust are not read.
        Return l_num

    End Function

End Module

Module commun_UI
	Public Bloc_KeyPress As Boolean
	Public Sub date_keypress(ByRef tdate As System.Windows.Forms.TextBox, ByRef KeyAscii As Short)
		' Key code 106 replaces the text with sDateJour, cancels the key and moves the caret to
		' the end, since a SelectionStart of 9999 is clamped to the length.
		If KeyAscii <> 106 Then
			' With the auto-date preference off, every key other than 106 passes unfiltered.
			If bpref(iPref_AutoDate) Then
				' Cleared first, so a block left by an earlier key does not carry over to this
				' one.
				Bloc_KeyPress = False
                ' Backspace is not filtered here; it only decides whether date_keyup may add a
                ' slash afterwards.
                If KeyAscii = System.Windows.Forms.Keys.Back Then
                    If tdate.Text <> "" AndAlso tdate.SelectionStart + tdate.SelectionLength > 0 Then
                        ' Mid is 1-based, so this reads the character just left of the selection
                        ' end, the one Backspace removes. An erased slash sets Bloc_KeyPress, so
                        ' date_keyup does not add it back.
                        If Mid(tdate.Text, tdate.SelectionStart + tdate.SelectionLength, 1) = "/" Then Bloc_KeyPress = True
                    End If
                ElseIf KeyAscii = System.Windows.Forms.Keys.Delete Then
                    Dim i As Short
                    ' With a selection, i is the 1-based position of its last character; without
                    ' one, it is the character right of the caret.
                    If tdate.SelectionLength > 0 Then
                        i = tdate.SelectionStart + tdate.SelectionLength
                    Else
                        i = tdate.SelectionStart + 1
                    End If
                    If Mid(tdate.Text, i, 1) = "/" Then Bloc_KeyPress = True
                    ' The Delete key raises no KeyPress, so code 46 here is a typed period, which
                    ' is not a digit.
                    KeyAscii = 0
                Else
                    ' Other keys must be digits, and the text is capped at 10 characters: two
                    ' digits, a slash, two digits, a slash and four digits. The "N" type rejects
                    ' slashes, so they come only from date_keyup.
                    ctrl_texte_keypress(tdate, KeyAscii, 10, "N", 0, 0)
                End If
			End If
		Else
			KeyAscii = 0
			tdate.Text = sDateJour
			tdate.SelectionStart = 9999
		End If
	End Sub

	'===============================================================
	' FONCTION    : ctrl_date_keyup
	' --------------------------------------------------------------
	' DESCRIPTION : Ajout de "/" dans une date
	'
	' PARAM TRES  : tDateText = control date
	'
	' RETOUR      : Aucun
	'
	' HISTORIQUE  :	 29 06 2010
	'
	' POINTS EN SUSPENS :
	' --------------------------------------------------------------
	' ROUTINES APPELANTES : Calendrier , FCalendrier
	' --------------------------------------------------------------
	' ROUTINES APPELEES   :  Site speciques
	' --------------------------------------------------------------
	'===============================================================
	Public Sub date_keyup(ByRef tDateText As System.Windows.Forms.TextBox)
		' A slash is added when the length reaches 2 or 5: typing 1 and 2 gives "12/", then 0 and
		' 3 give "12/03/". A blocked key, such as a Backspace that erased a slash, leaves the text
		' as it is.
		If Not Bloc_KeyPress And bpref(iPref_AutoDate) Then
			If Len(tDateText.Text) = 2 Or Len(tDateText.Text) = 5 Then
				tDateText.Text = tDateText.Text & "/"
				tDateText.SelectionStart = Len(tDateText.Text)
			End If
		End If
	End Sub

    '===============================================================
    ' FONCTION    : ctrl_texte_keyup
    ' --------------------------------------------------------------
    ' DESCRIPTION : Contr?le la saisie de la frappe
    '
    ' PARAM TRES  : c = le textbox
    '               KeyAscii = caractere envoy? par l'evenement keypress
    '               lNbCarMax = le nombre de caractere maximum dans le champ
    '               stype :
    '                  "N" = numeric
    '                  "A" = alphnum?ric + accent
    '               iForbidden = caract?re interdit
    '               iAllowed = caract?re autoris?
    'RETOUR      : Aucun
    '
    ' HISTORIQUE  :	28 03 2008 : iKeyForbidden et iKeyAllowed
    '            parametres optionnels
    ' 03/01/2006
    '
    ' POINTS EN SUSPENS : 28 03 2008 iKeyAllowed non utilis? = pour alphanumerique
    ' --------------------------------------------------------------
    ' ROUTINES APPELANTES :
    ' --------------------------------------------------------------
    ' ROUTINES APPELEES   :
    ' --------------------------------------------------------------
    '===============================================================
    Public Sub ctrl_texte_keypress(ByRef c As Object, ByRef KeyAscii As Short, ByRef lNbCarMax As Integer, Optional ByRef stype As String = "", Optional ByRef iKeyForbidden As Short = 0, Optional ByRef iKeyAllowed As Short = 0)
        ' Backspace skips every check, but the Bloc_KeyPress test at the end still applies to it.
        If KeyAscii <> System.Windows.Forms.Keys.Back Then
            If Not Bloc_KeyPress Then
                If stype = "M" Then
                    ' For type "M", a comma already present does not count toward the limit.
                    ' lNbCarMax is ByRef, so the caller's variable also goes up by one.
                    If CType(c.text, Object).Contains(",") Then
                        lNbCarMax = lNbCarMax + 1
                    End If
                End If
                ' A limit of 0 means no limit. Return passes the length test, but the "N", "M" and
                ' "A" filters below still drop it, so it survives only with an empty or unknown
                ' type.
                If Len(c.text) >= lNbCarMax And lNbCarMax > 0 And KeyAscii <> System.Windows.Forms.Keys.Return Then

                    KeyAscii = 0
                Else
                    Select Case stype
                        Case "N"
                            ' Keys.D0 to Keys.D9 are 48 to 57, the same values as the ASCII digit
                            ' characters.
                            If KeyAscii < System.Windows.Forms.Keys.D0 Or KeyAscii > System.Windows.Forms.Keys.D9 Then

                                KeyAscii = 0
                            End If
                        Case "M"
                            If KeyAscii < System.Windows.Forms.Keys.D0 Or KeyAscii > System.Windows.Forms.Keys.D9 Then

                                ' For type "M", 44 is the comma code. Only one comma is allowed,
                                ' so a second one is dropped.
                                If KeyAscii <> 44 Then

                                    KeyAscii = 0
                                Else
                                    If CType(c.text, Object).Contains(",") Then

                                        KeyAscii = 0
                                    End If
                                End If
                            End If
                        Case "A"
                            ' The key is upper-cased before the test, so lower-case letters arrive
                            ' as capitals. Accented letters fall outside A to Z and are dropped
                            ' unless they equal iKeyAllowed.
                            KeyAscii = Asc(UCase(Chr(KeyAscii)))
                            If KeyAscii < Asc("A") Or KeyAscii > Asc("Z") Then

                                If KeyAscii < System.Windows.Forms.Keys.D0 Or KeyAscii > System.Windows.Forms.Keys.D9 Then

                                    If KeyAscii <> System.Windows.Forms.Keys.Space Then

                                        If KeyAscii <> iKeyAllowed Then

                                            KeyAscii = 0
                                        End If
                                    End If
                                End If
                            End If
                        ' An empty type applies only the length limit and iKeyForbidden.
                        Case ""
                    End Select
                End If
                ' Applied after the type filter, for every type. With the default of 0, this test
                ' changes nothing.
                If KeyAscii = iKeyForbidden Then

                    KeyAscii = 0
                End If
            End If
        End If
        ' A pending block cancels the key even for Backspace. The flag is then cleared
        ' unconditionally, so each block lasts for exactly one call.
        If Bloc_KeyPress Then

                KeyAscii = 0
        End If
        Bloc_KeyPress = False
    End Sub

End Module
