' Discovers GoFree MFD devices through the GoFree library and registers each found device as a TCP
' NMEA listener with ID 0 on the shared NMEA thread. One shared instance is handed out through
' getInstance, and init must be called before searching. When a search finds nothing, another
' search is scheduled 15 seconds later. When the mirror connection drops, the handler tears
' everything down and a 10-second timer drives reconnect attempts on a background worker until one
' succeeds. All log text, from the library or from here, goes out through the AddInfo event.
Imports OBLEVIO.GoFreeLibrary
Imports OBLEVIO.NMEAReader
Imports OBLEVIO.GoFreeLibrary.EventDrivenTCPClient
Imports OBLEVIO.NMEA0183

Namespace SeaCon

    Public Class GoFreeHandler
        Implements OBLEVIO.IGoFree

#Region " boss Singleton "

        ''' <summary>
        ''' The nested class's shared field holds the single instance; the private constructors keep
        ''' other code from creating more.
        ''' </summary>
        Private NotInheritable Class Boss
            Friend Shared Instance As New GoFreeHandler
            Private Sub New()
            End Sub
        End Class

        Public Shared Function getInstance() As GoFreeHandler
            Return Boss.Instance
        End Function

        Private Sub New()
            ' AutoReset is on, but the elapsed handler stops the timer first, so each Start gives
            ' one reconnect attempt.
            tmrGoFreeReconnect.AutoReset = True
            tmrGoFreeReconnect.Interval = 10000
            AddHandler tmrGoFreeReconnect.Elapsed, AddressOf handle_GoFreeReconnectTimerElapsed
        End Sub

