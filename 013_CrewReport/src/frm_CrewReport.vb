' Builds the crew list report as a PDF while the form loads and then closes the form. Form1_Load
' reads command-line switches, opens the database connector, and loads the translations and ship
' data into fields. It fills a dataset from the crew records and loads an RDLC definition that
' GetCustomizedReportDefinition has patched with labels, ship details and pictures. The report is
' rendered to PDF and written to the temp folder or a configured folder. Finally the calling
' window is notified, and the fields must be set before the definition is built.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports OBLEVIO.DBConnector.def
Imports OBLEVIO.DBConnector

Public Class frm_CrewReport

  ''' <summary>
  ''' True writes the PDF to the temp folder and opens it. False writes it to the configured folder
  ''' and does not open it.
  ''' </summary>
  Private _OpenPDF As Boolean = True
  Private Const WM_CLOSE As Integer = &H10

  ''' <summary>
  ''' PostMessage only queues the message for the target window and returns at once, without waiting
  ''' for it to be handled.
  ''' </summary>
  <System.Runtime.InteropServices.DllImport("user32", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
  Private Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
  End Function
  ''' <summary>
  ''' Window handle passed with -Sender; zero means no window is sent WM_CLOSE after rendering.
  ''' </summary>
  Private HWND_Sender As IntPtr = IntPtr.Zero
  ''' <summary>
  ''' Set by -Enterprise; it turns on external images and the custom cover picture in
  ''' SetExternalPicture.
  ''' </summary>
  Private _Enterprise As Boolean = False

  Private DeviceInfo As String = "<DeviceInfo><StartPage >0</StartPage ></DeviceInfo>"
  Private db As DatabaseConnectorBase
  ''' <summary>
  ''' Filled in Form1_Load before GetCustomizedReportDefinition reads them.
  ''' </summary>
  Private MainTranslation As List(Of DV_Translation)
  Private SubTranslation As List(Of DV_Translation)
  Private ShipInfo As DV_CrewReportShipInfo


#Region "Private Function AppPath() As String"
  Private Function AppPath() As String
    Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName)
  End Function
