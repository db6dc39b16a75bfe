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
    }
}
