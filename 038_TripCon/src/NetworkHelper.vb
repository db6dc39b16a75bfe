' Lists the machine's network adapters by calling the Windows IP Helper function
' GetAdaptersAddresses and walking the returned linked list of native adapter records. Each record
' is enriched with IP settings and a PCI check read from the registry. GetNetworkAdapter does the
' walk and drops adapters whose MAC is all zeros. The PCI-Ethernet property filters that result
' and returns the MACs without colons, sorted, so the order does not depend on the order of
' adapters.
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Class NetworkHelper

    ''' <summary>
    ''' IANA interface type for Ethernet, compared with each adapter's IfType.
    ''' </summary>
    Private Const IANAIfType_ethernetCsmacd As Integer = 6

    <DllImport("Iphlpapi.dll", EntryPoint:="GetAdaptersAddresses")>
    Public Shared Function GetAdaptersAddresses(ByVal Family As UInteger, ByVal flags As UInteger, ByVal Reserved As IntPtr, ByVal PAdaptersAddresses As IntPtr, ByRef pOutBufLen As UInteger) As UInteger
    End Function

    Public Shared Function GetNetworkAdapter() As List(Of TNetworkAdapter)
        Dim RV As New List(Of TNetworkAdapter)
        Dim pAddresses As IntPtr = IntPtr.Zero
        Dim BufLen As UInteger = 100
        pAddresses = Marshal.AllocHGlobal(100)
        ' 111 is ERROR_BUFFER_OVERFLOW. The first call with 100 bytes reports the needed size in
        ' BufLen, so the buffer is reallocated to that size and the call is repeated. Family 0
        ' asks for both IPv4 and IPv6.
        If GetAdaptersAddresses(0, 0, IntPtr.Zero, pAddresses, BufLen) = 111 Then
            Marshal.FreeHGlobal(pAddresses)
            pAddresses = Marshal.AllocHGlobal(CInt(BufLen))
            GetAdaptersAddresses(0, 0, IntPtr.Zero, pAddresses, BufLen)
        End If
        Dim Addr As New IP_Adapter_Addresses
        Dim pCurrent As IntPtr = pAddresses
        ' Each record's Next field points to the following adapter, and a null pointer ends the
        ' list.
        Do While Not Object.Equals(pCurrent, IntPtr.Zero)
            Dim Adapter As New TNetworkAdapter
            Try
                ' Addr is reused, and PtrToStructure overwrites its fields for each record.
                Marshal.PtrToStructure(pCurrent, Addr)
                Adapter.Adaptername = Marshal.PtrToStringAnsi(Addr.AdapterName)
                Adapter.Friendlyname = Marshal.PtrToStringAuto(Addr.FriendlyName)
                Dim MAC As String = String.Empty
                Adapter.IfType = CInt(Addr.IfType)
                Adapter.PCICard = GetPnpInstanceID(Adapter.Adaptername)
                Dim Key As RegistryKey
                ' Only the first six bytes of the 8-byte array are formatted, for example
                ' 00:1A:2B:3C:4D:5E.
                For i As Integer = 0 To 5
                    MAC &= String.Format("{0:X2}", Addr.PhysicalAddress(i))
                    If i < 5 Then MAC &= ":"
                Next
                Adapter.PhysicalAddress = MAC
                Dim ParentKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces")
                ' The adapter name selects the per-interface TCP/IP parameters key.
                Key = ParentKey.OpenSubKey(Adapter.Adaptername)
                ParentKey.Close()
                If Key IsNot Nothing Then
                    Dim DhcpValue As Object = Key.GetValue("DhcpIPAddress")
                    Dim DhcpIP As String = Nothing
                    If DhcpValue IsNot Nothing Then DhcpIP = DhcpValue.ToString()
                    ' A DHCP address, when present, is the only one listed and gets a " (DHCP)"
                    ' suffix. Otherwise the static IPAddress value is used, either a string array
                    ' with empty entries dropped or a single string.
                    If DhcpIP IsNot Nothing Then
                        If Not String.IsNullOrEmpty(DhcpIP) Then Adapter.IPAddresses.Add(DhcpIP & " (DHCP)")
                    Else
                        Dim IPValue As Object = Key.GetValue("IPAddress")
                        Dim IP As String = String.Empty
                        If TypeOf IPValue Is String() Then
                            Adapter.IPAddresses.AddRange(Array.FindAll(DirectCast(IPValue, String()), Function(S As String) Not String.IsNullOrEmpty(S)))
                        ElseIf IPValue IsNot Nothing Then
                            IP = IPValue.ToString()
                        End If
                        If Not String.IsNullOrEmpty(IP) Then Adapter.IPAddresses.Add(IP)
                    End If
                    Key.Close()
                End If
                ' Adapters that keep the all-zero default MAC are skipped. An exception for one
                ' adapter skips only that adapter.
                If Adapter.PhysicalAddress <> "00:00:00:00:00:00" Then RV.Add(Adapter)
            Catch ex As Exception
            End Try
            pCurrent = Addr.Next
        Loop
        Marshal.FreeHGlobal(pAddresses)
        Return RV
    End Function

    ''' <summary>
    ''' Returns True when the adapter's PnpInstanceID under the network-adapter class key starts
    ''' with "PCI", ignoring case. A missing key or value gives False.
    ''' </summary>
    Private Shared Function GetPnpInstanceID(ByVal Adaptername As String) As Boolean
        Dim RV As Boolean = False
        Dim KeyPath As String = String.Format("SYSTEM\CurrentControlSet\Control\Network\{{4D36E972-E325-11CE-BFC1-08002BE10318}}\{0}\Connection", Adaptername)
        Dim Key As RegistryKey = Registry.LocalMachine.OpenSubKey(KeyPath)
        If Key IsNot Nothing Then
            Dim Value As Object = Key.GetValue("PnpInstanceID")
            If Value IsNot Nothing Then
                Dim PnpID As String = Value.ToString()
                If Not String.IsNullOrEmpty(PnpID) Then RV = PnpID.StartsWith("PCI", True, CultureInfo.InvariantCulture)
            End If
            Key.Close()
        End If
        Return RV
    End Function

    Public Shared ReadOnly Property GetPCIEthernetAdaptersMacaddresses As List(Of String)
        Get
            Dim Adapters As List(Of TNetworkAdapter) = GetNetworkAdapter()
            Dim RV As New List(Of String)
            For Each Adapter As TNetworkAdapter In Adapters
                If Adapter.IsPCIEthernet Then RV.Add(Adapter.PhysicalAddress.Replace(":", ""))
            Next
            RV.Sort()
            Return RV
        End Get
    End Property

    ''' <summary>
    ''' Formats up to six bytes as hex, each preceded by a colon, then cuts the leading colon. For
    ''' example, {1, 171} gives "01:AB". Null or empty input gives an empty string.
    ''' </summary>
    Public Shared Function getMacAddressDataAsString(ByVal macAddressData As Byte()) As String
        Dim RV As String = String.Empty
        If macAddressData IsNot Nothing Then
            For i As Integer = 0 To Math.Min(6, macAddressData.Length) - 1
                RV &= String.Format(":{0:X2}", macAddressData(i))
            Next
            If Not String.IsNullOrEmpty(RV) Then RV = RV.Substring(1)
        End If
        Return RV
    End Function

    Public Class TNetworkAdapter
        Public Adaptername As String = String.Empty
        Public Friendlyname As String = String.Empty
        Public PhysicalAddress As String = "00:00:00:00:00:00"
        Public IPAddresses As New List(Of String)
        Public PCICard As Boolean = False
        Public IfType As Integer = 0

        Public ReadOnly Property IsPCIEthernet As Boolean
            Get
                ' True only for IfType 6 on an adapter whose PnpInstanceID starts with PCI.
                Return IfType = IANAIfType_ethernetCsmacd And PCICard
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sequential layout matching the native adapter record up to FirstPrefix. PhysicalAddress is
    ''' marshalled as an inline 8-byte array.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Class IP_Adapter_Addresses
        Public Length As UInteger
        Public IfIndex As UInteger
        Public [Next] As IntPtr
        Public AdapterName As IntPtr
        Public FirstUnicastAddress As IntPtr
        Public FirstAnycastAddress As IntPtr
        Public FirstMulticastAddress As IntPtr
        Public FirstDnsServerAddress As IntPtr
        Public DnsSuffix As IntPtr
        Public Description As IntPtr
        Public FriendlyName As IntPtr
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)>
        Public PhysicalAddress As Byte()
        Public PhysicalAddressLength As UInteger
        Public flags As UInteger
        Public Mtu As UInteger
        Public IfType As UInteger
        Public OperStatus As UInteger
        Public Ipv6IfIndex As UInteger
        Public ZoneIndices As UInteger
        Public FirstPrefix As IntPtr
    End Class

End Class
