/*
 * Stores engine records in S011_Engine, each pointing to two MiniMaxi records for rev counter and
 * oil pressure. Engines are listed either per ship through B011_ShipEngine or as all active
 * engines. Update changes only MotorHours, Sort and EditDZ, and Delete clears Active instead of
 * removing the row. UpdateHoursOfMotoring writes one value to every engine id that ShipEngine
 * returns for a ship and engine. Rows are mapped by the private GetEngine(q); failures are printed
 * and become -1 or an empty object or list.
 */
using System;
using System.Collections.Generic;
using System.Text;

using static DBAccess.SQLite;
using OBLEVIO.Tools;

using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
	public class DBCEngine : DatabaseConnectorBase
	{
		#region Constructors

		public DBCEngine(string fn_Database) : base(fn_Database)
		{ }
		public DBCEngine(DatabaseQuery query)
			: base()
		{ _query = query; }

		#endregion

		#region Insert

		public int Insert(ref DC_Engine obj, bool commit)
		{
			// The MiniMaxi rows are written first so that obj.RevCounter.ID and obj.OilPressure.ID
			// can go into the engine row. These calls sit outside the try, so their exceptions
			// reach the caller instead of becoming -1.
			MiniMaxi.Insert(ref obj.RevCounter, commit);
			MiniMaxi.Insert(ref obj.OilPressure, commit);

			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				sqlQuery.AppendLine("INSERT INTO S011_Engine");
				sqlQuery.AppendLine("(Comment, RevCounter, OilPressure, MotorHours, Sort, Active, CreateDZ)");
				// SQLStr's output is inserted as is, since the format string puts no quotes around
				// it; MotorHours becomes text through DecToStr.
				sqlQuery.AppendLine(String.Format(
					"SELECT {0}, {1}, {2}, {3}, {4}, {5}, '{6}'",
					obj.Comment.SQLStr(),
					obj.RevCounter.ID,
					obj.OilPressure.ID,
					obj.MotorHours.DecToStr(),
					obj.Sort,
					1,
					getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
				// Unlike DBCCrew.Insert, the new ID is written back into obj as well as returned.
				obj.ID = query.ExecuteIdentityUsingTransaction(sqlQuery.ToString());
				if (commit)
				{
					query.Commit();
				}
				return obj.ID;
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

		#region Update

		public int Update(DC_Engine obj, bool commit)
		{

			if (obj.ID > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					// Comment, RevCounter and OilPressure are left unchanged by this update.
					sqlQuery.AppendLine(String.Format(
						"UPDATE S011_Engine SET MotorHours={0}, Sort={1}, EditDZ='{2}' WHERE ID={3}",
						obj.MotorHours.DecToStr(),
						obj.Sort,
						getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact),
						obj.ID));
					int id = query.ExecuteUsingTransaction(sqlQuery.ToString());
					if (commit)
					{
						query.Commit();
					}
					return id;
				}
				catch (Exception ex)
				{
					Console.WriteLine("Update");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return -1;
		}

		/// <summary>
		/// HoursOfMotoring der Maschine, der gesetzten MaschinenID und alle mit dem gleichen Eigner/Servicevertrag ändern
		/// </summary>
		public int UpdateHoursOfMotoring(int ShipID, int EngineID, Decimal MotorHours)
		{
			// Both ids must be positive. SQLListIdToString turns the id list from ShipEngine into
			// the IN list, and no Commit is called, so committing is left to the caller.
			if ((ShipID > 0) && (EngineID > 0))
			{
				List<int> IDList = ShipEngine.GetListeShipEngineIDs(ShipID, EngineID);
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					sqlQuery.AppendLine(String.Format(
						"UPDATE S011_Engine SET MotorHours={0} WHERE ID IN ({1})",
						MotorHours.DecToStr(),
						IDList.SQLListIdToString()
						));
					return query.ExecuteUsingTransaction(sqlQuery.ToString());
				}
				catch (Exception ex)
				{
					Console.WriteLine("UpdateHoursOfMotoring");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return -1;
		}
		#endregion

		#region Delete

		public int Delete(int id, bool commit)
		{
			if (id > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					// The row stays with Active 0 and a fresh EditDZ. GetEngine(id) still finds
					// it, while GetListeEngine without a ship skips it.
					sqlQuery.AppendLine("UPDATE S011_Engine SET");
					sqlQuery.AppendLine(String.Format(
						"Active={0}, EditDZ='{1}'",
						0,
						getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
					sqlQuery.AppendLine(String.Format("WHERE ID={0}", id));
					int retid = query.ExecuteUsingTransaction(sqlQuery.ToString());
					if (commit)
					{
						query.Commit();
					}

					return retid;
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

		public List<DC_Engine> GetListeEngine(int shipId)
		{
			List<DC_Engine> returnValue = new List<DC_Engine>();

			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				// A positive shipId lists the engines linked to that ship, checking the link's
				// Active flag rather than the engine's. Zero or below lists every active engine.
				// Both branches alias the engine table as e, so the shared ORDER BY e.Sort works
				// for either.
				if (shipId > 0)
				{
					sqlQuery.AppendLine("SELECT e.* FROM B011_ShipEngine se");
					sqlQuery.AppendLine("JOIN S011_Engine e ON (se.Engine=e.ID)");
					sqlQuery.AppendLine(String.Format("WHERE se.Ship={0} and se.Active = {1}", shipId, 1));
				}
				else
				{
					sqlQuery.AppendLine(String.Format("SELECT * FROM S011_Engine e WHERE Active={0}", 1));
				}
				sqlQuery.AppendLine("ORDER BY e.Sort");
				OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
				while (q.getNext())
				{
					returnValue.Add(GetEngine(q));
				}
			}
			catch (Exception ex)
			{
				Console.WriteLine("GetListeEngine");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sqlQuery.ToString());
			}
			return returnValue;
		}

		public DC_Engine GetEngine(int id)
		{
			// A non-positive id, no matching row or an error all yield a new empty DC_Engine.
			// Active is not checked here.
			DC_Engine returnValue = new DC_Engine();

			if (id > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					sqlQuery.AppendLine(String.Format("SELECT * From S011_Engine WHERE ID={0}", id));
					OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());

					if (q.getNext())
					{
            returnValue= GetEngine(q);
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("GetEngine");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return returnValue;
		}

    private DC_Engine GetEngine(OBLEVIODatabaseReader q)
    {
      DC_Engine returnValue = new DC_Engine();

      returnValue.ID = q.Field("ID").AsInteger;
      returnValue.Comment = q.Field("Comment").AsString;
      int idtmp = q.Field("RevCounter").AsInteger;
      // A MiniMaxi record is loaded only for ids above 0; otherwise the property keeps the value
      // that new DC_Engine gives it.
      if (idtmp > 0)
      {
        returnValue.RevCounter = MiniMaxi.GetMiniMaxi(idtmp);
      }
      idtmp = q.Field("OilPressure").AsInteger;
      if (idtmp > 0)
      {
        returnValue.OilPressure = MiniMaxi.GetMiniMaxi(idtmp);
      }
      returnValue.MotorHours = q.Field("MotorHours").AsDecimal;
      returnValue.Sort = q.Field("Sort").AsInteger;
      returnValue.Active = GetActive(q.Field("Active").AsInteger);
      returnValue.CreateDZ = q.Field("CreateDZ").AsDateTime;
      returnValue.EditDZ = q.Field("EditDZ").AsDateTime;
      return returnValue;
    }

		#endregion

	}
}
