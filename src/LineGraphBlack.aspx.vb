Imports System.Web
Imports System.Web.UI

Partial Public Class LineGraphBlack
    Inherits Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim id As String = Request.QueryString("ID_Graf")
        ' With no ID_Graf in the query string, or one not found in GrafSession, the handler
        ' returns before setting Titutlo or TheData.
        If id Is Nothing OrElse Not SessionH.GrafSession.ContainsKey(id) Then Exit Sub
        Dim g = SessionH.GrafSession(id)

        Titutlo = g.Titutlo

        Dim Lista As New List(Of String)
        ' One row per series: its name, then all its values in DicValues order, e.g. ['A',1.5,2].
        For Each i In g.DataSource
            Dim ListaD As New List(Of String)
            For Each j In i.DicValues
                ' Each value is rounded to two places away from zero (e.g. 3.14159 becomes 3.14),
                ' and any culture comma separator becomes a dot, so "3,14" is emitted as 3.14.
                ListaD.Add(Math.Round(j.Value, 2, MidpointRounding.AwayFromZero).ToString().Replace(",", "."))
            Next
            ' JavaScriptStringEncode escapes quotes in the series name so they cannot end the
            ' single-quoted literal early.
            Lista.Add("['" & HttpUtility.JavaScriptStringEncode(i.SerieName) & "'," & String.Join(",", ListaD) & "]")
        Next

        ' Wraps the rows in an outer array, e.g. [['A',1.5,2],['B',3,4]].
        TheData = "[" & String.Join(",", Lista) & "]"
    End Sub

End Class
