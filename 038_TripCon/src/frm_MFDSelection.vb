' Offers a list of MFD devices for the user to choose from. The constructor fills the list and
' preselects the first entry. After the user confirms with OK, the caller reads the choice through
' getSelectedMFD.
Imports OBLEVIO.GoFreeLibrary
Public Class frm_MFDSelection

    ''' <summary>
    ''' Returns Nothing when nothing is selected, for example when the device list passed in was
    ''' empty.
    ''' </summary>
    Public Function getSelectedMFD() As MFD
        Dim retVal As MFD = Nothing
        If (lst_Devices.SelectedItem IsNot Nothing) Then
            retVal = CType(lst_Devices.SelectedItem, MFD)
        End If

        Return retVal
    End Function


    Public Sub New(ByVal devices As List(Of MFD))
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        FillDevices(devices)

        TranslateGUI()
    End Sub

    Private Sub TranslateGUI()
        Me.Text = TT.GetText(eLabelID.str_SelectDevice) 'ML 76346 / Gerät "Suchen"
        lbl_Description.Text = TT.GetText(eLabelID.str_PleaseSelectDeviceForSearching) 'ML 76347 / Bitte Suchgerät auswählen

        btn_OK.Text = TT.GetText(eLabelID.butt_OK) 'ML 10000 / Ok
    End Sub

    Private Sub FillDevices(devices As List(Of MFD))
        lst_Devices.Items.Clear()
        For Each dev As MFD In devices
            lst_Devices.Items.Add(dev)
        Next

        If lst_Devices.Items.Count > 0 Then
            ' Preselecting the first item means OK returns a device whenever the list is not
            ' empty.
            lst_Devices.SelectedIndex = 0
        End If
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
