' Reads a small XML document into a TXMLEntry holding a log event, a comment and an image file
' path. ParseXMLFromFile reads a file's text and hands it to ParseXML; it returns Nothing if the
' file is missing. ParseXML walks the elements by name. It resolves an imagefile name against
' DirImportRemoteFoto and keeps it only when IsInsideFolder confirms the result stays under that
' folder and the file exists.
Imports System
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml

Public Class TXMLEntry
    Public Logevent As String
    Public Comment As String
    Public ImageFile As String
End Class

Public Class XMLImporter
    Shared Function ParseXMLFromFile(Filename As String) As TXMLEntry
        Dim rec As TXMLEntry = Nothing
        If File.Exists(Filename) Then
            Dim f As New FileInfo(Filename)
            Using sr As StreamReader = f.OpenText()
                rec = ParseXML(sr.ReadToEnd)
            End Using

        End If
        Return rec
    End Function

    Shared Function ParseXML(xml As String) As TXMLEntry
        ' Read XML String
        Dim xml1 As Stream = New MemoryStream(System.Text.Encoding.UTF8.GetBytes(xml))
        xml1.Flush()

        ' Create an XmlReader with default settings
        Dim reader As XmlReader = XmlReader.Create(xml1)
        Dim sCurrentTag As String = String.Empty
        ' ReadElementString already moves the reader to the next node. Without this flag, Read
        ' would skip that node, so a comment directly after a logevent would be lost.
        Dim advanced As Boolean = False

        Dim rec = New TXMLEntry
        While advanced OrElse reader.Read()
            advanced = False
            If reader.NodeType = XmlNodeType.Element Then
                ' Names are matched case-sensitively and unknown elements are ignored. If an
                ' element repeats, the last value wins.
                If reader.Name = "logevent" Then
                    rec.Logevent = reader.ReadElementString
                    advanced = True
                ElseIf reader.Name = "comment" Then
                    rec.Comment = reader.ReadElementString
                    advanced = True
                ElseIf reader.Name = "imagefile" Then
                    Dim filename = reader.ReadElementString
                    advanced = True
                    If Not String.IsNullOrEmpty(filename) Then
                        ' Path.Combine returns a rooted filename unchanged, so absolute paths
                        ' still go through the folder check.
                        Dim fullname As String = IO.Path.Combine(DirImportRemoteFoto, filename)
                        If IsInsideFolder(DirImportRemoteFoto, fullname) AndAlso File.Exists(fullname) Then
                            rec.ImageFile = fullname
                        End If

                    End If
                End If

            End If
        End While
        ' Fields whose element was absent stay Nothing.
        Return rec
    End Function

    Private Shared Function IsInsideFolder(baseFolder As String, fullname As String) As Boolean
        Try
            ' An empty base folder falls back to the current directory.
            Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder))
            ' The trailing separator keeps "C:\Foto" from matching "C:\Fotos\a.jpg".
            If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                root &= Path.DirectorySeparatorChar
            End If
            Dim target As String = Path.GetFullPath(fullname)
            ' GetFullPath resolves "..", so "..\a.jpg" ends up outside the root and fails this
            ' test.
            Return target.StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Paths that GetFullPath cannot parse count as outside the folder.
            Return False
        End Try
    End Function

End Class
