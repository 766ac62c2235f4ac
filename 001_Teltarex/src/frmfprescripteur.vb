' Edits one row of prescripteur_base. Load opens the table and takes the number, name,
' identification number and telephone from tampon(1..4). When that number names an existing row,
' it also positions the recordset there and shows the salaried flag and specialty. Saving either
' edits that row or gets a new number from SqlAutoNum and appends a row. It then writes the saved
' values back into tampon(1..4) for the caller and closes. The recordset stays open while the form
' lives and is closed only in FormClosed.
Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Fiche d'un prescripteur de prescripteur_base (séries de séances). Entrée : tampon(1) son num
''' ("" ou 0 pour un nouveau), tampon(2) son nom, tampon(3) son n° d'identification, tampon(4)
''' son téléphone ; à l'enregistrement tampon(1..4) rendent la fiche écrite.
''' </summary>
Friend Class frmfprescripteur

    Public KEcran, KEcranHorizontal As Double
    Private num As Integer
    Private tb As DAO.Recordset

    Private Sub frmfprescripteur_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, True)
        boite_load(cspecialite, "ssv_specialite_base")
        Teleservices.BaseUtil.OuvertureTable(db_com, tb, "prescripteur_base", 0, False, "")
        ' Val of an empty or null tampon(1) gives 0, so a blank entry and 0 both lead to the
        ' new-record branch below.
        num = CInt(Val(RemplaceNull(tampon(1), 0)))
        tnom.Text = CStr(RemplaceNull(tampon(2), ""))
        tNumIdFacture.Text = CStr(RemplaceNull(tampon(3), ""))
        ttelephone.Text = CStr(RemplaceNull(tampon(4), ""))
        salarie.Checked = False
        ' When SelEnrTb does not find the row, num falls back to 0, so Save appends a new row
        ' instead of editing.
        If num > 1 AndAlso SelEnrTb(num, tb, IdErreurSelEnrTb, "") Then
            salarie.Checked = CBool(RemplaceNull(tb.Fields("salarie").Value, False))
            SelItem(CInt(RemplaceNull(tb.Fields("num_specialite").Value, 0)), cspecialite, -1)
        Else
            num = 0
        End If
    End Sub

    Private Sub tNumIdFacture_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tNumIdFacture.TextChanged
        CtrlNumIdPS(tNumIdFacture)
    End Sub

    Private Sub enregistre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles enregistre.Click
        If Trim(tnom.Text) = "" Then
            MsgBox("Le nom du prescripteur est obligatoire.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Edit works on the row SelEnrTb selected during Load, so the recordset must not be moved
        ' in between.
        If num > 1 Then
            tb.Edit()
        Else
            num = SqlAutoNum(db_com, "prescripteur_base", "num")
            tb.AddNew()
            tb.Fields("num").Value = num
        End If
        CtrlChampText(tb, "nom", Trim(tnom.Text))
        CtrlChampText(tb, "NumIdFacture", tNumIdFacture.Text)
        CtrlChampText(tb, "telephone", ttelephone.Text)
        tb.Fields("salarie").Value = salarie.Checked
        ' With no specialty selected, num_specialite keeps whatever the row already held.
        If cspecialite.SelectedIndex >= 0 Then tb.Fields("num_specialite").Value = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(cspecialite, cspecialite.SelectedIndex)
        tb.Update()
        ' tampon(1) receives the final number, including a freshly allocated one; Cancel closes
        ' without touching tampon.
        tampon(1) = num
        tampon(2) = Trim(tnom.Text)
        tampon(3) = tNumIdFacture.Text
        tampon(4) = ttelephone.Text
        Me.Close()
    End Sub

    Private Sub annule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles annule.Click
        Me.Close()
    End Sub

    Private Sub frmfprescripteur_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        If tb IsNot Nothing Then tb.Close()
        tb = Nothing
        FinFormUnload(Me)
    End Sub

End Class
