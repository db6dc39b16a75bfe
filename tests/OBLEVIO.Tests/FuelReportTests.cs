using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using OBLEVIO.DBConnector;
using Xunit;
using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.Tests
{
    /// <summary>
    /// FuelReport.exe started as TripCon's refuelling dialog starts it, on a database with a ship and
    /// its refuellings; the PDF it writes and opens is read back.
    /// </summary>
    public class FuelReportTests
    {
        internal static string ProgramFolder()
        {
            DirectoryInfo d = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
            while (d != null && !File.Exists(Path.Combine(d.FullName, "bin", "FuelReport.exe"))) d = d.Parent;
            return Path.Combine(d.FullName, "bin");
        }

        /// <summary>
        /// Runs a program under Mono with its own temp folder; returns the report file it wrote there.
        /// (Opening the file needs a document opener, which Mono does not reach here: the program
        /// ends with that error after writing the file.)
        /// </summary>
        internal static string RunReport(string exe, string arguments, string temp, string pattern)
        {
            ProcessStartInfo psi = new ProcessStartInfo("mono", "\"" + Path.Combine(ProgramFolder(), exe) + "\" " + arguments)
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            };
            psi.EnvironmentVariables["TMPDIR"] = temp;
            psi.EnvironmentVariables["MONO_IOMAP"] = "all";
            string err;
            using (Process p = Process.Start(psi))
            {
                System.Threading.Tasks.Task<string> e = p.StandardError.ReadToEndAsync();
                p.StandardOutput.ReadToEnd();
                Assert.True(p.WaitForExit(120000), exe + " did not end");
                err = e.Result;
            }
            string[] files = Directory.GetFiles(temp, pattern);
            Assert.True(files.Length == 1, err);
            return files[0];
        }

        [Fact]
        public void FuelReportListsRefuellingsWithAverageBetweenFullFills()
        {
            string temp = Path.Combine(Path.GetTempPath(), "fuelreport-" + Path.GetRandomFileName());
            Directory.CreateDirectory(temp);
            string file = Path.Combine(temp, "TripCon.tcdb");
            DatabaseConnectorBase db = new DatabaseConnectorBase(file);
            Assert.True(db.CreateEmptyDatabase(file) && db.createTables() && db.insertDefaults() && db.insertTranslations());
            db.ExecuteUpdateScripts();
            db.setLanguage(eAKInstallerLanguage.German);
            db.Commit();
            DC_Ship ship = new DC_Ship() { ShipName = "Albatros", Number = "G 1", TypeOfDrive = eAntriebsArt.Segel, Active = eActive.active };
            Assert.True(db.Ships.Insert(ref ship, true) > 0);
            foreach (var r in new[] { Tuple.Create(40m, true, 1000m), Tuple.Create(20m, false, 1005m), Tuple.Create(40m, true, 1010m) })
            {
                DC_Refueling f = new DC_Refueling() { ShipID = ship.ID, TimeOfRefuel = new DateTime(2024, 5, 1, 10, 0, 0, DateTimeKind.Utc).AddDays((double)(r.Item3 - 1000m)),
                                                      Quantity = r.Item1, FullUp = r.Item2, HoursOfMotoring = r.Item3 };
                Assert.True(db.Refueling.Insert(ref f) > 0);
            }
            string units = converter.GetText((eLabelID)10501), unith = converter.GetText((eLabelID)10500);
            db.CloseConnection();

            string pdf = RunReport("FuelReport.exe", "-VonDZ 20240501000000 -Sender 0 -ShipID " + ship.ID + " -db \"" + file + "\"", temp, "CrewReport_*.pdf");
            string text = Encoding.GetEncoding("ISO-8859-1").GetString(File.ReadAllBytes(pdf));
            Assert.StartsWith("%PDF-", text);
            Assert.Contains("Albatros", text);
            Assert.Contains(string.Format("{0:0.0} {1}", 1010m, unith), text);
            // (20 + 40) over 1010 - 1000 hours; the first full fill only sets the start
            Assert.Contains(string.Format("{0:0.0} {1}/{2}", 6m, units, unith), text);
            Assert.Equal(1, CountOf(text, string.Format(" {0}/{1}", units, unith)));
            Directory.Delete(temp, true);
        }

        [Fact]
        public void FuelReportRunsWithTwoFullFillsAtTheSameEngineHours()
        {
            string temp = Path.Combine(Path.GetTempPath(), "fuelreport-" + Path.GetRandomFileName());
            Directory.CreateDirectory(temp);
            string file = Path.Combine(temp, "TripCon.tcdb");
            DatabaseConnectorBase db = new DatabaseConnectorBase(file);
            Assert.True(db.CreateEmptyDatabase(file) && db.createTables() && db.insertDefaults() && db.insertTranslations());
            db.ExecuteUpdateScripts();
            db.setLanguage(eAKInstallerLanguage.German);
            db.Commit();
            DC_Ship ship = new DC_Ship() { ShipName = "Albatros", Number = "G 1", TypeOfDrive = eAntriebsArt.Segel, Active = eActive.active };
            Assert.True(db.Ships.Insert(ref ship, true) > 0);
            // Refuelled twice at 1010 hours without running the engine in between.
            foreach (var r in new[] { Tuple.Create(40m, true, 1000m, 0), Tuple.Create(60m, true, 1010m, 1), Tuple.Create(5m, true, 1010m, 2) })
            {
                DC_Refueling f = new DC_Refueling() { ShipID = ship.ID, TimeOfRefuel = new DateTime(2024, 5, 1, 10, 0, 0, DateTimeKind.Utc).AddDays(r.Item4),
                                                      Quantity = r.Item1, FullUp = r.Item2, HoursOfMotoring = r.Item3 };
                Assert.True(db.Refueling.Insert(ref f) > 0);
            }
            string units = converter.GetText((eLabelID)10501), unith = converter.GetText((eLabelID)10500);
            db.CloseConnection();

            string pdf = RunReport("FuelReport.exe", "-VonDZ 20240501000000 -Sender 0 -ShipID " + ship.ID + " -db \"" + file + "\"", temp, "CrewReport_*.pdf");
            string text = Encoding.GetEncoding("ISO-8859-1").GetString(File.ReadAllBytes(pdf));
            Assert.Contains(string.Format("{0:0.0} {1}/{2}", 6m, units, unith), text);
            Assert.Equal(1, CountOf(text, string.Format(" {0}/{1}", units, unith)));
            Directory.Delete(temp, true);
        }

        private static int CountOf(string text, string part)
        {
            int n = 0;
            for (int i = text.IndexOf(part); i >= 0; i = text.IndexOf(part, i + 1)) n++;
            return n;
        }
    }
}
