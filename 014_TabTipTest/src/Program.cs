using System;

namespace TabTipTest
{
    class Program
    {
        static void Main(string[] args)
        {
            // A 32-bit process receives the x86 folder from CommonProgramFiles, so the 64-bit one
            // that Windows names in CommonProgramW6432 is taken where there is one.
            string common = Environment.GetEnvironmentVariable("CommonProgramW6432");
            if (string.IsNullOrEmpty(common))
                common = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles);
            // No leading separator here, so Combine appends this under the common folder.
            string file = System.IO.Path.Combine(common, "microsoft shared\\ink\\TabTip.exe");
            System.Diagnostics.Process.Start(file);
        }
    }
}
