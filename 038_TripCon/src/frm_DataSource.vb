Imports System.Net
Imports OBLEVIO
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.NMEAReader

''' <summary>
''' The NMEA sources: serial ports, TCP servers and UDP ports, stored in the database. Each change
''' is stored at once and the running listeners follow it, so data from a new source arrives
''' while the dialog is still open.
''' </summary>
Public Class frm_DataSource

    Private Enum eSourceType
        Serial
        TCP
        UDP
    End Enum

    Private DlgStyle_Close As Classes.DialogStyle

#Region "Form"
    Private Sub frm_DataSource_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DlgStyle_Close = MainForm.Get_DlgStyle_Close(Me)
        TranslateGUI()

        Me.cmb_Portname.Items.AddRange(IO.Ports.SerialPort.GetPortNames)
        Me.cmb_Baudrate.SelectedItem = "4800"
        ShowSources()
    End Sub

    Private Sub TranslateGUI()
        Me.Text = TT.GetText(eLabelID.Serial_NMEA_0001)
        Me.lbl_Portname.Text = TT.GetText(eLabelID.Serial_NMEA_0002)
        Me.lbl_IPAddress.Text = TT.GetText(eLabelID.LABEL_CAMERA_ADD_IP)
        Me.btn_Add.Text = TT.GetText(eLabelID.Button_Add)
        Me.btn_Apply.Text = TT.GetText(eLabelID.Button_Save)
        Me.btn_Remove.Text = TT.GetText(eLabelID.Button_Delete)
        Me.btn_Close.Text = TT.GetText(eLabelID.Common_btn_Close)
    End Sub

    Private Sub frm_DataSource_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub
#End Region

#Region "List"
    ''' <summary>
    ''' Fills the list from the database; the last column shows whether the source's listener is
    ''' open, or its last error.
    ''' </summary>
    Private Sub ShowSources()
        Me.lv_Sources.Items.Clear()
        For Each conn As ISerialConnection In db.getSerialConnections()
            AddItem(eSourceType.Serial, conn.ID, conn)
        Next
        For Each conn As ITCPConnection In db.getTCPConnections()
            AddItem(eSourceType.TCP, conn.ID, conn)
        Next
        For Each conn As IUDPConnection In db.getUDPConnections()
            AddItem(eSourceType.UDP, conn.ID, conn)
        Next
        SetButtonState()
    End Sub

    Private Sub AddItem(type As eSourceType, id As Integer, conn As Object)
        Dim item As New ListViewItem(type.ToString)
        item.SubItems.Add(conn.ToString)
        Dim reader As INMEAReader = FindListener(type, id)
        If reader Is Nothing Then
            item.SubItems.Add(String.Empty)
        ElseIf reader.IsOpen Then
            item.SubItems.Add("OK")
        Else
            item.SubItems.Add(reader.LastError)
        End If
        item.Tag = conn
        Me.lv_Sources.Items.Add(item)
    End Sub

    Private Function SelectedType() As eSourceType
        If Me.rb_TCP.Checked Then Return eSourceType.TCP
        If Me.rb_UDP.Checked Then Return eSourceType.UDP
        Return eSourceType.Serial
    End Function

    Private Function TypeOfSource(conn As Object) As eSourceType
        If TypeOf conn Is ITCPConnection Then Return eSourceType.TCP
        If TypeOf conn Is IUDPConnection Then Return eSourceType.UDP
        Return eSourceType.Serial
    End Function

    Private Sub SetButtonState()
        Dim hasSelection As Boolean = Me.lv_Sources.SelectedItems.Count > 0
        Me.btn_Apply.Enabled = hasSelection
        Me.btn_Remove.Enabled = hasSelection
    End Sub

    Private Sub SetInputs()
        Dim type As eSourceType = SelectedType()
        Me.lbl_Portname.Visible = (type = eSourceType.Serial)
        Me.cmb_Portname.Visible = (type = eSourceType.Serial)
        Me.lbl_Baudrate.Visible = (type = eSourceType.Serial)
        Me.cmb_Baudrate.Visible = (type = eSourceType.Serial)
        Me.lbl_IPAddress.Visible = (type = eSourceType.TCP)
        Me.edt_IPAddress.Visible = (type = eSourceType.TCP)
        Me.lbl_Port.Visible = (type <> eSourceType.Serial)
        Me.edt_Port.Visible = (type <> eSourceType.Serial)
        Err.Clear()
    End Sub
#End Region

#Region "Store"
    ''' <summary>
    ''' Checks the inputs of the chosen type: a port name and baud rate for serial, a valid IP
    ''' address for TCP, a port from 1 to 65535 for TCP and UDP. Faults are marked and shown.
    ''' </summary>
    Private Function InputError() As Boolean
        Dim sbMsg As New Text.StringBuilder
        Err.Clear()
        Select Case SelectedType()
            Case eSourceType.Serial
                If myTrim(Me.cmb_Portname.Text) = String.Empty Then
                    Err.SetError(Me.cmb_Portname, TT.GetText(eLabelID.IDC_LABEL_ERROR_VALUE_INVALID_CHARACTER))
                    sbMsg.AppendLine(Me.lbl_Portname.Text & ": " & TT.GetText(eLabelID.IDC_LABEL_ERROR_VALUE_INVALID_CHARACTER))
                End If
            Case eSourceType.TCP
                If Not IsValidIPAddress(Trim(Me.edt_IPAddress.Text)) Then
                    Err.SetError(Me.edt_IPAddress, TT.GetText(eLabelID.ERR_INVALID_IP))
                    sbMsg.AppendLine(TT.GetText(eLabelID.ERR_INVALID_IP))
                End If
        End Select
        If SelectedType() <> eSourceType.Serial AndAlso GetPort() = 0 Then
            Err.SetError(Me.edt_Port, TT.GetText(eLabelID.IDC_LABEL_ERROR_VALUE_INVALID_CHARACTER))
            sbMsg.AppendLine(Me.lbl_Port.Text & ": " & TT.GetText(eLabelID.IDC_LABEL_ERROR_VALUE_INVALID_CHARACTER))
        End If
        If sbMsg.Length > 0 Then
            Classes.DialogBox.Show(sbMsg.ToString, DlgStyle_Close, 0, 0)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The entered port, or 0 when it is no number from 1 to 65535.
    ''' </summary>
    Private Function GetPort() As Integer
        Dim port As Integer
        If Integer.TryParse(Trim(Me.edt_Port.Text), port) AndAlso port >= 1 AndAlso port <= 65535 Then Return port
        Return 0
    End Function

    ''' <summary>
    ''' Stores the entered source. The database retires an older row for the same port (or the
    ''' same address and port), and SyncListeners then stops its listener.
    ''' </summary>
    Private Function InsertSource() As Integer
        Select Case SelectedType()
            Case eSourceType.Serial
                Return db.insertSerialConnection(myTrim(Me.cmb_Portname.Text), CInt(Me.cmb_Baudrate.SelectedItem))
            Case eSourceType.TCP
                Return db.insertTcpConnection(Trim(Me.edt_IPAddress.Text), GetPort())
            Case Else
                Return db.insertUdpConnection(GetPort())
        End Select
    End Function

    Private Sub DeleteSource(conn As Object)
        Select Case TypeOfSource(conn)
            Case eSourceType.Serial
                db.deleteSerialListener(CType(conn, ISerialConnection).ID)
            Case eSourceType.TCP
                db.deleteTCPListener(CType(conn, ITCPConnection).ID)
            Case eSourceType.UDP
                db.deleteUDPListener(CType(conn, IUDPConnection).ID)
        End Select
    End Sub
#End Region

#Region "Listeners"
    Private Function ListenerType(reader As INMEAReader) As eSourceType?
        If TypeOf reader Is SerialListener Then Return eSourceType.Serial
        If TypeOf reader Is TCPListener Then Return eSourceType.TCP
        If TypeOf reader Is UDPListener Then Return eSourceType.UDP
        Return Nothing
    End Function

    Private Function FindListener(type As eSourceType, id As Integer) As INMEAReader
        For Each reader As INMEAReader In New List(Of INMEAReader)(nmea.getListeners())
            If reader.ID = id AndAlso ListenerType(reader) = type Then Return reader
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Brings the running listeners in line with the stored sources: listeners of sources no longer
    ''' stored are stopped, stored sources without a listener get one, as at program start.
    ''' </summary>
    Private Sub SyncListeners()
        Dim serial As List(Of ISerialConnection) = db.getSerialConnections()
        Dim tcp As List(Of ITCPConnection) = db.getTCPConnections()
        Dim udp As List(Of IUDPConnection) = db.getUDPConnections()

        For Each reader As INMEAReader In New List(Of INMEAReader)(nmea.getListeners())
            Dim type As eSourceType? = ListenerType(reader)
            If Not type.HasValue Then Continue For
            Dim stored As Boolean
            Select Case type.Value
                Case eSourceType.Serial
                    stored = serial.Exists(Function(c) c.ID = reader.ID)
                Case eSourceType.TCP
                    stored = tcp.Exists(Function(c) c.ID = reader.ID)
                Case Else
                    stored = udp.Exists(Function(c) c.ID = reader.ID)
            End Select
            If Not stored Then nmea.removeListener(reader)
        Next

        For Each conn As ISerialConnection In serial
            If conn.ID > 0 AndAlso FindListener(eSourceType.Serial, conn.ID) Is Nothing Then
                nmea.addSerialListener(conn.ID, conn.Portname, conn.Baudrate, conn.Description, useDTR(conn.Portname))
            End If
        Next
        For Each conn As ITCPConnection In tcp
            Dim addr As IPAddress = Nothing
            If conn.ID > 0 AndAlso FindListener(eSourceType.TCP, conn.ID) Is Nothing AndAlso IPAddress.TryParse(conn.IPAddress, addr) Then
                nmea.addTcpListener(conn.ID, addr, conn.Port, conn.Description)
            End If
        Next
        For Each conn As IUDPConnection In udp
            If conn.ID > 0 AndAlso FindListener(eSourceType.UDP, conn.ID) Is Nothing Then
                nmea.addUdpListener(conn.ID, conn.Port, conn.Description)
            End If
        Next
    End Sub
#End Region

#Region "Events"
    Private Sub rb_Type_CheckedChanged(sender As Object, e As EventArgs) Handles rb_Serial.CheckedChanged, rb_TCP.CheckedChanged, rb_UDP.CheckedChanged
        If CType(sender, RadioButton).Checked Then SetInputs()
    End Sub

    ''' <summary>
    ''' The chosen source is shown in the inputs, ready to be changed.
    ''' </summary>
    Private Sub lv_Sources_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv_Sources.SelectedIndexChanged
        SetButtonState()
        If Me.lv_Sources.SelectedItems.Count = 0 Then Exit Sub
        Dim conn As Object = Me.lv_Sources.SelectedItems(0).Tag
        Select Case TypeOfSource(conn)
            Case eSourceType.Serial
                Dim c As ISerialConnection = CType(conn, ISerialConnection)
                Me.rb_Serial.Checked = True
                Me.cmb_Portname.Text = c.Portname
                Me.cmb_Baudrate.SelectedItem = c.Baudrate.ToString
            Case eSourceType.TCP
                Dim c As ITCPConnection = CType(conn, ITCPConnection)
                Me.rb_TCP.Checked = True
                Me.edt_IPAddress.Text = c.IPAddress
                Me.edt_Port.Text = c.Port.ToString
            Case eSourceType.UDP
                Dim c As IUDPConnection = CType(conn, IUDPConnection)
                Me.rb_UDP.Checked = True
                Me.edt_Port.Text = c.Port.ToString
        End Select
    End Sub

    Private Sub btn_Add_Click(sender As Object, e As EventArgs) Handles btn_Add.Click
        If InputError() Then Exit Sub
        InsertSource()
        SyncListeners()
        ShowSources()
    End Sub

    ''' <summary>
    ''' A changed source replaces the chosen one: the old row is removed, the new one stored.
    ''' </summary>
    Private Sub btn_Apply_Click(sender As Object, e As EventArgs) Handles btn_Apply.Click
        If Me.lv_Sources.SelectedItems.Count = 0 Then Exit Sub
        If InputError() Then Exit Sub
        DeleteSource(Me.lv_Sources.SelectedItems(0).Tag)
        InsertSource()
        SyncListeners()
        ShowSources()
    End Sub

    Private Sub btn_Remove_Click(sender As Object, e As EventArgs) Handles btn_Remove.Click
        If Me.lv_Sources.SelectedItems.Count = 0 Then Exit Sub
        DeleteSource(Me.lv_Sources.SelectedItems(0).Tag)
        SyncListeners()
        ShowSources()
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
#End Region

End Class
