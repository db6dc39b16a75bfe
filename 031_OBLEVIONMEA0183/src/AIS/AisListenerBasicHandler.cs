/*
 * Declares the delegate used to pass AisListenerBasicEventArgs to subscribers.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    public delegate void AisListenerBasicHandler(object o, AisListenerBasicEventArgs e);
}
