' Edits a document's date, doctor and linked consultation in a dialog. The caller sets the public
' fields. Load fills the doctor list and the current patient's consultation list and preselects
' from those fields. ok_Click writes the chosen values back and sets retour to "ok", while
' annule_Click leaves retour empty. Each list item carries its record number as item data, and
' that number is what the caller gets back in NumMedecin and Numconsult.
Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Administration d'un document : date, médecin et consultation de rattachement. L'appelant
''' remplit Sdate, NumMedecin, Numconsult et Detail (0 : document d'une consultation, autre :
''' sans consultation), puis lit retour ("ok" quand l'utilisateur valide) et les valeurs.
''' </summary>
Friend Class frmadmin

    Public KEcran, KEcranHorizontal As Double
    Public action As String = ""
    Public Sdate As String = ""
    Public NumMedecin As Integer
    Public commentaire As String = ""
    Public Detail As Short
    Public Numconsult As Integer
    Public retour As String = ""

    Private Sub frmadmin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rs As DAO.Recordset
        Dim i As Integer
        DebutFormLoad(Me, True)
        ' Reset on every load, so a form that is shown again does not still report an earlier
        ' validation.
        retour = ""
        tdate.Text = Sdate
        cmedecin.Items.Clear()
        ' Cancelled doctors and records numbered 1 or below are left out of the list.
        rs = SqlSelect(db_com, "medecin_base", "annule = False And num > 1", "nom, prenom", "num, nom, prenom", "", "", 0, False)
        Do While Not rs.EOF
            i = cmedecin.Items.Add(BasChaine.Reduc(rs.Fields("nom").Value, 0) & " " & BasChaine.Reduc(rs.Fields("prenom").Value, 0))
            Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cmedecin, i, rs.Fields("num").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        SelItem(NumMedecin, cmedecin, -1)

        ' Les consultations du patient, la plus récente d'abord ; « Aucune » détache le document.
        cconsult.Items.Clear()
        ' "Aucune" sits at index 0 with item data 0, so validating with it sets Numconsult to 0.
        i = cconsult.Items.Add("Aucune")
        Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cconsult, i, 0)
        ' The patient number goes in as a Long parameter instead of being concatenated into the
        ' SQL.
        Dim qd As DAO.QueryDef = db_consult.CreateQueryDef("", "PARAMETERS pPatient Long; SELECT num, [date], motif FROM consult_data WHERE num_patient = pPatient ORDER BY [date] DESC")
        qd.Parameters("pPatient").Value = patient.NumPatient
        rs = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
        Do While Not rs.EOF
            i = cconsult.Items.Add(BasChaine.Reduc(rs.Fields("date").Value, 0) & "  " & BasChaine.Reduc(rs.Fields("motif").Value, 0))
            Microsoft.VisualBasic.Compatibility.VB6.SetItemData(cconsult, i, rs.Fields("num").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        SelItem(Numconsult, cconsult, -1)
        ' If no item matches Numconsult, the list falls back to "Aucune", so GetItemData in
        ' ok_Click always gets a valid index.
        If cconsult.SelectedIndex < 0 Then cconsult.SelectedIndex = 0
        ' When Detail is not 0 the consultation list is hidden, and ok_Click leaves Numconsult as
        ' the caller set it.
        _z_2.Visible = (Detail = 0)
        cconsult.Visible = (Detail = 0)
    End Sub

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click
        If Not IsDate(tdate.Text) Then
            MsgBox("La date n'est pas valide.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Any text that IsDate accepts is stored back as dd/MM/yyyy, so the caller always gets the
        ' same format.
        Sdate = CDate(tdate.Text).ToString("dd/MM/yyyy")
        ' With no doctor selected, the caller's NumMedecin is kept unchanged.
        If cmedecin.SelectedIndex >= 0 Then NumMedecin = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(cmedecin, cmedecin.SelectedIndex)
        If Detail = 0 Then Numconsult = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(cconsult, cconsult.SelectedIndex)
        retour = "ok"
        Me.Close()
    End Sub

    Private Sub annule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles annule.Click
        retour = ""
        Me.Close()
    End Sub

End Class
