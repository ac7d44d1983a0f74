''' <summary>
''' Renders a tree graph from the session-cached graph named by ID_Graf and writes it into TheData
''' as a JavaScript rows literal. Only the first series is read, giving one root row plus one child
''' row per key.
''' </summary>
Public Class TreeGraphBlack
    Inherits System.Web.UI.Page

    Public Property TheData As String
    Public Property style As String
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim id_graf = Request.QueryString("ID_Graf")
        If id_graf Is Nothing OrElse SessionH.GrafSession.ContainsKey(id_graf) = False Then Return
        Dim g = SessionH.GrafSession(id_graf)
        style = "width:" & g.GWidth - 20 & "px; height:" & g.GHeight - 35 & "px;"
        If g.DataSource.Count = 0 Then
            ' With no series, only the header row is emitted, so the chart gets no data rows.
            TheData = "[['Location', 'Parent', 'Market trade volume (size)', 'Market increase/decrease (color)']]"
        Else
            Dim l As New List(Of String)

            l.Add("['Nacionalidade', 'Parent', 'Contagem', 'Market increase/decrease (color)']")
            ' Root row: the null parent marks it as the top of the tree that every key row hangs
            ' under.
            l.Add("['Nacionalidades', null, 0, 0]")
            For Each dic In g.DataSource(0).DicValues
                ' A key "A" with value 5 gives ['A (5)', 'Nacionalidades', 5, 5], so the same
                ' value sets both size and colour.
                l.Add("['" & System.Web.HttpUtility.JavaScriptStringEncode(dic.Key) & " (" & dic.Value.ToString & ")', 'Nacionalidades', " & dic.Value.ToString & ", " & dic.Value.ToString & "]")
            Next
            TheData = "[" & String.Join(", ", l) & "]"
        End If

    End Sub


End Class
