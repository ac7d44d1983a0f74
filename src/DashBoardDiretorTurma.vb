' Fills a class dashboard user control from a DataGeneratorDT: Populate stores the source, gives
' each detail panel a centered menu icon, and calls BuildClassDashboard. BuildClassDashboard
' copies the counts from GetClassData into labels, shows a detail panel only when its count is
' above zero, and sends each chart's data to a hosted graph page. Every chart is stored under a
' new GUID key in SessionH.GrafSession, together with its title and the host box's size, and the
' same key goes into the page path as ID_Graf. Clicking a visible detail panel resizes the shared
' pnlDetailsCaract, swaps in a detail control that is created once and reused, and fills it from
' GetClassData.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core
Imports Gizmox.WebGUI.Common.Resources

Public Partial Class DashBoardDiretorTurma
    Inherits Gizmox.WebGUI.Forms.UserControl

    ''' <summary>
    ''' Set only by Populate and read by every click handler, so Populate must run before any detail
    ''' panel can be clicked.
    ''' </summary>
    Private dtSource As DataGeneratorDT


    ''' <summary>
    ''' Detail controls are created on the first click of their panel and then reused, so later
    ''' clicks only re-populate the same instance.
    ''' </summary>
    Private ctrlEstrangeiros As EstrangeirosDT

    Private ctrlASE As ASEDT
    Private ctrlNEE As NEEDT
    Private ctrlApoio As EmApoioDT
    Private ctrlDL54 As DL54DT
    Private ctrlRepetentes As RepetentesDT

    ''' <summary>
    ''' Overloads hides any base Populate with the same signature, so callers typed as this control
    ''' reach this version.
    ''' </summary>
    Public Overloads Sub Populate(ByVal dataSource As DataGeneratorDT)
        dtSource = dataSource

        ' All six panels get the same icon, even those that BuildClassDashboard hides a moment
        ' later.
        pnlDetalheEstrangeiros.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Center
        pnlDetalheEstrangeiros.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)

        pnlDetalheASE.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Center
        pnlDetalheASE.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)

        pnlDetalheEmApoio.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Center
        pnlDetalheEmApoio.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)

        pnlDetalheNEE.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Center
        pnlDetalheNEE.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)

        pnlDetalheDL54.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Center
        pnlDetalheDL54.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)

        pnlDetalheRep.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Center
        pnlDetalheRep.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)

        ' Must come after the dtSource assignment because BuildClassDashboard reads it.
        BuildClassDashboard()
    End Sub

    Private Sub BuildClassDashboard()
        Dim dtc As DashBoardDT
        dtc = dtSource.GetClassData


        ' Numeric counts are put into Text through Visual Basic's implicit conversion to string.
        lblNAlunos.Text = dtc.nAlunos
        lblNRapazes.Text = dtc.nRapazes
        lblNRepetentes.Text = dtc.nRepetentes

        ' If 0 no detalhe nao podes fazer nada: comportamento desligado ;)
        pnlDetalheRep.Visible = dtc.nRepetentes > 0

        lblNEmApoio.Text = dtc.nEmApoio
        'If 0 no detalhe nao podes fazer nada: comportamento desligado ;)
        pnlDetalheEmApoio.Visible = dtc.nEmApoio > 0


        lblNEnsArticulado.Text = dtc.nEnsinoArticulado


        lblNEstrangeiro.Text = dtc.nEstrangeiros
        pnlDetalheEstrangeiros.Visible = dtc.nEstrangeiros > 0


        lblNPLNM.Text = dtc.nPLNM

        lblNNEE.Text = dtc.nNEE
        pnlDetalheNEE.Visible = dtc.nNEE > 0

        lblNCEI.Text = dtc.nCEI

        ' The ASE label shows the sum of three categories. For example, nASEA 3, nASEB 2 and
        ' numASEOutros 1 show 6; the panel below uses the same sum, so it hides only when all
        ' three are zero.
        lblNASEA.Text = dtc.nASEA + dtc.nASEB + dtc.numASEOutros

        pnlDetalheASE.Visible = dtc.nASEA + dtc.nASEB + dtc.numASEOutros > 0

        lblDL54.Text = dtc.numAlunosDL54
        pnlDetalheDL54.Visible = dtc.numAlunosDL54 > 0

        lblNRegistosComportamento.Text = dtc.nRegistosComportamento
        lblNFaltasDisciplinares.Text = dtc.nFaltasDisciplinares
        lblNFaltasInjustificadas.Text = dtc.nFaltasInjustificadas

        lblNMarcacoes.Text = dtc.nMarcacoesAgenda
        lblNAcessos.Text = dtc.nAcessosConsulta

        ' With no disciplinary-absence data the mini chart is hidden and its height is taken off
        ' PAGroups, so the group shrinks instead of leaving a blank gap. DashChart still runs
        ' below and sets the hidden box's path.
        If dtc.dataSourceFaltasDisciplinares.Count = 0 Then
            PAGroups.Height -= aspFaltasDisciplinares.Height
            aspFaltasDisciplinares.Visible = False
        End If

        ' graficos
        DashChart(dtc.dataSourceFaltasDisciplinares, "")
        ' Each chart call writes its own session entry under a new key, so the charts never share
        ' a cache entry.
        SimplePieChart(aspGenero, dtc.dataSourceFaltasPorGenero, "Por género")
        SimplePieChart(aspDisciplina, dtc.dataSourceFaltasPorDisciplina, "Por disciplina")
        SimplePieChart(aspSemana, dtc.dataSourceFaltasPorDiaDaSemana, "Por dia da semana")

        MultiBarChart(aspSucessoQSucesso, dtc.dataSourceSucessoEQualidadeMerged, "Sucesso & qualidade sucesso (%)")
        MultiBarChart(aspIndisciplina, dtc.dataSourceIndisciplinaMerged, "Indisciplina")

        SingleStackedBarChart(aspAusencias, dtc.dataSourceAusencias, "Absentismo (ausências)")
        SingleStackedBarChart(aspOutrasFaltas, dtc.dataSourceOutrasFaltas, "Outras faltas (FM, FP, TPC)")
    End Sub

