''' <summary>
''' La visualisation d'un document reçu (OutilsCDA.visualiserCDA) comme un hôte l'appelle, un
''' xdg-open mis en tête du PATH notant ce qu'on lui donne.
''' </summary>
<TestFixture>
Public Class OutilsCDATests

    ' Un dossier reçu qui tient son Entete.txt et un PDF : le PDF va au bureau.
    <Test>
    Public Sub LePdfDuDossierVaAuBureau()
        Dim dossier As String = Path.Combine(Path.GetTempPath(), "cda-" & Guid.NewGuid().ToString("N"))
        Dim notes As String = Path.Combine(dossier, "outils", "ouvertures.txt")
        Directory.CreateDirectory(Path.Combine(dossier, "outils"))
        File.WriteAllText(Path.Combine(dossier, "outils", "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & notes & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dossier, "outils", "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Path.Combine(dossier, "outils") & ":" & Environment.GetEnvironmentVariable("PATH"))
        File.WriteAllText(Path.Combine(dossier, "Entete.txt"), "")
        File.WriteAllText(Path.Combine(dossier, "compte-rendu.pdf"), "%PDF-1.4")
        OutilsCDA.visualiserCDA(dossier)
        Dim limite As Date = Date.Now.AddSeconds(10)
        Do Until File.Exists(notes) Or Date.Now > limite
            Threading.Thread.Sleep(100)
        Loop
        Dim ouvert As String = If(File.Exists(notes), File.ReadAllText(notes).Trim(), "")
        Directory.Delete(dossier, True)
        Assert.That(ouvert, [Is].EqualTo(Path.Combine(dossier, "compte-rendu.pdf")))
    End Sub

End Class
