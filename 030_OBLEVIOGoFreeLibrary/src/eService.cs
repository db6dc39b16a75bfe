namespace OBLEVIO.GoFreeLibrary
{
	/// <summary>
	/// The services a display announces; MFDService maps the announced names onto these.
	/// </summary>
	public enum eService
	{
		unknown = 0,
		http = 1,
		rtsp = 2,
		nmea_0183 = 3,
		navico_mfd_remote_protocol = 4,
		navico_navdata_websocket = 5,

		// The names TripCon uses for the same services.
		GoFreeService = nmea_0183,
		NMEA = nmea_0183,
		JSON = navico_navdata_websocket
	}
}
