''' <summary>
''' Draws a single bar chart of the available balance for each rubric from an Estatistica source.
''' The series, title, colours and container size go into a GraphCache entry in SessionH.GrafSession
''' under a new GUID key. The container's page gets that key through ID_Graf. SID1 remembers the key
''' so the old entry is dropped on repopulation, and so GetImagensPNG can decode the stored image.
''' </summary>
Public Class SaldoRubrica

    Private dtSource As Estatistica
    Private Const Cor As String = "colors:['#d39e00', '#ffc000', '#ffd9a0']"

    Private SID1 As String
    Public Sub Populate(ByVal source As Estatistica)

        SimpleBarChart(graficoBarrasRubrica, source.dataSourceSaldoRubrica, "Saldo disponível por rubrica (€)", Cor)

    End Sub

    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cores As String)
        ' On the first call SID1 is Nothing and nothing is removed. On later calls the earlier
        ' chart's entry is discarded.
        If Me.SID1 IsNot Nothing Then
            SessionH.GrafSession.Remove(Me.SID1)
        End If
        Dim keytT As String = Guid.NewGuid().ToString()
        Me.SID1 = keytT
        SessionH.GrafSession(keytT) = New GraphCache()
        SessionH.GrafSession(keytT).DataSource = dtSource
        SessionH.GrafSession(keytT).Titutlo = titulo
        SessionH.GrafSession(keytT).Cor = cores
        SessionH.GrafSession(keytT).GWidth = container.Width
        SessionH.GrafSession(keytT).GHeight = container.Height
        container.Path = "WebComponent/Graph/Saldo/SingleBarGraphSaldoRubrica.aspx?ID_Graf=" + keytT
        container.Update()

    End Sub

    Public Function GetImagensPNG() As List(Of Byte())

        Dim listIMG As New List(Of Byte())

        ' The result always has exactly one element, which may be Nothing when no image is stored.
        listIMG.Add(GetImagemPng(Me.SID1))

        Return listIMG
    End Function


    Private Function GetImagemPng(ByVal ID As String) As Byte()

        If (SessionH.GrafSession(ID) Is Nothing) Then
            Return Nothing
        End If

        Dim temp As String = SessionH.GrafSession(ID).ImagemBase64Url

        If (temp Is Nothing) Then
            Return Nothing
        End If

        ' Only the exact "data:image/png;base64," prefix is stripped, so any other prefix would be
        ' left in the text passed to FromBase64String.
        temp = temp.Replace("data:image/png;base64,", "")
        Return Convert.FromBase64String(temp)

    End Function
End Class
