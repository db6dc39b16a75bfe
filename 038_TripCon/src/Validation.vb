Imports System.Text.RegularExpressions

Friend Class Validation

    ''' <summary>
    ''' A serial port name such as "COM3": COM and a port number.
    ''' </summary>
    Friend Shared Function IsValidComportName(ByVal Name As String) As Boolean
        If String.IsNullOrEmpty(Name) Then Return False
        Return Regex.IsMatch(Name, "^COM[1-9][0-9]*$", RegexOptions.IgnoreCase)
    End Function

End Class
