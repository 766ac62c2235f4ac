' IxraNix's install, update and module, from its sample media (017_DradaVio/data/bin/IxraNix, made by
' make-data.sh), run by fcMain; the dialogs are answered as a user does (a single post, a
' practitioner's name, update, the module's wizard to its end).
<TestFixture>
Public Class IxraNixTests
    Private c As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c")
    Private media As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(IxraNixTests).Assembly.Location), "..", "..", "..", "..", "017_DradaVio", "data", "bin", "IxraNix"))
    Private WithEvents minuteur As New Timer With {.Interval = 200}
    Private nbFrmmaj As Integer
    Private dest As String

    <SetUp>
    Public Sub Preparer()
        ' A folder of its own for each test: the update leaves its base open (LoadListIniSplit), as
        ' the program does until it ends.
        dest = TestContext.CurrentContext.Test.MethodName
        For Each f As String In {dest, "FISI"}
            If Directory.Exists(Path.Combine(c, f)) Then Directory.Delete(Path.Combine(c, f), True)
        Next
        Directory.CreateDirectory(Path.Combine(c, "FISI"))
        Directory.CreateDirectory(Path.Combine(c, "Windows"))
        File.Delete(Path.Combine(c, "Windows", "fisim32.ini"))
        ' fcMain reads its command line when first shown (here the test runner's): it is shown once
        ' beforehand, on drive C: (its log then goes there) and without closing, then the run is set
        ' as fcMain sets it.
        Dim courant As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = c
        AddHandler Global.DradaVio.My.MyProject.Forms.fcMain.FormClosing, Sub(s, e) e.Cancel = True
        Global.DradaVio.My.MyProject.Forms.fcMain.Show()
        Application.DoEvents()
        Environment.CurrentDirectory = courant
        argDestinationDir = "C:\" & dest
        argDestinationDirWithAntislash = argDestinationDir & "\"
        pOrigineDir = media
        lLogFile = argDestinationDirWithAntislash & "DradaVio.log"
        varmaj = 0
        gstrposte = ""
        minuteur.Start()
    End Sub

    <TearDown>
    Public Sub Nettoyer()
        minuteur.Stop()
        With Global.DradaVio.My.MyProject.Forms
            .fcMain.Dispose() : .Frmmaj.Dispose() : .namebox.Dispose() : .instobj.Dispose()
        End With
    End Sub

    ' The dialogs: the first installation dialog chooses a single post, the second (an installation
    ' is there) the update; the practitioner is named; the module's wizard goes on to its end.
    Private Sub minuteur_Tick(sender As Object, e As EventArgs) Handles minuteur.Tick
        Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso Not TypeOf x Is fcMain)
        minuteur.Stop()
        If TypeOf f Is Frmmaj Then
            nbFrmmaj += 1
            If nbFrmmaj = 1 Then CType(f, Frmmaj).Command1.PerformClick() Else CType(f, Frmmaj).Command2.PerformClick()
        ElseIf TypeOf f Is namebox Then
            CType(f, namebox).Text1.Text = "DEMONSTRATION"
            CType(f, namebox).Text2.Text = "Docteur"
            CType(f, namebox).Command1.PerformClick()
        ElseIf TypeOf f Is instobj Then
            CType(f, instobj).Command1.PerformClick()
        End If
        minuteur.Start()
    End Sub

    ' "DradaVio <logiciel> C:\<dest> <media>": fcMain's run once shown; the last box is the end's message.
    Private Sub Lancer(logiciel As String, ParamArray reponses() As String)
        argLogiciel = logiciel
        nbFrmmaj = 0
        Using boites As New Boites(reponses)
            Dim principal As New fcMain()
            GetType(fcMain).GetMethod("fcMain_Shown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(principal, {principal, EventArgs.Empty})
            Assert.AreEqual(0, boites.Restantes)
            Assert.AreEqual(0, boites.Inattendues)
        End Using
    End Sub

    Private Function Lire(base As String, sql As String) As Object
        Dim db As DAO.Database = DAODBEngine_definst.OpenDatabase(Path.Combine(c, dest, "bd", base))
        Dim v As Object = db.OpenRecordset(sql).Fields(0).Value
        db.Close()
        Return v
    End Function

    <Test>
    Public Sub InstalleEtMetAJour()
        Lancer("IxraNix", "OK")
        Assert.AreEqual("PARACETAMOL 500 mg, comprimé", Lire("ixranix.mdb", "select texte from comboordo"))
        Dim ini As String = File.ReadAllText(Path.Combine(c, "Windows", "fisim32.ini"))
        StringAssert.Contains("mdbc=C:\" & dest & "\bd\ixranixc.mdb", ini)
        StringAssert.Contains("nom=DEMONSTRATION", ini)

        ' Network warning, backup advice, then the end.
        Lancer("IxraNix", "Yes", "Yes", "OK")
        Assert.AreEqual(100, Lire("ixranixc.mdb", "select count(*) from actes"))
    End Sub

    ' Installé ailleurs que dans C:\ixranix, le chemin par défaut d'un type d'objet reçoit une fois
    ' le dossier d'installation (il était coupé puis préfixé une seconde fois) ; un chemin vide reste
    ' vide (l'installation s'arrêtait sur une longueur négative).
    <Test>
    Public Sub InstalleLesCheminsDesObjets()
        Dim support As String = Path.Combine(c, "support")
        If Directory.Exists(support) Then Directory.Delete(support, True)
        For Each f As String In Directory.GetFiles(media, "*", SearchOption.AllDirectories)
            Directory.CreateDirectory(Path.GetDirectoryName(support & f.Substring(media.Length)))
            File.Copy(f, support & f.Substring(media.Length))
        Next
        Dim db As DAO.Database = DAODBEngine_definst.OpenDatabase(Path.Combine(support, "bd", "ixranix.mdb"))
        db.Execute("insert into typeobjet (identtypeobjet, typeobjet, pathdefaut, poste) values (1, 'courrier', 'c:\ixranix\courrier\', 'A')")
        db.Execute("insert into typeobjet (identtypeobjet, typeobjet, pathdefaut, poste) values (2, 'vaccin', '', 'A')")
        db.Close()
        File.Delete(Path.Combine(c, "Windows", "fisetup2.ini"))
        pOrigineDir = support
        Lancer("IxraNix", "OK")
        Assert.AreEqual("C:\" & dest & "\courrier\", Lire("ixranix.mdb", "select pathdefaut from typeobjet where identtypeobjet = 1"))
        Assert.AreEqual("", Lire("ixranix.mdb", "select pathdefaut from typeobjet where identtypeobjet = 2"))
    End Sub

    ' Sub Main first reconnects the remembered network drives: with one mapped, DradaVio read its
    ' entries from the wrong address and ended (SIGSEGV) before installing.
    <Test>
    Public Sub InstalleAvecUnLecteurReseau()
        AvecUnLecteurReseau(Sub()
                                Lancer("IxraNix", "OK")
                                Assert.AreEqual("partage", File.ReadAllText("Y:\a.txt"))
                            End Sub)
    End Sub

    ' Y: mapped to a share that holds a file, Sub Main's reconnection run, then the action.
    Private Sub AvecUnLecteurReseau(ByVal action As Action)
        Directory.CreateDirectory("\\serveur\dradavio")
        File.WriteAllText("\\serveur\dradavio\a.txt", "partage")
        Dim lecteur As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "y")
        If File.Exists(lecteur) OrElse Directory.Exists(lecteur) Then File.Delete(lecteur)
        Assert.AreEqual(-1, MapNetDriveA("\\SERVEUR\dradavio", "Y:", "", ""))
        Try
            VistaReconnect.VistaReconnectNetDrives()
            action()
        Finally
            File.Delete(lecteur)
        End Try
    End Sub

    <Test>
    Public Sub InstalleLeModuleVaccins()
        Lancer("IxraNix", "OK")
        ' The module's definition, as Setup writes it.
        File.WriteAllText(Path.Combine(c, "Windows", "fisetup2.ini"), "[setupixranix]" & vbCrLf &
                          "objet=vaccin*Vaccins*Vaccinations*vaccins.exe*vaccins.exe*1*vac*VACCINS*Installation du module Vaccins" & vbCrLf)
        Lancer("VACCINS")
        Assert.AreEqual("fichedescriptive", Lire("ixranix.mdb", "select nomecran from typeobjet where typeobjet = 'vaccin'"))
    End Sub

    ' With a drive mapped and answering, Sub Main's reconnection leaves it alone: remapped, it left
    ' an error in Err that the module's install showed in a box ("91").
    <Test>
    Public Sub InstalleLeModuleAvecUnLecteurReseau()
        Lancer("IxraNix", "OK")
        File.WriteAllText(Path.Combine(c, "Windows", "fisetup2.ini"), "[setupixranix]" & vbCrLf &
                          "objet=vaccin*Vaccins*Vaccinations*vaccins.exe*vaccins.exe*1*vac*VACCINS*Installation du module Vaccins" & vbCrLf)
        AvecUnLecteurReseau(Sub() Lancer("VACCINS"))
    End Sub

    ' The specialty chosen in Setup picks IxraNix's base: the specialty's base from the media becomes
    ' bd\ixranix.mdb.
    <Test>
    Public Sub InstallePourUneSpecialite()
        File.WriteAllText(Path.Combine(c, "Windows", "fisetup2.ini"), "[setupixranix]" & vbCrLf & "specia=Pédiatre" & vbCrLf)
        Lancer("IxraNix", "OK")
        Assert.AreEqual("PARACETAMOL 500 mg, comprimé", Lire("ixranix.mdb", "select texte from comboordo"))
        Assert.IsFalse(File.Exists(Path.Combine(c, dest, "bd", "fisimep.mdb")))
    End Sub

    ' ORL's first install copies the drugs of ORL's column of the media's drug list: with none
    ' there, it ended at "No current record".
    <Test>
    Public Sub InstallePourOrl()
        File.WriteAllText(Path.Combine(c, "Windows", "fisetup2.ini"), "[setupixranix]" & vbCrLf & "specia=ORL" & vbCrLf)
        Lancer("IxraNix", "OK")
        Assert.AreEqual("BETAHISTINE 24 mg, comprimé", Lire("ixranix.mdb", "select texte from comboordo where identcomboordo = 2"))
        Assert.IsFalse(File.Exists(Path.Combine(c, dest, "bd", "planchel.mdb")))
    End Sub
End Class
