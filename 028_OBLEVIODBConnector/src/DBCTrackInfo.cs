/*
 * Reads and writes the GPS track points of a trip. Insert stores one point in B111_TrackInfo.
 * GetListeTrackInfo reads stored points back in creation order. GetListeLogTrackInfo builds the
 * same kind of points from log entries by joining position, speed-over-ground and
 * course-over-ground views. Both readers pass each row to GetTrackInfoPart, which fills the shared
 * fields, and GetTrackInfo also adds the row ID for table rows. Errors are printed to the console
 * and become -1 or a partly filled list instead of being thrown.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Text;
using static OBLEVIO.DBConnector.def;
using OBLEVIO.Tools;
using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
	public class DBCTrackInfo : DatabaseConnectorBase
	{
		public DBCTrackInfo(string fn_Database) : base(fn_Database) { }

		/// <summary>
		/// Passes no database file name to the base and stores the given query object in _query.
		/// </summary>
		public DBCTrackInfo(DBAccess.SQLite.DatabaseQuery query) : base(null) { _query = query; }

		/// <summary>
		/// Builds an INSERT ... SELECT with the values written into the SQL text and runs it
		/// through the query's transaction. The value returned by ExecuteUsingTransaction is stored
		/// as obj.ID and returned. It commits only when commit is true. On any exception it prints
		/// the statement and returns -1.
		/// </summary>
		public int Insert(ref DV_TrackInfo obj, bool commit)
		{
			DBAccess.SQLite.DatabaseQuery Qry = Query;
			StringBuilder sl = new StringBuilder();
			try
			{
				// SQL-Statement zusammenbauen
				string speed, cog;
				// A missing speed becomes the SQL literal NULL. A present speed is formatted with
				// the invariant culture, so 5.5 is written as 5.5 and not 5,5, which SQL would
				// read as two values.
				if (!obj.Speed.HasValue)
				{
					speed = "NULL";
				}
				else
					speed = obj.Speed.Value.ToString(CultureInfo.InvariantCulture);

				if (!obj.CoG.HasValue)
				{
					cog = "NULL";
				}
				else
					cog = obj.CoG.Value.ToString();

				sl.AppendLine("INSERT INTO B111_TrackInfo");
				sl.AppendLine("(Trip, Latitude, Longitude, Speed, CoG, CreateDZ)");
				// CreateDZ is the only quoted value. It is written as a UTC time string with exact
				// accuracy.
				sl.AppendLine(string.Format("SELECT {0}, {1}, {2}, {3}, {4}, '{5}'", obj.TripID, obj.Latitude.DblToStr(), obj.Longitude.DblToStr(), speed, cog, getUTCTimeString(obj.CreateDZ, DatabaseConnectorBase.eTimeAccuracy.exact)));
				// Ausführung


				obj.ID = Qry.ExecuteUsingTransaction(sl.ToString());
				if (commit)
					Qry.Commit();
				return obj.ID;
			}
			catch (Exception ex)
			{
				Console.WriteLine("Insert");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sl.ToString());
			}
			return -1;
		}

		/// <summary>
		/// Returns an empty list for tripId &lt;= 0 without any query. Only active log entries of
		/// the trip are read. Because all three joins are inner joins, an entry appears only if it
		/// has a position, a speed and a course row. The elapsed time is printed whether or not an
		/// error occurred.
		/// </summary>
		public List<DV_TrackInfo> GetListeLogTrackInfo(int tripId)
		{
			List<DV_TrackInfo> liste = new List<DV_TrackInfo>();

			if (tripId > 0)
			{
				Stopwatch sw = new Stopwatch();
				sw.Start();

				DBAccess.SQLite.DatabaseQuery Qry = Query;
				StringBuilder sl = new StringBuilder();
				try
				{
					sl.AppendLine("SELECT pos.Latitude, pos.Longitude, ");
					// The aliases Speed, CoG and CreateDZ match the column names that
					// GetTrackInfoPart reads.
					sl.AppendLine("sog.Value Speed, cog.Value CoG, l.TripDZ CreateDZ FROM B100_Log l");
					sl.AppendLine("JOIN VPosition pos ON (l.ID=pos.LogID)");
					sl.AppendLine("JOIN VSpeedOverGround sog ON (l.ID = sog.LogID)");
					sl.AppendLine("JOIN VCourseOverGround cog ON (l.ID = cog.LogID)");

					sl.AppendLine(string.Format("WHERE l.Trip={0} AND l.Active={1}", tripId, 1));
					sl.AppendLine("ORDER BY l.TripDZ");
					OBLEVIODatabaseReader Q = Qry.getReader(sl.ToString());
					while (Q.getNext())
					{
						liste.Add(GetTrackInfoPart(Q, tripId));
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("GetListeLogTrackInfo");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sl.ToString());
				}
				finally
				{
					sw.Stop();
					Console.WriteLine(string.Format("GetListeLogTrackInfo:  {0} ms", sw.ElapsedMilliseconds));
				}
			}

			return liste;
		}

		/// <summary>
		/// Reads the stored points of one trip, ordered by CreateDZ. tripId &lt;= 0 gives an empty
		/// list. After an error, the points read so far are returned.
		/// </summary>
		public List<DV_TrackInfo> GetListeTrackInfo(int tripId)
		{
			List<DV_TrackInfo> liste = new List<DV_TrackInfo>();

			if (tripId > 0)
			{
				Stopwatch sw = new Stopwatch();
				sw.Start();

				DBAccess.SQLite.DatabaseQuery Qry = Query;
				StringBuilder sl = new StringBuilder();
				try
				{
					sl.AppendLine("SELECT * FROM B111_TrackInfo");
					sl.AppendLine(string.Format("WHERE Trip={0}", tripId));
					sl.AppendLine("ORDER BY CreateDZ");
					OBLEVIODatabaseReader Q = Qry.getReader(sl.ToString());
					while (Q.getNext())
					{
						liste.Add(GetTrackInfo(Q, tripId));
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("GetListeTrackInfo");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sl.ToString());
				}
				finally
				{
					sw.Stop();
					Console.WriteLine(string.Format("GetListeTrackInfo:  {0} ms", sw.ElapsedMilliseconds));
				}
			}

			return liste;
		}

		/// <summary>
		/// Adds the row ID, which only B111_TrackInfo rows have. The log query selects no ID
		/// column, so it uses GetTrackInfoPart alone.
		/// </summary>
		private DV_TrackInfo GetTrackInfo(OBLEVIODatabaseReader q, int tripid)
		{
			DV_TrackInfo trackInfo = GetTrackInfoPart(q, tripid);
			trackInfo.ID = q.Field("ID").AsInteger;

			return trackInfo;
		}

		/// <summary>
		/// TripID is taken from the argument and not from the row, because the log query returns no
		/// Trip column.
		/// </summary>
		private DV_TrackInfo GetTrackInfoPart(OBLEVIODatabaseReader q, int tripid)
		{
			DV_TrackInfo trackInfo = new DV_TrackInfo();
			trackInfo.TripID = tripid;
			trackInfo.Latitude = q.Field("Latitude").AsDouble;
			trackInfo.Longitude = q.Field("Longitude").AsDouble;
			trackInfo.Speed = q.Field("Speed").AsDouble;
			trackInfo.CoG = q.Field("CoG").AsInteger;
			trackInfo.CreateDZ = q.Field("CreateDZ").AsDateTime;

			return trackInfo;
		}

	}
}
