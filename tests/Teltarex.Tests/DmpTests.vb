Option Strict Off

''' <summary>
''' Le DMP dans Teltarex que le Pilote mène jusqu'à l'accueil, avec ses tables près du lanceur des
''' tests (où le programme les lit), le gestionnaire de la carte CPS où le logiciel des lecteurs le
''' met, et le DMP remplaçant (stubs/ServeurDMP, que test.sh démarre). Sans carte CPS : aucun patient
''' n'est choisi pour le DMP (les travaux qui en ont un sont ceux de DMP.Tests). Chaque attente a sa
''' limite et échoue avec le journal.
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

    ' Sans [logiciel] activationDMP, les entrées du menu DMP ne font rien ; activé, « Liste des DMP
    ' accédés » montre la liste que le DMP donne.
    <Test>
    Public Sub MenusDuDmp()
        Dim avant As Integer = p.Journal().Length
        For Each m As String In {"StatutDMPToolStripMenuItem", "AutorisationsDMPToolStripMenuItem", "VerifierPatientDMPToolStripMenuItem", "AccèsWebToolStripMenuItem",
                                 "RechercherDocumentsDMPToolStripMenuItem", "ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem"}
            p.MenuDuDmp(m)
        Next
        Assert.That(p.Erreurs(), [Is].EqualTo(0), p.Journal())
        Assert.That(p.Journal().Substring(avant), Does.Not.Contain("Message"), p.Journal())
        Assert.That(p.ListeDesDmpAccedes(), [Is].EqualTo("Derniers patients alimentés dans le DMP"), p.Journal())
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

    ' Une entrée du menu DMP de FrmMdi cliquée sur le fil, jusqu'au bout.
    Public Sub MenuDuDmp(ByVal nom As String)
        Noter("Menu " & nom)
        SurLeFil("menu " & nom, Function()
                                    EntreeDeMenu(nom).PerformClick()
                                    Return Nothing
                                End Function)
    End Sub

    Private Shared Function EntreeDeMenu(ByVal nom As String) As ToolStripMenuItem
        Dim mdi As Form = Fenetre("FrmMdi")
        Return mdi.GetType().GetProperty(nom, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mdi)
    End Function

    ' Le DMP activé, « Liste des DMP accédés » : rend le titre de la liste ouverte, puis la ferme.
    Public Function ListeDesDmpAccedes() As String
        SurLeFil("DMP activé", Function() EcritureFichierIni(1, "logiciel", "activationDMP"))
        Dim mdi As Form = Fenetre("FrmMdi")
        SurLeFil("menu", Function() mdi.BeginInvoke(New MethodInvoker(Sub() EntreeDeMenu("ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1").PerformClick())))
        Dim liste As Form = Nothing
        AttendreQue("la liste des DMP", Function()
                                             liste = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is DMP.ListeDerniersPatientsDMP AndAlso f.Visible)
                                             Return liste IsNot Nothing
                                         End Function)
        Dim titre As String = SurLeFil("titre", Function() liste.Text)
        SurLeFil("fermer", Function()
                               liste.Close()
                               Return Nothing
                           End Function)
        Return titre
    End Function

End Class
