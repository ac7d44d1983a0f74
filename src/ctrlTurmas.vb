' Shows one class's statistics in a Gizmox WebGUI control: Populate copies counts and percentages
' from a DashBoardSupervisor.Turma into labels and draws two bar charts. Each chart helper stores
' a GraphCache in SessionH.GrafSession under a fresh GUID and points an AspPageBox at a graph page
' carrying that GUID as ID_Graf. The arrow button switches between the initial panel and a detail
' panel. Populate must run before the first click, because the click reads the stored Turma.
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms

Public Class ctrlTurmas

    ''' <summary>
    ''' Set by Populate and read later by btMovePanel_Click to build the detail chart.
    ''' </summary>
    Dim dadosTurma As DashBoardSupervisor.Turma
    ''' <summary>
    ''' Stays True once the detail chart is built, so repeated clicks reuse it instead of adding new
    ''' session entries.
    ''' </summary>
    Dim detailAlreadyFilled As Boolean

    Public Sub Populate(t As DashBoardSupervisor.Turma)
        dadosTurma = t
        lblTurmaEscola.Text = t.nomeTurmaEscola
        lblNAlunos.Text = t.numAlunos()
        lblNMulheres.Text = t.numMulheres
        ' The percentage value is concatenated with "%", so a value of 40 shows as "40%".
        lblPercMulheres.Text = t.percMulheres() & "%"
        lblNHomens.Text = t.numHomens
        lblPercHomens.Text = t.percHomens() & "%"
        lblNEstrangeiro.Text = t.numEstrangeiros
        lblPercEstrangeiro.Text = t.percEstrangeiros() & "%"
        lblPLNM.Text = t.numPLNM
        lblPercPLNM.Text = t.percPLNM() & "%"
        lblNNEE.Text = t.numNEE
        lblPercNEE.Text = t.percNEE() & "%"
        lblNCEI.Text = t.numCEI
        lblPercCEI.Text = t.percCEI() & "%"
        lblNAseA.Text = t.numASEA
        lblPercASEA.Text = t.percASEA() & "%"
        lblNAseB.Text = t.numASEB
        lblPercASEB.Text = t.percASEB() & "%"

        lblNRegistoComportamento.Text = t.numRegistosComportamento_negativo
        lblNFaltasDisciplinares.Text = t.numFaltasDisciplinares
        lblNAcoesDisciplinares.Text = t.numAcoesDisciplinares

        MultiBarChart(aspSucesso, t.dataSourceMergedSucesso, "")
        MultiBarChart(aspAbsentismo, t.dataSourceAbsentismoPorPeriodo, "")

    End Sub

    Private Sub SimpleBarChart(container As Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        ' A new GUID per call keeps each chart's settings under its own session key, so charts on
        ' the same page do not overwrite each other.
        Dim ID_Graf As String = Guid.NewGuid.ToString
        SessionH.GrafSession.Item(ID_Graf) = New GraphCache
        SessionH.GrafSession.Item(ID_Graf).DataSource = dtSource
        SessionH.GrafSession.Item(ID_Graf).Titutlo = titulo
        SessionH.GrafSession.Item(ID_Graf).GWidth = container.Width
        SessionH.GrafSession.Item(ID_Graf).GHeight = container.Height
        ' The graph page receives only the GUID, and the chart's data, title and size sit in the
        ' session entry stored just above.
        container.Path = "WebComponent/Graph/SingleBarGraphBlack.aspx?ID_Graf=" + ID_Graf
        container.Update()
    End Sub
    ''' <summary>
    ''' Works like SimpleBarChart, but the container loads the line-graph page.
    ''' </summary>
    Private Sub LineChart(container As Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        Dim ID_Graf As String = Guid.NewGuid.ToString
        SessionH.GrafSession.Item(ID_Graf) = New GraphCache
        SessionH.GrafSession.Item(ID_Graf).DataSource = dtSource
        SessionH.GrafSession.Item(ID_Graf).Titutlo = titulo
        SessionH.GrafSession.Item(ID_Graf).GWidth = container.Width
        SessionH.GrafSession.Item(ID_Graf).GHeight = container.Height
        container.Path = "WebComponent/Graph/LineGraphBlack.aspx?ID_Graf=" + ID_Graf
        container.Update()
    End Sub
    ''' <summary>
    ''' Works like SimpleBarChart, but the container loads the multiple-bar page.
    ''' </summary>
    Private Sub MultiBarChart(container As Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        Dim ID_Graf As String = Guid.NewGuid.ToString
        SessionH.GrafSession.Item(ID_Graf) = New GraphCache
        SessionH.GrafSession.Item(ID_Graf).DataSource = dtSource
        SessionH.GrafSession.Item(ID_Graf).Titutlo = titulo
        SessionH.GrafSession.Item(ID_Graf).GWidth = container.Width
        SessionH.GrafSession.Item(ID_Graf).GHeight = container.Height
        container.Path = "WebComponent/Graph/MultipleBarGraphBlack.aspx?ID_Graf=" + ID_Graf
        container.Update()
    End Sub

    Private Sub btMovePanel_Click(sender As Object, e As EventArgs) Handles btMovePanel.Click
        ' Both visibility flags use the text before it is toggled on the last line: with "«",
        ' PAInicial is hidden and PADetail shown, and the text then becomes "»".
        PAInicial.Visible = btMovePanel.Text = "»"
        PADetail.Dock = DockStyle.Left
        PADetail.Width = PAInicial.Width - 1
        PADetail.Visible = btMovePanel.Text = "«"
        ' The detail chart is built on the first click only.
        If Not detailAlreadyFilled Then
            LineChart(aspDetail, dadosTurma.dataSourceAbsentismoPorDisciplina, "")
            detailAlreadyFilled = True
        End If
        btMovePanel.Text = If(btMovePanel.Text = "»", "«", "»")
    End Sub

End Class
