' Stands in for Visual WebGUI: the control classes of its Forms API. Each derives from the Windows Forms
' class of the same name and adds only the web-only members the project uses: the drawn border
' (BorderStyle with Solid/Dashed, BorderColor, BorderWidth), CustomTemplate, CustomStyle, AllowDrag and an
' ImageLayout of this library's own. Windows Forms does the drawing, layout, timers, dialogs and events.
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    ''' <summary>A form with a drawn border; ShowDialog, Show and Close are those of Windows Forms.</summary>
    Public Class Form
        Inherits SWF.Form

        ' Border: kept by a Border object made on first use, drawn over the edge in OnPaint.
        Private _border As Border

        Private ReadOnly Property Frame As Border
            Get
                If _border Is Nothing Then _border = New Border(Me)
                Return _border
            End Get
        End Property

        Public Property BorderStyle As BorderStyle
            Get
                Return Frame.Style
            End Get
            Set(value As BorderStyle)
                Frame.Style = value
            End Set
        End Property

        Public Property BorderColor As BorderColor
            Get
                Return Frame.Color
            End Get
            Set(value As BorderColor)
                Frame.Color = value
            End Set
        End Property

        Public Property BorderWidth As BorderWidth
            Get
                Return Frame.Width
            End Get
            Set(value As BorderWidth)
                Frame.Width = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As SWF.PaintEventArgs)
            MyBase.OnPaint(e)
            If _border IsNot Nothing Then _border.Paint(e.Graphics)
        End Sub

        ' Docked and anchored children are laid out inside the border.
        Public Overrides ReadOnly Property DisplayRectangle As System.Drawing.Rectangle
            Get
                If _border Is Nothing Then Return MyBase.DisplayRectangle
                Return _border.Inside(MyBase.DisplayRectangle)
            End Get
        End Property
    End Class

    ''' <summary>A user control with a drawn border.</summary>
    Public Class UserControl
        Inherits SWF.UserControl

        ' Border: kept by a Border object made on first use, drawn over the edge in OnPaint.
        Private _border As Border

        Private ReadOnly Property Frame As Border
            Get
                If _border Is Nothing Then _border = New Border(Me)
                Return _border
            End Get
        End Property

        Public Shadows Property BorderStyle As BorderStyle
            Get
                Return Frame.Style
            End Get
            Set(value As BorderStyle)
                Frame.Style = value
            End Set
        End Property

        Public Property BorderColor As BorderColor
            Get
                Return Frame.Color
            End Get
            Set(value As BorderColor)
                Frame.Color = value
            End Set
        End Property

        Public Property BorderWidth As BorderWidth
            Get
                Return Frame.Width
            End Get
            Set(value As BorderWidth)
                Frame.Width = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As SWF.PaintEventArgs)
            MyBase.OnPaint(e)
            If _border IsNot Nothing Then _border.Paint(e.Graphics)
        End Sub

        ' Docked and anchored children are laid out inside the border.
        Public Overrides ReadOnly Property DisplayRectangle As System.Drawing.Rectangle
            Get
                If _border Is Nothing Then Return MyBase.DisplayRectangle
                Return _border.Inside(MyBase.DisplayRectangle)
            End Get
        End Property
    End Class

    ''' <summary>A panel with a drawn border and this library's ImageLayout for its background image.</summary>
    Public Class Panel
        Inherits SWF.Panel

        ' Border: kept by a Border object made on first use, drawn over the edge in OnPaint.
        Private _border As Border

        Private ReadOnly Property Frame As Border
            Get
                If _border Is Nothing Then _border = New Border(Me)
                Return _border
            End Get
        End Property

        Public Shadows Property BorderStyle As BorderStyle
            Get
                Return Frame.Style
            End Get
            Set(value As BorderStyle)
                Frame.Style = value
            End Set
        End Property

        Public Property BorderColor As BorderColor
            Get
                Return Frame.Color
            End Get
            Set(value As BorderColor)
                Frame.Color = value
            End Set
        End Property

        Public Property BorderWidth As BorderWidth
            Get
                Return Frame.Width
            End Get
            Set(value As BorderWidth)
                Frame.Width = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As SWF.PaintEventArgs)
            MyBase.OnPaint(e)
            If _border IsNot Nothing Then _border.Paint(e.Graphics)
        End Sub

        ' Docked and anchored children are laid out inside the border.
        Public Overrides ReadOnly Property DisplayRectangle As System.Drawing.Rectangle
            Get
                If _border Is Nothing Then Return MyBase.DisplayRectangle
                Return _border.Inside(MyBase.DisplayRectangle)
            End Get
        End Property

        Public Shadows Property BackgroundImageLayout As ImageLayout
            Get
                Return CType(MyBase.BackgroundImageLayout, ImageLayout)
            End Get
            Set(value As ImageLayout)
                MyBase.BackgroundImageLayout = CType(value, SWF.ImageLayout)
            End Set
        End Property
    End Class

    ''' <summary>A label with a drawn border and a client template name (kept, not used).</summary>
    Public Class Label
        Inherits SWF.Label

        ' Border: kept by a Border object made on first use, drawn over the edge in OnPaint.
        Private _border As Border

        Private ReadOnly Property Frame As Border
            Get
                If _border Is Nothing Then _border = New Border(Me)
                Return _border
            End Get
        End Property

        Public Shadows Property BorderStyle As BorderStyle
            Get
                Return Frame.Style
            End Get
            Set(value As BorderStyle)
                Frame.Style = value
            End Set
        End Property

        Public Property BorderColor As BorderColor
            Get
                Return Frame.Color
            End Get
            Set(value As BorderColor)
                Frame.Color = value
            End Set
        End Property

        Public Property BorderWidth As BorderWidth
            Get
                Return Frame.Width
            End Get
            Set(value As BorderWidth)
                Frame.Width = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As SWF.PaintEventArgs)
            MyBase.OnPaint(e)
            If _border IsNot Nothing Then _border.Paint(e.Graphics)
        End Sub

        Public Property CustomTemplate As String
    End Class

    ''' <summary>A table layout panel; BorderColor is kept (Windows Forms draws the cell borders itself).</summary>
    Public Class TableLayoutPanel
        Inherits SWF.TableLayoutPanel

        Public Property BorderColor As BorderColor
    End Class

    ''' <summary>The Windows Forms flow layout panel.</summary>
    Public Class FlowLayoutPanel
        Inherits SWF.FlowLayoutPanel
    End Class

    ''' <summary>The Windows Forms tab control; the designer brackets its set-up in BeginInit/EndInit, which have nothing to do here.</summary>
    Public Class TabControl
        Inherits SWF.TabControl
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The Windows Forms tab page.</summary>
    Public Class TabPage
        Inherits SWF.TabPage
    End Class

    ''' <summary>A button with a client style name (kept, not used).</summary>
    Public Class Button
        Inherits SWF.Button

        Public Property CustomStyle As String
    End Class

    ''' <summary>The Windows Forms check box.</summary>
    Public Class CheckBox
        Inherits SWF.CheckBox
    End Class

    ''' <summary>A combo box with the web drag flag (kept, not used).</summary>
    Public Class ComboBox
        Inherits SWF.ComboBox

        Public Property AllowDrag As Boolean
    End Class

    ''' <summary>The Windows Forms tool tip.</summary>
    Public Class ToolTip
        Inherits SWF.ToolTip
    End Class

    ''' <summary>The Windows Forms timer: it ticks on the UI thread's message loop.</summary>
    Public Class Timer
        Inherits SWF.Timer
    End Class

End Namespace
