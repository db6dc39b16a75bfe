/*
 * Stores the jobs a crew member holds over time in B002_Jobs, each row holding a member id, a job
 * ParamValue id and a start time FromDZ. Insert and Update both write SQL NULL for a missing job
 * or one with no positive ID. Update with an ID of 0 or below falls back to Insert, so it acts as
 * a save. GetListeJobs returns a member's jobs ordered by FromDZ, mapped by GetJob, which resolves
 * each job id back to a ParamValue.
 */
using System;
using System.Collections.Generic;
using System.Text;

using static DBAccess.SQLite;
using OBLEVIO.Tools;

using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
	public class DBCJobs : DatabaseConnectorBase
	{
		#region Constructors

		public DBCJobs(string fn_Database)
			: base(fn_Database)
		{ }
		public DBCJobs(DatabaseQuery query)
			: base()
		{ _query = query; }

		#endregion

		#region Insert

		public int Insert(ref DV_Job obj, bool commit)
		{
			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				string strJob = "NULL";
				// Job stays NULL when obj.Job is null or its ID is not positive, so a member can
				// be recorded without a job.
				if (null != obj.Job && obj.Job.ID > 0) { strJob = obj.Job.ID.ToString(); }
				sqlQuery.AppendLine("INSERT INTO B002_Jobs");
				sqlQuery.AppendLine("(Member, Job, FromDZ, CreateDZ)");
				sqlQuery.AppendLine(String.Format(
					"SELECT {0}, {1}, '{2}', '{3}'",
					obj.Member,
					strJob,
					getUTCTimeString(obj.FromDZ, eTimeAccuracy.exact),
					getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
				// The new ID is written into obj and returned.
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

		public int Update(DV_Job obj, bool commit)
		{
			if (obj.ID > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					string strJob = "NULL";
					if (null != obj.Job && obj.Job.ID > 0) { strJob = obj.Job.ID.ToString(); }
					// Only Job and EditDZ change; Member and FromDZ keep their stored values.
					sqlQuery.AppendLine("UPDATE B002_Jobs");
					sqlQuery.AppendLine(String.Format("SET Job={0}, EditDZ='{1}'", strJob, getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
					sqlQuery.AppendLine(String.Format("WHERE ID = {0}", obj.ID));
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
			else
			{
				// A row with no positive ID is inserted instead, and the new ID is returned.
				return this.Insert(ref obj, commit);
			}
			return -1;
		}

		#endregion

		public List<DV_Job> GetListeJobs(int memberId)
		{
			List<DV_Job> returnValue = new List<DV_Job>();
			if (memberId > 0)
			{
				DatabaseQuery query = this.Query;
				StringBuilder sqlQuery = new StringBuilder();
				try
				{
					sqlQuery.AppendLine("SELECT * FROM B002_Jobs");
					sqlQuery.AppendLine(String.Format("WHERE Member={0}", memberId));
					// Ascending FromDZ puts the job with the latest start time last.
					sqlQuery.AppendLine("ORDER BY FromDZ");
					OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());
					while (q.getNext())
					{
						returnValue.Add(GetJob(q));
					}
				}
				catch (Exception ex)
				{
					Console.WriteLine("GetListeJobs");
					Console.WriteLine(ex.Message);
					Console.WriteLine(sqlQuery.ToString());
				}
			}
			return returnValue;
		}

		private DV_Job GetJob(OBLEVIODatabaseReader q)
		{
			return new DV_Job()
			{
				ID = q.Field("ID").AsInteger,
				Member = q.Field("Member").AsInteger,
				Job = ParamValue.GetParamValue(q.Field("Job").AsInteger),
				FromDZ = q.Field("FromDZ").AsDateTime
			};
		}

	}
}
