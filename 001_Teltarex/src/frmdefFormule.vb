' Edits the parameters of one formula record in ssv_ecrans.STS_Resultats_Formules, selected by
' numFormule, which the caller sets before the form loads. maj_ecran copies the parameter names
' and values into GridParam. The user changes values through modifie_Click. Cancelling reloads the
' grid from the record and discards the edits, while retour writes the grid back through maj_enr
' and hides the form. Activation, load, deactivation and closing are handed to bascommun_frm.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class frmdefFormule
    Inherits System.Windows.Forms.Form
	Const id_col_lib As Short = 0
	Const id_col_val As Short = 1
	Const id_col_type As Short = 2
	Public KEcran As Double
    Public KEcranHorizontal As Double

    Public numFormule As Integer
    Public Numprestation As Integer

    Private Sub annule_frm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule_frm.Click

        maj_ecran()
	End Sub
	
    Public Sub frmdefFormule_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        bascommun_frm.DebutFormActivate(Me)
        bascommun_frm.FinFormActivate(Me, False)
    End Sub
	
    Public Sub frmdefFormule_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim sTmp As String = ""

	    bascommun_frm.DebutFormLoad(Me, False)
        On Error Resume Next
		
        ' A negative numFormule hides the form without filling the grid.
        If numFormule >= 0 Then
            Me.Text = Me.Text & Str(numFormule) & " : " & sTmp
            maj_ecran()
        Else
            Me.Hide()
        End If
    End Sub

    Private Sub GridParam_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GridParam.DblClick
        modifie_Click(Me.modifie, New System.EventArgs())
    End Sub
    Private Sub modifie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modifie.Click
        Dim pVal As String
        Dim pNom As String
        Dim Valeur As String
        If GridParam.Row >= 0 Then
            pVal = GridParam.TextMatrix(GridParam.Row, 1)
            pNom = GridParam.TextMatrix(GridParam.Row, 0)
            ' InputBox also returns an empty string on Cancel, so cancelling reaches the same
            ' confirmation as a deliberately emptied value.
            Valeur = InputBox("Veuillez saisir la nouvelle valeur", pNom, pVal)
            If Valeur = "" Then
                If MsgBox("Voulez-vous vider la valeur pour ce paramètre ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            End If
            GridParam.TextMatrix(GridParam.Row, 1) = Valeur
        Else
            MsgBox("Veuillez sélectionner un paramètre dans la liste !", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
        End If
    End Sub
    Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        maj_enr()
        Me.Hide()
    End Sub
    Private Sub maj_ecran()
        Dim I As Short
        Dim nbParam As Integer
        GridParam.Clear()
        GridParam.ColWidth(0) = 3000
        GridParam.ColWidth(2) = 0
        ' Fields(4) holds the parameter count, and each parameter uses four fields from 5+4*I: +1
        ' is the name and +3 is the value times 100. For I=2, the name is Fields(14) and a stored
        ' "250" shows as 2.5.
        nbParam = ssv_ecrans.STS_Resultats_Formules(numFormule).Fields(4)
        For I = 0 To nbParam - 1
            GridParam.TextMatrix(I, 0) = ssv_ecrans.STS_Resultats_Formules(numFormule).Fields(5 + 4 * I + 1)
            If ssv_ecrans.STS_Resultats_Formules(numFormule).Fields(5 + 4 * I + 3) <> "" Then
                GridParam.TextMatrix(I, 1) = CStr(CDbl(ssv_ecrans.STS_Resultats_Formules(numFormule).Fields(5 + 4 * I + 3)) / 100)
            Else
                ' When the value is empty and the name is PLAFOND in any case, vpref(4) is shown
                ' and also written at once into the record, scaled by 100.
                If UCase(ssv_ecrans.STS_Resultats_Formules(numFormule).Fields(5 + 4 * I + 1)) = "PLAFOND" Then
                    ssv_ecrans.STS_Resultats_Formules(numFormule).Fields(5 + 4 * I + 3) = CStr(LireValeur(CStr(vpref(4))) * 100)
                    GridParam.TextMatrix(I, 1) = CStr(vpref(4))
                Else
                    GridParam.TextMatrix(I, 1) = ""
                End If
            End If
        Next I
    End Sub
    Private Sub maj_enr()
        Dim I As Short
        For I = 0 To GridParam.Rows - 1
            If GridParam.TextMatrix(I, 1) <> "" Then
                ssv_ecrans.STS_Resultats_Formules(numFormule).Fields(5 + 4 * I + 3) = CStr(LireValeur(GridParam.TextMatrix(I, 1)) * 100)
            Else
                ssv_ecrans.STS_Resultats_Formules(numFormule).Fields(5 + 4 * I + 3) = ""
            End If
        Next I
    End Sub
    Private Function LireValeur(ByVal s As String) As Double
        Dim d As Double
        ' Current-culture parsing is tried first so a decimal comma is accepted. Val reads only a
        ' leading number with a period separator and returns 0 when none is found.
        If Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, d) Then Return d
        Return Val(s)
    End Function
    Public Sub frmdefFormule_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        bascommun_frm.FinFormDeactivate(Me, "")
    End Sub
    Public Sub frmdefFormule_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        bascommun_frm.FinFormUnload(Me)
    End Sub
End Class
