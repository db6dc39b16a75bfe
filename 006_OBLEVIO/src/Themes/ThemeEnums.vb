Namespace Themes
    ''' <summary>
    ''' Part ids of the theme class BUTTON, as DrawThemeBackground takes them.
    ''' </summary>
    Public Enum eParts
        BP_PUSHBUTTON = 1
        BP_RADIOBUTTON = 2
        BP_CHECKBOX = 3
        BP_GROUPBOX = 4
    End Enum
    ''' <summary>
    ''' State ids of the part BP_CHECKBOX.
    ''' </summary>
    Public Enum eStates
        CBS_UNCHECKEDNORMAL = 1
        CBS_UNCHECKEDHOT = 2
        CBS_UNCHECKEDPRESSED = 3
        CBS_UNCHECKEDDISABLED = 4
        CBS_CHECKEDNORMAL = 5
        CBS_CHECKEDHOT = 6
        CBS_CHECKEDPRESSED = 7
        CBS_CHECKEDDISABLED = 8
    End Enum
    ''' <summary>
    ''' Color property ids that GetThemeColor reads.
    ''' </summary>
    Public Enum eThemeColors
        TMT_BORDERCOLOR = 3801
        TMT_FILLCOLOR = 3802
        TMT_TEXTCOLOR = 3803
    End Enum
    ''' <summary>
    ''' Text format flags of DrawThemeText (the DT_ flags of DrawText).
    ''' </summary>
    <Flags>
    Public Enum eTextFlags
        DT_LEFT = &H0
        DT_CENTER = &H1
        DT_RIGHT = &H2
        DT_VCENTER = &H4
        DT_SINGLELINE = &H20
    End Enum
End Namespace
