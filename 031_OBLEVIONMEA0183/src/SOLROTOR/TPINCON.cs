/*
 * Parses PINCON connection-state sentences into a nullable flag and builds the start and end
 * connection sentences.
 */
using System;

namespace OBLEVIO.NMEA0183.SOLROTOR
{
    /// <summary>
    /// $PINCON,STATE - defines the connection state
    /// STATE C = connected
    ///       N = not connected
    /// </summary>
    public class TPINCON : AbstractNMEAData
    {
        public bool? connectionState;

        public TPINCON(string data)
            : base(data)
        {

        }

        protected override void parse()
        {
            string[] param = cutCRC().Split(',');
            // Only the exact uppercase letters C and N set the state; any other letter leaves
            // connectionState null.
            switch (getParam(param, 1))
            {
                case "C":
                    this.connectionState = true;
                    break;
                case "N":
                    this.connectionState = false;
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Builds $PINCON,S through addCRC and ends it with CR LF; CreateEndConnection does the
        /// same with E.
        /// </summary>
        public static string CreateStartConnection()
        {
            return addCRC("$PINCON,S")+"\r\n";
        }
        public static string CreateEndConnection()
        {
            return addCRC("$PINCON,E") + "\r\n";
        }
    }
}
