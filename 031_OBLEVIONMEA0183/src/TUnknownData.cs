/*
 * Wraps an unrecognised sentence: only the trimmed raw text is kept, and nothing is parsed.
 */
namespace OBLEVIO.NMEA0183
{
	public class TUnknownData : AbstractNMEAData
	{
		public TUnknownData(string data) : base(data)
		{
		}

		protected override void parse()
		{
		}
	}
}
