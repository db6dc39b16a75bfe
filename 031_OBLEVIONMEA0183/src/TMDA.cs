using System;

namespace OBLEVIO.NMEA0183
{
	public class TMDA : AbstractNMEAData
	{
		public double? Luftdruck;
		public double? Wassertemperatur;
		public double? Lufttemperatur;


		public TMDA(string data) : base(data)
		{
		}

		/// <summary>
		/// Fields 3, 5 and 7 hold pressure in bar, air and water temperature; any parse failure
		/// leaves the fields already set and the rest null.
		/// </summary>
		protected override void parse()
		{
			string[] param = cutCRC().Split(new char[] { ',' });
			try
			{
				Luftdruck = getParamAsDouble(param, 3);
				Lufttemperatur = getParamAsDouble(param, 5);
				Wassertemperatur = getParamAsDouble(param, 7);
				if (Luftdruck.HasValue)
				{
					// Bar to hPa, like XDR and MMB: 1.013 becomes 1013.
					Luftdruck = Luftdruck * BarTohPa;
				}
			}
			catch
			{
			}
		}
	}
}
