using System.Collections.Generic;
using System.Xml.Serialization;

namespace TripConExportSerialisation
{
    /// <summary>
    /// The root element of the TripCon Data Export-Schema.
    /// It contains the DatabaseVersion, as well as all Tables.
    /// </summary>
    [XmlRoot("TripConDataExport")]
    [XmlInclude( typeof(TripConTable))]
    [XmlInclude( typeof(TripConLizenseInformation))]
    public class TripConDataExport
    {
        /// <summary>
        /// Default written when the caller never sets Version.
        /// </summary>
        private string _version = "1.0";

        /// <summary>
        /// Defines the version of the TripCon Database
        /// </summary>
        [XmlAttribute("Version")]
        public string Version
        {
            get { return _version; }
            set { _version = value; }
        }
        /// <summary>
        /// Contains Tables with serialised Contents, tables are described by an attribute
        /// </summary>
        [XmlArray( "Tables" )]
        [XmlArrayItem( "Table" )]
        public List< TripConTable > Tables { get; set; }

        // constructor
        public TripConDataExport()
	    {
            // Both members are created here so addTable and licinf work on a new export without
            // null checks.
            Tables = new List<TripConTable>();
            // Because licinf is never null by default, a LizenseInformation element is always
            // written, even when empty.
            licinf = new TripConLizenseInformation();
	    }

        /// <summary>
        /// Adds a table to the TripConDataExport 
        /// </summary>
        /// <param name="table"></param>
        public void addTable( TripConTable table )
        {
            // Tables keeps insertion order, which is also the order of Table elements in the XML.
            Tables.Add( table );
        }

        /// <summary>
        /// Additional Information about the Lizenses used
        /// </summary>
        [XmlElement("LizenseInformation")]
        public TripConLizenseInformation licinf
        { 
            // When reading, this holds whatever the XML supplied and stays as the constructor
            // default if the element is absent.
            get; set; 
        }

    } // class TripConDataExport
}
