' A line style contract whose colour and width are both settable.
Namespace GoogleEarth
    Public Interface ILineStyle
        Property Color As Color
        Property Width As Integer
    End Interface
End Namespace
