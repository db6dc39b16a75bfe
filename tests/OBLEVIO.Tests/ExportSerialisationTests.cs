using System.IO;
using TripConExportSerialisation;
using Xunit;

namespace OBLEVIO.Tests
{
    public class ExportSerialisationTests
    {
        [Fact]
        public void ExportIsSerialisedCompressedAndReadBack()
        {
            TripConDataExport export = new TripConDataExport();
            TripConTable table = new TripConTable("B105_Trips");
            TripConTableRow row = new TripConTableRow();
            row.addColumn(new TripConTableColumn("FromLocation") { ColumnType = "TEXT", ColumnValue = "SGFtYnVyZw==" });
            table.addRow(row);
            export.addTable(table);

            TripConDataSerializer.SerializeTripConDatabase(export, out byte[] xml, out byte[] gz);
            string file = Path.GetTempFileName();
            File.WriteAllBytes(file, gz);

            TripConDataExport back = TripConDataSerializer.Decompress2(file);
            Assert.Equal("B105_Trips", back.Tables[0].TableName);
            Assert.Equal("SGFtYnVyZw==", back.Tables[0].Rows[0].Columns[0].ColumnValue);
            Assert.Contains("FromLocation", TripConDataSerializer.Decompress(file));
            File.Delete(file);
        }
    }
}
