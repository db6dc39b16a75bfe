using System;
using System.Runtime.InteropServices;
using System.Text;
using System.ComponentModel;
using System.Windows.Forms;

namespace WIBReaderDll
{
    public class WIB
    {
        #region Structs & Enums

        public enum eDevice
        {
            no_target,
            wib1,
            wib2,
            wib2b,
            wib2bx,
            wib2d,
            wib3,
            wibe,
            wib3s,
            wib4s,

            // The names TripCon uses for the same devices.
            WIBold = wib1,
            WIBstore = wib2,
            WIBMinus = wib2b,
            WIB = wib3,
            WIBPlus1 = wib3s,
            WIBPlus2 = wib4s
        }

        public enum eTypeOfMessage
        {
            DWD_GERMAN,
            DWD_ENGLISH,
            NAVTEX490,
            NAVTEX518,
            DWD_FAX,
            NORTHWOOD_FAX,
            BAROGRAPH,
            NEW_ORLEANS_FAX,
            BOSTON_FAX,
            HALIFAX_FAX,
            TEMPERATURE,
            PRESSURE,

            // The names TripCon uses for the same kinds of message.
            Wetter = DWD_GERMAN,
            Sonstiges = NAVTEX490,
            Message = NAVTEX518,
            MSLP = DWD_FAX,
            Luftdruck = BAROGRAPH
        }

        /// <summary>
        /// Pack = 1 with a 4-byte float and six bytes gives a 10-byte layout; WIBGetBaroDataElement
        /// allocates exactly 10 bytes for it, so adding a field means changing both.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        public struct TBaroDataElement
        {
            public float Pressure;
            public byte Hour;
            public byte Minute;
            public byte Second;
            public byte Day;
            public byte Month;
            public byte Year;

            public DateTime dt
            {
                get
                {
                    DateTime vRet = DateTime.MinValue;

                    try
                    {
                        // Year is stored as years after 2000, so 24 becomes 2024. Invalid fields
                        // such as Month = 0 make the constructor throw, and the getter then
                        // returns DateTime.MinValue instead of failing.
                        vRet = new DateTime(Year + 2000, Month, Day, Hour, Minute, Second);
                    }
                    catch (Exception)
                    {
                    }

                    return vRet;
                }
                set
                {
                    // Takes the year's digits from the third onward, so 2024 becomes 24. This
                    // assumes a four-digit year; a year like 1999 gives 99, which the getter reads
                    // back as 2099.
                    this.Year = byte.Parse(value.Year.ToString().Substring(2));
                    this.Month = (byte)value.Month;
                    this.Day = (byte)value.Day;

                    this.Hour = (byte)value.Hour;
                    this.Minute = (byte)value.Minute;
                    this.Second = (byte)value.Second;
                }
            }
        }

        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        public struct TMsgHead
        {
            [MarshalAs(UnmanagedType.ByValArray, SizeConst = 6)]
            private char[] _ID;
            private int _Count;
            private double _Time;

            public string ID
            {
                get
                {
                    string vRet = string.Empty;

                    foreach (char x in this._ID)
                    {
                        if (x == 0)
                        {
                            break;
                        }

                        vRet += x.ToString();
                    }

                    return vRet;
                }
            }

            public int Count
            {
                get
                {
                    return _Count;
                }
            }

            public double Timestamp
            {
                get
                {
                    return _Time;
                }
            }
        }

        #endregion

        #region FormulasBaerometric

        /// <summary>
        /// Constants of the barometric formula: a is the temperature lapse rate in K/m, g is
        /// gravity in m/s², R is the gas constant of dry air in J/(kg·K), T is 0 °C in kelvin, and
        /// Ch is the weight of the vapour-pressure term.
        /// </summary>
        private const double default_hPa = 1013.25;
        private const double a = 0.0065;
        private const double g = 9.80665;
        private const double R = 287.05;
        private const double T = 273.15;
        private const double Ch = 0.12;

        #endregion

        #region Helper

        /// <summary>
        /// Remembers the device from the last open. Every read and close checks it, and no_target
        /// means no connection is open.
        /// </summary>
        static WIB.eDevice lastDevice = eDevice.no_target;

