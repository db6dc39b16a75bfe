/*
 * Declares a single method, ClearData, for NMEA data holders to implement.
 */
namespace OBLEVIO.NMEA0183
{
    public interface INMEADataBase
    {
        void ClearData();
    }
    
}
