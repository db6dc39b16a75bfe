/*
 * Manages trips in B105_Trips. A new trip is inserted together with its engine hours, per-trip
 * ship and reservoir configuration rows and the last-used skipper and ship settings. Trips are
 * also updated, marked inactive and read back, and summaries are computed: distance, overlap
 * counts and map data. Writes go through the shared query's transaction and commit only when the
 * commit flag is true, so a caller can chain several calls and commit once. Reading a trip calls
 * other connectors (Ships, Persons, HoursOfMotoring, TrackInfo, Logentries) for each row. Most
 * methods catch their own exceptions, log the statement and return -1, 0, an empty list or a new
 * empty object.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Text;
using static OBLEVIO.DBConnector.def;
using OBLEVIO.Tools;
using static OBLEVIO.Tools.tools;
using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
  public class DBCTrips : DatabaseConnectorBase
  {
    public DBCTrips(string fn_Database) : base(fn_Database) { }

    public DBCTrips(DBAccess.SQLite.DatabaseQuery query) : base(null) { _query = query; }

    /// <summary>
    /// Order of steps: savepoint, trip row, last skipper and ship config, then the child rows that
    /// need the new ID, release, and optional commit. If the insert yields id &lt;= 0, no child
    /// rows are written, but the config values are still updated, the savepoint is released and id
    /// is returned. obj.ID is set before SetEnginesOnStartTrip, which reads it.
    /// </summary>
    public int Insert(ref DV_Trip obj, bool commit)
    {
      DBAccess.SQLite.DatabaseQuery Qry = Query;
      StringBuilder sl = new StringBuilder();
      try
      {
        // A failure undoes the writes from this savepoint on, and keeps what the caller left
        // pending before.
        Qry.ExecuteUsingTransaction("SAVEPOINT TripInsert");

        // SQL-Statement zusammenbauen
        sl.AppendLine("INSERT INTO B105_Trips");
        sl.AppendLine("(FromLocation, FromDZ, ToLocation, ToDZ, Ship, Territory, Skipper, CreateDZ, Active, Status)");
        // Placeholder numbers follow the argument order, not the column order. FromLocation is
        // {0}, FromDZ is {7}, ToLocation is {1}, ToDZ is {8}, Ship/Territory/Skipper are {2}-{4},
        // CreateDZ is {9} (now), Active is {5} (always 1) and Status is {6} as an int. Only the
        // three times are quoted here, because SQLStr supplies the location literals.
        sl.AppendLine(string.Format("SELECT {0}, '{7}', {1}, '{8}', {2}, {3}, {4}, '{9}', {5}, {6}",
                                    SQLStr(obj.FromLocation), SQLStr(obj.ToLocation), 
                                    obj.Ship.ID, obj.Territory.ID, obj.Skipper.ID,
                                    1, ((int) obj.Status),
                                    getUTCTimeString(obj.FromDZ, eTimeAccuracy.exact),
                                    getUTCTimeString(obj.ToDZ, eTimeAccuracy.exact),
                                    getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)
                                    ));

        // Ausführung
        onBeforeSqlExec(sl.ToString());
        // The result is treated as the new trip ID and is checked below before any child rows are
        // written.
        int id = Qry.ExecuteIdentityUsingTransaction(sl.ToString());

        // Rückgabe
        obj.ID = id;

        // Remembers this trip's skipper and ship as the last used ones. Passing false leaves the
        // commit to the end of Insert.
        DV_Config conf = Config.GetConfig(TConfig.LastSkipper);
        conf.I = obj.Skipper.ID;
        Config.Update(conf, false);

        DV_Config confShip = Config.GetConfig(TConfig.LastShip);
        confShip.I = obj.Ship.ID;
        Config.Update(confShip, false);

        // The child rows reference the trip, so they are written only for a positive id.
        if (id > 0)
        {
          // E-Maschinenstunden des Schiffs aktualisieren
          foreach (DC_HoursOfMotoring hom in obj.MotorHoursOnStart)
          {
            // Each engine's start hours are written twice: to the ship's engine record, and as an
            // hours row tied to the new trip.
            Engine.UpdateHoursOfMotoring(obj.Ship.ID, hom.Engine.ID, hom.HoursOfMotoring);
            hom.TripID = id;
            // aktuelle Motorstunden in aktuelle Trip schreiben
            HoursOfMotoring.Insert(hom, false);
          }

          // Configurationen für den neuen Trip anlegen, beruhend auf den als Active konfigurierten Werten für das Schiff (der zugehörigen Configuration)
          SetTripShipConf(obj.Ship.ID, id);
          // Both methods catch their own errors and return -1 instead of throwing, so a failure
          // there does not reach the rollback in the catch below.
          SetResTripConf(obj.Ship.ID, id);

          // Enginewerte für den neuen Trip anlegen
          ShipEngine.SetEnginesOnStartTrip(obj.ID, obj.Ship.ID);
        }
        // Ends the savepoint, so its writes join the writes that were pending before it.
        Qry.ExecuteUsingTransaction("RELEASE TripInsert");

        if (commit)
          Qry.Commit();

        return id;
      }
      catch (Exception ex)
      {
        // Rolls back to the savepoint before logging. This covers the trip row, the config updates
        // and any engine rows written since the savepoint. The method then returns -1.
        Qry.RollbackTo("TripInsert");
        Console.WriteLine("Insert");
        Console.WriteLine(ex.Message);
        Console.WriteLine(sl.ToString());

        logException(sl.ToString(), ex);
      }
      return -1;
    }

    /// <summary>
    /// Works only for obj.ID &gt; 0. It sets the end location and end time, rewrites the trip's
    /// hours rows from obj.HoursOfMotoring, then copies MotorHoursOnEnd onto the ship's engines. No
    /// savepoint is set, so after an error the writes already made stay pending in the open
    /// transaction and -1 is returned.
    /// </summary>
    public int Update(DV_Trip obj, bool commit)
    {
      if (obj.ID > 0)
      {
        DBAccess.SQLite.DatabaseQuery Qry = Query;
        StringBuilder sl = new StringBuilder();
        try
        {
          // SQL-Statement zusammenbauen
          sl.AppendLine("UPDATE B105_Trips");
          sl.AppendLine(string.Format("SET ToLocation={0}, ToDZ='{1}', EditDZ='{2}'", SQLStr(obj.ToLocation), getUTCTimeString(obj.ToDZ, eTimeAccuracy.exact), getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));
          sl.AppendLine(string.Format("WHERE ID={0}", obj.ID));

          // Ausführung
          onBeforeSqlExec(sl.ToString());

          // retid is the value ExecuteUsingTransaction returns for the update, and it is returned
          // unchanged.
          int retid = Qry.ExecuteUsingTransaction(sl.ToString());

          InsertHoursOfMotoring(obj, false);

          // aktuelle Motorstunden auf dem Schiff setzen
          foreach (DC_HoursOfMotoring hom in obj.MotorHoursOnEnd)
          {
            Engine.UpdateHoursOfMotoring(obj.Ship.ID, hom.Engine.ID, hom.HoursOfMotoring);
          }

          if (commit)
            Qry.Commit();

          return retid;
        }
        catch (Exception ex)
        {
          Console.WriteLine("Update");
          Console.WriteLine(ex.Message);
          Console.WriteLine(sl.ToString());

          logException(sl.ToString(), ex);
        }
      }
      return -1;
    }

    /// <summary>
    /// Both IDs must be positive, otherwise -1 is returned without a query. maxSpeedId is stored in
    /// the MaxSpeed column.
    /// </summary>
    public int UpdateMaxSpeed(int tripId, int maxSpeedId, bool commit)
    {
      if (tripId > 0 && maxSpeedId > 0)
      {
        DBAccess.SQLite.DatabaseQuery Qry = Query;
        StringBuilder sl = new StringBuilder();
        try
        {
          // SQL-Statement zusammenbauen
          sl.AppendLine("UPDATE B105_Trips");
          // The format arguments are maxSpeedId, tripId and the time, so {2} (EditDZ) appears
          // before {1} (ID) in the text.
          sl.AppendLine(string.Format("SET MaxSpeed={0}, EditDZ='{2}' where ID={1}", maxSpeedId, tripId, getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));

          onBeforeSqlExec(sl.ToString());

          // Ausführung
          int retid = Qry.ExecuteUsingTransaction(sl.ToString());

          if (commit)
            Qry.Commit();

          return retid;
        }
        catch (Exception ex)
        {
          Console.WriteLine("UpdateMaxSpeed");
          Console.WriteLine(ex.Message);
          Console.WriteLine(sl.ToString());

          logException(sl.ToString(), ex);
        }
      }
      return -1;
    }

    /// <summary>
    /// Unlike Update, this also changes FromLocation, Territory, Skipper and Status, and it updates
    /// the LastSkipper config. It does not write engine hours back to the ship.
    /// </summary>
    public int UpdateEditedTrip(DV_Trip obj, bool commit)
    {
      if (obj.ID > 0)
      {
        DBAccess.SQLite.DatabaseQuery Qry = Query;
        StringBuilder sl = new StringBuilder();
        try
        {
          // SQL-Statement zusammenbauen
          sl.AppendLine("UPDATE B105_Trips");
          sl.AppendLine(string.Format("SET FromLocation={0}, ToLocation={1}, Territory={2}, Skipper={3}, Status={4}, ToDZ='{5}', EditDZ='{6}'",
                                      SQLStr(obj.FromLocation) // @FromLocationText
                                      , SQLStr(obj.ToLocation) // @ToLocationText,
                                      , obj.Territory.ID // @Territory
                                      , obj.Skipper.ID // @Skipper
                                      , (int) obj.Status // @Status
                                      , getUTCTimeString(obj.ToDZ, eTimeAccuracy.exact) // @ToDZ
                                      , getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact) // @EditDZ
                                      ));
          sl.AppendLine(string.Format("WHERE ID={0}", obj.ID));

          // Ausführung
          onBeforeSqlExec(sl.ToString());

          int retid = Qry.ExecuteUsingTransaction(sl.ToString());

          DV_Config conf = Config.GetConfig(TConfig.LastSkipper);
          conf.I = obj.Skipper.ID;
          Config.Update(conf, false);

          InsertHoursOfMotoring(obj, false);

          if (commit)
            Qry.Commit();

          return retid;
        }
        catch (Exception ex)
        {
          Console.WriteLine("UpdateEditedTrip");
          Console.WriteLine(ex.Message);
          Console.WriteLine(sl.ToString());

          logException(sl.ToString(), ex);
        }
      }
      return -1;
    }
    /// <summary>
    /// Marks the trip inactive (Active=0) instead of removing the row. Queries that filter on
    /// Active=1 then skip it, while GetTrip still finds it. Logentries.DeleteByTripId runs first
    /// and outside the try, so its exceptions reach the caller and the trip update is not run.
    /// </summary>
    public int Delete(int id, bool commit)
    {
      if (id > 0)
      {
        Logentries.DeleteByTripId(id, false);

        DBAccess.SQLite.DatabaseQuery Qry = Query;
        StringBuilder sl = new StringBuilder();
        try
        {
          const int active = 0;
          sl.AppendLine(string.Format("UPDATE B105_Trips SET Active={0}, EditDZ='{2}' WHERE ID={1}", active, id, getUTCTimeString(DateTime.UtcNow, eTimeAccuracy.exact)));

          // Ausführung
          onBeforeSqlExec(sl.ToString());

          int retid = Qry.ExecuteUsingTransaction(sl.ToString());

          if (commit)
            Qry.Commit();

          return retid;
        }
        catch (Exception ex)
        {
          Console.WriteLine("Delete");
          Console.WriteLine(ex.Message);
          Console.WriteLine(sl.ToString());

          logException(sl.ToString(), ex);
        }
      }
      return -1;
    }

    /// <summary>
    /// Copies the IDs of all active configuration rows of the ship into B005_TripShipConf for the
    /// trip, so later changes to the ship's configuration do not change the trip's rows. Returns
    /// the execute result, or -1 on an error.
    /// </summary>
    public int SetTripShipConf(int ShipID, int TripID)
    {
      DBAccess.SQLite.DatabaseQuery Qry = Query;
      StringBuilder sl = new StringBuilder();
      try
      {
        sl.AppendLine("INSERT INTO B005_TripShipConf (ShipConfig, Trip)");
        sl.AppendLine(string.Format("SELECT ID, {0} FROM B004_ShipConfig", TripID));
        sl.AppendLine(string.Format("WHERE (Ship={0}) AND (Active={1})",ShipID, 1));
        onBeforeSqlExec(sl.ToString());
        return Qry.ExecuteUsingTransaction(sl.ToString());
      }
      catch (Exception ex)
      {
        Console.WriteLine("SetTripShipConf");
        Console.WriteLine(ex.Message);
        Console.WriteLine(sl.ToString());
        logException(sl.ToString(), ex);
      }
      return -1;
    }

    /// <summary>
    /// Does the same for the ship's active reservoirs, copying them into B007_ResTripConf.
    /// </summary>
    public int SetResTripConf(int ShipID, int TripID)
    {
      DBAccess.SQLite.DatabaseQuery Qry = Query;
      StringBuilder sl = new StringBuilder();
      try
      {
        sl.AppendLine("INSERT INTO B007_ResTripConf (Reservoir, Trip)");
        sl.AppendLine(string.Format("SELECT ID, {0} FROM B006_Reservoir", TripID));
        sl.AppendLine(string.Format("WHERE (Ship={0}) AND (Active={1})", ShipID, 1));
        onBeforeSqlExec(sl.ToString());
        return Qry.ExecuteUsingTransaction(sl.ToString());
      }
      catch (Exception ex)
      {
        Console.WriteLine("SetResTripConf");
        Console.WriteLine(ex.Message);
        Console.WriteLine(sl.ToString());

        logException(sl.ToString(), ex);
      }
      return -1;
    }
    #region Stunden
    /// <summary>
    /// Replaces rather than appends: all hours rows of the trip are deleted first, then each entry
    /// of Trip.HoursOfMotoring is inserted with its TripID set. There is no try/catch here, so
    /// errors go to the calling method's catch.
    /// </summary>
    private void InsertHoursOfMotoring(DV_Trip Trip, bool commit)
    {
      // aktuelle Motorstunden in aktuelle Trip schreiben
      HoursOfMotoring.Delete(Trip.ID);

      foreach (DC_HoursOfMotoring om in Trip.HoursOfMotoring)
      {
        om.TripID = Trip.ID;

        HoursOfMotoring.Insert(om, false);
      }

      if (commit)
        Commit();
    }
    #endregion

    #region Trip

    /// <summary>
    /// The distance is the spread of the trip-log readings of the active log entries. For readings
    /// 120.5, 123.0 and 131.2 it returns 131.2 - 120.5 = 10.7. Only the minimum and maximum are
    /// kept, so the row order does not change the result.
    /// </summary>
    public double GetTripDistance(int TripID)
    {
      DBAccess.SQLite.DatabaseQuery Qry = Query;
      StringBuilder sl = new StringBuilder();
      try
      {
        sl.AppendLine("SELECT v.Value FROM B100_Log l");
        sl.AppendLine("JOIN VTriplog v ON (v.LogID=l.ID)");
        sl.AppendLine(string.Format("WHERE (l.Trip = {0}) AND l.Active = {1}", TripID, 1));
        sl.AppendLine("ORDER BY l.TripDZ");

        onBeforeSqlExec(sl.ToString());
        OBLEVIODatabaseReader Q = Qry.getReader(sl.ToString());
        double minVal = double.PositiveInfinity;
        double maxVal = double.NegativeInfinity;
        while (Q.getNext())
        {
          double Value = Q.Field("Value").AsDouble;
          minVal = Math.Min(minVal, Value);
          maxVal = Math.Max(maxVal, Value);
        }
        // Both bounds stay infinite only when no row was read. In that case, and after an error, 0
        // is returned.
        if (maxVal != double.NegativeInfinity && minVal != double.PositiveInfinity)
          return maxVal - minVal;
      }
      catch (Exception ex)
      {
        Console.WriteLine("GetTripDistance");
        Console.WriteLine(ex.Message);
        Console.WriteLine(sl.ToString());

        logException(sl.ToString(), ex);
      }
      return 0;
    }

    /// <summary>
    /// Lists active trips whose whole span, FromDZ to ToDZ, lies within the range. Floor and ceil
    /// round the two bounds outward. A translation row matches when it is in the current language,
    /// or when its label ID is 100000 or higher in any language.
    /// </summary>
    public List<DV_TripDetails> GetListeTrips(DateTime vonDZ, DateTime bisDZ)
    {
      List<DV_TripDetails> liste = new List<DV_TripDetails>();

      int LangID = getLanguage;

      DBAccess.SQLite.DatabaseQuery Qry = Query;
      StringBuilder sl = new StringBuilder();
      try
      {
        // HasEngines is the number of hours rows of the trip. The mapper turns it into true when
        // it is above 0.
        sl.AppendLine("SELECT t.ID, t.FromDZ, t.ToDZ, s.[TypeOfDrive], s.ShipName, t.FromLocation, t.ToLocation, tr.Label Revier, (SELECT COUNT(*) FROM B112_HoursOfMotoring hm WHERE t.ID = hm.TripID) HasEngines");
        sl.AppendLine("FROM B105_Trips t");
        sl.AppendLine("JOIN S003_Ships s ON (s.ID=t.Ship)");
        sl.AppendLine("JOIN S005_ParamValue pv ON (t.Territory=pv.ID)");
        sl.AppendLine(string.Format("JOIN S000_Translation tr ON (tr.LabelID=pv.LabelID AND (tr.LangID = {0} OR tr.LabelID >= 100000))", LangID));
        sl.AppendLine(string.Format("WHERE (t.FromDZ >= '{0}' AND t.ToDZ <= '{1}')", getUTCTimeString(vonDZ, eTimeAccuracy.floor), getUTCTimeString(bisDZ, eTimeAccuracy.ceil)));
        sl.AppendLine(string.Format("AND t.Active={0}", 1));
        sl.AppendLine("ORDER BY t.FromDZ");

        onBeforeSqlExec(sl.ToString());

        OBLEVIODatabaseReader Q = Qry.getReader(sl.ToString());
        while (Q.getNext())
        {
          liste.Add(GetTripDetails(Q));
        }
      }
      catch (Exception ex)
      {
        Console.WriteLine("GetListeTrips");
        Console.WriteLine(ex.Message);
        Console.WriteLine(sl.ToString());

        logException(sl.ToString(), ex);
      }

      return liste;
    }

    /// <summary>
    /// Returns an empty DV_TripDetails when tripId &lt;= 0, when the trip is missing or inactive,
    /// when no translation row matches, or on an error.
    /// </summary>
    public DV_TripDetails GetTripDetails(int tripId)
    {
      DV_TripDetails result = new DV_TripDetails();
      if (tripId > 0)
      {
        int LangID = getLanguage;

        DBAccess.SQLite.DatabaseQuery Qry = Query;
        StringBuilder sl = new StringBuilder();
        try
        {
          sl.AppendLine("SELECT t.ID, t.FromDZ, t.ToDZ, s.[TypeOfDrive], s.ShipName, t.FromLocation, t.ToLocation, tr.Label Revier, (SELECT COUNT(*) FROM B112_HoursOfMotoring hm WHERE t.ID = hm.TripID) HasEngines FROM B105_trips t");
          sl.AppendLine("JOIN S003_Ships s ON (s.ID=t.Ship)");
          sl.AppendLine("JOIN S005_ParamValue pv ON (t.Territory=pv.ID)");
          sl.AppendLine(string.Format("JOIN S000_Translation tr ON (tr.LabelID=pv.LabelID AND (tr.LangID = {0} OR tr.LabelID >= 100000))", LangID));
          sl.AppendLine(string.Format("WHERE t.ID={0}", tripId));
          sl.AppendLine(string.Format("AND t.Active={0}", 1));
          onBeforeSqlExec(sl.ToString());

          OBLEVIODatabaseReader Q = Qry.getReader(sl.ToString());
          if (Q.getNext())
          {
            result = GetTripDetails(Q);
          }

        }
        catch (Exception ex)
        {
          Console.WriteLine("GetTripDetails");
          Console.WriteLine(ex.Message);
          Console.WriteLine(sl.ToString());

          logException(sl.ToString(), ex);
        }
      }
      return result;
    }
    /// <summary>
    /// Each row triggers two more queries: the trip distance, and the full track info list, which
    /// is loaded only to check whether it is empty.
    /// </summary>
    private DV_TripDetails GetTripDetails(OBLEVIODatabaseReader q)
    {
      DV_TripDetails TripDetails = new DV_TripDetails();
      {
        TripDetails.ID = q.Field("ID").AsInteger;
        TripDetails.FromLocation = q.Field("FromLocation").AsString;
        TripDetails.ToLocation = q.Field("ToLocation").AsString;
        TripDetails.TypeOfDrive = getDriveType(q.Field("TypeOfDrive").AsInteger);
        TripDetails.ShipName = q.Field("ShipName").AsString;
        TripDetails.Revier = q.Field("Revier").AsString;
        TripDetails.StartDZ = q.Field("FromDZ").AsDateTime;
        TripDetails.ZielDZ = q.Field("ToDZ").AsDateTime;
        TripDetails.HasEngines = q.Field("HasEngines").AsInteger > 0;
        TripDetails.TripDistance = GetTripDistance(TripDetails.ID);
        TripDetails.HasTrackinfo = TrackInfo.GetListeTrackInfo(TripDetails.ID).Count > 0;    // wenn TrackInfos vorhanden
      }
      return TripDetails;
    }

    /// <summary>
    /// Counts active trips overlapping vonDZ..bisDZ. Example: an existing trip 10:00-12:00 and a
    /// new range 11:00-13:00 give a count of 1 through the first pair of tests, because 11:00 lies
    /// between 10:00 and 12:00. A trip lying entirely inside the new range is caught by the second
    /// pair. Returns -1 on an error.
    /// </summary>
    public int GetTripCount(DateTime vonDZ, DateTime bisDZ)
    {
      DBAccess.SQLite.DatabaseQuery Qry = Query;
      StringBuilder sl = new StringBuilder();

      try
      {
        sl.AppendLine("SELECT COUNT(*) Anz FROM B105_Trips");
        // der Zeitraum einer anderen Reise darf nicht innerhalb eines neuen Trips liegen.
        // d.h. sowohl der von als auch der bisDZ des neuen Zeitbereichs darf nicht in einem anderen liegen
        // der alte von und bis DZ darf nicht in den neuen liegen.
        sl.AppendLine("WHERE (((@VonDZ BETWEEN FromDZ AND ToDZ) OR (@BisDZ BETWEEN FromDZ AND ToDZ))");
        sl.AppendLine("   OR ((FromDZ BETWEEN @VonDZ AND @BisDZ) OR (ToDZ BETWEEN @VonDZ AND @BisDZ)))");

        sl.AppendLine(string.Format(" AND (Active = {0})", 1));

        // The markers are replaced in the text by quoted time literals, so the statement has no
        // bound parameters.
        sl.Replace("@VonDZ", SQLStr(getUTCTimeString(vonDZ.ToUniversalTime(), eTimeAccuracy.floor)));
        sl.Replace("@BisDZ", SQLStr(getUTCTimeString(bisDZ.ToUniversalTime(), eTimeAccuracy.ceil)));

        onBeforeSqlExec(sl.ToString());
        OBLEVIODatabaseReader Q = Qry.getReader(sl.ToString());
        if (Q.getNext())
        {
          return Q.Field("Anz").AsInteger;
        }
      }
      catch (Exception ex)
      {
        Console.WriteLine("GetTripCount");
        Console.WriteLine(ex.Message);
        Console.WriteLine(sl.ToString());
        logException(sl.ToString(), ex);
      }
      return -1;
    }
    #endregion


    /// <summary>
    /// Returns the trip of the log entry that GetLastLogentry returns for the current UTC time.
    /// </summary>
    public DV_Trip GetLastTrip()
    {
      return Logentries.GetLastLogentry(DateTime.UtcNow).Trip;
    }

    /// <summary>
    /// There is no Active filter, so inactive trips are still returned. A tripId &lt;= 0, a missing
    /// row or an error gives a new, empty DV_Trip.
    /// </summary>
    public DV_Trip GetTrip(int tripId)
    {
      DV_Trip result = new DV_Trip();
      if (tripId > 0)
      {
        DBAccess.SQLite.DatabaseQuery Qry = Query;
        StringBuilder sl = new StringBuilder();
        try
        {
          sl.AppendLine("SELECT * FROM B105_Trips");
          sl.AppendLine(string.Format("WHERE ID={0}", tripId));
          onBeforeSqlExec(sl.ToString());
          OBLEVIODatabaseReader Q = Qry.getReader(sl.ToString());
          if (Q.getNext())
          {
            return GetTrip(Q);
          }
        }
        catch (Exception ex)
        {
          Console.WriteLine("GetTrip");
          Console.WriteLine(ex.Message);
          Console.WriteLine(sl.ToString());
          logException(sl.ToString(), ex);
        }
      }
      return result;
    }
    /// <summary>
    /// Ship, territory, skipper and hours are each loaded through another connector with its own
    /// query. The ship lookup also receives the trip ID.
    /// </summary>
    private DV_Trip GetTrip(OBLEVIODatabaseReader q)
    {
      DV_Trip result = new DV_Trip();
      {
        result.ID = q.Field("ID").AsInteger;
        result.FromLocation = q.Field("FromLocation").AsString;
        result.FromDZ = q.Field("FromDZ").AsDateTime;
        result.ToLocation = q.Field("ToLocation").AsString;
        result.ToDZ = q.Field("ToDZ").AsDateTime;

        int ship = q.Field("Ship").AsInteger;
        result.Ship = Ships.GetShipById(ship, result.ID);

        int territory = q.Field("Territory").AsInteger;
        result.Territory = ParamValue.GetParamValue(territory);

        int skipper = q.Field("Skipper").AsInteger;
        result.Skipper = Persons.GetPerson(skipper);
        result.HoursOfMotoring = HoursOfMotoring.GetListeHoursOfMotoring(result.ID);

        result.Active = GetActive(q.Field("Active").AsInteger);
        result.Status = GetStatus(q.Field("Status").AsInteger);

        result.CreateDZ = q.Field("CreateDZ").AsDateTime;
        result.EditDZ = q.Field("EditDZ").AsDateTime;
      }
      return result;
    }

    /// <summary>
    /// Reads one row per position of the trip, ordered by TripDZ. The first row supplies the trip
    /// fields and start position, and the last row supplies the end position. Positions are divided
    /// by 60 in SQL. When ToDZ is not later than FromDZ, BisDZ is replaced by CAST(99999 AS
    /// DATETIME). Trips without any position rows give an empty result.
    /// </summary>
    public DC_GoogleTrip GetGoogleTrip(int tripId)
    {
      DC_GoogleTrip result = new DC_GoogleTrip();
      if (tripId > 0)
      {
        int LangID = getLanguage;
        DBAccess.SQLite.DatabaseQuery Qry = Query;
        StringBuilder sl = new StringBuilder();
        try
        {
          sl.AppendLine("SELECT t.ID TripID, t.FromDZ VonDZ, CASE WHEN (t.ToDZ > t.FromDZ) THEN t.ToDZ ELSE CAST(99999 AS DATETIME) END BisDZ,");
          sl.AppendLine("t.FromLocation Startort, t.ToLocation Zielort, s.Shipname Schiffsname,");
          sl.AppendLine("tRevier.Label Revier, CASE WHEN s.TypeOfDrive =1 THEN 'SY' ELSE 'MY' END TypeOfDrive,");
          sl.AppendLine("pos.Latitude / 60 Latitude, pos.Longitude / 60 Longitude");
          sl.AppendLine("FROM B105_Trips t");
          sl.AppendLine("JOIN S003_Ships\t\t\ts\t\t    ON (t.Ship\t\t    = s.ID)");
          sl.AppendLine("JOIN S005_ParamValue\t    pvRevier\tON (pvRevier.ID     = t.Territory)");
          sl.AppendLine("JOIN S000_Translation\ttRevier\t    ON (tRevier.LabelID = pvRevier.LabelID AND (tRevier.LangID = @LangID OR tRevier.LabelID >= 100000))");
          sl.AppendLine("JOIN B100_Log l on (t.id = l.trip)");
          sl.AppendLine("JOIN VPosition pos on (pos.LogID = l.ID)");
          sl.AppendLine("WHERE(t.ID=@TripID)");
          sl.AppendLine("ORDER BY l.TripDZ");

          sl.Replace("@LangID", LangID.ToString());
          sl.Replace("@TripID", tripId.ToString());

          onBeforeSqlExec(sl.ToString());

          OBLEVIODatabaseReader Q = Qry.getReader(sl.ToString());
          List<DC_GoogleTrip> liste = new List<DC_GoogleTrip>();
          while (Q.getNext())
          {
            liste.Add(GetGoogleTrip(Q));
          }
          if (liste.Count > 0)
          {
            result = liste[0];
            // Example: with three rows, the result is row 0, and BisLatitude/BisLongitude are
            // taken from row 2's start position.
            result.BisLatitude = liste[liste.Count - 1].VonLatitude;
            result.BisLongitude = liste[liste.Count - 1].VonLongitude;
          }

        }
        catch (Exception ex)
        {
          Console.WriteLine("GetGoogleTrip");
          Console.WriteLine(ex.Message);
          Console.WriteLine(sl.ToString());
          logException(sl.ToString(), ex);
        }
      }
      return result;
    }

    public List<DC_GoogleTrip> GetListeGoogleTrip(DateTime VonDZ, DateTime BisDZ)
    {
      List<DC_GoogleTrip> liste = new List<DC_GoogleTrip>();

      int LangID = getLanguage;
      DBAccess.SQLite.DatabaseQuery Qry = Query;
      try
      {
        // The IDs come from the Trips connector rather than from this instance. Only active trips
        // starting in the range are included, and each costs one GetGoogleTrip call.
        foreach (int tripId in Trips.GetListeTripIDs(VonDZ, BisDZ, true))
        {
          liste.Add(GetGoogleTrip(tripId));
        }
      }
      catch (Exception ex)
      {
        Console.WriteLine("GetListeGoogleTrip");
        Console.WriteLine(ex.Message);
        logException("GetListeGoogleTrip(DateTime VonDZ, DateTime BisDZ)", ex);
      }
      return liste;
    }
    /// <summary>
    /// GesamtNM is the sum of the motoring and sailing miles that Logentries returns. This lookup
    /// runs for every position row, although GetGoogleTrip(int) keeps only the first row.
    /// </summary>
    private DC_GoogleTrip GetGoogleTrip(OBLEVIODatabaseReader q)
    {
      DC_GoogleTrip result = new DC_GoogleTrip();
      {
        result.TripID = q.Field("TripID").AsInteger;
        result.VonDZ = q.Field("VonDZ").AsDateTime;
        result.BisDZ = q.Field("BisDZ").AsDateTime;
        result.StartOrt = q.Field("Startort").AsString;
        result.ZielOrt = q.Field("Zielort").AsString;
        result.VonLatitude = q.Field("Latitude").AsDouble;
        result.VonLongitude = q.Field("Longitude").AsDouble;

        result.Shipname = q.Field("Schiffsname").AsString;

        double dblMotoringMiles = 0;
        double dblSailingMiles = 0;
        Logentries.GetMotorMiles(result.TripID, out dblMotoringMiles, out dblSailingMiles);
        result.GesamtNM = dblMotoringMiles + dblSailingMiles;
      }
      return result;
    }

    /// <summary>
    /// Filters only on the start date, so a trip that starts inside the range is included even if
    /// it ends after bisdz. Results are ordered by FromDZ.
    /// </summary>
    public List<int> GetListeTripIDs(DateTime vondz, DateTime bisdz, bool onlyActiveTrips)
    {
      List<int> liste = new List<int>();

      DBAccess.SQLite.DatabaseQuery Qry = Query;
      StringBuilder sl = new StringBuilder();
      try
      {
        sl.AppendLine(string.Format("SELECT ID FROM B105_Trips WHERE FromDZ BETWEEN '{0}' AND '{1}'"
                                    , getUTCTimeString(vondz, eTimeAccuracy.floor)
                                    , getUTCTimeString(bisdz, eTimeAccuracy.ceil)
                                    ));
        if (onlyActiveTrips)
        {
          sl.AppendLine(string.Format("AND Active = {0}", 1));
        }
        sl.AppendLine("ORDER BY FromDZ");

        onBeforeSqlExec(sl.ToString());

        OBLEVIODatabaseReader Q = Qry.getReader(sl.ToString());
        while (Q.getNext())
        {
          liste.Add(Q.Field("ID").AsInteger);
        }
      }
      catch (Exception ex)
      {
        Console.WriteLine("GetListeActiveTripIDs");
        Console.WriteLine(ex.Message);
        Console.WriteLine(sl.ToString());
        logException(sl.ToString(), ex);
      }

      return liste;
    }

  } // eoc
}
