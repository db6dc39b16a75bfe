/*
 * Base for NMEA 0183 sentence records. The constructor trims the raw line and immediately calls
 * the subclass's parse(). The parsers then strip the start character and checksum with cutCRC,
 * split on commas and read fields by index through the getParam helpers. Field 0 of that split is
 * the sentence identifier, so data fields start at index 1. Static checksum helpers build the XOR
 * checksum, and shared constants let subclasses convert to knots, hectopascal and metres.
 */
using System;
using System.Globalization;


namespace OBLEVIO.NMEA0183
{
	public abstract class AbstractNMEAData
	{
		protected const double NmToKm = 1.852;
		protected const double KmToNm = 0.5399568034557235;
		protected const double KmhToKn = 0.5399568034557235;
		protected const double MphToKn = 0.8689762419006479;
		protected const double MsToKn = 1.943844;

		protected const double TorrTohPa = 1.333223684211;
		protected const double PascalTohPa = 0.01;
		protected const double BarTohPa = 1000;

		protected const double FtToM = 0.3048;
		protected const double FadenToM = 1.8288;

		const char CRCD = '*';
		protected string rawdata = string.Empty;
		protected char[] FD = new char[] { '$', '!' };

		public AbstractNMEAData()
		{ }

		/// <summary>
		/// parse() runs here, before any derived constructor body, so subclasses do all their work
		/// in parse. Null or empty input leaves rawdata empty, and parse still runs on it.
		/// </summary>
		public AbstractNMEAData(string data)
		{
			if (!string.IsNullOrEmpty(data))
			{
				rawdata = data.Trim();
			}
			parse();
		}

		public string getRawdata()
		{
			return rawdata;
		}

		/// <summary>
		/// Returns the text between the first '$' or '!' and the first '*'; for "!AVSTR0,,,*74"
		/// startIdx is 1 and the result is "AVSTR0,,,". Without a '*' the rest of the line is
		/// taken, without a start character the cut begins at index 0, and an empty line gives an
		/// empty string.
		/// </summary>
		protected string cutCRC()
		{
			int startIdx = 0;
			int length = 0;
			//!AVSTR0,,,,,,,,,,,11,,*74
			startIdx = rawdata.IndexOfAny(FD) + 1;
			length = rawdata.IndexOf(CRCD) - startIdx;
			if (length < 0)
			{
				length = rawdata.Length - startIdx;
			}

			if (startIdx >= 0 && length > 0)
			{
				return (rawdata.Substring(startIdx, length));
			}
			else
			{
				return string.Empty;
			}
		}

		protected static string addCRC(string data)
		{
			return string.Format("{0}{1}{2}", data, CRCD, calculateCRC(data));
		}

		/// <summary>
		/// XORs every character except '$' and '!' up to the first '*', and returns two uppercase
		/// hex digits; for "AB", 0x41 ^ 0x42 gives "03".
		/// </summary>
		protected static string calculateCRC(string data)
		{
			int result = 0;

			foreach (char c in data)
			{
				switch (c)
				{
					case '!':
						break;
					case '$':
						break;
					case CRCD:
						return result.ToString("X2");
					default:
						result ^= c;
						break;
				}
			}
			return result.ToString("X2");
		}

		/// <summary>
		/// A null array or an out-of-range index yields an empty string, so missing trailing fields
		/// read as absent rather than throwing.
		/// </summary>
		protected string getParam(string[] arr, int index)
		{
			string result = string.Empty;
			if (arr != null)
			{
				if (index >= arr.GetLowerBound(0) && index <= arr.GetUpperBound(0))
				{
					result = arr[index].Trim();
				}
			}
			return result;
		}

		protected double? getParamAsDouble(string[] arr, int index)
		{
			double? result;
			result = null;
			string value = getParam(arr, index);
			if (!string.IsNullOrEmpty(value))
			{
				// A trailing point such as "12." is completed to "12.0", and invariant culture
				// makes '.' the decimal separator.
				if (value.EndsWith("."))
				{
					value = value + "0";
				}
				if (double.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, out double dbl))
				{
					result = dbl;
				}
			}

