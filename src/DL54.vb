' Builds a dashboard of three donut charts and three value boxes from counts per measure type and
' per school year, and keeps the same figures as label/value pairs for detail pop-ups. Populate
' does all the work: it rebuilds the three detail lists, sums the year counts into education
' levels, and passes each series list to SimplePieChart. SimplePieChart stores the series in
' session under a fresh key and points a hosted page at that key. The click handlers only read the
' detail lists that Populate filled, so they show its latest data.
Imports Gizmox.WebGUI.Forms
Imports InovarDal
Imports InovarMais.Core.Extensions

Public Class DL54

    ''' <summary>
    ''' lDetails1 holds the measure-type counts, lDetails2 the per-level totals and lDetails3 the
    ''' per-year counts, in the same order as the chart series.
    ''' </summary>
    Private lDetails1 As List(Of Tuple(Of String, String))
    Private lDetails2 As List(Of Tuple(Of String, String))
    Private lDetails3 As List(Of Tuple(Of String, String))

    ''' <summary>
    ''' lMedida is read at keys 1, 2 and 3 with a fallback of 0. lAno maps school-year ids to
    ''' counts. RTP, PEI and PIT are shown as text in their boxes.
    ''' </summary>
    Public Sub Populate(lMedida As Dictionary(Of Integer, Integer), lAno As Dictionary(Of Integer, Integer), RTP As String, PEI As String, PIT As String)
        lDetails1 = New List(Of Tuple(Of String, String))
        lDetails2 = New List(Of Tuple(Of String, String))
        lDetails3 = New List(Of Tuple(Of String, String))

        pnlDetalhe1.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe2.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe3.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe1.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)
        pnlDetalhe2.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)
        pnlDetalhe3.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)

        'Populando Niveis
        Dim lCicloInfo As New List(Of GraphCache.Info)
        Dim lAnoInfo As New List(Of GraphCache.Info)
        Dim lMedidasInfo As New List(Of GraphCache.Info)

        ' Each measure gets its own dictionary and series, so the chart has three series with one
        ' value each.
        Dim dtsMedidas As New Dictionary(Of String, Double) From {
            {"Universais", lMedida.Try(1, 0)}}
        Dim dtsMedidas2 As New Dictionary(Of String, Double) From {
            {"Seletivas", lMedida.Try(2, 0)}}
        Dim dtsMedidas3 As New Dictionary(Of String, Double) From {
            {"Adicionais", lMedida.Try(3, 0)}}

        lMedidasInfo.Add(New GraphCache.Info With {.SerieName = "Universais", .DicValues = dtsMedidas})
        lMedidasInfo.Add(New GraphCache.Info With {.SerieName = "Seletivas", .DicValues = dtsMedidas2})
        lMedidasInfo.Add(New GraphCache.Info With {.SerieName = "Adicionais", .DicValues = dtsMedidas3})

        lDetails1.Add(Tuple.Create("Universais", lMedida.Try(1, 0).ToString))
        lDetails1.Add(Tuple.Create("Seletivas", lMedida.Try(2, 0).ToString))
        lDetails1.Add(Tuple.Create("Adicionais", lMedida.Try(3, 0).ToString))

        Dim dicNiveis As New Dictionary(Of Integer, Integer) 'Int=IDNiveis
        ' Years are taken in ascending id order, which fixes the order of the year series and
        ' lDetails3. Counts are summed by Fk_NivelEnsino: for example, two years in one level with
        ' 4 and 6 give that level 10.
        For Each item In lAno.OrderBy(Function(x) x.Key)
            Dim ano As New DALIDENT.NomeAnoEscolar(item.Key) 'RETORNA INFO DO ANO
            If dicNiveis.ContainsKey(ano.Fk_NivelEnsino) Then
                dicNiveis(ano.Fk_NivelEnsino) += item.Value
            Else
                dicNiveis(ano.Fk_NivelEnsino) = item.Value
            End If

            Dim dtsResult As New Dictionary(Of String, Double) From {
                {ano.NomeAbreviadoParaTurma, item.Value}}
            lAnoInfo.Add(New GraphCache.Info With {.SerieName = ano.NomeAbreviadoParaTurma, .DicValues = dtsResult})
            lDetails3.Add(Tuple.Create(ano.NomeAbreviadoParaTurma, item.Value.ToString))
        Next

        ' Levels are taken in ascending id order. The abbreviations SEC and PRE are swapped for
        ' longer labels, and any other abbreviation is shown as it is.
        For Each item In dicNiveis.OrderBy(Function(x) x.Key)
            Dim ciclo As New DALMISI.NivelEnsino(item.Key)
            Dim abrev = ciclo.Abreviatura
            If abrev = "SEC" Then abrev = "Secundário"
            If abrev = "PRE" Then abrev = "Pré"
            Dim dtsResult As New Dictionary(Of String, Double) From {
                {abrev, item.Value}}
            lCicloInfo.Add(New GraphCache.Info With {.SerieName = abrev, .DicValues = dtsResult})
            lDetails2.Add(Tuple.Create(abrev, item.Value.ToString))
        Next

        SimplePieChart(AspPageBox1, lMedidasInfo, "Medidas")
        SimplePieChart(AspPageBox2, lCicloInfo, "Ciclo")
        SimplePieChart(AspPageBox3, lAnoInfo, "Ano")

        ' Clearing first keeps a single box per panel when Populate runs again.
        pnlRPT.Controls.Clear()
        pnlPEI.Controls.Clear()
        pnlPIT.Controls.Clear()

        pnlRPT.Controls.Add(New Box("RTP", RTP, ColorTranslator.FromHtml("#99270A"), ColorTranslator.FromHtml("#FF837C"), "", ""))
        pnlPEI.Controls.Add(New Box("PEI", PEI, ColorTranslator.FromHtml("#99270A"), ColorTranslator.FromHtml("#FF837C"), "", ""))
        pnlPIT.Controls.Add(New Box("PIT", PIT, ColorTranslator.FromHtml("#99270A"), ColorTranslator.FromHtml("#FF837C"), "", ""))
    End Sub

    Private Sub SimplePieChart(container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        ' A new GUID on each call gives every chart its own session entry, which the page finds
        ' through the ID_Graf query value.
        Dim key = Guid.NewGuid.ToString
        SessionH.GrafSession(key) = New GraphCache
        SessionH.GrafSession(key).DataSource = dtSource
        SessionH.GrafSession(key).Titutlo = titulo
        ' The container's current size is stored so the graph can be drawn to fit its host.
        SessionH.GrafSession(key).GWidth = container.Width
        SessionH.GrafSession(key).GHeight = container.Height
        container.Path = "WebComponent/Graph/DonutGraphDTBlack.aspx?ID_Graf=" & key
        container.Update()
    End Sub

    ''' <summary>
    ''' Each click opens a new ShowDetails window built from the list that matches this panel.
    ''' </summary>
    Private Sub pnlDetalhe1_Click(sender As Object, e As EventArgs) Handles pnlDetalhe1.Click
        Dim form As New ShowDetails
        form.Populate(lDetails1)
        form.Show()
    End Sub

    Private Sub pnlDetalhe2_Click(sender As Object, e As EventArgs) Handles pnlDetalhe2.Click
        Dim form As New ShowDetails
        form.Populate(lDetails2)
        form.Show()
    End Sub

    Private Sub pnlDetalhe3_Click(sender As Object, e As EventArgs) Handles pnlDetalhe3.Click
        Dim form As New ShowDetails
        form.Populate(lDetails3)
        form.Show()
    End Sub
End Class
