' Turns text with underscore markers into a LinkLabel's text and link area; GetLinkInfo strips the
' markers and measures the link, and SetLinkLabel applies the result.
Imports System.Windows.Forms.LinkLabel
Imports TripCon.m_Tools

Public Class tsStrings

    Friend Shared Sub SetLinkLabel(Linklabel As LinkLabel, Text As String)
        Dim linkinfo As TLinkInfo
        If Linklabel IsNot Nothing Then
            linkinfo = GetLinkInfo(Text)
            Linklabel.Text = linkinfo.Text
            Linklabel.LinkArea = linkinfo.linkArea
        End If
    End Sub


    Friend Structure TLinkInfo
        Friend Text As String
        Friend linkArea As LinkArea
    End Structure
    ''' <summary>
    ''' The first pair of single underscores encloses the link and a double underscore stands for a
    ''' literal one; "Click _here_ now" gives "Click here now" with start 6 and length 4.
    ''' </summary>
    Friend Shared Function GetLinkInfo(Text As String) As TLinkInfo
        Dim ret As New TLinkInfo
        If Not String.IsNullOrEmpty(Text) Then
            Dim i As Integer
            Dim len As Integer
            Text = Text.Replace("__", vbNullChar)
            i = Text.IndexOf("_")
            len = Text.IndexOf("_", i + 1) - i - 1
            ret.linkArea.Start = IIf(i < 0, 0, i)
            ret.linkArea.Length = IIf(len < 0, 0, len)
            Text = Text.Replace("_", "")
            Text = Text.Replace(vbNullChar, "_")
            ret.Text = Text
        End If
        Return ret
    End Function
End Class
