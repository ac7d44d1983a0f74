' Shows the balance available for payment as one bar chart and can export it as PNG bytes.
' Populate feeds the source's list to SimpleBarChart, which caches data, title, colours and box
' size under a new GUID in SessionH.GrafSession. It then loads the ASPX page with that GUID.
' GetImagensPNG turns the Base64 image on the current entry into bytes.
Imports galnevex.Dashboard.Estatistica
Public Class SaldoDisponivel

    Public Sub New()
        InitializeComponent()
    End Sub


    Private dtSource As Estatistica
    Private Const Cor As String = "colors:['#d49f00','#ffc100', '#ffdaa1']"


    ''' <summary>
    ''' Holds the GUID of the latest entry, which GetImagensPNG looks up.
    ''' </summary>
    Private SID1 As String

    Public Sub Populate(ByVal source As Estatistica)
        SimpleBarChart(graficoBarrasReceitaDisponivel, source.dataSourceSaldoDisponibilidade, "Saldo disponivel para pagamento (€)", Cor)
    End Sub
    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)
        Dim SID As String = Guid.NewGuid().ToString
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = SID
        SessionH.GrafSession(SID) = New GraphCache()
        SessionH.GrafSession(SID).DataSource = dtSource
        SessionH.GrafSession(SID).Titutlo = titulo
        SessionH.GrafSession(SID).Cor = cor
        SessionH.GrafSession(SID).GWidth = container.Width
        SessionH.GrafSession(SID).GHeight = container.Height

        container.Path = "WebComponent/Graph/Saldo/SingleBarGraphSaldoDisponibilidade.aspx?ID_Graf=" & SID
        container.Update()
    End Sub
    Public Function GetImagensPNG() As List(Of Byte())
        Dim lI = New List(Of Byte())
        lI.Add(GetImagemPng(SID1))
        Return lI
    End Function

    Private Function GetImagemPng(ByVal ID As String) As Byte()
        If SessionH.GrafSession(ID) Is Nothing Then Return Nothing
        Dim Imagem As String = SessionH.GrafSession(ID).ImagemBase64Url
        If Imagem Is Nothing Then Return Nothing
        ' The data-URL prefix is removed so only Base64 text reaches FromBase64String; text that
        ' is not valid Base64 makes it throw a FormatException.
        Imagem = Imagem.Replace("data:image/png;base64,", "")
        Return System.Convert.FromBase64String(Imagem)
    End Function

End Class
