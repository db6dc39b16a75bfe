' Keeps the live-report settings in shared fields that are filled from db.DK_Config on first read
' and written back through db.DK_Config.Update when they change, and uses those settings to build
' and send uploads of log entries. Each entry is looked up by a "TripID|ID" key among the records
' that db.DK_Log.GetListeGoogleLog returns for its trip. The entry then becomes a TAutoupload job
' holding a gzipped XML export and resized picture files written to the temp folder. FTP, Facebook
' and Twitter jobs are queued with th_AutoUpload.Add, while SendPerMail attaches the files to a
' MAPI mail. FinishFileUpload marks entries as uploaded and recolors their rows in
' MainForm.lv_Logentries, moving to the UI thread when needed.
Imports System.IO
Imports System.Text
Imports DC_Database = OBLEVIO.DBConnector.def

Friend Class LiveReportStuff

#Region "Properties"



    ''' <summary>
    ''' Nothing means the setting has not been loaded yet. The getter fills it once from the config
    ''' record, where a stored 1 reads as true and any other value as false. After that, only the
    ''' setter or SetTCWebAutoUploadWithoutSave change it.
    ''' </summary>
    Private Shared _TCWebAutoUpload As Boolean?
    ''' <summary>
    ''' Gets or sets a value indicating whether [TC web auto upload].
    ''' </summary>
    ''' <value><c>true</c> if [TC web auto upload]; otherwise, <c>false</c>.</value>
    Public Shared Property TCWebAutoUpload() As Boolean
        Get
            If Not _TCWebAutoUpload.HasValue Then
                _TCWebAutoUpload = (db.DK_Config.GetConfig(DC_Database.TConfig.TCWebAutoUpload).I = 1)
            End If
            Return _TCWebAutoUpload.Value
        End Get
        Set(ByVal Value As Boolean)
            ' The comparison goes through the getter, so the first set on an unloaded cache reads
            ' the stored value before deciding. An equal value causes no database write.
            If Value = TCWebAutoUpload Then Exit Property
            ' Here the cache is updated before the record is written. If Update throws, the cached
            ' value already holds the new setting.
            _TCWebAutoUpload = Value

            Dim newConfig As DC_Database.DV_Config = db.DK_Config.GetConfig(DC_Database.TConfig.TCWebAutoUpload)
            ' Convert.ToInt32 stores True as 1 and False as 0, which matches the getter's test for
            ' 1.
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
        End Set
    End Property
    ''' <summary>
    ''' this should only be used in ProgInit and TripConOptions
    ''' </summary>
    Public Shared Sub SetTCWebAutoUploadWithoutSave(value As Boolean)
        ' Only the cache changes. The getter then returns this value without reading the config,
        ' and the stored record keeps whatever it held.
        _TCWebAutoUpload = value
    End Sub

    ''' <summary>
    ''' Unlike the other flags, this field is not nullable and is never read from the config here.
    ''' It stays False until SetTCWebHighlightUploadsWithoutSave or the setter below assigns it.
    ''' </summary>
    Private Shared _TCWebHighlightUploads As Boolean
    Public Shared Sub SetTCWebHighlightUploadsWithoutSave(Value As Boolean)
        _TCWebHighlightUploads = Value
    End Sub
    Friend Shared Property TCWebHighlightUploads() As Boolean
        Get
            Return _TCWebHighlightUploads
        End Get
        Set(ByVal Value As Boolean)
            ' Writes only when the value changes. As in TCWebAutoUpload, the cache is set before
            ' Update runs.
            If Value = TCWebHighlightUploads Then Exit Property
            _TCWebHighlightUploads = Value
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.TCWebHighlightUploads)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
        End Set
    End Property

    ''' <summary>
    ''' This flag and every boolean flag below it use the same lazy load: Nothing until the first
    ''' read, then a stored 1 means true. Their setters write the record first and update the cache
    ''' only after Update returns, so a throwing Update leaves the old cached value in place.
    ''' </summary>
    Private Shared _LiveReportSendToFacebook As Boolean?
    Friend Shared Property LiveReportSendToFacebook() As Boolean
        Get
            If Not _LiveReportSendToFacebook.HasValue Then
                _LiveReportSendToFacebook = (db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToFacebook).I = 1)
            End If
            Return _LiveReportSendToFacebook.Value
        End Get
        Set(ByVal Value As Boolean)
            If LiveReportSendToFacebook = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToFacebook)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _LiveReportSendToFacebook = Value
        End Set
    End Property
    Private Shared _LiveReportSendToTwitter As Boolean?
    Friend Shared Property LiveReportSendToTwitter() As Boolean
        Get
            If Not _LiveReportSendToTwitter.HasValue Then
                _LiveReportSendToTwitter = (db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToTwitter).I = 1)
            End If
            Return _LiveReportSendToTwitter.Value
        End Get
        Set(ByVal Value As Boolean)
            If LiveReportSendToTwitter = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToTwitter)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _LiveReportSendToTwitter = Value
        End Set
    End Property
    Private Shared _LiveReportSendToTripConFTP As Boolean?
    ''' <summary>
    ''' Gets or sets a value indicating whether to send to trip con FTP.
    ''' </summary>
    ''' <value>
    ''' <c>true</c> if to send to trip con FTP; otherwise, <c>false</c>.
    ''' </value>
    Friend Shared Property SendToTripConFTP() As Boolean
        Get
            If Not _LiveReportSendToTripConFTP.HasValue Then
                _LiveReportSendToTripConFTP = (db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToTripConFTP).I = 1)
            End If
            Return _LiveReportSendToTripConFTP.Value
        End Get
        Set(ByVal Value As Boolean)
            If SendToTripConFTP = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToTripConFTP)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _LiveReportSendToTripConFTP = Value
        End Set
    End Property
    Private Shared _LiveReportSendToCustomFTP As Boolean?
    Friend Shared Property SendToCustomFTP() As Boolean
        Get
            If Not _LiveReportSendToCustomFTP.HasValue Then
                _LiveReportSendToCustomFTP = (db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToCustomFTP).I = 1)
            End If
            Return _LiveReportSendToCustomFTP.Value
        End Get
        Set(ByVal Value As Boolean)
            If SendToCustomFTP = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToCustomFTP)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _LiveReportSendToCustomFTP = Value
        End Set
    End Property

    Private Shared _LiveReportSendToTripConEmail As Boolean?
    Friend Shared Property LiveReportSendToTripConEmail() As Boolean
        Get
            If Not _LiveReportSendToTripConEmail.HasValue Then
                _LiveReportSendToTripConEmail = (db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToTripConEmail).I = 1)
            End If
            Return _LiveReportSendToTripConEmail.Value
        End Get
        Set(ByVal Value As Boolean)
            If LiveReportSendToTripConEmail = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToTripConEmail)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _LiveReportSendToTripConEmail = Value
        End Set
    End Property
    Private Shared _LiveReportSendToCustomEmail As Boolean?
    Friend Shared Property LiveReportSendToCustomEmail() As Boolean
        Get
            If Not _LiveReportSendToCustomEmail.HasValue Then
                _LiveReportSendToCustomEmail = (db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToCustomEmail).I = 1)
            End If
            Return _LiveReportSendToCustomEmail.Value
        End Get
        Set(ByVal Value As Boolean)
            If LiveReportSendToCustomEmail = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportSendToCustomEmail)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _LiveReportSendToCustomEmail = Value
        End Set
    End Property
    ''' <summary>
    ''' Undefined marks the filter as not yet loaded. The getter maps the stored integer: 1 gives
    ''' DefaultPicture, anything above 1 gives AllPictures, and 0 or a negative value gives
    ''' NoPicture. For example, a stored 3 reads as AllPictures.
    ''' </summary>
    Private Shared _LiveReportImageFilterFacebook As eLiveReportImageFilter = eLiveReportImageFilter.Undefined
    Friend Shared Property LiveReportImageFilterFacebook() As eLiveReportImageFilter
        Get
            If _LiveReportImageFilterFacebook = eLiveReportImageFilter.Undefined Then
                Dim Config As Integer = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportImageFilterFacebook).I
                If Config = 1 Then
                    _LiveReportImageFilterFacebook = eLiveReportImageFilter.DefaultPicture
                ElseIf Config > 1 Then
                    _LiveReportImageFilterFacebook = eLiveReportImageFilter.AllPictures
                Else
                    _LiveReportImageFilterFacebook = eLiveReportImageFilter.NoPicture
                End If
            End If
            Return _LiveReportImageFilterFacebook
        End Get
        Set(ByVal Value As eLiveReportImageFilter)
            ' Undefined is never stored: it is turned into NoPicture first. This also keeps the
            ' cache from falling back into the not-loaded state.
            If Value = eLiveReportImageFilter.Undefined Then Value = eLiveReportImageFilter.NoPicture
            If LiveReportImageFilterFacebook = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportImageFilterFacebook)
            ' The enum is stored as its integer value. Reading it back goes through the getter's 1
            ' / above-1 mapping rather than a direct cast.
            newConfig.I = Value
            db.DK_Config.Update(newConfig)
            _LiveReportImageFilterFacebook = Value
        End Set
    End Property

    Private Shared _LiveReportImageFilterTwitter As eLiveReportImageFilter = eLiveReportImageFilter.Undefined
    Friend Shared Property LiveReportImageFilterTwitter() As eLiveReportImageFilter
        Get
            ' For Twitter, only 1 maps to DefaultPicture. Every other stored value, including
            ' those above 1, reads as NoPicture, so this getter never yields AllPictures.
            If _LiveReportImageFilterTwitter = eLiveReportImageFilter.Undefined Then
                Dim Config As Integer = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportImageFilterTwitter).I
                If Config = 1 Then
                    _LiveReportImageFilterTwitter = eLiveReportImageFilter.DefaultPicture
                Else
                    _LiveReportImageFilterTwitter = eLiveReportImageFilter.NoPicture
                End If
            End If
            Return _LiveReportImageFilterTwitter
        End Get
        Set(ByVal Value As eLiveReportImageFilter)
            If Value = eLiveReportImageFilter.Undefined Then Value = eLiveReportImageFilter.NoPicture
            If LiveReportImageFilterTwitter = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportImageFilterTwitter)
            newConfig.I = Value
            db.DK_Config.Update(newConfig)
            _LiveReportImageFilterTwitter = Value
        End Set
    End Property

    Private Shared _LiveReportImageFilterFTP As eLiveReportImageFilter = eLiveReportImageFilter.Undefined
    Friend Shared Property LiveReportImageFilterFTP() As eLiveReportImageFilter
        Get
            ' Uses the same mapping as the Facebook filter: 1 is DefaultPicture, above 1 is
            ' AllPictures, otherwise NoPicture. UploadViaFTP applies this filter to both FTP
            ' targets.
            If _LiveReportImageFilterFTP = eLiveReportImageFilter.Undefined Then
                Dim Config As Integer = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportImageFilterFTP).I
                If Config = 1 Then
                    _LiveReportImageFilterFTP = eLiveReportImageFilter.DefaultPicture
                ElseIf Config > 1 Then
                    _LiveReportImageFilterFTP = eLiveReportImageFilter.AllPictures
                Else
                    _LiveReportImageFilterFTP = eLiveReportImageFilter.NoPicture
                End If
            End If
            Return _LiveReportImageFilterFTP
        End Get
        Set(ByVal Value As eLiveReportImageFilter)
            If Value = eLiveReportImageFilter.Undefined Then Value = eLiveReportImageFilter.NoPicture
            If LiveReportImageFilterFTP = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportImageFilterFTP)
            newConfig.I = Value
            db.DK_Config.Update(newConfig)
            _LiveReportImageFilterFTP = Value
        End Set
    End Property

    Private Shared _LiveReportImageFilterEmail As eLiveReportImageFilter = eLiveReportImageFilter.Undefined
    Friend Shared Property LiveReportImageFilterEmail() As eLiveReportImageFilter
        Get
            ' Uses the same three-way mapping. SendPerMail passes this filter to
            ' CreateFilesToUpload.
            If _LiveReportImageFilterEmail = eLiveReportImageFilter.Undefined Then
                Dim Config As Integer = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportImageFilterEmail).I
                If Config = 1 Then
                    _LiveReportImageFilterEmail = eLiveReportImageFilter.DefaultPicture
                ElseIf Config > 1 Then
                    _LiveReportImageFilterEmail = eLiveReportImageFilter.AllPictures
                Else
                    _LiveReportImageFilterEmail = eLiveReportImageFilter.NoPicture
                End If
            End If
            Return _LiveReportImageFilterEmail
        End Get
        Set(ByVal Value As eLiveReportImageFilter)
            If Value = eLiveReportImageFilter.Undefined Then Value = eLiveReportImageFilter.NoPicture
            If LiveReportImageFilterEmail = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.LiveReportImageFilterEmail)
            newConfig.I = Value
            db.DK_Config.Update(newConfig)
            _LiveReportImageFilterEmail = Value
        End Set
    End Property

