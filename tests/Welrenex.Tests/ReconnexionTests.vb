' 016's job: Sub Main reads %TEMP%\welrenex.txt (a drive, a tab, a share on each line) and maps
' each drive to its share. Runs under the Windows file-name layer and the mpr stand-in (test.sh),
' where \\server\share is the folder unc\server\share under WIN_DRIVE_ROOT.
<TestFixture>
Public Class ReconnexionTests

    <Test>
    Public Sub MapsTheDrivesListedInWelrenexTxt()
        Dim racine As String = Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT")
        Assert.That(racine, [Is].Not.Null.And.Not.Empty, "WIN_DRIVE_ROOT and libwinpath.so are set by test.sh")
        Directory.CreateDirectory("\\serveur\partage\Dossier")
        File.WriteAllText("\\serveur\partage\Dossier\Fichier.txt", "contenu")
        Dim lecteur As String = Path.Combine(racine, "w")
        If File.Exists(lecteur) OrElse Directory.Exists(lecteur) Then File.Delete(lecteur)

        Dim programme As Reflection.Assembly = Reflection.Assembly.Load("Welrenex")
        Dim temp As String = CStr(programme.GetType("Welrenex.vistareconnect").GetMethod("GetWindowsTempDir").Invoke(Nothing, Nothing))
        File.WriteAllText(temp & "welrenex.txt", "W:" & vbTab & "\\SERVEUR\Partage" & vbCrLf & "sans tabulation" & vbCrLf)
        programme.EntryPoint.Invoke(Nothing, Nothing)

        Assert.That(File.ReadAllText("w:\DOSSIER\fichier.TXT"), [Is].EqualTo("contenu"))
    End Sub

End Class
