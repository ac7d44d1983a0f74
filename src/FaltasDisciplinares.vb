''' <summary>
''' Turns three dictionaries of counts (by cycle, by year and by school period) into three donut
''' charts, and keeps a text copy of each for a detail view. Populate converts each dictionary entry
''' into its own one-value series and hands each list to SimplePieChart. SimplePieChart stores the
''' series, title and size in the session under a new GUID, then points an AspPageBox at a graph
''' page carrying that ID. The three detail panel click handlers open a ShowDetails window with the
''' matching key/count pairs. Populate must run before any panel is clicked, since the detail lists
''' are only created there and hold Nothing until then.
''' </summary>
Public Class FaltasDisciplinares

    ''' <summary>
    ''' Key/count text pairs for the detail windows: lDetalhe1 follows the cycle chart, lDetalhe2
    ''' the year chart and lDetalhe3 the period chart. Each Populate call replaces them.
    ''' </summary>
    Private lDetalhe1 As List(Of Tuple(Of String, String))
    Private lDetalhe2 As List(Of Tuple(Of String, String))
    Private lDetalhe3 As List(Of Tuple(Of String, String))


    Public Sub Populate(ByVal lFaltasDisciplinares_Ciclo As Dictionary(Of String, Integer), ByVal lFaltasDisciplinares_Ano As Dictionary(Of String, Integer), ByVal lFaltasDisciplinares_Periodo As Dictionary(Of String, Integer))

        'Limpar lista legendas detalhes
        lDetalhe1 = New List(Of Tuple(Of String, String))
        lDetalhe2 = New List(Of Tuple(Of String, String))
        lDetalhe3 = New List(Of Tuple(Of String, String))

        'definir imagem para visualização detalhe
        pnlDetalhe1.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Zoom
        pnlDetalhe2.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Zoom
        pnlDetalhe3.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Zoom
        pnlDetalhe1.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)
        pnlDetalhe2.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)
        pnlDetalhe3.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)

        Dim dtSource_Ciclo As New List(Of GraphCache.Info)
        Dim dtSource_Ano As New List(Of GraphCache.Info)
        Dim dtSource_Periodo As New List(Of GraphCache.Info)

        ' Each entry becomes a separate series whose single value is keyed by the same name. For
        ' example, entry ("X", 3) gives series "X" with values {"X": 3.0} and detail pair ("X",
        ' "3"). An empty dictionary gives an empty chart source.
        For Each e In lFaltasDisciplinares_Ciclo
            Dim dicValores As New Dictionary(Of String, Double)
            dicValores(e.Key) = e.Value
            dtSource_Ciclo.Add(New GraphCache.Info With {.SerieName = e.Key, .DicValues = dicValores})
            lDetalhe1.Add(Tuple.Create(Of String, String)(e.Key, e.Value.ToString))
        Next

        For Each e In lFaltasDisciplinares_Ano
            Dim dicValores As New Dictionary(Of String, Double)
            dicValores(e.Key) = e.Value
            dtSource_Ano.Add(New GraphCache.Info With {.SerieName = e.Key, .DicValues = dicValores})
            lDetalhe2.Add(Tuple.Create(Of String, String)(e.Key, e.Value.ToString))
        Next

        For Each e In lFaltasDisciplinares_Periodo
            Dim dicValores As New Dictionary(Of String, Double)
            dicValores(e.Key) = e.Value
            dtSource_Periodo.Add(New GraphCache.Info With {.SerieName = e.Key, .DicValues = dicValores})
            lDetalhe3.Add(Tuple.Create(Of String, String)(e.Key, e.Value.ToString))
        Next

        SimplePieChart(AspPageBox1, dtSource_Ciclo, "Ciclo")
        SimplePieChart(AspPageBox2, dtSource_Ano, "Ano")
        SimplePieChart(AspPageBox3, dtSource_Periodo, "Período letivo")


    End Sub


    Private Sub SimplePieChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)

        ' A fresh GUID per call keeps the session entry of each chart apart, so the three charts,
        ' and later Populate calls, never overwrite one another's data.
        Dim ID_Graf As String = Guid.NewGuid.ToString

        'Definir dados para gerar o gráfico (GraphCache)
        SessionH.GrafSession.Item(ID_Graf) = New GraphCache
        SessionH.GrafSession.Item(ID_Graf).DataSource = dtSource
        SessionH.GrafSession.Item(ID_Graf).Titutlo = titulo
        ' The graph size is copied from the container so the rendered image matches the box it is
        ' shown in.
        SessionH.GrafSession.Item(ID_Graf).GWidth = container.Width
        SessionH.GrafSession.Item(ID_Graf).GHeight = container.Height

        'Gerar gráfico e Inserir 
        container.Path = ("WebComponent/Graph/DonutGraphDTBlack.aspx?ID_Graf=" + ID_Graf)
        container.Update()

    End Sub

   
    ''' <summary>
    ''' Each click builds a new ShowDetails window from the pairs collected for the cycle chart. The
    ''' two handlers below do the same for the year and period lists.
    ''' </summary>
    Private Sub pnlDetalhe1_Click(sender As Object, e As EventArgs) Handles pnlDetalhe1.Click

        Dim details As New ShowDetails()
        details.Populate(lDetalhe1)
        details.Show()

    End Sub

    Private Sub pnlDetalhe2_Click(sender As Object, e As EventArgs) Handles pnlDetalhe2.Click

        Dim details As New ShowDetails()
        details.Populate(lDetalhe2)
        details.Show()

    End Sub

    Private Sub pnlDetalhe3_Click(sender As Object, e As EventArgs) Handles pnlDetalhe3.Click

        Dim details As New ShowDetails()
        details.Populate(lDetalhe3)
        details.Show()

    End Sub


End Class