#End Region

#Region ">=Facebook/Twitter=<"

    ''' <summary>
    ''' This flag and the three below follow the load-once, write-on-change pattern of
    ''' LiveReportSendToFacebook, with the cache updated after the write.
    ''' </summary>
    Private Shared _FacebookAutofillMessage As Boolean?
    Friend Shared Property FacebookAutofillMessage() As Boolean
        Get
            If Not _FacebookAutofillMessage.HasValue Then
                _FacebookAutofillMessage = (db.DK_Config.GetConfig(DC_Database.TConfig.FacebookAutofillMessage).I = 1)
            End If
            Return _FacebookAutofillMessage.Value
        End Get
        Set(ByVal Value As Boolean)
            If FacebookAutofillMessage = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.FacebookAutofillMessage)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _FacebookAutofillMessage = Value
        End Set
    End Property
    Private Shared _TwitterAutofillMessage As Boolean?
    Friend Shared Property TwitterAutofillMessage() As Boolean
        Get
            If Not _TwitterAutofillMessage.HasValue Then
                _TwitterAutofillMessage = (db.DK_Config.GetConfig(DC_Database.TConfig.TwitterAutofillMessage).I = 1)
            End If
            Return _TwitterAutofillMessage.Value
        End Get
        Set(ByVal Value As Boolean)
            If TwitterAutofillMessage = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.TwitterAutofillMessage)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _TwitterAutofillMessage = Value
        End Set
    End Property
    Private Shared _FacebookShowMessageDialog As Boolean?
    Friend Shared Property FacebookShowMessageDialog() As Boolean
        Get
            If Not _FacebookShowMessageDialog.HasValue Then
                _FacebookShowMessageDialog = (db.DK_Config.GetConfig(DC_Database.TConfig.FacebookShowMessageDialog).I = 1)
            End If
            Return _FacebookShowMessageDialog.Value
        End Get
        Set(ByVal Value As Boolean)
            If FacebookShowMessageDialog = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.FacebookShowMessageDialog)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _FacebookShowMessageDialog = Value
        End Set
    End Property
    Private Shared _TwitterShowMessageDialog As Boolean?
    Friend Shared Property TwitterShowMessageDialog() As Boolean
        Get
            If Not _TwitterShowMessageDialog.HasValue Then
                _TwitterShowMessageDialog = (db.DK_Config.GetConfig(DC_Database.TConfig.TwitterShowMessageDialog).I = 1)
            End If
            Return _TwitterShowMessageDialog.Value
        End Get
        Set(ByVal Value As Boolean)
            If TwitterShowMessageDialog = Value Then Exit Property
            Dim newConfig As DC_Database.DV_Config
            newConfig = db.DK_Config.GetConfig(DC_Database.TConfig.TwitterShowMessageDialog)
            newConfig.I = Convert.ToInt32(Value)
            db.DK_Config.Update(newConfig)
            _TwitterShowMessageDialog = Value
        End Set
    End Property

