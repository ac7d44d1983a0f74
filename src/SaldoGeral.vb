''' <summary>
''' Draws two views of the same balance, a bar chart and a donut chart, from an Estatistica source.
''' Each chart gets its own GraphCache entry in SessionH.GrafSession under a new GUID key, and its
''' container's page is pointed at that key through the ID_Graf query string. SID1 holds the bar
''' chart's key and SID2 holds the donut's key. GetImagensPNG uses both keys to turn each entry's
''' stored base64 image into PNG bytes.
''' </summary>
Public Class SaldoGeral

    Private dtSource As Estatistica
    Private Const Cor As String = "colors:['#d49f00','#ffc100', '#ffdaa1']"
    Private Const CorCircular As String = "slices: [{color: '#e2aa00'}, {color: '#ffd184'}]"

    Private SID1 As String
    Private SID2 As String

    Public Sub Populate(ByVal source As Estatistica)
        SimpleBarChart(graficoBarrasVerticaisReceita, source.dataSourceSaldoGeralBarras, "Saldo disponível (€)", Cor)
        SimplePieChart(graficoCircularReceita, source.dataSourceSaldoGeralCircular, "Saldo disponível (€)", CorCircular)

    End Sub


    Private Sub SimplePieChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cores As String)

        Dim keyT As String = Guid.NewGuid().ToString()

        ' The key this chart used before is removed from the session before SID2 takes the new
        ' key, so repopulating does not pile up old entries.
        If Me.SID2 IsNot Nothing Then SessionH.GrafSession.Remove(Me.SID2)
        Me.SID2 = keyT
        SessionH.GrafSession(keyT) = New GraphCache()
        SessionH.GrafSession(keyT).DataSource = dtSource
        SessionH.GrafSession(keyT).Titutlo = titulo
        SessionH.GrafSession(keyT).Cor = cores
        SessionH.GrafSession(keyT).GWidth = container.Width
        SessionH.GrafSession(keyT).GHeight = container.Height
        ' The page receives only the GUID, so it finds the data, title, colours and size through
        ' the session entry filled just above.
        container.Path = "WebComponent/Graph/Saldo/DonutGraphSaldoGeral.aspx?ID_Graf=" + keyT
        container.Update()

    End Sub

    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cores As String)
        Dim keytT As String = Guid.NewGuid().ToString()
        ' This works the same way as the pie chart, but through SID1.
        If Me.SID1 IsNot Nothing Then SessionH.GrafSession.Remove(Me.SID1)
        Me.SID1 = keytT
        SessionH.GrafSession(keytT) = New GraphCache()
        SessionH.GrafSession(keytT).DataSource = dtSource
        SessionH.GrafSession(keytT).Titutlo = titulo
        SessionH.GrafSession(keytT).Cor = cores
        SessionH.GrafSession(keytT).GWidth = container.Width
        SessionH.GrafSession(keytT).GHeight = container.Height
        container.Path = "WebComponent/Graph/Saldo/SingleBarGraphSaldoGeral.aspx?ID_Graf=" + keytT
        container.Update()

    End Sub

    Public Function GetImagensPNG() As List(Of Byte())

        Dim listIMG As New List(Of Byte())

        ' The list order is fixed: index 0 is the bar chart (SID1) and index 1 is the donut
        ' (SID2). An entry is Nothing when that chart has no stored image.
        listIMG.Add(GetImagemPng(Me.SID1))
        listIMG.Add(GetImagemPng(Me.SID2))

        Return listIMG
    End Function


    Private Function GetImagemPng(ByVal ID As String) As Byte()

        ' Returns Nothing when the entry is missing or its ImagemBase64Url has not been set.
        ' Otherwise it decodes the base64 text after the data-URL prefix is removed.
        If (SessionH.GrafSession(ID) Is Nothing) Then
            Return Nothing
        End If

        Dim temp As String = SessionH.GrafSession(ID).ImagemBase64Url

        If (temp Is Nothing) Then
            Return Nothing
        End If

        temp = temp.Replace("data:image/png;base64,", "")
        Return Convert.FromBase64String(temp)

    End Function

End Class
