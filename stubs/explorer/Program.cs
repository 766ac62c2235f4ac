// Stand-in for Windows' explorer.exe, which the programs start with a folder to show (001's
// "?" > "Mode d'emploi": the documentation folder). It records the folder it was given in
// "explorer.txt" beside itself, and hands it to the desktop's opener (xdg-open), as the shell32
// stand-in does for ShellExecute. The folder is a Windows path: the file-name layer, loaded in
// this process too, finds it, and the current folder taken there gives its path on this machine.
using System;
using System.Diagnostics;
using System.IO;

static class Program
{
    static int Main(string[] args)
    {
        string dossier = Retrouver(string.Join(" ", args).Trim('"'));
        File.AppendAllText(Path.Combine(Path.GetDirectoryName(typeof(Program).Assembly.Location), "explorer.txt"),
            dossier + Environment.NewLine);
        if (!Directory.Exists(dossier)) return 1;
        Directory.SetCurrentDirectory(dossier);
        Process.Start(new ProcessStartInfo("xdg-open", "\"" + Directory.GetCurrentDirectory() + "\"") { UseShellExecute = false });
        return 0;
    }

    // Mono joins a program's arguments into one command line and splits it again as a shell does:
    // the backslashes of an unquoted Windows path are lost ("C:\teltarex\documentation" arrives as
    // "C:teltarexdocumentation"). The folder is then found again on its drive, name after name.
    static string Retrouver(string chemin)
    {
        if (Directory.Exists(chemin) || chemin.Length < 3 || chemin[1] != ':' || chemin[2] == '\\') return chemin;
        string dossier = chemin.Substring(0, 2) + "\\", reste = chemin.Substring(2);
        while (reste.Length > 0)
        {
            string suivant = null;
            foreach (string d in Directory.GetDirectories(dossier))
            {
                string nom = Path.GetFileName(d);
                if (reste.StartsWith(nom, StringComparison.OrdinalIgnoreCase) && (suivant == null || nom.Length > suivant.Length)) suivant = nom;
            }
            if (suivant == null) return chemin;
            dossier += suivant + "\\";
            reste = reste.Substring(suivant.Length);
        }
        return dossier;
    }
}
