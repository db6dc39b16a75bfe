using System;

/**
 * Helper-Class for generating Systemcode.
 * Don't modify this file otherwise the licence/softwarekey will become incorrect!
 */
namespace OBLEVIO
{
    /// <summary>
    /// Disk details read through WMI, plus the serial in the two forms the licence code uses.
    /// </summary>
    public class HardDrive
    {
        private String physicalName;
        private String model;
        private String type;
        private String rawSerialNumber;

        /// <summary>
        /// Gets/sets the physical name of the harddrive
        /// </summary>
        public String PhysicalName
        {
            get { return physicalName; }
            set { this.physicalName = value; }
        }
        /// <summary>
        /// Gets/sets the model of the hardrive
        /// </summary>
        public String Model
        {
            get { return model; }
            set { this.model = value; }
        }
        /// <summary>
        /// Gets/sets the hardrive type
        /// </summary>
        public String Type
        {
            get { return type; }
            set { this.type = value; }
        }
        /// <summary>
        /// Gets/sets the serial number
        /// </summary>
        public String RawSerialNumber
        {
            get { return rawSerialNumber; }
            set { this.rawSerialNumber = value; }
        }

        /// <summary>
        /// Gets the Windows8 serial
        /// </summary>
        public String Win8SerialNo
        {
            // On Windows 8 and later the raw serial is used trimmed; before that the raw value is
            // hex and is decoded. Empty when the raw serial is empty.
            get
            {
                String serialNo = String.Empty;
                if (!String.IsNullOrEmpty(RawSerialNumber))
                {
                    if (isWindows8OrGreater())
                    {
                        serialNo = RawSerialNumber.Trim();
                    }
                    else
                    {
                        serialNo = convertSerialnumberFromHexToString(RawSerialNumber);
                    }
                }
                return serialNo;
            }
        }

        /// <summary>
        /// Gets the Windows7 Serial
        /// </summary>
        public String Win7SerialNo
        {
            // Returns the raw serial before Windows 8; from Windows 8 it is re-encoded as
            // swapped-pair hex to match the older form.
            get
            {
                String serialNo = RawSerialNumber;
                if (isWindows8OrGreater())
                {
                    serialNo = convertSerialnumberFromStringToHex(RawSerialNumber);
                }
                return serialNo;
            }
        }

        /// <summary>
        /// Check if the os is Windows8 our newer
        /// </summary>
        /// <returns>false if not windows8 or later</returns>
        public static bool isWindows8OrGreater()
        {
            var osversion = Environment.OSVersion;
            var version = osversion.Version;

            // Only the major number at least 6 and the minor at least 2 pass, so 10.0 gives false
            // because its minor is 0.
            return (!(version.Major < 6) && !(version.Minor < Convert.ToInt32(2)));
        }

        /// <summary>
        /// Convert a systemserialnumber in a string representation to a serialnumber in hex representation
        /// </summary>
        private String convertSerialnumberFromStringToHex(String value)
        {
            String serialNumber = String.Empty;

            if (!String.IsNullOrEmpty(value))
            {
                // Forced to exactly 20 characters, padded with spaces or cut, giving 40 hex
                // digits.
                value = value.PadRight(20);
                if (value.Length > 20)
                {
                    value = value.Substring(0, 20);
                }

                String hex_1, hex_2;
                hex_1 = String.Empty;
                hex_2 = String.Empty;

                for (int i = 0; i <= value.Length - 1; i = i + 2)
                {

                    int chr = (int) value[i];
                    hex_2 = chr.ToString("X2");

                    chr = (int)value[i + 1];
                    hex_1 = chr.ToString("X2");

                    // Each pair of characters is written second first. Example: "AB" gives "4241".
                    serialNumber += hex_1 + hex_2;
                }
            }

            return serialNumber;
        }

        /// <summary>
        /// Convert a systemserialnumber in a hex representation to a serialnumber in stringrepresentation
        /// </summary>
        private static String convertSerialnumberFromHexToString(String value)
        {
            String serialNumber = String.Empty;
            String hex_1, hex_2;
            int length = 0;
            hex_1 = String.Empty;
            hex_2 = String.Empty;

            try
            {
                // Reads four hex digits at a time and swaps each decoded pair. An odd-length or
                // non-hex input falls into the catch, which returns the undecoded remainder.
                while (!String.IsNullOrEmpty(value))
                {
                    String hexstr_1 = value.Substring(0, 2);
                    value = value.Substring(2);
                    hex_1 = System.Char.ConvertFromUtf32(Convert.ToByte(hexstr_1, 16));

                    String hexstr_2 = value.Substring(0, 2);
                    value = value.Substring(2);
                    hex_2 = System.Char.ConvertFromUtf32(Convert.ToByte(hexstr_2, 16));

                    length += 2;

                    serialNumber = serialNumber + hex_2 + hex_1;
                }
            }
            catch (Exception)
            {
                serialNumber = value;
            }

            return serialNumber.Trim();
        }
    }
}
