using System;
using System.Diagnostics;
using System.IO;
using NUnit.Framework;

// 020's job: start the remote-assistance module, chosen by the files beside the launcher
// and then in the fixed folders of the C: drive (under WIN_DRIVE_ROOT through the file-name layer).
[TestFixture]
public class LauncherTests
{
    string bin = TestContext.CurrentContext.TestDirectory;
    string dir;

    [SetUp]
    public void LayOut()
    {
        dir = Path.Combine(Path.GetTempPath(), "lanceur-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        File.Copy(Path.Combine(bin, "LanceurTeleAssistance.exe"), Path.Combine(dir, "LanceurTeleAssistance.exe"));
    }

    void Module(string folder, string name)
    {
        Directory.CreateDirectory(folder);
        // Overwriting lets a module left in a fixed folder by an earlier run be replaced instead
        // of failing the copy.
        File.Copy(Path.Combine(bin, "TeleAssistance.exe"), Path.Combine(folder, name), true);
    }

    static string Launched(string folder)
    {
        string log = Path.Combine(folder, "launched.txt");
        // The module may have made the file and not yet written it.
        for (int i = 0; i < 100 && !(File.Exists(log) && new FileInfo(log).Length > 0); i++) System.Threading.Thread.Sleep(100);
        // After 100 waits of 100 ms, about ten seconds, an absent log gives an empty string, so
        // the assertions fail instead of throwing.
        return File.Exists(log) ? File.ReadAllText(log) : "";
    }

    void Run()
    {
        var p = Process.Start(new ProcessStartInfo("mono", "\"" + Path.Combine(dir, "LanceurTeleAssistance.exe") + "\"") { UseShellExecute = false });
        bool ended = p.WaitForExit(60000);
        // After 60 seconds the process is killed so that a launcher waiting for input cannot hang
        // the run, and the assertion below then fails.
        if (!ended) p.Kill();
        Assert.That(ended, "the launcher ended without asking anything");
        Assert.That(p.ExitCode, Is.EqualTo(0));
    }

    [Test]
    public void TeltarexModuleBesideTheLauncherIsStarted()
    {
        Module(dir, "Tele_Assistance_Teltarex.exe");
        Module(dir, "Tele_Assistance_Dalneria.exe");
        Run();
        // The log line is the module's own path, then "|" and its arguments, so StartWith checks
        // that the Teltarex copy ran even though the Dalneria copy lies beside it.
        Assert.That(Launched(dir), Does.StartWith(Path.Combine(dir, "Tele_Assistance_Teltarex.exe")));
    }

    [Test]
    public void DalneriaModuleIsLookedForInTheFixedFoldersInTurn()
    {
        string root = Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT");
        Assert.That(root, Is.Not.Null, "test.sh sets the drive root of the file-name layer");
        string transcam = Path.Combine(root, "c", "TransCAM"), ixranix = Path.Combine(root, "c", "IxraNix");
        // Removing TransCAM lets the search go on to IxraNix, and the AG2035 copy must stay
        // unstarted, which shows the search stops at the first folder that has the module.
        if (Directory.Exists(transcam)) Directory.Delete(transcam, true);
        Module(ixranix, "Tele_Assistance_Dalneria.exe");
        Module(Path.Combine(root, "c", "AG2035"), "Tele_Assistance_Dalneria.exe");
        Run();
        Assert.That(Launched(ixranix), Does.Contain("Tele_Assistance_Dalneria.exe"));
        Assert.That(File.Exists(Path.Combine(root, "c", "AG2035", "launched.txt")), Is.False);
    }
}
