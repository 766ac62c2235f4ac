// Stand-in for the outside remote-assistance module that 020_LanceurTeleAssistance starts
// (Tele_Assistance_*.exe). It only records that it was started: its own path and its
// arguments, in "launched.txt" beside itself.
using System;
using System.IO;

static class Program
{
    static void Main(string[] args)
    {
        string self = typeof(Program).Assembly.Location;
        File.AppendAllText(Path.Combine(Path.GetDirectoryName(self), "launched.txt"),
            self + "|" + string.Join(" ", args) + Environment.NewLine);
    }
}
