/*
 * Holds licence details, meaning serial numbers, an email and a distributor, that are written as
 * the LizenseInformation element of an export.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace TripConExportSerialisation
{
    public class TripConLizenseInformation
    {
        public TripConLizenseInformation()
	    {
            // Starting with an empty list lets callers add serials without a null check.
            SerialNumbers = new List<string>();
	    }

        [XmlArray("SerialNumbers")]
        [XmlArrayItem("SerialNumber")]
        public List<string> SerialNumbers { get; set; }
        
        [XmlElement("Email")]
        public string Email { get; set; }
        
        [XmlElement("Distributor")]
        public string Distributor { get; set; }

    }
}
