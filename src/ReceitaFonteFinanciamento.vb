''' <summary>
''' Shows the dataSourceReceitaFonteFinanciamento series through the
''' ComboGraphReceitaFonteFinanciamento.aspx page hosted in the AspPageBox.
''' MultipleBarWithAverageLine stores the data and display settings in a new GraphCache entry under
''' a fresh GUID and passes only that GUID to the page. It first replaces whatever entry SID1
''' pointed to before. GetImagensPNG then returns a one-element list holding the PNG bytes decoded
''' from that entry.
''' </summary>
Public Class ReceitaFonteFinanciamento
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
        MultipleBarWithAverageLine(graficoBarrasFonteFinanciamento, source.dataSourceReceitaFonteFinanciamento, "Orçamento da receita e despesa por fonte de financiamento (€)", Cor)
    End Sub

    Private Sub MultipleBarWithAverageLine(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), titulo As String, cor As String)
        Dim SID As String = Guid.NewGuid.ToString()
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = SID
        SessionH.GrafSession(SID) = New GraphCache
        SessionH.GrafSession(SID).DataSource = dtSource
        SessionH.GrafSession(SID).Titutlo = titulo
        SessionH.GrafSession(SID).Cor = cor
        SessionH.GrafSession(SID).GWidth = container.Width
        SessionH.GrafSession(SID).GHeight = container.Height
        container.Path = "WebComponent/Graph/Receita/ComboGraphReceitaFonteFinanciamento.aspx?ID_Graf=" & SID
        container.Update()
    End Sub

    Public Function GetImagensPNG() As List(Of Byte())
        Dim imgList As New List(Of Byte())
        imgList.Add(GetImagemPng(SID1))
        Return imgList
    End Function

    Private Function GetImagemPng(ID As String) As Byte()
        ' Nothing is returned when no entry exists under ID or when its image string is unset;
        ' callers then get a list with one Nothing element, not an empty list.
        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        Else
            Dim img As String = SessionH.GrafSession(ID).ImagemBase64Url
            If img Is Nothing Then
                Return Nothing
            Else
                img = img.Replace("data:image/png;base64,", "")
                Return Convert.FromBase64String(img)
            End If
        End If
    End Function


End Class
