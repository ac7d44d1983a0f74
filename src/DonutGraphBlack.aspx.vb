Imports System.Web
Imports System.Web.UI

Partial Public Class DonutGraphBlack
    Inherits Page

    ' Columns You gotta type like this: 
    ' "'string', 'element'", "'number', 'value'"

    Public Property style As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim id As String = Request.QueryString("ID_Graf")
        If id Is Nothing OrElse Not SessionH.GrafSession.ContainsKey(id) Then Exit Sub
        ' The ID_Graf key must already be in the session dictionary, or the indexer throws.
        Dim g = SessionH.GrafSession(id)
        ' The accounting pages post the drawn chart back as a data URL.
        If Request.HttpMethod = "POST" Then g.ImagemBase64Url = Request.Form("ImagemBase64Url")
        style = "width:180px; height:150px;"

        Titutlo = g.Titutlo
        Cor = g.Cor

        Dim Lista As New List(Of String)
        For Each i In g.DataSource
            ' Only the first value of each series is used. It is rounded to 2 places and comma
            ' becomes dot for JavaScript, e.g. 3.14159 → "3,14" → "3.14".
            Lista.Add("['" & HttpUtility.JavaScriptStringEncode(i.SerieName) & "'," & Math.Round(i.DicValues.First.Value, 2, MidpointRounding.AwayFromZero).ToString().Replace(",", ".") & "]")
        Next
        TheData = "[" & String.Join(",", Lista) & "]"
    End Sub

End Class
