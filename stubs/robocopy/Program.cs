// Stand-in for robocopy.exe, the Windows folder-copy program that 018_pridavik starts, written from
// its caller: robocopy <source> <destination> [file ...] [/E]. It copies the files of the source
// folder (those named, with * and ? and without regard to case, else all) into the destination,
// and its subfolders too with /E; a file already there with the same size and time is skipped.
// Paths are Windows paths (the file-name layer maps them). Exit code as robocopy's: 0 nothing
// copied, 1 files copied, 8 some files not copied, 16 bad parameter or no source folder.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;

static class Robocopy
{
    static int copied, skipped, failed;

    static int Main(string[] args)
    {
        var names = new List<string>();
        bool subfolders = false;
        foreach (var a in args)
        {
            if (!a.StartsWith("/")) names.Add(a);
            else if (a.ToUpperInvariant() == "/E") subfolders = true;
            else return Fatal("Paramètre non valide : " + a);
        }
        if (names.Count < 2) return Fatal("Source ou destination manquante");
        string source = Trim(names[0]), destination = Trim(names[1]);
        if (!Directory.Exists(source)) return Fatal("Dossier source introuvable : " + source);
        var patterns = new List<Regex>();
        for (int i = 2; i < names.Count; i++)
            patterns.Add(new Regex("^" + Regex.Escape(names[i]).Replace(@"\*", ".*").Replace(@"\?", ".") + "$", RegexOptions.IgnoreCase));
        Console.WriteLine("Source : " + source + "\nDest : " + destination);
        Copy(source, destination, patterns, subfolders);
        Console.WriteLine("Fichiers : copiés " + copied + ", ignorés " + skipped + ", échecs " + failed);
        return failed > 0 ? 8 : copied > 0 ? 1 : 0;
    }

    static void Copy(string source, string destination, List<Regex> patterns, bool subfolders)
    {
        Directory.CreateDirectory(destination);
        foreach (var f in Directory.GetFiles(source))
        {
            string name = Name(f);
            if (patterns.Count > 0 && !patterns.Exists(p => p.IsMatch(name))) continue;
            string target = destination + "\\" + name;
            try
            {
                var s = new FileInfo(f);
                var t = new FileInfo(target);
                if (t.Exists && t.Length == s.Length && t.LastWriteTimeUtc == s.LastWriteTimeUtc) { skipped++; continue; }
                File.Copy(f, target, true);
                File.SetLastWriteTimeUtc(target, s.LastWriteTimeUtc);
                copied++;
            }
            catch (Exception e)
            {
                failed++;
                Console.WriteLine("ERREUR : " + f + " : " + e.Message);
            }
        }
        if (!subfolders) return;
        foreach (var d in Directory.GetDirectories(source))
            Copy(d, destination + "\\" + Name(d), patterns, true);
    }

    static string Trim(string path)
    {
        path = path.Trim();
        while (path.Length > 3 && (path.EndsWith("\\") || path.EndsWith("/"))) path = path.Substring(0, path.Length - 1);
        return path;
    }

    static string Name(string path) => path.Substring(path.LastIndexOfAny(new[] { '\\', '/' }) + 1);

    static int Fatal(string message)
    {
        Console.WriteLine("ERREUR : " + message);
        return 16;
    }
}
