''' <summary>
''' Shows the dataSourceReceitaDisponibilidade series as a single bar chart, served by
''' SingleBarGraphReceitaReceitaDisponibilidade.aspx, which receives only a GUID in the ID_Graf
''' query string. The data, title, colour list and the container's current width and height reach
''' the page through a GraphCache entry stored under that GUID in SessionH.GrafSession. SID1 holds
''' the GUID of the latest entry, and GetImagensPNG reads the image back through it, so Populate has
''' to be called first.
''' </summary>
Public Class ReceitaDisponivel
    Inherits Gizmox.WebGUI.Forms.UserControl

    Dim dtSource As Estatistica
    Const Cor As String = "colors:['#568736','#68a242', '#eaf2e7','#90bb7a']"
    Dim SID1 As String

    Public Sub new()

        ' Este método é exigido pelo Windows Form Designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().

    End Sub

    Public Sub Populate(source As Estatistica)
        SimpleBarChart(graficoBarrasReceitaDisponivel, source.dataSourceReceitaDisponibilidade, "Disponibilidade do orçamento da receita (€)", Cor)
    End Sub

    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), titulo As String, cor As String)
        Dim SID As String = Guid.NewGuid.ToString()
        ' Drops the previous chart's entry before registering the new one, so repeated Populate
        ' calls do not pile up entries in the session store.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = SID
        SessionH.GrafSession(SID) = New GraphCache
        SessionH.GrafSession(SID).DataSource = dtSource
        SessionH.GrafSession(SID).Titutlo = titulo
        SessionH.GrafSession(SID).Cor = cor
        SessionH.GrafSession(SID).GWidth = container.Width
        SessionH.GrafSession(SID).GHeight = container.Height
        container.Path = "WebComponent/Graph/Receita/SingleBarGraphReceitaReceitaDisponibilidade.aspx?ID_Graf=" & SID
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
                img = img.Replace("data:image/png;base64,", "")
                Return Convert.FromBase64String(img)
            End If
        End If

    End Function
    
End Class
