' Fills the shared dashboard object `data` with indicators for one school year: per-class counts
' of enrolments in one subject, students who repeat a level, students in support by subject and
' level, and scheduled lessons with no summary. Each method queries one or more databases through
' `SQL.Q`, either the regular one (`BdItem.gestao`), the vocational one (`BdItem.Profissional`) or
' the legacy one (`BdItem.LegadoConfig`), then merges the rows into `data`. The methods read
' shared fields set elsewhere in the class: `anoLetivo`, `dataSituacao`, `temRegular`,
' `temProfissional`, `anos` and `escolas`. `BuildClassName` produces the text key that identifies
' a class in `data.lTurmas`, so regular and vocational rows land on their own entries.
Imports InovarDal
Imports InovarMais.Core
Imports InovarMais.Core.[Shared]
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Extensions.Collections

Partial Public Class DataGeneratorDirecao

    ''' <summary>
    ''' Counts enrolments in the subject with id 379 for each school, year and designation, first
    ''' from the regular database and then, when `temProfissional` is set, from the vocational one.
    ''' Each group row is matched to a `Turma` in `data.lTurmas` by its built name, and a new entry
    ''' is created when none matches.
    ''' </summary>
    Private Sub GetPLNM()
        Dim qPln = "select count(distinct PK_Matricula) MatriculasPLNM, M_Turma.FK_Escola, FK_Ano, Designacao "
        qPln += " from M_Matricula join M_LinhaMatricula on PK_Matricula = FK_Matricula join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno"
        qPln += " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular"
        qPln += " join M_Turma on M_OfertaCurricular.FK_Turma = PK_Turma"
        ' An enrolment whose situation date is after `dataSituacao` still counts, so a student who
        ' left after the reference date is included on that date.
        qPln += " where FK_Disciplina = 379 and AnoLectivo = @anoLetivo and FK_SituacaoMatricula = 1 and Fk_SituacaoDaMatricula = 1 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)"
        qPln += " group by M_Turma.FK_Escola, FK_Ano, Designacao order by FK_Ano"
        Dim dPln As DataTable = SQL.Q(BdItem.gestao,
                             qPln, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo),
                             SQL.Parameter(Of DateTime)("Data", dataSituacao))
        For Each row As DataRow In dPln.Rows
            ' Lookup and creation must use the same key, otherwise repeated runs would add
            ' duplicate classes instead of updating existing ones.
            Dim className = BuildClassName(row.Try("FK_Escola", 0),
                                           row.Try("FK_Ano", 0),
                                           row.Try("Designacao"))
            Dim turma = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = className)
            If turma Is Nothing Then
                turma = New DashBoardSupervisor.Turma
                turma.nomeTurmaEscola = className
                turma.idAno = row.Try("FK_Ano", 0)
                turma.idEscola = row.Try("FK_Escola", 0)
                data.lTurmas.Add(turma)
            End If
            ' The count is assigned, not added, so a later row with the same key replaces the
            ' earlier value.
            turma.numPLNM = row.Try("MatriculasPLNM", 0)
        Next

        'PLNMProfissional
        If temProfissional Then
            ' Takes the first cell of the lookup, or 0 when the lookup returns no row.
            Dim idDisciplina = DataTables.FirstCell(Of Int32)(SQL.Q(BdItem.Profissional, "select pk_disciplina from c_disciplina where codigointernodiscipextra = 3", SQL.EmptyParam), 0)
            ' Unlike the regular query, this counts `fk_matricula` without `distinct`, groups by
            ' `FK_EscolaAgrupamento`, keeps only offers with `cargahoraria > 0` and applies no
            ' situation-date filter.
            Dim qPlnPro As String = "select count(fk_matricula) MatriculasPLNM, M_Turma.FK_EscolaAgrupamento, FK_Ano, Designacao from C_MatrizCurricular join C_DistribuicaoCurricular on PK_MatrizCurricular = FK_MatrizCurricular join M_OfertaCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular join M_OfertaTurno on FK_OfertaCurricular = PK_OfertaCurricular join M_LinhaMatricula on PK_OfertaTurno = FK_OfertaTurno join M_Turma on FK_Turma = PK_Turma where FK_Disciplina = @idDisciplina And AnoLectivo = @anoLetivo and FK_SituacaoMatricula = 1  AND M_OfertaCurricular.cargahoraria> 0 group by M_Turma.FK_EscolaAgrupamento, FK_Ano, Designacao"
            Dim dplnPRo As DataTable = SQL.Q(BdItem.Profissional, qPlnPro, SQL.Parameter(Of Int32)("idDisciplina", idDisciplina), SQL.Parameter(Of Int32)("anoLetivo", anoLetivo))
            For Each row As DataRow In dplnPRo.Rows
                ' Passing `True` adds the "Pro - " prefix, so a vocational class never shares a
                ' key with a regular one. For example, a year shown as "10", designation "A" and
                ' school sigla "ES" give "Pro - 10 A", a newline, then "ES", rather than "10 A", a
                ' newline, then "ES".
                Dim className = BuildClassName(row.Try("FK_EscolaAgrupamento", 0),
                                               row.Try("FK_Ano", 0), row.Try("Designacao"), True)
                Dim turma = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = className)
                If turma Is Nothing Then
                    turma = New DashBoardSupervisor.Turma
                    turma.nomeTurmaEscola = className
                    turma.idAno = row.Try("FK_Ano", 0)
                    turma.idEscola = row.Try("FK_EscolaAgrupamento", 0)
                    turma.isProfissional = True
                    data.lTurmas.Add(turma)
                End If
                turma.numPLNM = row.Try("MatriculasPLNM", 0)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A student counts as repeating when their merged rows are exactly one row for the previous
    ''' year and one for the current year, both at the same level. The total goes to
    ''' `numRepetentes`, and a per-level count keyed by the previous-year level goes to
    ''' `lRepetentes`.
    ''' </summary>
    Private Sub GetRepetentes()
        If Not temRegular Then Return
        ' Year values are concatenated into the text. Previous-year rows are taken in any
        ' situation, while current-year rows are limited to situations 1, 8 and 6 with no
        ' situation date. The `group by` collapses duplicate enrolments into one row per student,
        ' level and year.
        Dim qRepetentes = "select FK_Aluno, FK_Nivel, AnoLectivo " &
                            "from M_Matricula join M_Turma on FK_Turma = PK_Turma " &
                            "where Fk_Nivel > 4 and ((AnoLectivo = " & (anoLetivo - 1) & ") or (AnoLectivo = " & anoLetivo & " and Fk_SituacaoDaMatricula in (1, 8, 6) and DataSituacaoDaMatricula is null))" &
                            " group by FK_Aluno, FK_Nivel, AnoLectivo order by FK_Aluno "

        Dim rRepetentes = SQL.Q(BdItem.gestao, qRepetentes, SQL.EmptyParam)
        ' The student list comes only from the regular query, so students found only in the legacy
        ' table are never examined.
        Dim alunos = DataTables.Distinct(rRepetentes, "FK_Aluno")
        ' Previous-year history also comes from the legacy table. `FK_AnoEscolar` is aliased to
        ' `FK_Nivel` so that `Merge` lines its rows up with the same columns.
        Dim rPastAlunos = SQL.Q(BdItem.LegadoConfig, "select FK_Aluno, FK_AnoEscolar FK_Nivel, AnoLectivo from D_PercursoEscolarAluno where FK_Aluno in (" & alunos.ToCsv & ") and AnoLectivo = @anoLetivo",
                                SQL.Parameter(Of Int32)("anoLetivo", anoLetivo - 1))
        ' `Merge` appends the legacy rows. A student whose previous year appears in both sources
        ' ends up with three rows and is then skipped by the count check below.
        rRepetentes.Merge(rPastAlunos)
        For Each fkAluno In alunos
            Dim rAluno = rRepetentes.Select("FK_Aluno = " & fkAluno)
            ' Example: rows (`anoLetivo` − 1, level 7) and (`anoLetivo`, level 7) are counted.
            ' Rows (level 6, level 7) are rejected by the level check, and any student with one or
            ' three rows is rejected here.
            If rAluno.Count <> 2 Then Continue For
            ' Two rows in the same year also fail, because one of the two lookups then returns
            ' `Nothing`.
            Dim rPastYear = rAluno.Where(Function(x) x.Try("AnoLectivo", 0) = anoLetivo - 1).FirstOrDefault
            Dim thisYear = rAluno.Where(Function(x) x.Try("AnoLectivo", 0) = anoLetivo).FirstOrDefault
            If rPastYear Is Nothing OrElse thisYear Is Nothing Then Continue For
            Dim fkNivel = rPastYear.Try("FK_Nivel", 0)
            If fkNivel <> thisYear.Try("FK_Nivel", 0) Then Continue For
            data.numRepetentes += 1
            ' The key is the level that was repeated.
            If data.lRepetentes.ContainsKey(fkNivel) Then
                data.lRepetentes(fkNivel) += 1
            Else
                data.lRepetentes(fkNivel) = 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts distinct students with support records, and counts rows per subject sigla and per
    ''' level. It reads the regular database first and then adds the vocational figures to the same
    ''' dictionaries when `temProfissional` is set.
    ''' </summary>
    Private Sub GetAlunosEmApoio()
        ' `distinct` yields one row per subject, student and level. Example: one student supported
        ' in two subjects at level 5 gives `numEmApoio` 1, each subject 1 and `lApoioNivel(5)` =
        ' 2.
        Dim qApoio = "select distinct c.Sigla, m.fk_aluno, m.fk_nivel from M_Turma t join M_Matricula m on t.PK_Turma = m.fk_turma" &
                    " join A_FichaApoio fa on t.AnoLectivo = fa.AnoLectivo and m.fk_aluno = fa.fk_aluno join C_Disciplina c on fa.fk_disciplina = pk_disciplina" &
                    " where t.AnoLectivo = @anoLetivo and ((DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) or (FK_SituacaoDaMatricula = 6))"
        Dim dApoio = SQL.Q(BdItem.gestao, qApoio, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", dataSituacao))
        data.numEmApoio = DataTables.Distinct(Of Int32)(dApoio, "fk_aluno").Count
        For Each disciplina In DataTables.Distinct(Of String)(dApoio, "Sigla")
            ' The regular pass assigns, replacing any value a key already held. The vocational
            ' pass below adds to it instead.
            data.lApoioDisciplina(disciplina) = dApoio.Select("Sigla = '" & disciplina & "'").Count
        Next
        For Each nivel In DataTables.Distinct(Of Int32)(dApoio, "fk_nivel")
            data.lApoioNivel(nivel) = dApoio.Select("fk_nivel = " & nivel).Count
        Next

        'Profissional
        If temProfissional Then
            ' The vocational query reads `A_FichaAlunoApoio` and groups by the class year
            ' `t.fk_ano` instead of the student level.
            qApoio = "select distinct c.Sigla, m.fk_aluno, t.fk_ano from M_Turma t join M_OfertaCurricular on t.PK_Turma = FK_Turma join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular join M_LinhaMatricula on PK_OfertaTurno = FK_OfertaTurno join M_Matricula m on m.PK_Matricula = FK_Matricula join A_FichaAlunoApoio fa on t.AnoLectivo = fa.AnoLectivo and m.FK_Aluno = fa.FK_Aluno join C_Disciplina c on fa.fk_disciplina = pk_disciplina" &
                              " where t.AnoLectivo = @anoLetivo and FK_SituacaoMatricula = 1  and (DataSituacao is null or DataSituacao > @Data)"

            dApoio = SQL.Q(BdItem.Profissional, qApoio, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", dataSituacao))

            ' Counts from the two databases are summed, with no de-duplication of students across
            ' them.
            data.numEmApoio += DataTables.Distinct(Of Int32)(dApoio, "fk_aluno").Count
            For Each disciplina In DataTables.Distinct(Of String)(dApoio, "Sigla")
                If data.lApoioDisciplina.ContainsKey(disciplina) Then
                    data.lApoioDisciplina(disciplina) += dApoio.Select("Sigla = '" & disciplina & "'").Count
                Else
                    data.lApoioDisciplina(disciplina) = dApoio.Select("Sigla = '" & disciplina & "'").Count
                End If
            Next
            ' Year ids from the vocational rows go into the same `lApoioNivel` keys as the regular
            ' level ids.
            For Each nivel In DataTables.Distinct(Of Int32)(dApoio, "fk_ano")
                If data.lApoioNivel.ContainsKey(nivel) Then
                    data.lApoioNivel(nivel) += dApoio.Select("fk_ano = " & nivel).Count
                Else
                    data.lApoioNivel(nivel) = dApoio.Select("fk_ano = " & nivel).Count
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Looks up the year abbreviation and the school sigla by id and returns prefix + year + " " +
    ''' designation + newline + sigla. An unknown id contributes an empty string; for example, a
    ''' missing year gives a key that starts with the space.
    ''' </summary>
    Private Function BuildClassName(idEscola As Integer, idAno As Integer, designacao As String, Optional pro As Boolean = False) As String
        Dim prenux = If(pro, "Pro - ", "")
        Dim flatAno = anos.FirstOrDefault(Function(x) x.Id = idAno)
        Dim flatEscola = escolas.FirstOrDefault(Function(x) x.Id = idEscola)
        Dim anoString = If(flatAno IsNot Nothing, flatAno.NomeAbreviadoParaTurma, "")
        Dim escolaString = If(flatEscola IsNot Nothing, flatEscola.Sigla, "")
        Return prenux & anoString & " " & designacao & Environment.NewLine & escolaString
    End Function

    ''' <summary>
    ''' Counts the scheduled lessons between the two dates (capped at now) that have no matching
    ''' teacher absence and no summary by the scheduled teacher, then adds the count to
    ''' `data.numSumariosEmFalta`.
    ''' </summary>
    Public Sub GetEventosEmFalta(dataInicio As DateTime, dataTermo As DateTime, anoLetivo As Integer)
        ' Capping at `Now` keeps future lessons out. Both bounds are reduced to `.Date` and
        ' `BETWEEN` is inclusive, so today's lessons are included.
        Dim dataTermoMinima As DateTime = {Now, dataTermo}.Min

        Dim qHorariosSemResidencia As String = String.Empty
        Dim dHorariosSemResidencia As DataTable

        ' Schedule rows with a non-teaching activity, a support group or no class are excluded.
        Dim qHorarios = DALIDENT.DB.Select().From(DALIDENT.Horario.Schema).BuildSqlStatement() &
                        " WHERE " &
                        DALIDENT.Horario.Columns.Dia &
                        " BETWEEN @dataInicio AND @dataTermoMinima AND ISNULL(" & DALIDENT.Horario.Columns.Fk_ActividadeNaoLectiva & ", 0) = 0" &
                        " AND ISNULL(" & DALIDENT.Horario.Columns.GrupoApoio & ", '') = ''" &
                        " AND ISNULL(" & DALIDENT.Horario.Columns.Fk_Turma & ", 0) > 0"

        Dim dHorarios = SQL.Q(BdItem.LegadoConfig, qHorarios, SQL.Parameter("dataInicio", dataInicio.Date), SQL.Parameter("dataTermoMinima", dataTermoMinima.Date))

        ' Summary columns are aliased to the same names as the absence columns so one filter shape
        ' works on both. `Dia` is CONVERT style 112 text (yyyymmdd) compared with `dia.ToSqlDate`,
        ' so both must render the same text. The left join to present teachers gives one row per
        ' teacher, or `ProfessorId` 0 when there is none.
        qHorariosSemResidencia = DALENSINOBASICO.DB.Select(
                                  "ISNULL(" & DALENSINOBASICO.ProfessorSumario.Fk_TurmaColumn.QualifiedName & ", 0) TurmaId",
                                  "ISNULL(" & DALENSINOBASICO.ProfessorSumario.Fk_DisciplinaColumn.QualifiedName & ", 0) DisciplinaId",
                                  "LEFT(CONVERT(VARCHAR, " & DALENSINOBASICO.ProfessorSumario.DataSumarioColumn.QualifiedName & ", 112), 10) Dia",
                                  "ISNULL(" & DALENSINOBASICO.ProfessorSumario.HoraInicioColumn.QualifiedName & ", '') HoraInicio",
                                  "ISNULL(" & DALENSINOBASICO.ProfessorSumario.HoraTermoColumn.QualifiedName & ", '') HoraTermo",
                                  "ISNULL(" & DALENSINOBASICO.ProfessorPresenteSumario.Fk_ProfessorColumn.QualifiedName & ", 0) ProfessorId",
                                  "ISNULL(" & DALENSINOBASICO.OfertaTurno.NumeroColumn.QualifiedName & ", 0) Turno",
                                  "ISNULL(" & DALENSINOBASICO.MatrizCurricular.Fk_GrupoOpcaoDisciplinarColumn.QualifiedName & ", 0) GrupoOpcaoId",
                                  "ISNULL(" & DALENSINOBASICO.CorrespondenciaTipoDisciplinasSecundario.Fk_TipoDisciplinaColumn.QualifiedName & ", 0) TipoDisciplinaId").
                                  From(DALENSINOBASICO.ProfessorSumario.Schema).
                                  InnerJoin(DALENSINOBASICO.OfertaTurno.Pk_OfertaTurnoColumn, DALENSINOBASICO.ProfessorSumario.Fk_OfertaTurnoColumn).
                                  InnerJoin(DALENSINOBASICO.OfertaCurricular.Pk_OfertaCurricularColumn, DALENSINOBASICO.OfertaTurno.Fk_OfertaCurricularColumn).
                                  InnerJoin(DALENSINOBASICO.MatrizCurricular.Pk_MatrizCurricularColumn, DALENSINOBASICO.OfertaCurricular.Fk_MatrizCurricularColumn).
                                  LeftOuterJoin(DALENSINOBASICO.CorrespondenciaTipoDisciplinasSecundario.Fk_MatrizCurricularColumn, DALENSINOBASICO.MatrizCurricular.Pk_MatrizCurricularColumn).
                                  LeftOuterJoin(DALENSINOBASICO.ProfessorPresenteSumario.Fk_ProfessorSumarioColumn, DALENSINOBASICO.ProfessorSumario.Pk_ProfessorSumarioColumn).BuildSqlStatement() &
                                  " WHERE " &
                                  DALENSINOBASICO.ProfessorSumario.Columns.DataSumario &
                                  " BETWEEN @dataInicio AND @dataTermoMinima AND ISNULL(" &
                                  DALENSINOBASICO.ProfessorSumario.Fk_TurmaColumn.QualifiedName & ", 0) > 0"

        dHorariosSemResidencia = SQL.Q(BdItem.gestao, qHorariosSemResidencia, SQL.Parameter("dataInicio", dataInicio.Date), SQL.Parameter("dataTermoMinima", dataTermoMinima.Date))

        ' Absences are limited to rows with a nonzero `EFalta` flag and no `DeletedOn` value,
        ' filtered the same way as the schedule query.
        Dim faltas = SQL.Q(BdItem.LegadoConfig, DALIDENT.DB.Select(
                      "LEFT(CONVERT(VARCHAR, " & DALIDENT.ProfessorFaltum.DiaColumn.QualifiedName & ", 112), 10) Dia",
                      "ISNULL(" & DALIDENT.ProfessorFaltum.HoraInicioColumn.QualifiedName & ", '') HoraInicio",
                      "ISNULL(" & DALIDENT.ProfessorFaltum.HoraTermoColumn.QualifiedName & ", '') HoraTermo",
                      "ISNULL(" & DALIDENT.ProfessorFaltum.Fk_TurmaColumn.QualifiedName & ", 0) TurmaId",
                      "ISNULL(" & DALIDENT.ProfessorFaltum.Fk_DisciplinaColumn.QualifiedName & ", 0) DisciplinaId",
                      "ISNULL(" & DALIDENT.ProfessorFaltum.Fk_GrupoOpcaoDisciplinarColumn.QualifiedName & ", 0) GrupoOpcaoId",
                      "ISNULL(" & DALIDENT.ProfessorFaltum.Fk_ProfessorColumn.QualifiedName & ", 0) ProfessorId",
                      "ISNULL(" & DALIDENT.ProfessorFaltum.NumeroTurnoColumn.QualifiedName & ", 0) Turno",
                      "ISNULL(" & DALIDENT.ProfessorFaltum.Fk_TipoDisciplinaColumn.QualifiedName & ", 0) TipoDisciplinaId").
                      From(DALIDENT.ProfessorFaltum.Schema).BuildSqlStatement() &
                      " WHERE " &
                      DALIDENT.ProfessorFaltum.Columns.Dia &
                      " BETWEEN @dataInicio AND @dataTermoMinima AND ISNULL(" & DALIDENT.ProfessorFaltum.Columns.Fk_ActividadeNaoLectiva & ", 0) = 0" &
                      " AND ISNULL(" & DALIDENT.ProfessorFaltum.Columns.GrupoApoio & ", '') = ''" &
                      " AND ISNULL(" & DALIDENT.ProfessorFaltum.Columns.Fk_Turma & ", 0) > 0" &
                      " AND ISNULL(" & DALIDENT.ProfessorFaltum.EFaltaColumn.QualifiedName & ", 0) <> 0" &
                      " AND " & DALIDENT.ProfessorFaltum.DeletedOnColumn.QualifiedName & " IS NULL ",
                      SQL.Parameter("dataInicio", dataInicio.Date), SQL.Parameter("dataTermoMinima", dataTermoMinima.Date))

        Dim numSumEmFalta = 0
        For Each row As DataRow In dHorarios.Rows
            Dim dia = row.Try(DALIDENT.Horario.Columns.Dia, New DateTime(1900, 1, 1))
            Dim hi = row.Try(DALIDENT.Horario.Columns.HoraInicio)
            Dim ht = row.Try(DALIDENT.Horario.Columns.HoraTermo)
            Dim turma = row.Try(DALIDENT.Horario.Columns.Fk_Turma, 0)
            Dim disc = row.Try(DALIDENT.Horario.Columns.Fk_Disciplina, 0)
            Dim grupoOpcao = row.Try(DALIDENT.Horario.Columns.Fk_GrupoOpcaoDisciplinar, 0)
            Dim professor = row.Try(DALIDENT.Horario.Columns.Fk_Professor, 0)
            Dim turno = row.Try(DALIDENT.Horario.Columns.NumeroTurno, 0)
            Dim tipoDisc = row.Try(DALIDENT.Horario.Columns.Fk_TipoDisciplina, 0)

            ' Lessons with a negative teacher id are never counted.
            If professor < 0 Then Continue For

            Dim precisaSumario As Boolean = False
            ' A scheduled lesson with a matching teacher-absence record needs no summary. Every
            ' field has to match, including shift and subject type.
            Dim semSumario = faltas.Select(String.Join(" AND ", "Dia = '" & dia.ToSqlDate & "'",
                                                       "HoraInicio = '" & hi & "'",
                                                       "HoraTermo = '" & ht & "'",
                                                       "TurmaId = " & turma,
                                                       "DisciplinaId = " & disc,
                                                       "GrupoOpcaoId = " & grupoOpcao,
                                                       "ProfessorId = " & professor,
                                                       "Turno = " & turno,
                                                       "TipoDisciplinaId = " & tipoDisc))

            If semSumario.Length > 0 Then
                Continue For
            End If

            If Not precisaSumario Then
                ' This matches on every field except the teacher. No summary at all means one is
                ' needed. Example: a lesson for teacher 12 whose summary rows carry `ProfessorId`
                ' 0 and 7 is still counted as missing.
                Dim faltou = dHorariosSemResidencia.Select(String.Join(" AND ", "Dia = '" & dia.ToSqlDate & "'",
                                                               "HoraInicio = '" & hi & "'",
                                                               "HoraTermo = '" & ht & "'",
                                                               "TurmaId = " & turma,
                                                               "DisciplinaId = " & disc,
                                                               "GrupoOpcaoId = " & grupoOpcao,
                                                               "Turno = " & turno,
                                                               "TipoDisciplinaId = " & tipoDisc))
                If faltou.Length = 0 Then precisaSumario = True
                If Not precisaSumario Then
                    If Not Array.Exists(faltou, Function(x) x.Try("ProfessorId", 0) = professor) Then precisaSumario = True
                End If
            End If

            If Not precisaSumario Then Continue For
            numSumEmFalta += 1
        Next

        ' The count is added, not assigned, so calling this again over another range accumulates.
        data.numSumariosEmFalta += numSumEmFalta
    End Sub

End Class
