using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using Xunit;

namespace OBLEVIO.Tests
{
    public class TabTipTestTests
    {
        // The keyboard runs under mono: it is known by its command line.
        private static Process[] Keyboards()
        {
            return Process.GetProcesses().Where(p =>
            {
                try { return File.ReadAllText("/proc/" + p.Id + "/cmdline").Contains("TabTip.exe"); }
                catch (Exception) { return false; }
            }).ToArray();
        }

        [Fact]
        public void StartsTheOnScreenKeyboard()
        {
            int[] before = Keyboards().Select(p => p.Id).ToArray();
            var tabTipTest = ProgramFolder.Start(Path.Combine(ProgramFolder.Bin, "TabTipTest.exe"), "", ProgramFolder.Bin);
            Assert.True(tabTipTest.WaitForExit(30000));
            Assert.Equal(0, tabTipTest.ExitCode);

            Process keyboard = null;
            for (int i = 0; i < 100 && keyboard == null; i++)
            {
                keyboard = Keyboards().FirstOrDefault(p => !before.Contains(p.Id));
                if (keyboard == null) Thread.Sleep(200);
            }
            Assert.NotNull(keyboard);
            keyboard.Kill();
        }
    }
}
