// Stand-in for CCM.exe, the CPS card manager of the card-reader software (santesocial\CPS), which
// the DMP part starts when none runs. It only records that it was started: its own path, in
// "launched.txt" beside itself (its path as the DMP part gave it, a Windows one).
using System;
using System.IO;

static class Program
{
    static void Main()
    {
        string self = typeof(Program).Assembly.Location.Replace('\\', '/');
        File.AppendAllText(Path.Combine(Path.GetDirectoryName(self), "launched.txt"), self + Environment.NewLine);
    }
}
