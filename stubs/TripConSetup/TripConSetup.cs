// Stand-in for the TripCon installer (a setup program that is not part of this code): it installs
// nothing but records its own version as the installed one, in the registry value that
// 042 TripConUpdater reads (HKLM\SOFTWARE\OBLEVIO GmbH\TripCon, Application_Version).
using System;
using System.Reflection;
using Microsoft.Win32;

namespace TripConSetup
{
    internal static class Program
    {
        private static void Main()
        {
            string version = Assembly.GetExecutingAssembly().GetName().Version.ToString();
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\OBLEVIO GmbH\TripCon"))
            {
                key.SetValue("Application_Version", version);
            }
            Console.WriteLine("TripCon " + version + " installed.");
        }
    }
}
