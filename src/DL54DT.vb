' Shows the RTP, PEI and PIT strings as three labelled boxes and draws a donut chart of the
' lMedida counts under keys 1, 2 and 3. Populate also keeps those counts as name/value pairs, so a
' click on pnlDetalhe1 can open them in a ShowDetails window. The chart data reaches an ASP page
' through a GraphCache stored in session under a fresh GUID.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions.Collections

Public Class DL54DT


    Public Sub Populate(lMedida As Dictionary(Of Integer, Integer), RTP As String, PEI As String, PIT As String)

        lDetails1 = New List(Of Tuple(Of String, String))

        pnlDetalhe1.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe1.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)


        ' Clearing first stops repeated Populate calls from stacking a second box in each panel.
        pnlRPT.Controls.Clear()
        pnlPEI.Controls.Clear()
        pnlPIT.Controls.Clear()

        pnlRPT.Controls.Add(New Box("RTP", RTP, ColorTranslator.FromHtml("#99270A"), ColorTranslator.FromHtml("#FF837C"), "", ""))

        pnlPEI.Controls.Add(New Box("PEI", PEI, ColorTranslator.FromHtml("#99270A"), ColorTranslator.FromHtml("#FF837C"), "", ""))

        pnlPIT.Controls.Add(New Box("PIT", PIT, ColorTranslator.FromHtml("#99270A"), ColorTranslator.FromHtml("#FF837C"), "", ""))

        Dim info = New List(Of GraphCache.Info)

        info.Add(New GraphCache.Info With {.SerieName = "Universais", .DicValues = New Dictionary(Of String, Double) From {{"Universais", lMedida.Try(1, 0)}}})
        info.Add(New GraphCache.Info With {.SerieName = "Seletivas", .DicValues = New Dictionary(Of String, Double) From {{"Seletivas", lMedida.Try(2, 0)}}})
        info.Add(New GraphCache.Info With {.SerieName = "Adicionais", .DicValues = New Dictionary(Of String, Double) From {{"Adicionais", lMedida.Try(3, 0)}}})

        lDetails1.Add(Tuple.Create("Universais", lMedida.Try(1, 0).ToString()))
        lDetails1.Add(Tuple.Create("Seletivas", lMedida.Try(2, 0).ToString()))
        lDetails1.Add(Tuple.Create("Adicionais", lMedida.Try(3, 0).ToString()))

        SimplePieChart(AspPageBox1, info, "Medidas")

    End Sub

    Private Sub SimplePieChart(container As Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        ' Each call makes a new GUID, so every refresh adds a separate session entry, and nothing
        ' here removes the older ones.
        Dim GraphHash As String = Guid.NewGuid.ToString
        SessionH.GrafSession(GraphHash) = New GraphCache
        SessionH.GrafSession(GraphHash).DataSource = dtSource
        SessionH.GrafSession(GraphHash).Titutlo = titulo
        SessionH.GrafSession(GraphHash).GWidth = container.Width
        SessionH.GrafSession(GraphHash).GHeight = container.Height
        ' The cache is filled before Path is set, because the query-string ID is the only link
        ' from the page to its data.
        container.Path = "WebComponent/Graph/DonutGraphDTBlack.aspx?ID_Graf=" & GraphHash
        container.Update()
    End Sub

#Region "ShowDetails"

    ''' <summary>
    ''' Stays Nothing until Populate first runs, so a click before that passes Nothing to
    ''' ShowDetails.
    ''' </summary>
    Dim lDetails1 As List(Of Tuple(Of String, String))

    Private Sub pnlDetalhe1_Click(sender As Object, e As EventArgs) Handles pnlDetalhe1.Click
        Dim sh = New ShowDetails()
        sh.Populate(lDetails1)
        sh.Show()
    End Sub

#End Region

End Class