#End Region

  ''' <summary>
  ''' Adds one row to table 0 for each DV_CrewInfo, in the order the connector returns them. The
  ''' column names must match those the report binds to.
  ''' </summary>
  Private Function getDatasetCrewInfo() As ds_CrewInfo
    Dim ds As New ds_CrewInfo()
    Dim lstCrewInfo As List(Of DV_CrewInfo) = db.ReportCrewReport.getCrewReportCrewInfo()
    Dim dt As DataTable = ds.Tables(0)
    For Each crewinfo As DV_CrewInfo In lstCrewInfo
      Dim row As DataRow = dt.NewRow
      row.Item("Name") = getPersonName(crewinfo.Lastname, crewinfo.Firstname) 'String
      row.Item("Job") = crewinfo.Job
      row.Item("Birthday") = converter.convertDateTime(crewinfo.Birthday)
      row.Item("PlaceOfBirth") = crewinfo.PlaceOfBirth
      row.Item("Nationality") = crewinfo.Nationality
      row.Item("PassportNr") = crewinfo.PassportNr
      row.Item("Jobsort") = crewinfo.Jobsort
      dt.Rows.Add(row)
    Next
    Return ds
  End Function

  ''' <summary>
  ''' Lastname "X" and Firstname "Y" give "X, Y"; "" and "Y" give "Y"; "" and "" give "---". In VB,
  ''' Nothing compares equal to "", so a missing name counts as empty.
  ''' </summary>
  Private Function getPersonName(ByVal Lastname As String,
                                 ByVal Firstname As String) As String

    Dim Result As String = Lastname

    If Firstname <> "" Then
      If Result <> "" Then
        Result &= ", " & Firstname
      Else
        Result = Firstname
      End If
    End If

    If Result = "" Then
      Result = "---"
    End If

    Return Result

  End Function
  Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    Dim config As New Settings(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), Application.CompanyName, Application.ProductName, "Settings.xml"))
    Dim args() As String
    Dim arg As String
    Dim dbServer As String = String.Empty

    args = Environment.GetCommandLineArgs()
    If Not IsNothing(args) AndAlso args.Length > 1 Then
      ' Switches come in name/value pairs starting after the program path at index 0. For example
      ' "-sender 1234 -openpdf 0" sets HWND_Sender to 1234 and _OpenPDF to False. Both sides are
      ' lowercased, so names match regardless of case.
      For i As Integer = 1 To args.Length - 1 Step 2
        arg = args(i).ToLower
        Select Case arg
          Case "-Sender".ToLower
            HWND_Sender = New IntPtr(CInt(args(i + 1)))
          Case "-OpenPDF".ToLower
            ' Only the value 1 gives True; any other number gives False.
            _OpenPDF = CInt(args(i + 1)) = 1
          Case "-Enterprise".ToLower
            _Enterprise = CInt(args(i + 1)) = 1
          Case "-db".ToLower
            dbServer = args(i + 1)
          Case Else
            ' An unknown switch is shown in the caption, and Step 2 still skips over its value.
            Me.Text = String.Format("unbekannter Parameter '{0}'", arg)
        End Select
      Next
    End If

    ' dbServer stays empty when no -db switch was given.
    db = New DatabaseConnectorBase(dbServer)
    db.InitTranslations()
    MainTranslation = db.ReportCrewReport.getReportMainTranslation()
    SubTranslation = db.ReportCrewReport.getReportSubTranslation()
    ShipInfo = db.ReportCrewReport.getCrewReportShipInfo()

    ' Datenquelle hinzufügen
    Dim rds As New Microsoft.Reporting.WinForms.ReportDataSource With {
      .Name = "CrewInfo",
      .Value = getDatasetCrewInfo.Tables(0)
    }
    ReportViewer1.LocalReport.EnableExternalImages = _Enterprise
    ReportViewer1.LocalReport.DataSources.Add(rds)
    ' The data source is added first. The definition comes from the embedded resource after
    ' translations and ship data have been merged into it.
    ReportViewer1.LocalReport.LoadReportDefinition(GetCustomizedReportDefinition("CrewReport.CrewReport.rdlc"))
    ReportViewer1.LocalReport.DisplayName = "CrewReport"

    ' ReportViewerObjekt aktualisieren und berechnete Werte erzeugen    
    Dim mimeType As String = String.Empty
    Dim encoding As String = String.Empty
    Dim extension As String = String.Empty
    Dim streamids() As String = Nothing
    Dim Warnings() As Microsoft.Reporting.WinForms.Warning = Nothing

    Dim bytes() As Byte
    ' Render returns the file extension through its ByRef argument, and that extension names the
    ' output file.
    bytes = ReportViewer1.LocalReport.Render("PDF", DeviceInfo, mimeType, encoding, extension, streamids, Warnings)
    If bytes IsNot Nothing AndAlso bytes.Length > 0 Then

      Dim pdfFile As String
      Dim exportPath As String = String.Empty
      If _OpenPDF Then
        exportPath = Path.GetTempPath()
      Else
        ' Reads the DirDiashow entry of the Pathnames section into exportPath by reference.
        config.GetConfig(eSettingsSections.Pathnames, eSettingsParameter.DirDiashow, exportPath)
      End If

      ' The name carries a timestamp to the second. FileInfo.Create below overwrites any existing
      ' file with the same name.
      pdfFile = String.Format("CrewReport_{0:yyyyMMdd_HHmmss}.{1}", Now, extension)
      pdfFile = Path.Combine(exportPath, pdfFile)
      Dim fi As New System.IO.FileInfo(pdfFile)
      Dim fs As System.IO.FileStream = fi.Create

      fs.Write(bytes, 0, bytes.Length)
      fs.Close()
      fs.Dispose()
      ' Process.Start on a file path opens it with the application associated with that file type.
      If _OpenPDF Then System.Diagnostics.Process.Start(pdfFile)
    End If

    ' The sender is notified whether or not a PDF was produced.
    If HWND_Sender <> IntPtr.Zero Then
      PostMessage(HWND_Sender, WM_CLOSE, 0, 0)
    End If
    Me.Dispose()

  End Sub
  ''' <summary>
  ''' Loads the embedded RDLC by its manifest resource name, edits it in memory, and returns it as a
  ''' TextReader. It relies on MainTranslation, SubTranslation, ShipInfo and _Enterprise already
  ''' being set.
  ''' </summary>
  Private Function GetCustomizedReportDefinition(ByVal rdlc As String) As TextReader

    Dim xmlDoc As New Xml.XmlDocument
    Dim xmlStream As Stream = GetType(frm_CrewReport).Assembly.GetManifestResourceStream(rdlc)
    xmlDoc.Load(xmlStream)

    Dim xmlNode As Xml.XmlNode
    Dim nsmgr As New Xml.XmlNamespaceManager(xmlDoc.NameTable)
    ' RDL elements sit in a default namespace. XPath matches them only through a bound prefix, so
    ' every query below uses dns:.
    nsmgr.AddNamespace("dns", "http://schemas.microsoft.com/sqlserver/reporting/2008/01/reportdefinition")

    SetExternalPicture(xmlDoc, nsmgr)

    'MainTranslation ersetzen
    For Each row As DV_Translation In MainTranslation
      ' Text boxes named edt_ML_<LabelID> take the label. Labels with no matching box are ignored.
      xmlNode = xmlDoc.SelectSingleNode(String.Format("//dns:Textbox[@Name='edt_ML_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", row.LabelID), nsmgr)
      If Not xmlNode Is Nothing Then
        xmlNode.InnerText = row.Label
      End If
    Next

    'SubTranslation "löschen"
    For LabelID As Integer = 48000 To 48014
      ' First blanks every edt_SL_ box from 48000 to 48014, so boxes with no delivered sub-label
      ' show empty text instead of their design text.
      xmlNode = xmlDoc.SelectSingleNode(String.Format("//dns:Textbox[@Name='edt_SL_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", LabelID), nsmgr)
      If Not xmlNode Is Nothing Then
        xmlNode.InnerText = String.Empty
      End If
    Next

    'SubTranslation ersetzen
    For Each row As DV_Translation In SubTranslation
      ' Then fills the sub-labels that were delivered, overwriting the blanks.
      xmlNode = xmlDoc.SelectSingleNode(String.Format("//dns:Textbox[@Name='edt_SL_{0}']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", row.LabelID), nsmgr)
      If Not xmlNode Is Nothing Then
        xmlNode.InnerText = row.Label
      End If
    Next

    'ShipInfo: Shipname,FlagOf,PortOfRegistry
    xmlNode = xmlDoc.SelectSingleNode("//dns:Body//dns:Textbox[@Name='edt_Shipname']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
    If Not xmlNode Is Nothing Then
      xmlNode.InnerText = ShipInfo.Shipname
    End If
    ' Flag and port follow the same pattern as the ship name. Only text boxes inside the Body
    ' element are matched.
    xmlNode = xmlDoc.SelectSingleNode("//dns:Body//dns:Textbox[@Name='edt_FlagOf']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
    If Not xmlNode Is Nothing Then
      xmlNode.InnerText = ShipInfo.FlagOf
    End If
    xmlNode = xmlDoc.SelectSingleNode("//dns:Body//dns:Textbox[@Name='edt_PortOfRegistry']/dns:Paragraphs/dns:Paragraph/dns:TextRuns/dns:TextRun/dns:Value", nsmgr)
    If Not xmlNode Is Nothing Then
      xmlNode.InnerText = ShipInfo.PortOfRegistry
    End If

    'ShipInfo: Picture
    If Not ShipInfo.Picture Is Nothing AndAlso ShipInfo.Picture.Length > 0 Then
      ' An EmbeddedImage stores its data as Base64 text, so the bytes are encoded before replacing
      ' the shippicture image. With no picture, the design's image remains.
      Dim sBase64 As String = Convert.ToBase64String(ShipInfo.Picture)
      xmlNode = xmlDoc.SelectSingleNode("//dns:EmbeddedImage[@Name='shippicture']/dns:ImageData", nsmgr)
      If Not xmlNode Is Nothing Then
        xmlNode.InnerText = sBase64
      End If

    End If

    ' The reader wraps the edited XML that LoadReportDefinition consumes.
    Return New StringReader(xmlDoc.OuterXml)

  End Function
#Region "Private Sub SetNodeValue(ByRef node As Xml.XmlNode, ByVal Value As String)"
  ''' <summary>
  ''' Does nothing when node is Nothing, so a report item missing from the definition is skipped
  ''' silently.
  ''' </summary>
  Private Sub SetNodeValue(ByRef node As Xml.XmlNode,
                           ByVal Value As String)

    If Not node Is Nothing Then
      node.InnerText = Value
    End If

  End Sub
#End Region

#Region "Private Sub SetExternalPicture(ByRef doc As Xml.XmlDocument, nsmgr As Xml.XmlNamespaceManager)"
  ''' <summary>
  ''' Only when _Enterprise is set and Custom\Deckblatt.png exists under the startup path,
  ''' img_Deckblatt is switched to an External source that points at that file.
  ''' </summary>
  Private Sub SetExternalPicture(ByRef doc As Xml.XmlDocument,
                                 nsmgr As Xml.XmlNamespaceManager)

    Dim xmlnode As Xml.XmlNode
    Dim PictureName As String

    If Not doc Is Nothing And _Enterprise Then

      'Deckblatt
      PictureName = Path.Combine(Application.StartupPath, "Custom\Deckblatt.png")
      If File.Exists(PictureName) Then
        PictureName = "file://" & PictureName
        xmlnode = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Source", nsmgr)
        SetNodeValue(xmlnode, "External")
        xmlnode = doc.SelectSingleNode("//dns:Body//dns:ReportItems//dns:Image[@Name='img_Deckblatt']/dns:Value", nsmgr)
        SetNodeValue(xmlnode, PictureName)
      End If

    End If

  End Sub
#End Region

End Class
