/*
 * Base for the sensor collectors, whose time-stamped readings the protected readers here filter.
 * Any entry at least NMEA_Timeout seconds old (30 by default) is dropped. The static
 * LastValidTrackInfo is shared by every subclass and instance and is cleared or seeded by the
 * static methods.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
	public abstract class TrackInfoBase
	{
		const double ValidDistancePerSecond = 0.025;
		protected static DC_TrackInfo LastValidTrackInfo;

		protected int NMEA_Timeout = 30;

		public TrackInfoBase()
		{
		}

		public TrackInfoBase(int Timeout)
		{
			NMEA_Timeout = Timeout;
		}

		public static void ResetLastValidTrackInfo()
		{
			LastValidTrackInfo = null;
		}

		public static void InitializeLastValidTrackInfo(TPosition Position, DateTime utc)
		{
			ResetLastValidTrackInfo();
			if (Position.isAvailable())
			{
				LastValidTrackInfo = new DC_TrackInfo
				{
					CreateDZ = utc,
					Latitude = Position.getLatitude(),
					Longitude = Position.getLongitude()
				};
			}
		}

		/// <summary>
		/// The parameter hides the static field of the same name. Without a reference, the new fix
		/// is accepted. Otherwise the elapsed time is rounded up to whole seconds and must be
		/// positive, and the distance must stay below 0.025 per second. After 10 s the limit is
		/// 0.25, which is 90 knots if the distance is in nautical miles.
		/// </summary>
		public bool CheckValidPosition(DC_TrackInfo LastValidTrackInfo, DC_TrackInfo AktTrackInfo)
		{
			bool res = false;
			if (LastValidTrackInfo != null)
			{
				int Zeitdifferenz = (int)Math.Ceiling(AktTrackInfo.CreateDZ.Subtract(LastValidTrackInfo.CreateDZ).TotalSeconds);
				if (Zeitdifferenz > 0)
				{
					TPosition pos1 = new TPosition(LastValidTrackInfo.Latitude, LastValidTrackInfo.Longitude);
					TPosition pos2 = new TPosition(AktTrackInfo.Latitude, AktTrackInfo.Longitude);
					double? Distance = CalculateLog(pos1, pos2);
					if (Distance != null)
					{
						if ((double)Distance < ValidDistancePerSecond * Zeitdifferenz)
						{
							res = true;
						}
					}
				}
			}
			else
			{
				res = true;
			}
			return res;
		}

		internal double? CalculateLog(TPosition Position1, TPosition Position2)
		{
			if (!Position1.isAvailable() || !Position2.isAvailable())
			{
				return null;
			}
			double h1 = Math.Sin(Bogenmass(Position1.getLatitude() / 60f));
			double h2 = Math.Sin(Bogenmass(Position2.getLatitude() / 60f));
			double h3 = Math.Cos(Bogenmass(Position1.getLatitude() / 60f));
			double h4 = Math.Cos(Bogenmass(Position2.getLatitude() / 60f));
			double h5 = Math.Cos(Bogenmass(Position1.getLongitude() / 60f - Position2.getLongitude() / 60f));
			double fInt = Math.Min(1, h1 * h2 + h3 * h4 * h5);
			fInt = Math.Max(-1, fInt);
			return Grad(Math.Acos(fInt)) * 60;
		}

		internal double Grad(double RAD)
		{
			return RAD / Math.PI * 180;
		}

		internal double Bogenmass(double DEG)
		{
			return Math.PI / 180 * DEG;
		}

		/// <summary>
		/// Looks only at the last entry added; if that entry is stale the result is null, whatever
		/// older entries hold.
		/// </summary>
		protected T? getNewestValue<T>(List<TTimeValue<T>> lst) where T : struct
		{
			int Cnt = Math.Min(lst.Count, lst.Capacity);
			if (Cnt > 0)
			{
				TTimeValue<T> item = lst[Cnt - 1];
				if ((DateTime.UtcNow - item.Received).TotalSeconds < NMEA_Timeout)
				{
					return item.Value;
				}
			}
			return null;
		}

		/// <summary>
		/// Takes the last Count entries in insertion order, with Count clamped to the list size;
		/// for 5 entries and Count 3 it checks indexes 2 to 4. Stale entries are skipped, so fewer
		/// than Count may come back.
		/// </summary>
		protected List<TTimeValue<T>> getValues<T>(List<TTimeValue<T>> lst, int Count)
		{
			List<TTimeValue<T>> items = new List<TTimeValue<T>>();
			if (lst.Count > 0)
			{
				if (Count > lst.Count)
				{
					Count = lst.Count;
				}
				int start = lst.Count - Count;
				for (int i = start; i <= lst.Count - 1; i++)
				{
					TTimeValue<T> item = lst[i];
					if ((DateTime.UtcNow - item.Received).TotalSeconds < NMEA_Timeout)
					{
						items.Add(item);
					}
				}
			}
			return items;
		}

		public abstract void clearData();
	}
}
