' Stands in for Visual WebGUI: the small value types of its Forms API (Padding, BorderColor, BorderWidth,
' ColumnStyle, RowStyle, Cursors), each convertible to or built on its Windows Forms counterpart.
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    ''' <summary>Inner spacing; widens to the Windows Forms Padding that Margin and Padding take.</summary>
    Public Structure Padding
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer

        Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub

        Public Shared Widening Operator CType(p As Padding) As SWF.Padding
            Return New SWF.Padding(p.Left, p.Top, p.Right, p.Bottom)
        End Operator
    End Structure

    ''' <summary>The colour of a control's border; widens from a plain Color.</summary>
    Public Structure BorderColor
        Public ReadOnly Property Color As System.Drawing.Color

        Public Sub New(color As System.Drawing.Color)
            Me.Color = color
        End Sub

        Public Shared Widening Operator CType(c As System.Drawing.Color) As BorderColor
            Return New BorderColor(c)
        End Operator
    End Structure

    ''' <summary>The width of each side of a control's border, in pixels; widens from an Integer.</summary>
    Public Structure BorderWidth
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer

        Public Sub New(all As Integer)
            Me.New(all, all, all, all)
        End Sub

        Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub

        Public Shared Widening Operator CType(width As Integer) As BorderWidth
            Return New BorderWidth(width)
        End Operator
    End Structure

    ''' <summary>A TableLayoutPanel column style built from this library's SizeType.</summary>
    Public Class ColumnStyle
        Inherits SWF.ColumnStyle

        Public Sub New(sizeType As SizeType, width As Single)
            MyBase.New(CType(sizeType, SWF.SizeType), width)
        End Sub
    End Class

    ''' <summary>A TableLayoutPanel row style built from this library's SizeType.</summary>
    Public Class RowStyle
        Inherits SWF.RowStyle

        Public Sub New(sizeType As SizeType, height As Single)
            MyBase.New(CType(sizeType, SWF.SizeType), height)
        End Sub
    End Class

    ''' <summary>AddRange on the TableLayoutPanel style collections, which Windows Forms lacks.</summary>
    Public Module TableLayoutStyleCollections
        <System.Runtime.CompilerServices.Extension>
        Public Sub AddRange(styles As SWF.TableLayoutColumnStyleCollection, items As SWF.ColumnStyle())
            For Each s In items
                styles.Add(s)
            Next
        End Sub

        <System.Runtime.CompilerServices.Extension>
        Public Sub AddRange(styles As SWF.TableLayoutRowStyleCollection, items As SWF.RowStyle())
            For Each s In items
                styles.Add(s)
            Next
        End Sub
    End Module

    ''' <summary>The cursors the project names; they are the Windows Forms cursors.</summary>
    Public NotInheritable Class Cursors
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Hand As SWF.Cursor
            Get
                Return SWF.Cursors.Hand
            End Get
        End Property
    End Class

End Namespace
