' Builds one balance bar chart and can return it as PNG bytes, with both steps sharing a single
' session cache entry. Populate hands the source's analogous-balance list to SimpleBarChart.
' SimpleBarChart fills a GraphCache keyed by a new GUID and sends that key to the hosted page as
' ID_Graf. GetImagensPNG reads the stored image from that entry.
Imports galnevex.Dashboard.Estatistica
Public Class SaldoAnalogo

    Public Sub New()
        InitializeComponent()
    End Sub


    Private dtSource As Estatistica
    Private Const Cor As String = "colors:['#ecaf05', '#ffd205', '#ffd9a0']"

    Private SID1 As String

    Public Sub Populate(ByVal source As Estatistica)
        SimpleBarChart(graficoBarrasAnalogo, source.dataSourceSaldoAnalogo, "Saldo (€)", Cor)
    End Sub
    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)
        Dim SID As String = Guid.NewGuid().ToString
        ' The old key is removed before the new one is stored, so this path leaves at most one
        ' cache entry per control instance.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = SID
        SessionH.GrafSession(SID) = New GraphCache()
        SessionH.GrafSession(SID).DataSource = dtSource
        SessionH.GrafSession(SID).Titutlo = titulo
        SessionH.GrafSession(SID).Cor = cor
        ' Width and height are read when the chart is built, so later resizing of the box does not
        ' reach the cached entry.
        SessionH.GrafSession(SID).GWidth = container.Width
        SessionH.GrafSession(SID).GHeight = container.Height

        container.Path = "WebComponent/Graph/Saldo/SingleBarGraphSaldoAnalogo.aspx?ID_Graf=" & SID
        container.Update()
    End Sub
    Public Function GetImagensPNG() As List(Of Byte())
        Dim lI = New List(Of Byte())
        ' The list always holds exactly one item, which is Nothing when the entry or its image is
        ' missing.
        lI.Add(GetImagemPng(SID1))
        Return lI
    End Function

    Private Function GetImagemPng(ByVal ID As String) As Byte()
        If SessionH.GrafSession(ID) Is Nothing Then Return Nothing
        Dim Imagem As String = SessionH.GrafSession(ID).ImagemBase64Url
        If Imagem Is Nothing Then Return Nothing
        Imagem = Imagem.Replace("data:image/png;base64,", "")
        Return System.Convert.FromBase64String(Imagem)

    End Function

End Class
