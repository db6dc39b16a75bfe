/*
 * Records engine readings per log entry in B108_EngineState and reads them back. The motor status
 * is not stored as its enum number. Insert takes obj.Power's integer value, looks up a ParamValue
 * with it under eFilter.LabelID, and stores that ParamValue's ID. The mapper reverses this by
 * loading the ParamValue by ID and passing its LabelID's integer value to GetMotorStatus. Each row
 * also reloads its engine through Engine.GetEngine.
 */
using System;
using System.Collections.Generic;
using System.Text;

using static DBAccess.SQLite;
using OBLEVIO.Tools;

using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
	public class DBCEngineState : DatabaseConnectorBase
	{
		#region Constructors

		public DBCEngineState(string fn_Database)
			: base(fn_Database)
		{ }
		public DBCEngineState(DatabaseQuery query)
			: base()
		{ _query = query; }

		#endregion

		#region Insert
		public int Insert(DC_EngineState obj, bool commit)
		{
			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				// If Power's enum number is 2, the ParamValue found for label 2 is looked up, and
				// that entry's ID, not 2, goes into the Power column.
				string motorStatus = ParamValue.GetParamValue(obj.Power.GetHashCode(), eFilter.LabelID).ID.ToString();
				sqlQuery.AppendLine("INSERT INTO B108_EngineState");
				sqlQuery.AppendLine("(LogID, EngineID, [Power], OilPressure, RevCount, CreateDZ)");
				sqlQuery.AppendLine(String.Format(
					"SELECT {0}, {1}, {2}, {3}, {4}, '{5}'",
					obj.LogID,
					obj.Engine.ID,
					motorStatus,
					obj.OilPressure.DblToStr(),
					obj.RevCount,
					getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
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

		#region Get

		/// <summary>
		/// Engine-Datensätze zu einem Logeintrag (EngineState)
		/// </summary>
		public List<DC_EngineState> GetListeEngines(int logId)
		{
			List<DC_EngineState> returnValue = new List<DC_EngineState>();
			if (logId > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					sqlQuery.AppendLine("SELECT * FROM B108_EngineState");
					sqlQuery.AppendLine(String.Format("WHERE LogID={0}", logId));
					OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
					// Rows come back in whatever order the reader yields them, because the query
					// has no ORDER BY.
					while (q.getNext())
					{
						returnValue.Add(GetEngine(q));
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("GetListeEngines");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return returnValue;
		}

		private DC_EngineState GetEngine(OBLEVIODatabaseReader q)
		{
			DC_EngineState returnValue = new DC_EngineState();
			returnValue.ID = q.Field("ID").AsInteger;
			returnValue.LogID = q.Field("LogID").AsInteger;

			returnValue.Engine = Engine.GetEngine(q.Field("EngineID").AsInteger);

			// The stored ParamValue ID is resolved, and its LabelID is turned back into the status
			// enum.
			returnValue.Power = GetMotorStatus(ParamValue.GetParamValue(q.Field("Power").AsInteger).LabelID.GetHashCode());
			returnValue.OilPressure = q.Field("OilPressure").AsDouble;
			returnValue.RevCount = q.Field("RevCount").AsInteger;
			returnValue.CreateDZ = q.Field("CreateDZ").AsDateTime;
			return returnValue;
		}

		#endregion

	}
}
