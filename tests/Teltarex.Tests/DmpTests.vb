Option Strict Off

''' <summary>
''' Le DMP dans Teltarex que le Pilote mène jusqu'à l'accueil, avec ses tables près du lanceur des
''' tests (où le programme les lit), le gestionnaire de la carte CPS où le logiciel des lecteurs le
''' met, et le DMP remplaçant (stubs/ServeurDMP, que test.sh démarre). Chaque attente a sa limite et
''' échoue avec le journal.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class DmpTests

    Private p As Pilote

    <OneTimeSetUp>
    Public Sub Demarrer()
        Pilote.InstallerDmp()
        p = Pilote.JusquALAccueil()
    End Sub

    ' Le démarrage charge les tables du DMP et ses paramètres, lance le gestionnaire de la carte :
    ' aucun message du DMP.
    <Test>
    Public Sub DemarrageSansMessageDuDmp()
        Dim journal As String = p.Journal()
        Assert.That(journal, Does.Not.Contain("tables du dmp").And.Not.Contain("CCM"), journal)
        Assert.That(File.Exists(Path.Combine(Pilote.DossierCCM(), "launched.txt")), [Is].True, journal)
        Assert.That(p.ParametreDmp("AGE_MAJORITE"), [Is].EqualTo("18"), journal)
    End Sub

End Class

Partial Public Class Pilote

    ' C:\Program Files\santesocial\CPS
    Public Shared Function DossierCCM() As String
        Return Path.Combine(Path.GetDirectoryName(Dossier()), "Program Files", "santesocial", "CPS")
    End Function

    ' Les tables du DMP près du lanceur des tests, le gestionnaire de la carte comme start.sh le met.
    Public Shared Sub InstallerDmp()
        Dim depot As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Pilote).Assembly.Location), "..", "..", "..", ".."))
        Copier(Path.Combine(depot, "001_Teltarex", "src", "tables"), Path.Combine(Application.StartupPath, "tables"))
        If Directory.Exists(DossierCCM()) Then Directory.Delete(DossierCCM(), True)
        Directory.CreateDirectory(DossierCCM())
        File.Copy(Path.Combine(depot, "stubs", "CCM", "bin", "Debug", "CCM.exe"), Path.Combine(DossierCCM(), "CCM.exe"))
    End Sub

    Public Function ParametreDmp(ByVal nom As String) As String
        Return SurLeFil("paramètre " & nom, Function() DMP.dmp.getValeurParametreDMP(nom))
    End Function

End Class
