Option Strict Off

''' <summary>
''' L'ALD d'un patient choisie par son code dans l'écran de ses droits (frmiris, onglet AMO - ALD),
''' dans Teltarex que le Pilote mène jusqu'à l'accueil, sans lecteur de cartes. Chaque attente a sa
''' limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class AldTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' ALD 1 : l'ALD de code 8 choisie dans sa liste, Retour : la fiche du patient relue dans la base
    ' garde cette ALD.
    <Test>
    Public Sub AldChoisieParSonCode()
        Assert.That(p.AldEnregistree("ALDCODE", "Paul", 8), [Is].EqualTo("8|8"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « code de l'ALD choisie|code de l'ALD 1 relue dans patient_data.ald ».
    Public Function AldEnregistree(ByVal nom As String, ByVal prenom As String, ByVal code As Integer) As String
        ' La table ALD - CIM-10 est lue près du programme lancé, ici le lanceur des tests.
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "tables"))
        File.Copy(Path.Combine(Dossier(), "tables", "ALD_CIM10.csv"), Path.Combine(Application.StartupPath, "tables", "ALD_CIM10.csv"), True)
        Dim f As Object = EcranDesDroits(nom, prenom)
        Dim choisi As String = SurLeFil("ALD 1", Function()
                                                      f.tabSesam.SelectedIndex = 1
                                                      Dim c As ComboBox = f.cald(0)
                                                      For k As Integer = 0 To c.Items.Count - 1
                                                          Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_loc, "pat_b_ald", "num = " & c.Items(k).ItemData)
                                                          If CInt(rs.Fields("codeALD").Value) = code Then c.SelectedIndex = k : Return CStr(rs.Fields("codeALD").Value)
                                                      Next
                                                      Return ""
                                                  End Function)
        ClicJusquAuBout(f.BRetour)
        RetourALaFiche()
        Return choisi & "|" & SurLeFil("relecture", Function()
                                                       Dim s As String = BasChaine.Reduc(basSQL.SqlSelect(BasCommun.db_pat, "patient_data", "num = " & BasCommun.patient.NumPatient).Fields("ald").Value, 0)
                                                       Teleservices.StringUtil.Extr(s, 0)
                                                       Teleservices.StringUtil.Extr(s, 0)
                                                       Teleservices.StringUtil.Extr(s, 0)
                                                       Dim num As Integer = CInt(Teleservices.StringUtil.ExtrNum(s, 0))
                                                       Dim rs As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_loc, "pat_b_ald", "num = " & num)
                                                       Return If(rs.EOF, "", CStr(rs.Fields("codeALD").Value))
                                                   End Function)
    End Function

End Class
