' Draws two availability bar charts and exports both as PNG bytes. Each chart has its own session
' cache entry keyed by a fresh GUID, tracked in SID1 and SID2. The two SimpleBarChart methods
' differ only in which key they replace and which graph page they load. GetImagensPNG decodes the
' images later stored in those entries.
Imports Gizmox.WebGUI.Forms.Hosts
Imports System.Drawing
Imports System.Collections.Generic
Public Class OrcDisponivel

    Dim dtSource As Estatistica

    Private Const Cor As String = "colors:['#2359B8','#7991CF']"
    Dim SID1 As String 'ID session do gráfico
    ''' <summary>
    ''' Key of the settlement chart's entry, kept apart from SID1 so that rebuilding one chart never
    ''' removes the other's entry.
    ''' </summary>
    Dim SID2 As String 'ID session do gráfico

    Public Sub Populate(ByVal source As Estatistica)

        SimpleBarChartCabimento(Me.graficoBarrasDisponibilidadeCabimento, source.dataSourceOrcamentoDisponibilidadeCabimento, "Disponibilidade para cabimento (€)", Cor)
        ' Each chart gets its own call, so the two entries and keys are created one after the
        ' other on every Populate.
        SimpleBarChartLiquidacao(Me.graficoBarrasDisponibilidadeLiquidacaoReceita, source.dataSourceOrcamentoDisponibilidadeLiquidacaoReceita, "Disponibilidade para liquidação da receita (€)", Cor)

    End Sub

    Private Sub SimpleBarChartCabimento(ByVal container As AspPageBox, ByVal dtSource As List(Of GraphCache.Info), titulo As String, cor As String)

        Dim ID_Grafico As String = Guid.NewGuid.ToString() 'Gerando ID da session para o gráfico
        ' A new key on every call; the earlier entry is removed and only the latest is exported.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = ID_Grafico

        SessionH.GrafSession(ID_Grafico) = New GraphCache()
        SessionH.GrafSession(ID_Grafico).DataSource = dtSource
        SessionH.GrafSession(ID_Grafico).Titutlo = titulo
        SessionH.GrafSession(ID_Grafico).Cor = cor
        SessionH.GrafSession(ID_Grafico).GWidth = container.Width
        SessionH.GrafSession(ID_Grafico).GHeight = container.Height
        container.Path = "WebComponent/Graph/Orcamento/SingleBarGraphDisponibilidadeCabimento.aspx?ID_Graf=" + ID_Grafico
        container.Update()

    End Sub


    Private Sub SimpleBarChartLiquidacao(ByVal container As AspPageBox, ByVal dtSource As List(Of GraphCache.Info), titulo As String, cor As String)

        Dim ID_Grafico As String = Guid.NewGuid.ToString() 'Gerando ID da session para o gráfico
        If SID2 IsNot Nothing Then SessionH.GrafSession.Remove(SID2)
        SID2 = ID_Grafico

        SessionH.GrafSession(ID_Grafico) = New GraphCache()
        SessionH.GrafSession(ID_Grafico).DataSource = dtSource
        SessionH.GrafSession(ID_Grafico).Titutlo = titulo
        SessionH.GrafSession(ID_Grafico).Cor = cor
        SessionH.GrafSession(ID_Grafico).GWidth = container.Width
        SessionH.GrafSession(ID_Grafico).GHeight = container.Height
        container.Path = "WebComponent/Graph/Orcamento/SingleBarGraphDisponibilidadeLiquidacao.aspx?ID_Graf=" + ID_Grafico
        container.Update()

    End Sub

    Public Function GetImagensPNG() As List(Of Byte())

        Dim LstRetrurn As New List(Of Byte())
        ' The list order is fixed: index 0 is the commitment chart and index 1 the settlement
        ' chart. A chart with no stored image still takes its slot as Nothing.
        LstRetrurn.Add(GetImagemPng(SID1))
        LstRetrurn.Add(GetImagemPng(SID2))

        Return LstRetrurn

    End Function

    Private Function GetImagemPng(ID As String) As Byte()
        'Irá buscar o grafico rendereizado (chart.Image) e convertido em base64 na Session
        If SessionH.GrafSession(ID) Is Nothing Then Return Nothing

        ' ImagemBase64Url is only read here and this class never sets it, so the method returns
        ' Nothing until something else stores the rendered image under the same key.
        Dim ImgBase64 As String = SessionH.GrafSession(ID).ImagemBase64Url
        If ImgBase64 Is Nothing Then Return Nothing
        'Converter o base64 em Byte()
        ImgBase64 = ImgBase64.Replace("data:image/png;base64,", "")
        Dim BImage As Byte() = System.Convert.FromBase64String(ImgBase64)

        Return BImage
    End Function

End Class
