' Backs a dashboard user control in three ways. Charts are drawn by filling a session-held
' GraphCache under a fresh GUID and pointing an AspPageBox at a graph page that carries that ID. A
' class checklist saves which classes are visible and rebuilds one row per checked class. Summary
' tiles open detail panels, where each detail control is created once, kept in a field, and
' repopulated from dtSource on every click. The open panels also change the heights of PAGroups
' and PAAteHoje.
Imports System.IO
Imports System.Drawing
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Forms.Html
Imports Gizmox.WebGUI.Common.Resources

Imports Gizmox.WebGUI.Forms.Hosts
Imports InovarDal
Partial Public Class DashBoardDirecao
    Inherits Gizmox.WebGUI.Forms.UserControl

    ''' <summary>
    ''' The graph page reads its data back from the session by the ID in the query string, so the
    ''' cache entry must be filled before Path is set. A new GUID on each call gives every render
    ''' its own entry.
    ''' </summary>
    Private Sub SimpleBarChart(container As AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        Dim grafid As String = Guid.NewGuid.ToString

        SessionH.GrafSession(grafid) = New GraphCache
        SessionH.GrafSession(grafid).DataSource = dtSource
        SessionH.GrafSession(grafid).Titutlo = titulo
        ' The container's current size is stored so the page can draw the chart to fit the box.
        SessionH.GrafSession(grafid).GWidth = container.Width
        SessionH.GrafSession(grafid).GHeight = container.Height
        ' Update is called after Path changes so the box shows the new page.
        container.Path = "WebComponent/Graph/SingleBarGraphDTBlack.aspx?ID_Graf=" & grafid
        container.Update()

    End Sub

    Private Sub SimpleGaugeChart(container As AspPageBox, dtSource As List(Of GraphCache.Info), titulo As String)
        Dim grafid As String = Guid.NewGuid.ToString

        SessionH.GrafSession(grafid) = New GraphCache
        SessionH.GrafSession(grafid).DataSource = dtSource
        ' RedLine is taken only from the first item. The Count guard matters because First throws
        ' on an empty list, so an empty source leaves RedLine at its default.
        If dtSource.Count > 0 Then SessionH.GrafSession(grafid).RedLine = dtSource.First.RedLine

        SessionH.GrafSession(grafid).Titutlo = titulo
        SessionH.GrafSession(grafid).GWidth = container.Width
        SessionH.GrafSession(grafid).GHeight = container.Height
        container.Path = "WebComponent/Graph/GaugeGraphBlack.aspx?ID_Graf=" & grafid
        container.Update()
    End Sub
    'custom
    Private Sub btShowFilter_Click(sender As Object, e As EventArgs) Handles btTurmas.Click
        ' This only shows the checklist. The choices are read when btApply is clicked.
        CheckTurmas.Visible = True
    End Sub
    Private Sub btAplicarFiltroTurma_Click(sender As Object, e As EventArgs) Handles btApply.Click
        CheckTurmas.Visible = False

        ' tmp collects the Tags of checked boxes and later decides which classes get a row.
        Dim tmp As New List(Of String)
        For Each ctrl As Control In PACkbTurmas.Controls
            Dim ckb = TryCast(ctrl, CheckBox)
            If ckb Is Nothing Then Continue For
            ' Every listed class is first stored as False, so unchecked classes are saved as
            ' hidden rather than just left out. The Tag holds nomeTurmaEscola (BuildClassList), the key
            ' the query below matches.
            escolhaTurma(ckb.Tag()) = False
            If ckb.Checked = True Then
                escolhaTurma(ckb.Tag()) = True
                tmp.Add(CStr(ckb.Tag))
            End If
        Next
        ' Visibility is saved only once dtSource is loaded, but escolhaTurma is updated in memory
        ' either way.
        If dtSource IsNot Nothing Then dtSource.SaveVisibilidade(escolhaTurma, userName)



        ' Rows are cleared and the height is set before the dtSource check, so with no data the
        ' panel ends up empty but still sized.
        PACtrlTurmas.Controls.Clear()
        ' The height is 133 per checked class, so three checked classes give 399.
        PACtrlTurmas.Height = 133 * tmp.Count

        If dtSource Is Nothing Then Exit Sub

        ' Only checked classes are listed, sorted by idAno and then by name, both descending. Each
        ' row is followed by a 1-pixel white spacer.
        For Each turma In (From l In dtSource.lTurmas Where tmp.Contains(CStr(l.nomeTurmaEscola)) Order By l.idAno Descending, l.nomeTurmaEscola Descending)
            Dim ctrl As New ctrlTurmas()
            ctrl.Dock = DockStyle.Bottom
            ctrl.Populate(turma)
            PACtrlTurmas.Controls.Add(ctrl)
            Dim spcr As New Panel()
            spcr.Dock = DockStyle.Bottom
            spcr.BackColor = Color.White
            spcr.Height = 1
            PACtrlTurmas.Controls.Add(spcr)
        Next
    End Sub
    Private Sub DashBoardDirecao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btTurmas.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.config)
        btTurmas.BackgroundImageLayout = ImageLayout.Stretch

        btApply.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.check)
        btApply.BackgroundImageLayout = ImageLayout.Stretch
    End Sub

    ''' <summary>
    ''' PAGroups grows by the detail height. If a detail is already open, its old height is
    ''' subtracted first so switching doesn't pile up. For example, PAGroups at 500 opened to 260
    ''' becomes 760; switching to 90 gives 760 - 260 + 90 = 590.
    ''' </summary>
    Private Sub OpenDetails(height As Integer)
        If pnlDetailsCaract.Visible = True Then
            PAGroups.Height = PAGroups.Height - pnlDetailsCaract.Height
        End If

        pnlDetailsCaract.Height = height
        pnlDetailsCaract.Visible = True

        PAGroups.Height = PAGroups.Height + pnlDetailsCaract.Height
    End Sub

    Private Sub pnlDetalhe_Click(sender As Object, e As EventArgs) Handles pnlDetalhe.Click


        OpenDetails(260)

        ' Clearing the panel means only one detail control shows at a time. The instance in the
        ' field is reused rather than rebuilt.
        pnlDetailsCaract.Controls.Clear()
        If ctrlEstrangeiros Is Nothing Then
            ctrlEstrangeiros = New Estrangeiros
            ctrlEstrangeiros.Dock = DockStyle.Top
        End If

        pnlDetailsCaract.Controls.Add(ctrlEstrangeiros)
        ' The panel border takes the colour of the tile that was clicked.
        pnlDetailsCaract.BorderColor = pnlDetalhe.BackColor
        ' The control is repopulated from dtSource on every click, so dtSource must already be
        ' loaded.
        ctrlEstrangeiros.Populate(dtSource.lEstrangeiros)
    End Sub

    Private Sub pnlDetalheRepetentes_Click(sender As Object, e As EventArgs) Handles pnlDetalheRepetentes.Click


        OpenDetails(260)

        pnlDetailsCaract.Controls.Clear()
        If ctrlRepetentes Is Nothing Then
            ctrlRepetentes = New Repetentes
            ctrlRepetentes.Dock = DockStyle.Top
        End If

        pnlDetailsCaract.Controls.Add(ctrlRepetentes)
        pnlDetailsCaract.BorderColor = pnlDetalheRepetentes.BackColor
        ctrlRepetentes.Populate(dtSource.lRepetentes)
    End Sub
    Private Sub pnlDetalheEmApoio_Click(sender As Object, e As EventArgs) Handles pnlDetalheEmApoio.Click


        OpenDetails(260)

        pnlDetailsCaract.Controls.Clear()
        If ctrlApoio Is Nothing Then
            ctrlApoio = New EmApoio
            ctrlApoio.Dock = DockStyle.Top
        End If

        pnlDetailsCaract.Controls.Add(ctrlApoio)
        pnlDetailsCaract.BorderColor = pnlDetalheEmApoio.BackColor
        ctrlApoio.Populate(dtSource.lApoioNivel, dtSource.lApoioDisciplina)
    End Sub

    Private Sub pnlDetalheASE_Click(sender As Object, e As EventArgs) Handles pnlDetalheASE.Click


        ' The ASE and NEE details use the shorter 90 height; the other details use 260.
        OpenDetails(90)

        pnlDetailsCaract.Controls.Clear()
        If ctrlASE Is Nothing Then
            ctrlASE = New ASE
            ctrlASE.Dock = DockStyle.Top
        End If

        pnlDetailsCaract.Controls.Add(ctrlASE)
        pnlDetailsCaract.BorderColor = pnlDetalheASE.BackColor
        ctrlASE.Populate(dtSource.lASE)
    End Sub
    Private Sub pnlDetalheNEE_Click(sender As Object, e As EventArgs) Handles pnlDetalheNEE.Click


        OpenDetails(90)

        pnlDetailsCaract.Controls.Clear()
        If ctrlNEE Is Nothing Then
            ctrlNEE = New NEE
            ctrlNEE.Dock = DockStyle.Top
        End If

        pnlDetailsCaract.Controls.Add(ctrlNEE)
        pnlDetailsCaract.BorderColor = pnlDetalheNEE.BackColor
        ctrlNEE.Populate(dtSource.numNEE_NaoRedutores, dtSource.numNEE_Redutores)
    End Sub
    Private Sub pnlDetalheDL54_Click(sender As Object, e As EventArgs) Handles pnlDetalheDL54.Click

        OpenDetails(260)

        pnlDetailsCaract.Controls.Clear()
        If ctrlDL54 Is Nothing Then
            ctrlDL54 = New DL54
            ctrlDL54.Dock = DockStyle.Top
        End If

        pnlDetailsCaract.Controls.Add(ctrlDL54)
        pnlDetailsCaract.BorderColor = pnlDetalheDL54.BackColor
        ctrlDL54.Populate(dtSource.lDL54NivelMedida, dtSource.lDL54Ano, dtSource.RTP, dtSource.PEI, dtSource.PIT)
    End Sub

