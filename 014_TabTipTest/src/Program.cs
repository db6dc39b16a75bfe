using System;

namespace TabTipTest
{
    class Program
    {
        static void Main(string[] args)
        {
            // A 32-bit process receives the x86 folder.
            string common = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles);
            // No leading separator here, so Combine appends this under the common folder.
            string file = System.IO.Path.Combine(common, "microsoft shared\\ink\\TabTip.exe");
            System.Diagnostics.Process.Start(file);
        }
    }
}
