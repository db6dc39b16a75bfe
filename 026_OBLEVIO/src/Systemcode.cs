/*
 * Builds a machine code from the serial number of the physical disk that holds the system drive.
 * The constructor expands %SystemDrive%, walks WMI from each disk through its partitions to the
 * logical disks to find the disk's DeviceID, then matches that against Win32_DiskDrive Name to
 * keep a HardDrive record. The two public methods take the Win8 or Win7 form of that serial and
 * hash it with MD5 into a dashed code.
 */
using System;
using System.Management;
using System.Text;
using System.Security.Cryptography;

/**
 * Helper-Class for generating Systemcode.
 * Don't modify this file otherwise the licence/softwarekey will become incorrect!
 */
namespace OBLEVIO
{
    public sealed class Systemcode
    {
        private HardDrive systemHardrive;

        public Systemcode()
        {
            String driveLetter = Environment.ExpandEnvironmentVariables("%SystemDrive%");
            systemHardrive = getSystemHarddrive(driveLetter);
        }

        public String getWin8SystemCode()
        {
            // When no matching disk was found, this unexpanded text itself is hashed. A code is
            // still produced, but it does not depend on any disk.
            String serialNumber = "%SystemDrive%";

            if (systemHardrive != null)
            {
                serialNumber = systemHardrive.Win8SerialNo;
            }

            return getSystemcode(serialNumber);
        }

        public String getWin7SystemCode()
        {
            String serialNumber = "%SystemDrive%";

            if (systemHardrive != null)
            {
                serialNumber = systemHardrive.Win7SerialNo;
            }

            return getSystemcode(serialNumber);
        }

        private static String getSystemcode(String serialnumber)
        {
            // MD5 gives 32 hex characters and the first 25 are split into groups of five.
            // Inserting from the right end first keeps the earlier indexes valid:
            // 0123456789abcdef012345678 becomes 01234-56789-abcde-f0123-45678.
            return getMD5Hash(serialnumber).Substring(0, 25).Insert(20, "-").Insert(15, "-").Insert(10, "-").Insert(5, "-");
        }

        private static String getMD5Hash(String input)
        {
            MD5CryptoServiceProvider md5Hasher = new MD5CryptoServiceProvider();
            byte[] data = md5Hasher.ComputeHash(Encoding.UTF8.GetBytes(input));

            StringBuilder sBuilder = new StringBuilder();

            // Loop through each byte of the hashed data 
            // and format each one as a hexadecimal string.
            for (int i = 0; i < data.Length; i++)
            {
                // Each byte of the 16-byte hash becomes two lowercase hex digits, 32 characters in
                // all.
                sBuilder.Append(data[i].ToString("X2").ToLower());
            }

            // Return the hexadecimal string.
            return sBuilder.ToString();
        }

        private static HardDrive getSystemHarddrive(String driveLetter)
        {
            String phsicalName = getPhysicalName(driveLetter);
            HardDrive hdd = null;

            ManagementObjectSearcher searcher = new ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive");
            ManagementObjectCollection objectCollection = searcher.Get();

            foreach (ManagementObject obj in objectCollection)
            {
                HardDrive tmpdd = new HardDrive();
                tmpdd.PhysicalName = getValue(obj, "Name");
                tmpdd.Model = getValue(obj, "Model");
                tmpdd.Type = getValue(obj, "InterfaceType");
                tmpdd.RawSerialNumber = getValue(obj, "SerialNumber");

                // The first disk whose Name equals the physical name is kept; if none matches,
                // null is returned.
                if (phsicalName.Equals(tmpdd.PhysicalName))
                {
                    hdd = tmpdd;
                    break;
                }
            }

            return hdd;
        }

        private static String getPhysicalName(String driveLetter)
        {

            // WMI logical disk names have the form C:, so a bare letter gets a colon appended.
            if (!driveLetter.EndsWith(":"))
            {
                driveLetter += ":";
            }

            String physicalName = String.Empty;
            using (ManagementClass driveClass = new ManagementClass("Win32_Diskdrive"))
            {
                foreach (ManagementObject disk in driveClass.GetInstances())
                {
                    var partitions = disk.GetRelated("Win32_DiskPartition");
                    foreach (ManagementObject partition in partitions)
                    {
                        var logicDrivers = partition.GetRelated("Win32_LogicalDisk");

                        foreach (var logicDrive in logicDrivers)
                        {
                            if (logicDrive["Name"].Equals(driveLetter))
                            {
                                physicalName = disk["DeviceId"].ToString();
                                // The break leaves only the innermost loop. The scan goes on, so a
                                // later match would replace this value.
                                break;
                            }
                        }
                    }
                }
            }
            return physicalName;
        }

        private static String getValue(ManagementObject obj, string name)
        {
            String value = String.Empty;
            try
            {
                // A missing property, or a null value with ToString called on it, throws. The
                // fallback then uses the object's own text, so the result is never null.
                value = obj[name].ToString();
            }
            catch
            {
                value = obj.ToString();
            }

            return value;
        }
    }
}