#End Region

#Region ">=FTP=<"
    Private Const colSplitChar As Char = "/"c
    Private Const rowSplitChar As Char = "-"c
#End Region

#Region ">=SendMail=<"

    ''' <summary>
    ''' Starts empty. ReloadEMailRecipients clears it and refills it with the addresses of receivers
    ''' whose Active is 1.
    ''' </summary>
    Public Shared EMailRecipients As New List(Of String)

#End Region


#Region ">=FileCreation=<<"

    ''' <summary>
    ''' Turns each character into a capital letter by offset from 65, using the value Val gives for
    ''' it. For example, "120" becomes "BCA", and a character Val reads as 0 becomes "A".
    ''' </summary>
    Private Shared Function NumToString(ByVal Num As String) As String
        Dim ret As String = String.Empty
        For Each c As Char In Num.ToCharArray
            ret &= Chr(65 + Val(c))
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Builds one upload job for a single log entry. The description is the full plain-text report,
    ''' the first file is the gzipped XML export of this entry alone, and the resized pictures
    ''' follow in the order GetPictureFiles returns them.
    ''' </summary>
    Public Shared Function CreateXmlAndImageFilesToUpload(entry As DC_Database.DC_GoogleLog,
                                             ImageFilter As eLiveReportImageFilter,
                                             ByVal uploadTarget As th_AutoUpload.eUploadTarget) As th_AutoUpload.TAutoupload
        Dim ship As String = String.Empty
        Dim ret As New th_AutoUpload.TAutoupload(entry.LogID, entry.TripDZ, entry.LogEvent, GetFormattedPlaintext(entry, ship), uploadTarget)

        Dim picFilesToUpload As List(Of String) = GetPictureFiles(entry.LogID, entry.TripDZ, ImageFilter, uploadTarget)
        'Log
        Dim LogList As New ExportLog.ExportLog()
        ' The picture count is set before AddLogEntry, so the entry handed to the export log
        ' already carries it.
        entry.PicCount = picFilesToUpload.Count
        LogList.AddLogEntry(entry)

        ' If GetXML returns an empty string, GetCompressedXmlfile returns an empty path, and that
        ' empty string is what gets added as the file.
        Dim f As String = GetCompressedXmlfile(LogList.GetXML, entry.TripDZ)
        ret.AddFile(f)

        For Each pic In picFilesToUpload
            ret.AddFile(pic)
        Next

        Return ret
    End Function


    ''' <summary>
    ''' Variant for targets that get no XML export; the description is the full plain-text report of
    ''' the entry. The String.Empty passed for the ByRef ship argument only receives the ship line,
    ''' which is then discarded.
    ''' </summary>
    Public Shared Function CreateImageFilesToUpload(entry As DC_Database.DC_GoogleLog,
                                                    ImageFilter As eLiveReportImageFilter,
                                                    ByVal uploadTarget As th_AutoUpload.eUploadTarget) As th_AutoUpload.TAutoupload

        Return CreateImageFilesToUpload(entry, GetFormattedPlaintext(entry, String.Empty), ImageFilter, uploadTarget)
    End Function
    ''' <summary>
    ''' Builds a job whose description comes from the caller and whose only files are the pictures.
    ''' With NoPicture, the job has no files at all.
    ''' </summary>
    Public Shared Function CreateImageFilesToUpload(entry As DC_Database.DC_GoogleLog,
                                                    Description As String,
                                                    ImageFilter As eLiveReportImageFilter,
                                                    ByVal uploadTarget As th_AutoUpload.eUploadTarget) As th_AutoUpload.TAutoupload
        Dim ret As New th_AutoUpload.TAutoupload(entry.LogID, entry.TripDZ, entry.LogEvent, Description, uploadTarget)

        Dim picFilesToUpload As List(Of String) = GetPictureFiles(entry.LogID, entry.TripDZ, ImageFilter, uploadTarget)

        'pictures

        For Each pic In picFilesToUpload
            ret.AddFile(pic)
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Writes each stored picture of the log entry into a temp file, shrunk to the size
    ''' TCWebPictureSize gives for the target. It then renames the kept pictures into a fresh folder
    ''' as "&lt;TripDZ yyyyMMddHHmmss&gt;-&lt;n&gt;.jpg". A picture with DefBinDat 1 is placed
    ''' before the others.
    ''' </summary>
    Private Shared Function GetPictureFiles(ByVal LogID As Integer, TripDZ As Date, ImageFilter As eLiveReportImageFilter, ByVal uploadTarget As th_AutoUpload.eUploadTarget) As List(Of String)
        Dim ret As New List(Of String)
        ' NoPicture returns before any picture data is read, so the result is empty and no temp
        ' files are created.
        If ImageFilter = eLiveReportImageFilter.NoPicture Then Return ret
        Dim uploadFiles As List(Of DC_Database.DV_BinDat) = db.DK_BinDat.GetListePictures(LogID)

        For Each BinDat As DC_Database.DV_BinDat In uploadFiles
            ' GetTempFileName creates an empty, uniquely named file. The StreamWriter then
            ' overwrites it with the shrunken image through its base stream.
            Dim tmp As String = System.IO.Path.GetTempFileName
            Dim ms As MemoryStream = ShrinkImage(BinDat.Value, TCWebPictureSize(BinDat.Value, uploadTarget))
            Dim sw As New StreamWriter(tmp)
            ms.WriteTo(sw.BaseStream)
            DisposeObject(sw)
            sw = Nothing
            ' Example: pictures A, B (default) and C arrive in that order, and the list becomes B,
            ' A, C. With several default pictures, the one read last ends up first.
            If BinDat.DefBinDat = 1 Then '1 = default picture
                ret.Insert(0, tmp)
            Else
                ret.Add(tmp)
            End If
        Next
        Dim newList As New List(Of String)
        Dim cnt As Integer = 0
        Dim picDir As String = Path.Combine(Path.GetTempPath, Guid.NewGuid().ToString("N"))
        For Each pic As String In ret
            cnt += 1
            ' Names depend only on TripDZ and the counter. Each call uses its own folder, so a
            ' later call for an entry with the same TripDZ does not replace an earlier file. The
            ' counter starts at 1, so the default picture becomes "<TripDZ>-1.jpg".
            Dim newFilename As String = Path.Combine(picDir, String.Format("{0:yyyyMMddHHmmss}-{1}.jpg", TripDZ, cnt))
            ' A failed create, delete or move is swallowed and that picture is left out. Since cnt
            ' has already advanced, the names can skip a number, e.g. -1.jpg followed by -3.jpg.
            Try
                Directory.CreateDirectory(picDir)
                If File.Exists(newFilename) Then File.Delete(newFilename)
                File.Move(pic, newFilename)
                ' With NoPicture, the function has already returned an empty list above.
                If ImageFilter <> eLiveReportImageFilter.NoPicture Then newList.Add(newFilename)
                ' The default picture was inserted at the front, so leaving the loop here after
                ' the first renamed file keeps only that picture. This happens whenever the
                ' filter is DefaultPicture.
                If ImageFilter = eLiveReportImageFilter.DefaultPicture Then Exit For
            Catch
            End Try

        Next
        ' Removes the temp files that were not moved, such as the pictures left behind after a
        ' DefaultPicture exit. Moved files no longer exist at their temp paths, so File.Exists
        ' passes over them.
        For Each pic As String In ret
            Try
                If File.Exists(pic) Then File.Delete(pic)
            Catch
            End Try
        Next
        Return newList
    End Function


    ''' <summary>
    ''' returns the path to the created file
    ''' </summary>
    Private Shared Function GetCompressedXmlfile(ByVal LogInfo As String, ByVal TripDZ As Date) As String
        ' An empty LogInfo gives an empty path and writes no file.
        Dim path As String = String.Empty
        If LogInfo = String.Empty Then Return path
        'Log
        Dim msIn As New System.IO.MemoryStream(Encoding.UTF8.GetBytes(LogInfo))
        Dim ms As New MemoryStream
        ' leaveOpen is True, so closing the GZipStream writes the remaining compressed data
        ' without closing ms. ms is then rewound to be read back.
        Dim st As New System.IO.Compression.GZipStream(ms, System.IO.Compression.CompressionMode.Compress, True)
        msIn.WriteTo(st)
        st.Close()
        ms.Seek(0, SeekOrigin.Begin)

        Dim nowTS As String = String.Format("{0:yyyyMMddHHmmss}", DateTime.Now)
        Dim TripDZTS As String = String.Format("{0:yyyyMMddHHmmss}", TripDZ)
        Dim Logfilename As String = String.Empty
        ' A TripDZ before 1970, such as the Date.MinValue passed by CreateFilesToUpload, leaves
        ' the trip time out of the name. Otherwise the name is "<now>_<TripDZ>.gz", with both
        ' times as yyyyMMddHHmmss.
        If TripDZ.Year < 1970 Then
            Logfilename = nowTS & ".gz"
        Else
            Logfilename = nowTS & "_" & TripDZTS & ".gz"
        End If
        ' The file goes straight into the shared temp folder with a name at one-second resolution.
        ' Two calls in the same second with the same TripDZ therefore use the same path, and the
        ' StreamWriter overwrites the earlier file.
        Dim tmp As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, Logfilename)
        Dim sw = New StreamWriter(tmp)
        Dim bw As New BinaryWriter(sw.BaseStream)
        ' The array holds ms.Length bytes (upper bound Length - 1), so the whole compressed stream
        ' is copied out before ms is disposed.
        Dim xFile() As Byte = New Byte((ms.Length - 1)) {}
        ms.Read(xFile, 0, xFile.Length)
        DisposeObject(ms)
        ms = Nothing
        bw.Write(xFile)
        ' Disposing the StreamWriter closes its base stream, which is also the stream the
        ' BinaryWriter wrote to.
        DisposeObject(sw)
        sw = Nothing

        path = tmp
        Return path
    End Function

    ''' <summary>
    ''' Collects several log entries into a single upload job holding all their pictures plus one
    ''' gzipped XML export of all of them. Plaintext receives a heading and the report of each
    ''' entry, and ships receives the distinct ship lines joined with ", ". LogEntries is changed in
    ''' place: entries that fail are removed from it.
    ''' </summary>
    Public Shared Function CreateFilesToUpload(ByVal LogEntries As List(Of DC_Database.DC_LogDetails), ByRef Plaintext As String, ByRef ships As String, ImageFilter As eLiveReportImageFilter, ByVal uploadTarget As th_AutoUpload.eUploadTarget) As List(Of th_AutoUpload.TAutoupload)

        Dim Ret As New List(Of th_AutoUpload.TAutoupload)
        ' With no entries, the result is empty and Plaintext and ships keep the caller's values.
        If LogEntries Is Nothing OrElse LogEntries.Count = 0 Then Return Ret

        ships = String.Empty
        Plaintext = TT.GetText(76326)
        ' The heading is underlined with as many dashes as it has characters, then followed by a
        ' blank line. For example, a 14-character heading gets 14 dashes.
        Plaintext &= vbNewLine & New String("-"c, Plaintext.Length) & vbNewLine & vbNewLine

        Dim LogList As New ExportLog.ExportLog

        Dim UploadedEntries As New Dictionary(Of String, DC_Database.DC_GoogleLog)
        Dim AutoUpload As th_AutoUpload.TAutoupload = Nothing
        Dim picFilesToUpload As List(Of String)
        Dim shipList As New List(Of String)
        Dim skipped As New List(Of DC_Database.DC_LogDetails)
        For Each _logentry As DC_Database.DC_LogDetails In LogEntries
            ' The single job takes its ID, time and event from the first entry and has no
            ' description.
            If AutoUpload Is Nothing Then AutoUpload = New th_AutoUpload.TAutoupload(_logentry.ID, _logentry.TripDZ, _logentry.LogEvent, Nothing, uploadTarget)

            ' Key has the form "TripID|ID", e.g. "7|42". A trip's records are loaded again for
            ' each entry whose key is still missing. Unlike the sending methods below, there is no
            ' getLegacyEntryId fallback, so such an entry ends in the Catch.
            Dim Key As String = String.Format("{0}|{1}", _logentry.TripID, _logentry.ID)
            If Not UploadedEntries.ContainsKey(Key) Then
                For Each entry As DC_Database.DC_GoogleLog In db.DK_Log.GetListeGoogleLog(_logentry.TripID, True)
                    UploadedEntries(String.Format("{0}|{1}", entry.TripID, entry.LogID)) = entry
                Next
            End If
            ' A failure for one entry, such as a key that is still missing, skips only that entry,
            ' which is then taken out of LogEntries, so that it is not marked as uploaded. Text,
            ' pictures and log data of the other entries are still collected.
            Try
                Dim le As DC_Database.DC_GoogleLog = UploadedEntries(Key)
                Dim ship As String = String.Empty
                Plaintext &= GetFormattedPlaintext(le, ship)
                ' Each distinct ship line is kept once, in order of first appearance.
                If Not shipList.Contains(ship) Then shipList.Add(ship)
                picFilesToUpload = GetPictureFiles(le.LogID, le.TripDZ, ImageFilter, uploadTarget)
                le.PicCount = picFilesToUpload.Count
                LogList.AddLogEntry(le)

                For Each pic As String In picFilesToUpload
                    AutoUpload.AddFile(pic)
                Next
            Catch ex As Exception
                skipped.Add(_logentry)
            End Try
        Next
        ' RemoveAll with skipped.Contains drops the failed entries from the caller's list. Later
        ' steps such as FinishFileUpload then see only entries whose data went into the job.
        LogEntries.RemoveAll(AddressOf skipped.Contains)


        ' Date.MinValue makes the XML file name carry only the current time. The XML file is added
        ' even if every entry was skipped, so a non-empty LogEntries always yields exactly one
        ' job.
        Dim f As String = GetCompressedXmlfile(LogList.GetXML, Date.MinValue)
        AutoUpload.AddFile(f)
        Ret.Add(AutoUpload)


        'Shiplist
        For Each s As String In shipList
            ships &= ", " & s
        Next
        ' Each ship was prefixed with ", ", so Substring(2) drops the leading separator: ", A, B"
        ' becomes "A, B".
        If Not String.IsNullOrEmpty(ships) Then ships = ships.Substring(2)

        Return Ret
    End Function

    ''' <summary>
    ''' Sendet eine Mail.
    ''' </summary>
    Public Shared Function Sendmail(ByVal Subject As String, ByVal Body As String, Attachments As List(Of String), ByVal Recipients As ICollection(Of String)) As Boolean
        ' Adds every recipient and attachment to a MAPI mail and hands it to SendMailPopup. The
        ' result is True only when that call returns 0; any other code counts as failure.
        Dim mailer As New gfoidl.Tools.Email.MAPI
        For Each entry As String In Recipients
            mailer.AddRecipientTo(entry)
        Next
        For Each att As String In Attachments
            mailer.AddAttachment(att)
        Next
        Return mailer.SendMailPopup(Subject, Body) = 0
    End Function

    ''' <summary>
    ''' Writes Content as UTF-8 from the start of the file and swallows any exception.
    ''' FileInfo.OpenWrite does not truncate an existing file, so bytes beyond the new content stay
    ''' in place.
    ''' </summary>
    Private Shared Sub WriteContentToFile(ByVal fn As String, ByVal Content As String)
        Try
            Dim f As New FileInfo(fn)
            Dim fs As FileStream = f.OpenWrite
            Dim sw As New StreamWriter(fs, Encoding.UTF8)
            sw.Write(Content)
            sw.Flush()
            ' sw is flushed before the FileStream is disposed, so its buffered text reaches the
            ' file first.
            DisposeObject(fs)
            fs = Nothing
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Works like the single-string version, but writes each item followed by a line break.
    ''' </summary>
    Private Shared Sub WriteContentToFile(ByVal fn As String, ByVal Content As ICollection(Of String))
        Try
            Dim f As New FileInfo(fn)
            Dim fs As FileStream = f.OpenWrite
            Dim sw As New StreamWriter(fs, Encoding.UTF8)
            For Each line As String In Content
                sw.WriteLine(line)
            Next
            sw.Flush()
            DisposeObject(fs)
            fs = Nothing
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Highlights each entry's row first, then marks all IDs as uploaded in one SetUploaded call.
    ''' </summary>
    Public Shared Sub FinishFileUpload(ByVal UploadedEntries As List(Of DC_Database.DC_LogDetails))        'Datenbank updaten
        Dim IDs As New List(Of Integer)
        For Each entry In UploadedEntries
            HighlightUpload(entry.ID)
            IDs.Add(entry.ID)
        Next
        db.DK_Log.SetUploaded(IDs)
    End Sub
    ''' <summary>
    ''' Single-entry form: highlights the row, then marks that ID as uploaded.
    ''' </summary>
    Public Shared Sub FinishFileUpload(ByVal UploadedEntry As Integer)        'Datenbank updaten
        HighlightUpload(UploadedEntry)
        db.DK_Log.SetUploaded(UploadedEntry)
    End Sub

    ''' <summary>
    ''' Delegate type used to re-enter HighlightUpload on MainForm's thread.
    ''' </summary>
    Public Delegate Sub HighlightUpload_DelegateObject(ByVal ID As Integer)
    Private Shared Sub HighlightUpload(ByVal ID As Integer)
        ' When called off the UI thread, the method re-enters itself on MainForm's thread through
        ' Invoke. Invoke blocks until the row update has run.
        If MainForm.InvokeRequired Then
            Dim d As New HighlightUpload_DelegateObject(AddressOf HighlightUpload)
            MainForm.Invoke(d, New Object() {ID})
        Else
            ' Rows are recolored only when the license allows live reports and
            ' TCWebHighlightUploads is set. That flag stays False until assigned, because its
            ' getter does not read the config.
            If lic.AllowLivereport And TCWebHighlightUploads Then
                For Each _item As ListViewItem In MainForm.lv_Logentries.Items
                    Dim _logentry As DC_Database.DC_LogDetails = CType(_item.Tag, DC_Database.DC_LogDetails)
                    If _logentry.ID = ID Then
                        ' The changed details are assigned back to Tag, so the Uploaded flag
                        ' sticks whether DC_LogDetails is a class or a structure.
                        _logentry.Uploaded = True
                        _item.Tag = _logentry
                        ' A row drawn in the selection color keeps it: its Tag is updated, but it
                        ' is not recolored.
                        If _item.BackColor <> SystemColors.Highlight Then
                            _item.BackColor = TCWebUploadedBackColor
                            For Each _sub As ListViewItem.ListViewSubItem In _item.SubItems
                                _sub.BackColor = TCWebUploadedBackColor
                            Next
                        End If

                    End If
                Next

            End If
        End If
    End Sub

#End Region


#Region ">=FTP=<"

    ''' <summary>
    ''' Runs for a single log entry when the license allows live reports, auto upload is on and both
    ''' IDs are positive. It sends to whichever FTP targets and Twitter are enabled; the Facebook
    ''' and e-mail settings are not consulted here.
    ''' </summary>
    Public Shared Sub AutoUpload(ByVal TripID As Integer, ByVal LogID As Integer)
        If lic.AllowLivereport AndAlso TCWebAutoUpload And LogID > 0 And TripID > 0 Then
            Dim l As New List(Of DC_Database.DC_LogDetails)
            Dim entry As DC_Database.DC_LogDetails = db.DK_Log.GetLogDetails(TripID, LogID)
            If entry IsNot Nothing Then
                l.Add(entry)
                If SendToCustomFTP Then
                    UploadViaFTP(l, th_AutoUpload.eUploadTarget.CustomFTP)
                End If
                If SendToTripConFTP Then
                    UploadViaFTP(l, th_AutoUpload.eUploadTarget.TripConFTP)
                End If
                If LiveReportSendToTwitter Then
                    ' The "AUTOFILL" message makes SendToTwitter use each entry's comment as its
                    ' text.
                    SendToTwitter("AUTOFILL", l)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a progress form, resolves each entry's record and queues one job per entry with
    ''' th_AutoUpload.Add. Each job holds the XML export and the pictures filtered by
    ''' LiveReportImageFilterFTP. An exception stops the remaining entries and is shown in an error
    ''' dialog, and the form is closed either way.
    ''' </summary>
    Public Shared Sub UploadViaFTP(ByVal _LogEntries As List(Of DC_Database.DC_LogDetails), ByVal uploadTarget As th_AutoUpload.eUploadTarget)
        Dim FBInfo As String = String.Empty

        Dim dlgStyle As TripCon.Classes.DialogStyle = MainForm.Get_DlgStyle_Close(MainForm)
        Dim dlgBoxMsg As String = TT.GetText(76279)
        Dim frm As New frm_CreateReport(76300, 10752, Nothing, Nothing, False, False)
        frm.lbl_ProgressInfo.Text = String.Empty
        frm.lbl_ProgressInfo.Visible = True
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = GetLocationToCenterForm(frm)
        frm.Show()
        frm.Refresh()
        ' DoEvents lets the form paint before the lookups block the UI thread.
        Application.DoEvents()
        Try


            Dim UploadedEntries As New Dictionary(Of String, DC_Database.DC_GoogleLog)
            For Each _logentry As DC_Database.DC_LogDetails In _LogEntries
                Dim Key As String = String.Format("{0}|{1}", _logentry.TripID, _logentry.ID)
                If Not UploadedEntries.ContainsKey(Key) Then
                    For Each entry As DC_Database.DC_GoogleLog In db.DK_Log.GetListeGoogleLog(_logentry.TripID, True)
                        UploadedEntries(String.Format("{0}|{1}", entry.TripID, entry.LogID)) = entry
                    Next
                End If
                ' If the trip's records have no entry with this ID, the ID is replaced by the one
                ' getLegacyEntryId returns. That ID is written back into _logentry.ID before the
                ' key is rebuilt, and an entry still not found is skipped without notice.
                If Not UploadedEntries.ContainsKey(Key) Then
                    _logentry.ID = db.DK_Log.getLegacyEntryId(_logentry.ID)
                    Key = String.Format("{0}|{1}", _logentry.TripID, _logentry.ID)
                End If
                If UploadedEntries.ContainsKey(Key) Then
                    th_AutoUpload.Add(CreateXmlAndImageFilesToUpload(UploadedEntries(Key), LiveReportImageFilterFTP, uploadTarget))
                End If
            Next


        Catch ex As Exception
            dlgStyle = MainForm.Get_DlgStyle_Error(MainForm)
            TripCon.Classes.DialogBox.Show(ex.Message, dlgStyle, 0, 0)
        Finally
            frm.Close()
        End Try

    End Sub


