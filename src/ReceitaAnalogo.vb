''' <summary>
''' Shows the dataSourceReceitaAnalogo series as a single bar chart inside the AspPageBox.
''' SimpleBarChart stores the data, title, colour list and the container's current size in a new
''' GraphCache entry in SessionH.GrafSession, under a fresh GUID. The page URL carries only that
''' GUID. SID1 keeps the latest GUID, so Populate must run before GetImagensPNG. Each Populate
''' removes the previous entry first, so the control holds at most one entry at a time.
''' </summary>
Public Class ReceitaAnalogo
    Inherits Gizmox.WebGUI.Forms.UserControl

    Dim dtSource As Estatistica
    Const Cor As String = "colors:['#669B46','#A0C193', '#bed5b4']"
    Dim SID1 As String

    Public Sub new()

        ' Este método é exigido pelo Windows Form Designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().

    End Sub


    Public Sub Populate(source As Estatistica)
        SimpleBarChart(graficoBarrasAnalogo, source.dataSourceReceitaAnalogo, "Receita análogo (€)", Cor)
    End Sub

    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), titulo As String, cor As String)
        Dim SID As String = Guid.NewGuid.ToString()
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = SID
        SessionH.GrafSession(SID) = New GraphCache
        SessionH.GrafSession(SID).DataSource = dtSource
        SessionH.GrafSession(SID).Titutlo = titulo
        SessionH.GrafSession(SID).Cor = cor
        SessionH.GrafSession(SID).GWidth = container.Width
        SessionH.GrafSession(SID).GHeight = container.Height
        container.Path = "WebComponent/Graph/Receita/SingleBarGraphReceitaAnalogo.aspx?ID_Graf=" & SID
        container.Update()

    End Sub

    Public Function GetImagensPNG() As List(Of Byte())
        Dim imgList As New List(Of Byte())
        imgList.Add(GetImagemPng(SID1))
        Return imgList
    End Function

    Private Function GetImagemPng(ID As String) As Byte()
        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        Else
            Dim img As String = SessionH.GrafSession(ID).ImagemBase64Url
            If img Is Nothing Then
                Return Nothing
            Else
                ' Strips the PNG data URL prefix so only the base64 payload is decoded; every four
                ' payload characters yield three bytes.
                img = img.Replace("data:image/png;base64,", "")
                Return Convert.FromBase64String(img)
            End If
        End If
    End Function
End Class
