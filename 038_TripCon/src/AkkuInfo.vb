Imports System.Runtime.InteropServices

Partial Module m_Tools
    ''' <summary>
    ''' Reports the battery charge through the native power-status call of whichever platform runs
    ''' the code: the Windows CE export from coredll.dll or the desktop export from Kernel32.DLL.
    ''' Both calls fill the same managed layout below.
    ''' </summary>
    Public Class AkkuInfo
        ''' <summary>
        ''' Sequential layout keeps the fields in declaration order, so the native side writes each
        ''' byte and integer into the matching member. Being a class, it is handed to the native
        ''' side as a pointer, and the call fills the caller's object.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Class SystemPowerStatus
            Public ACLineStatus As Byte
            Public BatteryFlag As Byte
            ''' <summary>
            ''' Holds 0 to 100, or 255 when the charge is unknown; GetAkkuInfo turns 255 into 100.
            ''' </summary>
            Public BatteryLifePercent As Byte
            Public Reserved1 As Byte
            Public BatteryLifeTime As Integer
            Public BatteryFullLifeTime As Integer
            Public Reserved2 As Byte
            Public BackupBatteryFlag As Byte
            Public BackupBatteryLifePercent As Byte
            Public Reserved3 As Byte
            Public BackupBatteryLifeTime As Integer
            Public BackupBatteryFullLifeTime As Integer
        End Class

        <DllImport("coredll.dll", EntryPoint:="GetSystemPowerStatusEx", SetLastError:=True)>
        Public Shared Function GetSystemPowerStatusCE(ByVal PowerStatus As SystemPowerStatus) As Integer
        End Function

        ''' <summary>
        ''' Private variant of the same entry point with the update flag; GetAkkuInfo passes True.
        ''' </summary>
        <DllImport("coredll.dll", EntryPoint:="GetSystemPowerStatusEx", SetLastError:=True)>
        Private Shared Function GetSystemPowerStatusCEUpdate(ByVal PowerStatus As SystemPowerStatus, ByVal fUpdate As Boolean) As Integer
        End Function

        <DllImport("coredll.dll", EntryPoint:="GetLastError")>
        Public Shared Function GetLastError() As Integer
        End Function

        <DllImport("Kernel32.DLL", EntryPoint:="GetSystemPowerStatus", CharSet:=CharSet.Auto, SetLastError:=True)>
        Public Shared Function GetSystemPowerStatus(ByVal PowerStatus As SystemPowerStatus) As Integer
        End Function

        ' Gibt den Akkuzustand in Prozent zurück
        Public Shared Function GetAkkuInfo() As Integer
            Dim powerStatus As New SystemPowerStatus
            Dim ret As Integer
            ' The platform check picks the import, because each DLL exists only on its own
            ' platform.
            If Environment.OSVersion.Platform = PlatformID.WinCE Then
                ret = GetSystemPowerStatusCEUpdate(powerStatus, True)
            Else
                ret = GetSystemPowerStatus(powerStatus)
            End If
            ' A zero return means the call failed. Failure and the unknown value 255 both yield
            ' 100, so callers only ever see 0 to 100; a machine without battery data reports full
            ' charge.
            If ret = 0 OrElse powerStatus.BatteryLifePercent = 255 Then
                Return 100
            Else
                Return powerStatus.BatteryLifePercent
            End If
        End Function
    End Class

End Module
