' Builds a bar chart with one series for each entry of lDisciplina, each series holding a single
' "Em apoio" value. The chart data reaches an ASP page through a GraphCache stored in session
' under a fresh GUID.
Imports Gizmox.WebGUI.Forms
Public Class EmApoioDT

    Public Sub Populate(lAno As Dictionary(Of Integer, Integer), lDisciplina As Dictionary(Of String, Integer))

        Dim info = New List(Of GraphCache.Info)

        ' An empty dictionary still sends a chart request, just one with no series.
        For Each item In lDisciplina
            info.Add(New GraphCache.Info With {.SerieName = item.Key, .DicValues = New Dictionary(Of String, Double) From {{"Em apoio", item.Value}}})
        Next

        'Bar
        SimpleBarChart(AspPageBox2, info, "Disciplina")

    End Sub

    Private Sub SimpleBarChart(container As Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        Dim GraphHash As String = Guid.NewGuid.ToString
        SessionH.GrafSession(GraphHash) = New GraphCache
        SessionH.GrafSession(GraphHash).DataSource = dtSource
        SessionH.GrafSession(GraphHash).Titutlo = titulo
        SessionH.GrafSession(GraphHash).GWidth = container.Width
        SessionH.GrafSession(GraphHash).GHeight = container.Height
        container.Path = "WebComponent/Graph/SingleBarGraphDTBlack.aspx?ID_Graf=" & GraphHash
        container.Update()
    End Sub


End Class
