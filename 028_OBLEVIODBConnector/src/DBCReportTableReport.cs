/*
 * Supplies data for a tabular report: the header of the last-used ship, the sails of one log entry
 * with a display flag for each, and the crew of one trip with the skipper moved to the front. Each
 * method builds its SQL, runs it through the inherited Query and maps rows onto def view objects.
 * On an exception it prints the method name, message and SQL to the console and returns what it
 * has so far. getCrewInfo first calls getSkipper, a separate query on the trips table, to learn
 * which crew member to tag.
 */
using System;
using System.Collections.Generic;
using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
    public class DBCReportTableReport : DatabaseConnectorReportBase
    {
        public DBCReportTableReport(string fn_Database) : base(fn_Database) { }
        public DBCReportTableReport(DatabaseQuery query) : base(null)

        {
            _query = query;
        }

        /// <summary>
        /// Uses the ship id from getLastship; if no row matches, the returned object keeps its
        /// default field values.
        /// </summary>
        public def.DV_CrewReportShipInfo getCrewReportShipInfo()
        {
            def.DV_CrewReportShipInfo ReturnValue = new def.DV_CrewReportShipInfo();
            int lng = getLanguage;
            DatabaseQuery query = Query;
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            try
            {
                // TypeOfDrive 1 prefixes the motor-yacht label; any other value, NULL included,
                // gets the sail-yacht label. Two spaces separate the label from the name.
                sb.AppendLine("SELECT CASE TypeOfDrive WHEN 1 THEN @LabelMotorYacht || '  ' || Shipname");
                sb.AppendLine("ELSE @LabelSailYacht || '  ' || Shipname END Shipname");
                sb.AppendLine(", FlagOf, PortOfRegistry, Picture FROM S003_Ships");
                sb.AppendLine("WHERE ID = " + getLastship.ToString());
                List<DatabaseQuery.TParamDetails> lst = new List<DatabaseQuery.TParamDetails>();
                lst.Add(getParam("@LabelMotorYacht", getLabelMotorYacht));
                lst.Add(getParam("@LabelSailYacht", getLabelSailYacht));
                OBLEVIODatabaseReader oReader = query.getReader(sb.ToString(), lst);
                if (oReader.getNext())
                {
                    ReturnValue.Shipname = oReader.Field("Shipname").AsString;
                    ReturnValue.FlagOf = oReader.Field("FlagOf").AsString;
                    ReturnValue.PortOfRegistry = oReader.Field("PortOfRegistry").AsString;
                    ReturnValue.Picture = oReader.Field("Picture").AsByteArray;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("getCrewReportShipInfo");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
            }
            return ReturnValue;
        }

        /// <summary>
        /// Returns an empty list for a non-positive log id without touching the database.
        /// </summary>
        public List<def.DV_TableReportSails> getSails(int LogID)
        {
            List<def.DV_TableReportSails> ReturnValue = new List<def.DV_TableReportSails>();

            if (LogID > 0)
            {
                DatabaseQuery query = Query;
                System.Text.StringBuilder sb = new System.Text.StringBuilder();
                try
                {
                    // SegelStatus joins the sail name and its state. For roller reefing (293) the
                    // state is the percentage, otherwise the translated position, so a roller sail
                    // at 40 gives the name followed by " - 40%". Anzeigen is 1 for roller sails
                    // above 0 percent, for slab-reefed sails unless the position is 45, and for
                    // unreefed sails unless it is 45 or 49. Concatenating with NULL gives NULL in
                    // SQLite, so a sail without a matching position translation gets a NULL
                    // status.
                    sb.AppendLine(@"SELECT
        sSailName.ID as ID

        , tSailName.Label || ' - ' || case
            when tReff.LabelID=293 -- 293=Rollreff
                then cast(ls.SailPosPercent as varchar(10)) || '%'
                else tSailPos.Label
          end as SegelStatus

        -- Anzeigen
        , case tReff.LabelID
            when 293 then -- Rollreff
                case when ls.SailPosPercent>0 then 1 else 0 end 
            when 292 then -- Bindereff
                case when tSailPos.LabelID<>45 then 1 else 0 end -- 45 = nicht gesetzt
            when 291 then -- kein Reff
                case when (tSailPos.LabelID<>49 and tSailPos.LabelID<>45) then 1 else 0 end  -- 45, 49 = nicht gesetzt
            when 0 then 0
          end as Anzeigen

        -- , 1 as Anzeigen
    from B106_Sails				ls
    join B003_ShipSails			sShipSail	on (ls.Sail=sShipSail.ID)
    join S008_Sails				sSailName	on (sSailName.ID=sShipSail.SailName)
    join S005_ParamValue		pvSailType	on (pvSailType.ID=sSailName.SailType)
    join S000_Translation		tSailName	on (tSailName.LabelID=sSailName.LabelID and ((tSailName.LabelID>=100000)OR(tSailName.LabelID<100000 AND tSailName.LangID=@LangID)))
    left join S005_ParamValue	pvSailPos	on (pvSailPos.ID=ls.SailPosID)
    left join S000_Translation	tSailPos	on (tSailPos.LabelID=pvSailPos.LabelID and ((tSailPos.LabelID>=100000)OR(tSailPos.LabelID<100000 AND tSailPos.LangID=@LangID)))
    join S005_ParamValue		pvReff		on (pvReff.ID=sSailName.ReefType)
    join S000_Translation		tReff		on (tReff.LabelID=pvReff.LabelID and ((tReff.LabelID>=100000)OR(tReff.LabelID<100000 AND tReff.LangID=@LangID)))
    left join B100_Log				l			on (l.ID=ls.LogID)

    where l.ID=@LogID and l.Active=1
    order by l.TripDZ, pvSailType.Sort, sSailName.Sort");

                    List<DatabaseQuery.TParamDetails> lst = new List<DatabaseQuery.TParamDetails>();
                    lst.Add(getParam("@LogID", LogID));
                    // One language parameter serves all three translation joins. The same 100000
                    // threshold lets high labels match in any language.
                    lst.Add(getParam("@LangID", getLanguage));

                    OBLEVIODatabaseReader oReader = query.getReader(sb.ToString(), lst);
                    while (oReader.getNext())
                    {
                        def.DV_TableReportSails itm = new def.DV_TableReportSails();
                        itm.ID = oReader.Field("ID").AsInteger;
                        itm.SegelStatus = oReader.Field("SegelStatus").AsString;
                        // Anzeigen is read as a string, although the query yields 0, 1 or NULL for
                        // it.
                        itm.Anzeigen = oReader.Field("Anzeigen").AsString;
                        ReturnValue.Add(itm);
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("getSails");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                }
            }
            return ReturnValue;
        }

        /// <summary>
        /// Builds the crew list for one trip: each person once, numbered in read order, with the
        /// skipper first.
        /// </summary>
        public List<def.DV_TableReportCrewInfo> getCrewInfo(int TripID)
        {
            List<def.DV_TableReportCrewInfo> ReturnValue = new List<def.DV_TableReportCrewInfo>();
            List<int> lst_PersonIDs = new List<int>();

            if (TripID > 0)
            {
                // The skipper lookup runs as its own query before this one. It returns 0 when
                // there is no trip row or the query fails.
                int SkipperID = getSkipper(TripID);
                string Skipper = converter.GetText(def.eLabelID.CrewReport_0016);
                int index = 1;
                DatabaseQuery query = Query;
                System.Text.StringBuilder sb = new System.Text.StringBuilder();
                try
                {
                    sb.AppendLine("SELECT p.[ID], p.Lastname Lastname, p.Firstname Firstname, p.Email, p.Picture");
                    sb.AppendLine("FROM B001_Crew c");
                    sb.AppendLine("LEFT JOIN S006_Persons p ON (p.ID=c.Person)");
                    sb.AppendLine(string.Format("WHERE c.Trip={0} AND c.Active=1", TripID));
                    OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                    while (oReader.getNext())
                    {
                        def.DV_TableReportCrewInfo itm = new def.DV_TableReportCrewInfo();
                        itm.ID = oReader.Field("ID").AsInteger;
                        itm.Lastname = oReader.Field("Lastname").AsString;
                        itm.Firstname = oReader.Field("Firstname").AsString;
                        itm.Email = oReader.Field("Email").AsString;
                        itm.Picture = oReader.Field("Picture").AsByteArray;
                        // A person listed twice for the trip is kept once; the repeat neither gets
                        // an item nor advances index.
                        if (!lst_PersonIDs.Contains(itm.ID))
                        {
                            lst_PersonIDs.Add(itm.ID);
                            itm.Index = index;
                            // The skipper gets the skipper label and is inserted at the front, but
                            // keeps the index of its read position. Example: rows A, S (skipper),
                            // B give the list S(2), A(1), B(3).
                            if (itm.ID == SkipperID)
                            {
                                itm.Job = Skipper;
                                ReturnValue.Insert(0, itm);
                            }
                            else
                            {
                                ReturnValue.Add(itm);
                            }
                            index++;
                        }
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("getCrewInfo");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                }
            }
            return ReturnValue;
        }

        /// <summary>
        /// Returns the trip's Skipper column, or 0 for a non-positive id, a missing trip or a
        /// failed query.
        /// </summary>
        private int getSkipper(int TripID)
        {
            int ReturnValue = 0;
            if (TripID > 0)
            {
                DatabaseQuery query = Query;
                System.Text.StringBuilder sb = new System.Text.StringBuilder();
                try
                {
                    sb.AppendLine(string.Format("SELECT Skipper FROM B105_Trips WHERE ID=" + TripID.ToString()));
                    OBLEVIODatabaseReader oReader = query.getReader(sb.ToString());
                    if (oReader.getNext())
                    {
                        ReturnValue = oReader.Field("Skipper").AsInteger;
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("getSkipper");
                    Console.WriteLine(ex.Message);
                    Console.WriteLine(sb.ToString());
                }
            }
            return ReturnValue;
        }
    }
}