#End Region

#Region ">=Facebook/Twitter=<"
    ''' <summary>
    ''' If message is "AUTOFILL", each entry gets its full plain-text report as its message; any
    ''' other message is used unchanged for every entry. Jobs carry only pictures, filtered by
    ''' LiveReportImageFilterFacebook. With no Catch, an exception reaches the caller after the
    ''' progress form is closed.
    ''' </summary>
    Public Shared Sub SendToFacebook(ByVal message As String, ByVal _LogEntries As List(Of DC_Database.DC_LogDetails))
        Dim frm As New frm_CreateReport(76300, 10752, Nothing, Nothing, False, False)
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = GetLocationToCenterForm(frm)
        frm.Show(MainForm)
        frm.Refresh()

        Try
            Dim UploadedEntries As New Dictionary(Of String, DC_Database.DC_GoogleLog)
            For Each _logentry As DC_Database.DC_LogDetails In _LogEntries
                Dim Key As String = String.Format("{0}|{1}", _logentry.TripID, _logentry.ID)
                If Not UploadedEntries.ContainsKey(Key) Then
                    For Each entry As DC_Database.DC_GoogleLog In db.DK_Log.GetListeGoogleLog(_logentry.TripID, True)
                        UploadedEntries(String.Format("{0}|{1}", entry.TripID, entry.LogID)) = entry
                    Next
                End If
                If Not UploadedEntries.ContainsKey(Key) Then
                    _logentry.ID = db.DK_Log.getLegacyEntryId(_logentry.ID)
                    Key = String.Format("{0}|{1}", _logentry.TripID, _logentry.ID)
                End If
                If UploadedEntries.ContainsKey(Key) Then
                    Dim _entry = UploadedEntries(Key)
                    Dim entryMessage As String = message
                    If "AUTOFILL".Equals(message) Then
                        entryMessage = GetFormattedPlaintext(_entry, String.Empty)
                    End If
                    th_AutoUpload.Add(CreateImageFilesToUpload(_entry, entryMessage, LiveReportImageFilterFacebook, th_AutoUpload.eUploadTarget.Facebook))
                End If
            Next

        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors SendToFacebook, but "AUTOFILL" takes the entry's comment through GetShortDescription
    ''' instead of the full report. Pictures are filtered by LiveReportImageFilterTwitter.
    ''' </summary>
    Public Shared Sub SendToTwitter(ByVal message As String, ByVal _LogEntries As List(Of DC_Database.DC_LogDetails))
        Dim frm As New frm_CreateReport(76300, 10752, Nothing, Nothing, False, False)
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = GetLocationToCenterForm(frm)
        frm.Show(MainForm)
        frm.Refresh()

        Try
            Dim UploadedEntries As New Dictionary(Of String, DC_Database.DC_GoogleLog)
            For Each _logentry As DC_Database.DC_LogDetails In _LogEntries
                Dim Key As String = String.Format("{0}|{1}", _logentry.TripID, _logentry.ID)
                If Not UploadedEntries.ContainsKey(Key) Then
                    For Each entry As DC_Database.DC_GoogleLog In db.DK_Log.GetListeGoogleLog(_logentry.TripID, True)
                        UploadedEntries(String.Format("{0}|{1}", entry.TripID, entry.LogID)) = entry
                    Next
                End If
                If Not UploadedEntries.ContainsKey(Key) Then
                    _logentry.ID = db.DK_Log.getLegacyEntryId(_logentry.ID)
                    Key = String.Format("{0}|{1}", _logentry.TripID, _logentry.ID)
                End If
                If UploadedEntries.ContainsKey(Key) Then
                    Dim _entry = UploadedEntries(Key)
                    Dim entryMessage As String = message
                    If "AUTOFILL".Equals(message) Then
                        entryMessage = GetShortDescription(_entry)
                    End If
                    th_AutoUpload.Add(CreateImageFilesToUpload(_entry, entryMessage, LiveReportImageFilterTwitter, th_AutoUpload.eUploadTarget.Twitter))
                End If
            Next

        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the comment as it is, with no shortening.
    ''' </summary>
    Private Shared Function GetShortDescription(entry As DC_Database.DC_GoogleLog) As String
        Return entry.Comment
    End Function

    ''' <summary>
    ''' Builds the multi-line text report of one entry and returns the ship line through ship. The
    ''' ship line is text 10600 for a Segel drive and text 10601 otherwise, followed by the ship
    ''' name. The trip is loaded only to read the ship's drive type.
    ''' </summary>
    Private Shared Function GetFormattedPlaintext(ByVal entry As DC_Database.DC_GoogleLog, ByRef ship As String) As String
        Dim lines As String = New String("-"c, 60) & vbNewLine
        Dim tr As DC_Database.DV_Trip = db.DK_Trips.GetTrip(entry.TripID)
        ship = entry.TripInfo.Shipname
        If tr.Ship.TypeOfDrive = DC_Database.eAntriebsArt.Segel Then
            ship = TT.GetText(10600) & " " & ship
        Else
            ship = TT.GetText(10601) & " " & ship
        End If
        Dim startort As String = TT.GetText(57506) & " " & entry.TripInfo.StartOrt
        Dim zielort As String = TT.GetText(57507) & " " & entry.TripInfo.ZielOrt
        Dim routeLine As String = startort & " " & zielort & vbNewLine
        ' The converted time is printed twice, once with the short date format and once with the
        ' long time format, separated by a space.
        Dim dateLine As String = String.Format("{0:d} {0:T}", TT.convertDateTime(entry.TripDZ)) & vbNewLine
        Dim logwriterLine As String = TT.GetText(57588) & " " & entry.Logwriter & vbNewLine

        ' Every label is padded to this width so the values line up in one column.
        Dim firstColumnWidth As Integer = GetFirstColumnMaxLength()

        Dim eventLine As String = TT.GetText(57562).PadRight(firstColumnWidth) & entry.LogEvent & vbNewLine
        ' Without both coordinates, the line is "---" with no line break, so the distance line
        ' follows on the same line.
        Dim positionLine As String = "---"
        If entry.Latitude.HasValue AndAlso entry.Longitude.HasValue Then
            ' The stored coordinates are multiplied by 60 before formatting, e.g. 54.5 becomes
            ' 3270.
            positionLine = TT.GetText(57563).PadRight(firstColumnWidth) & FormatLatitude(entry.Latitude.Value * 60) _
            & " " & FormatLongitude(entry.Longitude.Value * 60) & vbNewLine
        End If
        ' The format {0:0.0} rounds the distance to one decimal, e.g. 12.345 becomes 12.3,
        ' followed by the unit text 102.
        Dim distanceLine As String = TT.GetText(54002).PadRight(firstColumnWidth) & String.Format("{0:0.0} {1}", entry.Triplog_NM, TT.GetText(102)) & vbNewLine
        Dim SOGLine As String = TT.GetText(57522).PadRight(firstColumnWidth) & entry.SoG & vbNewLine
        Dim COGLine As String = TT.GetText(57523).PadRight(firstColumnWidth) & entry.CoG & vbNewLine
        Dim PressureLine As String = TT.GetText(57584).PadRight(firstColumnWidth) & entry.Luftdruck & vbNewLine
        Dim AtempLine As String = TT.GetText(57585).PadRight(firstColumnWidth) & entry.Lufttemp & vbNewLine
        Dim WaterDepthLine As String = TT.GetText(57521).PadRight(firstColumnWidth) & entry.Waterdepth & vbNewLine
        Dim WaterTempLine As String = TT.GetText(57586).PadRight(firstColumnWidth) & entry.Watertemp & vbNewLine
        Dim cloudLine As String = TT.GetText(57524).PadRight(firstColumnWidth) & entry.Bewoelkung & vbNewLine
        Dim rainLine As String = TT.GetText(57525).PadRight(firstColumnWidth) & entry.Niederschlag & vbNewLine
        Dim visibilityLine As String = TT.GetText(57526).PadRight(firstColumnWidth) & entry.Sicht & vbNewLine
        Dim wavesLine As String = TT.GetText(57520).PadRight(firstColumnWidth) & entry.Seegang & vbNewLine
        Dim windLine As String = TT.GetText(57587).PadRight(firstColumnWidth) & entry.Wind & vbNewLine
        Dim commentSection As String = TT.GetText(57567) & vbNewLine & entry.Comment & vbNewLine


        ' The report runs: ship and date, route, log writer, and a 60-dash rule. Then come three
        ' value blocks, each after a blank line, the comment section and a closing rule; one more
        ' line break ends the text.
        Dim description As String = ship & " " & dateLine
        description &= routeLine
        description &= logwriterLine
        description &= lines
        description &= vbNewLine & eventLine & positionLine & distanceLine & SOGLine & COGLine
        description &= vbNewLine & PressureLine & AtempLine & WaterDepthLine & WaterTempLine
        description &= vbNewLine & cloudLine & rainLine & visibilityLine & wavesLine & windLine
        description &= vbNewLine & commentSection & lines


        Return description & vbNewLine
    End Function

    ''' <summary>
    ''' Width of the label column: the longest listed label text, at least 1, plus 3 characters of
    ''' gap. For example, a longest label of 14 characters gives 17. Texts 57564 and 57567 are also
    ''' counted, though GetFormattedPlaintext pads neither.
    ''' </summary>
    Private Shared Function GetFirstColumnMaxLength() As Integer
        Dim len As Integer = 1
        len = Math.Max(TT.GetText(57562).Length, len)
        len = Math.Max(TT.GetText(57563).Length, len)
        len = Math.Max(TT.GetText(57564).Length, len)

        len = Math.Max(TT.GetText(57522).Length, len)
        len = Math.Max(TT.GetText(57523).Length, len)

        len = Math.Max(TT.GetText(57584).Length, len)
        len = Math.Max(TT.GetText(57585).Length, len)
        len = Math.Max(TT.GetText(57521).Length, len)
        len = Math.Max(TT.GetText(57586).Length, len)

        len = Math.Max(TT.GetText(57524).Length, len)
        len = Math.Max(TT.GetText(57525).Length, len)
        len = Math.Max(TT.GetText(57526).Length, len)
        len = Math.Max(TT.GetText(57520).Length, len)
        len = Math.Max(TT.GetText(57587).Length, len)

        len = Math.Max(TT.GetText(57567).Length, len)


        Return len + 3
    End Function


    ''' <summary>
    ''' Tests an FTP connection by writing and then deleting the lock file, and returns True only if
    ''' both succeed. The calling form is disabled with a wait cursor meanwhile, and Finally
    ''' restores it even when a call throws.
    ''' </summary>
    Public Shared Function TestFTP(sender As Form, connInfo As TFTPConnectionInfo) As Boolean
        Dim ret As Boolean = False
        sender.Cursor = Cursors.WaitCursor
        sender.Enabled = False
        Try
            Dim errMessage As String = String.Empty
            If Not th_AutoUpload.WriteLockFile(connInfo, errMessage) Then
                MessageBox.Show(errMessage)
                ' Exit Try leaves through the Finally block, so ret stays False and the form is
                ' re-enabled.
                Exit Try
            End If
            If Not th_AutoUpload.DeleteLockFile(connInfo, errMessage) Then
                MessageBox.Show(errMessage)
                Exit Try
            End If
            ret = True
        Finally
            sender.Enabled = True
            sender.Cursor = Cursors.Default
        End Try
        Return ret
    End Function

