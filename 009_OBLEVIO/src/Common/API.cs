using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace OBLEVIO.Common
{

    /// <summary>
    /// An Einsatzgebiete anpassbare API´s
    /// Id´s sind austauschbar
    /// </summary>
    /// <remarks></remarks>
    public class API
    {

        public const int SWP_NOSIZE = 1;
        public const int SWP_NOMOVE = 2;
        public const int SWP_DRAWFRAME = 0x20;
        public const int SWP_NOZORDER = 0x4;
        /// <summary>
        /// Value of WM_COPYDATA, which the string overload of SendMessage below uses to pass data
        /// to another process.
        /// </summary>
        public const int WM_SENDMESSAGE = 0x4A;

        /// <summary>
        ///  API´s
        /// </summary>
        /// <param name="lpVersionInformation"></param>
        /// <returns></returns>
        /// <example> Dim Version As API.OSVERSIONINFO</example>
        /// <remarks></remarks>
        [DllImport("kernel32.dll", EntryPoint = "GetVersionExA")]
        public static extern bool GetVersionExA(ref OSVERSIONINFO lpVersionInformation);

        /// <summary>
        ///  playt den eingestellten Ton bzw. die WAV ab
        /// </summary>
        /// <param name="lpstrCommand">string, z.B. "play mysound.wav"
        /// </param>
        /// <returns></returns>
        /// <example>A = API.mciSendStringA( "Play WavTeil2",  "Play mysound.wav") ; or MIDI or ONLY A File</example>
        /// <remarks></remarks>
        [DllImport("winmm.dll", EntryPoint = "mciSendStringA")]
        public static extern int mciSendStringA(string lpstrCommand, string lpstrReturnString, int uReturnLength, int hwndCallback);

        /// <summary>
        /// spielt einen Sound ab
        /// </summary>
        /// <param name="lpszSoundName"></param>
        /// <param name="uFlags"></param>
        /// <returns></returns>
        /// <example>  
        /// API.sndPlaySoundA(Path & "\mysound.wav", 3)
        /// </example>
        /// <remarks></remarks>
        [DllImport("winmm.dll", EntryPoint = "sndPlaySoundA")]
        public static extern int sndPlaySoundA(string lpszSoundName, int uFlags);


        /// <summary>
        /// Übermittelt *primitiv* eine Nachricht via API.
        /// </summary>
        /// <param name="hwnd">Identifiziert das empfangene Handle</param>
        /// <param name="wMsg">Die Message</param>
        /// <returns></returns>
        /// <example>API.SendMessageA(MeinFrm.Handle, MyId, MyValue, 0)</example>
        [DllImport("user32", EntryPoint = "SendMessageA")]
        public static extern int SendMessageA(IntPtr hwnd, int wMsg, int wParam, int lParam);

        /// <summary>
        /// Sends a message (INTEGER) via InterProcessCommunication (IPC)
        /// </summary>
        /// <param name="window"></param>
        /// <param name="message"></param>
        /// <param name="wparam"></param>
        /// <param name="lparam"></param>
        /// <returns></returns>
        /// <example>API.SendMessage(Me.Handle, MyId, MyValue ,0) ' Meldet sich beim Haupt-Programm an </example>
        /// <remarks>Hinweis: nur fuer Interger-Message !</remarks>
        [DllImport("user32.dll", EntryPoint = "SendMessage")]
        public static extern IntPtr SendMessage(IntPtr window, int message, int wparam, int lparam);

        /// <summary>
        /// Details fuer Nachrichten-Uebertragung mit API.SendMessage
        /// </summary>
        /// <seealso cref="API.SendMessage(IntPtr, IntPtr, string)"></seealso>
        public struct TParam
        {
            /// <summary>
            /// Zu übermittelnde Informaion mit der Länge "cbData" bereithalten
            /// </summary>
            public IntPtr dwData;
            /// <summary>
            /// dt. Länge der Info "lpData"
            /// </summary>
            public int cbData;
            /// <summary>
            /// Zeiger auf den mit "StringToHGlobalAuto" angelegten Speicher
            /// </summary>
            public IntPtr lpData;
        }

        /// <summary>
        /// Übermittelt eine Nachricht via IPC - API
        /// </summary>
        /// <param name="hWnd">Identifiziert die empfangende App</param>
        /// <param name="Msg">Die Message</param>
        /// <param name="wParam">der "Absender" Handle</param>
        /// <param name="lParam">z.B. Param mit Daten zum pack des Strings</param>
        /// <returns></returns>
        /// <example>API.SendMessage( hWnd, WM_SENDMESSAGE, Sender, ref Param)</example>
        /// <seealso>method <see cref="SendMessage(IntPtr, IntPtr, string)"/></seealso>
        [DllImport("user32", EntryPoint = "SendMessage", CharSet = CharSet.Auto, SetLastError = true)]
        private static extern bool SendMessage(IntPtr hWnd, int Msg, IntPtr wParam, ref TParam lParam);

        /// <summary>
        ///  Holt und deaktiviert Windows-XP-Themes und/oder setzt die Themes wieder aktiviert
        /// </summary>
        /// <param name="hWnd">Das Handle des Formulars, dessen Css-Style entfernt oder hinzugefügt werden soll.</param>
        /// <param name="pszSubAppName">Ein String-Pointer, der entweder ein gültiger Verweis zu SubApp<CTLMGR>, 
        /// oder NULL im Falle einer SetWindowTheme-Anforderung ist: 
        /// Im Falle von vssetwindowtheme ist der String-Pointer zeitweise NULL:
        /// Er teilts vsis-explorer mit, dass 
        /// 1.ein Css-Style auf das angegebene Sub-Fenster angewendet werden soll
        /// oder
        /// 2. ein Fenster SubApp, welches bereits den STyle kodiert hat, gesetzt werden soll</param>
        /// <param name="pszSubIdList">Ein String-Pointer, in der nächsten Spalte wird gezeigt, wie er mit diesem Fenster umgeht</param>
        /// <returns>
        /// Valid Default return Value
        /// </returns>
        /// <example>
        /// Setzt das Theme zurueck auf default (Windows-Lila)
        /// API.SetWindowTheme Me.hWnd, "",  ""
        /// </example>
        [DllImport("uxtheme.dll", EntryPoint = "SetWindowTheme")]
        public static extern int SetWindowTheme(IntPtr hWnd, 
            [MarshalAs(UnmanagedType.LPWStr)] string pszSubAppName = "",
            [MarshalAs(UnmanagedType.LPWStr)] string pszSubIdList = "");

        [DllImport("user32.dll", EntryPoint = "SetWindowPos")]
        public static extern int SetWindowPos(IntPtr hWnd, IntPtr hWndInsertAfter, int X, int Y, int cx, int cy, int wFlags);

        [DllImport("user32.dll", EntryPoint = "FindWindowA")]
        public static extern IntPtr FindWindow(string lpClassName, string lpWindowName);
        // Get Dot.Net Path

        // befüllt Buffer mit dem Pfad der aktuellen Dot.Net-Installation als String,
        //  letzterer Wert kann ignoriert werden.
        [DllImport("mscoree.dll", EntryPoint = "GetCORSystemDirectory", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
        private static extern int GetCORSystemDirectory([MarshalAs(UnmanagedType.LPWStr)]StringBuilder Buffer, int BufferLength, ref int Length);

        // Get .NET Version

        // Liest die aktuelle Version aus BUFFER

        [DllImport("mscoree.dll", EntryPoint = "GetCORVersion")]
        private static extern int GetCORVersion([MarshalAs(UnmanagedType.LPWStr)]StringBuilder buffer, int buflen, ref int numbytes);

        /// <summary>
        ///  Dient zum fassen von zu übermittelnden Nachrichten, welche im Param übergeben wurer: wParam überspring dieses Abholen.
        /// </summary>
        /// <param name="Data"></param>
        /// <returns></returns>
        /// <example> DATA As API.TParam: API.GetMessage(Data)</example>
        /// <remarks></remarks>
        public static string GetMessage(TParam Data)
        {
            // Stays empty if the pointer cannot be read; the exception is swallowed and the empty
            // string is returned.
            string Result = string.Empty;
            try
            {
                // >>> empfängt Nachricht an Marshal pointer
                Result = Marshal.PtrToStringAuto(Data.lpData, Data.cbData / Marshal.SystemDefaultCharSize );  
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception e = ex;
                ProjectData.ClearProjectError();
            }

            return Result;   
        }

        /// <summary>
        /// Send-button of IPC - Datenfernübertragung (InterProcessCommunication (IPC))
        /// </summary>
        /// <param name="Sender">wParam</param>
        /// <param name="Target">Ziel-Anwendung</param>
        /// <param name="Message">Zu übermittelnde Nachricht</param>
        /// <remarks></remarks>
        /// <seealso cref="TParam"/>
        /// <seealso cref="GetMessage(TParam)"/>
        /// <seealso> method <see  cref="SendMessageA(IntPtr, int, int, int)"/></seealso>
        /// <seealso> method <see cref="SendMessage(IntPtr, int, IntPtr, ref TParam)"/></seealso>
        /// <seealso> method <see cref="SendMessage(IntPtr, int, int, int)"/></seealso>
        public static void SendMessage(IntPtr Sender, IntPtr Target, string Message)
        {
            TParam Param = new TParam();
            // Null or empty messages are not sent at all, so the receiver never gets an empty
            // payload.
            if (!string.IsNullOrEmpty(Message))
            {
                // Daten allokieren und in Speicher holen
                Param.lpData = Marshal.StringToHGlobalAuto(Message);
                // Byte count uses the same character size as StringToHGlobalAuto, which keeps it
                // consistent with the division in GetMessage.
                Param.cbData = Message.Length * Marshal.SystemDefaultCharSize;

                // ´Daten versenden:
                SendMessage(Target, WM_SENDMESSAGE, Sender, ref Param);

                // Speicher wieder freigeben
                Marshal.FreeHGlobal(Param.lpData);
            }
        }


        /// <summary>
        /// Calls SetWindowTheme with empty strings for both names, which switches off visual styles
        /// for that window.
        /// </summary>
        public static int DeactivateWindowTheme(IntPtr h)
        {
          return SetWindowTheme(h);
        }

        /// <summary>
        ///  gibt Pfad der Installation von .Net Framework zurueck
        /// </summary>
        /// <returns>Pfad des .Net Frameworks</returns>
        /// <remarks></remarks>
        public static string GetNetPath()
        {
            StringBuilder NetPathName = new StringBuilder(1024);
            int Pathlength = default;
            GetCORSystemDirectory(NetPathName, NetPathName.Capacity, ref Pathlength);
            string Result = NetPathName.ToString();
            // A trailing separator is added so callers can append file names directly; an empty
            // result stays empty.
            if (Result != string.Empty && !Result.EndsWith(Conversions.ToString(Path.DirectorySeparatorChar)))
                Result += Path.DirectorySeparatorChar;
            return Result;
        }

        /// <summary>
        /// holt die .NET Version (Variante 1)
        /// </summary>
        /// <returns>.NET</returns>
        /// <example> Dim s As String: s = API.NetVersion1()</example>
        /// <remarks></remarks>
        public static string NetVersion1()
        {
            StringBuilder NetBuffVar = new StringBuilder(1024);
            int bufferlength = default;
            GetCORVersion(NetBuffVar, NetBuffVar.Capacity, ref bufferlength);
            // The reported length counts the terminating null character, so one is taken off.
            // Example: "v4.0.30319" gives 11, and the substring keeps the 10 visible characters.
            return NetBuffVar.ToString().Substring(0, bufferlength - 1);
        }

        /// <summary>
        /// holt die .NET Version (Variante 2)
        /// </summary>
        /// <returns>.NET</returns>
        /// <example>Dim s As String: s = API.NetVersion2()</example>
        public static string NetVersion2()
        {
            return System.Environment.Version.ToString();
        }

        /// <summary>
        /// Struktur dient zur Versions-Information für Windows
        /// </summary>
        /// <remarks></remarks>
        /// <seealso cref="SysInfo.GetWindowsVersion(ref string)">Methode GetWindowsVersion</seealso>
        /// <seealso cref="SysInfo.GetVersionInfo(ref OSVERSIONINFO)">Methode GetVersionInfo</seealso>
        public struct OSVERSIONINFO
        {
            public int dwOSVersionInfoSize;
            public int dwMajorVersion;
            public int dwMinorVersion;
            public int dwBuildNumber;
            public int dwPlatformId;
            /// <summary>
            /// Fixed 128-character field, matching the inline buffer in the native structure, so
            /// the struct size passed in dwOSVersionInfoSize is right.
            /// </summary>
            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
            [VBFixedString(128)] public string szCSDVersion;
        }

    }
}
