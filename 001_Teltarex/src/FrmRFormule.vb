' Lets the user pick an AMC formula from a combo box and open the formula-definition form for it.
' The prestation number passed on depends on the form's Tag: empty sends 0, otherwise the stored
' Index. Load, Activated, Deactivate and FormClosed hand the form to shared start and finish
' routines.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmrformule
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Prestation number handed to frmdefFormule when Tag is not empty.
	''' </summary>
	Private Index As Short
    Public KEcran As Double '---Attention variable publique à ne pas mettre dans  Déclaration des sous programme publics
    Public KEcranHorizontal As Double '---Attention variable publique à ne pas mettre dans  Déclaration des sous programme publics
    ''' <summary>
    ''' Both branches check the same two things, a selected item and positive item data. Only the
    ''' Numprestation value differs between them.
    ''' </summary>
    Private Sub bparamformule_Click()
        If Me.Tag = "" Then
            If CFormuleAMC.SelectedIndex > -1 Then
                ' Val of the item data turns non-numeric or zero data into 0. Such an entry gets
                ' the "valide" warning instead of opening the form.
                If Val(CStr(VB6.GetItemData(CFormuleAMC, CFormuleAMC.SelectedIndex))) > 0 Then
                    With frmdefFormule
                        .Numprestation = 0
                        ' bBloc is raised only while AffichageFrm runs and is lowered right after
                        ' it.
                        bBloc = True
                        Call AffichageFrm(frmdefFormule, Nothing, False)
                        bBloc = False
                    End With
                Else
                    MsgBox("Veuillez choisir une formule AMC valide !", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Veuillez choisir une formule AMC !", MsgBoxStyle.Exclamation)
            End If
        Else
            If CFormuleAMC.SelectedIndex > -1 Then
                If Val(CStr(VB6.GetItemData(CFormuleAMC, CFormuleAMC.SelectedIndex))) > 0 Then
                    With frmdefFormule
                        .Numprestation = Index
                        bBloc = True
                        Call AffichageFrm(frmdefFormule, Nothing, False)
                        bBloc = False
                    End With
                Else
                    MsgBox("Veuillez choisir une formule AMC valide !", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Veuillez choisir une formule AMC !", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
	
	Public Sub frmrformule_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		
		' The start routine runs before the finish routine on every activation.
		Call DebutFormActivate(Me)
		Call FinFormActivate(Me, False)
	End Sub
	
	Public Sub frmrformule_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		Call DebutFormLoad(Me, False)
	End Sub
	
	Private Sub CFormuleAMC_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CFormuleAMC.SelectedIndexChanged
        Dim NumIndex As Short ' "Numprestation"
		' An empty Tag gives 0 here.
		NumIndex = Val(Me.Tag)
		
		If Me.Tag = "" Then
			'Au démarrage    » enregistrer le libellé DE la formule AMC
			
		Else
			'Après coup    » créer une facture avec le libellé DE la formule AMC
			
		End If
	End Sub
	
	Private Sub CFormuleAMC_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CFormuleAMC.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Drops the key code bits, leaving the modifier flags. Shift alone gives 1, and Shift+Ctrl
		' gives 3.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' Backspace clears the selection, so the button then shows the "choisir" warning.
		If KeyCode = Keys.Back Then CFormuleAMC.SelectedIndex = -1
	End Sub
	
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		Me.Refresh()
		Me.Close()
	End Sub
	
	Public Sub frmrformule_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		Call FinFormDeactivate(Me, "")
	End Sub
	
	Public Sub frmrformule_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Shared teardown runs once the form has closed.
		Call FinFormUnload(Me)
	End Sub
End Class
