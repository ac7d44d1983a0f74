' Turns two count tables, one per school year and one per subject, into a donut chart and a bar
' chart inside page boxes. It also keeps the same counts as text rows for detail dialogs. Populate
' fills the chart series and both detail lists. The chart helpers store each series in a session
' cache under a fresh key and point the page box at a graph page carrying that key. The panel
' click handlers read the detail lists, so Populate must run before them.
Imports System.Web.UI
Imports Gizmox.WebGUI.Common

Public Class EmApoio
    ''' <summary>
    ''' Item1 is the label and Item2 the count as text; both lists are rebuilt on each Populate call
    ''' and are Nothing until then.
    ''' </summary>
    Private lDetails1, lDetails2 As List(Of Tuple(Of String, String))

    Public Sub Populate(lAno As Dictionary(Of Integer, Integer), lDisciplina As Dictionary(Of String, Integer))

        lDetails1 = New List(Of Tuple(Of String, String))
        lDetails2 = New List(Of Tuple(Of String, String))

        Me.pnlDetalhe1.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Stretch
        Me.pnlDetalhe2.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Stretch

        Me.pnlDetalhe1.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)
        Me.pnlDetalhe2.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.table)

        Dim SsG As New List(Of GraphCache.Info)
        Dim SsG2 As New List(Of GraphCache.Info)

        Dim vNome As InovarDal.DALIDENT.NomeAnoEscolar = Nothing

        Dim dv As Dictionary(Of String, Double)

        ' Sorting by key orders the series by year number rather than by dictionary order.
        For Each al As KeyValuePair(Of Integer, Integer) In (From x In lAno Order By x.Key)

            vNome = New InovarDal.DALIDENT.NomeAnoEscolar(al.Key)

            dv = New Dictionary(Of String, Double)

            ' Each year becomes its own series with a single point; for example, key 7 with value
            ' 12 yields one series whose only value, 12, sits under that year's short name.
            dv(vNome.NomeAbreviadoParaTurma) = al.Value

            SsG2.Add(New GraphCache.Info With {.SerieName = vNome.NomeAbreviadoParaTurma, _
                                               .DicValues = dv})

            lDetails1.Add(Tuple.Create(vNome.NomeAbreviadoParaTurma, al.Value.ToString))

        Next

        For Each al As KeyValuePair(Of String, Integer) In (From x In lDisciplina Order By x.Key)

            dv = New Dictionary(Of String, Double)

            ' Every subject series puts its one value under the same category label.
            dv("Em apoio") = al.Value

            SsG.Add(New GraphCache.Info With {.SerieName = al.Key, _
                                               .DicValues = dv})

            lDetails2.Add(Tuple.Create(al.Key, al.Value.ToString))

        Next

        Me.SimplePieChart(AspPageBox1, SsG2, "Ano")
        Me.SimpleBarChart(AspPageBox2, SsG, "Disciplina")

    End Sub


    Private Sub SimplePieChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, _
                               ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)

        Dim strID_Graf As String

        ' A new key on each call gives every chart its own session entry, so calling Populate
        ' again adds entries instead of replacing the old ones.
        strID_Graf = Guid.NewGuid.ToString

        SessionH.GrafSession(strID_Graf) = New GraphCache

        SessionH.GrafSession(strID_Graf).DataSource = dtSource

        SessionH.GrafSession(strID_Graf).Titutlo = titulo

        SessionH.GrafSession(strID_Graf).GWidth = container.Width

        SessionH.GrafSession(strID_Graf).GHeight = container.Height

        container.Path = "WebComponent/Graph/DonutGraphDTBlack.aspx?ID_Graf=" & strID_Graf

        container.Update()

    End Sub

    Private Sub SimpleBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, _
                               ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)

        Dim strID_Graf As String

        strID_Graf = Guid.NewGuid.ToString

        SessionH.GrafSession(strID_Graf) = New GraphCache

        SessionH.GrafSession(strID_Graf).DataSource = dtSource

        SessionH.GrafSession(strID_Graf).Titutlo = titulo

        SessionH.GrafSession(strID_Graf).GWidth = container.Width

        SessionH.GrafSession(strID_Graf).GHeight = container.Height

        ' The steps match SimplePieChart; only the graph page differs.
        container.Path = "WebComponent/Graph/SingleBarGraphDTBlack.aspx?ID_Graf=" & strID_Graf

        container.Update()

    End Sub

    Private Sub pnlDetalhe1_Click(sender As Object, e As EventArgs) Handles pnlDetalhe1.Click

        Dim dlg = New ShowDetails

        dlg.Populate(lDetails1)

        dlg.Show()

    End Sub

    Private Sub pnlDetalhe2_Click(sender As Object, e As EventArgs) Handles pnlDetalhe2.Click

        Dim dlg = New ShowDetails

        dlg.Populate(lDetails2)

        dlg.Show()

    End Sub
End Class
