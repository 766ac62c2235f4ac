Option Strict Off

''' <summary>
''' La feuille de soins (frmfse) d'une consultation cotée, dans Teltarex que le Pilote mène jusqu'à
''' l'accueil. Chaque attente a sa limite et échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ExonerationTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        p = Pilote.JusquALAccueil()
    End Sub

    ' La consultation cotée C, sa feuille de soins : les listes « Motif exonération » des lignes
    ' d'actes NGAP (la première et la dernière) proposent les motifs.
    <Test>
    Public Sub MotifsExonerationDesActesNgap()
        p.ConsultationEnregistree("EXO", "Luc", "Toux", "Angine", "C")
        Assert.That(p.MotifsExoneration(), [Is].EqualTo("True|True"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « la première liste a des motifs|la dernière en a ».
    Public Function MotifsExoneration() As String
        Dim c As frmconsult = Fenetre("frmconsult")
        SurLeFil("clic sur b_fse", Function() Cliquer({c.b_fse}))
        AttendreQue("la feuille de soins", Function() Ouverte("frmfse") IsNot Nothing AndAlso CObj(Fenetre("frmfse")).ss_fse.Visible)
        Dim f As frmfse = Fenetre("frmfse")
        Dim lu As String = SurLeFil("motifs", Function() (f.cexo_tm(0).Items.Count > 0) & "|" & (f.cexo_tm(10).Items.Count > 0))
        ClicJusquAuBout(f.retour)
        AttendreQue("le retour à la consultation", Function() Not enCours.Contains(c.b_fse))
        Return lu
    End Function

End Class
