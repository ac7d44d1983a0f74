' Stands in for Visual WebGUI: the border (style, colour, width per side) that its controls draw
' themselves. One Border object per control keeps the three values, paints them over the control's edge
' and tells the control how much room the border takes, so docked children stay inside it.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Friend NotInheritable Class Border
        Private ReadOnly owner As SWF.Control
        Private _style As BorderStyle = BorderStyle.None
        Private _color As BorderColor = New BorderColor(System.Drawing.Color.Black)
        Private _width As BorderWidth = New BorderWidth(1)

        Public Sub New(owner As SWF.Control)
            Me.owner = owner
            AddHandler owner.Resize, Sub(s, e) If _style <> BorderStyle.None Then owner.Invalidate()
        End Sub

        Public Property Style As BorderStyle
            Get
                Return _style
            End Get
            Set(value As BorderStyle)
                _style = value
                Changed()
            End Set
        End Property

        Public Property Color As BorderColor
            Get
                Return _color
            End Get
            Set(value As BorderColor)
                _color = value
                Changed()
            End Set
        End Property

        Public Property Width As BorderWidth
            Get
                Return _width
            End Get
            Set(value As BorderWidth)
                _width = value
                Changed()
            End Set
        End Property

        Private Sub Changed()
            owner.PerformLayout()
            owner.Invalidate()
        End Sub

        ''' <summary>The room each side takes: none without a style, two pixels for Fixed3D.</summary>
        Private ReadOnly Property Sides As BorderWidth
            Get
                Select Case _style
                    Case BorderStyle.None : Return New BorderWidth(0)
                    Case BorderStyle.Fixed3D : Return New BorderWidth(2)
                    Case Else : Return _width
                End Select
            End Get
        End Property

        ''' <summary>The part of r inside the border.</summary>
        Public Function Inside(r As Rectangle) As Rectangle
            Dim w = Sides
            Return Rectangle.FromLTRB(r.Left + w.Left, r.Top + w.Top,
                                      Math.Max(r.Left + w.Left, r.Right - w.Right),
                                      Math.Max(r.Top + w.Top, r.Bottom - w.Bottom))
        End Function

        Public Sub Paint(g As Graphics)
            Dim r = owner.ClientRectangle
            If _style = BorderStyle.None OrElse r.Width <= 0 OrElse r.Height <= 0 Then Return
            If _style = BorderStyle.Fixed3D Then
                SWF.ControlPaint.DrawBorder3D(g, r, SWF.Border3DStyle.Sunken)
                Return
            End If
            Dim w = Sides
            Using pen As New Pen(_color.Color)
                If _style = BorderStyle.Dashed Then pen.DashStyle = DashStyle.Dash
                For i = 0 To w.Top - 1
                    g.DrawLine(pen, r.Left, r.Top + i, r.Right - 1, r.Top + i)
                Next
                For i = 0 To w.Bottom - 1
                    g.DrawLine(pen, r.Left, r.Bottom - 1 - i, r.Right - 1, r.Bottom - 1 - i)
                Next
                For i = 0 To w.Left - 1
                    g.DrawLine(pen, r.Left + i, r.Top, r.Left + i, r.Bottom - 1)
                Next
                For i = 0 To w.Right - 1
                    g.DrawLine(pen, r.Right - 1 - i, r.Top, r.Right - 1 - i, r.Bottom - 1)
                Next
            End Using
        End Sub
    End Class

End Namespace
