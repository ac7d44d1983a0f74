''' <summary>
''' Shows one bar chart of analogous expense data. It stores a chart description in the session's
''' GraphCache store under a fresh GUID, then points an embedded page box at an ASPX page that gets
''' that GUID in its query string. SID1 keeps the current key, so GetImagensPNG can later read back
''' the PNG held as a base64 data URL on that same cache entry.
''' </summary>
Public Class DespesaAnalogo
    Inherits Gizmox.WebGUI.Forms.UserControl
    Dim dtSource As Estatistica
    Const Cor = "colors:['#D05812', '#FE7310', '#D1BEB9']"
    Dim SID1 As String

    Public Sub Populate(ByVal source As Estatistica)
        SimpleBarChart(graficoBarrasAnalogo, source.dataSourceDespesaAnalogo, "Despesa análogo (€)", Cor)
    End Sub

    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)

        Dim ID_Graf As String = System.Guid.NewGuid().ToString()
        ' Removes the previous cache entry before replacing the key, so each redraw leaves only
        ' this control's latest chart in the session.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = ID_Graf

        galnevex.Dashboard.SessionH.GrafSession(ID_Graf) = New GraphCache
        Dashboard.SessionH.GrafSession(ID_Graf).DataSource = dtSource
        Dashboard.SessionH.GrafSession(ID_Graf).Titutlo = titulo
        Dashboard.SessionH.GrafSession(ID_Graf).Cor = cor
        Dashboard.SessionH.GrafSession(ID_Graf).GWidth = container.Width
        Dashboard.SessionH.GrafSession(ID_Graf).GHeight = container.Height


        container.Path = "WebComponent/Graph/Despesa/SingleBarGraphDespesaAnalogo.aspx?ID_Graf=" & ID_Graf
        container.Update()

    End Sub

    Public Function GetImagensPNG() As List(Of Byte())
        Dim retorno As New List(Of Byte())

        retorno.Add(GetImagemPng(SID1))

        Return retorno
    End Function

    Private Function GetImagemPng(ByVal ID As String) As Byte()
        If Dashboard.SessionH.GrafSession(ID) Is Nothing Then Return Nothing

        Dim imagemBase64Url As String = Dashboard.SessionH.GrafSession(ID).ImagemBase64Url

        ' A missing entry and a missing image both give Nothing, which GetImagensPNG still adds to
        ' its list.
        If imagemBase64Url Is Nothing Then Return Nothing

        imagemBase64Url = imagemBase64Url.Replace("data:image/png;base64,", "")

        Return Convert.FromBase64String(imagemBase64Url)
    End Function
End Class
