' Shows one bar chart of revenue and expense budget by rubric and can hand that chart back as PNG
' bytes. Populate passes the rubric data to SimpleBarChart, which stores a GraphCache entry in the
' session graph store under a fresh GUID and points the page box at an ASPX page carrying that
' GUID. GetImagensPNG later reads the entry's base64 image URL, which the code here does not set,
' and decodes it.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports Gizmox.WebGUI.Common.Enums
Imports Gizmox.WebGUI.Common.Interfaces
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Forms.Hosts
Imports galnevex.Dashboard.Shared

Public Class OrcRubrica
    Inherits UserControl
    Dim dtSource As Estatistica
    Private Const Cor As String = "colors:['#2359B8','#7991CF']"

    ''' <summary>
    ''' Session key of the current chart entry; Nothing until SimpleBarChart first runs.
    ''' </summary>
    Private SID1 As String

    Sub New()
        InitializeComponent()
    End Sub

    Public Sub Populate(ByVal source As Estatistica)
        SimpleBarChart(graficoBarrasRubrica, source.dataSourceOrcamentoRubrica, "Orçamento da receita e despesa por rubrica (€)", Cor)
    End Sub

    Private Sub SimpleBarChart(ByVal container As AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String, ByVal cor As String)
        Dim G = Guid.NewGuid.ToString
        ' Removes the previous chart's entry so repeated Populate calls do not pile up entries in
        ' the session store.
        If SID1 IsNot Nothing Then SessionH.GrafSession.Remove(SID1)
        SID1 = G
        SessionH.GrafSession(G) = New GraphCache
        SessionH.GrafSession(G).DataSource = dtSource
        SessionH.GrafSession(G).Titutlo = titulo
        SessionH.GrafSession(G).Cor = cor
        SessionH.GrafSession(G).GWidth = container.Width
        SessionH.GrafSession(G).GHeight = container.Height
        ' The page reads the entry back through the ID_Graf query value.
        container.Path = "WebComponent/Graph/Orcamento/SingleBarGraphRubrica.aspx?ID_Graf=" & G
        container.Update()
    End Sub

    ''' <summary>
    ''' Always returns one element, which is Nothing when no image is available.
    ''' </summary>
    Function GetImagensPNG() As List(Of Byte())
        Dim B = New List(Of Byte())
        B.Add(GetImagemPng(SID1))
        Return B
    End Function
    Private Function GetImagemPng(ByVal ID As String) As Byte()
        If SessionH.GrafSession(ID) Is Nothing Then
            Return Nothing
        Else
            Dim U = SessionH.GrafSession(ID).ImagemBase64Url
            If U Is Nothing Then Return Nothing
            ' Only the payload may reach FromBase64String; a URL with another prefix keeps its
            ' header and makes the conversion throw.
            U = U.Replace("data:image/png;base64,", "")
            Return Convert.FromBase64String(U)
        End If
    End Function
End Class
