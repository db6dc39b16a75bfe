using System.Xml.Serialization;

namespace TripConExportSerialisation
{
    /// <summary>
    /// Defines a Column of the TripCon Database to be exported.
    /// It does not contain the type of all Column-Attributes, 
    /// as for the Export and the import, the data gets parsed as 
    /// Strings.
    /// </summary>
    public class TripConTableColumn
    {
        /// <summary>
        /// Required by XmlSerializer to build instances while reading.
        /// </summary>
        public TripConTableColumn()
        { 
        }

        /// <summary>
        /// Type, Autoincrement and Value stay at their defaults until set separately.
        /// </summary>
        public TripConTableColumn( string name )
        {
            ColumnName = name;
        }

        /// <summary>
        /// The Name of the Column-Attribute
        /// </summary>
        [XmlAttribute("Name")]
        public string ColumnName { get; set; }
        
        /// <summary>
        /// The Type of the Column, as specified in the
        /// database.xml
        /// </summary>
        [XmlAttribute("Type")]
        public string ColumnType { get; set; }
        
        /// <summary>
        /// Determines,whether a column was autoincremented
        /// </summary>
        [XmlAttribute("Autoincrement")]
        public bool ColumnAutoincrement { get; set; }

        /// <summary>
        /// Is the parsed value of the Cell-Attribute to the 
        /// Column-Attribute
        /// </summary>
        [XmlElement("Value")]
        public string ColumnValue { get; set; }

    } // Class TripConTableColumn
}
