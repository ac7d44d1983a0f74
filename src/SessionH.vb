' Keeps one dictionary of cached graph entries per user session under a fixed session key,
' creating an empty dictionary the first time it is read.
Imports System.Web

Public Class SessionH
    Public Shared Property GrafSession() As Dictionary(Of String, GraphCache)
        Get
            If HttpContext.Current.Session("galnevex.Dashboard.GraphSession") Is Nothing Then
                HttpContext.Current.Session("galnevex.Dashboard.GraphSession") = New Dictionary(Of String, GraphCache)
            End If
            Return HttpContext.Current.Session("galnevex.Dashboard.GraphSession")
        End Get
        Set
            HttpContext.Current.Session("galnevex.Dashboard.GraphSession") = Value
        End Set

    End Property
End Class
