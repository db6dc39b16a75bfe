/*
 * Moves the system clock by the seconds given in the first argument, reading UTC, adding the
 * offset and writing it back.
 */
using SetTime;
using System;

namespace SetTime
{
    class Program
    {
        static void Main(string[] args)
        {
            if (args.Length > 0)
            {
                int seconds = 0;
                // An unparsable argument leaves 0 and skips the change; "-30" moves the clock back
                // 30 seconds.
                int.TryParse(args[0], out seconds);
                if (seconds != 0)
                {
                    DateTime actTime = SystemTime.GetSystemTime();
                    actTime = actTime.AddSeconds(seconds);
                    bool ret = SystemTime.SetSystemTime(ref actTime);
                    if (!ret)
                    {
                        System.Exception exc = new Exception("Die Systemzeit konnte nicht gesetzt werden.");
                        throw exc;
                    }
                }
            }
        }
    }
}
