// Typed data set ds_Refueling: one row per refuelling of the ship.
// Written from the columns the fuel report fills (the designer file was not in the first commit).
using System;
using System.Data;

namespace FuelReport
{
    public class ds_Refueling : DataSet
    {
        public ds_Refueling() : base("ds_Refueling")
        {
            DataTable t = new DataTable("tbl_Refueling");
            t.Columns.Add("TimeOfRefuel", typeof(DateTime));
            t.Columns.Add("Quantity", typeof(string));
            t.Columns.Add("Tankful", typeof(string));
            t.Columns.Add("Average", typeof(string));
            t.Columns.Add("EngineHours", typeof(string));
            Tables.Add(t);
        }
    }
}
