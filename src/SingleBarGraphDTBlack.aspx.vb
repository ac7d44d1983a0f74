''' <summary>
''' Turns a cached graph entry, chosen by the ID_Graf query value, into properties the page markup
''' reads: title, color, a size style, and a JavaScript array-of-arrays data string with its
''' maximum. A POST first stores the posted image on the cached entry.
''' </summary>
Public Class SingleBarGraphDTBlack
    Inherits System.Web.UI.Page

    Public Property Titutlo As String
    Public Property TheData As String
    Public Property maxValue As String
    Public Property style As String
    Public Property Cor As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ID_Graf = Request.QueryString("ID_Graf")
        ' Unknown or absent IDs leave every property unset.
        If ID_Graf Is Nothing OrElse SessionH.GrafSession.ContainsKey(ID_Graf) = False Then Return
        Dim g = SessionH.GrafSession(ID_Graf)
        ' The accounting pages post the drawn chart back as a data URL.
        If Request.HttpMethod = "POST" Then g.ImagemBase64Url = Request.Form("ImagemBase64Url")
        Titutlo = g.Titutlo
        Cor = g.Cor
        ' A 400 by 300 graph gives width:380px; height:265px;.
        style = "width:" & g.GWidth - 20 & "px; height:" & g.GHeight - 35 & "px;"
        BuildMulti(g)
    End Sub
    Private Sub BuildMulti(ByVal g As GraphCache)
        Dim l As New List(Of String)
        If g.DataSource.Count = 0 Then Return
        If g.DataSource(0).DicValues.Count = 0 Then Return

        ' Header row holds the title, then the first series' keys as column labels, each
        ' JavaScript-escaped.
        l.Add("['" & System.Web.HttpUtility.JavaScriptStringEncode(g.Titutlo) & "'," & String.Join(",", g.DataSource(0).DicValues.Keys.Select(Function(x) "'" & System.Web.HttpUtility.JavaScriptStringEncode(x) & "'")) & "]")

        ' DontSort keeps the source order of series; otherwise series are ordered by name.
        For Each Serie In If(g.DontSort = False, g.DataSource.OrderBy(Function(x) x.SerieName), g.DataSource)
            Dim lVal As New List(Of String)
            For Each v In Serie.DicValues
                ' Values are rounded to two decimals with the midpoint away from zero (2.345
                ' becomes 2.35), and comma decimal separators become dots for JavaScript.
                lVal.Add(Math.Round(v.Value, 2, MidpointRounding.AwayFromZero).ToString.Replace(",", "."))
            Next
            l.Add("['" & System.Web.HttpUtility.JavaScriptStringEncode(Serie.SerieName) & "'," & String.Join(",", lVal) & "]")
        Next
        ' All rows join into one nested array literal.
        TheData = "[" & String.Join(",", l) & "]"
        ' Scans values from every series and is unrounded, unlike the plotted values.
        maxValue = g.DataSource.SelectMany(Function(x) x.DicValues).Select(Function(x) x.Value).Max.ToString.Replace(",", ".")
    End Sub
End Class
