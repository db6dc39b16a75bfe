using System.IO.Ports;
using System.Device.Location;

namespace OBLEVIO.NMEA0183
{
	/// <summary>
	/// Struktur für Windangaben, alle Windangaben auf Knoten und Grad
	/// </summary>
	public struct TWind
	{
		/// <summary>
		/// Knots.
		/// </summary>
		public double speed;
		/// <summary>
		/// Degrees.
		/// </summary>
		public int direction;

		public TWind(double speed, int direction)
		{
			this.speed = speed;
			this.direction = direction;
		}
	}
} //end of root namespace OBLEVIO.NMEA0183
