''' <summary>
''' Sends a bar chart's data, title, colours and container size to a separate page through a
''' per-session cache entry stored under a new GUID. Later, it turns the base64 image stored on that
''' entry back into PNG bytes. Populate must run before GetImagensPNG, because SID1 holds the only
''' key to the current entry.
''' </summary>
Public Class OrcFonteFinanciamento

    Dim dtSource As Estatistica
    Const Cor As String = "colors:['#2359B8','#7991CF']"
    Private SID1 As String

    Public Sub Populate(ByVal source As Estatistica)

        SimpleBarChart(graficoBarrasFonteFinanciamento, source.dataSourceOrcamentoFonteFinanciamento, "Orçamento da receita e despesa por fonte de financiamento (€)", Cor)

    End Sub

    Private Sub SimpleBarChart(container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)
        Dim Gid As String = Guid.NewGuid().ToString()
        ' Removing the previous entry before SID1 is overwritten stops repeated Populate calls
        ' from leaving unreachable cache entries, so only the latest chart's key is kept.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = Gid
        SessionH.GrafSession(Gid) = New GraphCache()
        SessionH.GrafSession(Gid).DataSource = dtSource
        SessionH.GrafSession(Gid).Titutlo = titulo
        SessionH.GrafSession(Gid).Cor = cor
        SessionH.GrafSession(Gid).GWidth = container.Width
        SessionH.GrafSession(Gid).GHeight = container.Height

        ' The page gets only the GUID in its query string and must find everything else on the
        ' cache entry, which is why the entry is filled before Path is set.
        container.Path = "WebComponent/Graph/Orcamento/ComboGraphFonteFinanciamento.aspx?ID_Graf=" & Gid
        container.Update()
    End Sub

    Public Function GetImagensPNG() As List(Of Byte())

        Dim Lst As List(Of Byte()) = New List(Of Byte())
        ' The list always holds exactly one element, which is Nothing when no entry or image is
        ' stored.
        Lst.Add(GetImagemPng(SID1))
        Return Lst

    End Function

    Private Function GetImagemPng(ByVal ID As String) As Byte()
        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        End If
        Dim ImagemBase64 As String = SessionH.GrafSession(ID).ImagemBase64Url
        If ImagemBase64 Is Nothing Then
            Return Nothing
        End If
        Dim ImagemBytes As Byte()
        ' Strips the PNG data-URL prefix so only the base64 payload is left. A string without the
        ' prefix passes through unchanged, and malformed base64 makes FromBase64String throw
        ' FormatException.
        ImagemBase64 = ImagemBase64.Replace("data:image/png;base64,", "")
        ImagemBytes = Convert.FromBase64String(ImagemBase64)
        Return ImagemBytes
    End Function

End Class
