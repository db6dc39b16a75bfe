' A read-only balloon style contract exposing display text and colour.
Namespace GoogleEarth
    Public Interface IBalloonStyle
        ReadOnly Property Text As String
        ReadOnly Property Color As System.Drawing.Color
    End Interface
End Namespace
