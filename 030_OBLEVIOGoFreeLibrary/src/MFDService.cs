using System;

namespace OBLEVIO.GoFreeLibrary
{
	/// <summary>
	/// One service of a display as announced in its JSON, e.g. {"Service":"nmea-0183","Version":1,"Port":10110}.
	/// </summary>
	public class MFDService
	{
		public string Service = string.Empty;
		public string Version = string.Empty;
		public uint Port;

		public MFDService(string service, string version, uint port)
		{
			Service = service;
			Version = version;
			Port = port;
		}

		public eService getService()
		{
			switch (Service)
			{
				case "http":
					return eService.http;
				case "rtsp":
					return eService.rtsp;
				case "nmea-0183":
					return eService.nmea_0183;
				case "navico-mfd-rp":
					return eService.navico_mfd_remote_protocol;
				case "navico-nav-ws":
					return eService.navico_navdata_websocket;
				default:
					return eService.unknown;
			}
		}

		public uint getPort()
		{
			return Port;
		}

		public override string ToString()
		{
			return $"{Service} {Version}: {Port}";
		}
	}
}
