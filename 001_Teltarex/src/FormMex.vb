' Lets the user edit a text kept under section "Ordonnance", key "TexteMEX": loading fills the box
' from that setting, OK writes the box back and closes, and Button1 closes without saving.
Imports System.Windows.Forms
Public Class FormMex

	Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
		EcritureFichierIni(tbMex.Text, "Ordonnance", "TexteMEX", Nothing)
		Me.Close()
	End Sub

	Private Sub FormMex_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Dim Defaut$
		Defaut = LecIniString("Ordonnance", "TexteMEX", "", Nothing)
		' An empty stored value falls back to a default text built from the Medecin name fields.
		If Defaut.Length = 0 Then
			Defaut = "Je soussigné(e), Docteur " & Medecin.nom & " " & Medecin.prenom & ", atteste que la  prescription  concernant  le  patient  susvisé  est  conforme  aux indications et aux conditions des prescription et d’utilisation prévues par la fiche d’information thérapeutique établie par la Haute Autorité de Santé. S’il existe, le volet patient de ladite fiche a été remis par mes soins à ce patient."
		End If
		tbMex.Text = Defaut
	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
		Me.Close()
	End Sub
End Class
