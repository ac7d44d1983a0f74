''' <summary>
''' Draws one multi-bar chart with an average line from an Estatistica source. It stores the data,
''' title, colours and container size in a new GraphCache entry in SessionH.GrafSession under a
''' fresh GUID key, then points the container's page at that key through the ID_Graf query string.
''' SID1 keeps the key so the next Populate removes the old entry, and GetImagensPNG reads that
''' entry's base64 image back as PNG bytes.
''' </summary>
Public Class SaldoFonteFinanciamento

    Private dtSource As Estatistica
    Private Const Cor As String = "colors:['#c89600','#efb300', '#ffca69', '#ffddad']"
    Private SID1 As String

    Public Sub Populate(ByVal source As Estatistica)

        MultipleBarWithAverageLine(graficoBarrasFonteFinanciamento, source.dataSourceSaldoFonteFinanciamento, "Saldo disponível para pagamento (€)", Cor)
    End Sub

    Private Sub MultipleBarWithAverageLine(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cores As String)


        Dim keyT As String = Guid.NewGuid().ToString()

        ' The previous entry is removed before SID1 is overwritten, so repeated Populate calls
        ' leave one entry for this chart rather than one per call.
        If Me.SID1 IsNot Nothing Then SessionH.GrafSession.Remove(Me.SID1)
        Me.SID1 = keyT

        SessionH.GrafSession(keyT) = New GraphCache()
        SessionH.GrafSession(keyT).DataSource = dtSource
        SessionH.GrafSession(keyT).Titutlo = titulo
        SessionH.GrafSession(keyT).Cor = cores
        SessionH.GrafSession(keyT).GWidth = container.Width
        SessionH.GrafSession(keyT).GHeight = container.Height


        container.Path = "WebComponent/Graph/Saldo/ComboGraphSaldoFonteFinanciamento.aspx?ID_Graf=" + keyT

        container.Update()
    End Sub

    Public Function GetImagensPNG() As List(Of Byte())

        Dim listIMG As New List(Of Byte())

        listIMG.Add(GetImagemPng(Me.SID1))
        Return listIMG
    End Function


    Private Function GetImagemPng(ByVal ID As String) As Byte()

        ' Returns Nothing when there is no cache entry, or when ImagemBase64Url has not been
        ' filled.
        If (SessionH.GrafSession(ID) Is Nothing) Then
            Return Nothing
        End If

        Dim temp As String = SessionH.GrafSession(ID).ImagemBase64Url

        If (temp Is Nothing) Then
            Return Nothing
        End If

        ' The data-URL prefix is stripped so FromBase64String gets only the payload; for example
        ' "data:image/png;base64,AAAA" becomes "AAAA", which decodes to three bytes.
        temp = temp.Replace("data:image/png;base64,", "")
        Return Convert.FromBase64String(temp)

    End Function
End Class
