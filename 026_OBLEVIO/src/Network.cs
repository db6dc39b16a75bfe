/*
 * Sends one ping with Ping.Send's default timeout and reports whether the reply status was
 * Success. Null or empty input, or any exception, gives false.
 */
using System.Net.NetworkInformation;

namespace OBLEVIO
{
    public static class Network
    {
        public static bool ping(string IPAddressOrHostname)
        {
            try
            {
                if (!string.IsNullOrEmpty(IPAddressOrHostname))
                {
                    var pingSender = new Ping();
                    var reply = pingSender.Send(IPAddressOrHostname);
                    return (reply.Status == IPStatus.Success);
                }
            }
            catch
            {
                return false;
            }
            return false;
        }
    }
}
