' Lets the user pick a variable from one of several classes and hands the choice back through the
' shared tampon buffer. On load, tampon(1) holds the current external variable number, which is
' split into a class and a number to preselect the matching radio button and list entry. Clicking
' a class radio button fills the list lnom from the mock-up labels or from a database table.
' Selecting writes "ok", the built number and the name into tampon; cancelling clears tampon(0).
' Both only hide the form, so the caller can still read the result.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.BaseUtil
Friend Class frmselvar
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Recordset that OuvertureTable opens for the chosen class; classe_Click walks it to build the
    ''' list.
    ''' </summary>
    Dim tb As DAO.Recordset
    Dim num_classe_var As Short
    Dim num_var As Integer
    Public KEcran As Double
    Public KEcranHorizontal As Double

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub annule_Clickt(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        ' An empty tampon(0) tells the caller that nothing was chosen.
        tampon(0) = ""
        Me.Hide()
    End Sub

    Private Sub classe_Click(ByVal Sender As Object, ByVal eventArgs As System.EventArgs)
        ' The class is the last character of the radio button's name. For example, "_classe_4" has
        ' length 9, so Mid(name, 9) gives "4" and bio_base is opened.
        Select Case CShort(Mid(Sender.name, Len(Sender.name)))
            Case 0
                num_classe_var = 0
                OuvertureTable(db_com, tb, "var_maq_base", 0, False, "")
            Case 4
                num_classe_var = 4
                OuvertureTable(db_com, tb, "bio_base", 0, False, "")
            Case 9
                num_classe_var = 9
                OuvertureTable(db_com, tb, "var_base", 0, False, "")
            Case Else
                gestion_arret(ActiveForm.Name, "classe_click", Str(CShort(Mid(Sender.name, Len(Sender.name)))))
        End Select
        lnom.Items.Clear()
        ' Class 0 lists the 36 frmmaquette labels and skips "- - - - " placeholders, compared
        ' case-insensitively under Option Compare Text. Item data is the index plus one, so label
        ' 0 maps to 1.
        If num_classe_var = 0 Then 'Maquette en cours
            Dim i As Short
            For i = 0 To 35
                If frmmaquette.libelle(i).Text <> "- - - - " Then
                    lnom.Items.Add(New VB6.ListBoxItem(frmmaquette.libelle(i).Text, i + 1))
                End If
            Next i
        Else
            IndexEnr(tb, "num")
            tb.MoveFirst()
            Do While Not tb.EOF
                ' Only rows with num_forme 2 or 3 are listed, and row num 1 is always left out;
                ' the item data keeps the row's num.
                If (tb.Fields("num_forme").Value = 2 Or tb.Fields("num_forme").Value = 3) And (tb.Fields("num").Value <> 1) Then lnom.Items.Add(New VB6.ListBoxItem(tb.Fields("nom").Value, tb.Fields("num").Value))
                tb.MoveNext()
            Loop
        End If
    End Sub

    Public Sub frmselvar_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        bascommun_frm.DebutFormActivate(Me)
        bascommun_frm.FinFormActivate(Me, False)
    End Sub
    Public Sub frmselvar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load


        bascommun_frm.DebutFormLoad(Me, False)

        num_classe_var = calcul_classe_var(Val(tampon(1)))
        num_var = calcul_num_var(Val(tampon(1)))

        If Val(tampon(1)) > 0 Then 'variable existante
            Select Case num_classe_var
                Case 0
                    _classe_0.Checked = True
                    classe_Click(_classe_0, New System.EventArgs())
                Case 1
                    _classe_1.Checked = True
                Case 4
                    _classe_4.Checked = True
                    classe_Click(_classe_4, New System.EventArgs())
                Case 9
                    _classe_9.Checked = True
                    classe_Click(_classe_9, New System.EventArgs())
                Case 2
                Case 3
            End Select
            ' Once the list is filled, num_var and lnom are passed to bascombo.SelItem so the
            ' existing variable can be shown selected.
            Call bascombo.SelItem(num_var, lnom, -1)
        End If

        ' Handlers are attached only after the initial fill, so the preselection above depends on
        ' the direct classe_Click calls.
        AddHandler _classe_0.Click, AddressOf classe_Click
        AddHandler _classe_1.Click, AddressOf classe_Click
        AddHandler _classe_4.Click, AddressOf classe_Click
        AddHandler _classe_9.Click, AddressOf classe_Click

    End Sub

    Public Sub frmselvar_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


        bascommun_frm.FinFormUnload(Me)

    End Sub

    Private Sub selectionne_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles selectionne.Click
        ' With no item selected, the click does nothing and the form stays open.
        If lnom.SelectedIndex < 0 Then Exit Sub
        tampon(0) = "ok"
        ' The item data and the current class are passed to calcul_num_var_ext to build the number
        ' returned in tampon(1).
        tampon(1) = calcul_num_var_ext(num_classe_var, VB6.GetItemData(lnom, lnom.SelectedIndex))
        tampon(2) = VB6.GetItemString(lnom, lnom.SelectedIndex)
        Me.Hide()
    End Sub
    Public Sub frmselvar_Deactivate(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate


        bascommun_frm.FinFormDeactivate(Me, "")

    End Sub
End Class