#Region "Faltas e Comportamentos"
    ''' <summary>
    ''' Both controls are created once, hidden, inside the shared pnlDetalheFaltas. Both click
    ''' handlers call this first because each of them touches both controls. When both are created
    ''' in the same call, the Comportamentos colour is the BorderColor that stays.
    ''' </summary>
    Private Sub GaranteControlosFaltas()
        'fALTAS dISCIPLINARES
        If ctrlFaltasDisciplinares Is Nothing Then
            ctrlFaltasDisciplinares = New FaltasDisciplinares
            ctrlFaltasDisciplinares.Dock = DockStyle.Top
            ctrlFaltasDisciplinares.Visible = False
            pnlDetalheFaltas.Controls.Add(ctrlFaltasDisciplinares)
            pnlDetalheFaltas.BorderColor = pnlDetalheDisciplinares.BackColor

        End If
        'Comportamento
        If ctrlComportamentos Is Nothing Then
            ctrlComportamentos = New RegistosComportamento
            ctrlComportamentos.Dock = DockStyle.Top
            ctrlComportamentos.Visible = False
            pnlDetalheFaltas.Controls.Add(ctrlComportamentos)
            pnlDetalheFaltas.BorderColor = pnlDetalheComportamentos.BackColor
        End If
    End Sub
    Private Sub pnlDetalheDisciplinares_Click(sender As Object, e As EventArgs) Handles pnlDetalheDisciplinares.Click
        GaranteControlosFaltas()

        ' Clicking the visible control hides it, and clicking the other tile swaps which one
        ' shows, so at most one of the two is visible.
        If ctrlFaltasDisciplinares.Visible Then
            ctrlFaltasDisciplinares.Visible = False
        Else
            ctrlComportamentos.Visible = False
            ctrlFaltasDisciplinares.Visible = True
        End If
        ' A hidden panel is shown. An open panel stays open only while one of its controls is
        ' visible, so a second click on the same tile closes it.
        If pnlDetalheFaltas.Visible = False Then
            pnlDetalheFaltas.Visible = True
        Else
            pnlDetalheFaltas.Visible = ctrlFaltasDisciplinares.Visible OrElse ctrlComportamentos.Visible
        End If

        ' The height is reset to 336 before adding 50 when the panel is open, so repeated clicks
        ' don't keep growing it.
        PAAteHoje.Height = 336
        If pnlDetalheFaltas.Visible Then
            PAAteHoje.Height += 50
            pnlDetalheFaltas.BringToFront()
            ' Data is loaded only when the panel ends up open.
            ctrlFaltasDisciplinares.Populate(dtSource.lFaltasDisciplinares_Ciclo, dtSource.lFaltasDisciplinares_Ano, dtSource.lFaltasDisciplinares_Periodo)
        End If
    End Sub

    Private Sub pnlDetalheComportamentos_Click(sender As Object, e As EventArgs) Handles pnlDetalheComportamentos.Click
        GaranteControlosFaltas()

        ' This is the same toggle as the disciplinary tile, mirrored for the behaviour records.
        If ctrlComportamentos.Visible Then
            ctrlComportamentos.Visible = False
        Else
            ctrlComportamentos.Visible = True
            ctrlFaltasDisciplinares.Visible = False
        End If
        If pnlDetalheFaltas.Visible = False Then
            pnlDetalheFaltas.Visible = True
        Else
            pnlDetalheFaltas.Visible = ctrlFaltasDisciplinares.Visible OrElse ctrlComportamentos.Visible
        End If

        PAAteHoje.Height = 336
        If pnlDetalheFaltas.Visible Then
            PAAteHoje.Height += 50
            pnlDetalheFaltas.BringToFront()
            ' The behaviour records are loaded only while the panel is open, from five lists in
            ' dtSource.
            ctrlComportamentos.Populate(dtSource.lRegistosComp_PN, dtSource.lRegistosComp_Grau, dtSource.lRegistosComp_Ano_P, dtSource.lRegistosComp_Ano_N, dtSource.lRegistosComp_Periodo)
        End If
    End Sub
#End Region

#Region "Caracterizacao"
    ''' <summary>
    ''' Each tile passes exactly one True flag, in the position matching its tile: first for
    ''' pnlDetalhe1C, then 2C, 3C and Sec, and fifth for pnlDetalhePro.
    ''' </summary>
    Private Sub pnlDetalhe1C_Click(sender As Object, e As EventArgs) Handles pnlDetalhe1C.Click
        PreencheDetalheAlunos(True, False, False, False, False)
    End Sub

    Private Sub pnlDetalhe2C_Click(sender As Object, e As EventArgs) Handles pnlDetalhe2C.Click
        PreencheDetalheAlunos(False, True, False, False, False)
    End Sub

    Private Sub pnlDetalhe3C_Click(sender As Object, e As EventArgs) Handles pnlDetalhe3C.Click
        PreencheDetalheAlunos(False, False, True, False, False)
    End Sub
    Private Sub pnlDetalheSec_Click(sender As Object, e As EventArgs) Handles pnlDetalheSec.Click
        PreencheDetalheAlunos(False, False, False, True, False)
    End Sub

    ''' <summary>
    ''' The professional tile sets only the fifth flag.
    ''' </summary>
    Private Sub pnlDetalhePro_Click(sender As Object, e As EventArgs) Handles pnlDetalhePro.Click
        PreencheDetalheAlunos(False, False, False, False, True)
    End Sub

#End Region

End Class
