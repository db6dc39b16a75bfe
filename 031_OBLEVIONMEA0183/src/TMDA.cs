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
		/// Fields 3, 5 and 7 hold pressure, water and air temperature; any parse failure leaves the
		/// fields already set and the rest null.
		/// </summary>
		protected override void parse()
		{
			string[] param = cutCRC().Split(new char[] { ',' });
			try
			{
				Luftdruck = getParamAsDouble(param, 3);
				Wassertemperatur = getParamAsDouble(param, 5);
				Lufttemperatur = getParamAsDouble(param, 7);
				if (Luftdruck.HasValue)
				{
					// The divided value is stored as-is; field 3 is read as 1013.0 and becomes
					// 1.013.
					Luftdruck = Luftdruck / 1000;
				}
			}
			catch
			{
			}
		}
	}
}
