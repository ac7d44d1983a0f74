' Draws one supplier bar chart inside an AspPageBox without rendering it here. The data, title,
' colour list and box size go into a session-wide graph store under a fresh GUID, and the box is
' pointed at an ASPX page that receives that GUID in its query string. Populate starts this.
' GetImagensPNG later turns the base64 data URL found under the same key into PNG bytes.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Gizmox.WebGUI.Forms

Public Class FornecedorAnalogo
	Inherits UserControl

#Region " Windows Forms Designer generated code "

#End Region

    Dim dtSource As Dashboard.Estatistica

    Private Const Cor As String = "colors:['#c09000','#e2aa00', '#ffc000', '#ffd184', '#ffe0b5']"
   
    ''' <summary>
    ''' Key of the store entry this control currently owns; it stays Nothing until the first
    ''' Populate.
    ''' </summary>
    Dim SID1 As String

    Sub Populate(ByVal source As Dashboard.Estatistica)
        SimpleBarChart(Me.graficoBarrasAnalogo, source.dataSourceFornecedorAnalogo, "Fornecedores análogo (€)", Cor)
    End Sub

    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, cor As String)
        Dim ID_Graf = System.Guid.NewGuid().ToString()

        ' Removing the old entry first leaves one entry per control, however often the chart is
        ' redrawn.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = ID_Graf

        SessionH.GrafSession(ID_Graf) = New GraphCache()

        SessionH.GrafSession(ID_Graf).DataSource = dtSource
        SessionH.GrafSession(ID_Graf).Titutlo = titulo
        SessionH.GrafSession(ID_Graf).Cor = cor
        SessionH.GrafSession(ID_Graf).GWidth = container.Width
        SessionH.GrafSession(ID_Graf).GHeight = container.Height

        container.Path = "WebComponent/Graph/Fornecedor/SingleBarGraphFornecedorAnalogo.aspx?ID_Graf=" & ID_Graf
        container.Update()
    End Sub

    Public Function GetImagensPNG() As List(Of Byte())
        Dim list As List(Of Byte()) = New List(Of Byte())()

        list.Add(GetImagemPng(SID1))


        Return list
    End Function

    Private Function GetImagemPng(ID As String) As Byte()

        If (SessionH.GrafSession(ID) Is Nothing) Then
            Return Nothing
        End If

        Dim url As String = SessionH.GrafSession(ID).ImagemBase64Url

        If (url Is Nothing) Then
            Return Nothing
        End If

        ' Only the base64 payload may reach FromBase64String, because the prefix's colon,
        ' semicolon and comma would make it throw.
        url = url.Replace("data:image/png;base64,", "")


        Dim bytes As Byte() = System.Convert.FromBase64String(url)

        Return bytes

    End Function

End Class
