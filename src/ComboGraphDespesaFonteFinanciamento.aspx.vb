' Builds, for the cached chart named by the ID_Graf query value, the title, colour, size style and
' JavaScript array literal that the page markup reads, and on a POST stores the posted chart image
' on that cache entry.
Imports System.Web
Imports System.Web.UI
Public Class ComboGraphDespesaFonteFinanciamento
    Inherits System.Web.UI.Page
    Property Titutlo As String
    Property Cor As String
    Property TheData As String
    Property style As String
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim id = Request.QueryString("ID_Graf")
        ' A missing or unknown ID leaves all four properties Nothing.
        If id Is Nothing OrElse Not SessionH.GrafSession.ContainsKey(id) Then Exit Sub
        Dim g = SessionH.GrafSession(id)
        ' The page posts the drawn chart back as a data URL.
        If Request.HttpMethod = "POST" Then g.ImagemBase64Url = Request.Form("ImagemBase64Url")
        Titutlo = g.Titutlo
        Cor = g.Cor
        ' GWidth 400 and GHeight 300 give "width:380px; height:265px;".
        style = String.Concat("width:", g.GWidth - 20, "px; height:", g.GHeight - 35, "px;")
        BuildMulti(g)
    End Sub


    Private Sub BuildMulti(g As GraphCache)
        Dim data As New List(Of String)
        If g.DataSource.Count = 0 Then Exit Sub
        If g.DataSource.First.DicValues.Count = 0 Then Exit Sub
        ' Header row holds the title, then the first series' keys as column names; each later row
        ' lists its own values in its own order.
        data.Add(String.Concat("['", HttpUtility.JavaScriptStringEncode(g.Titutlo), "',", String.Join(",", g.DataSource.First.DicValues.Keys.Select(Function(x) "'" & HttpUtility.JavaScriptStringEncode(x) & "'")), "]"))

        For Each Item In g.DataSource.OrderBy(Function(x) x.SerieName)
            Dim ArrEach As New List(Of String)
            For Each Sub_Item In Item.DicValues
                ' Rounds half away from zero, so 2.345 becomes 2.35; the replace turns a culture's
                ' "2,35" into "2.35".
                ArrEach.Add(Math.Round(Sub_Item.Value, 2, MidpointRounding.AwayFromZero).ToString.Replace(",", "."))
            Next
            data.Add(String.Concat("['", HttpUtility.JavaScriptStringEncode(Item.SerieName), "',", String.Join(",", ArrEach), "]"))
        Next
        TheData = "[" & String.Join(",", data) & "]"
    End Sub

End Class
