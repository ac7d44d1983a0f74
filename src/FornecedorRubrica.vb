' Shows one bar chart of the amount owed to each supplier and can export it as PNG bytes. Populate
' stores the data, title, colours and size in a session cache entry under a fresh GUID, then
' points the page box at a graph page carrying that key. GetImagensPNG decodes the image later
' stored in the same entry.
Imports Gizmox.WebGUI.Forms.Hosts
Imports System.Drawing
Imports System.Collections.Generic
Public Class FornecedorRubrica

    Dim dtSource As Estatistica

    Private Const Cor As String = "colors:['#c09000','#e2aa00', '#ffc000', '#ffd184', '#ffe0b5']"
    Dim SID1 As String 'ID session do gráfico

    Public Sub Populate(ByVal source As Estatistica)

        SimpleBarChart(Me.graficoBarrasRubrica, source.dataSourceFornecedorRubrica, "Montante por pagar a cada fornecedor (€)", Cor)

    End Sub

    Private Sub SimpleBarChart(ByVal container As AspPageBox, ByVal dtSource As List(Of GraphCache.Info), titulo As String, cor As String)

        Dim ID_Grafico As String = Guid.NewGuid.ToString() 'Gerando ID da session para o gráfico
        ' Removing the old key before taking the new one stops repeated Populate calls from piling
        ' up entries in the session.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = ID_Grafico

        SessionH.GrafSession(ID_Grafico) = New GraphCache()
        SessionH.GrafSession(ID_Grafico).DataSource = dtSource
        SessionH.GrafSession(ID_Grafico).Titutlo = titulo
        SessionH.GrafSession(ID_Grafico).Cor = cor
        SessionH.GrafSession(ID_Grafico).GWidth = container.Width
        SessionH.GrafSession(ID_Grafico).GHeight = container.Height
        ' The key reaches the page as the ID_Graf query value; the entry is filled first so it is
        ' complete once the path changes.
        container.Path = "WebComponent/Graph/Fornecedor/SingleBarGraphFornecedorRubrica.aspx?ID_Graf=" + ID_Grafico
        container.Update()

    End Sub

    Public Function GetImagensPNG() As List(Of Byte())

        Dim LstRetrurn As New List(Of Byte())
        LstRetrurn.Add(GetImagemPng(SID1))

        Return LstRetrurn

    End Function

    Private Function GetImagemPng(ID As String) As Byte()
        'Irá buscar o grafico rendereizado (chart.Image) e convertido em base64 na Session
        If SessionH.GrafSession(ID) Is Nothing Then Return Nothing

        Dim ImgBase64 As String = SessionH.GrafSession(ID).ImagemBase64Url
        If ImgBase64 Is Nothing Then Return Nothing
        'Converter o base64 em Byte()
        ImgBase64 = ImgBase64.Replace("data:image/png;base64,", "")
        Dim BImage As Byte() = System.Convert.FromBase64String(ImgBase64)

        Return BImage
    End Function

End Class
