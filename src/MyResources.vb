' Turns resource enum values into handles on files embedded in the executing assembly, using each
' value's description text as the resource name, and writes byte arrays to temporary files.
Imports Gizmox.WebGUI.Common.Resources
Imports System.IO
Imports InovarMais.Core.Extensions

Class MyResources

    Private Shared ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    Friend Shared Function GetIcon(ByVal icon As MyResourcesIcons) As AssemblyResourceHandle
        Return GetHandle(icon.GetDescription)
    End Function

    Friend Shared Function GetImage(ByVal image As MyResourcesImages) As AssemblyResourceHandle
        Return GetHandle(image.GetDescription)
    End Function

    Private Shared Function GetHandle(ByVal [file] As String) As AssemblyResourceHandle
        Return New AssemblyResourceHandle(ass, [file])
    End Function

    Public Shared Function GetTempPath([file]() As Byte) As String

        Dim filePath As String = ""

        Try
            ' GetTempFileName already creates the file, so a failed write leaves one behind to
            ' delete; "" signals failure, and on success the caller owns the file.
            filePath = System.IO.Path.GetTempFileName()
            System.IO.File.WriteAllBytes(filePath, [file])
            Return filePath
        Catch
            If filePath <> "" Then
                Try
                    System.IO.File.Delete(filePath)
                Catch
                End Try
            End If
            Return ""
        End Try

    End Function
End Class
