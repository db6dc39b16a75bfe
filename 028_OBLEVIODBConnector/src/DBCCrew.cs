/*
 * Reads and writes crew rows in B001_Crew, each linking a person to a trip, and lists the persons
 * who sailed on trips. Every method builds its SQL text with String.Format and runs it through the
 * shared Query object. Insert commits only when its commit flag is set, and Delete calls no Commit
 * at all. Delete is a soft delete that sets Active to 0, so GetListeCrew by trip skips the row
 * while GetCrew and both GetCrewMember lookups still return it. Full members are built by the
 * private GetCrewMember(q), which loads person and jobs for each row. Errors are printed to the
 * console and become -1 or an empty result.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

using static DBAccess.SQLite;
using OBLEVIO.Tools;

using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
	public class DBCCrew : DatabaseConnectorBase
	{
		#region Constructors

		public DBCCrew(string fn_Database) : base(fn_Database)
		{ }
		/// <summary>
		/// Takes an existing DatabaseQuery and stores it in _query instead of passing a database
		/// file name to the base class.
		/// </summary>
		public DBCCrew(DatabaseQuery query)
			: base()
		{ _query = query; }

		#endregion

		/// <summary>
		/// Every crew row of the person, active or not (ID and trip only).
		/// </summary>
		public List<DV_Crew> GetCrew(int personId)
		{
			// Only ID and TripID are filled; Person, Job and Active keep their defaults. Active is
			// not filtered, so soft-deleted rows are included, and with no try/catch a query error
			// reaches the caller.
			List<DV_Crew> returnValue = new List<DV_Crew>();
			OBLEVIODatabaseReader q = this.Query.getReader(String.Format("SELECT ID, Trip FROM B001_Crew WHERE Person={0}", personId));
			while (q.getNext())
			{
				returnValue.Add(new DV_Crew() { ID = q.Field("ID").AsInteger, TripID = q.Field("Trip").AsInteger });
			}
			return returnValue;
		}

		#region Insert

		/// <summary>
		/// Aktive Mannschaftsmitglieder für eine Tour
		/// </summary>
		public int Insert(ref DV_Crew obj, bool commit)
		{
			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				sqlQuery.AppendLine("INSERT INTO B001_Crew");
				sqlQuery.AppendLine("(Person, Trip, Active, CreateDZ)");
				// The row is always created active (1) and stamped with the current UTC time.
				// obj.Person is dereferenced, so a null Person throws inside the try and the
				// method returns -1.
				sqlQuery.AppendLine(String.Format(
					"SELECT {0}, {1}, {2}, '{3}'",
					obj.Person.ID,
					obj.TripID,
					1,
					getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
				// The new row ID is returned but not written back into obj, although obj is passed
				// by ref.
				int id = query.ExecuteIdentityUsingTransaction(sqlQuery.ToString());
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

		public int Delete(int id)
		{
			// An id of 0 or below returns -1 without touching the database.
			if (id > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					// The row is kept and only its Active flag is cleared; unlike Insert, no
					// Commit follows.
					sqlQuery.AppendLine("UPDATE B001_Crew");
					sqlQuery.AppendLine(String.Format("SET Active={0}", 0));
					sqlQuery.AppendLine(String.Format("WHERE ID={0}", id));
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

		/// <summary>
		/// Mannschaftsmitglied
		/// </summary>
		public DV_Crew GetCrewMember(int id)
		{
			// A new DV_Crew comes back when id is not positive, no row matches or the query fails,
			// so callers get an empty object rather than null.
			DV_Crew returnValue = new DV_Crew();
			if (id > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					sqlQuery.AppendLine("SELECT * FROM B001_Crew");
					sqlQuery.AppendLine(String.Format("WHERE ID={0}", id));
					OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
					if (q.getNext())
					{
						returnValue = GetCrewMember(q);
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("GetCrewMember");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return returnValue;
		}

		/// <summary>
		/// Mannschaftsmitglied
		/// </summary>
		public DV_Crew GetCrewMember(int PersonID, int TripID)
		{
			DV_Crew returnValue = new DV_Crew();
			// Both ids must be positive. Active is not checked, so if a person has several rows
			// for the trip, soft-deleted ones included, the first row the reader yields is used.
			if ((PersonID > 0) && (TripID > 0))
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					sqlQuery.AppendLine("SELECT * FROM B001_Crew");
					sqlQuery.AppendLine(String.Format("WHERE (Person={0}) AND (Trip={1})", PersonID, TripID));
					OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
					if (q.getNext())
					{
						returnValue = GetCrewMember(q);
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("GetCrewMember");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return returnValue;
		}

		public List<DV_Crew> GetListeCrew(int tripId)
		{
			List<DV_Crew> returnValue = new List<DV_Crew>();
			if (tripId > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					sqlQuery.AppendLine("SELECT * FROM B001_Crew");
					// Only active crew rows; each one is expanded through GetCrewMember(q), which
					// runs further person and job lookups per member.
					sqlQuery.AppendLine(String.Format("WHERE Trip={0} AND Active={1}", tripId, 1));
					OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
					while (q.getNext())
					{
						returnValue.Add(GetCrewMember(q));
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("GetListeCrew");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return returnValue;
		}

		public List<DC_Person> GetListeCrew(DateTime vondz, DateTime bisdz)
		{
			List<DC_Person> returnValue = new List<DC_Person>();
			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				//Getting persons from crew list
				sqlQuery.AppendLine("SELECT DISTINCT c.Person FROM B105_Trips t");
				sqlQuery.AppendLine("JOIN B001_Crew c ON (c.Trip=t.ID)");
				// A trip counts only if it lies wholly inside the range, with the lower bound
				// formatted by eTimeAccuracy.floor and the upper by ceil. A trip from day 3 to day
				// 5 matches a query for days 1 to 5 but not for days 4 to 10. DISTINCT lists a
				// person who sailed several such trips once, and only the trip's Active flag is
				// checked, not the crew row's.
				sqlQuery.AppendLine(String.Format(
					"WHERE t.FromDZ>='{0}' AND t.ToDZ<='{1}'",
					getUTCTimeString(vondz, eTimeAccuracy.floor),
					getUTCTimeString(bisdz, eTimeAccuracy.ceil)));
				sqlQuery.AppendLine("AND t.Active=1");
				OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
				while (q.getNext())
				{
					// One Persons.GetPerson lookup per distinct person id.
					returnValue.Add(Persons.GetPerson(q.Field("Person").AsInteger));
				}
			}
			catch (Exception ex)
			{
				Console.WriteLine("GetListeCrew");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sqlQuery.ToString());
			}
			return returnValue;
		}

		/// <summary>
		/// Returns persons rather than crew rows, and filters on the trip's Active flag rather than
		/// the crew row's. A non-positive TripID is not rejected and is sent to the database as is.
		/// </summary>
		public List<DC_Person> GetListeCrewByTripID(int TripID)
		{
			List<DC_Person> returnValue = new List<DC_Person>();
			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				//Getting persons from crew list
				sqlQuery.AppendLine("SELECT DISTINCT c.Person FROM B105_Trips t");
				sqlQuery.AppendLine("JOIN B001_Crew c ON (c.Trip=t.ID)");
				sqlQuery.AppendLine(String.Format("WHERE t.ID={0} ", TripID));
				sqlQuery.AppendLine("AND t.Active=1");
				OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
				while (q.getNext())
				{
					returnValue.Add(Persons.GetPerson(q.Field("Person").AsInteger));
				}
			}
			catch (Exception ex)
			{
				Console.WriteLine("GetListeCrewByTripID");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sqlQuery.ToString());
			}
			return returnValue;
		}

		/// <summary>
		/// Maps one reader row to a full DV_Crew. Person and Job are filled by separate lookups for
		/// every row, and the jobs are fetched with the crew row ID as the member id.
		/// </summary>
		private DV_Crew GetCrewMember(OBLEVIODatabaseReader q)
		{
			DV_Crew returnValue = new DV_Crew();
			returnValue.ID = q.Field("ID").AsInteger;
			int PersonId = q.Field("Person").AsInteger;
			returnValue.Person = Persons.GetPerson(PersonId);
			returnValue.TripID = q.Field("Trip").AsInteger;
			returnValue.Job = Jobs.GetListeJobs(returnValue.ID);
			returnValue.Active = GetActive(q.Field("Active").AsInteger);
			returnValue.CreateDZ = q.Field("CreateDZ").AsDateTime;
			return returnValue;
		}

		#endregion

	}
}
