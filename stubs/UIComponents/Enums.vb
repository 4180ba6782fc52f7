' Stands in for the UIComponents XP panel library: the enums its designer code sets.
Namespace UIComponents

    ''' <summary>How an XPPanel draws its caption: XP with a chevron button, Vista with a plain arrow.</summary>
    Public Enum XPPanelStyle
        WindowsXP = 0
        Vista = 1
    End Enum

    ''' <summary>Which top corners of a caption are rounded.</summary>
    Public Enum CornerType
        TopRightCurved = 2
        TopCurved = 3
    End Enum

    ''' <summary>How an ItemLayoutPanel fills its background.</summary>
    Public Enum BackgroundStyle
        Normal = 0
        Gradient = 1
    End Enum

End Namespace
