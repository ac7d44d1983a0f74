' Stands in for Visual WebGUI: the resource handles its controls take as BackgroundImage. On the web a
' handle is a URL the browser fetches; here it loads the image itself and widens to System.Drawing.Image,
' so it can be assigned to the Windows Forms BackgroundImage property.
Imports System.Drawing
Imports System.IO
Imports System.Reflection

Namespace Gizmox.WebGUI.Common.Resources

    ''' <summary>A handle to an image; converts to the image (Nothing when it cannot be loaded).</summary>
    Public MustInherit Class ResourceHandle
        Private _image As Image
        Private _loaded As Boolean

        ''' <summary>Loads the image, or returns Nothing when there is none.</summary>
        Protected MustOverride Function LoadImage() As Image

        Public Shared Widening Operator CType(handle As ResourceHandle) As Image
            If handle Is Nothing Then Return Nothing
            If Not handle._loaded Then
                handle._image = handle.LoadImage()
                handle._loaded = True
            End If
            Return handle._image
        End Operator
    End Class

    ''' <summary>
    ''' A resource embedded in an assembly, named by its file name: the manifest resource whose name is that
    ''' file name or ends with "." and it, case ignored (e.g. "Check.png" finds "galnevex.Dashboard.check.png").
    ''' </summary>
    Public Class AssemblyResourceHandle
        Inherits ResourceHandle

        Private ReadOnly _assembly As Assembly
        Private ReadOnly _name As String

        Public Sub New(assembly As Assembly, name As String)
            _assembly = assembly
            _name = name
        End Sub

        Protected Overrides Function LoadImage() As Image
            If _assembly Is Nothing OrElse String.IsNullOrEmpty(_name) Then Return Nothing
            Dim found = _assembly.GetManifestResourceNames().FirstOrDefault(
                Function(n) String.Equals(n, _name, StringComparison.OrdinalIgnoreCase) OrElse
                            n.EndsWith("." & _name, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then Return Nothing
            ' The image keeps reading its stream, so the bytes stay in an open MemoryStream.
            Using s = _assembly.GetManifestResourceStream(found)
                Dim ms As New MemoryStream()
                s.CopyTo(ms)
                ms.Position = 0
                Return Image.FromStream(ms)
            End Using
        End Function
    End Class

End Namespace
