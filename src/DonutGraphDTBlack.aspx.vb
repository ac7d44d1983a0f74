Imports System.Web
Imports System.Web.UI

Partial Public Class DonutGraphDTBlack
    Inherits Page

    Public Property style As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim id As String = Request.QueryString("ID_Graf")
        ' With no ID_Graf in the query string, or one not found in GrafSession, the handler
        ' returns before setting style, Titutlo or TheData.
        If id Is Nothing OrElse Not SessionH.GrafSession.ContainsKey(id) Then Exit Sub
        Dim g = SessionH.GrafSession(id)
        style = "width:180px; height:150px;"
        Titutlo = g.Titutlo

        Dim Lista As New List(Of String)
        ' Same row format as DonutGraphBlack: one ['name', value] row per series, taken from its
        ' first value.
        For Each i In g.DataSource
            ' Each value is rounded to two places away from zero (e.g. 2.4567 becomes 2.46), and
            ' any comma decimal separator from the current culture becomes a dot so the value
            ' reads as a number in the script. A series with no values makes First throw.
            Lista.Add("['" & HttpUtility.JavaScriptStringEncode(i.SerieName) & "'," & Math.Round(i.DicValues.First.Value, 2, MidpointRounding.AwayFromZero).ToString().Replace(",", ".") & "]")
        Next
        ' For example: [['A',1.5],['B',2]].
        TheData = "[" & String.Join(",", Lista) & "]"
    End Sub

End Class
