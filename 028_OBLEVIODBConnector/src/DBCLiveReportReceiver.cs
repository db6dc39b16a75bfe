/*
 * Keeps the rows of table S014_LiveReportReceiver (email, name and active flag) by building SQL
 * text and running it through the shared Query object. Insert, Update and Delete return -1 when
 * they skip or fail, after printing the method name, error message and SQL to the console. The
 * list read returns whatever rows were mapped before any error, so it can come back empty or
 * partial.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using System.Windows.Forms;
using static OBLEVIO.DBConnector.def;
using static DBAccess.SQLite;
using System.Data.SQLite;

namespace OBLEVIO.DBConnector
{
	public class DBCLiveReportReceiver:DatabaseConnectorBase
	{
		public DBCLiveReportReceiver(string fn_Database)
			: base(fn_Database)
		{
		}

		/// <summary>
		/// Passes no database file name to the base and keeps the given query in _query instead.
		/// </summary>
		public DBCLiveReportReceiver(DatabaseQuery query)
			: base(null)
		{
			_query = query;
		}

		public int Insert(ref DC_LiveReportReceiver obj)
		{
			DatabaseQuery myquery = Query;

			StringBuilder sb = new StringBuilder();

			try
			{
				sb.AppendLine("INSERT INTO S014_LiveReportReceiver");
				sb.AppendLine("(Email, [Name], Active)");
				// New receivers are always stored as active, whatever obj.Active holds.
				sb.AppendLine(string.Format("SELECT {0}, {1}, {2}", OBLEVIO.Tools.tools.SQLStr(obj.Email), OBLEVIO.Tools.tools.SQLStr(obj.Name), 1));
				
				// The new identity is written back into obj, which is passed by ref so the
				// caller's copy carries it.
				obj.ID = myquery.ExecuteIdentityUsingTransaction(sb.ToString());
				return obj.ID;
			}
			catch (Exception ex)
			{
				Console.WriteLine("Insert");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sb.ToString());
			}
			return -1;
		}

		public int Update(def.DC_LiveReportReceiver obj)
		{
			// An ID of zero or below marks an unsaved row, so the method returns -1 without
			// touching the database.
			if (obj.ID > 0)
			{
				DatabaseQuery myquery = Query;
				StringBuilder sb = new StringBuilder();

				try
				{
					sb.AppendLine("UPDATE S014_LiveReportReceiver SET");
					// Only Active changes; Email and Name keep their stored values.
					sb.AppendLine(string.Format("Active={0}", (int)obj.Active));
					sb.AppendLine(string.Format("WHERE ID={0}", obj.ID));

					return myquery.ExecuteUsingTransaction(sb.ToString());
				}
				catch (Exception ex)
				{
					Console.WriteLine("Update");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sb.ToString());
				}
			}
			return -1;
		}

		public int Delete(int id)
		{
			if (id > 0)
			{
				DatabaseQuery myquery = Query;
				StringBuilder sb = new StringBuilder();

				try
				{
					sb.AppendLine(string.Format("DELETE FROM S014_LiveReportReceiver WHERE ID={0}", id));

					return myquery.ExecuteUsingTransaction(sb.ToString());
				}
				catch (Exception ex)
				{
					Console.WriteLine("Delete");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sb.ToString());
				}
			}
			return -1;
		}

		public List<def.DC_LiveReportReceiver> GetListeLiveReportReceiver()
		{
			List<def.DC_LiveReportReceiver> list = new List<def.DC_LiveReportReceiver>();
			DatabaseQuery myquery = Query;
			StringBuilder sb = new StringBuilder();

			try
			{
				sb.AppendLine("SELECT * FROM S014_LiveReportReceiver");
				sb.AppendLine("ORDER BY [Name]");

				// Rows arrive sorted by Name and are added to the list in that order.
				OBLEVIODatabaseReader q = myquery.getReader(sb.ToString());
				while (q.getNext())
				{
					list.Add(GetLiveReportReceiver(q));
				}
			}
			catch (Exception ex)
			{
				Console.WriteLine("GetListeLiveReportReceiver");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sb.ToString());
			}
			return list;
		}

		DC_LiveReportReceiver GetLiveReportReceiver(OBLEVIODatabaseReader q)
		{
			return new DC_LiveReportReceiver()
			{
				ID = q.Field("ID").AsInteger,
				Name = q.Field("Name").AsString,
				Email = q.Field("Email").AsString,
				Active=GetActive(q.Field("Active").AsInteger)
			};
		}
	}
}
