Imports System.Xml
Imports System.IO

Namespace Classes
	Friend NotInheritable Class TripConLizenzanforderung

		''' <summary>
		''' Holds the system code as set through the validating setter, or as decoded from a licence
		''' file by ReadNewLicenceFile, which bypasses that validation and inserts the dashes
		''' itself.
		''' </summary>
		Private _SystemCode As String
		''' <summary>
		''' One serial number per option. ReadNewLicenceFile keeps the first serial it meets for an
		''' option and ignores later ones, and all licence checks below test for keys in this
		''' dictionary.
		''' </summary>
		Private _SerialNumbers As New Dictionary(Of eOption, String)
		''' <summary>
		''' Serials whose option code matched no known case in ParseSerialNumber. They are cleared
		''' together with SerialNumbers when the decoded system code does not validate.
		''' </summary>
		Friend UnknownSerialNumbers As New List(Of DV_SerialNumber)
		''' <summary>
		''' Filled in step with SerialNumbers while reading a licence, but not cleared when the
		''' system code fails validation, so it can still list serials that grant nothing.
		''' </summary>
		Private _SerialNumbersToView As New Dictionary(Of eOption, String)
		Private _EMail As String
		''' <summary>
		''' Starts at 1, and the setter only accepts positive values, so this never drops below 1.
		''' </summary>
		Private _Haendlerkennung As Integer = 1
		''' <summary>
		''' Stays Date.MinValue until SetExpirationDate runs, so a fresh instance counts as expired.
		''' </summary>
		Private _ExpirationDate As Date
		''' <summary>
		''' Shared across all instances and overwritten as a side effect of every
		''' getBasicSerialnumber call.
		''' </summary>
		Private Shared _BasicSerialnumber As String = String.Empty
		Friend Shared ReadOnly Property BasicSerialnumber As String
			Get
				Return _BasicSerialnumber
			End Get
		End Property

		''' <summary>
		''' Default indexer. It returns an empty TVersion when the option has no serial; otherwise
		''' it parses the stored serial again on every access and builds the TVersion from its
		''' decimal version.
		''' </summary>
		Default Friend ReadOnly Property OptionVersion(ByVal [Option] As eOption) As TVersion
			Get
				Dim versionOption As New TVersion
				If Me.SerialNumbers.ContainsKey([Option]) = True Then
					versionOption = New TVersion(ParseSerialNumber(Me.SerialNumbers([Option])).Version)
				End If
				Return versionOption
			End Get
		End Property

		''' <summary>
		''' Applies a different rule per option group. Year and month licences only need their key,
		''' because their expiry is checked by the properties that use them. Base products need a
		''' serial whose major version equals the running program's major version, or one of the 6.x
		''' upgrades. Add-ons (Case Else) need either a base licence plus a major version at or
		''' above the program's, or any nonzero version plus the Pro 6.x upgrade or a Complete
		''' licence.
		''' </summary>
		Friend ReadOnly Property OptionAvailable(ByVal [Option] As eOption) As Boolean
			Get
				Select Case [Option]
					Case eOption.TCCompleteJahreslizenz
						Return Me.SerialNumbers.ContainsKey(eOption.TCCompleteJahreslizenz)
					Case eOption.TCCompleteMonatslizenz
						Return Me.SerialNumbers.ContainsKey(eOption.TCCompleteMonatslizenz)
						' TC 1.1.x
					Case eOption.Enterprise12, eOption.Enterprise24
						Return Me.SerialNumbers.ContainsKey([Option])
					Case eOption.US_Basic, eOption.US_Pro, eOption.US_Basic_MFD, eOption.US_Pro_MFD,
							eOption.TCBasis, eOption.TCPRO, eOption.MFD
						' The non-short-circuit And and Or evaluate every operand, so
						' OptionVersion and the upgrade properties run even when the key is
						' missing; OptionVersion then returns an empty TVersion.
						Return Me.SerialNumbers.ContainsKey([Option]) And (Me.OptionVersion([Option]).Major = m_Tools.TripConVersion.Major Or Me.TCUpgrade6x Or Me.TCUpgradeComplete6x)
					Case eOption.TCCOMPLETE
						Return Me.SerialNumbers.ContainsKey([Option]) And (Me.OptionVersion([Option]).Major = m_Tools.TripConVersion.Major Or Me.TCUpgradeComplete6x)
					Case Else
						' And binds tighter than Or, so this reads as (key) And ((TCBasis And
						' major >= current) Or (major > 0 And (upgrade Or Complete))). For
						' example, an add-on serial of version 6.0 under program major 7 still
						' counts when TripConComplete is true.
						Return Me.SerialNumbers.ContainsKey([Option]) And (Me.TCBasis And Me.OptionVersion([Option]).Major >= m_Tools.TripConVersion.Major Or (Me.OptionVersion([Option]).Major > 0 And (Me.TCUpgrade6x Or Me.TripConComplete)))
				End Select
			End Get
		End Property

		''' <summary>
		''' Each Allow property combines the product tier (Pro or Complete) with the individual
		''' add-on flag that can unlock the same feature on its own.
		''' </summary>
		Friend ReadOnly Property AllowAutolog As Boolean
			Get
				Return Me.TripConComplete Or Me.TripConPro Or Me.TCGPS
			End Get
		End Property
		Friend ReadOnly Property AllowGPS As Boolean
			Get
				Return True ' seit 6.9.2017: Die GPS-Funktionen sind immer möglich, auch in TripCon Basic
			End Get
		End Property
		Friend ReadOnly Property AllowNMEA As Boolean
			Get
				Return Me.TripConComplete Or Me.TCNMEA
			End Get
		End Property
		Friend ReadOnly Property AllowMultimedia As Boolean
			Get
				Return Me.TripConPro Or Me.TripConComplete Or Me.TCMM
			End Get
		End Property
		Friend ReadOnly Property AllowWeather As Boolean
			Get
				' Weather is also unlocked by the NMEA add-on, not only by its own option.
				Return Me.TripConPro Or Me.TripConComplete Or Me.TCWE Or Me.TCNMEA
			End Get
		End Property
		Friend ReadOnly Property AllowMFDControl As Boolean
			Get
				Return Me.TripConComplete Or Me.TCMFDC
			End Get
		End Property
		Friend ReadOnly Property AllowLivereport As Boolean
			Get
				Return Me.TripConComplete Or Me.TCLivereport
			End Get
		End Property
		''' <summary>
		''' Reads the shared m_Tools.lic instance rather than Me. It prefers the dedicated LIV
		''' serial and otherwise falls back to the base product serial, which is empty when there is
		''' none.
		''' </summary>
		Friend Function getLivereportSerialnumber() As String
			If m_Tools.lic.SerialNumbers.ContainsKey(eOption.LIV) Then Return m_Tools.lic.SerialNumbers(eOption.LIV)
			Return getBasicSerialnumber(m_Tools.lic.SerialNumbers)
		End Function
		Friend ReadOnly Property AllowNMEAImport As Boolean
			Get
				Return Me.TripConComplete Or Me.TCOL
			End Get
		End Property
		Friend ReadOnly Property AllowDiashowReports As Boolean
			Get
				Return Me.TripConPro Or Me.TripConComplete Or Me.TCMM
			End Get
		End Property
		' check basic options
		Friend ReadOnly Property TripConBasic As Boolean
			Get
				' Defined only as "neither Pro nor Complete", so it is true even when no base
				' licence key exists at all.
				Return Not (Me.TripConComplete Or Me.TripConPro)
			End Get
		End Property
		Friend ReadOnly Property TripConPro As Boolean
			Get
				Return Me.OptionAvailable(eOption.TCPRO) Or Me.TCUpgrade6x
			End Get
		End Property
		Friend ReadOnly Property TripConComplete As Boolean
			Get
				' Time-limited Complete licences count here, but only while unexpired and only
				' when no permanent Complete licence exists, as the two properties below enforce.
				Return Me.OptionAvailable(eOption.TCCOMPLETE) Or
				Me.TCUpgradeComplete6x Or Me.TripConCompleteJahreslizenz Or Me.TripConCompleteMonatslizenz
			End Get
		End Property
		Friend ReadOnly Property TripConCompleteJahreslizenz As Boolean
			Get
				' True only without a permanent TCCOMPLETE serial and before expiry, so a
				' permanent licence always takes precedence over the annual one.
				Return Not Me.OptionAvailable(eOption.TCCOMPLETE) And Me.OptionAvailable(eOption.TCCompleteJahreslizenz) And Not Expired
			End Get
		End Property
		Friend ReadOnly Property TripConCompleteMonatslizenz As Boolean
			Get
				Return Not Me.OptionAvailable(eOption.TCCOMPLETE) And Me.OptionAvailable(eOption.TCCompleteMonatslizenz) And Not Expired
			End Get
		End Property
		Friend ReadOnly Property TCLite As Boolean
			Get
				' Plain negation of TCBasis, so every path that grants TCBasis also clears TCLite.
				Return Not TCBasis
			End Get
		End Property
		''' <summary>
		''' Scans every entry and keeps the value of the last base-product key in the dictionary's
		''' enumeration order, or an empty string if none matches. It also stores the result in the
		''' shared _BasicSerialnumber.
		''' </summary>
		Friend Shared Function getBasicSerialnumber(ByVal Serials As Dictionary(Of eOption, String)) As String
			Dim result As String = String.Empty


			For Each serial As KeyValuePair(Of eOption, String) In Serials
				If serial.Key = eOption.TCCOMPLETE Or serial.Key = eOption.TCPRO Or serial.Key = eOption.TCCompleteJahreslizenz Or serial.Key = eOption.TCCompleteMonatslizenz Or
					serial.Key = eOption.TCBasis Or
					serial.Key = eOption.Enterprise12 Or serial.Key = eOption.Enterprise24 Or serial.Key = eOption.MFD Or
					serial.Key = eOption.US_Basic Or serial.Key = eOption.US_Basic_MFD Or serial.Key = eOption.US_Pro Or serial.Key = eOption.US_Pro_MFD Then
					result = serial.Value
				End If
			Next
			_BasicSerialnumber = result
			Return result
		End Function
		Friend ReadOnly Property TCBasis As Boolean
			Get
				' OrElse stops at the first true check. Enterprise, the MFD bundle, the US bundles
				' and the unexpired time-limited Complete licences all imply the base licence.
				Return Me.OptionAvailable(eOption.TCBasis) OrElse Me.Enterprise OrElse Me.TCMFD OrElse Me.US_BASIC OrElse Me.US_BASIC_NAVICO OrElse Me.US_PRO OrElse Me.US_PRO_NAVICO OrElse Me.TripConCompleteJahreslizenz OrElse Me.TripConCompleteMonatslizenz
			End Get
		End Property
		Friend ReadOnly Property TCGPS As Boolean
			Get
				' This property, TCNMEA, TCMM and TCWE share the pattern: their own option serial,
				' or one of the bundles listed, grants the add-on. Each later one in the chain
				' lists fewer bundles.
				Return Me.OptionAvailable(eOption.GPS) OrElse Me.Enterprise OrElse Me.TCMFD OrElse Me.US_BASIC OrElse Me.US_BASIC_NAVICO OrElse Me.US_PRO OrElse Me.US_PRO_NAVICO
			End Get
		End Property
		Friend ReadOnly Property TCNMEA As Boolean
			Get
				Return Me.OptionAvailable(eOption.NMEA) OrElse Me.Enterprise OrElse Me.TCMFD OrElse Me.US_BASIC OrElse Me.US_BASIC_NAVICO OrElse Me.US_PRO OrElse Me.US_PRO_NAVICO
			End Get
		End Property
		Friend ReadOnly Property TCMM As Boolean
			Get
				Return Me.OptionAvailable(eOption.MM) OrElse Me.Enterprise OrElse Me.TCMFD OrElse Me.US_PRO OrElse Me.US_PRO_NAVICO
			End Get
		End Property
		Friend ReadOnly Property TCWE As Boolean
			Get
				Return Me.OptionAvailable(eOption.WE) OrElse Me.Enterprise OrElse Me.US_PRO OrElse Me.US_PRO_NAVICO
			End Get
		End Property
		Friend ReadOnly Property TCMFD As Boolean
			Get
				Return Me.OptionAvailable(eOption.MFD)
			End Get
		End Property
		Friend ReadOnly Property US_BASIC As Boolean
			Get
				Return Me.OptionAvailable(eOption.US_Basic)
			End Get
		End Property
		Friend ReadOnly Property US_PRO As Boolean
			Get
				Return Me.OptionAvailable(eOption.US_Pro)
			End Get
		End Property
		Friend ReadOnly Property US_BASIC_NAVICO As Boolean
			Get
				Return Me.OptionAvailable(eOption.US_Basic_MFD)
			End Get
		End Property
		Friend ReadOnly Property US_PRO_NAVICO As Boolean
			Get
				Return Me.OptionAvailable(eOption.US_Pro_MFD)
			End Get
		End Property
		Friend ReadOnly Property TCMFDC As Boolean
			Get
				' MFD control comes with its own serial or with either MFD-carrying bundle.
				Return Me.OptionAvailable(eOption.MFDC) OrElse Me.TCMFD OrElse Me.US_PRO_NAVICO OrElse Me.US_BASIC_NAVICO
			End Get
		End Property
		Friend ReadOnly Property TCLivereport As Boolean
			Get
				Return Me.OptionAvailable(eOption.LIV)
			End Get
		End Property
		Friend ReadOnly Property TCOL As Boolean
			Get
				Return Me.OptionAvailable(eOption.OL) Or Me.Enterprise
			End Get
		End Property
		''' <summary>
		''' TCUpgrade2x through TCUpgrade5x each forward one step down the chain, so all of them end
		''' up answering with TCUpgrade6x.
		''' </summary>
		Friend ReadOnly Property TCUpgrade2x As Boolean
			Get
				Return Me.TCUpgrade4x
			End Get
		End Property
		Friend ReadOnly Property TCUpgrade3x As Boolean
			Get
				Return Me.TCUpgrade4x
			End Get
		End Property
		Friend ReadOnly Property TCUpgrade4x As Boolean
			Get
				Return Me.TCUpgrade5x
			End Get
		End Property
		Friend ReadOnly Property TCUpgrade5x As Boolean
			Get
				Return Me.TCUpgrade6x
			End Get
		End Property
		Friend ReadOnly Property TCUpgrade6x As Boolean
			Get
				' Needs the upgrade serial in this instance plus a qualifying earlier licence in
				' the shared m_Tools.lic. GPS qualifies from version 1, the others from 2. AndAlso
				' binds tighter than Or, so each key check guards its own version parse. Versions
				' are two digits divided by ten, so a TCBasis serial with "20" gives 2.0 and
				' qualifies, while "15" gives 1.5 and does not.
				Return Me.SerialNumbers.ContainsKey(eOption.UpgradePro6x) And
					(m_Tools.lic.SerialNumbers.ContainsKey(eOption.GPS) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.GPS)).Version) >= 1 Or
					m_Tools.lic.SerialNumbers.ContainsKey(eOption.TCBasis) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.TCBasis)).Version) >= 2 Or
					m_Tools.lic.SerialNumbers.ContainsKey(eOption.MFD) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.MFD)).Version) >= 2 Or
					m_Tools.lic.SerialNumbers.ContainsKey(eOption.TCCOMPLETE) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.TCCOMPLETE)).Version) >= 2 Or
					m_Tools.lic.SerialNumbers.ContainsKey(eOption.TCPRO) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.TCPRO)).Version) >= 2) And Not Expired
			End Get
		End Property
		''' <summary>
		''' Same prerequisite test as TCUpgrade6x, keyed on the Complete upgrade serial instead.
		''' </summary>
		Friend ReadOnly Property TCUpgradeComplete6x As Boolean
			Get
				Return Me.SerialNumbers.ContainsKey(eOption.UpgradeComplete6x) And
					(m_Tools.lic.SerialNumbers.ContainsKey(eOption.GPS) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.GPS)).Version) >= 1 Or
					m_Tools.lic.SerialNumbers.ContainsKey(eOption.TCBasis) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.TCBasis)).Version) >= 2 Or
					m_Tools.lic.SerialNumbers.ContainsKey(eOption.MFD) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.MFD)).Version) >= 2 Or
					m_Tools.lic.SerialNumbers.ContainsKey(eOption.TCCOMPLETE) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.TCCOMPLETE)).Version) >= 2 Or
					m_Tools.lic.SerialNumbers.ContainsKey(eOption.TCPRO) AndAlso CDec(Me.ParseSerialNumber(m_Tools.lic.SerialNumbers(eOption.TCPRO)).Version) >= 2) And Not Expired
			End Get
		End Property
		Friend ReadOnly Property Enterprise As Boolean
			Get
				' Either Enterprise variant counts, but only until ExpirationDate has passed.
				Return (Me.OptionAvailable(eOption.Enterprise12) Or Me.OptionAvailable(eOption.Enterprise24)) And Not Expired
			End Get
		End Property
		''' <summary>
		''' Lists the root of an FTP server at the given address and reports whether it contains
		''' "settings_inuse.ini". Any failure is shown in a dialog and yields False.
		''' </summary>
		Friend Function TestMagicplexFTP(ByVal IPAddress As String) As Boolean

			Try
				Return FTP.GetFileList(String.Format("ftp://{0}/", IPAddress), Nothing, False).Contains("settings_inuse.ini")
			Catch ex As Exception
				DialogBox.Show(ex.Message, m_Tools.MainForm.Get_DlgStyle_Close(Nothing), 0, 0)
			End Try
			Return False
		End Function
		Friend Function ContainsUnknownSerialnumber() As Boolean
			' True after ReadNewLicenceFile met at least one serial with an unrecognised option
			' code, unless a failed system-code check has cleared them again.
			Return Me.UnknownSerialNumbers.Count > 0
		End Function
		''' <summary>
		''' Wird beim Start von TripCon geprüft, ob als Parameter eine Lizenz-Datei übergeben wurde und kopiert diese nach...\ProgramData (CommonAppdata)\...\TripCon\TripCon.tcr
		''' wenn diese Datei nicht schreibgeschützt ist.
		''' </summary>
		''' <remarks>
		''' wird in Form1.Initialize_Global_Variable aufgerufen
		''' </remarks>
		Friend Shared Sub RegisterLicenseFile()
			' Element 0 of GetCommandLineArgs is the program itself, so the licence path is
			' expected as the first real argument; later arguments are ignored.
			Dim args As String() = Environment.GetCommandLineArgs
			If args.Length > 1 Then
				Dim licenseFileName As String = args(1)
				If licenseFileName.EndsWith(".tcr", StringComparison.InvariantCultureIgnoreCase) Then
					TripConLizenzanforderung.CopyLicenseFile(licenseFileName)
				End If
			End If
		End Sub
		''' <summary>
		''' Does nothing when the source file does not exist. The destination's read-only flag is
		''' cleared first because CopyTo with overwrite fails on a read-only target, and it is set
		''' again afterwards.
		''' </summary>
		Friend Shared Sub CopyLicenseFile(ByVal source As String)
			Dim s As New IO.FileInfo(source)
			If s.Exists Then
				Dim dest As String = IO.Path.Combine(m_Tools.CommonAppData(), "TripCon.tcr")
				' Compares the raw strings case-insensitively rather than normalised paths, so
				' that a file is never copied onto itself when started from the installed copy.
				If Not String.Equals(source, dest, StringComparison.InvariantCultureIgnoreCase) Then
					m_Tools.SetReadOnlyAttribute(dest, False)
					s.CopyTo(dest, True)
					m_Tools.SetReadOnlyAttribute(dest, True)
				End If
			End If
		End Sub
		Friend Property Haendlerkennung As Integer
			Get
				Return _Haendlerkennung
			End Get
			Set(ByVal value As Integer)
				' Zero, negative values and the current value are ignored, so invalid input keeps
				' the previous identifier.
				If value > 0 And Me.Haendlerkennung <> value Then
					_Haendlerkennung = value
				End If
			End Set
		End Property
		Friend Property SystemCode As String
			Get
				Return _SystemCode
			End Get
			Set(ByVal value As String)
				' VB compares Nothing as equal to an empty string, so Nothing, empty or invalid
				' codes are all silently ignored and the old value is kept.
				If value <> String.Empty AndAlso m_Tools.IsValidSysCode(value) Then
					_SystemCode = value
				End If
			End Set
		End Property
		''' <summary>
		''' Stores the caller's dictionary object itself, so later Clear or Add calls are visible to
		''' the caller. Nothing is replaced with a new empty dictionary so that ContainsKey calls
		''' never fail.
		''' </summary>
		Friend Property SerialNumbers As Dictionary(Of eOption, String)
			Get
				Return _SerialNumbers
			End Get
			Set(ByVal value As Dictionary(Of eOption, String))
				If value Is Nothing Then
					_SerialNumbers = New Dictionary(Of eOption, String)
				Else
					_SerialNumbers = value
				End If
			End Set
		End Property
		Friend Property SerialNumbersToView As Dictionary(Of eOption, String)
			Get
				Return _SerialNumbersToView
			End Get
			Set(ByVal value As Dictionary(Of eOption, String))
				If value Is Nothing Then
					_SerialNumbersToView = New Dictionary(Of eOption, String)
				Else
					_SerialNumbersToView = value
				End If
			End Set
		End Property
		Friend Property EMail As String
			Get
				Return _EMail
			End Get
			Set(ByVal value As String)
				' Same silent-ignore rule as SystemCode; note that ReadNewLicenceFile writes
				' _EMail directly without this check.
				If value <> String.Empty AndAlso m_Tools.IsValidEMail(value) Then
					_EMail = value
				End If
			End Set
		End Property
		Friend ReadOnly Property ExpirationDate As Date
			Get
				Return _ExpirationDate
			End Get
		End Property
		''' <summary>
		''' Eight-digit year, month, day form, the same layout SetExpirationDate parses back. A
		''' default date therefore formats as "00010101".
		''' </summary>
		Private ReadOnly Property GetExpirationDate As String
			Get
				Return String.Format("{0:yyyyMMdd}", Me.ExpirationDate)
			End Get
		End Property
		Friend ReadOnly Property Expired As Boolean
			Get
				' ExpirationDate carries no time, so adding one day moves the cutoff to the
				' midnight that ends the expiration day, and the licence stays valid through that
				' whole day.
				Return Date.Now > Me.ExpirationDate.AddDays(1)
			End Get
		End Property
		Private Sub SetExpirationDate(ByVal expDate As String)
			' Anything other than exactly eight characters is ignored. A part that fails to parse
			' stays 0, and the Date constructor then throws for a zero month or day.
			If String.IsNullOrEmpty(expDate) = False AndAlso expDate.Length = 8 Then
				Dim year1, month1, day1 As Integer
				Integer.TryParse(expDate.Substring(0, 4), year1)
				Integer.TryParse(expDate.Substring(4, 2), month1)
				Integer.TryParse(expDate.Substring(6, 2), day1)
				_ExpirationDate = New Date(year1, month1, day1)
			End If
		End Sub
		''' <summary>
		''' Used by GetEncodeData, which fills the instance through the validating setters.
		''' </summary>
		Sub New()

		End Sub
		''' <summary>
		''' The first byte selects the format: '&lt;' means plain XML, while '&gt;' means the rest
		''' is hex text in the encoding ToString produces. Any other first byte leaves the instance
		''' empty and therefore expired.
		''' </summary>
		Sub New(ByVal data As Byte(), ByVal SystemCode As String)
			If data(0) = System.Text.Encoding.ASCII.GetBytes("<").First Then
				' klartext
				' Licence-Tag einlesen
				Dim text As String = System.Text.Encoding.ASCII.GetString(data, 0, data.Length)
				' Lizenz-Text lesen
				ReadNewLicenceFile(text, SystemCode)
			ElseIf data(0) = System.Text.Encoding.ASCII.GetBytes(">").First Then
				' binär
				Dim sLicAnfText As String = TripConLizenzanforderung.HexToReInvertedStr(System.Text.Encoding.ASCII.GetString(data, 1, data.Length - 1))

				' Licence-Tag einlesen
				' Lizenz-Text lesen
				ReadNewLicenceFile(sLicAnfText, SystemCode)
			End If

		End Sub
		''' <summary>
		''' Missing files yield an empty list. Below the root "tcl" element, element names are
		''' matched case-insensitively, and each Serialnumber keeps its "name" attribute as the
		''' element's name.
		''' </summary>
		Friend Shared Function ReadSerialnumbersFromXml(ByVal xmlFilename As String) As List(Of GD.TTclElement)
			Dim result As New List(Of GD.TTclElement)

			If System.IO.File.Exists(xmlFilename) Then
				Dim xmlReader As XmlReader = XmlReader.Create(New StreamReader(xmlFilename, System.Text.Encoding.UTF8))
				xmlReader.MoveToContent()
				xmlReader.ReadStartElement("tcl")

				While xmlReader.Read()
					Select Case LCase(xmlReader.Name)
						Case LCase("email")
							Dim email As String = xmlReader.ReadElementString
							result.Add(New GD.TTclElement(GD.eTclElementType.email, email, Nothing))
						Case LCase("Serialnumber")
							Dim Serialname As String = xmlReader.GetAttribute("name")
							Dim Serialnumber As String = xmlReader.ReadElementString
							result.Add(New GD.TTclElement(GD.eTclElementType.serialnumber, Serialnumber, Serialname))
					End Select
				End While
			End If

			Return result
		End Function
		''' <summary>
		''' The expiration date is preset to a past date, so a licence without an ExpirationDate
		''' element is already expired. Every element text is hex-encoded and is decoded with
		''' HexToReInvertedStr before use.
		''' </summary>
		Private Sub ReadNewLicenceFile(ByVal xml As String, ByVal SystemCode As String)
			Me.SetExpirationDate("19991231")

			Dim LicAnfMemStr As New MemoryStream(System.Text.Encoding.ASCII.GetBytes(xml))
			LicAnfMemStr.Flush()

			' create xml reader for licence file
			Dim xmlReader As XmlReader = XmlReader.Create(LicAnfMemStr)

			Dim decSysCode As String = String.Empty
			While xmlReader.Read()
				Select Case xmlReader.Name
					Case "Systemcode"
						' compare licence systemcode to system
						decSysCode = TripConLizenzanforderung.HexToReInvertedStr(xmlReader.ReadElementString)
						' Each insert shifts the later positions by one, so inserting at 5, 11, 17
						' and 23 splits a 25-character code into five dash-separated groups of
						' five.
						decSysCode = decSysCode.Insert(5, "-")
						decSysCode = decSysCode.Insert(11, "-")
						decSysCode = decSysCode.Insert(17, "-")
						decSysCode = decSysCode.Insert(23, "-")
						_SystemCode = decSysCode

					Case "Serialnumber"
						' The parsed result carries the canonical re-encoded serial, so the
						' dictionaries hold normalised text rather than the file's raw form.
						Dim DV_SerialNumber As DV_SerialNumber = Me.ParseSerialNumber(TripConLizenzanforderung.HexToReInvertedStr(xmlReader.ReadElementString))
						If DV_SerialNumber.SerialNumber <> String.Empty Then
							If DV_SerialNumber.Option = eOption.unknown Then
								' unbekannte Option gefunden
								Me.UnknownSerialNumbers.Add(DV_SerialNumber)
							Else
								' Duplicates of an already known option are skipped, so the first
								' serial in the file wins.
								If Not Me.SerialNumbers.ContainsKey(DV_SerialNumber.Option) Then
									' Lizenz eintragen
									Me.SerialNumbers.Add(DV_SerialNumber.Option, DV_SerialNumber.SerialNumber)
									Me.SerialNumbersToView.Add(DV_SerialNumber.Option, DV_SerialNumber.SerialNumber)
								End If
							End If
						End If
					Case "Email"
						' E-Mail Adresse
						Me._EMail = TripConLizenzanforderung.HexToReInvertedStr(xmlReader.ReadElementString)
					Case "Distributor"
						' Händlerkennung
						Dim sTheDistributor As String = TripConLizenzanforderung.HexToReInvertedStr(xmlReader.ReadElementString)
						If IsNumeric(sTheDistributor) Then
							' Goes through the setter, so a zero or negative distributor value
							' leaves the default in place.
							Me.Haendlerkennung = Integer.Parse(sTheDistributor)
						End If

					Case "ExpirationDate"
						' Ablaufdatum
						Dim sTheDate As String = TripConLizenzanforderung.HexToReInvertedStr(xmlReader.ReadElementString)
						Me.SetExpirationDate(sTheDate)

					Case "Language"

						Dim theLanguage As String = TripConLizenzanforderung.HexToReInvertedStr(xmlReader.ReadElementString)
						' Only "DE" and "EN" override the program language; any other value leaves
						' m_Tools.ForceLanguage untouched.
						If theLanguage = "DE" Then
							' immer Sprache nur von der lizenz übernehmen, wenn 
							m_Tools.ForceLanguage = eAKInstallerLanguage.AK_German
						ElseIf theLanguage = "EN" Then
							m_Tools.ForceLanguage = eAKInstallerLanguage.AK_English
						End If
				End Select
			End While
			' The whole grant depends on the system code: if it does not validate, every licence
			' and unknown serial read above is discarded.
			If Not m_Tools.IsValidSystemCode(Me._SystemCode) Then
				Me.SerialNumbers.Clear()
				Me.UnknownSerialNumbers.Clear()
			End If
		End Sub
		''' <summary>
		''' Expects a string of '0' and '1' characters whose length is a multiple of eight,
		''' otherwise it returns empty. Each 8-bit group becomes a byte, is passed through
		''' RotateLeft by 3 and XOR 255, and is appended as two uppercase hex digits, so the output
		''' has one hex pair per input byte.
		''' </summary>
		Private Function BinToInvertedStr(ByVal value As String) As String
			If value <> String.Empty AndAlso value.Length Mod 8 = 0 Then
				Dim pStr As String
				Dim sReturn As String = String.Empty
				While value <> String.Empty
					' jeweils 8 Bit in Byte umwandeln und invertieren
					pStr = Mid(value, 1, 8)
					value = value.Remove(0, 8)

					' invertiert in Hex und anfügen
					sReturn += (RotateLeft(Convert.ToByte(pStr, 2), 3) Xor 255).ToString("X2")
				End While
				Return sReturn
			Else
				Return String.Empty
			End If
		End Function
		''' <summary>
		''' Counterpart used when reading. Each pair of hex digits becomes a byte, goes through
		''' RotateRight by 3 and then XOR 255, and is appended as a character. Empty or odd-length
		''' input returns empty, and non-hex digits make Convert.ToByte throw.
		''' </summary>
		Private Shared Function HexToReInvertedStr(ByVal value As String) As String
			If value <> String.Empty AndAlso value.Length Mod 2 = 0 Then
				Dim pStr As String
				Dim sReturn As String = String.Empty
				While value <> String.Empty
					' jeweils 8 Bit abtrennen
					pStr = Mid(value, 1, 2)
					value = value.Remove(0, 2)

					' invertieren und anfügen
					sReturn += Chr(RotateRight(Convert.ToByte(pStr, 16), 3) Xor 255)
				End While
				Return sReturn
			Else
				Return String.Empty
			End If
		End Function
		''' <summary>
		''' Builds a Licence XML document whose values are each ASCII-encoded, turned into bits and
		''' encoded with BinToInvertedStr. The whole document is then encoded again the same way and
		''' prefixed with '&gt;', which is the marker the constructor's second branch expects.
		''' </summary>
		Overrides Function ToString() As String
			' Hex Daten Lizenzanforderung erzeugen
			Dim xmlSetttings As New XmlWriterSettings
			xmlSetttings.Indent = True
			Dim XMLMemStream As New MemoryStream
			Dim xmlWriter As XmlWriter = XmlWriter.Create(XMLMemStream, xmlSetttings)

			xmlWriter.WriteStartDocument()
			xmlWriter.WriteStartElement("Licence")

			' Systemcode eintragen
			' Where the system code can't be read (no WMI) the request goes without one.
			Dim sSysCode As String = If(Me.SystemCode(), String.Empty)
			sSysCode = sSysCode.Replace("-", "")
			sSysCode = Me.BinToInvertedStr(Me.ToBinary(System.Text.Encoding.ASCII.GetBytes(sSysCode), 8))
			' An empty code encodes to an empty string, and the element is then left out rather
			' than written empty.
			If sSysCode <> String.Empty Then xmlWriter.WriteElementString("Systemcode", sSysCode)

			' Seriennummern eintragen
			xmlWriter.WriteStartElement("Serialnumbers")
			For Each pkv As KeyValuePair(Of eOption, String) In Me.SerialNumbers
				Dim sSerialNum As String = pkv.Value
				If String.IsNullOrEmpty(sSerialNum) = False Then
					' Dashes are removed here; ParseSerialNumber puts them back at positions 5 and
					' 11 when it sees a 15-character serial.
					sSerialNum = sSerialNum.Replace("-", "")
					' code/Option/Version eincheuen
					sSerialNum = Me.BinToInvertedStr(Me.ToBinary(System.Text.Encoding.ASCII.GetBytes(sSerialNum), 8))
					xmlWriter.WriteElementString("Serialnumber", sSerialNum)
				End If
			Next
			xmlWriter.WriteEndElement()

			' e-Mail Adresse
			Dim sEMailAdr As String = Me.BinToInvertedStr(Me.ToBinary(System.Text.Encoding.ASCII.GetBytes(Me.EMail), 8))
			xmlWriter.WriteElementString("Email", sEMailAdr)

			' handelskennung
			Dim sHandelskennung As String = Me.BinToInvertedStr(Me.ToBinary(System.Text.Encoding.ASCII.GetBytes(Me.Haendlerkennung.ToString), 8))
			xmlWriter.WriteElementString("Distributor", sHandelskennung)

			' Gültig bis
			Dim sValidTo As String = Me.BinToInvertedStr(Me.ToBinary(System.Text.Encoding.ASCII.GetBytes(Me.GetExpirationDate), 8))
			xmlWriter.WriteElementString("ExpirationDate", sValidTo)

			xmlWriter.WriteEndElement()
			xmlWriter.WriteEndDocument()

			xmlWriter.Flush()
			' The writer left the position at the end of the stream, so it must be rewound before
			' the StreamReader can read the document back.
			XMLMemStream.Position = 0
			Dim reader As New IO.StreamReader(XMLMemStream)
			Dim sReturn As String = ">" & Me.BinToInvertedStr(Me.ToBinary(System.Text.Encoding.ASCII.GetBytes(reader.ReadToEnd), 8))

			DisposeObject(reader)
			reader = Nothing
			Return sReturn
		End Function
		''' <summary>
		''' Concatenates one 8-bit group per byte; for example, the bytes of "AB" (65, 66) give
		''' "0100000101000010".
		''' </summary>
		Private Function ToBinary(ByVal Value() As Byte, Optional ByVal MinLength As Integer = 8) As String
			Dim result As String = String.Empty
			For Each bytevalue As Byte In Value
				result &= ToBinary(bytevalue, 8)
			Next
			Return result
		End Function
		Private Function ToBinary(ByVal Value As Byte, Optional ByVal MinLength As Integer = 8) As String
			' Convert.ToString with base 2 drops leading zeros, so PadLeft restores them; for
			' example, 5 becomes "101" and then "00000101".
			Dim result As String = Convert.ToString(Value, 2).PadLeft(MinLength, "0")
			Return result
		End Function
		''' <summary>
		''' Ermittelt den Win8-Systemcode
		''' </summary>
		''' <returns> Codestring oder String.Empty </returns>
		Friend Shared Function GetSystemCode() As String
			' Where the system disk can't be read (no WMI, as under Mono) there is no code, and no
			' licence file is valid on this machine.
			Try
				Return New OBLEVIO.Systemcode().getWin8SystemCode()
			Catch ex As Exception
				Return String.Empty
			End Try
		End Function
		''' <summary>
		''' Returns an empty array when the file is missing or any read error occurs, because the
		''' exception is swallowed. The stream is released in Finally either way.
		''' </summary>
		Friend Shared Function GetLicAnfData(ByVal fn As String) As Byte()
			Dim data As Byte() = {} ' Mit Leerdaten initialisieren
			If System.IO.File.Exists(fn) Then
				Dim fstream As IO.FileStream = Nothing
				Try
					' alle Daten einlesen
					fstream = New IO.FileStream(fn, FileMode.Open, FileAccess.Read)
					' VB array bounds are upper indices, so Length - 1 gives exactly one slot per
					' byte of the file.
					Dim fInfoData(CInt(fstream.Length) - 1) As Byte
					fstream.Read(fInfoData, 0, fInfoData.Length)
					data = fInfoData
				Catch ex As Exception
				Finally
					DisposeObject(fstream)
					fstream = Nothing
				End Try
			End If

			Return data
		End Function
		''' <summary>
		''' Empty input returns a default DV_SerialNumber. A 15-character serial gets dashes at 5
		''' and 11, giving the 17-character form. Serials that pass IsValidNewSerialNumber are split
		''' into three parts for Decrypt2; all others go through the digit scheme of
		''' DecryptSerialNumber.
		''' </summary>
		Friend Shared Function ParseSerialNumber(ByVal SerialNumber As String) As DV_SerialNumber
			Dim result As New DV_SerialNumber
			Select Case SerialNumber
				Case String.Empty
				'do nothing
				Case Else
					If SerialNumber.Length = 15 Then
						SerialNumber = SerialNumber.Insert(5, "-")
						SerialNumber = SerialNumber.Insert(11, "-")
					End If
					Dim parts As String()
					Dim decSN_TS As String = String.Empty
					'Norm: #####-#####-##-###
					Dim HasRndVersion As Boolean = False
					If IsValidNewSerialNumber(SerialNumber) Then
						HasRndVersion = True
						parts = SerialNumber.Split("-")
						decSN_TS = Decrypt2(parts(0), parts(1), parts(2))
					Else
						decSN_TS = DecryptSerialNumber(SerialNumber)
					End If

					' In the decrypted 17-character text, positions 7 to 11 hold the option code,
					' 13 to 14 the version, and 15 to 17 the distributor. Fields that fail
					' TryParse stay 0.
					Dim sSysCode As String = Mid(decSN_TS, 1, 5)
					Dim sOption As String = Mid(decSN_TS, 7, 5)
					Dim sVers As String = Mid(decSN_TS, 13, 2)
					Integer.TryParse(Mid(decSN_TS, 15, 3), result.DistributorID)
					Dim OptionCode As Integer
					Integer.TryParse(sOption, OptionCode)
					Select Case OptionCode

						' Two different codes map to GPS. Codes without a case leave Option
						' unchanged and keep their text in UnknownOption.
						Case 56301
							result.Option = eOption.TCPRO
						Case 56401
							result.Option = eOption.TCCOMPLETE
						Case 56410
							result.Option = eOption.TCCompleteJahreslizenz
						Case 56404
							result.Option = eOption.TCCompleteMonatslizenz
						Case 55728
							result.Option = eOption.UpgradeComplete6x

						Case 56254
							'New 7.4 TripCon Basic
							result.Option = eOption.TCBasis
						Case 98020
							result.Option = eOption.GPS
						Case 10420
							result.Option = eOption.NMEA
						Case 22984
							'0x59C8
							result.Option = eOption.MM
						Case 6518
							' 0x1976
							result.Option = eOption.WE
						Case 37107
							' 0x90F3
							result.Option = eOption.LIV
						Case 71649
							' 0x117E1
							result.Option = eOption.OL
						Case 51747
							' 0xCA23
							result.Option = eOption.Upgrade2x
						Case 52707
							' 0xCDE3
							result.Option = eOption.Upgrade3x
						Case 53787
							' 0xD21B
							result.Option = eOption.Upgrade4x
						Case 54717
							' 0xD5BD
							result.Option = eOption.Upgrade5x
						Case 55727
							result.Option = eOption.UpgradePro6x
						Case 43576
							' 0xAA38
							result.Option = eOption.Enterprise12
						Case 63782
							result.Option = eOption.Enterprise24
						Case 63777
							result.Option = eOption.GPS
						Case 64778
							'FD0A: 
							result.Option = eOption.MFD
						Case 64779
							'FD0B
							result.Option = eOption.MFDC

						Case 55001
							'D6D9
							result.Option = eOption.US_Basic
						Case 55002
							'D6DA
							result.Option = eOption.US_Pro
						Case 55011
							'D6E3
							result.Option = eOption.US_Basic_MFD
						Case 55012
							'D6E4
							result.Option = eOption.US_Pro_MFD

						Case Else
							result.UnknownOption = sOption
					End Select

					Dim iVers As Integer
					Integer.TryParse(sVers, iVers)

					' VB's / operator is floating-point division, so version digits "25" give 2.5
					' and "07" give 0.7.
					result.Version = CDec(iVers / 10)
					' Re-encrypts the decrypted text with the matching scheme, so SerialNumber
					' always holds the canonical encoded form.
					If HasRndVersion = True Then
						parts = decSN_TS.Split("-")
						result.SerialNumber = Encrypt2(parts(0), parts(1), parts(2))
					Else
						result.SerialNumber = EncryptSerialNumber(decSN_TS)
					End If
			End Select

			Return result
		End Function
		''' <summary>
		''' Returns translated error text instead of a serial for empty or non-17-character input.
		''' Indexes 5 and 11 become dashes. Every other digit d at index i is replaced by
		''' _Ziffern((d + i) mod 10); for example, digit 8 at index 4 selects entry 2.
		''' </summary>
		Friend Shared Function EncryptSerialNumber(ByVal DecryptedSerialNumber As String) As String

			Select Case DecryptedSerialNumber
				Case String.Empty
					Return m_Translation.TT.GetText(eLabelID.Lizenzierung_FalscheSerienNr)
				Case Else
					If DecryptedSerialNumber.Length <> 17 Then
						Return m_Translation.TT.GetText(eLabelID.Lizenzierung_FalscheSerienNr)
					End If
					Dim result As String = String.Empty
					For i = 0 To 16
						Select Case i
							Case 5, 11 ' bindestriche
								result &= "-"
							Case Else
								Dim idx As Integer = CInt(Mid(DecryptedSerialNumber, i + 1, 1)) + i
								While idx > 9
									idx -= 10
								End While
								result &= _Ziffern(idx)
						End Select

					Next
					Return result
			End Select
		End Function
		''' <summary>
		''' Reverses EncryptSerialNumber: it finds the digit's index in _Ziffern, subtracts the
		''' position and wraps below zero by adding 10. Empty or wrong-length input returns
		''' translated error text.
		''' </summary>
		Private Shared Function DecryptSerialNumber(ByVal EncryptedSerialNumber As String) As String

			Select Case EncryptedSerialNumber
				Case String.Empty
					Return m_Translation.TT.GetText(eLabelID.Lizenzierung_FalscheSerienNr)
				Case Else
					If EncryptedSerialNumber.Length <> 17 Then
						Return m_Translation.TT.GetText(eLabelID.Lizenzierung_FalscheSerienNr)
					End If
					Dim result As String = String.Empty
					For i = 0 To 16
						Select Case i
							Case 5, 11 ' bindestriche
								result &= "-"
							Case Else
								Dim idx As Integer = Array.IndexOf(_Ziffern, CInt(Mid(EncryptedSerialNumber, i + 1, 1))) - i
								While idx < 0
									idx += 10
								End While
								result &= idx
						End Select

					Next
					Return result
			End Select
		End Function
		''' <summary>
		''' The index of each random-part character in this set fixes the rotation amount used by
		''' Encrypt2 and Decrypt2.
		''' </summary>
		Private Shared ValidCodeChars As String = "ABCDEFGHKLMNPQRSTUVWXYZ"
		Private Shared ValidSerialChars As String = "QAYXSW2E9DCV3FRT4G8BN5HZU6JM7KLP"
		''' <summary>
		''' For each of the five positions, the rotation value is that character's index plus
		''' &amp;H39. The table is rotated right by this value before each module character and
		''' again before each rest character, so rotations accumulate and must follow exactly the
		''' same sequence as Decrypt2. For example, a rotation of 57 with character '5' (code 53)
		''' selects table position 4.
		''' </summary>
		Private Shared Function Encrypt2(ByVal rnd As String, ByVal modul As String, ByVal right As String) As String
			Dim tblDecrypt As String = ValidSerialChars
			Dim strModul As String = String.Empty
			Dim strRight As String = String.Empty

			For i As Integer = 0 To 4
				Dim rotwert As Byte = ValidCodeChars.IndexOf(rnd(i)) + &H39
				Dim currchar As Char
				Dim charpos As Integer
				'========= Modul einlesen:
				currchar = modul(i)
				charpos = rotwert - Asc(currchar)
				tblDecrypt = StringRotateRight(tblDecrypt, rotwert)
				strModul &= tblDecrypt.Chars(charpos)

				'========= Rest einlesen:
				currchar = right(i)
				charpos = rotwert - Asc(currchar)
				tblDecrypt = StringRotateRight(tblDecrypt, rotwert)
				strRight &= tblDecrypt.Chars(charpos)
			Next

			Return rnd & "-" & strModul & "-" & strRight
		End Function
		''' <summary>
		''' Mirrors Encrypt2 step for step: after each identical rotation, the encoded character's
		''' table index is subtracted from the rotation value, and the difference is turned back
		''' into a character code.
		''' </summary>
		Private Shared Function Decrypt2(ByVal rnd As String, ByVal modul As String, ByVal right As String) As String
			Dim tblDecrypt As String = ValidSerialChars
			Dim strModul As String = String.Empty
			Dim strRight As String = String.Empty

			For i As Integer = 0 To 4
				Dim rotwert As Byte = ValidCodeChars.IndexOf(rnd(i)) + &H39
				Dim currchar As Char
				Dim charpos As Integer
				'========= Modul einlesen:
				currchar = modul(i)

				tblDecrypt = StringRotateRight(tblDecrypt, rotwert)
				charpos = rotwert - tblDecrypt.IndexOf(currchar)
				strModul &= Chr(charpos)

				'========= Rest einlesen:
				currchar = right(i)
				tblDecrypt = StringRotateRight(tblDecrypt, rotwert)
				charpos = rotwert - tblDecrypt.IndexOf(currchar)
				strRight &= Chr(charpos)
			Next

			Return rnd & "-" & strModul & "-" & strRight
		End Function
		''' <summary>
		''' A permutation of the ten digits, each appearing once, which lets DecryptSerialNumber
		''' undo the substitution through Array.IndexOf.
		''' </summary>
		Shared _Ziffern() As Integer = {4, 6, 3, 1, 0, 7, 5, 2, 9, 8}
		''' <summary>
		''' Builds a fresh instance through the validating setters, so an invalid system code or
		''' e-mail is silently dropped. The serial dictionary is stored by reference, and the result
		''' is the '&gt;'-prefixed text from ToString.
		''' </summary>
		Friend Shared Function GetEncodeData(ByVal SysCode As String, ByVal SerialNumbers As Dictionary(Of eOption, String), ByVal EMail As String) As String
			Dim lz As New TripConLizenzanforderung
			lz.SystemCode = SysCode
			lz.SerialNumbers = SerialNumbers
			lz.EMail = EMail
			lz.Haendlerkennung = m_Tools.GetHaendlerkennung

			Return lz.ToString
		End Function
		''' <summary>
		''' FileMode.Create overwrites any existing file. The bytes are written unchanged, with no
		''' length prefix.
		''' </summary>
		Friend Shared Sub SaveFile(ByVal Filename As String, ByVal EncodedLicData As Byte())
			Dim filestr As New System.IO.FileStream(Filename, IO.FileMode.Create)
			Dim binReader As New System.IO.BinaryWriter(filestr, System.Text.Encoding.ASCII)
			binReader.Write(EncodedLicData)

			DisposeObject(filestr)
			filestr = Nothing
		End Sub

	End Class
End Namespace