#Region "Graficos"

    ''' <summary>
    ''' The GUID key placed in ID_Graf is the same key the GraphCache is stored under, which ties
    ''' the page request to this data, title and the container's current pixel size.
    ''' </summary>
    Private Sub SimplePieChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)
        Dim id As String
        id = Guid.NewGuid.ToString
        SessionH.GrafSession(id) = New GraphCache
        SessionH.GrafSession(id).DataSource = dtSource
        SessionH.GrafSession(id).Titutlo = titulo
        SessionH.GrafSession(id).GWidth = container.Width
        SessionH.GrafSession(id).GHeight = container.Height

        ' Update is called after Path is set so the host box reloads with the new query string.
        container.Path = "WebComponent/Graph/DonutGraphDTBlack.aspx?ID_Graf=" & id
        container.Update()
    End Sub

    ''' <summary>
    ''' Same steps as SimplePieChart. Only the graph page in the path differs.
    ''' </summary>
    Private Sub SingleStackedBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)
        Dim id As String
        id = Guid.NewGuid.ToString
        SessionH.GrafSession(id) = New GraphCache
        SessionH.GrafSession(id).DataSource = dtSource
        SessionH.GrafSession(id).Titutlo = titulo
        SessionH.GrafSession(id).GWidth = container.Width
        SessionH.GrafSession(id).GHeight = container.Height

        container.Path = "WebComponent/Graph/SingleBarGraphDTBlack.aspx?ID_Graf=" & id
        container.Update()
    End Sub

    ''' <summary>
    ''' Same steps as SimplePieChart, but with the multiple-bar graph page. The callers pass merged
    ''' data sources for this chart.
    ''' </summary>
    Private Sub MultiBarChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)
        Dim id As String
        id = Guid.NewGuid.ToString
        SessionH.GrafSession(id) = New GraphCache
        SessionH.GrafSession(id).DataSource = dtSource
        SessionH.GrafSession(id).Titutlo = titulo
        SessionH.GrafSession(id).GWidth = container.Width
        SessionH.GrafSession(id).GHeight = container.Height

        container.Path = "WebComponent/Graph/MultipleBarGraphDTBlack.aspx?ID_Graf=" & id
        container.Update()
    End Sub

    ''' <summary>
    ''' Always targets aspFaltasDisciplinares. Path is set before the cache entry is filled, but
    ''' Update runs only once the entry is complete.
    ''' </summary>
    Private Sub DashChart(ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)
        Dim id As String
        id = Guid.NewGuid.ToString
        aspFaltasDisciplinares.Path = "WebComponent/Graph/MiniDashGraphBlack.aspx?ID_Graf=" & id

        SessionH.GrafSession(id) = New GraphCache
        SessionH.GrafSession(id).DataSource = dtSource
        SessionH.GrafSession(id).Titutlo = titulo
        SessionH.GrafSession(id).GWidth = aspFaltasDisciplinares.Width
        SessionH.GrafSession(id).GHeight = aspFaltasDisciplinares.Height
        aspFaltasDisciplinares.Update()
    End Sub

#End Region

    ''' <summary>
    ''' If the panel is already open, its old height is removed before the new one is added, so
    ''' PAGroups grows by the current height only. For example, opening at 260 and then switching to
    ''' 90 gives -260 then +90, a net change of -170. Without this step the height would build up on
    ''' every click.
    ''' </summary>
    Private Sub OpenDetails(ByVal height As Integer)
        ' fechar primeiro
        If pnlDetailsCaract.Visible Then
            PAGroups.Height -= pnlDetailsCaract.Height
        End If

        pnlDetailsCaract.Height = height
        pnlDetailsCaract.Visible = True
        PAGroups.Height += pnlDetailsCaract.Height
    End Sub

    ''' <summary>
    ''' Each click handler follows the same order: resize, clear, create the control once, add it,
    ''' match the border to the clicked panel's BackColor, then populate. Clearing first ensures
    ''' only one detail control is shown at a time.
    ''' </summary>
    Private Sub pnlDetalhe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDetalheEstrangeiros.Click
        OpenDetails(260)

        pnlDetailsCaract.Controls.Clear()

        If (ctrlEstrangeiros Is Nothing) Then
            ctrlEstrangeiros = New EstrangeirosDT
            ctrlEstrangeiros.Dock = DockStyle.Fill
        End If
        pnlDetailsCaract.Controls.Add(ctrlEstrangeiros)

        pnlDetailsCaract.BorderColor = pnlDetalheEstrangeiros.BackColor


        ' Reads the list from a fresh GetClassData call, so the detail reflects the source at
        ' click time.
        ctrlEstrangeiros.Populate(dtSource.GetClassData.lEstrangeiros)
    End Sub

    Private Sub pnlDetalheEmApoio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDetalheEmApoio.Click
        OpenDetails(260)

        pnlDetailsCaract.Controls.Clear()

        If (ctrlApoio Is Nothing) Then
            ctrlApoio = New EmApoioDT
            ctrlApoio.Dock = DockStyle.Fill
        End If
        pnlDetailsCaract.Controls.Add(ctrlApoio)

        pnlDetailsCaract.BorderColor = pnlDetalheEmApoio.BackColor


        ' Gets two lists, one by level and one by discipline, each from its own GetClassData call.
        ctrlApoio.Populate(dtSource.GetClassData.lApoioNivel, dtSource.GetClassData.lApoioDisciplina)
    End Sub

    Private Sub pnlDetalheASE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDetalheASE.Click
        ' The ASE and NEE details open at 90 pixels. The other details use 260.
        OpenDetails(90)

        pnlDetailsCaract.Controls.Clear()

        If (ctrlASE Is Nothing) Then
            ctrlASE = New ASEDT
            ctrlASE.Dock = DockStyle.Fill
        End If
        pnlDetailsCaract.Controls.Add(ctrlASE)

        pnlDetailsCaract.BorderColor = pnlDetalheASE.BackColor

        ctrlASE.Populate(dtSource.GetClassData.lASE)
    End Sub

    Private Sub pnlDetalheNEE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDetalheNEE.Click
        ' fechar primeiro
        OpenDetails(90)

        pnlDetailsCaract.Controls.Clear()

        If (ctrlNEE Is Nothing) Then
            ctrlNEE = New NEEDT
            ctrlNEE.Dock = DockStyle.Fill
        End If
        pnlDetailsCaract.Controls.Add(ctrlNEE)

        pnlDetailsCaract.BorderColor = pnlDetalheNEE.BackColor

        ' Unlike the other handlers, NEE passes two counts rather than lists.
        ctrlNEE.Populate(dtSource.GetClassData.numNEE_NaoRedutor, dtSource.GetClassData.numNEE_Redutor)
    End Sub

    Private Sub pnlDetalheDL54_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDetalheDL54.Click
        OpenDetails(260)

        pnlDetailsCaract.Controls.Clear()

        If (ctrlDL54 Is Nothing) Then
            ctrlDL54 = New DL54DT
            ctrlDL54.Dock = DockStyle.Fill
        End If
        pnlDetailsCaract.Controls.Add(ctrlDL54)

        pnlDetailsCaract.BorderColor = pnlDetalheDL54.BackColor

        ' DL54 gets the per-level measure list plus the RTP, PEI and PIT values, each read through
        ' its own GetClassData call.
        ctrlDL54.Populate(dtSource.GetClassData.lDL54NivelMedida, dtSource.GetClassData.RTP, dtSource.GetClassData.PEI, dtSource.GetClassData.PIT)
    End Sub

    Private Sub pnlDetalheRep_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDetalheRep.Click
        ' fechar primeiro
        OpenDetails(260)

        pnlDetailsCaract.Controls.Clear()

        If (ctrlRepetentes Is Nothing) Then
            ctrlRepetentes = New RepetentesDT
            ctrlRepetentes.Dock = DockStyle.Fill
        End If
        pnlDetailsCaract.Controls.Add(ctrlRepetentes)

        pnlDetailsCaract.BorderColor = pnlDetalheRep.BackColor

        ' Gets the repeater list and the list by year.
        ctrlRepetentes.Populate(dtSource.GetClassData.lRepetentes, dtSource.GetClassData.lRepetentesAno)

    End Sub

End Class
