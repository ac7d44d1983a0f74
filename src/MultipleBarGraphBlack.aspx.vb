' Builds the rows of a multiple bar chart page from a cached session graph entry: a header row of
' the title and category names, then one row per series.
Imports System.Web
Imports System.Web.UI

Partial Public Class MultipleBarGraphBlack
    Inherits Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim id As String = Request.QueryString("ID_Graf")

        If id IsNot Nothing AndAlso SessionH.GrafSession.ContainsKey(id) Then
            Dim g = SessionH.GrafSession(id)
            Titutlo = g.Titutlo

            style = "width:" & g.GWidth - 20 & "px; height:" & g.GHeight - 35 & "px;"

            BuildMulti(g)

        End If
    End Sub

    Private Sub BuildMulti(g As GraphCache)
        Dim LCategoria As New List(Of String)
        ' With no series, or no categories in the first series, TheData is left unset.
        If g.DataSource.Count = 0 Then Return
        If g.DataSource.First.DicValues.Count = 0 Then Return

        ' Categorias
        LCategoria.Add("['" & HttpUtility.JavaScriptStringEncode(g.Titutlo) & "'," & String.Join(",", g.DataSource.First.DicValues.Keys.Select(Function(x) "'" & HttpUtility.JavaScriptStringEncode(x) & "'")) & "]")
        ' Rows are sorted by series name, while the header keys come from the first series in its
        ' original order; each row lists its own values in its own key order.
        For Each itm In g.DataSource.OrderBy(Function(x) x.SerieName)
            ' Valores
            Dim LValores As New List(Of String)
            For Each j In itm.DicValues
                LValores.Add(Math.Round(j.Value, 2, MidpointRounding.AwayFromZero).ToString().Replace(",", "."))
            Next
            LCategoria.Add("['" & HttpUtility.JavaScriptStringEncode(itm.SerieName) & "'," & String.Join(",", LValores) & "]")
        Next

        TheData = "[" & String.Join(",", LCategoria) & "]"
    End Sub

End Class
