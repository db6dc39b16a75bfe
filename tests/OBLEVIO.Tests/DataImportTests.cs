using System;
using System.IO;
using System.Text;
using OBLEVIO.DBConnector;
using TripConDataImport;
using TripConExportSerialisation;
using Xunit;

namespace OBLEVIO.Tests
{
    [Collection("TripCon database")]
    public class DataImportTests
    {
        private static TripConTableColumn column(string name, string type, string value)
        {
            return new TripConTableColumn(name) { ColumnType = type, ColumnValue = value };
        }

        [Fact]
        public void ExportFolderIsImportedIntoNewDatabase()
        {
            string folder = Path.Combine(Path.GetTempPath(), "tcimport-" + Path.GetRandomFileName());
            Directory.CreateDirectory(folder);
            TripConTable ships = new TripConTable("S003_Ships") { Rowcount = 1 };
            TripConTableRow row = new TripConTableRow();
            row.addColumn(new TripConTableColumn("ID") { ColumnType = "INTEGER", ColumnAutoincrement = true, ColumnValue = "7" });
            row.addColumn(column("ShipName", "TEXT", Convert.ToBase64String(Encoding.UTF8.GetBytes("Möwe"))));
            row.addColumn(column("TypeOfDrive", "INTEGER", "2"));
            row.addColumn(column("Picture", "BLOB", "picture7.b64"));
            ships.addRow(row);
            File.WriteAllText(Path.Combine(folder, "picture7.b64"), Convert.ToBase64String(new byte[] { 9, 8, 7 }));
            TripConDataExport export = new TripConDataExport();
            export.addTable(ships);
            TripConDataSerializer.SerializeTripConDatabase(export, out byte[] xml, out byte[] gz);
            File.WriteAllBytes(Path.Combine(folder, "TripConData.xml.gz"), gz);

            Importer importer = new Importer();
            Assert.True(importer.import(folder));

            DatabaseConnectorBase db = new DatabaseConnectorBase(importer.getDatabaseFilename());
            try
            {
                string name = null;
                def.eDriveType drive = def.eDriveType.Segel;
                db.Ships.getShipinfo(7, ref name, ref drive);
                Assert.Equal("Möwe", name);
                Assert.Equal(def.eDriveType.Motor, drive);
                Assert.Equal(new byte[] { 9, 8, 7 }, db.Ships.getShipImage(7).ToArray());
            }
            finally
            {
                db.CloseConnection();
                File.Delete(importer.getDatabaseFilename());
                Directory.Delete(folder, true);
            }
        }

        private static TripConTable table(string name, params TripConTableColumn[][] rows)
        {
            TripConTable t = new TripConTable(name) { Rowcount = rows.Length };
            foreach (TripConTableColumn[] columns in rows)
            {
                TripConTableRow row = new TripConTableRow();
                foreach (TripConTableColumn c in columns)
                {
                    row.addColumn(c);
                }
                t.addRow(row);
            }
            return t;
        }

        private static bool import(Importer importer, params TripConTable[] tables)
        {
            string folder = Path.Combine(Path.GetTempPath(), "tcimport-" + Path.GetRandomFileName());
            Directory.CreateDirectory(folder);
            try
            {
                TripConDataExport export = new TripConDataExport();
                foreach (TripConTable t in tables)
                {
                    export.addTable(t);
                }
                TripConDataSerializer.SerializeTripConDatabase(export, out byte[] xml, out byte[] gz);
                File.WriteAllBytes(Path.Combine(folder, "TripConData.xml.gz"), gz);
                return importer.import(folder);
            }
            finally
            {
                Directory.Delete(folder, true);
            }
        }

        [Fact]
        public void ColumnNamesAreNoParameterNamesAndEveryTableCounts()
        {
            // A column name with a space is filled like any other.
            Importer importer = new Importer();
            Assert.True(import(importer, table("Notes", new[] { column("ID", "INTEGER", "1"), column("Home Port", "TEXT", Convert.ToBase64String(Encoding.UTF8.GetBytes("Kiel"))) })));
            DBAccess.SQLite.DatabaseQuery q = new DBAccess.SQLite.DatabaseQuery("Data Source=" + importer.getDatabaseFilename() + ";Version=3");
            try
            {
                DBAccess.SQLite.OBLEVIODatabaseReader r = q.getReader("SELECT [Home Port] FROM Notes");
                Assert.True(r.getNext());
                Assert.Equal("Kiel", r.Field("Home Port").AsString);
            }
            finally
            {
                q.CloseConnection();
                File.Delete(importer.getDatabaseFilename());
            }

            // Two wind rows of one log entry break the unique index of VTrueWind; the table after it is filled.
            importer = new Importer();
            Assert.False(import(importer,
                table("VTrueWind", new[] { column("ID", "INTEGER", "1"), column("LogID", "INTEGER", "5") }, new[] { column("ID", "INTEGER", "2"), column("LogID", "INTEGER", "5") }),
                table("S012_Camera", new[] { column("ID", "INTEGER", "1"), column("Name", "TEXT", Convert.ToBase64String(Encoding.UTF8.GetBytes("Bug"))) })));
            File.Delete(importer.getDatabaseFilename());
        }
    }
}
