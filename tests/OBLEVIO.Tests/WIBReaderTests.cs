using System;
using System.IO;
using WIBReaderDll;
using Xunit;

/// <summary>
/// The barometer box read through its driver; the driver's stand-in serves the box's memory from
/// the file named by WIBDLL_DATA.
/// </summary>
public class WIBReaderTests
{
	[Fact]
	public void TheBoxIsReadThroughItsDriver()
	{
		string data = Path.Combine(Path.GetTempPath(), "wib-" + Guid.NewGuid() + ".txt");
		File.WriteAllText(data, "device 6\npressure 1005.5\ntemperature 15\nbaro 1004.5 24 6 1 12 15 0\nbaro 1003.0 24 6 1 12 30 0\nmsg 0 DWD01 Westwind 5 bis 6\nmsg 0 DWD02 Schauerboeen\nmsg 2 NTX01 Gale warning\n");
		try
		{
			Environment.SetEnvironmentVariable("WIBDLL_DATA", data);
			Assert.Equal(WIB.eDevice.WIB, WIB.OpenWibDevice());
			WIB.ReadAllDataFromDevice();
			Assert.Equal(1005.5f, WIB.WIBGetCurrentPressure(false, 0));
			Assert.Equal(15f, WIB.WIBGetCurrentTemperature());
			Assert.Equal(2, WIB.WibGetCountOfMessages(WIB.eTypeOfMessage.Luftdruck));
			WIB.TBaroDataElement baro = WIB.WIBGetBaroDataElement(1);
			Assert.Equal(1003.0f, baro.Pressure);
			Assert.Equal(new DateTime(2024, 6, 1, 12, 30, 0), baro.dt);
			Assert.Equal(2, WIB.WibGetCountOfMessages(WIB.eTypeOfMessage.Wetter));
			var head = new WIB.TMsgHead();
			WIB.WibGetMessageHead(WIB.eTypeOfMessage.Wetter, 1, ref head);
			Assert.Equal("DWD02", head.ID);
			Assert.Equal("Schauerboeen", WIB.WIBGetMessage(WIB.eTypeOfMessage.Wetter, 1));
			Assert.Equal("Gale warning", WIB.WIBGetMessage(WIB.eTypeOfMessage.Sonstiges, 0));
			WIB.CloseWIBDevice();

			// Reduction to sea level with the box's temperature: 1000 hPa at 100 m and 15 °C.
			Assert.Equal(1011.85, WIB.getCorrectedPressure(WIB.eDevice.WIB, 1000, 100), 2);
			Assert.Equal(1011.85, WIB.WIBGetCurrentPressure(true, 100) / 1005.5 * 1000, 2);
			Assert.Equal(1000f, WIB.getCorrectedPressure(WIB.eDevice.WIBPlus1, 1000, 100));
			Assert.Equal(1000f, WIB.getCorrectedPressure(WIB.eDevice.WIB, 1000, 0));
		}
		finally
		{
			Environment.SetEnvironmentVariable("WIBDLL_DATA", null);
			File.Delete(data);
		}
		Assert.Equal(WIB.eDevice.no_target, WIB.OpenWibDevice());
		Assert.True(float.IsNaN(WIB.WIBGetCurrentPressure(false, 0)));
	}
}
