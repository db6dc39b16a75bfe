Imports System.ComponentModel
Imports System.IO
Imports TripConDataImport

''' <summary>
''' Import of a TripCon data export (a folder with TripConData.xml.gz, its BLOB side files and the
''' licence file TripCon.tcr) through 040's Importer, which builds a database from it. The import
''' runs in the background; btn_DBImport waits for getBgwResult and restores the built database.
''' </summary>
Friend Class DBImportFromXML

    Private Shared _ImportFolder As String = String.Empty
    Private Shared _Importer As Importer
    Private Shared _BgwResult As Nullable(Of Boolean)

    ''' <summary>
    ''' Asks for the export folder. True when a folder with an export was chosen.
    ''' </summary>
    Friend Shared Function initImportFolder() As Boolean
        Using fbd As New FolderBrowserDialog
            If fbd.ShowDialog(m_Tools.MainForm) <> DialogResult.OK Then Return False
            If Not File.Exists(Path.Combine(fbd.SelectedPath, "TripConData.xml.gz")) Then
                MessageBox.Show(String.Format(TT.GetText(eLabelID.Error_FileNotFound), vbCrLf, Path.Combine(fbd.SelectedPath, "TripConData.xml.gz")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            _ImportFolder = fbd.SelectedPath
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Starts the import of the chosen folder; getBgwResult is Nothing until it has ended.
    ''' </summary>
    Friend Shared Sub importDataAsync()
        _BgwResult = Nothing
        _Importer = New Importer
        Dim bgw As New BackgroundWorker
        AddHandler bgw.DoWork, Sub(sender As Object, e As DoWorkEventArgs) e.Result = _Importer.import(_ImportFolder)
        AddHandler bgw.RunWorkerCompleted, Sub(sender As Object, e As RunWorkerCompletedEventArgs)
                                               If e.Error IsNot Nothing Then m_Tools.LogInfo(e.Error.Message, m_Tools.eLogInfoType.[error], 0)
                                               _BgwResult = (e.Error Is Nothing AndAlso CBool(e.Result))
                                               bgw.Dispose()
                                           End Sub
        bgw.RunWorkerAsync()
    End Sub

    Friend Shared ReadOnly Property getBgwResult As Nullable(Of Boolean)
        Get
            Return _BgwResult
        End Get
    End Property

    ''' <summary>
    ''' The database the import built, empty when it built none.
    ''' </summary>
    Friend Shared ReadOnly Property getDatabaseFilename As String
        Get
            If _Importer Is Nothing OrElse _BgwResult <> True Then Return String.Empty
            Return _Importer.getDatabaseFilename()
        End Get
    End Property

    ''' <summary>
    ''' Takes over the licence file of the export, if it holds one.
    ''' </summary>
    Friend Shared Sub CopyTcr()
        TripCon.Classes.TripConLizenzanforderung.CopyLicenseFile(Path.Combine(_ImportFolder, "TripCon.tcr"))
    End Sub

    ''' <summary>
    ''' The e-mail address and serial numbers of the export's licence information.
    ''' </summary>
    Friend Shared Function GetLicinf() As List(Of GD.TTclElement)
        Dim result As New List(Of GD.TTclElement)
        If _Importer Is Nothing OrElse _Importer.ImportedLicInf Is Nothing Then Return result
        With _Importer.ImportedLicInf
            If Not String.IsNullOrEmpty(.Email) Then result.Add(New GD.TTclElement(GD.eTclElementType.email, .Email, String.Empty))
            If .SerialNumbers IsNot Nothing Then
                For Each sn As String In .SerialNumbers
                    If Not String.IsNullOrEmpty(sn) Then result.Add(New GD.TTclElement(GD.eTclElementType.serialnumber, sn, String.Empty))
                Next
            End If
        End With
        Return result
    End Function

End Class