#End Region

#Region ">=Email=<"

    ''' <summary>
    ''' Builds one job from the entries using the e-mail picture filter and mails its files. Only on
    ''' success are the mailed entries marked as uploaded.
    ''' </summary>
    Public Shared Sub SendPerMail(ByVal _LogEntries As List(Of DC_Database.DC_LogDetails), ByVal MailToTripConWebsite As Boolean, ByVal Recipients As ICollection(Of String))
        Dim frm As New frm_CreateReport(76300, 10752, Nothing, Nothing, False, False)
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = GetLocationToCenterForm(frm)
        frm.Show(MainForm)
        frm.Refresh()

        Try
            Dim Plaintext As String = String.Empty
            Dim ships As String = String.Empty
            ' The entries that the mail holds; the chosen list stays as it is for the other targets.
            Dim mailed As New List(Of DC_Database.DC_LogDetails)(_LogEntries)
            Dim uploads As List(Of th_AutoUpload.TAutoupload) = CreateFilesToUpload(mailed, Plaintext, ships, LiveReportImageFilterEmail, th_AutoUpload.eUploadTarget.CustomEmail)
            Dim attachments As New List(Of String)
            For Each upload As th_AutoUpload.TAutoupload In uploads
                For Each uploadFile As th_AutoUpload.TUploadFile In upload.GetFiles()
                    ' The .gz XML export is attached only for the website mail, so a custom mail
                    ' gets just the pictures. Example: with files x.gz and y.jpg and
                    ' MailToTripConWebsite False, only y.jpg is attached.
                    If Not uploadFile.Filename.EndsWith(".gz") Or MailToTripConWebsite Then
                        attachments.Add(uploadFile.Filename)
                    End If
                Next
            Next
            Dim success As Boolean = False
            If MailToTripConWebsite Then
                ' The website mail has the MD5 hash of the live-report serial number as subject
                ' and an empty body. The custom mail uses text 72558 with the ship list filled in
                ' as subject and the plain-text report as body.
                success = Sendmail(GetMD5Hash(lic.getLivereportSerialnumber()), String.Empty, attachments, Recipients)
            Else
                success = Sendmail(String.Format(TT.GetText(72558), ships), Plaintext, attachments, Recipients)
            End If
            If success Then
                ' Only entries still in mailed, after CreateFilesToUpload removed the failed ones,
                ' are marked.
                FinishFileUpload(mailed)
            End If
        Finally
            frm.Close()
        End Try
    End Sub

    Public Shared Sub ReloadEMailRecipients()
        ' Clearing first means a repeated call replaces the list rather than adding to it. Only
        ' receivers with Active equal to 1 are kept, duplicates included.
        EMailRecipients.Clear()
        Dim receivers As List(Of DC_Database.DC_LiveReportReceiver) = db.DK_LiveReportReceiver.GetListeReceiver()
        For Each receiver As DC_Database.DC_LiveReportReceiver In receivers
            If receiver.Active = 1 Then
                EMailRecipients.Add(receiver.Email)
            End If
        Next
    End Sub

    Public Shared Function NoUploadTargetDefined() As Boolean
        ' True only when all six send flags are off. Reading a flag loads it from the config if it
        ' is not yet cached, and AndAlso stops at the first flag that is on.
        Return Not LiveReportSendToCustomEmail AndAlso Not SendToCustomFTP AndAlso Not LiveReportSendToFacebook AndAlso Not LiveReportSendToTripConEmail AndAlso Not SendToTripConFTP AndAlso Not LiveReportSendToTwitter
    End Function

#End Region

End Class
