' Fills two views of the expense budget by phase, a bar chart and a donut chart, each drawn by its
' own page from data left in the session. Each chart method stores a GraphCache entry under a
' fresh GUID, remembers it in its own field, and points its host box at the matching page with
' that GUID. GetImagensPNG then reads both stored images back as PNG bytes, bar chart first, and
' needs Populate to have run beforehand.
Imports Gizmox.WebGUI.Forms

Public Class DespesaGeral

    Dim dtSource As Estatistica

    Const Cor As String = "colors:['#BA5C1D','#D56C27', '#F17D2F', '#F3AA8F', '#F4C7B9']"
    ''' <summary>
    ''' The donut chart takes per-slice colours, so it needs its own format rather than the bar
    ''' list.
    ''' </summary>
    Const CorCircular As String = "slices: [{color: '#BA5C1D'}, {color: '#D56C27'}, {color: '#F17D2F'}, {color: '#F3AA8F'}, {color: '#F4C7B9'}]"

    ''' <summary>
    ''' SID1 keys the bar chart entry and SID2 the donut entry; keeping them separate lets each
    ''' refresh drop only its own old entry.
    ''' </summary>
    Dim SID1 As String
    Dim SID2 As String

    Public Sub Populate(ByVal source As Estatistica)
        SimpleBarChart(graficoBarrasVerticaisReceita, source.dataSourceDespesaGeralBarras, "Orçamento da despesa por fase (€)", Cor)
        SimplePieChart(graficoCircularReceita, source.dataSourceDespesaGeralCircular, "Orçamento da despesa por fase (€)", CorCircular)
    End Sub

    Private Sub SimplePieChart(ByVal container As Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String, cor As String)
        Dim Gid As String = System.Guid.NewGuid.ToString
        ' Only the donut's previous entry is removed here, leaving the bar chart's entry intact.
        If SID2 IsNot Nothing Then SessionH.GrafSession.Remove(SID2)
        SID2 = Gid
        SessionH.GrafSession(Gid) = New GraphCache
        SessionH.GrafSession(Gid).DataSource = dtSource
        SessionH.GrafSession(Gid).Titutlo = titulo
        SessionH.GrafSession(Gid).Cor = cor
        SessionH.GrafSession(Gid).GWidth = container.Width
        SessionH.GrafSession(Gid).GHeight = container.Height

        container.Path = "WebComponent/Graph/Despesa/DonutGraphDespesaGeral.aspx?ID_Graf=" & Gid

        container.Update()
    End Sub

    Private Sub SimpleBarChart(ByVal container As Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, cor As String)

        Dim Gid As String = System.Guid.NewGuid.ToString
        ' Mirrors the donut method, but works on SID1 and the bar chart page.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = Gid
        SessionH.GrafSession(Gid) = New GraphCache
        SessionH.GrafSession(Gid).DataSource = dtSource
        SessionH.GrafSession(Gid).Titutlo = titulo
        SessionH.GrafSession(Gid).Cor = cor
        SessionH.GrafSession(Gid).GWidth = container.Width
        SessionH.GrafSession(Gid).GHeight = container.Height

        container.Path = "WebComponent/Graph/Despesa/SingleBarGraphDespesaGeral.aspx?ID_Graf=" & Gid

        container.Update()

    End Sub

    ''' <summary>
    ''' The order is fixed (bar, then donut), and either item may be Nothing if its image is
    ''' missing.
    ''' </summary>
    Function GetImagensPNG() As List(Of Byte())
        Dim bt As New List(Of Byte())
        bt.Add(GetImagemPng(SID1))
        bt.Add(GetImagemPng(SID2))
        Return bt
    End Function

    Private Function GetImagemPng(ByVal ID As String) As Byte()

        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        End If

        Dim imagemBase64Png As String = SessionH.GrafSession(ID).ImagemBase64Url
        If imagemBase64Png Is Nothing Then
            Return Nothing
        End If

        ' FromBase64String rejects the data URL header, so it is removed first.
        imagemBase64Png = imagemBase64Png.Replace("data:image/png;base64,", "")
        Dim binaryData() As Byte = System.Convert.FromBase64String(imagemBase64Png)

        Return binaryData

    End Function

End Class
