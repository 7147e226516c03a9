' Ribbon button styles and the four directions a ribbon arrow can point.
Imports MidaDex
Namespace Global.System.Windows.Forms
    Public Enum RibbonButtonStyle
        Normal
        DropDown
        SplitDropDown
        DropDownListItem
    End Enum

    Public Enum RibbonArrowDirection
        Up
        Down
        Right
        Left
    End Enum

End Namespace
