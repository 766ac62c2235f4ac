' Dialog that asks for a document name and, for new documents, a document type and two sending
' options, exchanging data with its caller through the shared tampon array. Load reads the title
' from tampon(1), the label from tampon(2), the initial name from tampon(0) and an optional type
' code from tampon(4). On return, the name goes back into tampon(0), and the type code and both
' checkbox states go into tampon(1) to tampon(3). The type combo lists typesDoc without its null
' entries, so forcerTypeDocument and indexTable translate between combo positions and array
' indices.
Option Compare Text
Imports DMP
Imports Teleservices
Imports Teleservices.Structures_publiques_services

Friend Class FrmNomDocu
    Inherits System.Windows.Forms.Form
    Private memMouse As Cursor
    Public KEcran As Double
    Public KEcranHorizontal As Double

    Private Sub Bannuler_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bannuler.Click
        ' Cancel clears the type and both flags but leaves tampon(0) holding the name that was
        ' passed in.
        tampon(1) = ""
        tampon(2) = False
        tampon(3) = False
        Me.Close()
    End Sub

    Public Sub FrmNomDocu_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Call DebutFormActivate(Me)
        ' A prefilled name sends focus straight to the confirm button; an empty one puts it in the
        ' text box.
        If Texte.Text <> "" Then
            BRetour.Focus()
        Else
            Texte.Focus()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub FrmNomDocu_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call DebutFormLoad(Me, False)
        Text = CStr(tampon(1))
        Libelle.Text = CStr(tampon(2))
        Texte.Text = CStr(tampon(0))
        Texte.SelectionStart = Len(Texte.Text)
        memMouse = Cursor.Current

        ' The type controls appear only for this exact prompt, compared case-insensitively under
        ' Option Compare Text; any other prompt hides them and uses a 10-point font.
        If tampon(1) <> "Entrer le nouveau nom du document" Then
            Texte.Font = New Font(Texte.Font.FontFamily, 10)
            LblTypeDoc.Visible = False
            cbTypeDoc.Visible = False
            cbDMP.Visible = False
        Else
            LblTypeDoc.Visible = True
            cbTypeDoc.Visible = True
            cbDMP.Visible = True
        End If

        ' typesDoc is loaded once and reused on later openings.
        If typesDoc Is Nothing Then
            typesDoc = teleservices_lib_dmp.chargerTable("JDV_J66-TypeCode-DMP.xml")
        End If
        cbDMP.Checked = False
        cbMssante.Checked = False
        lblAvertissement.Visible = False
        cbTypeDoc.Items.Clear()
        For i = 0 To typesDoc.Length - 1
            If typesDoc(i) IsNot Nothing Then
                cbTypeDoc.Items.Add(typesDoc(i).displayName & " (" & typesDoc(i).code + ")")
            End If
        Next

        ' A preset type is selected without locking the combo; the four listed codes also check
        ' both boxes and show the warning.
        If Not tampon(4) Is Nothing Then
            If tampon(4).length > 0 Then
                Call forcerTypeDocument(tampon(4), False)
                If tampon(4) = "11488-4" Or tampon(4) = "18761-7" Or tampon(4) = "75496-0" Or tampon(4) = "CERT_DECL" Then
                    cbDMP.Checked = True
                    cbMssante.Checked = True
                    lblAvertissement.Visible = True
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' pos counts only non-null entries so it matches the combo index; an unknown code leaves the
    ''' selection and enabled state unchanged.
    ''' </summary>
    Public Sub forcerTypeDocument(ByVal codeType As String, Optional bloquer As Boolean = True)
        Dim pos As Integer = 0
        For i = 0 To typesDoc.Length - 1
            If typesDoc(i) IsNot Nothing Then
                If typesDoc(i).code = codeType Then
                    cbTypeDoc.SelectedIndex = pos
                    cbTypeDoc.Enabled = Not bloquer
                    Exit For
                End If
                pos += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Example: typesDoc = {A, Nothing, B} and combo index 1 gives array index 2; an index past the
    ''' last entry gives -1.
    ''' </summary>
    Private Function indexTable(ByVal indexCombo As Integer) As Integer
        Dim pos As Integer = 0
        For i = 0 To typesDoc.Length - 1
            If typesDoc(i) IsNot Nothing Then
                If pos = indexCombo Then Return i
                pos += 1
            End If
        Next
        Return -1
    End Function

    Public Sub FrmNomDocu_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Restores the cursor saved during Load.
        Cursor.Current = memMouse
        Call FinFormUnload(Me)
    End Sub

    Public Sub FrmNomDocu_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        Call FinFormDeactivate(Me, "")
    End Sub

    Private Sub BRetour_Click_1(sender As Object, e As EventArgs) Handles BRetour.Click
        tampon(0) = Texte.Text
        ' Index 0 counts as no type; with nothing selected, text typed into the combo is returned
        ' as the code itself.
        If cbTypeDoc.SelectedIndex > 0 Then
            tampon(1) = typesDoc(indexTable(cbTypeDoc.SelectedIndex)).code
            tampon(2) = cbDMP.Checked
            tampon(3) = cbMssante.Checked
        ElseIf cbTypeDoc.SelectedIndex < 0 AndAlso cbTypeDoc.Text.Length > 0 Then
            tampon(1) = cbTypeDoc.Text
            tampon(2) = cbDMP.Checked
            tampon(3) = cbMssante.Checked
        Else
            tampon(1) = ""
            tampon(2) = False
            tampon(3) = False
        End If

        Me.Close()
    End Sub

    Private Sub cbTypeDoc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTypeDoc.SelectedIndexChanged
        ' The first option disables and unchecks cbDMP; cbMssante is left as it is.
        cbDMP.Enabled = cbTypeDoc.SelectedIndex > 0
        If Not cbDMP.Enabled Then
            cbDMP.Checked = False
        End If
    End Sub
End Class
