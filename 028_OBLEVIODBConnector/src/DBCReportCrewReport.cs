/*
 * Collects data for a crew list: ship details for one ship, and a person list with the skipper
 * first. Both queries put the values of getLastship and getLastSkipper and the getLabel texts
 * straight into the SQL text. Errors are printed and give an empty object or list.
 */
using System;
using System.Collections.Generic;
using System.Text;

using static DBAccess.SQLite;
using OBLEVIO.Tools;

using static OBLEVIO.DBConnector.def;

namespace OBLEVIO.DBConnector
{
	public class DBCReportCrewReport : DatabaseConnectorReportBase
	{
		#region Constructors

		public DBCReportCrewReport(string fn_Database) : base(fn_Database)
		{ }
		public DBCReportCrewReport(DatabaseQuery query) : base()
		{ _query = query; }

		#endregion

		/// <summary>
		/// Holt Schiffs-Info für Crewliste. Ausgeliefert wird zu jedem Schiff das Namenschild, Flagge und Heimathafen.
		/// </summary>
		public DV_CrewReportShipInfo getCrewReportShipInfo()
		{
			DV_CrewReportShipInfo returnValue = new DV_CrewReportShipInfo();
			int strLanguage = getLanguage;

			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				// The ship name gets a prefix based on drive type: the motor yacht label when
				// TypeOfDrive equals eDriveType.Motor's number, otherwise the sail yacht label.
				// SQLite's || joins the prefix, two spaces and the name.
				sqlQuery.AppendLine(
					string.Format(
					  "SELECT CASE TypeOfDrive WHEN {0} THEN '{1}  ' || Shipname",
					  eDriveType.Motor.GetHashCode().ToString(),
					  getLabelMotorYacht));
				sqlQuery.AppendLine(String.Format(
					"ELSE '{0}  ' || Shipname END Shipname",
					getLabelSailYacht));

				sqlQuery.AppendLine(", FlagOf, PortOfRegistry, Picture FROM S003_Ships");
				// Only the ship whose ID getLastship gives is read; if none matches, the default
				// DV_CrewReportShipInfo is returned.
				sqlQuery.AppendLine("WHERE ID = " + getLastship.ToString());
				OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());

				if (q.getNext())
				{
					returnValue = new DV_CrewReportShipInfo()
					{
						Shipname = q.Field("Shipname").AsString,
						FlagOf = q.Field("FlagOf").AsString,
						PortOfRegistry = q.Field("PortOfRegistry").AsString,
						Picture = q.Field("Picture").AsByteArray
					};
				}
			}
			catch (Exception ex)
			{
				Console.WriteLine("getCrewReportShipInfo");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sqlQuery.ToString());
			}
			return returnValue;
		}

		/// <summary>
		/// Holt erforderliche Mannschaftsinformationen für den Crewliste.
		/// </summary>
		public List<DV_CrewInfo> getCrewReportCrewInfo()
		{
			List<DV_CrewInfo> returnValue = new List<DV_CrewInfo>();

			DatabaseQuery query = this.Query;
			StringBuilder sqlQuery = new StringBuilder();
			try
			{
				// Jobsort is -1 for the person whose ID equals getLastSkipper and 0 for everyone
				// else, so ORDER BY Jobsort puts the skipper first. That person gets the skipper
				// label as Job and everyone else the crew label.
				sqlQuery.AppendLine(
					String.Format(
					"SELECT LastName Lastname, FirstName Firstname, CASE WHEN {0} = ID THEN '{1}' ELSE '{2}' END Job, Birthday, PlaceOfBirth, Nationality, Passport_Nr, CASE WHEN {0}=ID THEN -1 ELSE 0 END Jobsort",
					getLastSkipper,
					getLabelSkipper,
					getLabelCrew)
					);
				// Every active person is listed, whether or not they have a crew row in B001_Crew.
				sqlQuery.AppendLine("FROM S006_Persons WHERE Active=1 ORDER BY Jobsort");
				OBLEVIODatabaseReader q = query.getReader(sqlQuery.ToString());

				while (q.getNext())
				{
					DV_CrewInfo viewobj = new DV_CrewInfo();

					viewobj.Lastname = q.Field("Lastname").AsString;
					viewobj.Firstname = q.Field("Firstname").AsString;
					viewobj.Job = q.Field("Job").AsString;
					viewobj.Birthday = q.Field("Birthday").AsDateTime;
					viewobj.PlaceOfBirth = q.Field("PlaceOfBirth").AsString;
					viewobj.Nationality = q.Field("Nationality").AsString;
					viewobj.PassportNr = q.Field("Passport_Nr").AsString;
					viewobj.Jobsort = q.Field("Jobsort").AsInteger;
					returnValue.Add(viewobj);
				}
			}
			catch (Exception ex)
			{
				Console.WriteLine("getCrewReportCrewInfo");
				Console.WriteLine(ex.Message);
				Console.WriteLine(sqlQuery.ToString());
			}

			return returnValue;
		}
	}
}
