' Fills a dashboard control from a DashBoardSupervisor summary. Populate stores the source, the
' user and that user's class selection in fields, sets icons on the detail panels, and writes the
' counts into labels. It shows each detail panel only when its count is non-zero, then builds the
' class checkbox list and the charts. BuildClassList reads the dtSource and escolhaTurma fields,
' so Populate sets them first. When nothing is selected, BuildClassList preselects some classes
' and applies the filter. SimplePieChart stores a GraphCache under a fresh GUID in GrafSession and
' points an AspPageBox at a donut page that carries that GUID.
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Functions
Imports InovarMais.Core.Extensions.String

Imports System.Data
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Collections.Generic
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Common.Interfaces
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Server
Imports Gizmox.WebGUI.Forms
Imports galnevex.Dashboard.SessionH
Imports System.Linq


Partial Public Class DashBoardDirecao
    Inherits Gizmox.WebGUI.Forms.UserControl

    ''' <summary>
    ''' The dtSource and escolhaTurma fields are set before BuildClassList runs, because that method
    ''' reads both of them; dtSource is also used for the date tooltips further down.
    ''' </summary>
    Public Sub Populate(ByVal source As DashBoardSupervisor, user As String)
        dtSource = source
        userName = user

        pnlDetailsCaract.Visible = False

        ' escolhaTurma maps each class name to its checked state; BuildClassList reads it and may
        ' set entries to True.
        escolhaTurma = source.GetConfigEscolas(user)

        lblH.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.male)
        lblH.BackgroundImageLayout = ImageLayout.Center
        lblM.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.female)
        lblM.BackgroundImageLayout = ImageLayout.Center

        pnlDetalhe.BackgroundImageLayout = ImageLayout.Center
        pnlDetalhe.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalheASE.BackgroundImageLayout = ImageLayout.Center
        pnlDetalheASE.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalheEmApoio.BackgroundImageLayout = ImageLayout.Center
        pnlDetalheEmApoio.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalheNEE.BackgroundImageLayout = ImageLayout.Center
        pnlDetalheNEE.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalheRepetentes.BackgroundImageLayout = ImageLayout.Center
        pnlDetalheRepetentes.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalheDL54.BackgroundImageLayout = ImageLayout.Center
        pnlDetalheDL54.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalheComportamentos.BackgroundImageLayout = ImageLayout.Center
        pnlDetalheComportamentos.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalheDisciplinares.BackgroundImageLayout = ImageLayout.Center
        pnlDetalheDisciplinares.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)

        pnlDetalhe1C.BackgroundImageLayout = ImageLayout.Center
        pnlDetalhe1C.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalhe2C.BackgroundImageLayout = ImageLayout.Center
        pnlDetalhe2C.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalhe3C.BackgroundImageLayout = ImageLayout.Center
        pnlDetalhe3C.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalheSec.BackgroundImageLayout = ImageLayout.Center
        pnlDetalheSec.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)
        pnlDetalhePro.BackgroundImageLayout = ImageLayout.Center
        pnlDetalhePro.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.Menu)

        PAUnidadeOrganica.Height = 105

        lblNAlunos.Text = source.numAlunos
        lblNRapazes.Text = source.numRapazes
        lblNRepetentes.Text = source.numRepetentes
        ' Most detail panels test for a count above zero, but the foreigners panel tests for a
        ' non-zero count.
        pnlDetalheRepetentes.Visible = (source.numRepetentes > 0)

        lblNEmApoio.Text = source.numEmApoio
        pnlDetalheEmApoio.Visible = (source.numEmApoio > 0)

        ' Shows the foreign student count next to the number of keys in lEstrangeiros, for example
        ' "12 / 3".
        lblNEstrangeiro.Text = source.numEstrangeiros & " / " & source.lEstrangeiros.Keys.Count
        pnlDetalhe.Visible = (source.numEstrangeiros <> 0)

        lblNPLNM.Text = source.numPLNM
        lblNNEE.Text = source.numNEE
        pnlDetalheNEE.Visible = (source.numNEE > 0)
        lblNCEI.Text = source.numCEI
        lblNASEA.Text = source.numASE
        pnlDetalheASE.Visible = (source.numASE > 0)

        lblDL54.Text = source.numAlunosDL54
        pnlDetalheDL54.Visible = (source.numAlunosDL54 > 0)

        lblNEscolas.Text = source.numEscolas
        lblNTurmas.Text = source.numTurmas
        lblNDocentes.Text = source.numDocentes
        lblNCurriculos.Text = source.numCurriculos

        ' Creche comes first and Pré second in the label, so the tooltip names each number.
        lblNPre.Text = source.numCreche & " / " & source.numPre
        ToolTip1.SetToolTip(lblNPre, "Pré: " & source.numPre & Environment.NewLine & "Creche: " & source.numCreche)
        lblN1Ciclo.Text = source.num1Ciclo
        lblN2Ciclo.Text = source.num2Ciclo
        lblN3Ciclo.Text = source.num3Ciclo
        lblNSecundario.Text = source.numSecundario

        lblNVocacional.Text = source.numVocacional & " / " & source.numCEF
        ToolTip1.SetToolTip(lblNVocacional, "Voc: " & source.numVocacional & Environment.NewLine & "CEF: " & source.numCEF)
        lblNProfissional.Text = source.numProfissional

        lblNFaltasDisciplinares.Text = source.numFaltasDisciplinares
        pnlDetalheDisciplinares.Visible = (source.numFaltasDisciplinares > 0)


        lblNRegistosComportamento.Text = source.numRegistosComportamento_Negativo & " / " & source.numRegistosComportamento_Positivo

        ' The panel appears when either kind of record exists, so "0 / 2" still shows it.
        pnlDetalheComportamentos.Visible = (source.numRegistosComportamento_Negativo + source.numRegistosComportamento_Positivo) > 0


        lblNAcoesDisciplinares.Text = source.numAcoesDisciplinares

        lblNSumariosEmFalta.Text = source.numSumariosEmFalta
        ToolTip1.SetToolTip(lblNSumariosEmFalta, "Dados calculados a " & dtSource.dataSumariosEmFalta.ToString)

        lblNFaltas.Text = source.numFaltas

        ' Builds the checkboxes and applies the selection before the charts are drawn.
        BuildClassList()
        SimplePieChart(aspFaltasPorGenero, source.dataSourceFaltasPorGenero, "...por género")
        SimplePieChart(aspFaltasPorDiaDaSemana, source.dataSourceFaltasPorDiaDaSemana, "...por dia da semana")
        SimplePieChart(aspFaltasPorTempoDoDia, source.dataSourceFaltasPorTempo, "...por hora do dia")


        ToolTip1.SetToolTip(aspCumprimentoAulasPrevistas, "Dados calculados a " & dtSource.dataDeCalculoCumprimentoDeAulas.ToString)
        SimpleGaugeChart(aspCumprimentoAulasPrevistas, source.dataSourceCumprimentoDeAulas, "Cumprimento de aulas previstas (%)")

        SimpleGaugeChart(aspAtividadesRealizadasPAA, source.dataSourceAtividadesRealizadas, "Atividades (PAA) realizadas (%)")

    End Sub

    Private Sub BuildClassList()

        'PACkbTurmas

        Dim semEscolasVisiveis As Boolean = (From i In escolhaTurma Where i.Value).Count = 0

        ' Sorted by idAno and then by name, both descending.
        Dim turmasOrdenadas = From t In dtSource.lTurmas Order By t.idAno Descending, t.nomeTurmaEscola Descending

        ' Skipping Count - 3 keeps the last three entries of the descending order, which hold the
        ' lowest idAno values. With three or fewer classes, the skip count is zero or negative, so
        ' every class is kept. The query is deferred and is evaluated again on each Contains call.
        Dim escolasRelevantes = turmasOrdenadas.Skip(turmasOrdenadas.Count - 3).Select(Function(X) X.nomeTurmaEscola).Distinct

        For Each t In turmasOrdenadas

            Dim cbTurma As New CheckBox

            cbTurma.BackColor = Color.Transparent
            ' Newlines become spaces in Name and Text, while Tag keeps the raw name, which matches
            ' the keys of escolhaTurma.
            cbTurma.Name = t.nomeTurmaEscola.Replace(vbNewLine, " ")
            cbTurma.Text = t.nomeTurmaEscola.Replace(vbNewLine, " ")
            cbTurma.Dock = DockStyle.Bottom
            cbTurma.Tag = t.nomeTurmaEscola
            cbTurma.ForeColor = Color.White
            cbTurma.Margin = New Padding(5, 2, 0, 0)
            ' The initial state comes from the saved choice for this name, with False passed as
            ' the fallback.
            cbTurma.Checked = escolhaTurma.Try(t.nomeTurmaEscola, False)

            ' Only when nothing was selected, the relevant classes are both checked and written
            ' back to escolhaTurma. This keeps the dictionary in step with the checkboxes.
            If semEscolasVisiveis And escolasRelevantes.Contains(t.nomeTurmaEscola) Then
                cbTurma.Checked = True
                escolhaTurma(t.nomeTurmaEscola) = True
            End If

            PACkbTurmas.Controls.Add(cbTurma)
        Next

        ' Calls the Apply handler directly, with btApply as the sender and no event args, so the
        ' selection takes effect without a click.
        btAplicarFiltroTurma_Click(btApply, Nothing)

        ' CheckTurmas is shown only when the selection was filled in automatically.
        CheckTurmas.Visible = semEscolasVisiveis

    End Sub

    Private Sub SimplePieChart(ByVal container As Gizmox.WebGUI.Forms.Hosts.AspPageBox, ByVal dtSource As List(Of GraphCache.Info), ByVal titulo As String)

        ' A new GUID on every call gives each chart its own GrafSession entry, so calling Populate
        ' again adds new entries.
        Dim ID = Guid.NewGuid.ToString

        ' The dtSource parameter shadows the field of the same name, so the chart data given by
        ' the caller is stored here. The container's size is stored too.
        GrafSession(ID) = New GraphCache
        GrafSession(ID).DataSource = dtSource
        GrafSession(ID).Titutlo = titulo
        GrafSession(ID).GWidth = container.Width
        GrafSession(ID).GHeight = container.Height


        ' The ID in the query string is the key of the GrafSession entry just filled.
        container.Path() = "WebComponent/Graph/DonutGraphBlack.aspx?ID_Graf=" & ID

        container.Update()

    End Sub

End Class
