Option Strict Off

''' <summary>
''' Ce que Teltarex donne au bureau par ShellExecute (le remplaçant de shell32 le passe à
''' xdg-open) : un xdg-open mis en tête du PATH note chaque document ou adresse qu'on lui donne.
''' </summary>
Public Module Bureau

    ' Propres à ce passage des tests (son numéro de processus).
    Private ReadOnly outils As String = Path.Combine(Path.GetTempPath(), "teltarex-bureau-" & Diagnostics.Process.GetCurrentProcess().Id)
    Private ReadOnly notes As String = Path.Combine(outils, "ouvertures.txt")

    ' Le xdg-open qui note, en tête du PATH ; ses notes effacées.
    Public Sub Ecouter()
        Directory.CreateDirectory(outils)
        File.WriteAllText(Path.Combine(outils, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & notes & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(outils, "xdg-open")).WaitForExit()
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(outils & ":") Then Environment.SetEnvironmentVariable("PATH", outils & ":" & Environment.GetEnvironmentVariable("PATH"))
        File.Delete(notes)
    End Sub

    ' Les ouvertures notées, attendues (10 s au plus) jusqu'à ce qu'il y en ait n.
    Public Function Ouvertures(ByVal n As Integer) As String()
        Dim limite As Date = Date.Now.AddSeconds(10)
        Do Until (File.Exists(notes) AndAlso File.ReadAllLines(notes).Length >= n) Or Date.Now > limite
            Thread.Sleep(100)
        Loop
        Return If(File.Exists(notes), File.ReadAllLines(notes), New String() {})
    End Function

End Module

''' <summary>
''' Une molécule à haut risque : l'imatinib donné pour substance au paracétamol du modèle (table
''' t27 de la base des médicaments), dans Teltarex démarré par le Pilote.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class MoleculeAHautRisqueTests

    Private ecrans As EcransOrdonnance

    <OneTimeSetUp>
    Public Sub Demarrer()
        Dim install As String = Pilote.Dossier()
        Pilote.Installer(install)
        Dim db As DAO.Database = New DAO.DBEngine().OpenDatabase(Path.Combine(install, "altybase", "basesemp.mdb"))
        Dim rs As DAO.Recordset = db.OpenRecordset("t27")
        rs.AddNew()
        rs.Fields("f0").Value = "500001"
        rs.Fields("f2").Value = "IMATINIB"
        rs.Update()
        db.Close()
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install})
        ecrans = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransOrdonnance).Assembly.Location, GetType(EcransOrdonnance).FullName), EcransOrdonnance)
        ecrans.Demarrer("RISQUE", "Irène")
    End Sub

    <OneTimeTearDown>
    Public Sub Arreter()
        If ecrans IsNot Nothing Then ecrans.Arreter()
    End Sub

    ' Le paracétamol choisi sur l'ordonnance : la page de l'imatinib va au bureau, sans message.
    <Test>
    Public Sub PageDeLaMoleculeAuBureau()
        Bureau.Ecouter()
        ecrans.Ordonnance("PARA", "2", "3", "5")
        Assert.That(Bureau.Ouvertures(1), [Is].EqualTo({"https://www.e-cancer.fr/Professionnels-de-sante/Medicaments/Prevention-suivi-et-gestion-des-effets-indesirables/Molecules-de-E-a-M-d.c.i/Imatinib"}), ecrans.Journal())
        Assert.That(ecrans.Journal(), Does.Not.Contain("Impossible de lancer http"))
    End Sub

End Class
