/*
 * Reads the drive status of one log entry and the active crew list for a leg report, each with one
 * SQL query through the inherited Query. Labels come from two sources: translations joined in SQL
 * for the language from getLanguage, and fixed texts from converter.GetText, which return empty
 * unless the table was loaded first. Both methods pass the SQL to onBeforeSqlExec before running
 * it. On failure they write details to the console, pass them to logException and return the items
 * collected up to that point.
 */
using System;
using System.Collections.Generic;
using static DBAccess.SQLite;
using System.Text;
using System.Data;

namespace OBLEVIO.DBConnector
{

    public class DBCReportLegReport : DatabaseConnectorReportBase
    {
        public DBCReportLegReport(string fn_Database) : base(fn_Database) { }
        public DBCReportLegReport(DatabaseQuery query) : base(null)
        {
            _query = query;
        }

        public List<def.DV_LegReportAntrieb> getLegReportAntrieb(int logid)
        {
            List<def.DV_LegReportAntrieb> lstAntrieb = new List<def.DV_LegReportAntrieb>();
            // A non-positive log id skips the query and yields an empty list.
            if (logid > 0)
            {
                int lng = getLanguage;
                DatabaseQuery query = Query;
                StringBuilder sb = new StringBuilder();
                try
                {
                    // Anzeigen is 1 only when the motor's translation carries LabelID 12,
                    // otherwise 0.
                    sb.AppendLine(string.Format(
                        "SELECT CASE WHEN l.Motor IS NULL THEN '---' ELSE tMotor.Label END AS Status, CASE WHEN tMotor.LabelID={0} THEN 1 ELSE 0 END AS Anzeigen"
                        , 12
                        ));
                    sb.AppendLine("FROM b100_Log l");
                    sb.AppendLine("JOIN S005_ParamValue pvMotor ON (pvMotor.ID=l.Motor)");
                    // Translations with a LabelID of 100000 or above match in every language,
                    // lower ones only for the current LangID. A high label can therefore join
                    // several rows and produce one item per row.
                    sb.AppendLine(string.Format(
                    "JOIN S000_Translation tMotor ON (tMotor.LabelID=pvMotor.LabelID AND ((tMotor.LabelID>=100000)OR(tMotor.LabelID<100000 AND tMotor.LangID={0})))", lng)
                    );
                    sb.AppendLine(
                    string.Format("WHERE l.ID={0} AND l.Active={1}"
                    , logid, 1)
                    );
                    onBeforeSqlExec(sb.ToString());
                    OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                    while (oReader.getNext())
                    {
                        def.DV_LegReportAntrieb itm = new def.DV_LegReportAntrieb();
                        itm.Anzeigen = oReader.Field("Anzeigen").AsInteger;
                        // Every item gets the same header text, taken from the in-memory
                        // translation table rather than from the query.
                        itm.Header = converter.GetText(def.eLabelID.frmMain_1106);
                        itm.LogID = logid;
                        itm.Status = oReader.Field("Status").AsString;
                        lstAntrieb.Add(itm);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("DBCReportLegReport.getLegReportAntrieb({0})", logid);
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                    logException(sb.ToString(), ex);
                }
            }
            return lstAntrieb;
        }

        /// <summary>
        /// Lists all active persons, not just those of one trip, with the last skipper sorted to
        /// the top.
        /// </summary>
        public List<def.DV_CrewInfo> getCrewReportCrewInfo()
        {
            List<def.DV_CrewInfo> ReturnValue = new List<def.DV_CrewInfo>();
            DatabaseQuery query = Query;
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            try
            {
                // getLastSkipper's id is written into the SQL. The matching person gets the
                // skipper label and Jobsort -1, everyone else the crew label and 0, so ORDER BY
                // JobSort puts the skipper first. Example: with skipper id 7, person 7 sorts at -1
                // ahead of all others at 0.
                sb.AppendLine(string.Format("SELECT Lastname, Firstname, CASE WHEN {0} = ID THEN @LabelSkipper ELSE @LabelCrew END Job"
                    + ", Birthday, PlaceOfBirth, Nationality, Passport_Nr, CASE WHEN {0}=ID THEN -1 ELSE 0 END Jobsort"
                    , getLastSkipper));
                sb.AppendLine("FROM S006_Persons WHERE Active=1 ORDER BY JobSort");
                List<DatabaseQuery.TParamDetails> lst = new List<DatabaseQuery.TParamDetails>();
                // The label texts go in as parameters, so their content is not part of the SQL
                // text.
                lst.Add(getParam("@LabelSkipper", getLabelSkipper));
                lst.Add(getParam("@LabelCrew", getLabelCrew));
                onBeforeSqlExec(sb.ToString());
                OBLEVIODatabaseReader oReader = query.getReader(sb.ToString(), lst);
                while (oReader.getNext())
                {
                    def.DV_CrewInfo itm = new def.DV_CrewInfo();
                    itm.Lastname = oReader.Field("Lastname").AsString;
                    itm.Firstname = oReader.Field("Firstname").AsString;
                    itm.Job = oReader.Field("Job").AsString;
                    itm.Birthday = oReader.Field("Birthday").AsDateTime;
                    itm.PlaceOfBirth = oReader.Field("PlaceOfBirth").AsString;
                    itm.Nationality = oReader.Field("Nationality").AsString;
                    itm.PassportNr = oReader.Field("Passport_Nr").AsString;
                    itm.Jobsort = oReader.Field("JobSort").AsInteger;
                    ReturnValue.Add(itm);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getCrewReportCrewInfo");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
                logException(sb.ToString(), ex);
            }
            return ReturnValue;
        }
    }
}
