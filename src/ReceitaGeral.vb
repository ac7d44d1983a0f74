''' <summary>
''' Shows two charts comparing liquidated and received revenue. For each chart it stores the data,
''' title, colours and size in the session graph cache under a new GUID key, then points a hosted
''' ASP page at that key. SID1 holds the bar chart's key and SID2 the pie chart's, so populating
''' again removes the previous cache entries. GetImagensPNG reads back the PNG images the pages
''' stored, bar chart first, then pie chart.
''' </summary>
Public Class ReceitaGeral
    Private dtSource As Estatistica
    ''' <summary>
    ''' The colour options are passed to the chart page as script fragments: the bar chart takes a
    ''' colors array, and the pie chart takes per-slice colours.
    ''' </summary>
    Private Const Cor As String = "colors:['#669B46','#A0C193']"
    Private Const CorCircular As String = "slices: [{color: '#669B46'}, {color: '#A0C193'}]"

    Private SID1 As String
    Private SID2 As String

    Public Sub Populate(source As Estatistica)
        SimpleBarChart(Me.graficoBarrasVerticaisReceita,
                      source.dataSourceReceitaGeralBarras,
                      "Comparação entre receita liquidada e recebida (€)", Cor)


        SimplePieChart(Me.graficoCircularReceita,
                       source.dataSourceReceitaGeralCircular,
                       "Comparação entre receita liquidada e recebida (€)", CorCircular)
    End Sub

    Private Sub SimplePieChart(container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String, cor As String)
        Dim id_session As String = Guid.NewGuid.ToString

        ' Drops the cache entry of the previous pie chart, so calling Populate again does not
        ' leave the old entry behind.
        If SID2 IsNot Nothing Then SessionH.GrafSession.Remove(SID2)
        SID2 = id_session
        SessionH.GrafSession(id_session) = New GraphCache
        SessionH.GrafSession(id_session).DataSource = dtSource
        SessionH.GrafSession(id_session).Titutlo = titulo
        SessionH.GrafSession(id_session).Cor = cor
        SessionH.GrafSession(id_session).GWidth = container.Width
        SessionH.GrafSession(id_session).GHeight = container.Height

        container.Path = "WebComponent/Graph/Receita/DonutGraphReceitaGeral.aspx?ID_Graf=" & id_session

        container.Update()
    End Sub

    Private Sub SimpleBarChart(container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String, cor As String)
        Dim id_session As String = Guid.NewGuid.ToString

        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = id_session
        SessionH.GrafSession(id_session) = New GraphCache
        SessionH.GrafSession(id_session).DataSource = dtSource
        SessionH.GrafSession(id_session).Titutlo = titulo
        SessionH.GrafSession(id_session).Cor = cor
        SessionH.GrafSession(id_session).GWidth = container.Width
        SessionH.GrafSession(id_session).GHeight = container.Height

        container.Path = "WebComponent/Graph/Receita/SingleBarGraphReceitaGeral.aspx?ID_Graf=" & id_session

        container.Update()
    End Sub

    Public Function GetImagensPNG() As List(Of Byte())
        Dim toR As New List(Of Byte())

        toR.Add(GetImagemPng(Me.SID1))
        toR.Add(GetImagemPng(Me.SID2))

        Return toR
    End Function

    Private Function GetImagemPng(ID As String) As Byte()
        Dim imgBase64Url As String
        ' Returns Nothing when the key has no cache entry or the page has not stored an image yet,
        ' so the returned list holds Nothing in that position.
        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        End If
        imgBase64Url = SessionH.GrafSession(ID).ImagemBase64Url

        If imgBase64Url Is Nothing Then
            Return Nothing
        End If

        ' Strips the data-URL prefix so that only the base64 payload reaches FromBase64String.
        imgBase64Url = imgBase64Url.Replace("data:image/png;base64,", "")

        Return Convert.FromBase64String(imgBase64Url)

    End Function
End Class
