using System.Collections.Generic;
using System.IO;
using Xunit;

namespace OBLEVIO.Tests
{
    public class SetTimeTests
    {
        // The clock of the kernel32 stand-in: its offset against the machine's clock, in ms.
        private static long RunSetTime(string clock, string args)
        {
            var p = ProgramFolder.Start(Path.Combine(ProgramFolder.Bin, "SetTime.exe"), args, ProgramFolder.Bin,
                new Dictionary<string, string> { ["KERNEL32_CLOCK_FILE"] = clock });
            Assert.True(p.WaitForExit(30000));
            Assert.Equal(0, p.ExitCode);
            return File.Exists(clock) ? long.Parse(File.ReadAllText(clock).Trim()) : 0;
        }

        [Fact]
        public void ShiftsTheClockByTheSecondsGiven()
        {
            string clock = Path.Combine(ProgramFolder.TempDir(), "clock");
            Assert.InRange(RunSetTime(clock, "3600"), 3595000, 3600000);
            // The second shift starts from the shifted clock.
            Assert.InRange(RunSetTime(clock, "-60"), 3535000, 3540000);
            // No number: the clock stays as it is.
            Assert.InRange(RunSetTime(clock, "abc"), 3535000, 3540000);
        }
    }
}
