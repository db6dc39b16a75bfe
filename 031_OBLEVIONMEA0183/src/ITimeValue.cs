using System;

namespace OBLEVIO.NMEA0183
{
      /// <summary>
      /// Object to save a value and the time of this value
      /// </summary>
      /// <typeparam name="T"></typeparam>
     public interface ITimeValue<T>
      {
          /// <summary>
          /// Return received UTC-time
          /// </summary>
          /// <returns>received UTC-time</returns>
          DateTime getReceived();

          /// <summary>
          /// Returns the saved value
          /// </summary>
          /// <returns>saved value</returns>
          T getValue();
      }
}
