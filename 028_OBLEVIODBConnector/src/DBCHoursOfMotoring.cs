/*
 * Keeps a history of engine hour readings per trip in B112_HoursOfMotoring and stops the engine
 * total in S011_Engine from going down. Insert writes the history row, then raises
 * S011_Engine.MotorHours to the reading if it is higher. Both statements run on the same query
 * before the optional commit. Delete removes all readings of a trip outright. The two
 * GetListeHoursOfMotoring overloads read by trip or by a date range of active trips, and
 * GetHoursOfMotoring reloads the engine for each row.
 */
using System;
using System.Collections.Generic;
using System.Text;

using static DBAccess.SQLite;
using OBLEVIO.Tools;

using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
	public class DBCHoursOfMotoring : DatabaseConnectorBase
	{
		#region Constructors

		public DBCHoursOfMotoring(string fn_Database) : base(fn_Database)
		{ }
		public DBCHoursOfMotoring(DatabaseQuery query)
			: base()
		{ _query = query; }

		#endregion

		#region Insert

		public int Insert(DC_HoursOfMotoring obj, bool commit)
		{
			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				sqlQuery.AppendLine("INSERT INTO B112_HoursOfMotoring");
				sqlQuery.AppendLine("(HoursOfMotoring, TripID, EngineID, CreateDZ)");
				// The timestamp comes from obj.CreateDZ, not DateTime.UtcNow as in the other
				// inserts.
				sqlQuery.AppendLine(String.Format(
					"SELECT {0}, {1}, {2}, '{3}'",
					obj.HoursOfMotoring.DecToStr(),
					obj.TripID,
					obj.Engine.ID,
					getUTCTimeString(obj.CreateDZ, eTimeAccuracy.exact)));
				// id holds what ExecuteUsingTransaction returns, not the identity value the other
				// inserts use.
				int id = query.ExecuteUsingTransaction(sqlQuery.ToString());

				// The builder is cleared and reused, so if the second statement fails only that
				// statement is printed.
				sqlQuery.Clear();
				// SQLite's two-argument MAX keeps the larger value. With MotorHours 120.5 and a
				// reading of 118 the column stays 120.5, while a reading of 125 raises it to 125.
				sqlQuery.AppendLine(
					String.Format(
					"UPDATE S011_Engine SET MotorHours=MAX(MotorHours, {0}) WHERE ID={1}",
					obj.HoursOfMotoring.DecToStr(),
					obj.Engine.ID
				));
				query.ExecuteUsingTransaction(sqlQuery.ToString());

				if (commit)
				{
					query.Commit();
				}
				return id;
			}
			catch (Exception ex)
			{
				Console.WriteLine("Insert");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sqlQuery.ToString());
			}
			return -1;
		}

		#endregion

		#region Delete

		public int Delete(int tripId)
		{
			if (tripId > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					// Every reading of the trip is removed outright; no Commit is called here.
					sqlQuery.AppendLine("DELETE FROM B112_HoursOfMotoring");
					sqlQuery.AppendLine(String.Format("WHERE TripID = {0}", tripId));
					return query.ExecuteUsingTransaction(sqlQuery.ToString());
				}
				catch (Exception ex)
				{
					Console.WriteLine("Delete");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return -1;
		}

		#endregion

		#region Get

		public List<DC_HoursOfMotoring> GetListeHoursOfMotoring(int tripId)
		{
			List<DC_HoursOfMotoring> returnValue = new List<DC_HoursOfMotoring>();
			if (tripId > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					sqlQuery.AppendLine("SELECT * From B112_HoursOfMotoring");
					sqlQuery.AppendLine(String.Format("WHERE TripID={0}", tripId));
					// Sorting by engine and then time keeps each engine's readings together and in
					// order.
					sqlQuery.AppendLine("order by EngineID, CreateDZ");
					OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
					while (q.getNext())
					{
						returnValue.Add(GetHoursOfMotoring(q));
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("GetListeHoursOfMotoring");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return returnValue;
		}

		/// <summary>
		/// Abfrage der Aufzeichnungen vom/bis -> den Zeitstempel abrunden auf Anfang des Tages/aufrunden auf Ende vom Tag;  und das zugehörige Reisedatum betrachten, nicht den absoluten Zeitstempel
		/// die Rückgabeliste ist sortiert nach Engine, Reisebeginn und Erstellzeitpunkt
		/// </summary>
		/// <returns>List<DC_HoursOfMotoring></returns>
		public List<DC_HoursOfMotoring> GetListeHoursOfMotoring(DateTime fromdz, DateTime todz)
		{
			List<DC_HoursOfMotoring> returnValue = new List<DC_HoursOfMotoring>();

			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				sqlQuery.AppendLine("SELECT hom.* From B112_HoursOfMotoring hom");
				sqlQuery.AppendLine("JOIN B105_Trips t ON (t.ID = hom.TripID)");
				// Only readings of active trips lying wholly inside the range are returned, so the
				// trip's dates decide, not the reading's own CreateDZ.
				sqlQuery.AppendLine(String.Format(
					"WHERE t.FromDZ >= '{0}' AND t.ToDZ <= '{1}' AND t.Active={2}",
					getUTCTimeString(fromdz, eTimeAccuracy.floor),
					getUTCTimeString(todz, eTimeAccuracy.ceil),
					1
					));
				sqlQuery.AppendLine("ORDER BY hom.[EngineID], t.[FromDZ], hom.[CreateDZ]");

				OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
				while (q.getNext())
				{
					returnValue.Add(GetHoursOfMotoring(q));
				}
			}
			catch (Exception ex)
			{
				Console.WriteLine("GetListeHoursOfMotoring");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sqlQuery.ToString());
			}
			return returnValue;
		}

		/// <summary>
		/// Each row triggers an Engine.GetEngine lookup for its EngineID.
		/// </summary>
		private DC_HoursOfMotoring GetHoursOfMotoring(OBLEVIODatabaseReader q)
		{
			return new DC_HoursOfMotoring()
			{
				HoursOfMotoring = q.Field("HoursOfMotoring").AsDecimal,
				TripID = q.Field("TripID").AsInteger,
				Engine = Engine.GetEngine(q.Field("EngineID").AsInteger),
				CreateDZ = q.Field("CreateDZ").AsDateTime
			};
		}

		#endregion

	}
}
