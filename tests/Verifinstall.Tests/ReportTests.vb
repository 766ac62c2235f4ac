' 014's job: frmVerification's Load runs the checks and shows their report. The Windows and Program Files
' folders are those the run's environment names (env.sh), on drive C:.
<TestFixture>
Public Class ReportTests
    ''' <summary>
    ''' The folder that stands for drive C: under the Windows file-name layer; each test creates the
    ''' files that the checks look for beneath it.
    ''' </summary>
    Private c As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c")

    Private Function Report() As String
        ' Show runs Load, which runs the checks and fills TextBox1; Using disposes the form, so
        ' each call builds a new report from the current files.
        Using f As New Verifinstall.frmVerification()
            f.Show()
            Return f.TextBox1.Text
        End Using
    End Function

    <Test>
    Public Sub ReportsPresentMissingAndMisdatedFiles()
        ' Four cases in one folder: sgdw32 present with no date check, libEAY32 at the expected
        ' date, sjsw32 at a wrong date, and smcw32 never created.
        Dim lib1 As String = Path.Combine(c, "Program Files (x86)", "santesocial", "fsv", "1.40.13", "lib")
        Directory.CreateDirectory(lib1)
        File.WriteAllText(Path.Combine(lib1, "sgdw32.dll"), "x")
        File.WriteAllText(Path.Combine(lib1, "libEAY32.dll"), "x")
        ' This date matches the one the check expects, so the line reads OK and gives the date it
        ' checked.
        File.SetLastWriteTime(Path.Combine(lib1, "libEAY32.dll"), New Date(2008, 12, 9, 10, 0, 0))
        File.WriteAllText(Path.Combine(lib1, "sjsw32.dll"), "x")
        File.SetLastWriteTime(Path.Combine(lib1, "sjsw32.dll"), New Date(2015, 1, 2))
        Dim text As String = Report()
        ' vbCrLf right after the path shows that this file's line has no date part.
        StringAssert.Contains("Fichier OK C:\Program Files (x86)\santesocial\fsv\1.40.13\lib\sgdw32.dll" & vbCrLf, text)
        StringAssert.Contains("Fichier OK C:\Program Files (x86)\santesocial\fsv\1.40.13\lib\libEAY32.dll Date contrôlée : 09/12/2008", text)
        ' The report gives both dates: the expected 02/05/2016 and the file's 02/01/2015.
        StringAssert.Contains("Date invalide pour Fichier C:\Program Files (x86)\santesocial\fsv\1.40.13\lib\sjsw32.dll attendue : 02/05/2016 date du fichier : 02/01/2015", text)
        StringAssert.Contains("Manque fichier C:\Program Files (x86)\santesocial\fsv\1.40.13\lib\smcw32.dll", text)
    End Sub

    <Test>
    Public Sub FindsTcsoinIniInTheWindowsFolder()
        Directory.CreateDirectory(Path.Combine(c, "windows"))
        File.WriteAllText(Path.Combine(c, "windows", "tcsoin.ini"), "[general]" & vbCrLf)
        ' This check writes to the program's own window, frmVerification's default instance.
        Dim formes As Object = GetType(Verifinstall.frmVerification).Assembly.GetType("Verifinstall.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Using f As Verifinstall.frmVerification = CType(formes.GetType().GetProperty("frmVerification").GetValue(formes), Verifinstall.frmVerification)
            f.Show()
            StringAssert.Contains("Fichier OK  C:\Windows\tcsoin.ini", f.TextBox1.Text)
        End Using
    End Sub

    <Test>
    Public Sub RedirectsTheFisisv32LogAndLibraryFolder()
        Directory.CreateDirectory(Path.Combine(c, "teltarex"))
        Directory.CreateDirectory(Path.Combine(c, "windows"))
        ' The INI has no fisisv32log key, and its Repdll names another folder; both are rewritten.
        File.WriteAllText(Path.Combine(c, "windows", "fisisv32.ini"), "[options]" & vbCrLf & "Repdll=c:\old" & vbCrLf)
        Dim text As String = Report()
        StringAssert.Contains("Correction du log de fisisv32 de windows avec c:\Teltarex\fisisv32.log", text)
        Dim ini As String = File.ReadAllText(Path.Combine(c, "windows", "fisisv32.ini"))
        StringAssert.Contains("fisisv32log=c:\Teltarex\fisisv32.log", ini)
        StringAssert.Contains("Repdll=C:\Program Files (x86)\santesocial\fsv\1.40.13\lib", ini)
        ' The second report reads the INI that the first one corrected, so it states that the log
        ' is set rather than corrected.
        StringAssert.Contains("Log de fisisv32 de windows défini vers c:\Teltarex\fisisv32.log", Report())
    End Sub

    ' La copie virtualisée de fisisv32.ini est celle du dossier local de l'utilisateur (VirtualStore).
    <Test>
    Public Sub CorrigeLaCopieVirtualStoreDuDossierLocal()
        Directory.CreateDirectory(Path.Combine(c, "teltarex"))
        Directory.CreateDirectory(Path.Combine(c, "windows"))
        File.WriteAllText(Path.Combine(c, "windows", "fisisv32.ini"), "[options]" & vbCrLf)
        ' The VirtualStore copy sits under the user's local AppData; it gets the same log
        ' correction as the copy in the Windows folder.
        Dim ombre As String = Path.Combine(c, "Users", "Teltarex", "AppData", "Local", "VirtualStore", "windows")
        Directory.CreateDirectory(ombre)
        File.WriteAllText(Path.Combine(ombre, "fisisv32.ini"), "[options]" & vbCrLf)
        StringAssert.Contains("Correction du log de fisisv32 de Virtualstore avec c:\Teltarex\fisisv32.log", Report())
        StringAssert.Contains("fisisv32log=c:\Teltarex\fisisv32.log", File.ReadAllText(Path.Combine(ombre, "fisisv32.ini")))
    End Sub
End Class
