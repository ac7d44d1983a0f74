' Builds a single bar chart of expense per CE: the data, title, colours and box size go into a
' session graph cache under a new GUID, and the page box loads a chart page with that ID.
' GetImagensPNG reads the PNG back using the ID that the last Populate call left in SID1.
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms

Public Class DespesaRubrica
    Private dtSource As Estatistica

    Private Const Cor As String = "colors:['#946A4C','#DA7939', '#C5BABE', '#F39B6D', '#EFB4A2', '#E38144']"

    Public Sub Populate(ByVal source As Estatistica)

        SimpleBarChart(graficoBarrasRubrica, source.dataSourceDespesaRubrica, "Despesa efetuada por CE (€)", Cor)


    End Sub

    Dim SID1 As String

    'Gráfico de Barras Simples
    Private Sub SimpleBarChart(container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String, cor As String)
        Dim GID = Guid.NewGuid().ToString
        ' Only the latest chart's entry is kept; the previous one is removed before SID1 is
        ' overwritten.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = GID
        SessionH.GrafSession(GID) = New GraphCache
        SessionH.GrafSession(GID).DataSource = dtSource
        SessionH.GrafSession(GID).Titutlo = titulo
        SessionH.GrafSession(GID).Cor = cor
        SessionH.GrafSession(GID).GWidth = container.Width
        SessionH.GrafSession(GID).GHeight = container.Height

        ' Only the GUID goes in the query string; all other chart settings travel through the
        ' session entry filled above.
        container.Path = "WebComponent/Graph/Despesa/SingleBarGraphDespesaRubrica.aspx?ID_Graf=" & GID
        container.Update()


    End Sub

    Public Function GetImagensPNG() As List(Of Byte())
        Dim bytesLst As New List(Of Byte())
        bytesLst.Add(GetImagemPng(SID1))
        Return bytesLst


    End Function

    Private Function GetImagemPng(ByVal ID As String) As Byte()
        ' A missing entry or image gives Nothing, not an error, so GetImagensPNG's list can hold a
        ' Nothing item.
        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        End If
        Dim ImageString = SessionH.GrafSession(ID).ImagemBase64Url
        If ImageString Is Nothing Then
            Return Nothing
        End If
        ImageString = ImageString.Replace("data:image/png;base64,", "")

        Return System.Convert.FromBase64String(ImageString)

    End Function

End Class
