' Shows the supplier obligations chart through a combo-graph ASPX page. Populate stores the data,
' title, five-colour list and box size in the session graph store under a new GUID and points the
' box at that page. GetImagensPNG decodes the base64 data URL kept under the same key into PNG
' bytes.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Gizmox.WebGUI.Forms

Public Class FornecedorFonteFinanciamento
	Inherits UserControl

#Region " Windows Forms Designer generated code "
#End Region

    Dim dtSource As Dashboard.Estatistica

    Private Const Cor As String = "colors:['#c09000','#e2aa00', '#ffc000', '#ffd184', '#ffe0b5']"

    Dim SID1 As String

    Public Sub Populate(ByVal source As Dashboard.Estatistica)
        MultipleBar(Me.graficoBarrasFonteFinanciamento, source.dataSourceFornecedorFonteFinanciamento, "Obrigação por fornecedor(€)", Cor)
    End Sub

    ''' <summary>
    ''' The chart's form is chosen only by the page named in Path; this method just stores settings
    ''' and points the box at that page.
    ''' </summary>
    Private Sub MultipleBar(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, cor As String)

        ' A new GUID on each call gives every draw its own store entry and page URL.
        Dim ID_Graf = System.Guid.NewGuid().ToString()

        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = ID_Graf

        SessionH.GrafSession(ID_Graf) = New GraphCache()
        SessionH.GrafSession(ID_Graf).DataSource = dtSource
        SessionH.GrafSession(ID_Graf).Titutlo = titulo
        SessionH.GrafSession(ID_Graf).Cor = cor
        ' The box's size is copied at this moment, so a later resize is not reflected until
        ' Populate runs again.
        SessionH.GrafSession(ID_Graf).GWidth = container.Width
        SessionH.GrafSession(ID_Graf).GHeight = container.Height

        container.Path = "WebComponent/Graph/Fornecedor/ComboGraphFornecedorFonteFinanciamento.aspx?ID_Graf=" & ID_Graf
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

        ' For example, "data:image/png;base64,QUJD" becomes "QUJD", which decodes to three bytes.
        url = url.Replace("data:image/png;base64,", "")


        Dim bytes As Byte() = System.Convert.FromBase64String(url)

        Return bytes

    End Function
End Class
