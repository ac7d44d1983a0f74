' Stands in for Visual WebGUI: the enums its Forms API names. Each member keeps the numeric value of the
' Windows Forms enum of the same name, because the project (Option Strict Off) assigns them to Windows
' Forms properties and VB converts enum to enum by value. BorderStyle adds the web-only Solid and Dashed,
' which only the border properties of this library accept.
Namespace Gizmox.WebGUI.Forms

    Public Enum DockStyle
        Top = 1
        Bottom = 2
        Left = 3
        Right = 4
        Fill = 5
    End Enum

    <Flags>
    Public Enum AnchorStyles
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    Public Enum ImageLayout
        Center = 2
        Stretch = 3
        Zoom = 4
    End Enum

    Public Enum SizeType
        Absolute = 1
        Percent = 2
    End Enum

    Public Enum BorderStyle
        None = 0
        FixedSingle = 1
        Fixed3D = 2
        Solid = 3
        Dashed = 4
    End Enum

    Public Enum AutoValidate
        EnablePreventFocusChange = 1
    End Enum

    Public Enum FormBorderStyle
        None = 0
    End Enum

    Public Enum FlowDirection
        RightToLeft = 2
    End Enum

    Public Enum FlatStyle
        Flat = 0
    End Enum

    Public Enum TableLayoutPanelCellBorderStyle
        [Single] = 1
    End Enum

    Public Enum ComboBoxStyle
        DropDownList = 2
    End Enum

End Namespace
