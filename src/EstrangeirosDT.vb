' Shows how foreigners are spread by nationality, as a graph and as a sorted list. Each
' nationality id is turned into its name, and the values of ids that share a name are added
' together. The merged totals are stored in the session under a new key, which the embedded graph
' page receives in its URL.
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports System.Linq
Imports System.Collections.Generic

Imports System.Web.HttpContext
Imports System.Web.Caching

Public Class EstrangeirosDT

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Populate(dataSource As Dictionary(Of Integer, Integer))

        ' A fresh GUID on each call gives every call its own graph entry in the session.
        Dim strKey As String = Guid.NewGuid().ToString()

        ' This counts the incoming ids, so it can be higher than the number of merged names listed
        ' below.
        Me.lblNumNacionalides.Text = "Número de nacionalidades: " & dataSource.Keys.Count

        Dim DicGraph As New Dictionary(Of String, Double)

        For Each nac In dataSource
            Dim nome As String = New InovarDal.DALMISI.Nacionalidade_Misi(nac.Key).Nacionalidade
            ' If ids 5→3 and 9→2 resolve to the same name, that name ends up with 5.
            If DicGraph.ContainsKey(nome) Then DicGraph(nome) += CDbl(nac.Value) Else DicGraph(nome) = CDbl(nac.Value)
        Next

        Dim info As New GraphCache.Info
        info.DicValues = DicGraph

        SessionH.GrafSession(strKey) = New GraphCache()
        SessionH.GrafSession(strKey).DataSource = New List(Of GraphCache.Info) From {info}
        SessionH.GrafSession(strKey).Titutlo = ""
        SessionH.GrafSession(strKey).GWidth = AspPageBox1.Width
        SessionH.GrafSession(strKey).GHeight = AspPageBox1.Height

        AspPageBox1.Path = "WebComponent/Graph/TreeGraphBlack.aspx?ID_Graf=" & strKey

        pnlListaNacionalidades.Controls.Clear()
        ' Rows are added in ascending order of value.
        For Each i In (From x In DicGraph Order By x.Value Select x).ToList
            Dim Item As New ctrlLinhaNac(i.Key, CStr(i.Value))
            Item.Dock = DockStyle.Top
            pnlListaNacionalidades.Controls.Add(Item)
        Next
    End Sub

End Class
