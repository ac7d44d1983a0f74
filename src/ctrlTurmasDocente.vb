' Shows one class's summary: Populate writes its counts and percentages into labels and draws two
' bar charts, and the toggle button swaps between a summary panel and a detail panel. Each chart
' is stored as a GraphCache in the session under a new GUID, and an embedded page box is pointed
' at a graph page with that ID. Populate must run before the first toggle, because the toggle
' reads the stored class.
Imports Gizmox.WebGUI.Forms
Imports System.Web.HttpContext
Imports galnevex.Dashboard.DashBoardProfessor

Public Class ctrlTurmasDocente

	''' <summary>
	''' Kept by Populate so the toggle can later build the detail chart from the same class.
	''' </summary>
	Private dadosTurma As Turma
	''' <summary>
	''' Set on the first toggle so the detail line chart is built once, not on every switch.
	''' </summary>
	Private detailAlreadyFilled As Boolean


	Public Sub Populate(t As Turma)

		dadosTurma = t

		lblTurmaEscola.Text = t.nomeTurmaEscola
		lblNAlunos.Text = t.numAlunos()
		lblNMulheres.Text = t.numMulheres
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

		lblNRegistoComportamento.Text = t.numRegistosComportamento
		lblNFaltasDisciplinares.Text = t.numFaltasDisciplinares
		lblNAcoesDisciplinares.Text = t.numAcoesDisciplinares

		MultiBarChart(aspSucesso, t.dataSourceMergedSucesso, "")
		MultiBarChart(aspAbsentismo, t.dataSourceAbsentismoPorPeriodo, "")

	End Sub
	Private Sub SimpleBarChart(container As Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)

		Dim ID As String = System.Guid.NewGuid.ToString()

		SessionH.GrafSession(ID) = New GraphCache
		SessionH.GrafSession(ID).DataSource = dtSource
		SessionH.GrafSession(ID).Titutlo = titulo
		SessionH.GrafSession(ID).GWidth = container.Width
		SessionH.GrafSession(ID).GHeight = container.Height
		container.Path = "WebComponent/Graph/SingleBarGraphBlack.aspx?ID_Graf=" & ID
		container.Update()

	End Sub
	Private Sub LineChart(container As Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)

		Dim ID As String = System.Guid.NewGuid.ToString()

		SessionH.GrafSession(ID) = New GraphCache
		SessionH.GrafSession(ID).DataSource = dtSource
		SessionH.GrafSession(ID).Titutlo = titulo
		SessionH.GrafSession(ID).GWidth = container.Width
		SessionH.GrafSession(ID).GHeight = container.Height
		container.Path = "WebComponent/Graph/LineGraphBlack.aspx?ID_Graf=" & ID
		container.Update()

	End Sub
	''' <summary>
	''' Each call makes a new GUID, so every chart gets its own session entry and the container's
	''' current size is passed to the graph page.
	''' </summary>
	Private Sub MultiBarChart(container As Hosts.AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)

		Dim ID As String = System.Guid.NewGuid.ToString()

		SessionH.GrafSession(ID) = New GraphCache
		SessionH.GrafSession(ID).DataSource = dtSource
		SessionH.GrafSession(ID).Titutlo = titulo
		SessionH.GrafSession(ID).GWidth = container.Width
		SessionH.GrafSession(ID).GHeight = container.Height
		container.Path = "WebComponent/Graph/MultipleBarGraphBlack.aspx?ID_Graf=" & ID
		container.Update()

	End Sub

	Private Sub btMovePanel_Click(sender As Object, e As EventArgs) Handles btMovePanel.Click

		' The button text names the panel to show on this click: with "«" the summary hides and
		' the detail shows, then the text flips to "»" so the next click reverses it.
		PAInicial.Visible = btMovePanel.Text = "»"

		PADetail.Dock = DockStyle.Left
		PADetail.Width = PAInicial.Width - 1
		PADetail.Visible = btMovePanel.Text = "«"

		If Not detailAlreadyFilled Then LineChart(aspDetail, dadosTurma.dataSourceAbsentismoPorDisciplina, "")
		detailAlreadyFilled = True

		btMovePanel.Text = If(btMovePanel.Text = "»", "«", "»")

	End Sub
End Class
