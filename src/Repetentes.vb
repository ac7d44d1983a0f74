' Turns a map of school-year keys to repeater counts into two charts and two detail lists. Each
' year becomes a bar in the "Ano" chart and a row in lDetails2. Counts summed per education level
' feed the "Ciclo" donut chart and lDetails1. Each chart gets its data from a GraphCache stored in
' the session under a new GUID, which the hosted ASPX page reads from its ID_Graf query value. The
' detail panels open ShowDetails with the matching list, so Populate must run before either click.
Option Strict On
Imports InovarDal
Imports System.Linq

Public Class Repetentes
    Private lDetails1 As List(Of Tuple(Of String, String))
    Private lDetails2 As List(Of Tuple(Of String, String))

    Public Sub Populate(lDS As Dictionary(Of Integer, Integer))
        lDetails1 = New List(Of Tuple(Of String, String))
        lDetails2 = New List(Of Tuple(Of String, String))

        pnlDetalhe1.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe2.BackgroundImageLayout = ImageLayout.Stretch
        pnlDetalhe1.BackgroundImage = CType(MyResources.GetIcon(MyResourcesIcons.table), Gizmox.WebGUI.Common.Resources.ResourceHandle)
        pnlDetalhe2.BackgroundImage = CType(MyResources.GetIcon(MyResourcesIcons.table), Gizmox.WebGUI.Common.Resources.ResourceHandle)
        Dim l1 As New List(Of GraphCache.Info)
        Dim l2 As New List(Of GraphCache.Info)
        Dim d As New Dictionary(Of Integer, Integer)
        ' Ordering by key fixes the order of the bars and of lDetails2; SimpleBarChart's DontSort
        ' keeps that order.
        For Each k_v In lDS.OrderBy(Function(x) x.Key)
            Dim cur As New DALIDENT.NomeAnoEscolar(k_v.Key)
            ' Sums years that share a level, e.g. two years of one level with 3 and 2 repeaters
            ' give that level 5.
            If d.ContainsKey(cur.Fk_NivelEnsino) Then
                d(cur.Fk_NivelEnsino) += k_v.Value
            Else
                d(cur.Fk_NivelEnsino) = k_v.Value
            End If
            l2.Add(New GraphCache.Info() With {.SerieName = cur.NomeAbreviadoParaTurma, .DicValues = New Dictionary(Of String, Double) From {{"N.º repetentes", k_v.Value}}})
            lDetails2.Add(Tuple.Create(cur.NomeAbreviadoParaTurma, k_v.Value.ToString))
        Next

        For Each k_v In d
            Dim ctrlE As New DALMISI.NivelEnsino(k_v.Key)
            Dim txt As String = ctrlE.Abreviatura
            ' Only the SEC and PRE abbreviations get longer labels; any other abbreviation is
            ' shown as stored.
            If txt = "SEC" Then
                txt = "Secundário"
            End If
            If txt = "PRE" Then
                txt = "Pré"
            End If
            ' The series name and its single value key share the same label.
            l1.Add(New GraphCache.Info() With {.SerieName = txt, .DicValues = New Dictionary(Of String, Double) From {{txt, k_v.Value}}})
            lDetails1.Add(Tuple.Create(txt, k_v.Value.ToString))
        Next

        SimplePieChart(AspPageBox1, l1, "Ciclo")
        SimpleBarChart(AspPageBox2, l2, "Ano")
    End Sub

    Private Sub SimplePieChart(container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        ' A fresh GUID per call gives each render its own session entry, so the two charts never
        ' overwrite each other.
        Dim gid As String = Guid.NewGuid.ToString
        SessionH.GrafSession(gid) = New GraphCache
        SessionH.GrafSession(gid).DataSource = dtSource
        SessionH.GrafSession(gid).Titutlo = titulo
        SessionH.GrafSession(gid).GWidth = container.Width
        SessionH.GrafSession(gid).GHeight = container.Height

        container.Path = "WebComponent/Graph/DonutGraphDTBlack.aspx?ID_Graf=" & gid
        container.Update()
    End Sub
    Private Sub SimpleBarChart(container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        Dim gid As String = Guid.NewGuid.ToString
        SessionH.GrafSession(gid) = New GraphCache
        SessionH.GrafSession(gid).DontSort = True
        SessionH.GrafSession(gid).DataSource = dtSource
        SessionH.GrafSession(gid).Titutlo = titulo
        SessionH.GrafSession(gid).GWidth = container.Width
        SessionH.GrafSession(gid).GHeight = container.Height

        container.Path = "WebComponent/Graph/SingleBarGraphDTBlack.aspx?ID_Graf=" & gid
        container.Update()
    End Sub

    ''' <summary>
    ''' Shows the list built by the last Populate; the list is Nothing if Populate has not run.
    ''' </summary>
    Private Sub pnlDetalhe1_Click(sender As Object, e As EventArgs) Handles pnlDetalhe1.Click
        Dim show As New ShowDetails()
        show.Populate(lDetails1)
        show.Show()
    End Sub

    Private Sub pnlDetalhe2_Click(sender As Object, e As EventArgs) Handles pnlDetalhe2.Click
        Dim show As New ShowDetails()
        show.Populate(lDetails2)
        show.Show()
    End Sub
End Class
