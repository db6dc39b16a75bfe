' A read-only label style contract of colour and scale factor.
Namespace GoogleEarth
    Public Interface ILabelStyle
        ReadOnly Property Color As Color
        ReadOnly Property Scale As Double
    End Interface
End Namespace
