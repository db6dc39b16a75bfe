' A read-only icon style contract exposing only a file name.
Namespace GoogleEarth
    Public Interface IIconStyle
        ReadOnly Property Filename As String
    End Interface
End Namespace
