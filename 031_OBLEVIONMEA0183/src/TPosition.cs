/*
 * Holds an optional latitude and longitude, in the minutes-of-arc form the coordinate parsers
 * produce, and measures the great-circle distance between two positions. A default struct has both
 * values null, so isAvailable is false and the getters return NaN.
 */
using System;
using System.Drawing;


namespace OBLEVIO.NMEA0183
{
	public struct TPosition
	{
		private double? lat;
		private double? lon;

		public bool isAvailable()
		{
			return lat.HasValue && lon.HasValue;
		}

		public TPosition(double latitude, double longitude)
		{
			lat = latitude;
			lon = longitude;
		}

		/// <summary>
		/// Takes X as latitude and Y as longitude, the same order getDistanceTo uses to build its
		/// points.
		/// </summary>
		public TPosition(PointF? latlon)
		{
			if (latlon.HasValue)
			{
				lat = latlon.Value.X;
				lon = latlon.Value.Y;
			}
			else
			{
				lat = null;
				lon = null;
			}
		}

		public float getLatitude()
		{
			if (lat.HasValue)
			{
				return (float)lat.Value;
			}
			else
			{
				return float.NaN;
			}
		}

		public float getLongitude()
		{
			if (lon.HasValue)
			{
				return (float)lon.Value;
			}
			else
			{
				return float.NaN;
			}
		}

		public double? getDistanceTo(TPosition? pos)
		{
			if (!pos.HasValue)
			{
				return null;
			}
			TPosition p1 = this;
			TPosition p2 = pos.Value;

			if (!p1.isAvailable())
			{
				return null;
			}
			if (!p2.isAvailable())
			{
				return null;
			}
			PointF pt1 = new PointF(p1.getLatitude(), p1.getLongitude());
			PointF pt2 = new PointF(p2.getLatitude(), p2.getLongitude());
			return getDistance(pt1, pt2);
		}

		public static double? getDistance(PointF? p1, PointF? p2)
		{
			if (!p1.HasValue)
			{
				return null;
			}
			if (!p2.HasValue)
			{
				return null;
			}
			return getDistance(p1.Value, p2.Value);
		}
		/// <summary>
		/// Divides minutes by 60 to get degrees and returns the central angle in minutes of arc,
		/// one nautical mile each; two points 60 minutes of latitude apart on one meridian give 60.
		/// The clamp keeps rounding from pushing the cosine outside [-1, 1], where Acos returns
		/// NaN.
		/// </summary>
		public static double? getDistance(PointF p1, PointF p2)
		{
			double h1 = Math.Sin(Bogenmass(p1.X / (float)60));
			double h2 = Math.Sin(Bogenmass(p2.X / (float)60));
			double h3 = Math.Cos(Bogenmass(p1.X / (float)60));
			double h4 = Math.Cos(Bogenmass(p2.X / (float)60));
			double h5 = Math.Cos(Bogenmass(p1.Y / (float)60 - p2.Y / (float)60));
			double fInt = Math.Min(1, h1 * h2 + h3 * h4 * h5);
			fInt = Math.Max(-1, fInt);
			return Grad(Math.Acos(fInt)) * (float)60;
		}

		private static double Grad(double RAD)
		{
			return RAD / Math.PI * 180;
		}

		private static double Bogenmass(double DEG)
		{
			return Math.PI / 180 * DEG;
		}
	}
}
