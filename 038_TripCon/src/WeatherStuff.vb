' Gathers weather data from a barometer device read through WIBReaderDll, from the openportguide
' meteogram service, and from a generated Windfinder HTML page. GetDataFromWeatherInfobox opens
' the device, reads everything and fills the shared TempWeatherInfobox list with list-box items: a
' pressure-chart image and one text item per stored message. FillWeatherFromWeatherInfobox then
' hands those items to a caller's handler, and RefreshWeather runs both steps behind a progress
' form. The position-based methods read latitude and longitude in minutes from MainForm and turn
' them into signed decimal degrees. CreateXDR turns the current pressure and temperature into XDR
' sentences.
Imports OBLEVIO
Imports OBLEVIO.DBConnector.def

Public Class WeatherStuff
    ''' <summary>
    ''' Shared buffer between a device read and a later FillWeatherFromWeatherInfobox call. Add
    ''' stores whatever it is given, including Nothing from GetWeatherItem, so handlers can receive
    ''' Nothing.
    ''' </summary>
    Friend Class TempWeatherInfobox
        Friend Shared Items As New List(Of fbListBox.TImageItem)
        Public Shared Sub Add(ByVal value As fbListBox.TImageItem)
            Items.Add(value)
        End Sub
        ''' <summary>
        ''' Empties the list, then runs two full collect-and-finalize rounds so that objects only
        ''' the removed items referenced can be reclaimed before the next read.
        ''' </summary>
        Public Shared Sub Clear()
            Items.Clear()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Sub
    End Class

    ''' <summary>
    ''' Icons attached to every text item and every image item built by the two GetWeatherItem
    ''' overloads; items hold whatever these fields reference at the time they are built.
    ''' </summary>
    Friend Shared bmp_Textfile As Bitmap
    Friend Shared bmp_Image As Bitmap

    ''' <summary>
    ''' Listener started by StartWIBThread and set back to Nothing by StopWIBThread.
    ''' </summary>
    Public Shared wib As WIBListenerThread
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Invokes the handler once per buffered item, in insertion order. Before any
    ''' GetDataFromWeatherInfobox call the list is empty; afterwards it holds the most recent read.
    ''' </summary>
    Friend Shared Sub FillWeatherFromWeatherInfobox(ByVal Handler As GD._AddWeather)

        For Each item As fbListBox.TImageItem In TempWeatherInfobox.Items
            Handler.Invoke(item)
        Next
    End Sub
    ''' <summary>
    ''' Returns String.Empty on success, or the message of the exception that stopped the read. The
    ''' list is cleared first, so a failed read leaves only the items added before the error. The
    ''' SyncLock on the WIB type object serializes concurrent callers of this method.
    ''' </summary>
    Friend Shared Function GetDataFromWeatherInfobox() As String
        Dim errMsg As String = String.Empty
        TempWeatherInfobox.Clear()
        SyncLock GetType(WIBReaderDll.WIB)
            Dim device As WIBReaderDll.WIB.eDevice = WIBReaderDll.WIB.OpenWibDevice


            ' Comparing the enum with Nothing compares it with 0, so a zero result means no
            ' device: nothing is read and an empty string is returned with the list already
            ' cleared.
            If Not device = Nothing Then
                Try
                    WIBReaderDll.WIB.ReadAllDataFromDevice()
                    ' Only devices other than WIBold and WIBstore get the chart item. It goes in
                    ' first, and the messages follow in the order Sonstiges, Message, Wetter,
                    ' MSLP, which is the order the handler later sees.
                    If Not device = WIBReaderDll.WIB.eDevice.WIBold And _
                       Not device = WIBReaderDll.WIB.eDevice.WIBstore Then
                        Dim gg = GetAirPressureChart(device)
                        TempWeatherInfobox.Add(GetWeatherItem(m_Translation.TT.GetText(76327), gg))
                    End If
                    AddWIBMessage(WIBReaderDll.WIB.eTypeOfMessage.Sonstiges)
                    AddWIBMessage(WIBReaderDll.WIB.eTypeOfMessage.Message)
                    AddWIBMessage(WIBReaderDll.WIB.eTypeOfMessage.Wetter)
                    AddWIBMessage(WIBReaderDll.WIB.eTypeOfMessage.MSLP)

                Catch ex As Exception
                    LogInfo("GetDataFromWeatherInfobox:" & ex.Message, eLogInfoType.error)
                    errMsg = ex.Message
                End Try
                ' Reached whether or not reading threw, because the Catch above absorbs the
                ' exception. The device is therefore closed before the lock is released.
                WIBReaderDll.WIB.CloseWIBDevice()
                GC.Collect()
                GC.WaitForPendingFinalizers()
                GC.Collect()
                GC.WaitForPendingFinalizers()
            End If
        End SyncLock

        Return errMsg
    End Function
    ''' <summary>
    ''' holt den aktuellen Luftdruck
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function WIBGetCurrentPressure() As Single
        ' The correction flag passed to the device is true only when hh.I is positive, and hh.F is
        ' passed alongside it. GetAirPressureChart uses the same test for each stored sample.
        Dim hh = GetBarometerHeightNN
        Return WIBReaderDll.WIB.WIBGetCurrentPressure(hh.I > 0, hh.F)
    End Function
    ''' <summary>
    ''' holt die aktuelle Lufttemperatur
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function WIBGetCurrentTemperature() As Single
        Return WIBReaderDll.WIB.WIBGetCurrentTemperature()
    End Function
    ''' <summary>
    ''' Each call builds a new listener tied to the main form's window handle and replaces the
    ''' reference in wib.
    ''' </summary>
    Public Shared Sub StartWIBThread()
        wib = New WIBListenerThread
        wib.StartThread(MainForm.Handle)
    End Sub
    Public Shared Sub StopWIBThread()
        If wib IsNot Nothing Then
            wib.StopThread()
        End If
        wib = Nothing
    End Sub
    ''' <summary>
    ''' The refresh button stays disabled for the whole run and is re-enabled in Finally, even on an
    ''' exception. A read error is only shown in a message box: FillWEWeather still runs with
    ''' whatever items were collected.
    ''' </summary>
    Public Shared Sub RefreshWeather()
        MainForm.btn_WERefresh.Enabled = False
        Try
            Dim CR As New frm_CreateReport(76027, 76020, Nothing, Nothing, False, False)
            CR.StartPosition = FormStartPosition.Manual
            CR.Location = GetLocationToCenterForm(CR)
            ' The form is shown modeless and refreshed explicitly so it paints before the device
            ' read blocks the UI thread.
            CR.Show(MainForm)
            CR.Refresh()
            Dim errMsg As String = GetDataFromWeatherInfobox()
            If errMsg <> String.Empty Then
                MessageBox.Show(errMsg)
            End If
            MainForm.FillWEWeather(CR, 10000)
            DisposeObject(CR)
            CR = Nothing
        Finally
            MainForm.btn_WERefresh.Enabled = True
        End Try

    End Sub
    ''' <summary>
    ''' Returns the path of a temporary file holding an HTML page that embeds the Windfinder
    ''' forecast script for the current position, not a web address. Returns an empty string when
    ''' either coordinate is missing or writing the file fails. For example, a latitude of 3030
    ''' minutes gives 50.5, or -50.5 when the south option is checked.
    ''' </summary>
    Public Shared Function getWindfinderUrl() As String

        Dim retVal As String = String.Empty
        Dim lat As Double? = MainForm.clive.ILLatitude.Value
        Dim lon As Double? = MainForm.clive.ILLongitude.Value

        If lat.HasValue AndAlso lon.HasValue Then
            'Breitengrad in dez. Grad konvertieren
            Dim latitude As Double = lat.Value / 60.0
            Dim longitude As Double = lon.Value / 60.0
            If MainForm.it_PosLat_S.Checked Then
                latitude = -latitude
            End If
            If MainForm.it_PosLon_W.Checked Then
                longitude = -longitude
            End If
            Dim language As String = String.Empty
            ' GB selects "en". Every other installed language falls back to "de".
            Select Case GetInstalledLanguage()
                Case eAKInstallerLanguage.GB
                    language = "en"
                Case Else
                    language = "de"
            End Select
            ' The doubled braces in the CSS are escapes for String.Format; only {0}, {1} and {2}
            ' are substituted.
            Dim htmlWindfinder As String = String.Format("<html><head><style type=""text/css"">body {{ text-align:center; }} div.container {{ width:98%;  margin:1%; }} table#homepageforecast {{ text-align:center;  margin-left:auto;  margin-right:auto;  width:100px; }}</style></head><body><div class=""container""><script type=""text/javascript"" language=""JavaScript"" src=""http://www.windfinder.com/wind-cgi/homepageforecast.pl?LAT={0}&LON={1}&UNIT_WIND=kts&UNIT_TEMPERATURE=c&VERSION=2&UNIT_WAVE=m&UNIT_RAIN=mm&NUM_COLS=1&NUM_DAYS=3&SHOW_DAY=2&LANG={2}&SHOW_PRESSURE=1&SHOW_WAVE=1&SHOW_RAIN=1&CUSTOMER=TripCon""></script></div></body></html>", DblToStr(latitude), DblToStr(longitude), language)
            Dim bytes As Byte() = System.Text.Encoding.Default.GetBytes(htmlWindfinder)

            Try
                ' GetTempFileName already creates an empty file. FileMode.Create then truncates it
                ' and writes the page, so each call produces a new file.
                Dim filenameHtml As String = IO.Path.GetTempFileName
                Using fs As New IO.FileStream(filenameHtml, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                    fs.Write(bytes, 0, bytes.Length)
                End Using
                retVal = filenameHtml
            Catch ex As Exception
                LogInfo(String.Format("getWindfinderUrl throws an error: {0}", ex.Message), eLogInfoType.error)
            End Try
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Renders the page at url to a bitmap and returns it PNG-encoded in a memory stream. After
    ''' Save the stream's position is at its end, so a reader must rewind it first. A null or empty
    ''' url, or any rendering error, yields an empty stream.
    ''' </summary>
    Public Shared Function getImageFromWebBrowser(url As String) As IO.MemoryStream
        Dim memStream = New IO.MemoryStream
        If Not String.IsNullOrEmpty(url) Then
            Try
                Using bmp As Bitmap = (New Html2Image.WebsiteToImage).Generate(url)
                    bmp.Save(memStream, Imaging.ImageFormat.Png)
                    memStream.Flush()
                End Using
            Catch ex As Exception
                LogInfo(String.Format("getImageFromWebBrowser throws an error: {0}", ex.Message), eLogInfoType.error)
            End Try
        End If
        Return memStream
    End Function
    ''' <summary>
    ''' läd die Wettervorhersage von openportguide.org herunter
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DownloadWeatherForecast(ByVal timeout As Integer) As Bitmap
        ' timeout is applied as WebRequest.Timeout, in milliseconds. The stopwatch covers the
        ' whole call, including the branch with no position, and is logged at the end. The result
        ' is Nothing when the position is missing or when requesting or decoding the image fails.
        Dim sw As New Stopwatch
        sw.Start()
        Dim bmp As Bitmap = Nothing
        Dim lat As Double? = MainForm.clive.ILLatitude.Value
        Dim lon As Double? = MainForm.clive.ILLongitude.Value

        If lat.HasValue AndAlso lon.HasValue Then
            'Breitengrad in dez. Grad konvertieren
            Dim latitude As Double = lat.Value / 60.0
            Dim longitude As Double = lon.Value / 60.0
            If MainForm.it_PosLat_S.Checked Then
                latitude = -latitude
            End If
            If MainForm.it_PosLon_W.Checked Then
                longitude = -longitude
            End If

            'text ermitteln
            Dim text As String = String.Empty

            ' The label text is the ship name, prefixed with a translated word for the Ruder and
            ' Segel drive types. Without a ship the label is empty.
            If Not MainForm.oLogEntry.Trip.Ship Is Nothing Then
                Select Case MainForm.oLogEntry.Trip.Ship.TypeOfDrive
                    Case eAntriebsArt.Ruder
                        text = m_Translation.TT.GetText(10600) & " " & MainForm.oLogEntry.Trip.Ship.ShipName
                    Case eAntriebsArt.Segel
                        text = m_Translation.TT.GetText(10601) & " " & MainForm.oLogEntry.Trip.Ship.ShipName
                    Case Else
                        text = MainForm.oLogEntry.Trip.Ship.ShipName
                End Select
            End If

            Dim nx As Integer = 850   'width
            Dim ny As Integer = 1100  'height

            Dim language As String = String.Empty
            Select Case GetInstalledLanguage()
                Case eAKInstallerLanguage.GB
                    language = "en"
                Case Else
                    language = "de"
            End Select

            ' The ship name is escaped so the label stays in one query
            ' parameter.
            Dim uri As String = String.Format("http://weather.openportguide.com/cgi-bin/weather.pl/weather.png?var=meteogram&t=1&nx={0}&ny={1}&lat={2}&lon={3}&unit=metric&lang={4}&label={5}&digits=3&position=DM", nx, ny, DblToStr(latitude), DblToStr(longitude), language, System.Uri.EscapeDataString(text)).Replace(" ", "%20")
            LogInfo(uri, eLogInfoType.info)
            Dim webReq As Net.WebRequest = Net.WebRequest.Create(uri)
            webReq.Timeout = timeout
            Try
                Using resp As Net.WebResponse = webReq.GetResponse()
                    Using rs As IO.Stream = resp.GetResponseStream()
                        ' Copying into a new Bitmap decouples the result from the response stream.
                        ' GDI+ needs an image's source stream to stay open, and this stream is
                        ' disposed right after.
                        Using img As Image = Image.FromStream(rs)
                            bmp = New Bitmap(img)
                        End Using
                    End Using
                End Using
            Catch ex As Net.WebException
                LogInfo(String.Format("openportguide.org WebException:{0}{1}", vbNewLine, ex.Message), eLogInfoType.info)
                'eine Webexception brauchen wir nicht anzeigen im InfoService
            Catch ex As Exception
                LogInfo(ex.Message, eLogInfoType.error)
            End Try
        Else
            LogInfo("Position für OpenPortGuide-WeatherForecast fehlt", eLogInfoType.info)
        End If
        sw.Stop()
        LogInfo(String.Format("http-request openportguide.org: {0} ms", sw.ElapsedMilliseconds), eLogInfoType.info)
        Return bmp

    End Function
    ''' <summary>
    ''' Builds zero, one or two sentences; a NaN reading is skipped. For example, a pressure of
    ''' 1013.256 is rounded to 1013.26, giving "$TCXDR,P,1013.26,H,WIB" followed by "*", the
    ''' checksum of that text, and CRLF. Temperature is rounded to one decimal instead.
    ''' </summary>
    Public Shared Function CreateXDR() As List(Of String)
        Dim retVal As New List(Of String)
        Dim luftdruck As Single = WIBGetCurrentPressure()
        If Not Single.IsNaN(luftdruck) Then
            Dim xdr As String = String.Format("$TCXDR,P,{0},H,WIB", OBLEVIO.Tools.tools.DblToStr(Math.Round(luftdruck, 2)))
            xdr = xdr & "*" & GetChecksum(xdr) & vbCrLf
            retVal.Add(xdr)
        End If

        Dim temperature As Single = WIBGetCurrentTemperature()
        If Not Single.IsNaN(temperature) Then
            Dim xdr As String = String.Format("$TCXDR,C,{0},C,WIB", OBLEVIO.Tools.tools.DblToStr(Math.Round(temperature, 1)))
            xdr = xdr & "*" & GetChecksum(xdr) & vbCrLf
            retVal.Add(xdr)
        End If

        Return retVal
    End Function


    ''' <summary>
    ''' Walks the messages of one type by index from 0 to count-1, so a count of 0 adds nothing. The
    ''' head is filled into the pre-created structure through the ByRef argument, and each message
    ''' becomes a text item.
    ''' </summary>
    Private Shared Sub AddWIBMessage(ByVal TypeOfMsg As WIBReaderDll.WIB.eTypeOfMessage)
        For i As Integer = 0 To WIBReaderDll.WIB.WibGetCountOfMessages(TypeOfMsg) - 1
            Dim head As New WIBReaderDll.WIB.TMsgHead
            WIBReaderDll.WIB.WibGetMessageHead(TypeOfMsg, i, head)
            Dim Mesg As String = WIBReaderDll.WIB.WIBGetMessage(TypeOfMsg, i)
            TempWeatherInfobox.Add(GetWeatherItem(head, Mesg))
        Next
    End Sub

    ''' <summary>
    ''' sucht Daten aus dem Textbaustein (Wetterdialog) und speichert diese als txt-Datei ab
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetWeatherItem(ByVal Head As WIBReaderDll.WIB.TMsgHead, ByVal Msg As String) As fbListBox.TImageItem
        ' Both the ID and the message must be non-empty, otherwise Nothing is returned. The text
        ' is kept in memory in ValueTxt with an empty Filepath, and the file name is the sanitized
        ' ID plus a translated extension.
        If Not Head.ID = String.Empty And Not Msg = String.Empty Then
            Dim retVal As New DC_Weather
            retVal.Filepath = String.Empty
            retVal.Filename = GetValidFilename(Head.ID) & "." & m_Translation.TT.GetText(49904)
            retVal.CreateDZ = Date.Now
            retVal.ReportDZ = Date.Now
            retVal.ValueTxt = Msg
            retVal.ValueType = eWeatherValueType.TextFilename
            Return New fbListBox.TImageItem With {.Enabled = True, .Item = retVal, .Image = bmp_Textfile}
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' holt die Vorhersagemeldung, welche als Array im Barometer abgelegt ist 
    ''' und speichert diese als Textdatei ab bekannt (nach DSvent)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetWeatherItem(ByVal name As String, ByVal bmp As Bitmap) As fbListBox.TImageItem
        ' The bitmap is both encoded into a BMP memory stream (left positioned at its end) and
        ' kept by reference in Image. The item therefore shares the caller's bitmap object.
        If Not String.IsNullOrEmpty(name) AndAlso bmp IsNot Nothing Then
            Dim retVal As New DC_Weather
            retVal.Filepath = String.Empty
            retVal.Filename = GetValidFilename(name) & "." & m_Translation.TT.GetText(49901)
            retVal.CreateDZ = Date.Now
            retVal.ReportDZ = Date.Now
            Dim ms As New IO.MemoryStream
            bmp.Save(ms, Imaging.ImageFormat.Bmp)
            retVal.ValueImage = ms
            retVal.Image = bmp
            retVal.ValueType = eWeatherValueType.ImageFilename
            Return New fbListBox.TImageItem With {.Enabled = True, .Item = retVal, .Image = bmp_Image}
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Replaces each of \ / : * ? " &lt; &gt; | with "_", and substitutes "wib" for null or empty
    ''' input. For example, "WX:01/A" becomes "WX_01_A".
    ''' </summary>
    Private Shared Function GetValidFilename(ByVal fn As String) As String
        Dim retVal = fn
        If String.IsNullOrEmpty(retVal) Then retVal = "wib"
        Dim otherChars As String = "\/:*?""<>|"
        For Each c As Char In otherChars
            retVal = retVal.Replace(c, "_")
        Next
        Return retVal
    End Function
    ''' <summary>
    ''' Produces 2881 synthetic samples one second apart, starting now, forming a triangle wave. The
    ''' value starts at the midpoint and moves by 1 per sample. When the next step would reach a
    ''' bound, the sample flips direction without moving, so the turning value repeats. For min 1000
    ''' and max 1010 the values are 1005, 1004 … 1001, 1001, 1002 and so on. An odd sum such as
    ''' 1000+1011 gives 1005.5, which CInt rounds to 1006.
    ''' </summary>
    Private Shared Function getTestPressureValues(ByVal minValue As Integer, ByVal maxValue As Integer) As List(Of WIBReaderDll.WIB.TBaroDataElement)
        Dim retVal As New List(Of WIBReaderDll.WIB.TBaroDataElement)

        Dim value As Double = (maxValue + minValue) / 2
        Dim dt = Now
        Dim reverse As Boolean = False
        For n As Integer = 0 To 2880
            Dim step_ As Double = 1
            If reverse Then
                If value + step_ < maxValue Then
                    value += step_
                Else
                    reverse = Not reverse
                End If
            Else
                If value - step_ > minValue Then
                    value -= step_
                Else
                    reverse = Not reverse
                End If
            End If
            Dim btde As New WIBReaderDll.WIB.TBaroDataElement
            btde.Pressure = CInt(value)
            btde.dt = dt
            dt = dt.AddSeconds(1)
            retVal.Add(btde)
        Next
        Return retVal
    End Function
    ''' <summary>
    ''' Reads stored pressure samples with indices 0 to the smaller of count-1 and 2880. Each sample
    ''' is height-corrected when hh.I is positive. min and max cover every sample, but only samples
    ''' whose minute is a multiple of 15 are plotted. Plotted points are not placed at their own
    ''' time: the k-th plotted point is set k days before maxdz, so the points are spaced one day
    ''' apart.
    ''' </summary>
    Private Shared Function GetAirPressureChart(ByVal dev As WIBReaderDll.WIB.eDevice) As Bitmap

        Dim l = WIBReaderDll.WIB.WibGetCountOfMessages(WIBReaderDll.WIB.eTypeOfMessage.Luftdruck)
        Dim min As Integer = Integer.MaxValue
        Dim max As Integer = Integer.MinValue
        Dim c As Integer = 0
        Dim maxdz As Date = Date.Now
        Dim ch As New ChartControl.Chart
        For i As Integer = 0 To Math.Min(l - 1, 2880)
            Dim btde = WIBReaderDll.WIB.WIBGetBaroDataElement(i)
            Dim hh = GetBarometerHeightNN
            If hh.I > 0 Then
                btde.Pressure = WIBReaderDll.WIB.getCorrectedPressure(dev, CDbl(btde.Pressure), hh.F)
            End If

            min = Math.Min(min, btde.Pressure)
            max = Math.Max(max, btde.Pressure)
            If btde.dt.Minute Mod 15 = 0 Then
                Dim csv As New ChartControl.ChartSeriesValue(maxdz.AddDays(-c), btde.Pressure)
                ch.Series.Values.Add(csv)
                c += 1
            End If
        Next
        PrepareChart(ch, min, max, maxdz)
        Dim img = ch.GetChartAsImage(New Size(640 * 1, 300 * 1))
        DisposeObject(ch)
        ch = Nothing
        Return img
    End Function
    ''' <summary>
    ''' The X axis spans 192 days back to maxdz. The Y major unit is the ceiling of one twelfth of
    ''' the range, and one unit of padding is added at each end. For example, min 990 and max 1020
    ''' give 30/12 = 2.5, which becomes 3, so the axis runs from 987 to 1023.
    ''' </summary>
    Private Shared Sub PrepareChart(ByVal chart As ChartControl.Chart, ByVal min As Integer, ByVal max As Integer, ByVal maxdz As Date)
        chart.XAxis.Scale.Maximum = maxdz
        chart.XAxis.Scale.Minimum = maxdz.AddDays(-192)
        chart.YAxis.Scale.MajorUnit = CInt(Math.Ceiling((max - min) / 12))
        chart.YAxis.Scale.Minimum = min - chart.YAxis.Scale.MajorUnit
        chart.YAxis.Scale.Maximum = max + chart.YAxis.Scale.MajorUnit
        chart.Grid.Line.Dash = Drawing.Drawing2D.DashStyle.Dot
        chart.Grid.Line.Color = SystemColors.InactiveCaption
        chart.Grid.XAxisStyle = ChartControl.ChartGridStyles.Lines
        chart.Series.Labels.Visible = False
        chart.Series.Mark.Shape = ChartControl.ChartMarkShapes.None
        chart.XAxis.Scale.MajorUnit = 20
    End Sub
    ''' <summary>
    ''' The match ignores case and compares against the chart item's translated name and image
    ''' extension, as built by the Bitmap overload of GetWeatherItem.
    ''' </summary>
    Public Shared Function IsBarograph(ByVal fn As String) As Boolean
        Return fn.EndsWith(m_Translation.TT.GetText(76327) & "." & m_Translation.TT.GetText(49901), StringComparison.InvariantCultureIgnoreCase)
    End Function
End Class
