Imports System.ComponentModel
Imports OBLEVIO.DBConnector

''' <summary>
''' Asks for the data of an FTP server: address, user, password, anonymous login and the transfer
''' mode. frm_LiveReportCustomFTP reads and fills the edit controls directly; the properties give
''' the same values for the designer.
''' </summary>
Public Class uc_AskForFTPInformation

    Private Sub uc_AskForFTPInformation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TranslateGUI()
        SetLoginState()
    End Sub

    Private Sub TranslateGUI()
        ' The designer shows the control without a database, so texts are read at run time only.
        If DesignMode Then Exit Sub
        Me.lbl_IPAddress.Text = TT.GetText(def.eLabelID.uc_AskForFTPInformation_0001)
        Me.lbl_Username.Text = TT.GetText(def.eLabelID.uc_AskForFTPInformation_0002)
        Me.lbl_Password.Text = TT.GetText(def.eLabelID.uc_AskForFTPInformation_0003)
        Me.chk_Anonymous.Text = TT.GetText(def.eLabelID.uc_AskForFTPInformation_0004)
        Me.rb_ActiveMode.Text = TT.GetText(def.eLabelID.uc_AskForFTPInformation_0005)
        Me.rb_PassiveMode.Text = TT.GetText(def.eLabelID.uc_AskForFTPInformation_0006)
    End Sub

    ''' <summary>
    ''' An anonymous login needs no user and password, so both fields are locked while it is
    ''' checked; their text is kept.
    ''' </summary>
    Private Sub SetLoginState()
        Me.edt_Username.Enabled = Not Me.chk_Anonymous.Checked
        Me.edt_Password.Enabled = Not Me.chk_Anonymous.Checked
    End Sub

    Private Sub chk_Anonymous_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Anonymous.CheckedChanged
        SetLoginState()
    End Sub

#Region "Properties"
    <Browsable(True), DefaultValue("...")>
    Public Property IPAddress As String
        Get
            Return Me.edt_IPAddress.Text
        End Get
        Set(value As String)
            Me.edt_IPAddress.Text = value
        End Set
    End Property

    <Browsable(True), DefaultValue("")>
    Public Property Username As String
        Get
            Return Me.edt_Username.Text
        End Get
        Set(value As String)
            Me.edt_Username.Text = value
        End Set
    End Property

    <Browsable(True), DefaultValue("")>
    Public Property Password As String
        Get
            Return Me.edt_Password.Text
        End Get
        Set(value As String)
            Me.edt_Password.Text = value
        End Set
    End Property

    <Browsable(True), DefaultValue(False)>
    Public Property Anonymous As Boolean
        Get
            Return Me.chk_Anonymous.Checked
        End Get
        Set(value As Boolean)
            Me.chk_Anonymous.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Active and passive mode are two radio buttons, so setting one clears the other.
    ''' </summary>
    <Browsable(True), DefaultValue(False)>
    Public Property UseActiveMode As Boolean
        Get
            Return Me.rb_ActiveMode.Checked
        End Get
        Set(value As Boolean)
            Me.rb_ActiveMode.Checked = value
            Me.rb_PassiveMode.Checked = Not value
        End Set
    End Property

    <Browsable(True), DefaultValue(True)>
    Public Property UsePassiveMode As Boolean
        Get
            Return Me.rb_PassiveMode.Checked
        End Get
        Set(value As Boolean)
            Me.rb_PassiveMode.Checked = value
            Me.rb_ActiveMode.Checked = Not value
        End Set
    End Property
#End Region

End Class
