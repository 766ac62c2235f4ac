Imports Teleservices

<TestFixture>
Public Class EnregistrementTests

    ' Une fiche ajoutée puis enregistrée de nouveau sous son numéro (la fiche d'un abrégé du
    ' glossaire enregistrée deux fois) : après AddNew et Update la fiche courante reste l'ancienne,
    ' la seconde modification va pourtant à la fiche du numéro.
    <Test>
    Public Sub EditEnr_modifie_la_fiche_de_son_numero_apres_un_ajout()
        Dim nomBase As String = Path.Combine(Path.GetTempPath(), "enregistrement-" & Guid.NewGuid().ToString("N") & ".mdb")
        Dim db As DAO.Database = UpgradeSupport.DAODBEngine_definst.CreateDatabase(nomBase, ";LANGID=0x0409;CP=1252;COUNTRY=0")
        db.Execute("CREATE TABLE glossaire (num COUNTER, nom TEXT(50))")
        db.Execute("CREATE INDEX num ON glossaire (num)")
        db.Close()
        Dim base As DAO.Database = Nothing
        Dim tb As DAO.Recordset = Nothing
        BaseUtil.OuvertureBase(base, nomBase)
        BaseUtil.OuvertureTable(base, tb, "glossaire")
        BaseUtil.AddNewEnr(tb)
        tb.Fields("nom").Value = "premier"
        BaseUtil.UpdateEnr(tb, False)
        tb.MoveFirst()
        BaseUtil.AddNewEnr(tb)
        tb.Fields("nom").Value = "second"
        Dim n As Integer = BaseUtil.UpdateEnr(tb, False)
        BaseUtil.EditEnr(tb, n)
        tb.Fields("nom").Value = "second revu"
        BaseUtil.UpdateEnr(tb, False)
        Dim rs As DAO.Recordset = base.OpenRecordset("SELECT nom FROM glossaire ORDER BY num", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        Dim noms As New List(Of String)
        Do While Not rs.EOF
            noms.Add(CStr(rs.Fields("nom").Value))
            rs.MoveNext()
        Loop
        rs.Close()
        tb.Close()
        base.Close()
        File.Delete(nomBase)
        CollectionAssert.AreEqual(New String() {"premier", "second revu"}, noms)
    End Sub

End Class
