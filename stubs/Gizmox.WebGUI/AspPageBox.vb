' Stands in for Visual WebGUI: the Hosts.AspPageBox, which on the web shows a page in a browser frame.
' A browser is not rebuilt here: the box keeps the page's Path and shows it as text, with the same drawn
' border as the other controls.
Imports System.Drawing
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms.Hosts

    Public Class AspPageBox
        Inherits SWF.Control

        Private _path As String = ""
        Private _border As Border

        Public Sub New()
            SetStyle(SWF.ControlStyles.ResizeRedraw Or SWF.ControlStyles.OptimizedDoubleBuffer Or
                     SWF.ControlStyles.AllPaintingInWmPaint Or SWF.ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        ''' <summary>The address of the page the box shows.</summary>
        Public Property Path As String
            Get
                Return _path
            End Get
            Set(value As String)
                _path = If(value, "")
                Invalidate()
            End Set
        End Property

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

        Protected Overrides Sub OnPaint(e As SWF.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim area = If(_border Is Nothing, ClientRectangle, _border.Inside(ClientRectangle))
            ' The boxes sit on dark and light backgrounds alike, so the text takes a colour that stands out.
            Dim textColor = If(BackColor.GetBrightness() < 0.5F, Color.Silver, Color.DimGray)
            SWF.TextRenderer.DrawText(e.Graphics, _path, Font, area, textColor,
                                      SWF.TextFormatFlags.HorizontalCenter Or SWF.TextFormatFlags.VerticalCenter Or
                                      SWF.TextFormatFlags.WordBreak Or SWF.TextFormatFlags.EndEllipsis)
            If _border IsNot Nothing Then _border.Paint(e.Graphics)
        End Sub
    End Class

End Namespace
