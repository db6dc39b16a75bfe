using System.Collections.Generic;
using System.Xml.Serialization;

namespace TripConExportSerialisation
{
    /// <summary>
    /// A data-container of the TripCon Database
    /// It decribes a Table and can contain a number of Rows,
    /// which in turn contain the key-values of the Columns
    /// </summary>
    [XmlInclude(typeof(TripConTableRow))]
    public class TripConTable
    {
        /// <summary>
        /// Used by XmlSerializer; leaves Rows null, so addRow throws on an instance made this way
        /// until Rows is set.
        /// </summary>
        public TripConTable()
        {
        }

        /// <summary>
        /// Only this constructor creates the Rows list.
        /// </summary>
        public TripConTable(string name)
        {
            Rows = new List<TripConTableRow>();
            TableName = name;
        }

        /// <summary>
        /// The Name of this Table
        /// </summary>
        [XmlAttribute("Name")]
        public string TableName { get; set; }
        
        /// <summary>
        /// The number of elements in the column
        /// </summary>
        [XmlAttribute("Rowcount")]
        public int Rowcount { get; set; }
        
        /// <summary>
        /// Contains a list of TripConTableRows
        /// </summary>
        [XmlArray("Rows")]
        [XmlArrayItem("Row")]
        public List<TripConTableRow> Rows { get; set; }

        public void addRow(TripConTableRow row)
        {
            // Appends in call order; duplicates are not checked.
            Rows.Add(row);
        }

    } // class TripConTable
}
