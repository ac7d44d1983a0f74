' Shows the supplier payment bar chart in two colours, following the same store-then-point flow as
' the other supplier charts. Populate caches the data, title, colours and box size in the session
' graph store under a new GUID and aims the box at a dedicated ASPX page with that GUID.
' GetImagensPNG reads the base64 image URL back from that entry as PNG bytes.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Gizmox.WebGUI.Forms

Public Class FornecedorDisponivel
	Inherits UserControl

#Region " Windows Forms Designer generated code "
    
#End Region

    Dim dtSource As Dashboard.Estatistica


    Private Const Cor As String = "colors:['#e3ab00','#ffd284']"

    Dim SID1 As String

    Public Sub Populate(ByVal source As Dashboard.Estatistica)
        SimpleBarChart(Me.graficoBarrasReceitaDisponivel, source.dataSourceFornecedorDisponibilidade, "Pagamento por fornecedor (€)", Cor)
    End Sub

    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, cor As String)
        Dim ID_Graf = System.Guid.NewGuid().ToString()

        ' SID1 is replaced on every call, so only the latest chart's image can be exported.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = ID_Graf

        SessionH.GrafSession(ID_Graf) = New GraphCache()
        SessionH.GrafSession(ID_Graf).DataSource = dtSource
        SessionH.GrafSession(ID_Graf).Titutlo = titulo
        SessionH.GrafSession(ID_Graf).Cor = cor
        SessionH.GrafSession(ID_Graf).GWidth = container.Width
        SessionH.GrafSession(ID_Graf).GHeight = container.Height

        container.Path = "WebComponent/Graph/Fornecedor/SingleBarGraphFornecedorDisponibilidade.aspx?ID_Graf=" & ID_Graf
        container.Update()
    End Sub

    ''' <summary>
    ''' The list always holds exactly one item, which is Nothing when the key has no entry or no
    ''' image URL yet.
    ''' </summary>
    Public Function GetImagensPNG() As List(Of Byte())
        Dim list As List(Of Byte()) = New List(Of Byte())()

        list.Add(GetImagemPng(SID1))


        Return list
    End Function

    Private Function GetImagemPng(ID As String) As Byte()

        ' The two Nothing checks let the export run before any image URL has been stored,
        ' returning Nothing instead of failing.
        If (SessionH.GrafSession(ID) Is Nothing) Then
            Return Nothing
        End If

        Dim url As String = SessionH.GrafSession(ID).ImagemBase64Url

        If (url Is Nothing) Then
            Return Nothing
        End If

        url = url.Replace("data:image/png;base64,", "")


        Dim bytes As Byte() = System.Convert.FromBase64String(url)

        Return bytes

    End Function

End Class
