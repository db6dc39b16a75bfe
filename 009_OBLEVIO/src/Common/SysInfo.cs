/*
 * Identifies the running Windows release: GetVersionInfo sets the size field of an
 * API.OSVERSIONINFO and lets API.GetVersionExA fill it, and GetWindowsVersion then reads the
 * platform id, the major number and the minor number to pick a TWinVer value and a readable text.
 * The text goes out through the ref parameter and is written only when a case assigns it, so
 * callers should pre-set it. A failed call or an unmatched number yields TWinVer._unknown.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace OBLEVIO.Common
{
    public class SysInfo
    {
        // holt die benötigten Versions-Info´s von Windows


        /// <summary>
        /// Ergebnis-Typ für Ermittlung Windows-Version (GetOsInfo)
        /// </summary>
        /// <remarks></remarks>
        public enum TWinVer
        {
            /// <summary>
            /// Win32s für Windows 3.x
            /// </summary>
            Win32_Win3x,
            /// <summary>
            /// Win95
            /// </summary>
            Win95,
            /// <summary>
            /// Win98
            /// </summary>
            Win98,
            /// <summary>
            /// WinMe
            /// </summary>
            WinMe,
            /// <summary>
            /// WinNT 3.x
            /// </summary>
            WinNt3,
            /// <summary>
            /// WinNT 4.0
            /// </summary>
            WinNt4,
            /// <summary>
            /// Win Server 2000
            /// </summary>
            Win2000,
            /// <summary>
            /// WinServer 2003
            /// </summary>
            Win2003,
            /// <summary>
            /// WinXP
            /// </summary>
            WinXP,
            /// <summary>
            /// WinVista
            /// </summary>
            WinVista,
            /// <summary>
            /// Windows 7
            /// </summary>
            Windows7,
            /// <summary>
            /// Windows 8 und 8.1
            /// </summary>
            Windows8,
            /// <summary>
            /// Win8 is only a second name for Windows8 (value 11), so both names compare equal;
            /// Windows 8 and 8.1 also share this value.
            /// </summary>
            Win8 = Windows8,
            /// <summary>
            /// _unknown follows the alias and so gets 12; Win10 below is set to the same value, so
            /// a Windows 10 result cannot be told apart from a failed or unmatched lookup.
            /// </summary>
            _unknown,
            /// <summary>
            /// Windows 10 reports NT major version 10, which falls to "Windows NT / Folgeversion".
            /// </summary>
            Win10 = _unknown
        }

        /// <summary>
        /// Numbered 0, 1 and 2 in declaration order; GetWindowsVersion compares dwPlatformId
        /// against these values, so the order must not change.
        /// </summary>
        private enum Ver_Platform
        {
            WIN32s,
            WIN32_WINDOWS,
            WIN32_NT
        }

        public SysInfo()
        {
        }

        /// <summary>
        /// Holt die benötigten Versions-Info´s von Windows
        /// </summary>
        /// <param name="VersionInfo">Struktur, in der die Requested Info wiedergegeben wird</param>
        /// <returns> true=okay; false=nicht okay</returns>
        /// <example> Dim Version As <see cref="API.OSVERSIONINFO"/>
        /// If Not GetVersionInfo(Version) Then ...</example>
        /// <remarks></remarks>
        public static bool GetVersionInfo(ref API.OSVERSIONINFO VersionInfo)
        {
            // >>> Holt die Version infos
            VersionInfo.dwOSVersionInfoSize = Strings.Len(VersionInfo);
            // The size was set just above by Len: five four-byte Integer fields plus 128 for the
            // fixed string, 148 in all. The boolean from the API call is handed back unchanged.
            return API.GetVersionExA(ref VersionInfo);
        }


        /// <summary>
        /// Version der Windows Plattform
        /// </summary>
        /// <param name="WinVerText">Erkannte Versions-Information als Text</param>
        /// <returns>Resultat</returns>
        /// <example> Dim Version As String
        /// If GetWindowsVersion(Version) <> TWinVer.Win95 Then ...</example>
        /// <remarks></remarks>
        public static TWinVer GetWindowsVersion(ref string WinVerText)
        {
            TWinVer Result;
            TWinVer WinVersion;
            API.OSVERSIONINFO VersionInfo;

            // sdefault    = unsuccessfull
            WinVersion = TWinVer._unknown;

            // >>>   holt Version
            VersionInfo = new API.OSVERSIONINFO();
            // On failure the method returns _unknown at once and leaves WinVerText exactly as the
            // caller passed it.
            if (GetVersionInfo(ref VersionInfo) == false)
            {
                Result = WinVersion;
                return Result;
            }

            // >>>   ermittle Version
            switch (VersionInfo.dwPlatformId)
            {
                // Platform id 0; the appended CSD text may be empty, which leaves a trailing
                // space.
                case (int)Ver_Platform.WIN32s:  /* win3x */
                    {
                        WinVerText = "Win32s für Windows 3.x " + VersionInfo.szCSDVersion;
                        WinVersion = TWinVer.Win32_Win3x;
                        break;
                    }

                // Platform id 1: the minor number alone tells these releases apart.
                case (int)Ver_Platform.WIN32_WINDOWS:  /* Win95,98,Me */
                    {
                        // Minor numbers other than 0, 10 and 90 match no case, so WinVersion stays
                        // _unknown and WinVerText is not written.
                        switch (VersionInfo.dwMinorVersion /* gibt .95,98,Me an*/)
                        {
                            case 0:
                                {
                                    WinVerText = "Windows 95 " + VersionInfo.szCSDVersion;
                                    WinVersion = TWinVer.Win95;
                                    break;
                                }

                            case 10:
                                {
                                    WinVerText = "Windows 98 " + VersionInfo.szCSDVersion;
                                    WinVersion = TWinVer.Win98;
                                    break;
                                }

                            case 90:
                                {
                                    WinVerText = "Windows Me " + VersionInfo.szCSDVersion;
                                    WinVersion = TWinVer.WinMe;
                                    break;
                                }
                        }

                        break;
                    }

                // Platform id 2 is decided by the major number first, then by the minor number for
                // majors 5 and 6. Example: major 6, minor 1 gives Windows7 and the text "Windows 7
                // " followed by the CSD string.
                case (int)Ver_Platform.WIN32_NT:  /* Win NT Family */
                    {
                        switch (VersionInfo.dwMajorVersion /* gibt den Win NT Major-Version(3,4,5,6)*/)
                        {
                            case 3:
                                {
                                    // Only NT 3 puts the actual minor number into the text; e.g.
                                    // minor 51 gives "Windows NT 3.51 " followed by the CSD
                                    // string.
                                    WinVerText = "Windows NT 3." + Conversions.ToString(VersionInfo.dwMinorVersion) + " " + VersionInfo.szCSDVersion;
                                    WinVersion = TWinVer.WinNt3;
                                    break;
                                }

                            case 4:
                                {
                                    WinVerText = "Windows NT 4.0 " + VersionInfo.szCSDVersion;
                                    WinVersion = TWinVer.WinNt4;
                                    break;
                                }

                            case 5:
                                {
                                    // An unlisted minor number under major 5 falls out of this
                                    // switch with WinVersion still _unknown and the text
                                    // untouched.
                                    switch (VersionInfo.dwMinorVersion /* gibt Win 2000/XP/2003 an*/)
                                    {
                                        case 0:
                                            {
                                                WinVerText = "Windows 2000 " + VersionInfo.szCSDVersion;
                                                WinVersion = TWinVer.Win2000;
                                                break;
                                            }

                                        case 1:
                                            {
                                                WinVerText = "Windows XP " + VersionInfo.szCSDVersion;
                                                WinVersion = TWinVer.WinXP;
                                                break;
                                            }

                                        case 2:
                                            {
                                                WinVerText = "Windows Server 2003 " + VersionInfo.szCSDVersion;
                                                WinVersion = TWinVer.Win2003;
                                                break;
                                            }
                                    }

                                    break;
                                }

                            case 6:
                                {
                                    // The same holds for major 6: minors above 3 leave the result
                                    // _unknown and the text as it was passed in.
                                    switch (VersionInfo.dwMinorVersion /* gibt Win Vista/7/8 an*/)
                                    {
                                        case 0:
                                            {
                                                WinVerText = "Windows Vista " + VersionInfo.szCSDVersion;
                                                WinVersion = TWinVer.WinVista;
                                                break;
                                            }

                                        case 1:
                                            {
                                                // The texts for 7, 8 and 8.1 carry two spaces before
                                                // the CSD string.
                                                WinVerText = "Windows 7  " + VersionInfo.szCSDVersion;
                                                WinVersion = TWinVer.Windows7;
                                                break;
                                            }

                                        case 2:
                                            {
                                                WinVerText = "Windows 8  " + VersionInfo.szCSDVersion;
                                                WinVersion = TWinVer.Windows8;
                                                break;
                                            }

                                        // Minor 3 maps to the same Windows8 value as minor 2; only
                                        // the text tells 8.1 apart.
                                        case 3:
                                            {
                                                WinVerText = "Windows 8.1  " + VersionInfo.szCSDVersion;
                                                WinVersion = TWinVer.Windows8;
                                                break;
                                            }
                                    }

                                    break;
                                }

                            // Any other major number, such as 10, lands here; unlike the unmatched
                            // minor cases, this one does write a text, without the CSD string, and
                            // keeps _unknown.
                            default:
                                {
                                    WinVerText = "Windows NT / Folgeversion";
                                    WinVersion = TWinVer._unknown;
                                    break;
                                }
                        }

                        break;
                    }
                // An unknown platform id writes no text and keeps _unknown.
                default:
                    {
                        break;
                    }
            }

            // Result only mirrors WinVersion; every path that did not return early ends here.
            Result = WinVersion;
            return Result;
        }
    }
}
