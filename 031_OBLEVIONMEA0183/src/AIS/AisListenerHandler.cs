using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Delegate for AisListenerEventArgs
    /// </summary>
    /// <param name="o">Sender</param>
    /// <param name="e">AisListenerEventArgs</param>
    public delegate void AisListenerHandler(object o, AisListenerEventArgs e);

}
