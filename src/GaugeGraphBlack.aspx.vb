' Turns one cached session graph entry, picked by the ID_Graf query string, into the size, title,
' red-line and data strings a gauge chart page uses; an absent or unknown id leaves them all
' unset.
Imports System.Web
Imports System.Web.UI

Partial Public Class GaugeGraphBlack
    Inherits Page

    Public Property style As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim id As String = Request.QueryString("ID_Graf")
        If id Is Nothing OrElse Not SessionH.GrafSession.ContainsKey(id) Then Exit Sub
        Dim g = SessionH.GrafSession(id)

        style = "width:" & g.GWidth - 20 & "px; height:" & g.GHeight - 35 & "px;"

        Titutlo = g.Titutlo
        ' Stored as the remainder to 100, so a RedLine of 80 gives 20.
        MixRedLine = 100 - g.RedLine

        If g.DataSource.Count = 0 Then
            TheData = "[['Label','Value'],['%', 0]]"
            TheEmptyData = "[['Label','Value'],['', 0]]"
        Else
            TheTooltip = g.DataSource.First.Tooltip
            ' Only the first series and its first value are shown.
            TheData = "[['Label','Value'],['" & HttpUtility.JavaScriptStringEncode(g.DataSource.First.DicValues.First.Key) & "', " & Math.Round(g.DataSource.First.DicValues.First.Value, 2, MidpointRounding.AwayFromZero).ToString().Replace(",", ".") & "]]"
            TheEmptyData = "[['Label','Value'],['" & HttpUtility.JavaScriptStringEncode(g.DataSource.First.DicValues.First.Key) & "', 0]]"
        End If

    End Sub

End Class
