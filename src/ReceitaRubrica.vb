' Builds one bar chart of liquidated and collected revenue by rubric and can return that chart as
' PNG bytes. Populate passes the source's list to SimpleBarChart, which stores it with the title,
' colours and box size in a GraphCache held in SessionH.GrafSession under a fresh key. It then
' points the page box at an ASPX page that carries that key. GetImagensPNG reads the image kept on
' that same entry, so it relies on Populate having run first.
Imports galnevex.Dashboard.Estatistica
Public Class ReceitaRubrica

    Public Sub New()
        InitializeComponent()
    End Sub


    Private dtSource As Estatistica
    Private Const Cor As String = "colors:['#669B46','#A0C193']"

    ''' <summary>
    ''' Key of the session entry this control currently owns; every chart build replaces it.
    ''' </summary>
    Private SID1 As String

    Public Sub Populate(ByVal source As Estatistica)
        SimpleBarChart(graficoBarrasRubrica, source.dataSourceReceitaRubrica, "Receita liquidada e cobrada (€)", Cor)
    End Sub
    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)
        ' Each call keys a new session entry by a fresh GUID and removes the earlier one.
        Dim SID As String = Guid.NewGuid().ToString
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = SID
        SessionH.GrafSession(SID) = New GraphCache()
        SessionH.GrafSession(SID).DataSource = dtSource
        SessionH.GrafSession(SID).Titutlo = titulo
        SessionH.GrafSession(SID).Cor = cor
        SessionH.GrafSession(SID).GWidth = container.Width
        SessionH.GrafSession(SID).GHeight = container.Height

        ' The page finds its data through the ID_Graf query value, so this must be the same key
        ' used for the entry above.
        container.Path = "WebComponent/Graph/Receita/SingleBarGraphReceitaRubrica.aspx?ID_Graf=" & SID
        container.Update()
    End Sub
    Public Function GetImagensPNG() As List(Of Byte())
        Dim lI = New List(Of Byte())
        lI.Add(GetImagemPng(SID1))
        Return lI
    End Function

    Private Function GetImagemPng(ByVal ID As String) As Byte()
        If SessionH.GrafSession(ID) Is Nothing Then Return Nothing
        Dim Imagem As String = SessionH.GrafSession(ID).ImagemBase64Url
        If Imagem Is Nothing Then Return Nothing
        Imagem = Imagem.Replace("data:image/png;base64,", "")
        Return System.Convert.FromBase64String(Imagem)
    End Function

End Class
