''' <summary>
''' Draws a bar chart and a donut chart of supplier figures inside hosted web pages, and can later
''' return both charts as PNG bytes. Each chart method stores a GraphCache in SessionH.GrafSession
''' under a fresh GUID key, holding the data, title, colour string and host size, then points the
''' host at a page with that key in its query string. It removes that chart's previous key first, so
''' each chart keeps one session entry. SID1 holds the bar key and SID2 the donut key, and
''' GetImagensPNG reads images back through them.
''' </summary>
Public Class FornecedorGeral

    Private dtSource As Estatistica
    ''' <summary>
    ''' The bar chart takes its colours as a colors array, while the donut below needs them as
    ''' per-slice entries; both are stored unchanged in GraphCache.Cor.
    ''' </summary>
    Private Const Cor As String = "colors:['#E5AC05','#c29734']"
    Private Const CorCircular As String = "slices: [{color: '#E5AC05'}, {color: '#c29734'}]"
    Private SID1, SID2 As String
    Public Sub Populate(ByVal source As Estatistica)
        SimpleBarChart(graficoBarrasVerticaisReceita, source.dataSourceFornecedorGeralBarras, "Fornecedores (€)", Cor)
        SimplePieChart(graficoCircularReceita, source.dataSourceFornecedorGeralCircular, "Fornecedores (€)", CorCircular)
    End Sub
    Private Sub SimplePieChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)
        Dim SID As String = Guid.NewGuid.ToString()
        If SID2 IsNot Nothing Then SessionH.GrafSession.Remove(SID2)
        SID2 = SID
        SessionH.GrafSession(SID) = New GraphCache
        SessionH.GrafSession(SID).DataSource = dtSource
        SessionH.GrafSession(SID).Titutlo = titulo
        SessionH.GrafSession(SID).Cor = cor
        SessionH.GrafSession(SID).GWidth = container.Width
        SessionH.GrafSession(SID).GHeight = container.Height

        container.Path = "WebComponent/Graph/Fornecedor/DonutGraphFornecedorGeral.aspx?ID_Graf=" + SID
        container.Update()
    End Sub
    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)
        Dim SID As String = Guid.NewGuid.ToString()
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = SID
        SessionH.GrafSession(SID) = New GraphCache
        SessionH.GrafSession(SID).DataSource = dtSource
        SessionH.GrafSession(SID).Titutlo = titulo
        SessionH.GrafSession(SID).Cor = cor
        SessionH.GrafSession(SID).GWidth = container.Width
        SessionH.GrafSession(SID).GHeight = container.Height

        container.Path = "WebComponent/Graph/Fornecedor/SingleBarGraphFornecedorGeral.aspx?ID_Graf=" + SID
        container.Update()
    End Sub
    Public Function GetImagensPNG() As List(Of Byte())
        Dim Imagens As New List(Of Byte())
        ' The list order is fixed: the bar image comes first, then the donut image, and either
        ' entry may be Nothing.
        Imagens.Add(GetImagemPng(SID1))
        Imagens.Add(GetImagemPng(SID2))
        Return Imagens
    End Function
    Private Function GetImagemPng(ByVal ID As String) As Byte()
        ' Returns Nothing when no entry exists, or when the entry holds no image string yet.
        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        End If
        Dim ImagemString As String = SessionH.GrafSession(ID).ImagemBase64Url
        If ImagemString Is Nothing Then
            Return Nothing
        End If
        ' Removes the data-URL prefix and turns spaces back into '+', since a '+' sent through URL
        ' or form encoding arrives as a space and would break FromBase64String.
        ImagemString = ImagemString.Replace("data:image/png;base64,", "").Replace(" ", "+")
        Return System.Convert.FromBase64String(ImagemString)
    End Function

End Class
