using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace OBLEVIO.Common
{
    /// <summary>
    /// Reads special folder paths from the Explorer "Shell Folders" registry key. The result is
    /// whatever string the registry holds there, with no check that the folder exists.
    /// </summary>
    public class SpecialFolders
    {

        // Diese Klasse findet die Pfade für besondere Ordner in dern Registry.
        // Die Ordner können sowohl im aktuellen HKEY User sein, falls das impersonating benutzt wird, als auch im 
        // "CURRENT_USER" des aktuellen Rechners. Das exakte schreiben des Pfades ist wichtig.
        // Rückgabe ist ein String.
        // Zum Aufrufen einfch die Klasse "SpecialFolders" mit dem gewünschten Ordner als Parameter übergeben.
        // Anstatt dem "spec_Folder" bitte den gewünschten Ordner eintragen.

        // Beispiel: strOrdner = SpecialFolders.GetSpecialFolder(SpecialFolders.eSpecialFolder.My_Music);

        public SpecialFolders()
        {
        }

        /// <summary>
        /// Returns an empty string when the key or the value cannot be found, because the result
        /// starts out empty and is passed along as the default.
        /// </summary>
        public static string GetSpecialFolder(eSpecialFolder SpecialFolder)
        {
            string reg_Path = @"SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders";
            eRootKey RootKey;
            string Name;
            string res;
            // Enum values above 100 are read from HKEY_LOCAL_MACHINE and all others from
            // HKEY_CURRENT_USER. New machine-wide folders have to be numbered above 100 to be
            // looked up there.
            if ((int)SpecialFolder > 100)
            {
                RootKey = eRootKey.HKEY_Local_Machine;
            }
            else
            {
                RootKey = eRootKey.HKEY_Current_User;
            }

            // Each case maps an enum member to the exact value name under the registry key.
            // Spelling and spaces must match, for example "My Music" and not "My_Music".
            switch (SpecialFolder)
            {
                case eSpecialFolder.Administrative_Tools:
                    {
                        Name = "Administrative Tools";
                        break;
                    }

                case eSpecialFolder.AppData:
                    {
                        Name = "AppData";
                        break;
                    }

                case eSpecialFolder.Cache:
                    {
                        Name = "Cache";
                        break;
                    }

                case eSpecialFolder.CD_Burning:
                    {
                        Name = "CD Burning";
                        break;
                    }

                case eSpecialFolder.Cookies:
                    {
                        Name = "Cookies";
                        break;
                    }

                case eSpecialFolder.Desktop:
                    {
                        Name = "Desktop";
                        break;
                    }

                case eSpecialFolder.Favorites:
                    {
                        Name = "Favorites";
                        break;
                    }

                case eSpecialFolder.Fonts:
                    {
                        Name = "Fonts";
                        break;
                    }

                case eSpecialFolder.History:
                    {
                        Name = "History";
                        break;
                    }

                case eSpecialFolder.Local_AppData:
                    {
                        Name = "Local AppData";
                        break;
                    }

                case eSpecialFolder.Local_Settings:
                    {
                        Name = "Local Settings";
                        break;
                    }

                case eSpecialFolder.My_Music:
                    {
                        Name = "My Music";
                        break;
                    }

                case eSpecialFolder.My_Pictures:
                    {
                        Name = "My Pictures";
                        break;
                    }

                case eSpecialFolder.My_Video:
                    {
                        Name = "My Video";
                        break;
                    }

                case eSpecialFolder.NetHood:
                    {
                        Name = "NetHood";
                        break;
                    }

                case eSpecialFolder.Personal:
                    {
                        Name = "Personal";
                        break;
                    }

                case eSpecialFolder.PrintHood:
                    {
                        Name = "PrintHood";
                        break;
                    }

                case eSpecialFolder.Programs:
                    {
                        Name = "Programs";
                        break;
                    }

                case eSpecialFolder.Recent:
                    {
                        Name = "Recent";
                        break;
                    }

                case eSpecialFolder.SendTo:
                    {
                        Name = "SendTo";
                        break;
                    }

                case eSpecialFolder.Start_Menu:
                    {
                        Name = "Start Menu";
                        break;
                    }

                case eSpecialFolder.Startup:
                    {
                        Name = "Startup";
                        break;
                    }

                case eSpecialFolder.Templates:
                    {
                        Name = "Templates";
                        break;
                    }

                // Any value that is not listed falls back to the user's documents folder
                // ("Personal") rather than failing.
                default:
                    {
                        Name = "Personal";
                        break;
                    }
            }

            // Empty string is the default handed to the registry read, so a missing entry gives
            // back "" and never null.
            res = "";
            GetRegistryValue(RootKey, ref reg_Path, Name, ref res);
            return res;
        }

        /// <summary>
        /// RegPath is passed by ref and normalised in place, so the caller's variable sees the
        /// changed path. Result goes in as the default and comes out as the value that was read.
        /// </summary>
        private static void GetRegistryValue(eRootKey RootKey, ref string RegPath, string Name, ref string Result)
        {
            // Im "RootKey" steht der jeweilige Key des Schlüssels. Im "path" ist der Registrierungs-Pfad unserer
            // gesuchten Entry. "Name" ist der Name, in "Result" ist der mitgegebene Standardwert gesetzt, welcher
            // im letztendlichen Falle zurückgegeben wird.
            Microsoft.Win32.RegistryKey reg = null;
            // Forward slashes become backslashes so callers may write paths either way. Example:
            // "SOFTWARE/Microsoft" turns into "SOFTWARE\Microsoft".
            RegPath = Strings.Replace(RegPath, "/", @"\", 1, -1, CompareMethod.Binary);
            // A leading backslash is removed because OpenSubKey expects a path relative to the
            // root key.
            if (Operators.CompareString(Strings.Left(RegPath, 1), @"\", false) == 0)
            {
                RegPath = DelLeft(RegPath, 1);
            }

            // Wenn der Pfad mit einem "\" anfängt, muss dieser gelöscht werden.
            try
            {
                // An eRootKey value that is not listed leaves reg null, and Result then keeps its
                // default.
                switch (RootKey)
                {
                    case eRootKey.HKEY_Current_User:
                        {
                            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegPath);
                            break;
                        }

                    case eRootKey.HKEY_Local_Machine:
                        {
                            reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath);
                            break;
                        }
                }

                if (!Information.IsNothing(reg))
                {
                    // The registry value is passed through Conversions.ToString, so a missing
                    // value yields the passed-in default rather than null.
                    Result = Conversions.ToString(reg.GetValue(Name, Result));
                }
            }
            finally
            {
                // The key is closed in finally so the handle is released even if reading the value
                // throws.
                if (!Information.IsNothing(reg))
                {
                    reg.Close();
                }
            }
        }

        /// <summary>
        /// Removes the first i characters. Returns null when s is null or when i is not smaller
        /// than the length, so "\" with i = 1 gives null and not "".
        /// </summary>
        private static string DelLeft(string s, int i)
        {
            string S;
            if (!Information.IsNothing(s))
            {
                if (i < s.Length)
                {
                    S = s.Remove(0, i);
                }
                else
                {
                    S = null;
                }
            }
            else
            {
                S = null;
            }

            return S;
        }

        internal enum eRootKey
        {
            HKEY_Current_User,
            HKEY_Local_Machine
        }

        /// <summary>
        /// Members are numbered from 0 upward in order, so all of them are currently below the 100
        /// limit and are read from HKEY_CURRENT_USER.
        /// </summary>
        public enum eSpecialFolder
        {
            /// <summary>
            /// Administrative Tools
            /// </summary>
            Administrative_Tools,
            /// <summary>
            /// Application Data
            /// </summary>
            AppData,
            /// <summary>
            /// Temporary Internet Files
            /// </summary>
            Cache,
            /// <summary>
            /// CD Burning
            /// </summary>
            CD_Burning,
            /// <summary>
            /// Internet Cookies
            /// </summary>
            Cookies,
            /// <summary>
            /// Desktop (on Desktop)
            /// </summary>
            Desktop,
            /// <summary>
            /// Internet Favourites
            /// </summary>
            Favorites,
            /// <summary>
            /// Fonts (usually C:\Windows\Fonts)
            /// </summary>
            Fonts,
            /// <summary>
            /// Internet History
            /// </summary>
            History,
            /// <summary>
            /// Local Application Data
            /// </summary>
            Local_AppData,
            /// <summary>
            /// Local Settings
            /// </summary>
            Local_Settings,
            /// <summary>
            /// My Music
            /// </summary>
            My_Music,
            /// <summary>
            /// My Pictures
            /// </summary>
            My_Pictures,
            /// <summary>
            /// My Video
            /// </summary>
            My_Video,
            /// <summary>
            /// Network Neighbourhood
            /// </summary>
            NetHood,
            /// <summary>
            /// My Documents
            /// </summary>
            Personal,
            /// <summary>
            /// Print Neighbourhood
            /// </summary>
            PrintHood,
            /// <summary>
            /// Programs Menu
            /// </summary>
            Programs,
            /// <summary>
            /// Recent Documents
            /// </summary>
            Recent,
            /// <summary>
            /// Send To menu
            /// </summary>
            SendTo,
            /// <summary>
            /// Start Menu
            /// </summary>
            Start_Menu,
            /// <summary>
            /// Startup folder
            /// </summary>
            Startup,
            /// <summary>
            /// Templates
            /// </summary>
            Templates,
            /// <summary>
            /// The user's own folder, My Documents
            /// </summary>
            UserFolder = Personal
        }
    }
}