			return result;
		}

		protected int? getParamAsInt(string[] arr, int index)
		{
			int? result;
			result = null;
			string value = getParam(arr, index);
			if (!string.IsNullOrEmpty(value))
			{
				// Parsed as a double and truncated toward zero, so "12.7" gives 12 and "-3.9"
				// gives -3.
				if (double.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, out double dbl))
				{
					result = (int)dbl;
				}
			}
			return result;
		}

		protected uint? getParamAsUInt(string[] arr, int index)
		{
			uint? result;
			result = null;
			string value = getParam(arr, index);
			if (!string.IsNullOrEmpty(value))
			{
				if (uint.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, out uint uint32))
				{
					result = uint32;
				}
			}
			return result;
		}

		/// <summary>
		/// Expects ddmm.mmm and returns signed minutes of arc. The string is left-padded so the
		/// point sits at index 4, so "4807.038" gives 48*60+7.038 = 2887.038. Unit "S" negates it,
		/// and any unit other than N or S returns null.
		/// </summary>
		protected double? parseLatitude(string value, string unit)
		{
			string rest = new string('0', 4 - value.IndexOf('.')) + value;
			if (int.TryParse(rest.Substring(0, 2), out int dgr))
			{
				rest = rest.Remove(0, 2);
				if (double.TryParse(rest, NumberStyles.Number, CultureInfo.InvariantCulture, out double min))
				{
					if (unit.ToUpper().Equals("N"))
					{
						return dgr * 60 + min;
					}
					else if (unit.ToUpper().Equals("S"))
					{
						return -(dgr * 60 + min);
					}
				}
			}
			return null;
		}

		protected double? parseLongitude(string value, string unit)
		{
			// Same scheme with three degree digits: "01131.000" with "W" gives -(11*60+31) = -691.
			string rest = new string('0', 5 - value.IndexOf('.')) + value;
			if (int.TryParse(rest.Substring(0, 3), out int dgr))
			{
				rest = rest.Remove(0, 3);
				if (double.TryParse(rest, NumberStyles.Number, CultureInfo.InvariantCulture, out double min))
				{
					if (unit.ToUpper().Equals("E"))
					{
						return dgr * 60 + min;
					}
					else if (unit.ToUpper().Equals("W"))
					{
						return -(dgr * 60 + min);
					}
				}
			}
			return null;
		}

		/// <summary>
		/// Reads hhmmss from the first six characters, so "123519.00" gives 12:35:19. A shorter
		/// string throws inside the try and returns false, possibly with hh or mm already set.
		/// </summary>
		protected bool parseTimeString(string sTime, out int hh, out int mm, out int ss)
		{
			hh = mm = ss = 0;
			if (string.IsNullOrEmpty(sTime))
			{
				return false;
			}
			try
			{
				int val;
				if (int.TryParse(sTime.Substring(0, 2), out val))
				{
					hh = val;
					if (int.TryParse(sTime.Substring(2, 2), out val))
					{
						mm = val;
						if (int.TryParse(sTime.Substring(4, 2), out val))
						{
							ss = val;
							return true;
						}
					}
				}
			}
			catch
			{ }
			return false;
		}

		/// <summary>
		/// Reads ddmmyy and always places the year in the 2000s, so "230394" gives day 23, month 3,
		/// year 2094.
		/// </summary>
		protected bool parseDateString(string sDate, out int year, out int month, out int day)
		{
			year = month = day = 0;
			if (string.IsNullOrEmpty(sDate))
			{
				return false;
			}
			try
			{
				int val;
				if (int.TryParse(sDate.Substring(0, 2), out val))
				{
					day = val;
					if (int.TryParse(sDate.Substring(2, 2), out val))
					{
						month = val;
						if (int.TryParse(sDate.Substring(4, 2), out val))
						{
							year = val + 2000;
							return true;
						}
					}
				}
			}
			catch
			{ }
			return false;
		}

		protected abstract void parse();
	}
}
