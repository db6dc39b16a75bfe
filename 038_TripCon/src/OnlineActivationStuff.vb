' Builds the online-activation request and handles the server's answer. getJsonString puts the
' system code, e-mail, serial numbers, HK value, the running executable's file version and the
' installed language into an export object and returns its ToString text. postJsonString posts
' that text as the tca field. On state 1 it writes the returned licence data to a temp file and
' installs it; on state 0 it shows the returned HTML in a dialog. Other states just return the
' parsed answer, and an empty reply returns Nothing.
Imports System.Diagnostics.FileVersionInfo
Imports System.IO.File
Imports System.Windows.Forms.Application
Imports OBLEVIO.DBConnector.def
Imports TCOnlineActivation
Imports TripCon.Classes


Public Class OnlineActivationStuff

    Friend Shared Function getJsonString(ByVal SystemCode As String, ByVal email As String, ByVal SerialNumbers As List(Of String), ByVal HK As Integer) As String
        Dim JsonData As New TCJsonExportClass With {
        .Email = email,
        .SerialNumbers = SerialNumbers,
        .HK = HK,
        .SystemCode = SystemCode,
        .TCVersion = GetVersionInfo(ExecutablePath).FileVersion,
        .UserLanguage = GetInstalledLanguage()
        }

        Return JsonData.ToString()
    End Function

    Friend Shared Function postJsonString(ByVal json As String) As JsonAnswerClass
        Dim RV As JsonAnswerClass = Nothing
        If Not String.IsNullOrEmpty(json) Then

            ' The JSON is sent behind the prefix "tca=" as a single form value.
            Dim res As String = TCJsonExportClass.Post("tca=" + json)
            Console.WriteLine("POST --> " + "tca=" + json)
            Console.WriteLine(res)
            If Not String.IsNullOrEmpty(res) Then
                RV = New JsonAnswerClass(res)
                If RV.state = 1 Then
                    ' GetTempFileName creates an empty file, which FileMode.Create then
                    ' overwrites.
                    Dim TmpFilename As String = System.IO.Path.GetTempFileName()
                    Try
                        Using Filestream As New System.IO.FileStream(TmpFilename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                            Using writer As New System.IO.BinaryWriter(Filestream)
                                writer.Write(RV.tcr)
                                writer.Flush()
                            End Using
                        End Using
                        ' The temp file is written and closed by the Using blocks before the
                        ' licence file is copied.
                        TripConLizenzanforderung.CopyLicenseFile(TmpFilename)
                        MessageBox.Show(TT.GetText(eLabelID.DialogActivation_Success))
                    Catch ex As Exception

                        ' The temp path and the error text go on separate lines, and this message
                        ' is both shown and logged.
                        Dim msg As String = String.Format("postJsonString(): {0}{1}{0}{2}", vbCrLf, TmpFilename, ex.Message)

                        MessageBox.Show(msg)

                        LogInfo(msg, eLogInfoType.error, 0)
                    End Try

                ElseIf RV.state = 0 Then

                    Dim frm As New TorroTix.frm_AnnihilationDeclaration
                    frm.web.DocumentText = RV.htm
                    frm.ShowDialog()
                    DisposeObject(frm)

                End If
            End If
        Else
            ' Reached only when the json argument is empty. Nothing is sent and Nothing is
            ' returned.
            Console.WriteLine("Timeout")
        End If
        Return RV
    End Function

End Class
