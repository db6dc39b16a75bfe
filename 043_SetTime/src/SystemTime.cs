/*
 * Wraps the Kernel32 clock functions, which exchange time as a structure of eight 16-bit fields,
 * and converts between that structure and DateTime. The DateTime overloads build or read the
 * structure and pass it to the native call of the same name.
 */
using System;
using System.Runtime.InteropServices;


namespace SetTime
{
public class SystemTime
{

    /// <summary>
    /// Field order must match the native layout, because the struct is passed by reference with
    /// default sequential layout.
    /// </summary>
    public struct _SYSTEMTIME
    {
        public ushort wYear;
        public ushort wMonth;
        public ushort wDayOfWeek;
        public ushort wDay;
        public ushort wHour;
        public ushort wMinute;
        public ushort wSecond;
        public ushort wMilliseconds;
    }

    [DllImport("Kernel32.dll")]
    public static extern void GetSystemTime(out _SYSTEMTIME lpSystemTime);
    [DllImport("Kernel32.dll")]
    public static extern bool SetSystemTime(ref _SYSTEMTIME lpSystemTime);

    [DllImport("Kernel32.dll")]
    public static extern void GetLocalTime(out _SYSTEMTIME lpSystemTime);
    [DllImport("Kernel32.dll")]
    public static extern bool SetLocalTime(ref _SYSTEMTIME lpSystemTime);

    public static System.DateTime GetSystemTime()
    {
        _SYSTEMTIME lpSystemTime = new _SYSTEMTIME();
        GetSystemTime(out lpSystemTime);
        return ConvertToDateTime(lpSystemTime);
    }

    public static bool SetSystemTime(ref System.DateTime dt)
    {
        _SYSTEMTIME lpSystemTime = ConvertToSystemTime(dt);
      return  SetSystemTime(ref lpSystemTime);
    }

    public static _SYSTEMTIME ConvertToSystemTime(System.DateTime dt)
    {
        _SYSTEMTIME ret = new _SYSTEMTIME();
        ret.wYear = Convert.ToUInt16(dt.Year);
        ret.wDay = Convert.ToUInt16(dt.Day);
        // Cast rather than converted because DayOfWeek is an enum; both it and the native field
        // count Sunday as 0.
        ret.wDayOfWeek = (ushort)dt.DayOfWeek;
        ret.wHour = Convert.ToUInt16(dt.Hour);
        ret.wSecond = Convert.ToUInt16(dt.Second);
        ret.wMinute = Convert.ToUInt16(dt.Minute);
        ret.wMonth = Convert.ToUInt16(dt.Month);
        ret.wMilliseconds = Convert.ToUInt16(dt.Millisecond);
        return ret;
    }
    public static System.DateTime ConvertToDateTime(_SYSTEMTIME dt)
    {
        // wDayOfWeek is ignored here, and the DateTime has Unspecified kind even when the fields
        // hold UTC.
        System.DateTime ret = new DateTime(dt.wYear, dt.wMonth, dt.wDay, dt.wHour, dt.wMinute, dt.wSecond, dt.wMilliseconds);
        return ret;
    }

}
}
