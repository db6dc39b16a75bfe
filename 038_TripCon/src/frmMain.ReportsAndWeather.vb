' Holds the main form's handlers for trip reports, live-report sending, the crew dialog, the tab
' lookup and the weather tab. On the weather tab, FillWEWeather builds one DC_Weather per file in
' the import directory. It adds entries for clipboard text, a cached clipboard image and a cached
' forecast image, sorts them, and passes each through AddWeather. AddWeather adds an item to
' lst_WEWeather only when it matches the source and type radio buttons. A change to any of those
' buttons calls DWDNavtexLayout and then refills the list. FillBinaryData later loads a file
' entry's text or image from Filepath and Filename.
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

Imports OBLEVIO.AddressBook
Imports OBLEVIO.DBConnector
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.NMEA0183
Imports OBLEVIO.RtspMediaControl
Imports OBLEVIO.WIBReaderDll
Imports OBLEVIO.WMFSDKAnalyse
Imports OBLEVIO.fbListBox

Imports ExportSerialisation

Imports TripCon.Classes

Imports System.Net.Mail
Imports System.Text
Imports UCPersonInfo

Imports System.IO
Imports Mapi
Imports Html2Image
Imports System.Drawing.Imaging
Imports System.Net.NetworkInformation

Partial Public Class frmMain

  ''' <summary>
  ''' Builds a time range from the selected trips and opens frm_GoogleToernbericht only when exactly
  ''' one ship is counted for that range.
  ''' </summary>
  Private Sub GoogleReport_Toernbericht()
    Dim StartDZ As DateTime
    Dim EndDZ As DateTime

    Dim VonDZ As String = String.Empty
    Dim BisDZ As String = String.Empty

    ' The first selected item sets the end and every later item overwrites the start, so the start
    ' comes from the last selected item. Example: with A, B and C selected, BisDZ is A's ZielDZ
    ' plus one second and VonDZ is C's StartDZ. With one selected item VonDZ stays empty and the
    ' check below rejects it.
    For i = 0 To lv_FoundTrips.SelectedItems.Count - 1
      If BisDZ = String.Empty Then
        EndDZ = CType(lv_FoundTrips.SelectedItems.Item(i).Tag, DV_TripDetails).ZielDZ

        ' The end string is taken one second after the trip's ZielDZ.
        EndDZ = EndDZ.AddSeconds(1)

        DateTimeToMyTime(EndDZ, BisDZ, "", True)
      Else
        StartDZ = CType(lv_FoundTrips.SelectedItems.Item(i).Tag, DV_TripDetails).StartDZ

        DateTimeToMyTime(StartDZ, VonDZ, "", True)
      End If
    Next

    If VonDZ = String.Empty Or BisDZ = String.Empty Then
      DialogBox.Show(TT.GetText(eLabelID.Msg_NoValidDZInGoogleReportTB), DlgStyle_Close, 0, 0)

      Exit Sub
    End If

    ' The count decides the branch: more than one shows one message, exactly one opens the report
    ' form, and zero or less shows the missing-MMSI message.
    Dim MMSICount As Integer = DK_Ships.GetShipCount(CType(StartDZ, DateTime), CType(EndDZ, DateTime))

    If MMSICount > 1 Then
      DialogBox.Show(TT.GetText(eLabelID.Msg_NoGoogleReportTBDefined), DlgStyle_Close, 0, 0)
    ElseIf MMSICount = 1 Then

      Dim GoogleFrm = New frm_GoogleToernbericht

      GoogleFrm.Owner = Me

      GoogleFrm.StartPosition = FormStartPosition.CenterParent

      GoogleFrm._VonDZ = VonDZ
      GoogleFrm._BisDZ = BisDZ

      GoogleFrm.ShowDialog()

      DisposeObject(GoogleFrm)

    Else
      DialogBox.Show(TT.GetText(eLabelID.Msg_NoMMSINumberForTbConfigured), DlgStyle_Close, 0, 0)
    End If
  End Sub


  ''' <summary>
  ''' Sends the selected log entries through each live-report channel enabled in LiveReportStuff.
  ''' The channels are independent and run in this order: custom email, custom FTP, Twitter, TripCon
  ''' email, TripCon FTP.
  ''' </summary>
  Private Sub btn_WebReport_Click(sender As Object, e As EventArgs) Handles btn_WebReport.Click
    Dim Eintragungen As New List(Of DC_LogDetails)

    For Each lvEintrag As ListViewItem In lv_Logentries.SelectedItems
      Eintragungen.Add(CType(lvEintrag.Tag, DC_LogDetails))
    Next


    If Eintragungen.Count > 0 Then

      ' Opening the configuration does not stop the send; the license check and channel flags
      ' below are read afterwards either way.
      If LiveReportStuff.NoUploadTargetDefined() Then
        OpenConfiguration(frmConfig.eConfigStyle.Livereport)
      End If


      If lic.AllowLivereport Then

        If LiveReportStuff.LiveReportSendToCustomEmail Then
          ' The receiver list is fetched before EMailRecipients is passed to SendPerMail.
          DK_LiveReportReceiver.GetListeReceiver()
          LiveReportStuff.SendPerMail(Eintragungen, False, LiveReportStuff.EMailRecipients)
        End If

        If LiveReportStuff.SendToCustomFTP Then
          LiveReportStuff.UploadViaFTP(Eintragungen, th_AutoUpload.eUploadTarget.CustomFTP)
        End If

        If LiveReportStuff.LiveReportSendToTwitter Then
          ' With autofill on, the message is the marker "AUTOFILL"; otherwise it starts empty.
          Dim TwitterMessage As String = String.Empty
          If LiveReportStuff.TwitterAutofillMessage Then TwitterMessage = "AUTOFILL"

          ' When the dialog is used, a cancel sends nothing, and OK replaces any autofill marker
          ' with the trimmed text typed by the user.
          If LiveReportStuff.TwitterShowMessageDialog Then
            Using TwitterFrm As New frm_LiveReportSendToTwitter
              If TwitterFrm.ShowDialog() = DialogResult.OK Then
                TwitterMessage = TwitterFrm.edt_Message.Text.Trim

                LiveReportStuff.SendToTwitter(TwitterMessage, Eintragungen)
              End If
            End Using
          Else
            LiveReportStuff.SendToTwitter(TwitterMessage, Eintragungen)
          End If
        End If

        If LiveReportStuff.LiveReportSendToTripConEmail Then
          ' The TripCon email path sends only to UploadEMail, with the second argument True,
          ' unlike the custom path.
          LiveReportStuff.SendPerMail(Eintragungen, True, {UploadEMail})
        End If

        If LiveReportStuff.SendToTripConFTP Then
          LiveReportStuff.UploadViaFTP(Eintragungen, th_AutoUpload.eUploadTarget.TripConFTP)
        End If
      End If ' lic.AllowLivereport

    Else
      DialogBox.Show(TT.GetText(eLabelID.Msg_NoLogEntrySelected), DlgStyle_Close, 0, 0)
    End If '  Eintragungen.Count > 0
  End Sub

  ''' <summary>
  ''' Shows frm_CrewInfo in one of two modes. In edit mode it is for the active trip starting now,
  ''' and an OK appends the jobs to the live comment. In view mode it is for the viewed log entry,
  ''' with saving disabled.
  ''' </summary>
  Private Sub ShowCrewInfo(ViewMessage As String, IsViewStyle As Boolean)
    Dim JobInfo = New frm_CrewInfo

    JobInfo.Owner = Me
    JobInfo.StartPosition = FormStartPosition.Manual
    JobInfo.Location = GetLocationToCenterForm(JobInfo)

    JobInfo.ViewMessage = ViewMessage

    If Not IsViewStyle Then
      ' Job info is reset before the dialog in both modes, and reset again after a cancel so no
      ' half-entered jobs remain.
      SharedVar.InitJobInfo()

      If Not IsNothing(clive.lst_Logevent.SelectedItem) Then
        ' A selected log event that counts as a shift change (IsDienstwechsel) switches the dialog
        ' out of edit style.
        If TT.IsDienstwechsel(CType(clive.lst_Logevent.SelectedItem, DV_ParamValue).LabelID) Then JobInfo.SetStyleEdit(False)
      End If

      JobInfo._FromDZ = Now
      JobInfo._Trip = _ActiveTrip

      If JobInfo.ShowDialog() = DialogResult.OK Then
        Dim NewComment = myTrim(clive.Comment)

        ' A blank line separates the existing comment from the appended jobs. Example: comment
        ' "Anchored" gives "Anchored", two line breaks, then the job text; an empty comment gets
        ' the job text alone.
        If NewComment <> String.Empty Then NewComment &= vbCrLf & vbCrLf

        NewComment &= GetJobs()

        clive.Comment = NewComment
      Else
        SharedVar.InitJobInfo()
      End If
    Else
      SharedVar.InitJobInfo()

      Dim infostyle As Boolean = TT.IsDienstwechsel(_ViewLogentry.LogEvent.LabelID)

      JobInfo._Trip = _ViewLogentry.Trip
      JobInfo._FromDZ = _ViewLogentry.TripDZ
      JobInfo.btn_Save.Enabled = False

      JobInfo.ShowDialog()
    End If

    DisposeObject(JobInfo)

    JobInfo = Nothing
  End Sub

  Private Sub ShowRefuelingInfo(IsViewStyle As Boolean)
  End Sub

  Private Sub dtp_From_KeyDown(sender As Object, e As KeyEventArgs) Handles dtp_From.KeyDown
    If e.KeyCode = Keys.Return Then
      dtp_To.Focus()
    End If
  End Sub

  Private Sub dtp_To_KeyDown(sender As Object, e As KeyEventArgs) Handles dtp_To.KeyDown
    ' Enter in the end date moves focus back to the start date and then runs the trip search, so
    ' Enter in the start field then Enter in the end field completes a search.
    If e.KeyCode = Keys.Return Then
      dtp_From.Focus()

      btn_SearchTrips_Click(sender, New EventArgs)
    End If
  End Sub


  ''' <summary>
  ''' Selects the whole text only on the first click after the focus moves to another of these
  ''' boxes. FocusedObject remembers the last clicked box, so a second click in the same box leaves
  ''' the caret where the user clicked.
  ''' </summary>
  Private Sub Handle_TextClick(sender As Object, e As EventArgs) Handles edt_ALWaterSpeed.Click, _
                                                                         edt_ALChangeCourse.Click, _
                                                                         edt_ALGroundSpeed.Click, _
                                                                         edt_ALWassertiefe.Click


    If sender IsNot Nothing Then
      If Not sender.Equals(FocusedObject) Then
        CType(sender, TextBox).SelectAll()

        FocusedObject = sender
      End If
    End If
  End Sub


  Private Sub it_Info_Click(sender As Object, e As EventArgs) Handles it_Info.Click
    Dim Info As New frm_Info

    Info.StartPosition = FormStartPosition.CenterParent
    Info.ShowDialog(Me)

    DisposeObject(Info)
  End Sub


  Private Sub it_Handbuch_Click(sender As Object, e As EventArgs) Handles it_Handbuch.Click
    OpenHelpFile(eHelpContext.FirstPage)
  End Sub

  ''' <summary>
  ''' Returns the current position of a logical tab page. Pages can be missing from TabControl1, so
  ''' each case counts which of the pages listed before it are present. Convert.ToInt32 turns True
  ''' into 1 and False into 0.
  ''' </summary>
  Private Function GetTabIndex(Tab As eTabPages) As Integer
    Dim ret As Integer = 0

    Select Case Tab
      Case eTabPages.Config : Return 0

      ' Example: for Auswertung with tab_Configuration absent and tab_Console and tab_Eintragungen
      ' present, the sum is 0 + 1 + 1 = 2.
      Case eTabPages.Console
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Configuration))

      Case eTabPages.Eintragungen
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Configuration))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Console))

      Case eTabPages.Auswertung
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Configuration))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Console))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Eintragungen))

      Case eTabPages.Autolog
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Configuration))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Console))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Eintragungen))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Auswertung))

      Case eTabPages.TCModule
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Configuration))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Console))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Eintragungen))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Auswertung))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Autolog))

      ' The Wetter case counts the same five pages as TCModule.
      Case eTabPages.Wetter
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Configuration))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Console))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Eintragungen))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Auswertung))
        ret += Convert.ToInt32(TabControl1.TabPages.Contains(tab_Autolog))
    End Select

    ' Enum values not listed in the Select fall through with 0.
    Return ret
  End Function

  Private Sub MainMenu_MouseEnter(sender As Object, e As EventArgs)
    Me.Focus()
  End Sub

  Private Sub QuickstartInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles it_QuickstartInfo.Click
    OpenQuickstartInfo()
  End Sub


  Private Sub chk_WEDeleteSource_CheckedChanged(sender As Object, e As EventArgs) Handles chk_WEDeleteSource.CheckedChanged
    ' _InitializingAL suppresses the write while the checkbox is being set from stored values, so
    ' loading does not save the config back.
    If Not _InitializingAL Then
      Dim WEAutoDeleteWeatherFiles As DV_Config = DK_Config.GetConfig(TConfig.WEDeleteSource)

      ' The flag is stored as 0 or 1 in the config's integer field.
      WEAutoDeleteWeatherFiles.I = Convert.ToInt32(chk_WEDeleteSource.Checked)

      DK_Config.Update(WEAutoDeleteWeatherFiles)
    End If
  End Sub


  ''' <summary>
  ''' Rebuilds the weather list. OnlineRequestTimeout above zero allows a forecast download, and
  ''' zero reuses only the cached forecast. infofrm may be Nothing; progress text is shown only when
  ''' it is given.
  ''' </summary>
  Public Sub FillWEWeather(infofrm As frm_CreateReport, OnlineRequestTimeout As Integer)
    Dim Dir As String = String.Empty

    Cursor = Cursors.WaitCursor

    pic_WEPreview.Image = Nothing

    Try
      lst_WEWeather.Items.Clear()
      edt_WEPreview.ReadOnly = False

      ' Without an import directory the method leaves early; the message appears only once the
      ' form is initialised. The Finally block still restores the cursor.
      If String.IsNullOrEmpty(DirImportWeather) Then
        If FormIsInit Then DialogBox.Show(TT.GetText(eLabelID.Msg_WeatherInfoDirNotDefined), DlgStyle_Close, 0, 0)
        Exit Sub
      Else
        Dir = DirImportWeather
      End If

      Dim WEFileInfo As FileInfo
      Dim WE As DC_Weather

      Dim Logfiles As New List(Of String)

      ' Each extension is searched recursively through all subfolders, so the list holds text
      ' files first, then each image type in turn.
      Logfiles.AddRange(Directory.GetFiles(Dir, "*.rtf", SearchOption.AllDirectories))
      Logfiles.AddRange(Directory.GetFiles(Dir, "*.txt", SearchOption.AllDirectories))
      Logfiles.AddRange(Directory.GetFiles(Dir, "*.bmp", SearchOption.AllDirectories))
      Logfiles.AddRange(Directory.GetFiles(Dir, "*.jpg", SearchOption.AllDirectories))
      Logfiles.AddRange(Directory.GetFiles(Dir, "*.tif", SearchOption.AllDirectories))
      Logfiles.AddRange(Directory.GetFiles(Dir, "*.gif", SearchOption.AllDirectories))
      Logfiles.AddRange(Directory.GetFiles(Dir, "*.png", SearchOption.AllDirectories))

      Dim AllWeather As New List(Of DC_Weather)

      For Each l In Logfiles
        WEFileInfo = New FileInfo(l)

        WE = New DC_Weather

        WE.Filepath = WEFileInfo.DirectoryName
        WE.Filename = WEFileInfo.Name
        ' Both dates come from the file's last write time; no content is read here. FillBinaryData
        ' loads it later from Filepath and Filename.
        WE.CreateDZ = WEFileInfo.LastWriteTime
        WE.ReportDZ = WEFileInfo.LastWriteTime

        ' .txt and .rtf, in any letter case, are text entries; every other collected extension is
        ' an image entry.
        If String.Compare(WEFileInfo.Extension, ".txt", True) = 0 Or _
           String.Compare(WEFileInfo.Extension, ".rtf", True) = 0 Then
          WE.ValueType = eWeatherValueType.TextFaxfile
        Else
          WE.ValueType = eWeatherValueType.Imagefile
        End If

        AllWeather.Add(WE)
      Next l


      ' The clipboard text entry is always added. Its empty Filepath makes FillBinaryData skip it.
      WE = New DC_Weather

      WE.Filepath = String.Empty
      WE.Filename = TT.GetText(eLabelID.Btn_ClipboardContent)
      WE.CreateDZ = Now
      WE.ReportDZ = Now
      WE.ValueType = eWeatherValueType.TextFaxfile

      AllWeather.Add(WE)


      ' Counts the clipboard entries: 1 for the text entry, 2 once a clipboard image is cached. A
      ' barograph found later is moved to this list index, or to the end of a shorter list.
      Dim ListIndex As Integer = 1

      If Clipboard.ContainsImage Then
        ' The clipboard image is cached in bmpLastClipboardImage, so the image entry stays
        ' available after the clipboard changes.
        bmpLastClipboardImage = CType(Clipboard.GetImage, Bitmap)
      End If

      If bmpLastClipboardImage IsNot Nothing Then
        WE = New DC_Weather

        WE.Filepath = String.Empty
        WE.Filename = TT.GetText(eLabelID.Btn_ClipboardContentImage)
        WE.CreateDZ = Now
        WE.ReportDZ = Now
        WE.ValueType = eWeatherValueType.Imagefile
        WE.Image = bmpLastClipboardImage
        WE.ValueImage = ShrinkImage(WE.Image, -1)
        AllWeather.Add(WE)

        ListIndex += 1
      End If


      If infofrm IsNot Nothing Then infofrm.UpdateWaitInfo(TT.GetText(eLabelID.Info_got8DaysForecast))

      Dim bmpWeatherForecast As Bitmap = Nothing

      ' A downloaded forecast replaces the cached one only when the download returns an image.
      ' Otherwise the cached forecast from an earlier call is still shown.
      If OnlineRequestTimeout > 0 Then
        bmpWeatherForecast = WeatherStuff.DownloadWeatherForecast(OnlineRequestTimeout)
      End If

      If bmpWeatherForecast IsNot Nothing Then
        bmpLastOpenWeather8DaysForecast = bmpWeatherForecast
      End If


      If bmpLastOpenWeather8DaysForecast IsNot Nothing Then
        gbx_opgInfo.Visible = True

        WE = New DC_Weather

        WE.Filepath = String.Empty
        WE.Filename = TT.GetText(eLabelID.captioncheck_8daysForecast)
        WE.CreateDZ = Now
        WE.ReportDZ = Now
        WE.ValueType = eWeatherValueType.OpenWeatherMap
        WE.Image = bmpLastOpenWeather8DaysForecast
        WE.ValueImage = ShrinkImage(WE.Image, -1)
        AllWeather.Add(WE)
      Else
        gbx_opgInfo.Visible = False
      End If

      If infofrm IsNot Nothing Then infofrm.UpdateWaitInfo(TT.GetText(eLabelID.Info_WeatherForecastFilled))

      ' All entries, including the clipboard and forecast ones, are sorted together before
      ' filtering.
      AllWeather.Sort(New SortWeatherDownByDate)

      Dim lstItem As TImageItem


      For Each w In AllWeather
        lstItem = New TImageItem

        lstItem.Enabled = True

        lstItem.Item = w

        Select Case w.ValueType
          Case eWeatherValueType.TextFaxfile
            ' The list icon depends only on the value type; Windfinder items get their own icon.
            lstItem.Image = CType(ButtonPics.Images.Item("textfile"), Bitmap)

          Case eWeatherValueType.Imagefile
            lstItem.Image = CType(ButtonPics.Images.Item("image"), Bitmap)

          Case eWeatherValueType.OpenWeatherMap
            lstItem.Image = My.Resources.anker

          Case eWeatherValueType.Windfinder
            lstItem.Image = My.Resources.windfinder_icon

        End Select

        AddWeather(lstItem)
      Next

      ' Further entries from the weather info box reach the list through the same AddWeather
      ' filter, via the delegate.
      WeatherStuff.FillWeatherFromWeatherInfobox(New GD._AddWeather(AddressOf AddWeather))


      Dim BarographItem As TImageItem = Nothing

      ' Only the first barograph found is moved.
      For Each it As TImageItem In lst_WEWeather.Items
        If WeatherStuff.IsBarograph(CType(it.Item, DC_Weather).Filename) Then
          BarographItem = it

          Exit For
        End If
      Next

      If BarographItem IsNot Nothing Then
        lst_WEWeather.Items.Remove(BarographItem)

        ' The barograph is placed after the clipboard entries. Math.Min keeps Insert in range.
        ' Example: with ListIndex 2 and one item left after removal, it is inserted at index 1,
        ' the end.
        lst_WEWeather.Items.Insert(Math.Min(ListIndex, lst_WEWeather.Items.Count), BarographItem)
      End If

      ' Selecting index 0 lets the list's selection handling fill the preview; with an empty list
      ' the preview controls are hidden and the info panel is disabled.
      If lst_WEWeather.Items.Count > 0 Then
        lst_WEWeather.SelectedIndex = 0
      Else
        edt_WEPreview.Visible = False
        pic_WEPreview.Visible = False

        pnl_WEWeatherInfo.Enabled = False
        web_WEPreview.Visible = False
      End If

    Finally
      Cursor = Cursors.Default
    End Try
  End Sub

  Private Sub rbtn_WEDWDSeewetter_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_WEDWDSeewetter.CheckedChanged, _
                                                                                           rbtn_WENAVTEX.CheckedChanged, _
                                                                                           rbtn_WESonstQuellen.CheckedChanged, _
                                                                                           rbtn_DWDMittelmeer.CheckedChanged, _
                                            rbtn_DWDNordatlantik.CheckedChanged, _
                                            rbtn_DWDNordOstsee.CheckedChanged, _
                                            rbtn_DWDWestEurSeas.CheckedChanged, _
                                            rbtn_DWDReports.CheckedChanged, _
                                            rbtn_DWDHints.CheckedChanged, _
                                            rbtn_DWDStatMeldungen.CheckedChanged, _
                                            rbtn_DWDWarnings.CheckedChanged, _
                                            rbtn_NAVTEXLotsendienst.CheckedChanged, _
                                            rbtn_NAVTEXWeatherInfo.CheckedChanged, _
                                            rbtn_NAVTEXSAR.CheckedChanged, _
                                            rbtn_NAVTEXIceReports.CheckedChanged, _
                                            rbtn_NAVTEXStormwarnings.CheckedChanged, _
                                            rbtn_NAVTEXNavWarnings.CheckedChanged, _
                                                                                           rbtn_NAVTEXSonstige.CheckedChanged
    ' Every button in the list runs this handler, and switching between two buttons of one group
    ' raises it for both, so the list is rebuilt each time. Passing 0 as the timeout means no
    ' download happens here.
    DWDNavtexLayout()

    FillWEWeather(Nothing, 0)
  End Sub

  ''' <summary>
  ''' Shows the filter group boxes for the chosen source; the sea-area group appears only when the
  ''' reports type is selected.
  ''' </summary>
  Private Sub DWDNavtexLayout()
    If rbtn_WEDWDSeewetter.Checked Then
      gbx_DWDInfoTyp.Visible = True
      gbx_DWDSeerevier.Visible = rbtn_DWDReports.Checked

      gbx_NAVTEXInfoTyp.Visible = False

    ElseIf rbtn_WENAVTEX.Checked Then
      gbx_DWDInfoTyp.Visible = False
      gbx_DWDSeerevier.Visible = False

      gbx_NAVTEXInfoTyp.Visible = True
    Else
      gbx_DWDInfoTyp.Visible = False
      gbx_DWDSeerevier.Visible = False

      gbx_NAVTEXInfoTyp.Visible = False
    End If
  End Sub


  ''' <summary>
  ''' Adds the item to lst_WEWeather only if it passes the filter of the checked source button. When
  ''' none of the three source buttons is checked, ShowItem starts True and every item is shown.
  ''' </summary>
  Private Sub AddWeather(it As TImageItem)
    If it IsNot Nothing Then

      Dim WE As DC_Weather = CType(it.Item, DC_Weather)
      Dim ShowItem As Boolean = Not (rbtn_WEDWDSeewetter.Checked Or rbtn_WENAVTEX.Checked Or rbtn_WESonstQuellen.Checked)

      If rbtn_WEDWDSeewetter.Checked Then
        Dim CheckWetter As eWettercode = eWettercode.NotFound

        ' The file name is matched case-insensitively against each eWettercode name in GetValues
        ' order, and the first contained name wins.
        For Each w As eWettercode In [Enum].GetValues(CheckWetter.GetType)
          If InStr(WE.Filename, w.ToString, CompareMethod.Text) > 0 Then
            CheckWetter = w

            Exit For
          End If
        Next

        Dim IsGetBarogramm As Boolean = CheckWetter = eWettercode.BarogrammGet

        Dim Berichtstyp As eWetterberichtstyp = DK_WFC_Content.GetBerichtstyp(CheckWetter)
        Dim RevierNr As eWetterRevier = DK_WFC_Content.GetSeegebiet(CheckWetter)

        Dim IsSeaArea As Boolean = rbtn_DWDMittelmeer.Checked Or rbtn_DWDNordatlantik.Checked Or rbtn_DWDNordOstsee.Checked Or rbtn_DWDWestEurSeas.Checked
        Dim IsWInfoTyp As Boolean = rbtn_DWDReports.Checked Or rbtn_DWDHints.Checked Or rbtn_DWDWarnings.Checked Or rbtn_DWDStatMeldungen.Checked

        Dim IsBerichtstyp As Boolean = IsSeaArea Or IsWInfoTyp

        ' With a sea-area button checked, ShowItem (False in this branch) becomes that area's
        ' button state; with none checked it becomes True. A region outside these four cases
        ' leaves it False.
        Select Case RevierNr
          Case eWetterRevier.Mittelmeer : ShowItem = IIf(IsSeaArea, ShowItem Or rbtn_DWDMittelmeer.Checked, True)
          Case eWetterRevier.Nordatlantik : ShowItem = IIf(IsSeaArea, ShowItem Or rbtn_DWDNordatlantik.Checked, True)
          Case eWetterRevier.NordOstsee : ShowItem = IIf(IsSeaArea, ShowItem Or rbtn_DWDNordOstsee.Checked, True)
          Case eWetterRevier.WestEuropSeasAtl : ShowItem = IIf(IsSeaArea, ShowItem Or rbtn_DWDWestEurSeas.Checked, True)
        End Select

        ' Reports also need the region test to pass, while hints, station data and warnings depend
        ' only on their own button and override the region result.
        Select Case Berichtstyp
          Case eWetterberichtstyp.Report : ShowItem = ShowItem And rbtn_DWDReports.Checked
          Case eWetterberichtstyp.Hint : ShowItem = rbtn_DWDHints.Checked
          Case eWetterberichtstyp.StationDaten : ShowItem = rbtn_DWDStatMeldungen.Checked
          Case eWetterberichtstyp.Warning : ShowItem = rbtn_DWDWarnings.Checked
        End Select

        ' An item with a recognised code is shown when no area or type button is checked. Barogram
        ' downloads are always hidden in this mode. Example: a Mediterranean report with Reports
        ' and Mittelmeer checked gives True, then True And True, then True.
        ShowItem = (ShowItem Or (Not IsBerichtstyp And Not (CheckWetter = eWettercode.NotFound))) And Not IsGetBarogramm

      ElseIf rbtn_WENAVTEX.Checked Then
        ' The NAVTEX test uses the file name without its extension.
        Dim TestFilename As String = ChangeFileExt(New FileInfo(WE.Filename).Name, String.Empty)

        ' The first checked sub-type in this order decides; with none checked, every valid NAVTEX
        ' file is shown.
        Select Case True
          Case rbtn_NAVTEXNavWarnings.Checked : ShowItem = IsValidNAVTEXFile(TestFilename, eNAVTEXCode.Navigationswarnungen)
          Case rbtn_NAVTEXStormwarnings.Checked : ShowItem = IsValidNAVTEXFile(TestFilename, eNAVTEXCode.Sturmwarnungen)
          Case rbtn_NAVTEXIceReports.Checked : ShowItem = IsValidNAVTEXFile(TestFilename, eNAVTEXCode.Eisberichte)
          Case rbtn_NAVTEXSAR.Checked : ShowItem = IsValidNAVTEXFile(TestFilename, eNAVTEXCode.SAR)
          Case rbtn_NAVTEXWeatherInfo.Checked : ShowItem = IsValidNAVTEXFile(TestFilename, eNAVTEXCode.Wetterinformationen)
          Case rbtn_NAVTEXLotsendienst.Checked : ShowItem = IsValidNAVTEXFile(TestFilename, eNAVTEXCode.Lotsendienst)
          Case rbtn_NAVTEXSonstige.Checked : ShowItem = IsValidNAVTEXFile(TestFilename, eNAVTEXCode.Sonstige)
          Case Else : ShowItem = IsValidNAVTEXFile(TestFilename, eNAVTEXCode.Alle)
        End Select

      ElseIf rbtn_WESonstQuellen.Checked Then
        Dim CheckSonstige As eWettercode = eWettercode.NotFound

        For Each w As eWettercode In [Enum].GetValues(CheckSonstige.GetType)
          If InStr(WE.Filename, w.ToString, CompareMethod.Text) > 0 Then
            CheckSonstige = w

            Exit For
          End If
        Next

        Dim IsKnownWetterCode As Boolean = Not (CheckSonstige = eWettercode.NotFound)

        Dim TestFilename As String = ChangeFileExt(New FileInfo(WE.Filename).Name, String.Empty)

        Dim IsNavtex As Boolean = IsValidNAVTEXFile(TestFilename, eNAVTEXCode.Alle)

        ' Other sources shows only files that match neither a weather code nor any NAVTEX pattern.
        ShowItem = Not (IsKnownWetterCode Or IsNavtex)
      End If

      If ShowItem Then lst_WEWeather.Items.Add(it)
    End If
  End Sub

  ''' <summary>
  ''' Loads the content of a file entry into WE. Entries with an empty Filepath, such as the
  ''' clipboard and forecast entries, are left unchanged.
  ''' </summary>
  Private Sub FillBinaryData(ByRef WE As DC_Weather)
    If WE.Filepath <> String.Empty Then

      pic_WEPreview.Image = Nothing

      If WE.ValueType = eWeatherValueType.TextFaxfile Then
        Try
          ' Text is read with the system default encoding.
          Dim TextReader = New StreamReader(Path.Combine(WE.Filepath, WE.Filename), System.Text.Encoding.Default)

          Dim readTxt = TextReader.ReadToEnd()

          DisposeObject(TextReader)


          ' Content starting with "{" is treated as RTF and turned into plain text through a
          ' RichTextBox that is never shown.
          If readTxt.StartsWith("{") Then
            Dim TextBox As New RichTextBox

            TextBox.Rtf = readTxt
            WE.ValueTxt = TextBox.Text

            DisposeObject(TextBox)
            TextBox = Nothing
          Else
            WE.ValueTxt = readTxt
          End If

        Catch exp As Exception
          ' A read error becomes the text content, so the preview shows the message.
          WE.ValueTxt = exp.Message
        End Try
      Else
        Try
          Dim bmp As Bitmap = CType(Bitmap.FromFile(Path.Combine(WE.Filepath, WE.Filename)), Bitmap)

          ' Copying into a new Bitmap and then disposing the loaded one releases the file, which
          ' Bitmap.FromFile keeps open while its bitmap lives.
          WE.Image = New Bitmap(bmp)

          DisposeObject(bmp)
          bmp = Nothing

          ' The stored image is shrunk to DBMaxSize_kb, unlike the clipboard and forecast images,
          ' which use -1.
          WE.ValueImage = ShrinkImage(WE.Image, DBMaxSize_kb)
        Catch e As Exception
          ' If an image fails to load or shrink, the entry becomes text holding the error message,
          ' so it is previewed as text.
          WE.ValueType = eWeatherValueType.TextFaxfile
          WE.ValueTxt = e.Message
        End Try
      End If
    End If
  End Sub

End Class
