''' <summary>
''' Renders a multi-series bar graph from the session-cached graph named by the ID_Graf query
''' string. Page_Load looks up the cache entry, sets the title and a size style, then BuildMulti
''' writes the series into TheData as a JavaScript array-of-rows literal. A missing key or empty
''' data leaves TheData unset.
''' </summary>
Public Class MultipleBarGraphDTBlack
    Inherits System.Web.UI.Page

    Public Property Titutlo As String
    Public Property TheData As String
    Public Property style As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ID_Graf = Request.QueryString("ID_Graf")
        If ID_Graf Is Nothing OrElse SessionH.GrafSession.ContainsKey(ID_Graf) = False Then Return
        Dim g = SessionH.GrafSession(ID_Graf)
        Titutlo = g.Titutlo
        ' Shrinks the cached size for the chart area, e.g. 400 by 300 gives "width:380px;
        ' height:265px;".
        style = "width:" & g.GWidth - 20 & "px; height:" & g.GHeight - 35 & "px;"
        BuildMulti(g)
    End Sub

    Private Sub BuildMulti(ByVal g As GraphCache)
        Dim l As New List(Of String)
        If g.DataSource.Count = 0 Then Return
        If g.DataSource(0).DicValues.Count = 0 Then Return
        ' The header columns come from the first series' keys only.
        l.Add("['" & System.Web.HttpUtility.JavaScriptStringEncode(g.Titutlo) & "'," & String.Join(",", g.DataSource(0).DicValues.Keys.Select(Function(x) "'" & System.Web.HttpUtility.JavaScriptStringEncode(x) & "'")) & "]")

        For Each Serie In g.DataSource.OrderBy(Function(x) x.SerieName)
            Dim lVal As New List(Of String)
            ' Values follow each series' own key order, so they line up with the header only when
            ' every series has the same keys in the same order.
            For Each v In Serie.DicValues
                ' Rounding turns 2.345 into 2.35, and Replace turns a culture comma separator into
                ' a dot so the number is valid JavaScript.
                lVal.Add(Math.Round(v.Value, 2, MidpointRounding.AwayFromZero).ToString.Replace(",", "."))
            Next
            l.Add("['" & System.Web.HttpUtility.JavaScriptStringEncode(Serie.SerieName) & "'," & String.Join(",", lVal) & "]")
        Next

        TheData = "[" & String.Join(",", l) & "]"
    End Sub
End Class
