Imports InovarDal
Imports InovarMais.Core
Imports InovarMais.Core.[Shared]
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data

Partial Public Class DataGeneratorDocente

    ' The teacher's share of indiscipline, term by term, compared with the same term of the year
    ' before as GetAbsentismoOutras does. {0} is the name of the database that holds the behaviour
    ' records. Behaviour records count in the classes the teacher teaches; disciplinary absences
    ' (FK_TipoFalta 3) count in the teacher's own lessons.
    Private Const queryRegistos As String = "select count(distinct PK_MatriculaComportamentoAluno) Num from M_Turma " &
        " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
        " join {0}.dbo.M_MatriculaComportamentoAluno r on PK_Matricula = r.FK_Matricula " &
        " where AnoLectivo = @anoLetivo and r.AplicacaoOrigem = 2 and r.Data >= @inicio and r.Data < @fim " &
        " and PK_Turma in (select oc.FK_Turma from M_OfertaCurricular oc join M_OfertaTurno ot on oc.PK_OfertaCurricular = ot.FK_OfertaCurricular " &
        " join M_OfertaProfessor op on ot.PK_OfertaTurno = op.FK_OfertaTurno where op.FK_Professor = @idProfessor)"
    ''' <summary>
    ''' The vocational variant finds behaviour records directly by their FK_Turma, with
    ''' AplicacaoOrigem 1 instead of 2. It links the teacher to classes through M_ProfessorTurno
    ''' rather than M_OfertaProfessor. It keeps the same half-open date range and the same {0}
    ''' placeholder for the records database.
    ''' </summary>
    Private Const queryRegistosProfissional As String = "select count(distinct PK_MatriculaComportamentoAluno) Num from M_Turma " &
        " join {0}.dbo.M_MatriculaComportamentoAluno r on PK_Turma = r.FK_Turma " &
        " where AnoLectivo = @anoLetivo and r.AplicacaoOrigem = 1 and r.Data >= @inicio and r.Data < @fim " &
        " and PK_Turma in (select oc.FK_Turma from M_OfertaCurricular oc join M_OfertaTurno ot on oc.PK_OfertaCurricular = ot.FK_OfertaCurricular " &
        " join M_ProfessorTurno pt on ot.PK_OfertaTurno = pt.FK_OfertaTurno where pt.FK_Professor = @idProfessor)"
    ''' <summary>
    ''' Counts absences of type 3 only in lessons (M_OfertaTurno) that the teacher is assigned to,
    ''' not in all of the teacher's classes. The distinct key stops an absence from counting twice
    ''' when the joins return it on more than one row.
    ''' </summary>
    Private Const queryFDs As String = "select count(distinct PK_MatriculaFalta) Num from M_Turma " &
        " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
        " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
        " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
        " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
        " join M_OfertaProfessor on PK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno" &
        " where AnoLectivo = @anoLetivo and FK_TipoFalta in (3) and DataFalta >= @inicio and DataFalta < @fim " &
        " and fk_professor = @idProfessor"
    ''' <summary>
    ''' The vocational absence count is keyed on PK_LinhaMatriculaFalta and reaches FK_TipoFalta
    ''' through M_TempoTipoFalta. Because one absence line can join to several rows there, counting
    ''' distinct keys keeps each line at one.
    ''' </summary>
    Private Const queryFDsProfissional As String = "select count(distinct PK_LinhaMatriculaFalta) Num from M_Matricula" &
        " join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
        " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
        " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
        " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
        " join M_ProfessorTurno on PK_OfertaTurno = M_ProfessorTurno.FK_OfertaTurno" &
        " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
        " join M_Turma on FK_Turma = PK_Turma" &
        " where AnoLectivo = @anoLetivo and FK_TipoFalta in (3) and DataFalta >= @inicio and DataFalta < @fim " &
        " and fk_professor = @idProfessor"

    ''' <summary>
    ''' One term of the chart: its series name, its classic term (1 to 3) and the ranges queried in
    ''' this year and in the year before.
    ''' </summary>
    Private Class PeriodoIndisciplina
        ''' <summary>
        ''' Becomes the series name in the chart, so it is the label the user sees for the term.
        ''' </summary>
        Public SerieName As String
        ''' <summary>
        ''' Chooses which of the three per-term increase flags and tooltips PreencheIndisciplina
        ''' sets; a value outside 1 to 3 still adds a series but sets no flag.
        ''' </summary>
        Public PeriodoClassico As Integer
        Public Inicio, Fim, InicioAnterior, FimAnterior As Date
        Public AnoAnterior As Integer
    End Class

    ''' <summary>
    ''' Both overload pairs only build the list of terms. The fixed-date overloads take explicit
    ''' term starts; the momentos overloads take the school's configured moments. Everything after
    ''' that is shared in PreencheIndisciplina.
    ''' </summary>
    Private Sub GetIndisciplinaRegistosComportamento(inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date,
                                                     inicio1pAnoAnterior As Date, inicio2pAnoAnterior As Date, inicio3pAnoAnterior As Date, fim3pAnoAnterior As Date)
        PreencheIndisciplina(queryRegistos, queryRegistosProfissional, False, "Nº registos ano anterior: ",
                             PeriodosFixos(inicio1p, inicio2p, inicio3p, fim3p, inicio1pAnoAnterior, inicio2pAnoAnterior, inicio3pAnoAnterior, fim3pAnoAnterior))
    End Sub

    Private Sub GetIndisciplinaRegistosComportamento(momentos As List(Of IdentOrmModel.OrganizacaoPeriodo), momentosAnteriores As List(Of IdentOrmModel.OrganizacaoPeriodo))
        PreencheIndisciplina(queryRegistos, queryRegistosProfissional, False, "Nº registos ano anterior: ", PeriodosMomentos(momentos, momentosAnteriores))
    End Sub

    ''' <summary>
    ''' Passing faltas = True sends the series to dataSourceIndisciplina2 and sets the indisciplina2
    ''' flags, keeping absences apart from behaviour records.
    ''' </summary>
    Private Sub GetIndisciplinaFDs(inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date,
                                   inicio1pAnoAnterior As Date, inicio2pAnoAnterior As Date, inicio3pAnoAnterior As Date, fim3pAnoAnterior As Date)
        PreencheIndisciplina(queryFDs, queryFDsProfissional, True, "Nº faltas ano anterior: ",
                             PeriodosFixos(inicio1p, inicio2p, inicio3p, fim3p, inicio1pAnoAnterior, inicio2pAnoAnterior, inicio3pAnoAnterior, fim3pAnoAnterior))
    End Sub

    Private Sub GetIndisciplinaFDs(momentos As List(Of IdentOrmModel.OrganizacaoPeriodo), momentosAnteriores As List(Of IdentOrmModel.OrganizacaoPeriodo))
        PreencheIndisciplina(queryFDs, queryFDsProfissional, True, "Nº faltas ano anterior: ", PeriodosMomentos(momentos, momentosAnteriores))
    End Sub

    ''' <summary>
    ''' Three terms, "1 P" to "3 P", each running from its start up to, but not including, the next
    ''' term's start; the third runs through fim3p.
    ''' </summary>
    Private Function PeriodosFixos(inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date,
                                   inicio1pAnoAnterior As Date, inicio2pAnoAnterior As Date, inicio3pAnoAnterior As Date, fim3pAnoAnterior As Date) As List(Of PeriodoIndisciplina)
        ' A term's exclusive end is the next term's start. Adding a day to fim3p keeps its own day
        ' inside the third term: with fim3p on 30 June the bound is 1 July, so records on 30 June
        ' count. Days between one term's end and the next term's start fall into the earlier term.
        Dim inicios = {inicio1p, inicio2p, inicio3p, fim3p.AddDays(1)}
        Dim iniciosAnteriores = {inicio1pAnoAnterior, inicio2pAnoAnterior, inicio3pAnoAnterior, fim3pAnoAnterior.AddDays(1)}
        Dim result As New List(Of PeriodoIndisciplina)
        For periodo As Integer = 1 To 3
            ' With periodo 2, Inicio is inicios(1) (inicio2p) and Fim is inicios(2) (inicio3p);
            ' the previous-year range is picked the same way.
            result.Add(New PeriodoIndisciplina With {.SerieName = periodo & " P", .PeriodoClassico = periodo,
                       .Inicio = inicios(periodo - 1), .Fim = inicios(periodo), .AnoAnterior = anoLetivoAnoAnterior,
                       .InicioAnterior = iniciosAnteriores(periodo - 1), .FimAnterior = iniciosAnteriores(periodo)})
        Next
        Return result
    End Function

    ''' <summary>
    ''' The school's moments, paired with the year before by PeriodoClassico; each runs up to, but not
    ''' including, the start of the next moment (the last one through its Fim), and the year before
    ''' uses the same range shifted back one year.
    ''' </summary>
    Private Function PeriodosMomentos(momentos As List(Of IdentOrmModel.OrganizacaoPeriodo), momentosAnteriores As List(Of IdentOrmModel.OrganizacaoPeriodo)) As List(Of PeriodoIndisciplina)
        Dim result As New List(Of PeriodoIndisciplina)
        For Each periodo In momentos
            ' A moment with no previous-year moment of the same PeriodoClassico is skipped
            ' completely: it gets no series, flag or tooltip.
            If Not momentosAnteriores.Any(Function(p) p.PeriodoClassico = periodo.PeriodoClassico) Then Continue For
            ' When no later moment exists, the range runs through this moment's Fim, made
            ' inclusive by the extra day.
            Dim fim = periodo.Fim.AddDays(1)
            ' Otherwise the range stops at the start of the first moment, in list order, that
            ' begins after this one ends. The gap between the two moments is counted in this one.
            If momentos.Any(Function(p) p.Inicio > periodo.Fim) Then
                fim = momentos.FirstOrDefault(Function(p) p.Inicio > periodo.Fim).Inicio
            End If
            result.Add(New PeriodoIndisciplina With {.SerieName = periodo.DesignacaoCurta, .PeriodoClassico = periodo.PeriodoClassico,
                       .Inicio = periodo.Inicio, .Fim = fim, .AnoAnterior = anoLetivoAnoAnterior,
                       .InicioAnterior = periodo.Inicio.AddYears(-1), .FimAnterior = fim.AddYears(-1)})
        Next
        Return result
    End Function

    ''' <summary>
    ''' Adds one "N.º" series per term to dataSourceIndisciplina (or dataSourceIndisciplina2 for the
    ''' disciplinary absences) and sets the term's increase flag and tooltip.
    ''' </summary>
    Private Sub PreencheIndisciplina(query As String, queryProfissional As String, faltas As Boolean, rotulo As String, periodos As List(Of PeriodoIndisciplina))
        For Each periodo In periodos
            ' Each term runs two full counts, this year's and the year before's, and each count
            ' may hit two databases.
            Dim atual = ContaIndisciplina(query, queryProfissional, anoLetivo, periodo.Inicio, periodo.Fim)
            Dim anterior = ContaIndisciplina(query, queryProfissional, periodo.AnoAnterior, periodo.InicioAnterior, periodo.FimAnterior)
            ' The series holds only this year's count; the previous-year number appears only in
            ' the tooltip.
            Dim serie As New GraphCache.Info With {.SerieName = periodo.SerieName, .DicValues = New Dictionary(Of String, Double) From {{"N.º", atual}}}
            ' The comparison is strict, so an equal count does not set the increase flag.
            Dim aumentou = atual > anterior
            ' The tooltip is the label followed by the previous-year count, for example "Nº faltas
            ' ano anterior: 7".
            Dim tooltip = rotulo & anterior
            If faltas Then
                data.dataSourceIndisciplina2.Add(serie)
                ' In a single-line If, both statements after Then are conditional. If two terms
                ' share a PeriodoClassico, the later one overwrites the flag and tooltip.
                If periodo.PeriodoClassico = 1 Then data.indisciplina2Aumentou1P = aumentou : data.indisciplina2Aumentou1PTooltip = tooltip
                If periodo.PeriodoClassico = 2 Then data.indisciplina2Aumentou2P = aumentou : data.indisciplina2Aumentou2PTooltip = tooltip
                If periodo.PeriodoClassico = 3 Then data.indisciplina2Aumentou3P = aumentou : data.indisciplina2Aumentou3PTooltip = tooltip
            Else
                data.dataSourceIndisciplina.Add(serie)
                If periodo.PeriodoClassico = 1 Then data.indisciplinaAumentou1P = aumentou : data.indisciplinaAumentou1PTooltip = tooltip
                If periodo.PeriodoClassico = 2 Then data.indisciplinaAumentou2P = aumentou : data.indisciplinaAumentou2PTooltip = tooltip
                If periodo.PeriodoClassico = 3 Then data.indisciplinaAumentou3P = aumentou : data.indisciplinaAumentou3PTooltip = tooltip
            End If
        Next
    End Sub

    ''' <summary>
    ''' The regular count, plus the vocational one when the school has vocational courses.
    ''' </summary>
    Private Function ContaIndisciplina(query As String, queryProfissional As String, ano As Integer, inicio As Date, fim As Date) As Integer
        ' The name of the Identificacao database is put into {0}, so behaviour records there are
        ' reached by a three-part name from the EnsinoBasico or Profissional connection.
        Dim bdRegistos = SQL.GetBdName(BdItem.Identificacao)
        ' .Date removes the time part, so both bounds fall at midnight and whole days are
        ' compared. The same parameter array is reused for both queries.
        Dim params = {SQL.Parameter(Of Integer)("anoLetivo", ano), SQL.Parameter(Of Date)("inicio", inicio.Date), SQL.Parameter(Of Date)("fim", fim.Date)}
        ' idProfessor is passed separately from the shared array; the regular count always comes
        ' from the EnsinoBasico database.
        Dim total = SQL.Q(BdItem.EnsinoBasico, query.FormatWith(bdRegistos), SQL.Parameter(Of Integer)("idProfessor", idProfessor), params).FirstCell(Of Integer)(0)
        ' For schools with vocational courses, the Profissional database's count is added to the
        ' regular count; for example, 12 + 3 gives a term value of 15.
        If temProfissional Then
            total += SQL.Q(BdItem.Profissional, queryProfissional.FormatWith(bdRegistos), SQL.Parameter(Of Integer)("idProfessor", idProfessor), params).FirstCell(Of Integer)(0)
        End If
        Return total
    End Function

End Class
