' Builds the direction dashboard figures for the school year in anoLetivo and writes them into the
' shared data object: absence series per class, course and level counts, the number of distinct
' teachers, and absences per hour of the day. The two absence routines fill the same per-class
' lists in data.lTurmas. Each finds a class by the name BuildClassName returns and creates it the
' first time it appears, so running both, or one of them twice, adds to the existing series rather
' than replacing them. Absences fall into two groups: F for type ids 1 and 4, and FP for type 5.
' When temProfissional is set, the course, teacher and hourly figures also read
' BdItem.Profissional and combine its rows with those from BdItem.Alunos.
Imports System.Data.SqlClient
Imports InovarDal.IdentOrmModel
Imports InovarDal.Legacy
Imports InovarMais.Core
Imports InovarMais.Core.[Shared]
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Services
Imports ServiceStack.OrmLite

Partial Public Class DataGeneratorDirecao

    ''' <summary>
    ''' Fetches the whole year's absences in one query, then slices them in memory by each period of
    ''' momentos, taken in list order. Each period's range depends on the next element's Inicio, so
    ''' momentos must be ordered by start; an empty list adds nothing. For each class, a subject
    ''' series sums that subject over all periods. A period series, named by DesignacaoCurta, sums
    ''' all subjects within that period.
    ''' </summary>
    Private Sub GetFaltasTurmasSemestres(momentos As List(Of OrganizacaoPeriodo))
        ' Rows are grouped down to single days by DataFalta, which lets the period slicing happen
        ' in memory. Each row carries Tipo F for absence types 1 and 4, or FP for type 5.
        Dim query As String = "select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'F' Tipo, C_MatrizCurricular.Ordem, DataFalta  from M_Turma  join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join M_LinhaMatricula on PK_Matricula = FK_Matricula  join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular  join C_Disciplina on FK_Disciplina = PK_Disciplina  where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem, DataFalta  union select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'FP' Tipo, C_MatrizCurricular.Ordem, DataFalta  from M_Turma  join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join M_LinhaMatricula on PK_Matricula = FK_Matricula  join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular  join C_Disciplina on FK_Disciplina = PK_Disciplina  where AnoLectivo =  @anoLetivo  and FK_TipoFalta = 5 group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem, DataFalta "
        Dim listaFaltas As List(Of Faltas) = SQL.Q(BdItem.Alunos, query, SQL.Parameter("anoLetivo", anoLetivo)).ToTypedList(Of Faltas)()
        ' indice is the position of momento within momentos. It is used to detect the last period
        ' and to read the next period's start.
        Dim indice As Integer = 0
        For Each momento As OrganizacaoPeriodo In momentos
            Dim ultimo As Boolean = momentos.Count - 1 = indice
            Dim fim As Date = momento.Fim
            ' A period normally ends the day before the next one starts. Only the last one uses
            ' its own Fim. Both ends are inclusive in the filter below.
            If Not ultimo Then fim = momentos(indice + 1).Inicio.AddDays(-1)
            Dim faltasPeriodo As List(Of Faltas) = listaFaltas.FindAll(Function(x) x.DataFalta >= momento.Inicio AndAlso x.DataFalta <= fim)
            ' indice must still be advanced before skipping. Otherwise every later period would
            ' read the wrong next start and the wrong last flag.
            If Not faltasPeriodo.Any() Then
                indice += 1
                Continue For
            End If
            ' An anonymous type with Key fields compares by value, so Distinct yields one entry
            ' per school, year and designation.
            For Each turmaFaltas In faltasPeriodo.Select(Function(l) New With {Key l.FK_Escola, Key l.FK_Ano, Key l.Designacao}).Distinct()
                Dim escola As Integer = turmaFaltas.FK_Escola
                Dim ano As Integer = turmaFaltas.FK_Ano
                Dim designacao As String = turmaFaltas.Designacao
                Dim nomeTurma As String = BuildClassName(escola, ano, designacao, False)
                ' The lookup uses the built name, so any two classes for which BuildClassName
                ' returns the same text share one Turma.
                Dim turma As DashBoardSupervisor.Turma = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = nomeTurma)
                If turma Is Nothing Then
                    turma = New DashBoardSupervisor.Turma()
                    turma.nomeTurmaEscola = nomeTurma
                    turma.idAno = ano
                    turma.idEscola = escola
                    data.lTurmas.Add(turma)
                End If
                Dim faltasTurma As List(Of Faltas) = faltasPeriodo.FindAll(Function(x) x.FK_Escola = escola AndAlso x.FK_Ano = ano AndAlso x.Designacao = designacao)
                For Each sigla As String In faltasTurma.Select(Function(x) x.Sigla).Distinct()
                    Dim periodo As String = momento.DesignacaoCurta
                    Dim numF As Integer = faltasTurma.Where(Function(x) x.Sigla = sigla AndAlso x.Tipo = "F").Sum(Function(x) x.NumFaltas)
                    Dim numFP As Integer = faltasTurma.Where(Function(x) x.Sigla = sigla AndAlso x.Tipo = "FP").Sum(Function(x) x.NumFaltas)
                    ' Example: a subject with 3 F and 1 FP in the first period, then 2 F in the
                    ' second, ends with a subject series of F=5 and FP=1.
                    Dim infoDisciplina As GraphCache.Info = turma.dataSourceAbsentismoPorDisciplina.Find(Function(x) x.SerieName = sigla)
                    Dim infoPeriodo As GraphCache.Info
                    ' A new series starts with both keys F and FP, so the += on a later pass never
                    ' meets a missing key.
                    If infoDisciplina Is Nothing Then
                        Dim valores As New Dictionary(Of String, Double)
                        valores("F") = numF
                        valores("FP") = numFP
                        turma.dataSourceAbsentismoPorDisciplina.Add(New GraphCache.Info With {.SerieName = sigla, .DicValues = valores})
                    Else
                        infoDisciplina.DicValues("F") += numF
                        infoDisciplina.DicValues("FP") += numFP
                    End If
                    ' Every subject of the class adds into the same period series, so it ends
                    ' holding the class total for that period.
                    infoPeriodo = turma.dataSourceAbsentismoPorPeriodo.Find(Function(x) x.SerieName = periodo)
                    If infoPeriodo Is Nothing Then
                        Dim valores As New Dictionary(Of String, Double)
                        valores("F") = numF
                        valores("FP") = numFP
                        turma.dataSourceAbsentismoPorPeriodo.Add(New GraphCache.Info With {.SerieName = periodo, .DicValues = valores})
                    Else
                        infoPeriodo.DicValues("F") += numF
                        infoPeriodo.DicValues("FP") += numFP
                    End If
                Next
            Next
            indice += 1
        Next
    End Sub

    ''' <summary>
    ''' Each row returned here already holds one class, subject, type and period total. The date
    ''' bounds are applied in SQL rather than in memory, and the series are filled row by row.
    ''' </summary>
    Private Sub GetFaltasTurmas(inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date)
        ' Six blocks: three periods times the two absence groups "F" (types 1, 4) and "FP"
        ' (type 5). A period runs up to, but not including, the next one's start; the last one
        ' uses BETWEEN, so both its ends are inclusive. The final ORDER BY
        ' puts subjects in curriculum Ordem order, which fixes the order in which series are
        ' first added to each class.
        Dim query As String = "select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'F' Tipo, 1 Periodo, C_MatrizCurricular.Ordem  from M_Turma  join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join M_LinhaMatricula on PK_Matricula = FK_Matricula  join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular  join C_Disciplina on FK_Disciplina = PK_Disciplina  where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= @inicio1p and DataFalta < @inicio2p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem  union select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'F' Tipo, 2 Periodo, C_MatrizCurricular.Ordem  from M_Turma  join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join M_LinhaMatricula on PK_Matricula = FK_Matricula  join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular  join C_Disciplina on FK_Disciplina = PK_Disciplina  where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= @inicio2p and DataFalta < @inicio3p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem  union select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'F' Tipo, 3 Periodo, C_MatrizCurricular.Ordem  from M_Turma  join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join M_LinhaMatricula on PK_Matricula = FK_Matricula  join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular  join C_Disciplina on FK_Disciplina = PK_Disciplina  where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta between @inicio3p and @fim3p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem  union  select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'FP' Tipo, 1 Periodo, C_MatrizCurricular.Ordem  from M_Turma  join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join M_LinhaMatricula on PK_Matricula = FK_Matricula  join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular  join C_Disciplina on FK_Disciplina = PK_Disciplina  where AnoLectivo =  @anoLetivo  and FK_TipoFalta = 5 and DataFalta >= @inicio1p and DataFalta < @inicio2p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem union  select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'FP' Tipo, 2 Periodo, C_MatrizCurricular.Ordem  from M_Turma  join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join M_LinhaMatricula on PK_Matricula = FK_Matricula  join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular  join C_Disciplina on FK_Disciplina = PK_Disciplina  where AnoLectivo =  @anoLetivo  and FK_TipoFalta = 5 and DataFalta >= @inicio2p and DataFalta < @inicio3p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem union  select M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_MatriculaFalta) NumFaltas, 'FP' Tipo, 3 Periodo, C_MatrizCurricular.Ordem  from M_Turma  join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join M_LinhaMatricula on PK_Matricula = FK_Matricula  join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular  join C_Disciplina on FK_Disciplina = PK_Disciplina  where AnoLectivo =  @anoLetivo  and FK_TipoFalta = 5 and DataFalta between @inicio3p and @fim3p group by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem order by M_Turma.FK_Escola, M_Turma.FK_Ano, M_Turma.Designacao, C_MatrizCurricular.Ordem"
        ' .Date drops any time part, so each bound is sent as midnight of its day.
        Dim tabela As DataTable = SQL.Q(BdItem.Alunos, query, SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("inicio1p", inicio1p.Date), SQL.Parameter("inicio2p", inicio2p.Date), SQL.Parameter("inicio3p", inicio3p.Date), SQL.Parameter("fim3p", fim3p.Date))
        For Each row As DataRow In tabela.Rows
            ' The class is found or created by its built name, in the same way and in the same
            ' list that GetFaltasTurmasSemestres uses.
            Dim nomeTurma As String = BuildClassName(row.Try("FK_Escola", 0), row.Try("FK_Ano", 0), row.Try("Designacao"), False)
            Dim turma As DashBoardSupervisor.Turma = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = nomeTurma)
            If turma Is Nothing Then
                turma = New DashBoardSupervisor.Turma()
                turma.nomeTurmaEscola = nomeTurma
                turma.idAno = row.Try("FK_Ano", 0)
                turma.idEscola = row.Try("FK_Escola", 0)
                data.lTurmas.Add(turma)
            End If
            Dim sigla As String = row.Try("Sigla")
            ' Period number 2 becomes the series name "2 P".
            Dim periodo As String = row.Try("Periodo") & " P"
            Dim tipo As String = row.Try("Tipo")
            Dim infoDisciplina As GraphCache.Info = turma.dataSourceAbsentismoPorDisciplina.Find(Function(x) x.SerieName = sigla)
            Dim infoPeriodo As GraphCache.Info
            If infoDisciplina Is Nothing Then
                Dim valores As New Dictionary(Of String, Double)
                ' A new entry gets both keys, with 0 for the type this row lacks. The indexer
                ' reads below (+=) then never hit a missing key.
                valores("F") = If(tipo = "F", row.Try("NumFaltas", 0), 0)
                valores("FP") = If(tipo = "FP", row.Try("NumFaltas", 0), 0)
                turma.dataSourceAbsentismoPorDisciplina.Add(New GraphCache.Info With {.SerieName = sigla, .DicValues = valores})
            Else
                ' tipo is always F or FP as set by the query. Series created here, or by
                ' GetFaltasTurmasSemestres, hold both keys.
                infoDisciplina.DicValues(tipo) += row.Try("NumFaltas", 0)
            End If
            infoPeriodo = turma.dataSourceAbsentismoPorPeriodo.Find(Function(x) x.SerieName = periodo)
            If infoPeriodo Is Nothing Then
                Dim valores As New Dictionary(Of String, Double)
                valores("F") = If(tipo = "F", row.Try("NumFaltas", 0), 0)
                valores("FP") = If(tipo = "FP", row.Try("NumFaltas", 0), 0)
                turma.dataSourceAbsentismoPorPeriodo.Add(New GraphCache.Info With {.SerieName = periodo, .DicValues = valores})
            Else
                infoPeriodo.DicValues(tipo) += row.Try("NumFaltas", 0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' numCurriculos counts distinct pk_curso values. The per-level figures are DataTable.Select
    ''' row counts, so a course that appears on several rows is counted once per row. The level ids
    ''' are matched exactly as listed.
    ''' </summary>
    Private Sub GetCurriculos()
        Dim cursos As DataTable = DashDirecaoPublicService.GetCursosAlunos(anoLetivo)
        data.numCurriculos = cursos.Distinct("pk_curso").Count
        data.numCreche = cursos.Select("FK_NivelEnsino = 22").Length
        data.numPre = cursos.Select("FK_NivelEnsino = 1").Length
        data.num1Ciclo = cursos.Select("FK_NivelEnsino = 2").Length
        data.num2Ciclo = cursos.Select("FK_NivelEnsino = 3").Length
        data.num3Ciclo = cursos.Select("FK_NivelEnsino = 4").Length
        data.numSecundario = cursos.Select("FK_NivelEnsino = 5").Length
        data.numVocacional = cursos.Select("FK_NivelEnsino in (28, 29, 30, 31, 32, 33, 34, 35)").Length
        data.numCEF = cursos.Select("FK_NivelEnsino in (14, 15, 16, 17, 23, 24, 27)").Length
        ' Without temProfissional the method stops here, and numProfissional keeps whatever value
        ' it already had.
        If Not temProfissional Then Return
        ' cursos is replaced by the professional source. numCurriculos adds this source's distinct
        ' courses to the first count, so that count must be set first.
        cursos = DashDirecaoPublicService.GetCursosProfissional(anoLetivo, dataSituacao)
        data.numProfissional = cursos.Distinct("fk_aluno").Count
        data.numCurriculos += cursos.Distinct("pk_curso").Count
    End Sub

    ''' <summary>
    ''' DataTable.Merge appends the second source's rows, so a teacher present in both databases can
    ''' appear twice. Counting distinct FK_Professor afterwards keeps each id once.
    ''' </summary>
    Private Sub GetProfessores()
        Dim query As String = "select distinct FK_Professor from M_Turma join M_OfertaCurricular on PK_Turma = FK_Turma join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular join M_OfertaProfessor on PK_OfertaTurno = FK_OfertaTurno where AnoLectivo = @anoLetivo"
        Dim tabela As DataTable = SQL.Q(BdItem.Alunos, query, SQL.Parameter("anoLetivo", anoLetivo))
        If temProfissional Then
            query = "select distinct FK_Professor from M_Turma join M_OfertaCurricular on PK_Turma = FK_Turma join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular join M_ProfessorTurno on PK_OfertaTurno = FK_OfertaTurno where AnoLectivo = @anoLetivo"
            tabela.Merge(SQL.Q(BdItem.Profissional, query, SQL.Parameter("anoLetivo", anoLetivo)))
        End If
        data.numDocentes = tabela.Distinct("FK_Professor").Count
    End Sub

    ''' <summary>
    ''' Counts absences of types 1, 3 and 4 by the first two characters of HoraInicio, adds the
    ''' professional source when enabled, then builds one series per hour.
    ''' </summary>
    Private Sub GetFaltasPorHoraDoDia()
        Dim query As String = "select left(HoraInicio, 2) hora, COUNT(PK_MatriculaFalta) numerofaltas from M_Turma join M_Matricula on pk_turma = fk_turma join M_LinhaMatricula on PK_Matricula = FK_Matricula join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and fk_tipofalta in (1, 3, 4) group by left(HoraInicio, 2)"
        Dim tabela As DataTable = SQL.Q(BdItem.Alunos, query, SQL.Parameter("anoLetivo", anoLetivo))
        If temProfissional Then
            query = "select left(HoraInicio, 2) hora, COUNT(PK_LinhaMatriculaFalta) numerofaltas from M_Matricula join M_LinhaMatricula on PK_Matricula = FK_Matricula  join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno  join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  join M_Turma on FK_Turma = PK_Turma  join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula  join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta  where AnoLectivo = @anoLetivo and fk_tipofalta in (1, 3, 4) group by left(HoraInicio, 2)"
            tabela.Merge(SQL.Q(BdItem.Profissional, query, SQL.Parameter("anoLetivo", anoLetivo)))
        End If
        Dim horas As List(Of String) = tabela.Distinct(Of String)("hora")
        Dim faltasPorHora As New Dictionary(Of String, Dictionary(Of String, Double))
        ' Hours are sorted as text, so "08" comes before "14".
        For Each hora As String In horas.OrderBy(Function(x) x)
            ' A prefix that is not a number gets no series.
            If Not IsNumeric(hora) Then Continue For
            Dim linhas As DataRow() = tabela.Select("hora = '" & hora & "'")
            If Not linhas.Any() Then Continue For
            Dim valores As New Dictionary(Of String, Double)
            ' After the merge, one hour may have a row from each database, and summing them gives
            ' for example 12 + 5 = 17 for 10H. The series and its single value share the key
            ' formed by the hour plus "H".
            valores(hora & "H") = linhas.Sum(Function(x) x.Try("numerofaltas", 0))
            faltasPorHora(hora & "H") = valores
        Next
        ' Clearing first makes a repeat call replace the hourly series instead of appending to
        ' them.
        data.dataSourceFaltasPorTempo.Clear()
        For Each item As KeyValuePair(Of String, Dictionary(Of String, Double)) In faltasPorHora
            data.dataSourceFaltasPorTempo.Add(New GraphCache.Info With {.SerieName = item.Key, .DicValues = item.Value})
        Next
    End Sub

End Class