        [DllImport("wibdll.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Winapi)]
        private static extern eDevice WibOpenDevice();

        [DllImport("wibdll.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Winapi)]
        private static extern void WibCloseDevice();

        [DllImport("wibdll.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Winapi)]
        public static extern void WibReadAllDataFromDevice();

        [DllImport("wibdll.dll", CallingConvention = CallingConvention.Winapi)]
        public static extern int WibGetCountOfMessages(eTypeOfMessage TypeOfMessage);

        [DllImport("wibdll.dll", CallingConvention = CallingConvention.Winapi)]
        public static extern int WibGetMessageHead(eTypeOfMessage TypeOfMessage, int Index, ref TMsgHead MsgHead);

        [DllImport("wibdll.dll", CallingConvention = CallingConvention.Winapi)]
        public static extern int WibGetMessageHead(eTypeOfMessage TypeOfMessage, int Index, IntPtr MsgHead);

        [DllImport("wibdll.dll", CallingConvention = CallingConvention.Winapi)]
        public static extern int WibGetMessage(eTypeOfMessage TypeOfMessage, int Index, IntPtr MsgData);

        #endregion

        #region Function

        /// <summary>
        /// Diese Funktion öffnet die Verbindung mit dem WIB.
        /// </summary>
        /// <returns>Art des geöffneten Empfängers</returns>
        public static eDevice OpenWibDevice()
        {
            // Reset before the call so that a failing native call (for example a missing DLL)
            // leaves no_target rather than a stale device.
            lastDevice = eDevice.no_target;
            try
            {
                lastDevice = WibOpenDevice();
            }
            catch (Exception)
            {
            }

            return lastDevice;
        }

        /// <summary>
        /// Diese Funktion trennt die Software-Verbindung mit dem WIB.
        /// </summary>
        public static void CloseWIBDevice()
        {
            try
            {
                // Closes only what OpenWibDevice opened, so a second call does nothing.
                if (lastDevice != eDevice.no_target)
                {
                    WibCloseDevice();
                    lastDevice = eDevice.no_target;
                }
            }
            catch (AccessViolationException)
            {
                // here is something extrem wrong!
                lastDevice = eDevice.no_target;
            }
        }

        /// <summary>
        /// Diese Funktion liest alle Daten die der WIB im RAM zwischen speichert aus.
        /// </summary>
        public static void ReadAllDataFromDevice()
        {
            // The native read blocks, so it runs on a worker while this thread keeps pumping UI
            // messages. The caller still returns only when the read has finished.
            BackgroundWorker vBW = new BackgroundWorker();
            vBW.DoWork += new DoWorkEventHandler(_WibReadAllDataFromDevice);

            vBW.RunWorkerAsync();

            while (vBW.IsBusy)
            {
                Application.DoEvents();
            }
        }

        private static void _WibReadAllDataFromDevice(object sender, EventArgs e)
        {
            WibReadAllDataFromDevice();
        }

        /// <summary>
        /// Diese Funktion liest die insgesamt empfangenen Nachrichten aus dem WIB aus.
        /// </summary>
        /// <param name="TypeOfMessage">Nachrichtentyp</param>
        /// <param name="Index">Index der Nachricht welche gefordert wird</param>
        /// <returns></returns>
        public static string WIBGetMessage(eTypeOfMessage TypeOfMessage, int Index)
        {
            string vRet = string.Empty;

            try
            {
                // Wir überlassen dies .NET:
                byte[] x = new byte[0x10000];
                GCHandle vGC = GCHandle.Alloc(x, GCHandleType.Pinned);
                IntPtr vHandle;
                vHandle = vGC.AddrOfPinnedObject();

                WibGetMessage(TypeOfMessage, Index, vHandle);

                // Decodes the whole buffer including unused zero bytes; MyTrim strips those,
                // because it treats every character at or below a space as whitespace.
                string vStr = Encoding.ASCII.GetString(x);

                // Not reached if the call or decoding throws, in which case the handle stays
                // pinned.
                vGC.Free();

                // und gehen auf das Ergebnis über:
                vRet = vStr;
            }
            catch (Exception)
            {
            }

            // Any exception yields an empty string, so callers cannot tell a failure from an empty
            // message.
            return MyTrim(vRet);
        }

        /// <summary>
        /// Diese Funktion liest ein Barogramm Element
        /// </summary>
        /// <param name="Index"></param>
        /// <returns></returns>
        public static TBaroDataElement WIBGetBaroDataElement(int Index)
        {
            TBaroDataElement vRet = new TBaroDataElement();

            try
            {
                // Ten bytes matches the packed size of TBaroDataElement. If the read fails, the
                // default element is returned with Pressure 0 and a date of MinValue.
                IntPtr vP = Marshal.AllocHGlobal(10);
                WibGetMessage(eTypeOfMessage.BAROGRAPH, Index, vP);
                vRet = (TBaroDataElement)Marshal.PtrToStructure(vP, typeof(TBaroDataElement));
                Marshal.FreeHGlobal(vP);
            }
            catch (Exception)
            {
            }

            return vRet;
        }

        /// <summary>
        /// Diese Funktion ließt die aktuelle Temperatur, die der WIB aufgezeichnet hat.
        /// </summary>
        /// <returns>WIB Temperatur</returns>
        public static float WIBGetCurrentTemperature()
        {
            float vRet = float.NaN;

            // Locks on the type so that temperature and pressure reads never interleave their
            // open, read and close on the shared lastDevice.
            lock (typeof(WIB))
            {
                // Reuses an open connection and leaves it open. Otherwise it opens a connection
                // just for this read and closes it again.
                if (lastDevice != eDevice.no_target)
                {
                    vRet = getCurrentTemperature();
                }
                else if(OpenWibDevice() != eDevice.no_target)
                {
                    vRet = getCurrentTemperature();
                    CloseWIBDevice();
                }
            }

            return vRet;
        }

        /// <summary>
        /// Diese Funktion ließt die aktuelle Temperatur, die der WIB aufgezeichnet hat.
        /// </summary>
        /// <returns>WIB Temperatur</returns>
        private static float getCurrentTemperature()
        {
            float vRet = float.NaN;

            // wib1 and wib2 have no sensor readout and give NaN without calling the native side.
            switch(lastDevice)
            {
                case eDevice.no_target:
                case eDevice.wib1:
                case eDevice.wib2:
                    return vRet;
            }

            try
            {
                // The native call writes one 4-byte float.
                IntPtr vP = Marshal.AllocHGlobal(4);
                WibGetMessage(eTypeOfMessage.TEMPERATURE, 0, vP);
                vRet = (float)Marshal.PtrToStructure(vP, typeof(float));
                Marshal.FreeHGlobal(vP);
            }
            catch (Exception)
            {
            }

            return vRet;
        }

        /// <summary>
        /// Diese Funktion ließt der aktuelle Luftdruck des WIB. Wenn EnableAutoHeightCorrection auf true steht, wird der Druck auf Meereshöhe umgerechnet. Entsprechende Höheninformationen werden von der entsprechenden Wetterstation benötigt.
        /// </summary>
        /// <param name="EnableAutoHeightCorrection">Aktiviert die automatische Meereshöhenumrechnung</param>
        /// <param name="BarometerHeightNN">Höhe der Luftdruckmessung in Metern über dem Meeresspiegel</param>
        /// <returns>Luftdruck (QNH) in hPa umgerechnet</returns>
        public static float WIBGetCurrentPressure(Boolean EnableAutoHeightCorrection, double BarometerHeightNN)
        {
            float vRet = float.NaN;

            eDevice vDevice = eDevice.no_target;

            lock (typeof(WIB))
            {
                if (lastDevice != eDevice.no_target)
                {
                    vDevice = lastDevice;
                    vRet = getCurrentPressure();
                }
                else
                {
                    vDevice = OpenWibDevice();

                    if (vDevice != eDevice.no_target)
                    {
                        vRet = getCurrentPressure();
                        CloseWIBDevice();
                    }
                }
            }

            // Correction runs even when the read gave NaN, and NaN then passes through the formula
            // unchanged.
            if (EnableAutoHeightCorrection)
            {
                vRet = getCorrectedPressure(vDevice, vRet, BarometerHeightNN);
            }

            return vRet;
        }

        /// <summary>
        /// Diese Funktion ließt den aktuellen Luftdruck des WIB.
        /// </summary>
        /// <returns>Luftdruck in hPa</returns>
        private static float getCurrentPressure()
        {
            float vRet = float.NaN;

            switch(lastDevice)
            {
                case eDevice.no_target:
                case eDevice.wib1:
                case eDevice.wib2:
                    return vRet;
            }

            try
            {
                IntPtr vP = Marshal.AllocHGlobal(4);
                WibGetMessage(eTypeOfMessage.PRESSURE, 0, vP);
                vRet = (float)Marshal.PtrToStructure(vP, typeof(float));
                Marshal.FreeHGlobal(vP);
            }
            catch (Exception)
            {
            }

            return vRet;
        }

        /// <summary>
        /// Funktion liefert einen String ohne vorangehenden und abschließenden Spaces, Unicode: $20, $9, $A, $C und $D 
        /// </summary>
        /// <param name="Value"></param>
        /// <returns></returns>
        private static string MyTrim(string Value)
        {
            if (string.IsNullOrEmpty(Value))
            {
                return string.Empty;
            }

            int vPosLeft = 0;
            int vPosRight = Value.Length - 1;

            string vRet = string.Empty;

            // Anything at or below U+0020 counts as blank, which covers all control characters
            // including NUL as well as spaces.
            for (; vPosLeft <= vPosRight; vPosLeft++)
            {
                if (Value[vPosLeft] > ' ')
                {
                    break;
                }
            }

            // The string is only blanks; returning here also keeps the right-hand loop from
            // running past index 0.
            if (!(vPosLeft <= vPosRight))
            {
                vRet = string.Empty;
                return vRet;
            }

            // It stops safely because the left scan has already found a character above a space at
            // vPosLeft.
            for (int i = vPosRight; Value[i] <= ' '; i--)
            {
                vPosRight--;
            }

            vRet = Value.Substring(vPosLeft, vPosRight - vPosLeft + 1);

            return vRet;
        }

        #endregion

        #region FormulasBaerometricCorrection

        /// <summary>
        /// Diese Funktion macht die Kelvin Umrechnung.
        /// </summary>
        /// <param name="celsius">Temperatur in °C</param>
        private static double getTempInKelvin(double celsius)
        {
            return celsius + T;
        }

        /// <summary>
        /// Approximates the water-vapour pressure E in hPa at the given temperature, using a
        /// separate fit below and above 9.1 °C. At 0 °C it gives 5.6402 × 0.9084 ≈ 5.12.
        /// </summary>
        private static double getChE(double celsius)
        {
            double x = 0;

            if (celsius < 9.1)
            {
                x = 5.6402 * (-0.0916 + Math.Exp(0.06 * celsius));
            }
            else
            {
                x = 18.2194 * (1.0463 - Math.Exp(-0.0666 * celsius));
            }

            return x;
        }

        /// <summary>
        /// Diese Funktion berechnet den Exponenten für die Funktion, die den Luftdruck auf Meereshöhe zurückrechnet.
        /// </summary>
        /// <param name="celsius">Temperatur (wo) in °C</param>
        /// <param name="height_NN">Höhe (über Meeresspiegel) in Metern</param>
        /// <returns>Exponent</returns>
        private static double getExponent(double celsius, double height_NN)
        {
            // Computes x = g·h / (R·(T_K + Ch·E + a·h/2)), where a·h/2 raises the station
            // temperature to the mean over the air column. For example, 15 °C at 100 m gives
            // 980.665 / (287.05 × (288.15 + 0.12·16.9 + 0.325)) ≈ 0.01177.
            return (height_NN * g) / (R * (getTempInKelvin(celsius) + Ch * getChE(celsius) + ((a * height_NN / 2))));
        }

        /// <summary>
        /// Diese Funktion ist die sogenannte Barometerhöhenformel.
        /// </summary>
        /// <param name="pressure">Luftdruck (wo) in hPa</param>
        /// <param name="celsius">Temperatur (wo) in °C</param>
        /// <param name="height_NN">Höhe (über Meeresspiegel) in Meter</param>
        /// <returns>Luftdruck (wo) in hPa,  korrigiert</returns>
        private static double getCorrectedPressure(double pressure, double celsius, double height_NN)
        {
            double exponent = getExponent(celsius, height_NN);
            // Reduces to sea level with p·e^x; for the example above, 1000 hPa becomes about
            // 1011.8 hPa.
            return (pressure * Math.Exp(exponent));
        }

        /// <summary>
        /// Berechnet den korrigierten Luftdruck
        /// </summary>
        /// <param name="device">Version des WIB</param>
        /// <param name="pressure">Luftdruck zuvor</param>
        /// <param name="height_NN">Höhe in Metern</param>
        /// <returns></returns>
        public static float getCorrectedPressure(eDevice device, double pressure, double height_NN)
        {
            double vRet = pressure;

            // Heights of zero or less return the input unchanged.
            if (height_NN > 0)
            {
                double temp;

                switch (device)
                {
                    // For these devices, and for no_target, the pressure is returned without
                    // correction.
                    case eDevice.no_target:
                    case eDevice.wib2d:
                    case eDevice.wib3s:
                    case eDevice.wib4s:
                        return (float)vRet;
                }

                // Needs a temperature from the device, which may open and close a connection. On
                // wib1 and wib2 this is NaN, so the corrected result is NaN too.
                temp = WIBGetCurrentTemperature();

                vRet = getCorrectedPressure(pressure, temp, height_NN);
            }

            return (float)vRet;
        }

        #endregion
    }

}