#End Region

        Private Enum eGoFreeReconnectAction
            none
            AllGoFreeServices  ' Reconnect after non-specified event stopped functioning
            GoFreeRTSP
        End Enum
        Private tmrGoFreeReconnect As New Timers.Timer
        ''' <summary>
        ''' Listeners this class adds are tagged with ID 0, which uninit later uses to find and
        ''' remove them.
        ''' </summary>
        Private nmeathread As Interfaces.INmeaThread = NMEA_Stuff.nmea

        Public gofree As OBLEVIO.GoFreeLibrary.GoFree
        Dim rtspReconnectIfFrameTooOldTimer As New Timers.Timer(500.0)

        ''' <summary>
        ''' Written by the status handler and the reconnect worker's completion; read when the timer
        ''' fires to decide what the worker does.
        ''' </summary>
        Private _GoFreeReconnectAction As eGoFreeReconnectAction = eGoFreeReconnectAction.none
        Public Sub init() Implements OBLEVIO.IGoFree.init
            ' Tears down any previous session first, so repeated calls, including those from
            ' reconnect, do not double-subscribe handlers or leave old listeners behind.
            uninit()
            gofree = New OBLEVIO.GoFreeLibrary.GoFree
            gofree.useRemoteProtocol = False

            AddHandler gofree.AddInfo, AddressOf Handle_AddInfoReceived
            AddHandler gofree.EventSearchCompleted, AddressOf Handle_GoFreeSearchCompleted
            AddHandler gofree.EventDeviceAdded, AddressOf Handle_GoFreeDeviceAdded
            gofree.searchForMFDDevicesAsync()
            AddHandler gofree.MirrorConnectionStatusChanged, AddressOf gofree_MirrorConnectionStatusChanged
        End Sub

        Private Sub gofree_MirrorConnectionStatusChanged(ByVal sender As Object, ByVal e As OBLEVIO.GoFreeLibrary.MirrorConnectionStateChangedEventArgs)
            WriteLog($"gofree_MirrorConnectionStatusChanged -> {e.State}")
            ' Connected or updating clears any pending reconnect. Any other state starts one
            ' teardown-and-retry cycle, and the Enabled check keeps repeated bad states from
            ' restarting it while a retry is pending.
            Select Case e.State
                Case ConnectionStatus.Connected,
                    ConnectionStatus.UpdatingDataOrConfigFiles

                    _GoFreeReconnectAction = eGoFreeReconnectAction.none
                Case Else
                    If Not tmrGoFreeReconnect.Enabled Then
                        ' disconnect all gofree devices and try to reconnect
                        uninit()
                        _GoFreeReconnectAction = eGoFreeReconnectAction.AllGoFreeServices
                        tmrGoFreeReconnect.Start()
                    End If
            End Select
        End Sub

        Private Sub handle_GoFreeReconnectTimerElapsed(sender As Object, e As EventArgs)
            ' Stopped before the worker runs; the completion handler restarts it only on failure.
            tmrGoFreeReconnect.Stop()
            Dim bgwWorker As New System.ComponentModel.BackgroundWorker
            AddHandler bgwWorker.DoWork, AddressOf handle_GoFreeReconnectWorker_DoWork
            AddHandler bgwWorker.RunWorkerCompleted, AddressOf handle_GoFreeReconnectResult_Completed
            ' The action is passed by value, so later changes to the field do not affect this run.
            bgwWorker.RunWorkerAsync(_GoFreeReconnectAction)
        End Sub

        Private Sub WriteLog(ByVal msg As String)
            ' The sender is the current library object, which is Nothing before the first init.
            RaiseEvent AddInfo(Me.gofree, New OBLEVIO.StringEventArgs(msg))
        End Sub

        Private Sub handle_GoFreeReconnectWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
            Dim action As eGoFreeReconnectAction = CType(e.Argument, eGoFreeReconnectAction)
            Dim result As Boolean = False
            Try
                ' Only a full reconnect is attempted. For any other action the result stays False,
                ' so the completion handler schedules another tick.
                If action = eGoFreeReconnectAction.AllGoFreeServices Then
                    WriteLog("Versuche GoFree reconnect...")
                    init()
                    result = True
                End If
            Catch ex As Exception
                WriteLog(ex.Message)
            End Try
            e.Result = result
        End Sub

        Private Sub handle_GoFreeReconnectResult_Completed(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
            Dim HasSuccess As Boolean = False
            ' A missing or non-Boolean result counts as failure.
            If TypeOf e.Result Is Boolean Then
                HasSuccess = CType(e.Result, Boolean)
            End If
            If Not HasSuccess Then
                tmrGoFreeReconnect.Start()
            Else
                _GoFreeReconnectAction = eGoFreeReconnectAction.none
            End If
        End Sub

        Public Sub uninit() Implements OBLEVIO.IGoFree.uninit
            If gofree IsNot Nothing Then
                ' Handlers are removed before disconnecting, so events raised by the disconnect no
                ' longer reach this class and cannot start another reconnect.
                RemoveHandler gofree.AddInfo, AddressOf Handle_AddInfoReceived
                RemoveHandler gofree.EventSearchCompleted, AddressOf Handle_GoFreeSearchCompleted
                RemoveHandler gofree.EventDeviceAdded, AddressOf Handle_GoFreeDeviceAdded
                RemoveHandler gofree.MirrorConnectionStatusChanged, AddressOf gofree_MirrorConnectionStatusChanged

                gofree.DisconnectAllDevices()
                ' Listeners are collected first and removed afterwards, so the listener list is
                ' not changed while it is enumerated.
                Dim delListeners As New List(Of INMEAReader)
                For Each lis As INMEAReader In nmeathread.getListeners()
                    If lis.ID = 0 Then
                        delListeners.Add(lis)
                    End If
                Next

                While delListeners.Count > 0
                    nmeathread.removeListener(delListeners(0))
                    delListeners.RemoveAt(0)
                End While
            End If
        End Sub

        Public Sub searchForGoFreeDevices()
            ' Does nothing until init has created the library object.
            If gofree IsNot Nothing Then
                gofree.searchForMFDDevicesAsync()
            End If
        End Sub

        Private Sub Handle_GoFreeSearchCompleted(ByVal sender As Object, ByVal e As OBLEVIO.GoFreeLibrary.GoFreeSearchResultEventArgs)
            ' add found gofree devices automatically to nmea listeners
            For Each mfdDev As MFD In e.FoundDevices
                gofree.addDevice(mfdDev)
            Next

            ' After the first successful search one more search is scheduled; later searches that
            ' find devices do not schedule another.
            If gofree.Devices.Count > 0 Then
                If Not lastCheck Then
                    lastCheck = True
                    ' A period of 0 makes this one-shot: the callback runs once after 15 seconds.
                    gofreeTimer = New System.Threading.Timer(AddressOf GoFreeStartSearchTimerElapsed, Nothing, 15 * 1000, 0)
                End If
            Else
                ' ein GoFree wird gefunden und verworfen, und dann fängt die Sucherei von vorne an ..
                gofreeTimer = New System.Threading.Timer(AddressOf GoFreeStartSearchTimerElapsed, Nothing, 15 * 1000, 0)
            End If
        End Sub

        Private gofreeTimer As System.Threading.Timer
        Private lastCheck As Boolean = False
        Public Event GoFreeDeviceAdded As EventHandler Implements OBLEVIO.IGoFree.GoFreeDeviceAdded

        Private Sub Handle_GoFreeDeviceAdded(ByVal sender As Object, ByVal e As EventArgs)
            ' The library raises this event with the MFD itself as sender.
            Dim device As MFD = CType(sender, MFD)

            Dim bAlreadyAdded As Boolean = False
            For Each lis As INMEAReader In nmeathread.getListeners()
                ' A device counts as already known when any TCP listener matches its IP and GoFree
                ' service port, so repeated discovery does not open duplicate connections.
                If TypeOf lis Is TCPListener AndAlso DirectCast(lis, TCPListener).isEqualTo(device.IP, device.getPort(eService.GoFreeService)) Then
                    bAlreadyAdded = True
                End If
            Next

            If Not bAlreadyAdded Then
                ' ID 0 marks the listener as GoFree-owned for removal in uninit; the device's text
                ' form is passed as the listener's name.
                nmeathread.addTcpListener(0, System.Net.IPAddress.Parse(device.IP), device.getPort(eService.GoFreeService), device.ToString)
                WriteLog($"Handle_GoFreeDeviceAdded: Listener on {device.IP}:{device.getPort(eService.GoFreeService)} added")
            Else
                WriteLog($"Handle_GoFreeDeviceAdded: Listener on {device.IP}:{device.getPort(eService.GoFreeService)} already exists")
            End If

            ' Forwarded to subscribers whether or not a new listener was created.
            RaiseEvent GoFreeDeviceAdded(sender, e)

        End Sub

        Private Sub GoFreeStartSearchTimerElapsed(state As Object)
            ' Disposes the finished one-shot timer before a new search, whose completion may
            ' create the next one.
            gofreeTimer.Dispose()
            gofreeTimer = Nothing
            gofree.searchForMFDDevicesAsync()    ' restarting the search
        End Sub


        Public Event AddInfo As OBLEVIO.StringEventHandler Implements OBLEVIO.IGoFree.AddInfo

        Private Sub Handle_AddInfoReceived(ByVal sender As Object, ByVal e As OBLEVIO.StringEventArgs)
            WriteLog(e.Value)
        End Sub
    End Class
End Namespace
