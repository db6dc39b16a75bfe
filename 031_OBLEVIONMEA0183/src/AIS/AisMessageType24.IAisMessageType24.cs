using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// The members of IAisMessageType24 beyond those that AisMessageType24.cs decodes by part
    /// number: vendor id, model and serial are read there with part B, the rest stays 0.
    /// </summary>
    public partial class AisMessageType24 : AbstractAISData, IAisMessageType24
    {
        int spare1;
        string vendorid;
        uint model;
        uint serial;
        uint mothership_mmsi;

        #region IAisMessageType24 Member

        public int Spare1
        {
            get { return this.spare1; }
        }

        public string VendorId
        {
            get { return this.vendorid; }
        }

        public uint Model
        {
            get { return this.model; }
        }

        public uint Serial
        {
            get { return this.serial; }
        }

        public uint Mothership_MMSI
        {
            get { return this.mothership_mmsi; }
        }

        public int Spare2
        {
            get { return (int)this.spare; }
        }

        #endregion
    }
}
