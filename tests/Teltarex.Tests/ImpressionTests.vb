Option Strict Off

''' <summary>
''' Une page imprimée dans Teltarex démarré par le Pilote jusqu'à l'accueil, relue dans le PDF que
''' la file d'impression écrit.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class ImpressionTests

    Private ecrans As EcransA

    <OneTimeSetUp>
    Public Sub Demarrer()
        Dim install As String = Pilote.Dossier()
        Pilote.Installer(install)
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install})
        ecrans = CType(domaine.CreateInstanceFromAndUnwrap(GetType(EcransA).Assembly.Location, GetType(EcransA).FullName), EcransA)
        ecrans.Demarrer("IMPRESSION", "Anne")
    End Sub

    <OneTimeTearDown>
    Public Sub Arreter()
        If ecrans IsNot Nothing Then ecrans.Arreter()
    End Sub

    ' La synthèse imprimée : son titre, qui court jusqu'à la date, se relit entier dans le PDF, et
    ' aucun mot ne passe la marge droite (le texte est dessiné à l'échelle où il est mesuré).
    <Test>
    Public Sub SyntheseImprimeeSeRelitEntiere()
        Dim texte As String = Text.RegularExpressions.Regex.Replace(ecrans.SyntheseImprimee("IMPRESSION Anne"), "\s+", " ")
        Assert.That(texte, Does.Contain("Synthèse du dossier de IMPRESSION Anne au " & Today.ToString("dd/MM/yyyy")), ecrans.Journal())
        Dim mots As String = ""
        For Each pdf As String In Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF"), "*.pdf").OrderByDescending(Function(f) File.GetLastWriteTime(f))
            Dim p As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", "-bbox """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
            mots = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If mots.Contains(">IMPRESSION<") Then Exit For
        Next
        ' La page A4 fait 595 points de large, sa marge droite 72 (un pouce).
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(mots, "xMax=""([0-9.]+)"".*>(.*)</word>")
            Assert.That(Double.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture), [Is].LessThanOrEqualTo(595 - 72), m.Groups(2).Value)
        Next
    End Sub

End Class
