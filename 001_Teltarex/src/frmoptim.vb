' Offers alternatives to the medicine whose number arrives in tampon(1): load reads it, prunes
' duplicate numbers from the shared n_equ table, shows it in tmed and fills Lequ with the
' remaining columns sharing its product list or having a positive n_equ(2), in ascending n_equ(2)
' order. item_equ formats whichever record tb_med holds, so each call follows a SelEnrTb. OK,
' double-click and cancel report back through tampon(0) and tampon(1).
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Friend Class frmoptim
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Read from tampon(1) on load and written back on cancel or on OK without a selection.
    ''' </summary>
    Dim numAppel As Integer
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Dim rembt As DAO.Recordset
    Dim tb_med As DAO.Recordset
    Dim unite As DAO.Recordset

    ''' <summary>
    ''' Line layout: name padded to 50 characters, price cut to 15, unit price to 10, then the rate;
    ''' flag bits 1, 2 and 4 of column n add Référent, Générique or a dot, and n = 0 adds none.
    ''' </summary>
    Private Function item_equ(ByRef n As Short) As String
        Dim lib1 As New VB6.FixedLengthString(50)
        'Lit les info du médicament
        BasBase.SelEnrTb(tb_med.Fields("num_unite_prise").Value, unite, 0, "")
        lib1.Value = tb_med.Fields("nom").Value
        item_equ = lib1.Value
        lib1.Value = BasChaine.PrixCadre(tb_med.Fields("prix").Value / 100)
        item_equ = item_equ & VB.Left(lib1.Value, 15)
        lib1.Value = ""
        If tb_med.Fields("nb_unite_prise").Value > 0 Then
            ' E.g. prix 1234 over 10 units gives 1.234, shown with four decimals; left blank when
            ' the unit count is zero or less.
            lib1.Value = VB6.Format((tb_med.Fields("prix").Value / tb_med.Fields("nb_unite_prise").Value) / 100, "0.0000 €")
        End If
        item_equ = item_equ & VB.Left(lib1.Value, 10)
        BasBase.SelEnrTb(tb_med.Fields("code_ss").Value, rembt, 2, "")
        item_equ = item_equ & "     " & rembt.Fields("taux").Value & "%"
        If n > 0 Then
            If (n_equ(1, n) And 1) Then item_equ = item_equ & "      Référent"
            If (n_equ(1, n) And 2) Then item_equ = item_equ & "      Générique"
            If (n_equ(1, n) And 4) Then item_equ = item_equ & "."
        End If

    End Function

    Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        ' When this is set, cancel and load return at once without touching tampon.
        If vidal.VidalLibrary Then
            Exit Sub
        End If
        tampon(0) = ""
        tampon(1) = numAppel
        Me.Hide()
    End Sub


    Public Sub frmoptim_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If vidal.VidalLibrary Then
            Exit Sub
        End If
        Dim i, j As Short, k As Short, ref As Short
        Dim txt As String
        Call DebutFormLoad(Me)
        numAppel = Val(tampon(1))

        'Ouverture des tables

        Teleservices.BaseUtil.OuvertureTable(db_med, rembt, "med_regime_ss", 4)
        Teleservices.BaseUtil.OuvertureTable(db_med, unite, "med_unite", 4)
        Teleservices.BaseUtil.OuvertureTable(db_med, tb_med, "med_base", 4)

        'Récupère les info du médicament appellé

        BasBase.SelEnrTb(numAppel, tb_med, 0, "")
        ' Kept for the matching loop, because tb_med is repositioned there.
        txt = tb_med.Fields("produits").Value 'Produits composant le médicament
        'Elimine les médicaments dont les produits constitutifs sont plus nombreux que le médicament appellé

        For j = 1 To UBound(n_equ, 2)
            If n_equ(0, j) = tb_med.Fields("num").Value Then ref = j
            For i = j + 1 To UBound(n_equ, 2)
                If n_equ(0, i) = n_equ(0, j) Then
                    'elimination des médicaments trop riches ou des versions génériques et
                    'mise a zero indice médicament appellé  (2 traitements possibles)
                    If n_equ(1, i) Then
                        n_equ(0, j) = 0
                    Else
                        n_equ(0, i) = 0
                    End If
                End If
            Next
        Next

        'Médicament appellé

        tmed.Text = item_equ(ref)
        ' Keeps the called medicine out of the proposals.
        n_equ(0, ref) = 0

        'Génériques

        Do
            ref = 0
            For j = 1 To UBound(n_equ, 2)
                'Sélection générique ou strictement équivalent
                If n_equ(0, j) > 0 Then
                    BasBase.SelEnrTb(n_equ(0, j), tb_med, 0, "")
                    If txt = tb_med.Fields("produits").Value Or n_equ(2, j) > 0 Then
                        If ref = 0 Then
                            ref = j
                        ElseIf n_equ(2, j) < n_equ(2, ref) Then
                            ref = j
                        End If
                    End If
                End If
            Next
            If ref > 0 Then
                BasBase.SelEnrTb(n_equ(0, ref), tb_med, 0, "")
                Lequ.Items.Add(New VB6.ListBoxItem(item_equ(ref), tb_med.Fields("num").Value))
                n_equ(0, ref) = 0
            Else
                Exit Do
            End If
        Loop
    End Sub

    Public Sub frmoptim_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        Call DebutFormActivate(Me)
        'Méicament(s) à proposer
        If (Lequ.Items.Count > 0) And CBool(tampon(0)) Then Lequ.SelectedIndex = 0
        Call FinFormActivate(Me)
    End Sub

    Private Sub Lequ_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lequ.DoubleClick
        'Traitement après selection d'un médicament à proposer

        tampon(0) = "ok"
        Me.Hide()
    End Sub

    Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
        'Traitement après selection d'un médicament à proposer

        tampon(0) = "ok"
        ' With no selection, OK returns the called medicine; otherwise tampon(1) is left as it is.
        If Lequ.SelectedIndex = -1 Then
            tampon(1) = numAppel
        End If
        Me.Hide()
    End Sub

    Public Sub frmoptim_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        Call FinFormDeactivate(Me)
    End Sub

    Public Sub frmoptim_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Call FinFormUnload(Me)
    End Sub
End Class
