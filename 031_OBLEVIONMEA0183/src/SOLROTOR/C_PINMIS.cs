/*
 * Accepts parsed PINMIS sentences; add and clearData keep and clear no state.
 */
namespace OBLEVIO.NMEA0183.SOLROTOR
{
    public class C_PINMIS :TrackInfoBase
    {
        public void add(TPINMIS PINMIS)
        { 
            
        }
        public override void clearData()
        {
            
        }
    }
}
