' Runs the backup program as a separate mono process against an INI and checks what it leaves
' under the folder that plays drive C:. Preparer rebuilds the same small source tree before each
' test. Lancer writes the INI and starts the process, and Attendre waits for it to end or fails.
' The zip and copy tests then read the result. The absent-drive test instead polls the open
' windows through a native helper, to see that the program stops at the drive choice without
' copying anything.
Imports System.Runtime.InteropServices

' 018's jobs, run the way 001's frmsauve starts it: "pridavik.exe <ini>" backs up what the INI
' names, then shows its report for 10 seconds and ends. Drive C: is WIN_DRIVE_ROOT/c.
<TestFixture>
Public Class SauvegardeTests
    Private c As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c")

    <DllImport("fisuti32")>
    Private Shared Function fisuti32_ListeFenetres(buf As Byte(), taille As Integer, avecTitre As Integer, applis As Integer) As Integer
    End Function

    <SetUp>
    Public Sub Preparer()
        For Each d In {"donnees", "sauve"}
            If Directory.Exists(Path.Combine(c, d)) Then Directory.Delete(Path.Combine(c, d), True)
        Next
        Directory.CreateDirectory(Path.Combine(c, "donnees", "altybase", "sous"))
        Directory.CreateDirectory(Path.Combine(c, "windows"))
        File.WriteAllText(Path.Combine(c, "donnees", "altybase", "a.txt"), "un")
        File.WriteAllText(Path.Combine(c, "donnees", "altybase", "sous", "b.txt"), "deux")
        File.WriteAllText(Path.Combine(c, "donnees", "teltarex.ini"), "[general]")
    End Sub

    ' Writes the INI in the Windows folder (a bare name, as frmsauve passes it) and starts the program.
    Private Function Lancer(nom As String, ini As String) As Process
        ' The tests build the INI with vbLf, so every line ending becomes CRLF here.
        File.WriteAllText(Path.Combine(c, "windows", nom), ini.Replace(vbLf, vbCrLf))
        Dim exe As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "pridavik.exe")
        ' The exe path is quoted so a space in the test directory stays inside one argument.
        Return Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & nom) With {.UseShellExecute = False})
    End Function

    Private Sub Attendre(p As Process)
        ' If the program has not ended after 90 seconds, it is killed so it cannot hang the run,
        ' and the test fails.
        Dim fini As Boolean = p.WaitForExit(90000)
        If Not fini Then p.Kill()
        Assert.That(fini, "the program ended by itself")
    End Sub

    <Test>
    Public Sub ZipBackupHoldsTheNamedFolderAndFile()
        Attendre(Lancer("zip.ini", "[options]" & vbLf & "compressionzip=1" & vbLf &
            "compressionbackupfile=c:\sauve\teltarex.zip" & vbLf &
            "compressionbackuplist=c:\donnees\altybase,c:\donnees\teltarex.ini" & vbLf &
            "delaiattente=0" & vbLf & "delaiattentelong=0" & vbLf))
        Dim noms As New List(Of String)
        Using zip = Compression.ZipFile.OpenRead(Path.Combine(c, "sauve", "teltarex.zip"))
            For Each e In zip.Entries
                noms.Add(e.FullName)
            Next
            Using r As New StreamReader(zip.GetEntry("altybase/sous/b.txt").Open())
                Assert.That(r.ReadToEnd(), Iz.EqualTo("deux"))
            End Using
        End Using
        ' The listed folder keeps its own name as the prefix of its entries, while the listed file
        ' sits at the root of the archive.
        Assert.That(noms, Iz.EquivalentTo({"altybase/a.txt", "altybase/sous/b.txt", "teltarex.ini"}))
    End Sub

    <Test>
    Public Sub RobocopyBackupCopiesTheNamedFolderAndFile()
        Attendre(Lancer("copie.ini", "[options]" & vbLf & "noncomprbcpy=1" & vbLf &
            "backupfile=c:\sauve\copie" & vbLf &
            "backuplist=c:\donnees\altybase,c:\donnees\teltarex.ini" & vbLf))
        Dim copie As String = Path.Combine(c, "sauve", "copie")
        Assert.That(File.ReadAllText(Path.Combine(copie, "altybase", "a.txt")), Iz.EqualTo("un"))
        Assert.That(File.ReadAllText(Path.Combine(copie, "altybase", "sous", "b.txt")), Iz.EqualTo("deux"))
        Assert.That(File.ReadAllText(Path.Combine(copie, "teltarex.ini")), Iz.EqualTo("[general]"))
    End Sub

    <Test>
    Public Sub AbsentBackupDriveBringsUpTheDriveChoice()
        Dim p As Process = Lancer("absent.ini", "[options]" & vbLf & "noncomprbcpy=1" & vbLf &
            "backupfile=q:\sauve\copie" & vbLf & "backuplist=c:\donnees\altybase" & vbLf)
        Dim fenetres As String = ""
        Try
            ' There are at most 100 polls 200 ms apart, so about 20 seconds in all.
            For i = 1 To 100
                Dim buf(30000) As Byte
                Dim n As Integer = fisuti32_ListeFenetres(buf, 30000, 1, 1)
                ' If there is no zero byte, IndexOf gives -1 and Math.Max turns that into 0, so
                ' the text is empty instead of throwing.
                fenetres = Text.Encoding.UTF8.GetString(buf, 0, Math.Max(Array.IndexOf(buf, CByte(0)), 0))
                If fenetres.Contains("Choix du lecteur de sauvegarde") OrElse p.HasExited Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Assert.That(p.HasExited, Iz.False, "the program waits for a drive")
        Finally
            ' Without this, the waiting program would outlive the test.
            If Not p.HasExited Then p.Kill()
        End Try
        StringAssert.Contains("Choix du lecteur de sauvegarde", fenetres)
        Assert.That(Directory.Exists(Path.Combine(c, "sauve")), Iz.False)
    End Sub
End Class
