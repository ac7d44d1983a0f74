' Draws one bar chart of documents awaiting payment by handing its data to a separate page through
' the session. Populate stores a GraphCache entry under a fresh GUID and points the host box at
' that page, passing the GUID in the query string. GetImagensPNG later reads the chart's PNG back
' from the same entry as bytes, so Populate must run first for SID1 to name an entry.
Imports Gizmox.WebGUI.Forms

Public Class DespesaDisponivel

    Dim dtSource As Estatistica

    Const Cor As String = "colors:['#D26111','#FC6814', '#D9CEC5']"

    ''' <summary>
    ''' Key of this control's current GrafSession entry, replaced on every refresh.
    ''' </summary>
    Dim SID1 As String

    Public Sub Populate(ByVal source As Estatistica)
        SimpleBarChart(graficoBarrasReceitaDisponivel, source.dataSourceDespesaDisponibilidade, "Documentos por pagar (€)", Cor)
    End Sub

    Private Sub SimpleBarChart(ByVal container As Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, cor As String)

        Dim Gid As String = System.Guid.NewGuid.ToString
        ' Removing the previous entry stops repeated refreshes from piling up caches in the
        ' session.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = Gid
        SessionH.GrafSession(Gid) = New GraphCache
        SessionH.GrafSession(Gid).DataSource = dtSource
        SessionH.GrafSession(Gid).Titutlo = titulo
        SessionH.GrafSession(Gid).Cor = cor
        SessionH.GrafSession(Gid).GWidth = container.Width
        SessionH.GrafSession(Gid).GHeight = container.Height

        ' The page finds its data only through ID_Graf, so this must match the key used above.
        container.Path = "WebComponent/Graph/Despesa/SingleBarGraphReceitaDespesaDisponibilidade.aspx?ID_Graf=" & Gid

        container.Update()

    End Sub

    Function GetImagensPNG() As List(Of Byte())
        Dim bt As New List(Of Byte())
        bt.Add(GetImagemPng(SID1))
        Return bt
    End Function


    ''' <summary>
    ''' Returns Nothing when the entry is gone or no image has been stored on it yet.
    ''' </summary>
    Private Function GetImagemPng(ByVal ID As String) As Byte()

        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        End If

        Dim imagemBase64Png As String = SessionH.GrafSession(ID).ImagemBase64Url
        If imagemBase64Png Is Nothing Then
            Return Nothing
        End If

        ' Only the Base64 payload may reach FromBase64String, which throws on malformed text.
        imagemBase64Png = imagemBase64Png.Replace("data:image/png;base64,", "")
        Dim binaryData() As Byte = System.Convert.FromBase64String(imagemBase64Png)

        Return binaryData

    End Function

End Class
