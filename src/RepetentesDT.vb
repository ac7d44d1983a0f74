' Populate adds one Box per repeat count in ascending key order and turns each retention entry
' into a pie series; SimplePieChart stores those series in a GraphCache in the session under a new
' GUID and points the AspPageBox at the chart page with that GUID as ID_Graf.
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Forms.Hosts
Public Class RepetentesDT
    Inherits UserControl

    Public Sub Populate(lContagem As Dictionary(Of Integer, Integer), lRetencoes As Dictionary(Of String, Integer))

        Dim l As New List(Of GraphCache.Info)
        flowBox.Controls.Clear()
        For Each item In lContagem.OrderBy(Function(x) x.Key)
            ' Each box is captioned with its key, e.g. key 2 gives "2 x", and receives that key's
            ' count.
            Dim b As New Box(item.Key & " x", item.Value, ColorTranslator.FromHtml("#081B2D"), ColorTranslator.FromHtml("#1F3245"), "", "")

            b.Margin = New Padding(0, 0, 10, 0)
            flowBox.Controls.Add(b)
        Next

        For Each item In lRetencoes
            Dim iv As New Dictionary(Of String, Double)
            iv(item.Key) = item.Value
            l.Add(New GraphCache.Info With {.SerieName = item.Key, .DicValues = iv})
        Next

        SimplePieChart(AspPageBox1, l, "Retenções em anos anteriores")
    End Sub

    Private Sub SimplePieChart(container As AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        Dim sgt As String = Guid.NewGuid.ToString()
        SessionH.GrafSession(sgt) = New GraphCache()
        SessionH.GrafSession(sgt).DataSource = dtSource
        SessionH.GrafSession(sgt).Titutlo = titulo
        SessionH.GrafSession(sgt).GWidth = container.Width
        SessionH.GrafSession(sgt).GHeight = container.Height

        container.Path = "WebComponent/Graph/DonutGraphDTBlack.aspx?ID_Graf=" & sgt
        container.Update()
    End Sub
End Class
