' Fills the per-class dashboard entries in data.lTurmas with absence totals and
' disciplinary-action counts read from the database. Each method collects class ids from
' data.lTurmas and runs an aggregate SQL query limited to those ids and to the school year in
' anoLetivo. It then maps each result row back to its class by rebuilding the class name with
' DataGeneratorDT.BuildClassName and matching it against nomeTurmaEscola. Absences go into two
' series lists per class, one keyed by subject acronym and one by period, and each series holds an
' "F" total and an "FP" total. Every result is added to existing values, so running a method twice
' on the same data doubles its totals.
Imports System.Data.SqlClient
Imports InovarDal
Imports InovarDal.IdentOrmModel
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Extensions.Misc
Imports InovarMais.Core.Shared

Partial Public Class DataGeneratorDocente
#Region " Build "
    ''' <summary>
    ''' Counts absences per class and subject in three periods set by the arguments. Periods 1 and 2
    ''' are half-open ranges [inicio1p, inicio2p) and [inicio2p, inicio3p), so a boundary day counts
    ''' only in the later period. Period 3 uses BETWEEN, so it includes both inicio3p and fim3p.
    ''' </summary>
    Private Sub GetFaltasTurmas(inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date)
        ' Only non-professional classes are queried. Distinct keeps repeated class ids out of the
        ' IN list.
        Dim lTurmas = (From t In data.lTurmas Where t.profissional = False Select t.idTurma).Distinct
        ' Leaving early avoids building an empty "in ()" list, which SQL Server rejects as a
        ' syntax error.
        If lTurmas.Count = 0 Then
            Exit Sub
        End If


        ' Six selects joined by UNION. Fault types 1 and 4 are tagged 'F' and type 5 is tagged
        ' 'FP', each for periods 1, 2 and 3. The constant Tipo and Periodo columns keep rows from
        ' different branches distinct, so UNION's duplicate removal cannot merge two counts. The
        ' trailing ORDER BY sorts the whole union, so within a class, subjects arrive in
        ' curricular Ordem, and that sets the order in which series are first added below.
        Dim sqlDynamic As String = "select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'F' Tipo, 1 Periodo, C_MatrizCurricular.Ordem " &
                                " from M_Turma " &
                                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                                " where AnoLectivo =  @anoLetivo and PK_Turma in (" & String.Join(", ", lTurmas) & ") and FK_TipoFalta in (1, 4) and DataFalta >= @inicio1p and DataFalta < @inicio2p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem " &
                                " union " &
                                "select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'F' Tipo, 2 Periodo, C_MatrizCurricular.Ordem " &
                                " from M_Turma " &
                                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                                " where AnoLectivo =  @anoLetivo and PK_Turma in (" & String.Join(", ", lTurmas) & ") and FK_TipoFalta in (1, 4) and DataFalta >= @inicio2p and DataFalta < @inicio3p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem " &
                                " union " &
                                "select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'F' Tipo, 3 Periodo, C_MatrizCurricular.Ordem " &
                                " from M_Turma " &
                                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                                " where AnoLectivo =  @anoLetivo and PK_Turma in (" & String.Join(", ", lTurmas) & ") " &
                                " and FK_TipoFalta in (1, 4) and DataFalta between @inicio3p and @fim3p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem " &
                                " union " &
                                " " &
                                "select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'FP' Tipo, 1 Periodo, C_MatrizCurricular.Ordem " &
                                " from M_Turma " &
                                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                                " where AnoLectivo =  @anoLetivo and PK_Turma in (" & String.Join(", ", lTurmas) & ") and FK_TipoFalta = 5 and DataFalta >= @inicio1p and DataFalta < @inicio2p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem union " &
                                " select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'FP' Tipo, 2 Periodo, C_MatrizCurricular.Ordem " &
                                " from M_Turma " &
                                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                                " where AnoLectivo =  @anoLetivo and PK_Turma in (" & String.Join(", ", lTurmas) & ") and FK_TipoFalta = 5 and DataFalta >= @inicio2p and DataFalta < @inicio3p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem union " &
                                " select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'FP' Tipo, 3 Periodo, C_MatrizCurricular.Ordem " &
                                " from M_Turma " &
                                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                                " where AnoLectivo = @anoLetivo and PK_Turma in (" & String.Join(", ", lTurmas) & ") and FK_TipoFalta = 5 and DataFalta between @inicio3p and @fim3p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem " &
                                "order by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_MatrizCurricular.Ordem"



        ' Only the class ids are concatenated into the text; the year and dates are passed as
        ' parameters. Taking .Date puts each boundary at midnight, whatever time of day the caller
        ' passed.
        Dim dt As DataTable = SQL.Q(BdItem.BD, sqlDynamic,
                                    SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                    SQL.Parameter(Of Date)("inicio1p", inicio1p.Date),
                                    SQL.Parameter(Of Date)("inicio2p", inicio2p.Date),
                                    SQL.Parameter(Of Date)("inicio3p", inicio3p.Date),
                                    SQL.Parameter(Of Date)("fim3p", fim3p.Date))

        For Each row As DataRow In dt.Rows
            ' The False flag builds the non-professional form of the name, which is the form the
            ' non-professional classes queried here are matched on in nomeTurmaEscola.
            Dim turma As String = DataGeneratorDT.BuildClassName(row.Try("FK_Escola", 0), row.Try("FK_Ano", 0), row.Try("Designacao"), False)
            Dim turmaData As DashBoardProfessor.Turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = turma)
            Dim serieName As String = row.Try("Sigla")
            ' Turns the numeric period into the series label, for example Periodo 2 becomes "2 P".
            Dim momento As String = row.Try("Periodo") & " P"

            'por disciplina
            Dim serie As GraphCache.Info = turmaData.dataSourceAbsentismoPorDisciplina.Find(Function(s) s.SerieName = serieName)
            ' A new series always gets both keys, with the row's count under its own Tipo and 0
            ' under the other. For example, a first row for "MAT" with Tipo "FP" and NumFaltas 3
            ' creates {F: 0, FP: 3}.
            If serie Is Nothing Then
                Dim val As New Dictionary(Of String, Double)
                val("F") = If(row.Try("Tipo") = "F", row.Try("NumFaltas", 0), 0)
                val("FP") = If(row.Try("Tipo") = "FP", row.Try("NumFaltas", 0), 0)

                turmaData.dataSourceAbsentismoPorDisciplina.Add(New GraphCache.Info() With {
                                                                .SerieName = serieName,
                                                                .DicValues = val
                                                                })
            Else
                ' Adding to the key named by Tipo works because every series is created with both
                ' "F" and "FP", and the query only ever emits those two tags. Continuing the
                ' example, a later "MAT" row with Tipo "F" and 5 gives {F: 5, FP: 3}, and the
                ' totals sum across all three periods.
                serie.DicValues(row.Try("Tipo")) += row.Try("NumFaltas", 0)
            End If

            'Por Periodo
            Dim serieP As GraphCache.Info = turmaData.dataSourceAbsentismoPorPeriodo.Find(Function(s) s.SerieName = momento)
            ' The period series adds up every subject of the class for one period, so each class
            ' ends with at most three such series.
            If serieP Is Nothing Then
                Dim val As New Dictionary(Of String, Double)
                val("F") = If(row.Try("Tipo") = "F", row.Try("NumFaltas", 0), 0)
                val("FP") = If(row.Try("Tipo") = "FP", row.Try("NumFaltas", 0), 0)
                turmaData.dataSourceAbsentismoPorPeriodo.Add(New GraphCache.Info() With {
                                                                .SerieName = momento,
                                                                .DicValues = val
                                                                })
            Else
                serieP.DicValues(row.Try("Tipo")) += row.Try("NumFaltas", 0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same aggregation as the date-based overload, but each period comes from an
    ''' OrganizacaoPeriodo moment. The moment's Id tags the rows and its DesignacaoCurta names the
    ''' period series.
    ''' </summary>
    Private Sub GetFaltasTurmas(momentos As List(Of OrganizacaoPeriodo))
        Dim lTurmas = (From t In data.lTurmas Where t.profissional = False Select t.idTurma).Distinct
        If lTurmas.Count = 0 Then
            Exit Sub
        End If


        ' Template with three placeholders: {0} is the moment id written into the Momento column,
        ' {1} is the 'F' or 'FP' tag, and {2} is the list of fault types. The class ids are
        ' already concatenated in before the placeholders are filled.
        Dim sqlDynamic As String = "select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, '{1}' Tipo, {0} Momento, C_MatrizCurricular.Ordem " &
                                " from M_Turma " &
                                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                                " where AnoLectivo = @anoLetivo and PK_Turma in (" & String.Join(", ", lTurmas) & ") and FK_TipoFalta in ({2}) and DataFalta between @Inicio and @fim" &
                                " group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem  " &
                                ""
        ' dt receives the first moment's result; every later moment's rows are merged into it, so
        ' a single table feeds the accumulation loop.
        Dim dt As DataTable = Nothing
        For Each m As OrganizacaoPeriodo In momentos
            ' A moment that starts before the active one ends, at the latest, the day before the
            ' active one starts; the active moment and later ones keep their own Fim.
            Dim bPeriodoAtual As Boolean = momentos.Any(Function(p) p.DataAtivacao AndAlso p.Inicio > m.Inicio)
            ' By default the query covers the whole moment, from Inicio to Fim inclusive.
            Dim __FimPeriodoAnalisado As Date = m.Fim
            If bPeriodoAtual Then
                ' Example: if m.Fim is day 100 and the active moment starts on day 95, the end
                ' becomes min(100, 94) = 94, so days already inside the active moment are not
                ' counted twice.
                __FimPeriodoAnalisado = {m.Fim, momentos.FirstOrDefault(Function(p) p.DataAtivacao = True).Inicio.AddDays(-1)}.Min
            End If
            If dt Is Nothing Then
                ' Two copies of the template, one for types 1 and 4 tagged "F" and one for type 5
                ' tagged "FP", are joined with UNION. The differing Tipo values keep their rows
                ' apart.
                Dim sqlDynamicFaltas As String = sqlDynamic.FormatWith(m.Id, "F", "1, 4")
                Dim sqlDynamicFaltasprof As String = sqlDynamic.FormatWith(m.Id, "FP", "5")
                dt = SQL.Q(BdItem.BD, sqlDynamicFaltas & " union " & sqlDynamicFaltasprof,
                                    SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                    SQL.Parameter(Of Date)("Inicio", m.Inicio),
                                    SQL.Parameter(Of Date)("fim", __FimPeriodoAnalisado.Date))
            Else
                Dim sqlDynamicFaltas As String = sqlDynamic.FormatWith(m.Id, "F", "1, 4")
                Dim sqlDynamicFaltasprof As String = sqlDynamic.FormatWith(m.Id, "FP", "5")
                ' Every moment's query has the same columns, so Merge adds its rows to the same
                ' table.
                dt.Merge(SQL.Q(BdItem.BD, sqlDynamicFaltas & " union " & sqlDynamicFaltasprof,
                                    SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                    SQL.Parameter(Of Date)("Inicio", m.Inicio),
                                    SQL.Parameter(Of Date)("fim", __FimPeriodoAnalisado.Date)))

            End If
        Next
        For Each row As DataRow In dt.Rows
            Dim turma As String = DataGeneratorDT.BuildClassName(row.Try("FK_Escola", 0), row.Try("FK_Ano", 0), row.Try("Designacao"), False)
            Dim turmaData As DashBoardProfessor.Turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = turma)
            Dim serieName As String = row.Try("Sigla")
            ' Momento holds the moment id written into the SQL. It is looked up in momentos to get
            ' the short designation that names the period series.
            Dim momento As Integer = row.Try("Momento", 0)
            Dim Momento_designacao As String = momentos.FirstOrDefault(Function(p) p.Id = momento).DesignacaoCurta

            'por disciplina
            Dim serie As GraphCache.Info = turmaData.dataSourceAbsentismoPorDisciplina.Find(Function(s) s.SerieName = serieName)
            If serie Is Nothing Then
                Dim val As New Dictionary(Of String, Double)
                val("F") = If(row.Try("Tipo") = "F", row.Try("NumFaltas", 0), 0)
                val("FP") = If(row.Try("Tipo") = "FP", row.Try("NumFaltas", 0), 0)
                turmaData.dataSourceAbsentismoPorDisciplina.Add(New GraphCache.Info() With {
                                                                .SerieName = serieName,
                                                                .DicValues = val
                                                                })
            Else
                serie.DicValues(row.Try("Tipo")) += row.Try("NumFaltas", 0)
            End If

            'Por Periodo
            Dim serieP As GraphCache.Info = turmaData.dataSourceAbsentismoPorPeriodo.Find(Function(s) s.SerieName = Momento_designacao)
            If serieP Is Nothing Then
                Dim val As New Dictionary(Of String, Double)
                val("F") = If(row.Try("Tipo") = "F", row.Try("NumFaltas", 0), 0)
                val("FP") = If(row.Try("Tipo") = "FP", row.Try("NumFaltas", 0), 0)
                turmaData.dataSourceAbsentismoPorPeriodo.Add(New GraphCache.Info() With {
                                                                .SerieName = Momento_designacao,
                                                                .DicValues = val
                                                                })
            Else
                serieP.DicValues(row.Try("Tipo")) += row.Try("NumFaltas", 0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds a disciplinary-record count to numAcoesDisciplinares for each class. Non-professional
    ''' and professional classes are read from different databases, through different join paths and
    ''' with different AplicacaoOrigem values.
    ''' </summary>
    Private Sub GetAcoesDisciplinaresTurma()
        Dim ltNaoProf = (From t In data.lTurmas Where t.profissional = False Select t.idTurma).Distinct

        ' Non-professional branch: counts M_RegistoDisciplinar rows from the BdFuncionarios9
        ' database, joined through the enrolment. Only enrolments in situation 1 or 8 count, and
        ' their situation date must be empty or later than today. Records must have
        ' AplicacaoOrigem 2. Rows are grouped per class.
        If ltNaoProf.Count > 0 Then

            'Não profissional
            Dim sqlAccoes As String = "select count(PK_RegistoDisciplinar) AccaoDisciplinares, FK_Ano, FK_Escola, Designacao from M_Turma join M_Matricula on PK_Turma = FK_Turma" +
                " join " + SQL.GetBdName(BdItem.BdFuncionarios9) + ".dbo.M_RegistoDisciplinar on PK_Matricula = FK_Matricula" +
                " where AnoLectivo = @anoLetivo and" +
                " pk_turma in (" + String.Join(", ", ltNaoProf) + ") and Fk_SituacaoDaMatricula in (1, 8) and" +
                " (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) and AplicacaoOrigem = 2" +
                " group by FK_Ano, FK_Escola, Designacao order by FK_Ano "

            ' @Data is today's date, so the situation-date filter depends on the day the method
            ' runs.
            Dim dt As DataTable = SQL.Q(BdItem.BD, sqlAccoes, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Data", Now.Date))
            For Each row As DataRow In dt.Rows
                ' The class name is rebuilt from school, year and designation with the
                ' non-professional flag, to find the matching entry in lTurmas.
                Dim turma As String = DataGeneratorDT.BuildClassName(row.Try("FK_Escola", 0), row.Try("FK_Ano", 0), row.Try("Designacao"), False)
                Dim turmaData As DashBoardProfessor.Turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = turma)
                ' The count is added rather than assigned, so any earlier value in
                ' numAcoesDisciplinares is kept and increased.
                turmaData.numAcoesDisciplinares += row.Try("AccaoDisciplinares", 0)
            Next
        End If

        ' Professional classes are queried only when temProfissional is set, even if lTurmas
        ' contains professional entries.
        If temProfissional Then
            Dim ltProf = (From t In data.lTurmas Where t.profissional = True Select t.idTurma).Distinct
            ' This branch joins through M_OfertaCurricular, M_OfertaTurno and M_LinhaMatricula,
            ' which gives one row per enrolment line. COUNT(DISTINCT) is needed so a record for a
            ' student with several lines is counted once.
            If ltProf.Count > 0 Then
                'Profissional
                Dim sqlAccoes As String = "select count(distinct PK_RegistoDisciplinar) AccaoDisciplinares, FK_Ano, FK_EscolaAgrupamento, Designacao " +
                    "from M_Turma " +
                    "join M_OfertaCurricular on PK_Turma = FK_Turma " +
                    "join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular " +
                    "join M_LinhaMatricula lm on PK_OfertaTurno = FK_OfertaTurno " +
                    "join " + SQL.GetBdName(BdItem.BdFuncionarios9) + ".dbo.M_RegistoDisciplinar r on lm.FK_Matricula = r.FK_Matricula " +
                    "where AnoLectivo = @anoLetivo and " +
                    "pk_turma in (" + String.Join(", ", ltProf) + ") and FK_SituacaoMatricula in (1, 8) and " +
                    "(DataSituacao is null or DataSituacao > @Data) and AplicacaoOrigem = 1 " +
                    "group by FK_Ano, FK_EscolaAgrupamento, Designacao " +
                    "order by FK_Ano"

                ' The query runs against the DSP database instead of BD and keeps records with
                ' AplicacaoOrigem 1. The enrolment filter uses the FK_SituacaoMatricula and
                ' DataSituacao columns.
                Dim dt As DataTable = SQL.Q(BdItem.DSP, sqlAccoes, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Data", Now.Date))
                For Each row As DataRow In dt.Rows
                    ' Professional names use FK_EscolaAgrupamento and the True flag, so the
                    ' professional classes queried here are matched on that form of
                    ' nomeTurmaEscola.
                    Dim turma As String = DataGeneratorDT.BuildClassName(row.Try("FK_EscolaAgrupamento", 0), row.Try("FK_Ano", 0), row.Try("Designacao"), True)
                    Dim turmaData As DashBoardProfessor.Turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = turma)
                    ' As in the non-professional branch, the count is added to any value already
                    ' in numAcoesDisciplinares.
                    turmaData.numAcoesDisciplinares += row.Try("AccaoDisciplinares", 0)
                Next
            End If
        End If
    End Sub


#End Region

End Class
