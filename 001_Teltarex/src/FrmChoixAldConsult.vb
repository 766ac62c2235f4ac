Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Choix de l'ALD du patient que vise la consultation. codeCim10Ald vaut « code ¤ type » :
''' type CIM10 pour un code CIM-10 de l'ALD, CIM pour le code ALD de pat_b_ald ; "" hors ALD.
''' </summary>
Friend Class FrmChoixAldConsult

    Public Shared codeCim10Ald As String = ""

    Private codes As New List(Of String)

    Private Sub FrmChoixAldConsult_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rAld As DAO.Recordset = Nothing
        Dim numAld(2) As Integer
        Dim s As String = BasChaine.Reduc(tbPatient.Fields("ald").Value, 0)
        lald.Items.Clear()
        codes.Clear()
        lald.Items.Add("Hors ALD")
        codes.Add("")
        ' Même ordre de lecture que frmiris.decomp_ald : dates, libellé, trois ALD, médecin,
        ' commentaire, puis pour chaque ALD le code CIM, le début, la fin et le médecin.
        Teleservices.StringUtil.Extr(s, 0)
        Teleservices.StringUtil.Extr(s, 0)
        Teleservices.StringUtil.Extr(s, 0)
        For i As Integer = 0 To 2
            numAld(i) = CInt(Teleservices.StringUtil.ExtrNum(s, 0))
        Next
        Teleservices.StringUtil.ExtrNum(s, 0)
        Teleservices.StringUtil.Extr(s, 0)
        Teleservices.BaseUtil.OuvertureTable(db_loc, rAld, "pat_b_ald", 0, False, "")
        For i As Integer = 0 To 2
            Dim idCim As Integer = CInt(Teleservices.StringUtil.ExtrNum(s, 0))
            Teleservices.StringUtil.Extr(s, 0)
            Teleservices.StringUtil.Extr(s, 0)
            Teleservices.StringUtil.ExtrNum(s, 0)
            If idCim > 0 Then
                Dim cim As String = vidal.interface_vidal.getCim10ParId(idCim)
                lald.Items.Add(vidal.interface_vidal.getCim10ParCode(cim))
                codes.Add(cim & Teleservices.StringUtil.sep0 & "CIM10")
            ElseIf numAld(i) > 0 Then
                SelEnrTb(numAld(i), rAld, IdErreurSelEnrTbMessageEtEnr0, "")
                lald.Items.Add(BasChaine.Reduc(rAld.Fields("nom").Value, 0))
                codes.Add(BasChaine.Reduc(rAld.Fields("codeALD").Value, 0) & Teleservices.StringUtil.sep0 & "CIM")
            End If
        Next
        rAld.Close()
        lald.SelectedIndex = Math.Max(0, codes.IndexOf(codeCim10Ald))
    End Sub

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click, lald.DoubleClick
        If lald.SelectedIndex >= 0 Then codeCim10Ald = codes(lald.SelectedIndex)
        Me.Close()
    End Sub

End Class
