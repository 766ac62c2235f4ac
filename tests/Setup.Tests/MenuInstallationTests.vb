' 015's jobs: the menu lists the entries of setup2.fst (beside the program), and "Installer"
' starts the chosen entry's program, leaving the specialities and the objet in fisetup2.ini (in
' the Windows folder) for DradaVio. The entries' programs here are shell scripts that write down
' how they were started.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MenuInstallationTests
    ''' <summary>
    ''' The folder of the Setup assembly, found through the menu form's type. setup2.fst and each
    ''' entry's rep folder are created here because the menu reads its file beside the program.
    ''' </summary>
    Private dossier As String = Path.GetDirectoryName(Type.GetType("Setup.frmMenuInstallation, Setup", True).Assembly.Location)
    Private ReadOnly fst As String = Path.Combine(dossier, "setup2.fst")
    Private ReadOnly trace As String = Path.Combine(dossier, "lance.txt")
    ''' <summary>
    ''' The path is fixed to the Windows folder. The file is deleted before and after each test, so
    ''' Cle only ever reads what an install wrote during that test.
    ''' </summary>
    Private ReadOnly fisetup2 As String = "C:\Windows\fisetup2.ini"
    Private fenetre As Form

    <SetUp>
    Public Sub Preparer()
        ' Each of the three rep folders gets a lance.sh that appends its own path and arguments to
        ' lance.txt. Entries 04 and 05 reuse the cardio and outil folders, so no separate folder
        ' is needed for them.
        For Each rep As String In {"outil", "ixranix", "cardio"}
            Directory.CreateDirectory(Path.Combine(dossier, rep))
            Dim script As String = Path.Combine(dossier, rep, "lance.sh")
            File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$0 $*"" >> '" & trace & "'" & vbLf)
            ' The script must be executable before the form can start it, and WaitForExit makes
            ' sure chmod has finished before the window opens.
            Process.Start("chmod", "+x " & script).WaitForExit()
        Next
        ' items=5, but only item0 to item2 (01 to 03) are listed. Entries 04 and 05 are reached
        ' only through rub0 and rub1 of entry 03's check boxes. Entry 02 carries logiciel and
        ' dossier, and the install test expects them as the script's arguments, in that order.
        File.WriteAllText(fst, String.Join(vbCrLf, {
            "[form]", "caption=Installation d'essai", "items=5", "item0=01", "item1=02", "item2=03", "reference=no",
            "[01]", "rep=outil", "titre=Outil", "exe=lance.sh", "lib1=Un outil.", "objet=outil1",
            "[02]", "rep=ixranix", "titre=IxraNix", "exe=lance.sh", "lancedradavio=yes", "dossier=c:\ixranix", "logiciel=IXRANIX", "objet=ixra",
            "[03]", "rep=cardio", "titre=Par spécialité", "formcheck=yes", "check0=Cardiologie", "check1=Pediatrie", "rub0=04", "rub1=05",
            "[04]", "rep=cardio", "titre=Module cardio", "exe=lance.sh", "objet=cardio",
            "[05]", "rep=outil", "titre=Module pédiatrie", "exe=lance.sh", "objet=pedia"}) & vbCrLf)
        ' Leftovers from an earlier run would otherwise satisfy the File.Exists and Cle
        ' assertions.
        File.Delete(trace)
        File.Delete(fisetup2)
        Dim t As Type = Type.GetType("Setup.frmMenuInstallation, Setup", True)
        fenetre = CType(Activator.CreateInstance(t), Form)
        fenetre.Show()
        ' Showing the window and then pumping messages lets the form's load run, which fills List1
        ' and the caption before any assertion reads them.
        Application.DoEvents()
    End Sub

    <TearDown>
    Public Sub Nettoyer()
        ' The window is disposed first, so nothing it started still points into the folders
        ' deleted next.
        fenetre.Dispose()
        For Each rep As String In {"outil", "ixranix", "cardio"}
            Directory.Delete(Path.Combine(dossier, rep), True)
        Next
        File.Delete(fst)
        File.Delete(trace)
        File.Delete(fisetup2)
        File.Delete("C:\Windows\Temp\welrenex.txt")
    End Sub

    Private Function Controle(Of T As Control)(ByVal nom As String) As T
        ' Find searches nested containers as well. If no control has that name, the (0) throws, so
        ' the test stops at the missing control.
        Return CType(fenetre.Controls.Find(nom, True)(0), T)
    End Function

    Private Function Entrees() As String()
        Return Controle(Of ListBox)("List1").Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
    End Function

    Private Sub Choisir(ByVal titre As String)
        Dim liste As ListBox = Controle(Of ListBox)("List1")
        ' A title not in the list gives an index of -1, which clears the selection instead of
        ' raising an error. Setting the index raises the selection event, and that event is what
        ' fills Label4.
        liste.SelectedIndex = Array.IndexOf(Entrees(), titre)
    End Sub

    Private Function Cle(ByVal cleIni As String) As String
        ' Only the first line that starts with "key=" is used, and sections are ignored. For
        ' example, "objet=outil1" with key "objet" is cut at 5 + 1 = 6 characters, giving
        ' "outil1". When no such line exists, the result is Nothing.
        Dim ligne As String = File.ReadAllLines(fisetup2).FirstOrDefault(Function(l) l.StartsWith(cleIni & "="))
        Return If(ligne Is Nothing, Nothing, ligne.Substring(cleIni.Length + 1))
    End Function

    <Test>
    Public Sub LeMenuListeLesEntreesDuFichier()
        Assert.That(fenetre.Text, [Is].EqualTo("Installation d'essai"))
        ' The expected order is alphabetical, not the file's item order 01, 02, 03.
        Assert.That(Entrees(), [Is].EqualTo({"IxraNix", "Outil", "Par spécialité"}))
        Choisir("Outil")
        Assert.That(Controle(Of Label)("Label4").Text, [Is].EqualTo("Un outil."))
    End Sub

    <Test>
    Public Sub InstallerLanceLeProgrammeDeLEntree()
        Choisir("Outil")
        Controle(Of Button)("cmdOK").PerformClick()
        Assert.That(File.ReadAllText(trace).Trim(), [Is].EqualTo(Path.Combine(dossier, "outil", "lance.sh")))
        Assert.That(Cle("objet"), [Is].EqualTo("outil1"))
        Choisir("IxraNix")
        Controle(Of Button)("cmdOK").PerformClick()
        ' EndsWith is used because each trace line starts with the script's full path. Entry 02
        ' adds its logiciel and then its dossier after that path.
        StringAssert.EndsWith(Path.Combine("ixranix", "lance.sh") & " IXRANIX c:\ixranix", File.ReadAllLines(trace).Last())
        Assert.That(Cle("objet"), [Is].EqualTo("ixra"))
    End Sub

    <Test>
    Public Sub UneEntreeSansObjetGardeLObjetPrecedent()
        ' The objet is read from setup2.fst at each install: here IxraNix has none.
        Choisir("Outil")
        Controle(Of Button)("cmdOK").PerformClick()
        ' The pattern includes vbCrLf because Preparer joins the file with CRLF. If it did not
        ' match, the file would stay unchanged and Cle would return "ixra".
        File.WriteAllText(fst, File.ReadAllText(fst).Replace("objet=ixra" & vbCrLf, ""))
        Choisir("IxraNix")
        Controle(Of Button)("cmdOK").PerformClick()
        Assert.That(Cle("objet"), [Is].EqualTo("outil1"))
    End Sub

    <Test>
    Public Sub LeLecteurReseauPerduPendantLInstallationRevient()
        ' Z: is mapped to \\srv\data; the entry's program drops that mapping.
        Dim racine As String = Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT")
        ' The link named z under the drive root is what Z:\ resolves to. Its relative target
        ' unc/srv/data has to exist first.
        Directory.CreateDirectory(Path.Combine(racine, "unc", "srv", "data"))
        Process.Start("ln", "-s unc/srv/data " & Path.Combine(racine, "z")).WaitForExit()
        ' The rm is appended after the echo line, so the trace is still written before the link is
        ' removed. Z:\ existing after the click therefore means the form restored it.
        File.AppendAllText(Path.Combine(dossier, "outil", "lance.sh"), "rm '" & Path.Combine(racine, "z") & "'" & vbLf)
        Choisir("Outil")
        Controle(Of Button)("cmdOK").PerformClick()
        Assert.That(File.Exists(trace))
        Assert.That(Directory.Exists("Z:\"), "Z: mapped again")
        ' The restored link is removed so that later tests do not find a Z: drive.
        File.Delete(Path.Combine(racine, "z"))
    End Sub

    <Test>
    Public Sub LaSpecialiteCocheeChoisitLesModules()
        Choisir("Par spécialité")
        ' While a formcheck entry is chosen, cmdOK stays disabled until a speciality has been
        ' confirmed.
        Assert.That(Controle(Of Button)("cmdOK").Enabled, [Is].False)
        Controle(Of Button)("Command2").PerformClick()
        ' The index suffix 1 matches check1=Pediatrie. After the second Command2 click, the list
        ' holds only rub1's entry 05.
        Controle(Of CheckBox)("_Check2_1").Checked = True
        Controle(Of Button)("Command2").PerformClick()
        Assert.That(Entrees(), [Is].EqualTo({"Module pédiatrie"}))
        Controle(Of Button)("cmdOK").PerformClick()
        ' specia takes the ticked check box's label, and objet comes from entry 05.
        Assert.That(Cle("specia"), [Is].EqualTo("Pediatrie"))
        Assert.That(Cle("objet"), [Is].EqualTo("pedia"))
        Assert.That(File.Exists(trace))
    End Sub
End Class
