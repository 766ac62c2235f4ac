' The update script job (Copie.traiter_fichier): each line MODE*file*origin*destination*more, on
' the folders C:\maj (%ORIGINE) and C:\dest (%DESTINATION) under the drive root.
<TestFixture>
Public Class ScriptTests
    Private c As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c")
    Private maj, dest As String

    <SetUp>
    Public Sub Preparer()
        ' The practice works in French: file dates are read back as dd/MM/yyyy.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        ' As on Windows, where this variable is always set (Getpathini looks for a VirtualStore there).
        Environment.SetEnvironmentVariable("LOCALAPPDATA", "C:\Users\Teltarex\AppData\Local")
        maj = Path.Combine(c, "maj")
        dest = Path.Combine(c, "dest")
        For Each d As String In {maj, dest}
            If Directory.Exists(d) Then Directory.Delete(d, True)
            Directory.CreateDirectory(d)
        Next
        File.Delete(Path.Combine(c, "Windows", "tcsoin.ini"))
        argLogiciel = "TELTAREX"
        argDestinationDir = "C:\dest"
        argDestinationDirWithAntislash = "C:\dest\"
        pOrigineDir = "C:\maj"
        lLogFile = "C:\dest\DradaVio.log"
        bModeTest = False
        gConfirmerCopie = False
    End Sub

    Private Sub Ecrire(dossier As String, nom As String, texte As String, Optional quand As Date = Nothing)
        File.WriteAllText(Path.Combine(dossier, nom), texte)
        If quand <> Nothing Then File.SetLastWriteTime(Path.Combine(dossier, nom), quand)
    End Sub

    Private Function Lire(nom As String) As String
        Return File.ReadAllText(Path.Combine(dest, nom))
    End Function

    <Test>
    Public Sub AppliqueLesReglesDuScript()
        Dim versionnee As String = GetType(Assert).Assembly.Location  ' nunit.framework.dll: 3.14.0.0
        Ecrire(maj, "confirme.txt", "nouveau") : Ecrire(dest, "confirme.txt", "ancien")
        Ecrire(maj, "refuse.txt", "nouveau") : Ecrire(dest, "refuse.txt", "ancien")
        Ecrire(maj, "recent.txt", "nouveau", #1/1/2024#) : Ecrire(dest, "recent.txt", "ancien", #1/1/2023#)
        Ecrire(maj, "vieux.txt", "nouveau", #1/1/2022#) : Ecrire(dest, "vieux.txt", "ancien", #1/1/2023#)
        Ecrire(maj, "limite.txt", "nouveau") : Ecrire(dest, "limite.txt", "ancien", #6/1/2020#)
        File.Copy(versionnee, Path.Combine(maj, "plusrecent.dll")) : Ecrire(dest, "plusrecent.dll", "sans version")
        Ecrire(maj, "moinsrecent.dll", "sans version") : File.Copy(versionnee, Path.Combine(dest, "moinsrecent.dll"))
        Ecrire(maj, "param.ini", "livré") : Ecrire(dest, "param.ini", "local")
        Ecrire(maj, "nouveau.txt", "nouveau")
        Ecrire(dest, "obsolete.txt", "à supprimer")
        Ecrire(maj, "maj.txt", String.Join(vbCrLf, {
            "' mise à jour",
            "CONFIRMER*1",
            "TOUJOURS*confirme.txt*%ORIGINE*%DESTINATION*",
            "TOUJOURS*refuse.txt*%ORIGINE*%DESTINATION*",
            "CONFIRMER*0",
            "TOUJOURS*nouveau.txt*%ORIGINE*%DESTINATION\sous*",
            "DATE*recent.txt*%ORIGINE*%DESTINATION*",
            "DATE*vieux.txt*%ORIGINE*%DESTINATION*",
            "DATEINFERIEURE*limite.txt*%ORIGINE*%DESTINATION*01/01/2021",
            "VERSION*plusrecent.dll*%ORIGINE*%DESTINATION*",
            "VERSIONINFERIEURE*moinsrecent.dll*%ORIGINE*%DESTINATION*2.0.0.0",
            "NONEXISTE*param.ini*%ORIGINE*%DESTINATION*",
            "MODIFIERTCINI*basefactu*%DESTINATION\sesam32.mdb*general",
            "EFFACERFICHIER*obsolete.txt*%DESTINATION*"}) & vbCrLf)

        Using boites As New Boites("Yes", "No")
            Assert.AreEqual(1, traiter_fichier("C:\maj\maj.txt"))
            Assert.AreEqual(0, boites.Restantes)
            Assert.AreEqual(0, boites.Inattendues)
        End Using

        Assert.AreEqual("nouveau", Lire("confirme.txt"))
        Assert.AreEqual("ancien", Lire("refuse.txt"))
        Assert.AreEqual("nouveau", Lire(Path.Combine("sous", "nouveau.txt")))
        Assert.AreEqual("nouveau", Lire("recent.txt"))
        Assert.AreEqual("ancien", Lire("vieux.txt"))
        Assert.AreEqual("nouveau", Lire("limite.txt"))
        FileAssert.AreEqual(versionnee, Path.Combine(dest, "plusrecent.dll"))
        FileAssert.AreEqual(versionnee, Path.Combine(dest, "moinsrecent.dll"))
        Assert.AreEqual("local", Lire("param.ini"))
        ' Getpathini prend C:\teltarex\tcsoin.ini quand un autre test y a installé le programme.
        Dim ini As String = Path.Combine(c, "teltarex", "tcsoin.ini")
        If Not File.Exists(ini) Then ini = Path.Combine(c, "Windows", "tcsoin.ini")
        StringAssert.Contains("basefactu=C:\dest\sesam32.mdb", File.ReadAllText(ini))
        Assert.IsFalse(File.Exists(Path.Combine(dest, "obsolete.txt")))
        StringAssert.Contains("Fichier C:\dest\vieux.txt non modifié", Lire("DradaVio.log"))
    End Sub

    ' Une instruction en erreur (ici une date illisible) est signalée et la suite de sa ligne
    ' ignorée ; le script continue avec les lignes suivantes.
    <Test>
    Public Sub SignaleUneInstructionEnErreur()
        Ecrire(maj, "limite.txt", "nouveau") : Ecrire(dest, "limite.txt", "ancien", #6/1/2020#)
        Ecrire(maj, "autre.txt", "nouveau")
        Ecrire(maj, "maj.txt", "DATEINFERIEURE*limite.txt*%ORIGINE*%DESTINATION*12/31/2021" & vbCrLf &
               "TOUJOURS*autre.txt*%ORIGINE*%DESTINATION*" & vbCrLf)

        Using boites As New Boites("OK")
            traiter_fichier("C:\maj\maj.txt")
            Assert.AreEqual(0, boites.Restantes)
        End Using

        Assert.AreEqual("ancien", Lire("limite.txt"))
        Assert.AreEqual("nouveau", Lire("autre.txt"))
        StringAssert.Contains("Ligne 1 : Le fichier 'C:\maj\maj.txt' contient une instruction en erreur", Lire("DradaVio.log"))
    End Sub

    ' Une partie de version à cinq chiffres compte comme un nombre (1.10000 est plus récente que
    ' 1.9999), et une version courte est complétée par des zéros.
    <Test>
    Public Sub CompareLesVersions()
        Assert.AreEqual(">", ComparerVersions(StringToVersion("1.10000.0.0"), StringToVersion("1.9999.0.0")))
        Assert.AreEqual("2.1.0.0", VersionToString(StringToVersion("2.1")))
    End Sub

    ' Une partie de version au-delà de 32767 se lit et se compare : le fichier en 1.2.40000.50000,
    ' plus ancien que la limite 1.2.40001.0, est remplacé (sa version dépassait un entier court et
    ' l'instruction partait en erreur).
    <Test>
    Public Sub RemplaceUneVersionAuDelaDe32767()
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New Reflection.AssemblyName("grande"), Reflection.Emit.AssemblyBuilderAccess.Save, dest)
        ab.SetCustomAttribute(New Reflection.Emit.CustomAttributeBuilder(GetType(Reflection.AssemblyFileVersionAttribute).GetConstructor({GetType(String)}), {"1.2.40000.50000"}))
        ab.DefineVersionInfoResource()
        ab.DefineDynamicModule("grande", "grande.dll")
        ab.Save("grande.dll")
        Ecrire(maj, "grande.dll", "nouveau")
        Ecrire(maj, "maj.txt", "VERSIONINFERIEURE*grande.dll*%ORIGINE*%DESTINATION*1.2.40001.0" & vbCrLf)

        Using boites As New Boites()
            traiter_fichier("C:\maj\maj.txt")
            Assert.AreEqual(0, boites.Inattendues)
        End Using
        Assert.AreEqual("nouveau", Lire("grande.dll"))
    End Sub
End Class
