' Builds a JavaScript array of arrays from the session's cached graph entry, one inner array per
' series, holding that series' DicValues2 values joined by commas with no rounding or quoting.
Imports System.Web.UI

Partial Public Class MiniDashGraphBlack
    Inherits Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim id As String = Request.QueryString("ID_Graf")
        If id Is Nothing OrElse Not SessionH.GrafSession.ContainsKey(id) Then Exit Sub
        Dim g = SessionH.GrafSession(id)

        Dim Lista As New List(Of String)
        For Each i In g.DataSource
            Lista.Add("[" & String.Join(",", i.DicValues2.Values) & "]")
        Next

        TheData = "[" & String.Join(",", Lista) & "]"
    End Sub

End Class
