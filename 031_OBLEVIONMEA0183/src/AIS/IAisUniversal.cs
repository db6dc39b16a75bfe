/*
 * Declares the sentence and header fields common to every AIS message. The fragment count,
 * fragment number and sequential id are what the AIVDM and AIVDO collectors use to join fragments.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Universal information in all aisMessages
    /// </summary>
    public interface IAisUniversal
    {
        int CountOfFragments { get; }

        int FragmentNumber { get; }

        int SequentialMessageId { get; }

        string AisChannel { get; }

        string BitStream { get; }

        int MessageType { get; }

        string DataPayload { get; }

        int RequiredFillBits { get; }

        uint Repeat { get; }

        uint MMSI { get; }

        string getRawdata();
    }
}
