Option Strict Off
Option Explicit On
''' <summary>
''' Conventions de la table des complémentaires de TransCAM (mutuelles4) pour un numéro de
''' contrat : frmiris (bouton Conventions) y met le numéro de l'AMC dans Text1.
''' </summary>
Friend Class fmajcomp

    Private Sub fmajcomp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Command1_Click(Command1, e)
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Click
        ListView1.Items.Clear()
        Dim qd As DAO.QueryDef = ZenveLio.accesbd32.bdd.CreateQueryDef("", "PARAMETERS pContrat Text; SELECT * FROM mutuelles4 WHERE numcontrat = pContrat ORDER BY identsignataire")
        qd.Parameters("pContrat").Value = Trim(Text1.Text)
        Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
        Do Until rs.EOF
            Dim ligne As New ListViewItem(CStr(rs.Fields("numcontrat").Value & ""))
            For Each champ As String In {"identsignataire", "libellesignataire", "libelleorganisme", "typecontrat", "typepresta", "presta", "aiguillagests", "criteresecondaire"}
                ligne.SubItems.Add(CStr(rs.Fields(champ).Value & ""))
            Next
            ListView1.Items.Add(ligne)
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

End Class
