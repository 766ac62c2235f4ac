' Load reads each key of [ParamEnv] through lire, lireCase or GetPrivateProfileint, with a default
' per key, then calls the two CheckedChanged handlers so the dependent fields start enabled to
' match their boxes. Command1 checks the numeric fields and the sending time first and writes
' nothing if one is wrong. It then writes back the same keys it loaded, through ecrire, and sets
' DialogResult.
Option Strict Off
Option Explicit On

Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
''' <summary>
''' Transmission settings of the workstation, [ParamEnv] of tcsoin.ini, as Transmit, Transmits
''' (RASconnexion), OutBox and Internet read them: protocol, compression, retries, delay after a
''' provisional ARL, the dial-up connection and its wait, and the automatic daily sending.
''' OK writes them; Annuler leaves the file as it was.
''' </summary>
Partial Public Class pinternet
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Position i in this list stands for protocole value i + 1, which both Load and Command1 rely
	''' on.
	''' </summary>
	Private ReadOnly protocoles() As String = {"1 - Réseau RSS", "2 - Internet (messagerie)", "3 - Services web"}
	''' <summary>
	''' Same order as the boxes returned by jours, Monday first: key i goes with ckJour(i + 1).
	''' </summary>
	Private ReadOnly clesJours() As String = {"envoilundi", "envoimardi", "envoimercredi", "envoijeudi", "envoivendredi", "envoisamedi", "envoidimanche"}

	''' <summary>
	''' The call gets 255 as the size of a 256-space buffer and returns the number of characters
	''' copied, so Left drops the padding, e.g. "23:00" gives n = 5.
	''' </summary>
	Private Function lire(ByVal cle As String, ByVal defaut As String) As String
		Dim s As String = New String(" "c, 256)
		Dim n As Integer = GetPrivateProfileString("ParamEnv", cle, defaut, s, 255, tcecini)
		Return Microsoft.VisualBasic.Left(s, n)
	End Function

	''' <summary>
	''' Only a stored 1 ticks the box; 0, 2 or any other number reads as unticked.
	''' </summary>
	Private Function lireCase(ByVal cle As String, ByVal defaut As Integer) As Boolean
		Return GetPrivateProfileint("ParamEnv", cle, defaut, tcecini) = 1
	End Function

	Private Sub ecrire(ByVal cle As String, ByVal valeur As String)
		WritePrivateProfileString("ParamEnv", cle, valeur, tcecini)
	End Sub

	Private Function jours() As System.Windows.Forms.CheckBox()
		' A new array on each call, in the order of clesJours.
		Return New System.Windows.Forms.CheckBox() {ckJour1, ckJour2, ckJour3, ckJour4, ckJour5, ckJour6, ckJour7}
	End Function

	Private Sub pinternet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		cProtocole.Items.AddRange(protocoles)
		Dim p As Integer = GetPrivateProfileint("ParamEnv", "protocole", 2, tcecini)
		' Values outside 1 to 3 fall back to index 1, the same as the default 2; e.g. p = 3 gives
		' index 2, p = 0 gives index 1.
		cProtocole.SelectedIndex = If(p >= 1 And p <= 3, p - 1, 1)
		ckCompression.Checked = lireCase("compression", 0)
		' The raw stored value is shown and written back; majParamsEnvoi raises values below 2
		' only when it reads the key.
		tNbMax.Text = CStr(GetPrivateProfileint("ParamEnv", "nbmaxtranslot", 2, tcecini))
		tDelaiARL.Text = CStr(GetPrivateProfileint("ParamEnv", "DelaiARLProvisoire", 15, tcecini))
		ckSituationCourante.Checked = lireCase("situationcourante", 1)
		ckRAS.Checked = lireCase("RASconnexion", 0)
		tRASnom.Text = lire("RASconnexiona", "")
		tRASuser.Text = lire("rasconnexionuser", "")
		tRASpass.Text = lire("rasconnexionpass", "")
		tAttente.Text = CStr(GetPrivateProfileint("ParamEnv", "attenteconnexion", 0, tcecini))
		tConnexion.Text = lire("chaineconnexion", "")
		tDeconnexion.Text = lire("chainedeconnexion", "")
		ckEnvoiAuto.Checked = lireCase("envoiauto", 0)
		tHeure.Text = lire("heureenvoi", "23:00")
		Dim j() As System.Windows.Forms.CheckBox = jours()
		For i As Integer = 0 To 6
			j(i).Checked = lireCase(clesJours(i), 0)
		Next
		' Setting Checked to the value it already has raises no CheckedChanged, so the handlers
		' are called here to set the fields for boxes left unticked.
		ckRAS_CheckedChanged(ckRAS, New System.EventArgs())
		ckEnvoiAuto_CheckedChanged(ckEnvoiAuto, New System.EventArgs())
	End Sub

	Private Sub ckRAS_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckRAS.CheckedChanged
		tRASnom.Enabled = ckRAS.Checked
		tRASuser.Enabled = ckRAS.Checked
		tRASpass.Enabled = ckRAS.Checked
	End Sub

	Private Sub ckEnvoiAuto_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ckEnvoiAuto.CheckedChanged
		tHeure.Enabled = ckEnvoiAuto.Checked
		For Each c As System.Windows.Forms.CheckBox In jours()
			c.Enabled = ckEnvoiAuto.Checked
		Next
	End Sub

	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' IsNumeric accepts decimals, and Val then CInt rounds half to even, e.g. "2.5" is stored
		' as "2" and "3.5" as "4".
		If Not IsNumeric(tNbMax.Text) Or Not IsNumeric(tDelaiARL.Text) Or Not IsNumeric(tAttente.Text) Then
			MsgBox("Les nombres de transmissions, le délai et l'attente doivent être des nombres.", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		' The pattern needs two digits on each side, so "9:30" is refused, and IsDate refuses
		' "25:00"; when automatic sending is off, the time is written as typed.
		If ckEnvoiAuto.Checked And Not (tHeure.Text Like "##:##" AndAlso IsDate(tHeure.Text)) Then
			MsgBox("Indiquez l'heure d'envoi sous la forme hh:mm.", MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		' Turns the list position back into the stored code 1 to 3.
		ecrire("protocole", CStr(cProtocole.SelectedIndex + 1))
		ecrire("compression", If(ckCompression.Checked, "1", "0"))
		ecrire("nbmaxtranslot", CStr(CInt(Val(tNbMax.Text))))
		ecrire("DelaiARLProvisoire", CStr(CInt(Val(tDelaiARL.Text))))
		ecrire("situationcourante", If(ckSituationCourante.Checked, "1", "0"))
		ecrire("RASconnexion", If(ckRAS.Checked, "1", "0"))
		' Text fields are trimmed before writing, so surrounding spaces never reach the file.
		ecrire("RASconnexiona", Trim(tRASnom.Text))
		ecrire("rasconnexionuser", Trim(tRASuser.Text))
		ecrire("rasconnexionpass", tRASpass.Text)
		ecrire("attenteconnexion", CStr(CInt(Val(tAttente.Text))))
		ecrire("chaineconnexion", Trim(tConnexion.Text))
		ecrire("chainedeconnexion", Trim(tDeconnexion.Text))
		ecrire("envoiauto", If(ckEnvoiAuto.Checked, "1", "0"))
		ecrire("heureenvoi", Trim(tHeure.Text))
		Dim j() As System.Windows.Forms.CheckBox = jours()
		For i As Integer = 0 To 6
			ecrire(clesJours(i), If(j(i).Checked, "1", "0"))
		Next
		' Reached only after both checks passed, so a refused entry leaves every key as it was.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
End Class
End Namespace
