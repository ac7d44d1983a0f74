''' <summary>
''' Draws two charts from the same budget statistics, a bar chart and a donut. Each chart's data,
''' title, colours and container size go into a per-session cache entry under a fresh GUID, and its
''' container is pointed at a page that receives that GUID. SID1 tracks the bar chart and SID2 the
''' donut, so GetImagensPNG returns their images in that fixed order. Populate must run first so
''' that both keys are set.
''' </summary>
Public Class OrcGeral

    Dim dtSource As Estatistica
    Const Cor As String = "colors:['#2359B8','#7991CF']"
    ''' <summary>
    ''' Per-slice colour list for the donut. It goes into the same Cor field that the bar chart uses
    ''' for its series colours.
    ''' </summary>
    Const CorCircular As String = "slices: [{color: '#2359B8'}, {color: '#7991CF'}]"
    Private SID1 As String
    Private SID2 As String

    Public Sub Populate(ByVal source As Estatistica)

        SimpleBarChart(graficoBarrasVerticais, source.dataSourceOrcamentoGeralBarras, "Orçamento da receita e despesa (€)", Cor)
        SimplePieChart(graficoCircular, source.dataSourceOrcamentoGeralCircular, "Orçamento da receita e despesa (€)", CorCircular)

    End Sub

    Private Sub SimplePieChart(container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)
        Dim Gid As String = Guid.NewGuid().ToString()
        ' SID2 belongs only to the donut, so replacing it drops just the old donut entry and
        ' leaves the bar chart's entry in place.
        If SID2 IsNot Nothing Then SessionH.GrafSession.Remove(SID2)
        SID2 = Gid
        SessionH.GrafSession(Gid) = New GraphCache()
        SessionH.GrafSession(Gid).DataSource = dtSource
        SessionH.GrafSession(Gid).Titutlo = titulo
        SessionH.GrafSession(Gid).Cor = cor
        SessionH.GrafSession(Gid).GWidth = container.Width
        SessionH.GrafSession(Gid).GHeight = container.Height

        ' The donut page is handed only the GUID, so every field it needs must already be on the
        ' cache entry at this point.
        container.Path = "WebComponent/Graph/Orcamento/DonutGraphGeral.aspx?ID_Graf=" & Gid
        container.Update()
    End Sub


    Private Sub SimpleBarChart(container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)
        Dim Gid As String = Guid.NewGuid().ToString()
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = Gid
        SessionH.GrafSession(Gid) = New GraphCache()
        SessionH.GrafSession(Gid).DataSource = dtSource
        SessionH.GrafSession(Gid).Titutlo = titulo
        SessionH.GrafSession(Gid).Cor = cor
        SessionH.GrafSession(Gid).GWidth = container.Width
        SessionH.GrafSession(Gid).GHeight = container.Height

        container.Path = "WebComponent/Graph/Orcamento/SingleBarGraphGeral.aspx?ID_Graf=" & Gid
        container.Update()
    End Sub


    Public Function GetImagensPNG() As List(Of Byte())

        Dim Lst As List(Of Byte()) = New List(Of Byte())
        Lst.Add(GetImagemPng(SID1))
        ' Index 0 is the bar chart and index 1 the donut. Either slot is Nothing when its entry or
        ' image is missing, so callers must check each element.
        Lst.Add(GetImagemPng(SID2))
        Return Lst

    End Function


    ''' <summary>
    ''' A missing entry or an unset image gives Nothing. Otherwise the data-URL prefix is stripped
    ''' and the rest is decoded from base64, and malformed content throws FormatException.
    ''' </summary>
    Private Function GetImagemPng(ByVal ID As String) As Byte()
        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        End If
        Dim ImagemBase64 As String = SessionH.GrafSession(ID).ImagemBase64Url
        If ImagemBase64 Is Nothing Then
            Return Nothing
        End If
        Dim ImagemBytes As Byte()
        ImagemBase64 = ImagemBase64.Replace("data:image/png;base64,", "")
        ImagemBytes = Convert.FromBase64String(ImagemBase64)
        Return ImagemBytes
    End Function


End Class
