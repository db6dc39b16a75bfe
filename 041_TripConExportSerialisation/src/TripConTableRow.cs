using System.Collections.Generic;
using System.Xml.Serialization;

namespace TripConExportSerialisation
{
    /// <summary>
    /// The second datacontainer of the TripCon Database Export Schema.
    /// Here a Row in a Table is defined with its Columns
    /// </summary>
    [XmlInclude( typeof(TripConTableColumn))]
    public class TripConTableRow
    {
        public TripConTableRow()
        {
            // Created here so addColumn works straight away on a new row.
            Columns = new List<TripConTableColumn>();
        }

        /// <summary>
        /// Defines the Columns of the Row, which are defined by a TripConTableColumn(
        /// with the properties Name, Type, Autoincrement and its value)
        /// </summary>
        [XmlArray("Columns")]
        [XmlArrayItem("Column")]
        public List<TripConTableColumn> Columns { get; set; }

        public void addColumn( TripConTableColumn column )
        {
            // Order of addColumn calls is the order of Column elements within the row.
            Columns.Add( column );
        }

    }
}
