' Collects license serial numbers from the current license, from a request file saved earlier in
' the user folder, and from TCL elements passed in or imported from a .tcl file, then lists them
' in a panel and builds a license request. Each serial is parsed and passed to AddSerialNumber.
' That method either updates a matching panel entry or adds a new one, with an image that shows
' whether the option is already activated. Generating a request first validates the panel items:
' email, basic version and upgrade rules. It then writes an encoded request file to the same path
' that Load reads, and posts a JSON string online.
Option Explicit On
Imports GD
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.Common
Imports TripCon.Classes

Public Class frm_Lizenzverwaltung

    ''' <summary>
    ''' Set once in Load and passed to every DialogBox.Show in this form.
    ''' </summary>
    Private DlgStyle_Close As DialogStyle
    Private _GPSExists As Boolean
    ''' <summary>
    ''' TCL elements given to the constructor. They are applied at the end of Load, so their serials
    ''' and email come after those from the license and the saved request file.
    ''' </summary>
    Private _lstTclSerialnumbers As List(Of TTclElement)
  
    ''' <summary>
    ''' The list is only stored here. It is not read until Load, so it may be Nothing;
    ''' AddTclSerialNumbers skips a Nothing list.
    ''' </summary>
    Public Sub New(ByVal TclSerialNumbers As List(Of TTclElement))
        MyBase.New()
        Me.InitializeComponent()

        _lstTclSerialnumbers = TclSerialNumbers
     
    End Sub
  

    ''' <summary>
    ''' Closing is cancelled and the form only hidden, so the instance and its list survive. Load
    ''' fires only on the first Show, so serials from the license and the request file are not read
    ''' again when the form is reopened. A modal one (ShowDialog, disposed by its caller) closes:
    ''' under Mono a modal form hidden instead leaves its owner disabled.
    ''' </summary>
    Private Sub frm_Lizenzverwaltung_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.Modal Then Return
        e.Cancel = True
        Me.Hide()
    End Sub


  
    Private Sub frm_Lizenzverwaltung_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            OpenHelpFile(eHelpContext.FirstPage)
        End If
    End Sub

    ''' <summary>
    ''' The order matters: the dialog style must be set before any DialogBox call, and TCL elements
    ''' come last so a TCL email element overrides any email set earlier.
    ''' </summary>
    Private Sub frm_Lizenzverwaltung_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' Translate all messages
        TranslateGUI()
        'Init Zufallszahlengenerator
        Randomize()

        lbl_SystemCode.Text = SystemCode

#Region "Version Detection"
        DlgStyle_Close = MainForm.Get_DlgStyle_Close(Me)
#End Region

        ' Serials from the active license are shown only when its system code passes
        ' IsValidSystemCode.
        If ShowSerialNumbers(lic.SystemCode) Then

            Dim x As Integer = 0

            For Each k As KeyValuePair(Of eOption, String) In lic.SerialNumbersToView
                AddSerialNumber(TripConLizenzanforderung.ParseSerialNumber(k.Value))
                x += 1

            Next

        End If

        ' SaveFile in btn_GenerateLizenzanforderung_Click writes to this same path, so a request
        ' generated earlier fills the panel again the next time the form loads.
        Dim fn As String = IO.Path.Combine(SpecialFolders.GetSpecialFolder(SpecialFolders.eSpecialFolder.UserFolder), "TripCon.tca")

        If IO.File.Exists(fn) Then

            Dim old As New TripConLizenzanforderung(TripConLizenzanforderung.GetLicAnfData(fn), SystemCode)

            If ShowSerialNumbers(old.SystemCode) Then

                For Each k As KeyValuePair(Of eOption, String) In old.SerialNumbersToView
                    AddSerialNumber(TripConLizenzanforderung.ParseSerialNumber(k.Value))
                Next

                edt_EMail.Text = old.EMail
            End If

        Else
            ' The license email is used only when no request file exists. If the file exists but
            ' its system code fails validation, the email box is left as it was.
            edt_EMail.Text = lic.EMail
        End If
        'Check for Tcl elements and add serialnumbers and EMail 
        AddTclSerialNumbers(_lstTclSerialnumbers)

    End Sub

    Private Function ShowSerialNumbers(ByVal Syscode As String) As Boolean
        Return IsValidSystemCode(Syscode)
    End Function

    Private Sub TranslateGUI()

        btn_AddSerialNumber.Text = TT.GetText(eLabelID.OKButton)
        Label3.Text = TT.GetText(eLabelID.LicenseDlgSerialNumber)
        Label4.Text = TT.GetText(eLabelID.LicenseDlgTripCon)
        Label5.Text = TT.GetText(eLabelID.LicenseDlgActivated)
        Label6.Text = TT.GetText(eLabelID.LicenseDlgSystemcode)
        Label8.Text = TT.GetText(eLabelID.LicenseDlgEMailAdress)
        btn_GenerateLizenzanforderung.Text = TT.GetText(eLabelID.UserManagerKeyRequest)
        btn_Close.Text = TT.GetText(eLabelID.CancelButton)
        Text = TT.GetText(eLabelID.LicenseDlgTitle)
        btn_OpenTCL.Text = TT.GetText(eLabelID.ImportFromTCL)

    End Sub

    ''' <summary>
    ''' Both image-list entries are evaluated by IIf whichever branch is chosen, so lst_Images must
    ''' hold at least two images. Image 0 marks an option already activated in the license and image
    ''' 1 one that is not. The entry box is cleared on every call, including calls from Load.
    ''' </summary>
    Private Sub AddSerialNumber(ByVal SN As DV_SerialNumber)

        If Not UpdateAlreadyExistsButNotActivatedOptions(SN) Then

            Dim ImageIndex As Boolean = OptionAlreadyActivated(SN.Option)

            pnl_LicInf.AddItem(SN, IIf(Of Image)(ImageIndex, lst_Images.Images(0), lst_Images.Images(1)))
        End If

        edt_SerialNumber.Clear()

    End Sub

    ''' <summary>
    ''' Handles typed input. Text that fails the format check is rejected with a dialog. Text that
    ''' passes the format check but does not parse to a valid serial is still listed, as "???" with
    ''' image 1, unless the panel already contains that exact string; such an entry clears no text
    ''' from the box. Focus returns to the entry box in every case.
    ''' </summary>
    Private Sub AddSerialNumber()

        Dim sn = myTrim(edt_SerialNumber.Text)

        If Not IsValidSerialNumber(sn) Then
            DialogBox.Show(TT.GetText(eLabelID.idVersionDetectionSerialError), DlgStyle_Close, 0, 0)

        Else
            Dim dvsn = TripConLizenzanforderung.ParseSerialNumber(sn)

            If dvsn.IsValidSerialNumber Then
                AddSerialNumber(dvsn)

            ElseIf Not pnl_LicInf.ContainsSerialNumber(sn) Then
                dvsn = New DV_SerialNumber
                dvsn.SerialNumber = sn
                dvsn.Modulname = "???"
                pnl_LicInf.AddItem(dvsn, lst_Images.Images(1))
            End If

        End If

        edt_SerialNumber.Focus()

    End Sub

    ''' <summary>
    ''' Used both for the constructor list and for a file chosen with btn_OpenTCL.
    ''' </summary>
    Private Sub AddTclSerialNumbers(ByVal lst As List(Of TTclElement))

        If Not lst Is Nothing Then
          
            For Each el In lst
                If el.ElementType = eTclElementType.serial Then
                    ' The trimmed value is parsed. An unrecognised serial keeps the element's
                    ' untrimmed value and takes its module name from the element; this path does
                    ' not check the panel for an existing entry.
                    Dim dvsn = TripConLizenzanforderung.ParseSerialNumber(myTrim(el.Value))

                    If dvsn.IsValidSerialNumber Then
                        AddSerialNumber(dvsn)
                    Else
                        dvsn = New DV_SerialNumber
                        dvsn.SerialNumber = el.Value
                        dvsn.Modulname = el.Modulname
                        pnl_LicInf.AddItem(dvsn, lst_Images.Images(1))
                    End If

                End If

                ' Each email element overwrites the box, so the last one in the list wins.
                If el.ElementType = eTclElementType.email Then
                    edt_EMail.Text = el.Value
                End If

            Next

        End If

    End Sub

    Private Sub edt_SerialNumber_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles edt_SerialNumber.KeyDown
        If e.KeyCode = Keys.Enter Then
            AddSerialNumber()
        End If
    End Sub

    Private Sub btn_AddSerialNumber_Click(sender As System.Object, e As System.EventArgs) Handles btn_AddSerialNumber.Click
        AddSerialNumber()
    End Sub

    ''' <summary>
    ''' Maps an option to its flag in the current license. Options with no case here, such as
    ''' Enterprise12, Enterprise24 or GPS-independent ones not listed, fall through and return the
    ''' default False.
    ''' </summary>
    Private Function OptionAlreadyActivated(ByVal [Option] As eOption) As Boolean

        Select Case [Option]
            Case eOption.TCCOMPLETE : Return lic.TripConComplete
            Case eOption.TCPRO : Return lic.TripConPro
            Case eOption.TCCompleteJahreslizenz : Return lic.TripConCompleteJahreslizenz
            Case eOption.TCCompleteMonatslizenz : Return lic.TripConCompleteMonatslizenz
            Case eOption.UpgradeComplete6x : Return lic.TCUpgradeComplete6x
            Case eOption.TCBasis : Return lic.TCBasis
            Case eOption.GPS : Return lic.TCGPS
            Case eOption.NMEA : Return lic.TCNMEA
            Case eOption.MM : Return lic.TCMM
            Case eOption.WE : Return lic.TCWE
            Case eOption.LIV : Return lic.TCLivereport
            Case eOption.OL : Return lic.TCOL
            Case eOption.Upgrade2x : Return lic.TCUpgrade2x
            Case eOption.Upgrade3x : Return lic.TCUpgrade3x
            Case eOption.Upgrade4x : Return lic.TCUpgrade4x
            Case eOption.Upgrade5x : Return lic.TCUpgrade5x
            Case eOption.UpgradePro6x : Return lic.TCUpgrade6x
            Case eOption.MFD : Return lic.TCMFD
            Case eOption.MFDC : Return lic.TCMFDC
            Case eOption.US_Basic : Return lic.US_BASIC
            Case eOption.US_Pro : Return lic.US_PRO
            Case eOption.US_Basic_MFD : Return lic.US_BASIC_NAVICO
            Case eOption.US_Pro_MFD : Return lic.US_PRO_NAVICO

        End Select


    End Function

    ''' <summary>
    ''' Eine Option kann bereits in tclDongle vorhanden sein, ist aber nicht mehr
    ''' aktiv. Das wird daran erkannt, dass das Datum wieder als 31.12.9999 geliefert wird
    ''' Hier wird erkannt, wo das der Fall ist und versucht, Serial und Date zu updaten
    ''' </summary>
    Private Function UpdateAlreadyExistsButNotActivatedOptions(ByVal SN As DV_SerialNumber) As Boolean

        ' Returns True whenever the panel already knows this serial, which tells AddSerialNumber
        ' not to add it again. Only when the option is not active in the license is the panel
        ' entry replaced; otherwise it is left as it is. Returns False by default.
        If pnl_LicInf.AlreadyKnown(SN) Then
            If Not OptionAlreadyActivated(SN.Option) Then
                pnl_LicInf.ChangeSerialNumber(SN)

            End If

            Return True

        End If

    End Function


    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Erzeugt die Informationen für den neuen Online Requester (JsonString)
    ''' </summary>
    Private Sub btn_GenerateLizenzanforderung_Click(sender As Object, e As System.EventArgs) Handles btn_GenerateLizenzanforderung.Click

        ' The items are keyed by option, so at most one serial per option reaches the request.
        Dim Serials As Dictionary(Of eOption, String) = pnl_LicInf.GetItems

        ' InputError shows its own dialog for every failure except an empty panel, which stops
        ' here silently.
        If InputError(Serials) Then
            Exit Sub
        End If

        Dim LicList As List(Of String) = New List(Of String)
        For Each sn As KeyValuePair(Of eOption, String) In Serials
            LicList.Add(sn.Value)
        Next

        Dim msg As String = OnlineActivationStuff.getJsonString(SystemCode, edt_EMail.Text, LicList, lic.Haendlerkennung)

        Cursor = Cursors.WaitCursor
        Try

            Dim value As String = String.Empty
            ' The encoded request is saved as ASCII bytes before the online post, so the file
            ' exists for the next Load even if posting throws.
            Dim enc_data As String = TripConLizenzanforderung.GetEncodeData(SystemCode, Serials, edt_EMail.Text)
            Dim B() As Byte = System.Text.Encoding.ASCII.GetBytes(enc_data)
            TripConLizenzanforderung.SaveFile(IO.Path.Combine(SpecialFolders.GetSpecialFolder(SpecialFolders.eSpecialFolder.UserFolder), "TripCon.tca"), B)

            Dim myanswer As TCOnlineActivation.JsonAnswerClass = OnlineActivationStuff.postJsonString(msg)

            ' This test is False when postJsonString returns Nothing. States 0 and 1 show nothing,
            ' and any state above 2 is ignored as well.
            If TypeOf myanswer Is TCOnlineActivation.JsonAnswerClass Then
                If myanswer.state = 0 Then
                ElseIf myanswer.state = 1 Then
                ElseIf myanswer.state = 2 Then
                    ' The format puts the translated text first, then a line break, then the
                    ' server comment in parentheses.
                    MessageBox.Show(String.Format("{1}{0}({2})", vbCrLf, TT.GetText(eLabelID.idActionNotCompleted), myanswer.comment))
                End If
            Else
                MessageBox.Show(TT.GetText(eLabelID.idNoEmailClientFound))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' ORs the floored versions of every basic-license option present. For example, TCPRO 3.5 alone
    ''' gives 3. Two basics at versions 2 and 3 give 2 Or 3 = 3, while versions 2 and 4 give 6.
    ''' Returns 0 when none is present or Serials is Nothing.
    ''' </summary>
    Private Function getBasisVersion(ByVal Serials As Dictionary(Of eOption, String)) As Integer

        Dim ver As Integer = 0

        If Not Serials Is Nothing Then
            ver = ver Or getVersion(Serials, eOption.TCPRO)
            ver = ver Or getVersion(Serials, eOption.TCCOMPLETE)
            ver = ver Or getVersion(Serials, eOption.TCCompleteJahreslizenz)
            ver = ver Or getVersion(Serials, eOption.TCCompleteMonatslizenz)
            ver = ver Or getVersion(Serials, eOption.TCBasis)
            ver = ver Or getVersion(Serials, eOption.Enterprise12)
            ver = ver Or getVersion(Serials, eOption.Enterprise24)
            ver = ver Or getVersion(Serials, eOption.MFD)
            ver = ver Or getVersion(Serials, eOption.US_Basic)
            ver = ver Or getVersion(Serials, eOption.US_Pro)
            ver = ver Or getVersion(Serials, eOption.US_Basic_MFD)
            ver = ver Or getVersion(Serials, eOption.US_Pro_MFD)
        End If

        Return ver

    End Function

    ''' <summary>
    ''' Returns 0 when the option is absent; otherwise the parsed version is floored, so 5.2 gives
    ''' 5.
    ''' </summary>
    Private Function getVersion(ByVal Serials As Dictionary(Of eOption, String), ByVal option_ As eOption) As Integer
        Dim ver As Integer = 0

        If Not Serials Is Nothing AndAlso Serials.ContainsKey(option_) Then
            ver = CInt(Math.Floor(TripConLizenzanforderung.ParseSerialNumber(Serials.Item(option_)).Version))
        End If

        Return ver

    End Function

    Private Function SerialsContainsBasisVersion(ByVal Serials As Dictionary(Of eOption, String)) As Boolean
        Return Not String.IsNullOrEmpty(TripConLizenzanforderung.getBasicSerialnumber(Serials))
    End Function

    ''' <summary>
    ''' True means the request must not be built. The checks run in order: at least one serial, a
    ''' valid email, a basic serial present, and then the upgrade prerequisites.
    ''' </summary>
    Private Function InputError(ByVal Serials As Dictionary(Of eOption, String)) As Boolean

        If Serials Is Nothing OrElse Serials.Count = 0 Then
            Return True
        End If

        If Not IsValidEMail(edt_EMail.Text) Then
            DialogBox.Show(TT.GetText(eLabelID.LicenseDlgEmailError), DlgStyle_Close, 0, 0)
            Return True
        End If

        If SerialsContainsBasisVersion(Serials) Then
            Dim Invalid As Boolean = False

            Dim GPSVersion As Integer = 0
            If Serials.ContainsKey(eOption.GPS) Then
                GPSVersion = CInt(Math.Floor(TripConLizenzanforderung.ParseSerialNumber(Serials.Item(eOption.GPS)).Version))
            End If

            Dim BasisVersion As Integer = getBasisVersion(Serials)

            If Serials.ContainsKey(eOption.Upgrade2x) Then

                ' Upgrade2x needs GPS version 1 or a basic version of exactly 2. When it passes,
                ' the basic version is treated as 2 for the check below.
                If Not ((GPSVersion = 1) Or (BasisVersion = 2)) Then
                    Invalid = True
                Else
                    BasisVersion = 2
                End If

            End If

            ' Any 3x–6x upgrade resets Invalid, so this check overrides the Upgrade2x result. For
            ' example, basic 3 with Upgrade2x alone is invalid (3 ≠ 2, GPS 0), but adding
            ' Upgrade3x makes it valid because 3 ≥ 2.
            If Serials.ContainsKey(eOption.Upgrade3x) Or Serials.ContainsKey(eOption.Upgrade4x) Or Serials.ContainsKey(eOption.Upgrade5x) Or Serials.ContainsKey(eOption.UpgradePro6x) Then
                Invalid = False

                If ((GPSVersion = 1) Or (BasisVersion >= 2)) Then

                Else
                    Invalid = True
                End If
            End If

            If Invalid Then
                DialogBox.Show(TT.GetText(eLabelID.UPGRADES), DlgStyle_Close, 0, 0)
                Return True
            End If
        Else
            ' Reached when getBasicSerialnumber finds no basic serial; no upgrade rule is checked
            ' then.
            DialogBox.Show(TT.GetText(eLabelID.idNoBasicVersion), DlgStyle_Close, 0, 0)
            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' The imported elements go through the same path as the constructor list, so they are added to
    ''' the panel and any email element replaces the current email.
    ''' </summary>
    Private Sub btn_OpenTCL_Click(sender As Object, e As EventArgs) Handles btn_OpenTCL.Click
        Dim fd = New OpenFileDialog

        fd.CheckFileExists = True
        fd.Multiselect = False
        fd.Filter = "TripCon (*.tcl)|*.tcl"

        If fd.ShowDialog = DialogResult.OK Then
            Dim lst = New List(Of GD.TTclElement)
            ' AddTclSerialNumbers skips the list if this returns Nothing.
            lst = TripConLizenzanforderung.ReadSerialnumbersFromXml(fd.FileName)
            AddTclSerialNumbers(lst)
        End If

    End Sub

End Class
