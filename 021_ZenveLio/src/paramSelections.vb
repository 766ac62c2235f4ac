' Lets the user pick default checkbox states for up to four groups, stored as "0"/"1" keys in the
' INI file named by tcecini under the sections signfse, gestionfse and outbox. Charger reads every
' key into the checkboxes, and Enregistrer writes back only the groups that the current mode
' covers. The Mode setter chooses which group boxes are visible and stacks them with the buttons.
' Any checkbox change enables Command1, which saves and closes. Command3 writes empty values for
' the covered groups and then reloads.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Namespace ZenveLio
Public Class paramSelections
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' TOUT is the first member, so its value is 0. It shows all four groups, and each other member
	''' selects exactly one group: FACT_PDT is Frame1, FACT_TLA is Frame2, GEST_FACT is Frame3 and
	''' CORB_DEPART is Frame4.
	''' </summary>
	Public Enum e_Mode
		TOUT
		FACT_PDT
		FACT_TLA
		GEST_FACT
		CORB_DEPART
	End Enum
	
	''' <summary>
	''' Until Mode is assigned, this keeps the default TOUT. In that case Enregistrer writes all
	''' four groups, but none of the setter's layout has run.
	''' </summary>
	Private m_mode As e_Mode
	
	''' <summary>
	''' Lays out in twips and converts each Top to pixels. dist starts at a 90-twip margin and grows
	''' by each placed control's height plus a 90-twip gap. Example: in FACT_TLA mode with Frame2
	''' 1500 twips tall, Frame2 goes at 90 and dist becomes 1680. Command3 then goes at 1680, and
	''' Command2 sits below it.
	''' </summary>
	Public WriteOnly Property Mode() As e_Mode
		Set(ByVal Value As e_Mode)
			Dim dist As Integer
			m_mode = Value
			dist = 90
			' Every frame is hidden first, so a later assignment of a different mode does not
			' leave an earlier frame showing. Hidden frames keep their old Top.
			Me.Frame1.Visible = False
			Me.Frame2.Visible = False
			Me.Frame3.Visible = False
			Me.Frame4.Visible = False
			' Each test also accepts TOUT, so in that mode all four blocks run and the frames
			' stack in the order 1 to 4.
			If m_mode = e_Mode.FACT_PDT Or m_mode = e_Mode.TOUT Then
				Me.Frame1.Visible = True
				Me.Frame1.Top = ImprimanteUtil._TwipsToPixelsY(dist)
				dist = dist + ImprimanteUtil._PixelsToTwipsY(Me.Frame1.Height) + 90
			End If
			If m_mode = e_Mode.FACT_TLA Or m_mode = e_Mode.TOUT Then
				Me.Frame2.Visible = True
				Me.Frame2.Top = ImprimanteUtil._TwipsToPixelsY(dist)
				dist = dist + ImprimanteUtil._PixelsToTwipsY(Me.Frame2.Height) + 90
			End If
			If m_mode = e_Mode.GEST_FACT Or m_mode = e_Mode.TOUT Then
				Me.Frame3.Visible = True
				Me.Frame3.Top = ImprimanteUtil._TwipsToPixelsY(dist)
				dist = dist + ImprimanteUtil._PixelsToTwipsY(Me.Frame3.Height) + 90
			End If
			If m_mode = e_Mode.CORB_DEPART Or m_mode = e_Mode.TOUT Then
				Me.Frame4.Visible = True
				Me.Frame4.Top = ImprimanteUtil._TwipsToPixelsY(dist)
				dist = dist + ImprimanteUtil._PixelsToTwipsY(Me.Frame4.Height) + 90
			End If
			' The buttons always come after the last visible frame, whichever frames were shown.
			Me.Command3.Top = ImprimanteUtil._TwipsToPixelsY(dist)
			dist = dist + ImprimanteUtil._PixelsToTwipsY(Me.Command3.Height) + 90
			Me.Command2.Top = ImprimanteUtil._TwipsToPixelsY(dist)
			dist = dist + ImprimanteUtil._PixelsToTwipsY(Me.Command2.Height) + 90
			' Command1 takes Command2's Top, so both buttons share one row and dist is not
			' advanced for Command1.
			Me.Command1.Top = Me.Command2.Top
			' The form height is the running total plus 500 more twips below the last gap.
			Me.Height = ImprimanteUtil._TwipsToPixelsY((dist + 500))
		End Set
	End Property
	
	Private Sub Ckfs1_Click(ByRef Index As Short, ByRef Value As Short)
		Me.Command1.Enabled = True
	End Sub
	
	''' <summary>
	''' All the CheckStateChanged handlers do the same thing. They also fire when Charger assigns a
	''' CheckState that differs from the current one, which is why the load handler disables
	''' Command1 only after Charger.
	''' </summary>
	Private Sub ckFS11_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS11.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS12_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS12.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS13_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS13.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub CkFS14_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS14.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS15_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS15.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub Ckfs16_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ckfs16.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub CkFS17_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS17.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub CkFS18_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS18.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub CkFS19_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkFS19.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub CkFS2_Click(ByRef Index As Short, ByRef Value As Short)
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS21_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS21.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS25_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS25.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS26_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS26.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub CkFS3_Click(ByRef Index As Short, ByRef Value As Short)
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS31_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS31.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS32_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS32.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS33_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS33.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS34_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS34.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS35_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS35.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS36_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS36.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS37_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS37.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS38_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS38.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckFS39_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckFS39.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckLot_Click(ByRef Index As Short, ByRef Value As Short)
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub CkLot1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CkLot1.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckLot2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckLot2.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckLot3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckLot3.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckLot4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckLot4.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	Private Sub ckLot5_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckLot5.CheckStateChanged
		Me.Command1.Enabled = True
	End Sub
	
	''' <summary>
	''' Saves the current states with reinit False, so each key receives "1" or "0", for the groups
	''' of the current mode only. It then closes the form.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Enregistrer(False)
		Me.Close()
	End Sub
	
	''' <summary>
	''' Esc lands here (CancelButton); Enter is Command1 (AcceptButton).
	''' Nothing is written.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Reads every group whatever the mode. The third argument is the default used when a key is
	''' absent, so a fresh file gives, for example, ckFS11 unchecked and ckFS12 checked. The integer
	''' is assigned straight to CheckState under Option Strict Off, where 0 means Unchecked and 1
	''' means Checked.
	''' </summary>
	Public Sub Charger()
		Me.ckFS11.CheckState = declare32.GetPrivateProfileint("signfse", "Check1Def", 0, tcecini)
		Me.ckFS12.CheckState = declare32.GetPrivateProfileint("signfse", "Check2Def", 1, tcecini)
		Me.ckFS13.CheckState = declare32.GetPrivateProfileint("signfse", "Check3Def", 1, tcecini)
		Me.CkFS14.CheckState = declare32.GetPrivateProfileint("signfse", "Check4Def", 1, tcecini)
		Me.ckFS15.CheckState = declare32.GetPrivateProfileint("signfse", "Check5Def", 1, tcecini)
		Me.Ckfs16.CheckState = declare32.GetPrivateProfileint("signfse", "Check6Def", 1, tcecini)
		Me.CkFS17.CheckState = declare32.GetPrivateProfileint("signfse", "Check7Def", 0, tcecini)
		Me.CkFS18.CheckState = declare32.GetPrivateProfileint("signfse", "Check8Def", 0, tcecini)
		Me.CkFS19.CheckState = declare32.GetPrivateProfileint("signfse", "Check9Def", 1, tcecini)
		' The Frame2 group has only three keys: TLACheck1Def, TLACheck5Def and TLACheck6Def.
		Me.ckFS21.CheckState = declare32.GetPrivateProfileint("signfse", "TLACheck1Def", 0, tcecini)
		Me.ckFS25.CheckState = declare32.GetPrivateProfileint("signfse", "TLACheck5Def", 1, tcecini)
		Me.ckFS26.CheckState = declare32.GetPrivateProfileint("signfse", "TLACheck6Def", 1, tcecini)
		Me.ckFS31.CheckState = declare32.GetPrivateProfileint("gestionfse", "Check1Def", 0, tcecini)
		Me.ckFS32.CheckState = declare32.GetPrivateProfileint("gestionfse", "Check2Def", 1, tcecini)
		Me.ckFS33.CheckState = declare32.GetPrivateProfileint("gestionfse", "Check3Def", 1, tcecini)
		Me.ckFS34.CheckState = declare32.GetPrivateProfileint("gestionfse", "Check4Def", 1, tcecini)
		Me.ckFS35.CheckState = declare32.GetPrivateProfileint("gestionfse", "Check5Def", 1, tcecini)
		Me.ckFS36.CheckState = declare32.GetPrivateProfileint("gestionfse", "Check6Def", 1, tcecini)
		Me.ckFS37.CheckState = declare32.GetPrivateProfileint("gestionfse", "Check7Def", 0, tcecini)
		Me.ckFS38.CheckState = declare32.GetPrivateProfileint("gestionfse", "Check8Def", 0, tcecini)
		Me.ckFS39.CheckState = declare32.GetPrivateProfileint("gestionfse", "Check9Def", 0, tcecini)
		' The outbox section reuses the key names Check1Def to Check5Def, which are kept apart
		' from the other groups only by section name.
		Me.CkLot1.CheckState = declare32.GetPrivateProfileint("outbox", "Check1Def", 1, tcecini)
		Me.ckLot2.CheckState = declare32.GetPrivateProfileint("outbox", "Check2Def", 1, tcecini)
		Me.ckLot3.CheckState = declare32.GetPrivateProfileint("outbox", "Check3Def", 1, tcecini)
		Me.ckLot4.CheckState = declare32.GetPrivateProfileint("outbox", "Check4Def", 0, tcecini)
		Me.ckLot5.CheckState = declare32.GetPrivateProfileint("outbox", "Check5Def", 0, tcecini)
	End Sub
	
	''' <summary>
	''' Writes one key per checkbox for each group that m_mode covers, and TOUT covers all four.
	''' Each value comes from valeur, so reinit True writes empty strings instead of digits. The
	''' return value r of each write is overwritten and never checked.
	''' </summary>
	Public Sub Enregistrer(ByRef reinit As Boolean)
		Dim r As Integer
		If m_mode = e_Mode.FACT_PDT Or m_mode = e_Mode.TOUT Then
			r = declare32.WritePrivateProfileString("signfse", "Check1Def", valeur(CShort(Me.ckFS11.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "Check2Def", valeur(CShort(Me.ckFS12.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "Check3Def", valeur(CShort(Me.ckFS13.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "Check4Def", valeur(CShort(Me.CkFS14.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "Check5Def", valeur(CShort(Me.ckFS15.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "Check6Def", valeur(CShort(Me.Ckfs16.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "Check7Def", valeur(CShort(Me.CkFS17.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "Check8Def", valeur(CShort(Me.CkFS18.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "Check9Def", valeur(CShort(Me.CkFS19.CheckState), reinit), tcecini)
		End If
		If m_mode = e_Mode.FACT_TLA Or m_mode = e_Mode.TOUT Then
			r = declare32.WritePrivateProfileString("signfse", "TLACheck1Def", valeur(CShort(Me.ckFS21.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "TLACheck5Def", valeur(CShort(Me.ckFS25.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("signfse", "TLACheck6Def", valeur(CShort(Me.ckFS26.CheckState), reinit), tcecini)
		End If
		If m_mode = e_Mode.GEST_FACT Or m_mode = e_Mode.TOUT Then
			r = declare32.WritePrivateProfileString("gestionfse", "Check1Def", valeur(CShort(Me.ckFS31.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("gestionfse", "Check2Def", valeur(CShort(Me.ckFS32.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("gestionfse", "Check3Def", valeur(CShort(Me.ckFS33.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("gestionfse", "Check4Def", valeur(CShort(Me.ckFS34.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("gestionfse", "Check5Def", valeur(CShort(Me.ckFS35.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("gestionfse", "Check6Def", valeur(CShort(Me.ckFS36.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("gestionfse", "Check7Def", valeur(CShort(Me.ckFS37.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("gestionfse", "Check8Def", valeur(CShort(Me.ckFS38.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("gestionfse", "Check9Def", valeur(CShort(Me.ckFS39.CheckState), reinit), tcecini)
		End If
		If m_mode = e_Mode.CORB_DEPART Or m_mode = e_Mode.TOUT Then
			r = declare32.WritePrivateProfileString("outbox", "Check1Def", valeur(CShort(Me.CkLot1.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("outbox", "Check2Def", valeur(CShort(Me.ckLot2.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("outbox", "Check3Def", valeur(CShort(Me.ckLot3.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("outbox", "Check4Def", valeur(CShort(Me.ckLot4.CheckState), reinit), tcecini)
			r = declare32.WritePrivateProfileString("outbox", "Check5Def", valeur(CShort(Me.ckLot5.CheckState), reinit), tcecini)
		End If
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		' DefaultButton2 makes No the default answer, so pressing Enter does not reset anything.
		If MsgBox("Voulez-vous vraiment revenir au paramétrage standard ?" & vbCrLf & "(Paramétrage par défaut après installation de TransCAM)", (MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo), "TransCAM") = MsgBoxResult.Yes Then
			' The reset is limited to the groups of the current mode. Charger then reloads all
			' groups, so the checkboxes reflect whatever the file now yields.
			Enregistrer(True)
			Charger()
			' Charger can enable Command1 through the change handlers, so it is disabled again
			' before closing.
			Me.Command1.Enabled = False
			Me.Close()
		End If
	End Sub
	
	Private Sub paramSelections_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' Loads first and then disables Command1. Reversing the order would leave the save button
		' enabled whenever a loaded value changed a checkbox.
		Charger()
		Me.Command1.Enabled = False
	End Sub
	
	
	''' <summary>
	''' Converts a CheckState into the text to store. reinit wins over v and gives an empty string.
	''' Otherwise only 1 (Checked) gives "1", and any other value, including 2 for Indeterminate,
	''' gives "0".
	''' </summary>
	Function valeur(ByRef v As Short, ByRef reinit As Boolean) As String
		If reinit Then
			valeur = ""
			Exit Function
		End If
		If v = 1 Then
			valeur = "1"
		Else
			valeur = "0"
		End If
	End Function
	
	
	''' <summary>
	''' Enables or disables a group box and, by name, one companion control. The frame's name is
	''' mapped to a prefix, and any name not listed leaves nc empty.
	''' </summary>
	Sub ActiverFrame(ByRef f As GroupBox, ByRef b As Boolean)
		Dim i As Integer
		Dim nc As String
		
		nc = ""
		Select Case UCase(f.Name)
			Case "FRAME1" : nc = "ckFS1"
			Case "FRAME2" : nc = "ckFS2"
			Case "FRAME3" : nc = "ckFS3"
			Case "FRAME4" : nc = "ckLot"
		End Select
		' The test is on the whole name, ignoring case, so it matches only a control named exactly
		' ckFS1, ckFS2, ckFS3 or ckLot. Names such as ckFS11 do not match. The loop also looks
		' only at the form's own Controls collection, not at controls nested inside the frames.
		For i = 0 To Me.Controls.Count - 1
			If UCase(CObj(Me.Controls.Item(i)).Name) = UCase(nc) Then
				CObj(Me.Controls.Item(i)).Enabled = b
			End If
		Next i
		' Setting Enabled on a WinForms GroupBox also greys out every child control it contains.
		f.Enabled = b
	End Sub
End Class
End Namespace
