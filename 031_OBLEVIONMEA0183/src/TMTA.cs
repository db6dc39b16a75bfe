/*
 * Reads the air temperature from field 1 without checking any unit; an empty or unparsable field
 * leaves it null.
 */
using System;


namespace OBLEVIO.NMEA0183
{
	public class TMTA : AbstractNMEAData
	{
		public double? Lufttemperatur;

		public TMTA(string data) : base(data)
		{
		}

		protected override void parse()
		{
			string[] param = cutCRC().Split(new char[] { ',' });
			Lufttemperatur = getParamAsDouble(param, 1);
		}
	}
}
