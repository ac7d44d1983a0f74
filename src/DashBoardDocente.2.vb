' Builds a teacher dashboard from one data object fetched in Populate. Populate can first switch
' the period columns to a two-semester layout. BuildClassDashboard then fills the count labels,
' stores gauge and bar chart data in the session graph cache under new GUID keys that the hosted
' pages receive by query string, and sets a trend arrow for each period. Last, BuildClassList
' makes a checkbox per class and calls the apply handler, which saves the selection and adds one
' ctrlTurmasDocente per checked class. dtSource, userName and escolhaTurma are shared by these
' methods, and Populate sets the first two.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Forms.Hosts
Imports InovarMais.Core.Extensions.Collections
Imports galnevex.Dashboard.DashBoardProfessor

Partial Public Class DashBoardDocente
    Inherits UserControl


    ''' <summary>
    ''' Entry point: fetches the data once, keeps it with the user name for the later methods,
    ''' adjusts the layout and then builds everything else.
    ''' </summary>
    Public Sub Populate(ByVal dataSource As DataGeneratorDocente, ByVal user As String)
        dtSource = dataSource.GetData()
        Me.userName = user

        ' In semester mode the middle column (the 2p controls) is hidden and the outer two columns
        ' close the gap. The offsets are relative to the current positions, so each call with
        ' Semestres set moves them another 30 pixels.
        If dtSource.Semestres Then
            lbl2P1.Visible = False
            lbl2P2.Visible = False
            lbl2P3.Visible = False
            lbl2P4.Visible = False
            lbl2P5.Visible = False
            lbl2P6.Visible = False
            sucesso2p.Visible = False
            absentismo2p.Visible = False
            indisciplina2p.Visible = False
            qualSucesso2p.Visible = False
            outrasFaltas2p.Visible = False
            indisciplina22p.Visible = False

            ' Column 1 moves right by 30, so a label at X=100 ends at X=130.
            lbl1P1.Location = New Point(lbl1P1.Location.X + 30, lbl1P1.Location.Y)
            lbl1P2.Location = New Point(lbl1P2.Location.X + 30, lbl1P2.Location.Y)
            lbl1P3.Location = New Point(lbl1P3.Location.X + 30, lbl1P3.Location.Y)
            lbl1P4.Location = New Point(lbl1P4.Location.X + 30, lbl1P4.Location.Y)
            lbl1P5.Location = New Point(lbl1P5.Location.X + 30, lbl1P5.Location.Y)
            lbl1P6.Location = New Point(lbl1P6.Location.X + 30, lbl1P6.Location.Y)
            sucesso1p.Location = New Point(sucesso1p.Location.X + 30, sucesso1p.Location.Y)
            absentismo1p.Location = New Point(absentismo1p.Location.X + 30, absentismo1p.Location.Y)
            indisciplina1p.Location = New Point(indisciplina1p.Location.X + 30, indisciplina1p.Location.Y)
            qualSucesso1p.Location = New Point(qualSucesso1p.Location.X + 30, qualSucesso1p.Location.Y)
            outrasFaltas1p.Location = New Point(outrasFaltas1p.Location.X + 30, outrasFaltas1p.Location.Y)
            indisciplina21p.Location = New Point(indisciplina21p.Location.X + 30, indisciplina21p.Location.Y)

            ' Column 1 and column 3 are relabelled as the first and second semester.
            lbl1P1.Text = "1.º S"
            lbl1P2.Text = "1.º S"
            lbl1P3.Text = "1.º S"
            lbl1P4.Text = "1.º S"
            lbl1P5.Text = "1.º S"
            lbl1P6.Text = "1.º S"

            lbl3P1.Text = "2.º S"
            lbl3P2.Text = "2.º S"
            lbl3P3.Text = "2.º S"
            lbl3P4.Text = "2.º S"
            lbl3P5.Text = "2.º S"
            lbl3P6.Text = "2.º S"
            ' Column 3 moves left by the same 30 pixels, so both columns meet where column 2 was.
            lbl3P1.Location = New Point(lbl3P1.Location.X - 30, lbl3P1.Location.Y)
            lbl3P2.Location = New Point(lbl3P2.Location.X - 30, lbl3P2.Location.Y)
            lbl3P3.Location = New Point(lbl3P3.Location.X - 30, lbl3P3.Location.Y)
            lbl3P4.Location = New Point(lbl3P4.Location.X - 30, lbl3P4.Location.Y)
            lbl3P5.Location = New Point(lbl3P5.Location.X - 30, lbl3P5.Location.Y)
            lbl3P6.Location = New Point(lbl3P6.Location.X - 30, lbl3P6.Location.Y)
            sucesso3p.Location = New Point(sucesso3p.Location.X - 30, sucesso3p.Location.Y)
            absentismo3p.Location = New Point(absentismo3p.Location.X - 30, absentismo3p.Location.Y)
            indisciplina3p.Location = New Point(indisciplina3p.Location.X - 30, indisciplina3p.Location.Y)
            qualSucesso3p.Location = New Point(qualSucesso3p.Location.X - 30, qualSucesso3p.Location.Y)
            outrasFaltas3p.Location = New Point(outrasFaltas3p.Location.X - 30, outrasFaltas3p.Location.Y)
            indisciplina23p.Location = New Point(indisciplina23p.Location.X - 30, indisciplina23p.Location.Y)

        End If
        BuildClassDashboard()
    End Sub

    Private Sub BuildClassDashboard()
        ' Loads the per-user map from class name to visibility flag. BuildClassList and the apply
        ' handler both read and change this map.
        escolhaTurma = dtSource.GetConfigEscolas(userName)


        lblH.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.male)
        lblH.BackgroundImageLayout = ImageLayout.Center

        lblM.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.female)
        lblM.BackgroundImageLayout = ImageLayout.Center

        lblNAlunos.Text = dtSource.nAlunos()
        lblNRapazes.Text = dtSource.nRapazes()
        lblNCargos.Text = dtSource.nCargos
        lblNApoios.Text = dtSource.nApoios

        lblNPLNM.Text = dtSource.nPLNM()
        lblNEstrangeiros.Text = dtSource.nEstrangeiros()
        lblNNEE.Text = dtSource.nNEE()
        lblNCEI.Text = dtSource.nCEI()
        lblNASEA.Text = dtSource.nASEA()
        lblNASEB.Text = dtSource.nASEB()
        lblNTurmas.Text = dtSource.nTurmas()
        lblNAnos.Text = dtSource.nAnos()

        lblNSumariosEmFalta.Text = dtSource.nSumariosEmFalta
        ' The tooltip gives the moment the count was calculated, because the figure may not be
        ' live.
        ToolTip1.SetToolTip(lblNSumariosEmFalta, "Dados calculados a " & dtSource.dataSumariosEmFalta.ToString)
        lblNFaltas.Text = dtSource.nFaltas
        lblNAtividades.Text = dtSource.nAtividadesPAA
        ToolTip1.SetToolTip(aspCumprimentoAulasPrevistas, "Dados calculados a " & dtSource.dataDeCalculoCumprimentoDeAulas.ToString)

        ' Each chart call gets its own cache entry and hosted page, sized to the target box.
        SimpleGaugeChart(aspCumprimentoAulasPrevistas, dtSource.dataSourceCumprimentoAulas, "Cumprimento aulas previstas (%)")

        SimpleGaugeChart(aspAtividadesPAA, dtSource.dataSourceAtividadesPAA, "Atividades (PAA) realizadas")

        MultiBarChart(aspSucesso, dtSource.dataSourceSucesso, "Sucesso (% positivas)")
        ' SetImageBk shows a green up arrow when success rose in that period and a red down arrow
        ' otherwise.
        SetImageBk(sucesso1p, dtSource.sucessoSubuiu1P, dtSource.sucessoSubuiu1PTooltip)
        SetImageBk(sucesso2p, dtSource.sucessoSubuiu2P, dtSource.sucessoSubuiu2PTooltip)
        SetImageBk(sucesso3p, dtSource.sucessoSubuiu3P, dtSource.sucessoSubuiu3PTooltip)

        MultiBarChart(aspQualidadeSucesso, dtSource.dataSourceQualidadeSucesso, "Qualidade do sucesso (%)")
        SetImageBk(qualSucesso1p, dtSource.sucessoQualidadeSubuiu1P, dtSource.sucessoQualidadeSubuiu1PTooltip)
        SetImageBk(qualSucesso2p, dtSource.sucessoQualidadeSubuiu2P, dtSource.sucessoQualidadeSubuiu2PTooltip)
        SetImageBk(qualSucesso3p, dtSource.sucessoQualidadeSubuiu3P, dtSource.sucessoQualidadeSubuiu3PTooltip)


        MultiBarChart(aspAbsentismo, dtSource.dataSourceAusencias, "Absentismo (ausências)")
        ' For absences a rise is bad, so SetImageBkFaltas maps True to a red up arrow and False to
        ' a green down arrow.
        SetImageBkFaltas(absentismo1p, dtSource.ausenciasAumentou1P, dtSource.ausenciasAumentou1PTooltip)
        SetImageBkFaltas(absentismo2p, dtSource.ausenciasAumentou2P, dtSource.ausenciasAumentou2PTooltip)
        SetImageBkFaltas(absentismo3p, dtSource.ausenciasAumentou3P, dtSource.ausenciasAumentou3PTooltip)


        MultiBarChart(aspOutrasFaltas, dtSource.dataSourceOutrasFaltas, "Outras faltas (FM, FP, TPC)")
        SetImageBkFaltas(outrasFaltas1p, dtSource.outrasFaltasAumentou1P, dtSource.outrasFaltasAumentou1PTooltip)
        SetImageBkFaltas(outrasFaltas2p, dtSource.outrasFaltasAumentou2P, dtSource.outrasFaltasAumentou2PTooltip)
        SetImageBkFaltas(outrasFaltas3p, dtSource.outrasFaltasAumentou3P, dtSource.outrasFaltasAumentou3PTooltip)


        MultiBarChart(aspIndisciplina, dtSource.dataSourceIndisciplina, "Indisciplina (registos de comportamento)")
        ' The flag is negated because SetImageBkIndisciplina shows a green down arrow for True. A
        ' rise in indiscipline (Aumentou = True) therefore becomes False and shows a red up arrow.
        SetImageBkIndisciplina(indisciplina1p, Not dtSource.indisciplinaAumentou1P, dtSource.indisciplinaAumentou1PTooltip)
        SetImageBkIndisciplina(indisciplina2p, Not dtSource.indisciplinaAumentou2P, dtSource.indisciplinaAumentou2PTooltip)
        SetImageBkIndisciplina(indisciplina3p, Not dtSource.indisciplinaAumentou3P, dtSource.indisciplinaAumentou3PTooltip)

        MultiBarChart(aspIndisciplina2, dtSource.dataSourceIndisciplina2, "Indisciplina (faltas disciplinares)")
        SetImageBkIndisciplina(indisciplina21p, Not dtSource.indisciplina2Aumentou1P, dtSource.indisciplina2Aumentou1PTooltip)
        SetImageBkIndisciplina(indisciplina22p, Not dtSource.indisciplina2Aumentou2P, dtSource.indisciplina2Aumentou2PTooltip)
        SetImageBkIndisciplina(indisciplina23p, Not dtSource.indisciplina2Aumentou3P, dtSource.indisciplina2Aumentou3PTooltip)

        ' Runs last because it triggers the apply handler, which needs escolhaTurma loaded above.
        BuildClassList()
    End Sub

    Private Sub BuildClassList()
        ' True when no class is marked visible, which includes an empty map. That case is treated
        ' as the first use, and a default selection is made.
        Dim isFirst = escolhaTurma.Where(Function(x) x.Value = True).Count = 0

        ' Sorted by year, then by name, both descending. The apply handler uses the same order for
        ' the class panels.
        Dim lt = dtSource.lTurmas.OrderByDescending(Function(l) l.idAno).ThenByDescending(Function(l) l.nomeTurmaEscola)
        ' The last three of the descending order are the lowest year and name. With 5 classes
        ' Skip(2) keeps 3. With fewer than 3 the negative skip keeps all of them.
        Dim lastThree = lt.Skip(lt.Count - 3).Select(Function(X) X.nomeTurmaEscola).Distinct
        For Each t In lt
            Dim ckEscola As New CheckBox()
            ' Line breaks become spaces for display, but Tag keeps the raw name because it is the
            ' key in escolhaTurma.
            ckEscola.Name = t.nomeTurmaEscola.Replace(vbNewLine, " ")
            ckEscola.Text = t.nomeTurmaEscola.Replace(vbNewLine, " ")
            ckEscola.Dock = DockStyle.Bottom
            ckEscola.Tag = t.nomeTurmaEscola
            ckEscola.ForeColor = Color.White
            ckEscola.Margin = New Padding(5, 2, 0, 0)
            ' The saved flag is used, with False passed as the fallback for classes the map lacks.
            ckEscola.Checked = escolhaTurma.Try(t.nomeTurmaEscola, False)
            ' On first use the default classes are checked and also written back, so the apply
            ' call below saves them.
            If isFirst And lastThree.Contains(t.nomeTurmaEscola) Then
                ckEscola.Checked = True
                escolhaTurma(t.nomeTurmaEscola) = True
            End If
            PACkbTurmas.Controls.Add(ckEscola)
        Next
        ' Calls the apply handler directly to build the class panels and save the selection. That
        ' handler hides the filter panel, so the next line shows it again on first use so the user
        ' sees the default choice.
        Me.btAplicarFiltroTurma_Click(btApply, Nothing)
        Me.CheckTurmas.Visible = isFirst
    End Sub

    ''' <summary>
    ''' The chart data goes into the session cache instead of the URL. Only the key reaches the
    ''' bar-chart page, through the ID_Graf query parameter.
    ''' </summary>
    Private Sub MultiBarChart(ByVal container As AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)
        ' A new GUID per call gives each chart, and each rebuild, a separate cache entry. This
        ' code never removes entries.
        Dim ID_Graf = System.Guid.NewGuid().ToString()
        SessionH.GrafSession(ID_Graf) = New GraphCache()
        SessionH.GrafSession(ID_Graf).DataSource = dtSource
        SessionH.GrafSession(ID_Graf).Titutlo = titulo
        ' The graph is sized from the container so the rendered image fits the page box.
        SessionH.GrafSession(ID_Graf).GWidth = container.Width
        SessionH.GrafSession(ID_Graf).GHeight = container.Height
        container.Path = "WebComponent/Graph/SingleBarGraphDTBlack.aspx?ID_Graf=" & ID_Graf
        container.Update()
    End Sub

    Private Sub SimpleGaugeChart(ByVal container As AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)
        Dim ID_Graf = System.Guid.NewGuid().ToString()
        SessionH.GrafSession(ID_Graf) = New GraphCache()
        SessionH.GrafSession(ID_Graf).DataSource = dtSource
        ' The red line is taken from the first item only. An empty list leaves the cache default
        ' in place.
        If dtSource.Count > 0 Then
            SessionH.GrafSession(ID_Graf).RedLine = dtSource.First.RedLine
        End If
        SessionH.GrafSession(ID_Graf).Titutlo = titulo
        SessionH.GrafSession(ID_Graf).GWidth = container.Width
        SessionH.GrafSession(ID_Graf).GHeight = container.Height
        container.Path = "WebComponent/Graph/GaugeGraphBlack.aspx?ID_Graf=" & ID_Graf
        container.Update()
    End Sub

    ''' <summary>
    ''' Used where higher is better: True gives a green up arrow, False a red down arrow.
    ''' </summary>
    Private Sub SetImageBk(ByVal p As Panel, ByVal val As Boolean, ByVal tooltip As String)
        p.BackgroundImage = If(val, MyResources.GetIcon(MyResourcesIcons.upgreen), MyResources.GetIcon(MyResourcesIcons.downred))
        p.BackgroundImageLayout = ImageLayout.Stretch
        ToolTip1.SetToolTip(p, tooltip)
    End Sub

    ''' <summary>
    ''' Used where higher is worse: True gives a red up arrow, False a green down arrow.
    ''' </summary>
    Private Sub SetImageBkFaltas(ByVal p As Panel, ByVal val As Boolean, ByVal tooltip As String)
        p.BackgroundImage = If(val, MyResources.GetIcon(MyResourcesIcons.upred), MyResources.GetIcon(MyResourcesIcons.downgreen))
        p.BackgroundImageLayout = ImageLayout.Stretch
        ToolTip1.SetToolTip(p, tooltip)
    End Sub

    ''' <summary>
    ''' Callers pass a negated "increased" flag, so True gives a green down arrow and False a red up
    ''' arrow.
    ''' </summary>
    Private Sub SetImageBkIndisciplina(ByVal p As Panel, ByVal val As Boolean, ByVal tooltip As String)
        p.BackgroundImage = If(val, MyResources.GetIcon(MyResourcesIcons.downgreen), MyResources.GetIcon(MyResourcesIcons.upred))
        p.BackgroundImageLayout = ImageLayout.Stretch
        ToolTip1.SetToolTip(p, tooltip)
    End Sub

    ''' <summary>
    ''' Only reopens the filter panel. Nothing is applied until the apply button is clicked.
    ''' </summary>
    Private Sub btShowFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btTurmas.Click
        CheckTurmas.Visible = True
    End Sub

    ''' <summary>
    ''' Syncs escolhaTurma with the checkboxes, saves it for the user and rebuilds one panel per
    ''' checked class. It is also called directly with Nothing event arguments.
    ''' </summary>
    Private Sub btAplicarFiltroTurma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btApply.Click
        Me.CheckTurmas.Visible = False
        Dim listaturmas As New List(Of String)
        For Each check As Control In PACkbTurmas.Controls
            Dim ckEscola As CheckBox = TryCast(check, CheckBox)
            ' Every class is reset first and then set True only if checked, so unchecking a box
            ' clears its saved flag.
            escolhaTurma(ckEscola.Tag) = False
            If ckEscola Is Nothing Then Continue For
            If ckEscola.Checked Then
                escolhaTurma(ckEscola.Tag) = True
                listaturmas.Add(CStr(ckEscola.Tag))
            End If
        Next
        If dtSource IsNot Nothing Then dtSource.SaveVisibilidade(escolhaTurma, userName)
        PACtrlTurmas.Controls.Clear()
        ' Each selected class gets 132 pixels, so 3 classes make 396. The 1-pixel separators are
        ' not counted.
        PACtrlTurmas.Height = 132 * listaturmas.Count
        If dtSource Is Nothing Then Exit Sub
        ' The checked names are matched against nomeTurmaEscola, the raw value also stored in Tag.
        For Each t As Turma In dtSource.lTurmas.Where(Function(x) listaturmas.Contains(x.nomeTurmaEscola)).OrderByDescending(Function(l) l.idAno).ThenByDescending(Function(l) l.nomeTurmaEscola)
            Dim ctTurma As New ctrlTurmasDocente() With {
                    .Dock = DockStyle.Bottom
                }
            ctTurma.Populate(t)
            PACtrlTurmas.Controls.Add(ctTurma)
            ' A 1-pixel white panel after each class control acts as a divider line.
            Dim sep As New Panel()
            sep.Dock = DockStyle.Bottom
            sep.BackColor = Color.White
            sep.Height = 1
            PACtrlTurmas.Controls.Add(sep)
        Next

    End Sub

    ''' <summary>
    ''' Only sets the button icons. The data itself arrives through Populate.
    ''' </summary>
    Private Sub DashBoardDocente_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        btTurmas.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.config)
        btTurmas.BackgroundImageLayout = ImageLayout.Stretch

        btApply.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.check)
        btApply.BackgroundImageLayout = ImageLayout.Stretch
    End Sub


End Class
