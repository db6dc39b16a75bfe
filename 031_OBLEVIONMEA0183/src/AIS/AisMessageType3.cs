/*
 * Builds type 3 messages entirely through AisMessageType1's constructor and adds no members.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    public class AisMessageType3 : AisMessageType1
    {
        public AisMessageType3(AbstractAISData universal)
            : base(universal)
        { }

    }
}
