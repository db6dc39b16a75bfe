/*
 * Parses a position report with latitude in fields 1–2, longitude in 3–4, then speed, truncated
 * integer course and accuracy in fields 5 to 7. Position stays null unless both coordinates parse,
 * which is what isValid checks. The static lock serialises parse across all instances.
 */
using System;

namespace OBLEVIO.NMEA0183
{
	public class TTCLOC : AbstractNMEAData
	{
		private static object lockObject = new object();
		public TPosition? Position;
		public double? SoG;
		public int? CoG;
		public double? Accuracy;


		public TTCLOC(string data) : base(data)
		{
		}

		public bool isValid()
		{
			if (Position.HasValue)
			{
				return Position.Value.isAvailable();
			}
			else
			{
				return false;
			}
		}

		protected override void parse()
		{
			lock (lockObject)
			{
				string[] param = cutCRC().Split(new char[] { ',' });
				string value = getParam(param, 1);
				double? lat = parseLatitude(value, getParam(param, 2));
				value = getParam(param, 3);
				double? lon = parseLongitude(value, getParam(param, 4));
				if (lat.HasValue && lon.HasValue)
				{
					Position = new TPosition(lat.Value, lon.Value);
				}
				SoG = getParamAsDouble(param, 5);
				CoG = getParamAsInt(param, 6);
				Accuracy = getParamAsDouble(param, 7);
			}
		}
	}
}
