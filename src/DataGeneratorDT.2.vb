' Fills the dashboard counters of a DashBoardDT for one class, identified by school, year and
' designation within the current school year held in anoLetivo. Each method branches on
' t.eProfissional. Professional classes are read from the InovarProfissional database, reaching
' the enrolment through the curricular offer, shift and enrolment-line chain. Other classes are
' read from InovarAlunos, where M_Matricula points straight at the class. Most methods run one
' COUNT(distinct ...) query and store its first cell, and the absence and behaviour counts look
' only at roughly the last seven days. GetRepetentes, GetPLNM and GetEnsinoArticulado do nothing
' for professional classes.
Imports InovarDal
Imports InovarDal.InovarEnums
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.[Shared]
Imports galnevex.DashBoardSeriesTypes
Partial Public Class DataGeneratorDT

    ''' <summary>
    ''' Works in two phases over the students enrolled in the class this year. First, for each
    ''' student at level 5 or above, it looks for earlier enrolments at that same level in both
    ''' InovarAlunos and the i9DSG history table, setting nRepetentes and lRepetentes. Second, it
    ''' finds levels below the class's own year that any of these students took more than once,
    ''' setting lRepetentesAno. It runs one pair of queries per student, so cost grows with class
    ''' size.
    ''' </summary>
    Private Sub GetRepetentes(dto As DashBoardDT, t As DataGeneratorDT.Turma)

        If t.eProfissional Then
            Return
        End If

        ' Yields one row per distinct student and level pair. An enrolment qualifies if its
        ' situation is 1, 8 or 6 with no situation date or one later than today, or if its
        ' situation is 6 whatever the date. The group by removes duplicate pairs.
        Dim query = "select FK_Aluno, Fk_Nivel from M_Matricula join M_Turma on FK_Turma = PK_Turma where AnoLectivo = @anoLetivo and ((Fk_SituacaoDaMatricula in (1, 8, 6) " &
                    " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)) or (FK_SituacaoDaMatricula = 6)) " &
                    " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                    " group by FK_Aluno, Fk_Nivel "

        Dim dt = SQL.Q(BdItem.InovarAlunos,
            query,
            SQL.Parameter(Of Int32)("anoLetivo", anoLetivo),
            SQL.Parameter(Of Date)("Now", Now.Date),
            SQL.Parameter(Of Integer)("idEscola", t.idEscola),
            SQL.Parameter(Of Integer)("idAno", t.idAno),
            SQL.Parameter(Of String)("designacao", t.designacao)
            )

        ' These distinct student ids later become the IN list of the second-phase queries.
        Dim totalAlunos = dt.Distinct("FK_Aluno")


        Dim lRepetentesAnos As New Dictionary(Of Int32, Int32)

        For Each x As DataRow In dt.Rows

            Dim al = x.Try("FK_Aluno", 0)
            Dim ano = x.Try("Fk_Nivel", 0)

            ' Only levels from 5 upward are checked for repetition. A row at level 4 is skipped,
            ' and one at level 5 is checked.
            If ano < 5 Then
                Continue For

            End If

            ' Earlier enrolments of this student at this same level, taken from any school year
            ' before the current one.
            Dim dtAnos = SQL.Q(BdItem.InovarAlunos,
                "select PK_Matricula, FK_Nivel, AnoLectivo from m_matricula " &
                    "join m_turma on fk_turma = pk_turma " &
                    "where anolectivo < @anoLetivo " &
                    "and fk_aluno = @idAluno " &
                    "and fk_nivel = @idAno",
                SQL.Parameter(Of Int32)("anoLetivo", anoLetivo),
                SQL.Parameter(Of Int32)("idAluno", al),
                SQL.Parameter(Of Int32)("idAno", ano))

            ' Historical path rows from i9DSG, with columns aliased to the dtAnos names so Merge
            ' can line them up. PK_Matricula is fixed at 0. The year bound is anoLetivo - 1, so
            ' for a current year N only rows up to N - 2 are returned.
            Dim perc = SQL.Q(BdItem.i9DSG,
                "select 0 PK_Matricula, FK_AnoEscolar FK_Nivel, AnoLectivo from D_PercursoEscolarAluno where FK_Aluno = " & al &
                " and fk_anoescolar = " & ano & " and AnoLectivo < " & (anoLetivo - 1),
                SQL.EmptyParam)

            ' With no primary key on the tables, Merge appends the history rows. The row count is
            ' then the total of prior rows from both sources.
            dtAnos.Merge(perc)

            ' A student with any prior row counts once in nRepetentes. lRepetentesAnos maps the
            ' number of prior rows to how many students had that number. For example, two prior
            ' rows at level 7 add 1 to nRepetentes and 1 to lRepetentesAnos(2).
            If dtAnos.Rows.Count > 0 Then
                dto.nRepetentes += 1
                If lRepetentesAnos.ContainsKey(dtAnos.Rows.Count) Then
                    lRepetentesAnos(dtAnos.Rows.Count) += 1
                Else
                    lRepetentesAnos(dtAnos.Rows.Count) = 1
                End If

            End If

        Next

        ' Replaces any dictionary already on the dto instead of merging into it.
        dto.lRepetentes = lRepetentesAnos

        ' Agora obter quais é que não pertencem á turma mas repetiram algum ano da turma pressuposta (sempre a partir do 5º ano)

        query = "select FK_Aluno, FK_Nivel From m_turma join m_matricula on pk_turma = fk_turma " &
            "Where anolectivo < " & anoLetivo & " And fk_aluno In (" & totalAlunos.ToCsv() & ") " &
            "and fk_nivel >= 5 " &
            " group by fk_aluno, fk_nivel having COUNT(pk_matricula) > 1"

        ' Finds every student and level, at level 5 or above and before this school year, that has
        ' more than one enrolment (having COUNT > 1). This covers levels other than the student's
        ' current one.
        dt = SQL.Q(BdItem.InovarAlunos, query, SQL.EmptyParam)

        ' The same search in the i9DSG history, with the year bound anoLetivo itself rather than
        ' anoLetivo - 1.
        Dim dt2 = SQL.Q(BdItem.i9DSG, "select FK_Aluno, FK_AnoEscolar FK_Nivel from D_PercursoEscolarAluno where FK_AnoEscolar >= 5 and " &
         "FK_Aluno in (" & totalAlunos.ToCsv() & ") and AnoLectivo < " & anoLetivo & " group by FK_Aluno, FK_AnoEscolar  having COUNT(PK_PercursoEscolarAluno) > 1 ",
         SQL.EmptyParam)

        ' Appended rows mean a student and level pair found in both sources produces two rows, and
        ' each one is counted below.
        dt.Merge(dt2)


        ' Keyed by the abbreviated year name taken from the anos list. Each value is the number of
        ' rows for that level.
        Dim dic As New Dictionary(Of String, Integer)
        For Each d As DataRow In dt.Rows
            Dim ano = d.Try("fk_nivel", 0)
            ' Looks up the level in the class member anos by id to get its abbreviated name.
            Dim anoEscolar = anos.FirstOrDefault(Function(x) x.id = ano)
            ' Only levels below the class's own year are counted. In a class with idAno 9, a row
            ' at level 7 adds 1 under level 7's abbreviated name, while a row at level 9 is
            ' skipped.
            If ano >= t.idAno Then
                Continue For
            End If

            If dic.ContainsKey(anoEscolar.NomeAbreviadoParaTurma) Then
                dic(anoEscolar.NomeAbreviadoParaTurma) += 1
            Else
                dic(anoEscolar.NomeAbreviadoParaTurma) = 1
            End If
        Next

        dto.lRepetentesAno = dic

    End Sub

    ''' <summary>
    ''' Counts the distinct students in the class who have a support record for the same school
    ''' year, then counts the supported students per discipline acronym into lApoioDisciplina.
    ''' </summary>
    Public Sub GetAlunosEmApoio(dto As DashBoardDT, t As DataGeneratorDT.Turma)

        Dim query As String
        Dim dt As DataTable

        If t.eProfissional Then
            ' Professional enrolments qualify only with FK_SituacaoMatricula = 1 and no situation
            ' date, or one later than today. Support records are matched on both school year and
            ' student.
            query = "Select count(distinct m.FK_Aluno) AlunosApoio " &
                "from M_Turma t " &
                "join M_OfertaCurricular oc on t.PK_Turma = oc.FK_Turma " &
                "join M_OfertaTurno ot On oc.PK_OfertaCurricular = ot.FK_OfertaCurricular " &
                "join M_LinhaMatricula On ot.PK_OfertaTurno = FK_OfertaTurno " &
                " join M_Matricula m On FK_Matricula = m.PK_Matricula " &
                "join A_FichaAlunoApoio fa On t.AnoLectivo = fa.AnoLectivo And m.FK_Aluno = fa.FK_Aluno " &
                "where t.AnoLectivo = @anoLetivo " &
                "and FK_SituacaoMatricula = 1 " &
                " and (DataSituacao is null or DataSituacao > @Now) and t.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao"

            dt = SQL.Q(BdItem.InovarProfissional, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Now", Now.Date),
                SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                   SQL.Parameter(Of Integer)("idAno", t.idAno),
                   SQL.Parameter(Of String)("designacao", t.designacao)
            )
            ' Adds to nEmApoio instead of assigning, so the value already on the dto is kept and
            ' increased.
            dto.nEmApoio += dt.FirstCell(Of Int32)(0)

            ' Agora a contagem por disciplinas
            query = "select distinct c.Sigla, m.fk_aluno " &
                "from M_Turma t join M_OfertaCurricular oc on t.PK_Turma = oc.FK_Turma join M_OfertaTurno ot On oc.PK_OfertaCurricular = ot.FK_OfertaCurricular join M_LinhaMatricula On ot.PK_OfertaTurno = FK_OfertaTurno " &
                " join M_Matricula m On FK_Matricula = m.PK_Matricula" &
                " join A_FichaAlunoApoio fa on t.AnoLectivo = fa.AnoLectivo and m.fk_aluno = fa.fk_aluno" &
                " join C_Disciplina c on fa.fk_disciplina = pk_disciplina" &
                " where t.AnoLectivo = " & anoLetivo & " and FK_SituacaoMatricula = 1 " &
                " and (DataSituacao is null or DataSituacao > '" & Now.ToSqlDate() & "') and t.FK_EscolaAgrupamento = " & t.idEscola &
                   " and FK_Ano = " & t.idAno & " and Designacao = @designacao"

            ' Returns distinct acronym and student pairs, so a student supported twice in one
            ' discipline appears once.
            dt = SQL.Q(BdItem.InovarProfissional, query, SQL.Parameter(Of String)("designacao", t.designacao))

            ' Counting rows per acronym gives the number of students per discipline. Rows (MAT,
            ' 1), (MAT, 2) and (ING, 1) give MAT = 2 and ING = 1. The value overwrites any earlier
            ' entry for that acronym.
            Dim lDisciplinas = dt.Distinct(Of String)("Sigla")
            For Each s In lDisciplinas
                dto.lApoioDisciplina(s) = dt.Select("Sigla = '" & s & "'").Count
            Next
        Else

            ' Uses A_FichaApoio and the same situation filter as GetRepetentes (1, 8 or 6 with the
            ' date check, or 6 unconditionally).
            query = "select count(distinct m.FK_Aluno) AlunosApoio " &
            "from M_Turma t join M_Matricula m on t.PK_Turma = m.fk_turma join A_FichaApoio fa on t.AnoLectivo = fa.AnoLectivo and m.fk_aluno = fa.fk_aluno where t.AnoLectivo = @anoLetivo" &
            " and ((Fk_SituacaoDaMatricula in (1, 8, 6) " &
                  " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)) or (FK_SituacaoDaMatricula = 6)) and t.FK_Escola = @idEscola and" &
                  " t.FK_Ano = @idAno and t.Designacao = @designacao"
            dt = SQL.Q(BdItem.InovarAlunos, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Now", Now.Date),
                           SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                           SQL.Parameter(Of Integer)("idAno", t.idAno),
                            SQL.Parameter(Of String)("designacao", t.designacao)
                       )

            ' Assigns the count directly, replacing any earlier value.
            dto.nEmApoio = dt.FirstCell(Of Int32)(0)

            ' Agora a contagem por disciplinas
            query = "select distinct c.Sigla, m.fk_aluno from M_Turma t join M_Matricula m on t.PK_Turma = m.fk_turma join A_FichaApoio fa " &
                "on t.AnoLectivo = fa.AnoLectivo and m.fk_aluno = fa.fk_aluno join C_Disciplina c on fa.fk_disciplina = pk_disciplina" &
                " where t.AnoLectivo = " & anoLetivo & " and" &
                " ((Fk_SituacaoDaMatricula in (1, 8, 6) " &
                  " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > '" & Now.Date.ToSqlDate & "')) or (FK_SituacaoDaMatricula = 6))" &
                  " and t.FK_Escola = " & t.idEscola &
                        " and t.FK_Ano = " & t.idAno & " and t.Designacao = @designacao"

            ' Returns distinct acronym and student pairs, as in the professional branch.
            dt = SQL.Q(BdItem.InovarAlunos, query, SQL.Parameter(Of String)("designacao", t.designacao))

            Dim lDisciplinas = dt.Distinct(Of String)("Sigla")
            For Each s In lDisciplinas
                ' Adds to an existing entry, so counts already in the dictionary for an acronym
                ' are combined with this class's count.
                If dto.lApoioDisciplina.ContainsKey(s) Then
                    dto.lApoioDisciplina(s) += dt.Select("Sigla = '" & s & "'").Count
                Else
                    dto.lApoioDisciplina(s) = dt.Select("Sigla = '" & s & "'").Count
                End If

            Next
        End If


    End Sub


    ''' <summary>
    ''' Counts distinct behaviour records dated within the last seven days that have Grau_Positivo
    ''' null or 0. Professional classes match aplicacaoorigem = 1 and other classes match
    ''' aplicacaoorigem = 2.
    ''' </summary>
    Private Sub GetRegistosComportamento(dto As DashBoardDT, t As DataGeneratorDT.Turma)
        Dim query As String
        Dim dt As DataTable

        If t.eProfissional Then
            ' The behaviour table lives in i9DSG. SQL.GetBdName supplies that database's name so
            ' the query, run on InovarProfissional, can join across databases using the dbo schema
            ' prefix.
            query = "select COUNT(distinct r.PK_MatriculaComportamentoAluno) FaltasComportamento " &
                "from M_Turma join M_OfertaCurricular on PK_Turma = FK_Turma join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular " &
                "join M_LinhaMatricula lm on PK_OfertaTurno = FK_OfertaTurno join " & SQL.GetBdName(BdItem.i9DSG) & ".dbo.M_MatriculaComportamentoAluno r on lm.FK_Matricula = r.fk_matricula " &
                "where AnoLectivo = @anoLetivo and aplicacaoorigem = 1 and FK_SituacaoMatricula in (1) " &
                " and (DataSituacao is null or DataSituacao > @Now)  and r.Data > @Now2 and isnull(Grau_Positivo,0) = 0 " &
                " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao"
            ' Now2 is midnight seven days ago, and the comparison is strict. On day D, records
            ' dated after the start of D-7 are counted.
            dt = SQL.Q(BdItem.InovarProfissional,
                query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Now", Now.Date), SQL.Parameter(Of Date)("Now2", Now.AddDays(-7).Date),
                           SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                           SQL.Parameter(Of Integer)("idAno", t.idAno),
                            SQL.Parameter(Of String)("designacao", t.designacao)
                       )
            dto.nRegistosComportamento = dt.FirstCell(Of Int32)(0)
        Else
            ' Same count for non-professional classes. The i9DSG table is joined straight on
            ' PK_Matricula, with the usual InovarAlunos situation filter.
            query = "select COUNT(distinct r.PK_MatriculaComportamentoAluno) FaltasComportamento " &
                "from M_Turma join M_Matricula on PK_Turma = FK_Turma join " & SQL.GetBdName(BdItem.i9DSG) & ".dbo.M_MatriculaComportamentoAluno r on PK_Matricula = r.fk_matricula" &
                " where AnoLectivo = @anoLetivo and aplicacaoorigem = 2 and ((Fk_SituacaoDaMatricula in (1, 8, 6) " &
                  " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)) or (FK_SituacaoDaMatricula = 6)) " &
                  " and r.Data > @Now2 and isnull(Grau_Positivo,0) = 0  " &
                 " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "

            ' Now is today's date and is used for the situation-date check. Now2 is the seven-day
            ' lower bound for r.Data.
            dt = SQL.Q(BdItem.InovarAlunos,
            query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Now", Now.Date), SQL.Parameter(Of Date)("Now2", Now.AddDays(-7).Date),
                           SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                           SQL.Parameter(Of Integer)("idAno", t.idAno),
                           SQL.Parameter(Of String)("designacao", t.designacao)
                           )

            dto.nRegistosComportamento = dt.FirstCell(Of Int32)(0)
        End If


    End Sub

    ''' <summary>
    ''' Counts distinct absences of type 3 recorded after midnight seven days ago, for enrolments
    ''' that still qualify.
    ''' </summary>
    Private Sub GetFaltasDisciplinares(dto As DashBoardDT, t As DataGeneratorDT.Turma)

        If t.eProfissional Then
            Dim query As String
            Dim dt As DataTable
            ' For professional classes, the absence type sits on M_TempoTipoFalta, which can hold
            ' several rows per absence. The distinct count keeps each absence counted once.
            query = "select count(distinct PK_LinhaMatriculaFalta) FaltasDisciplinares from M_LinhaMatriculaFalta " &
                "join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta " &
                "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                "join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular join M_Turma on FK_Turma = PK_Turma where M_TempoTipoFalta.Fk_TipoFalta = 3" &
                " and anoLectivo = @anoLetivo and FK_SituacaoMatricula in (1) " &
                " and (DataSituacao is null or DataSituacao > @Now) " &
                " and M_LinhaMatriculaFalta.DataFalta > @Now2 " &
                " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao"

            dt = SQL.Q(BdItem.InovarProfissional, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Now", Now.Date),
                       SQL.Parameter(Of Date)("Now2", Now.AddDays(-7).Date),
                           SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                           SQL.Parameter(Of Integer)("idAno", t.idAno),
                           SQL.Parameter(Of String)("designacao", t.designacao)
                       )
            dto.nFaltasDisciplinares = dt.FirstCell(Of Int32)(0)
        Else
            ' For other classes, the type is a column of M_MatriculaFalta itself, and enrolments
            ' pass the usual 1, 8, 6 situation filter.
            Dim query = "select count(distinct PK_MatriculaFalta) FaltasDisciplinares from M_MatriculaFalta join M_LinhaMatricula " &
                "on FK_LinhaMatricula = PK_LinhaMatricula join M_Matricula" &
                " on FK_Matricula = PK_Matricula join M_Turma on FK_Turma = PK_Turma where FK_TipoFalta = 3" &
                " and anoLectivo = @anoLetivo and ((Fk_SituacaoDaMatricula in (1, 8, 6) " &
                  " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)) or (FK_SituacaoDaMatricula = 6)) and M_MatriculaFalta.DataFalta > @Now2 " &
                 " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao"

            Dim dt = SQL.Q(BdItem.InovarAlunos, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Now", Now.Date),
                           SQL.Parameter(Of Date)("Now2", Now.AddDays(-7).Date),
                           SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                           SQL.Parameter(Of Integer)("idAno", t.idAno),
                            SQL.Parameter(Of String)("designacao", t.designacao)
                       )
            dto.nFaltasDisciplinares = dt.FirstCell(Of Int32)(0)
        End If

    End Sub


    ''' <summary>
    ''' Counts distinct enrolments in the class with a line whose curricular matrix entry has
    ''' FK_Disciplina = 379. Both FK_SituacaoMatricula and Fk_SituacaoDaMatricula must equal 1, and
    ''' the situation date must be empty or later than today.
    ''' </summary>
    Private Sub GetPLNM(dto As DashBoardDT, t As DataGeneratorDT.Turma)
        If t.eProfissional Then Return

        Dim query = "select count(distinct PK_Matricula) MatriculasPLNM from M_Matricula " &
            "join M_LinhaMatricula on PK_Matricula = FK_Matricula join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
            "join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
            "join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
            "join M_Turma on M_OfertaCurricular.FK_Turma = PK_Turma " &
            "where FK_Disciplina = 379 and AnoLectivo = @anoLetivo and FK_SituacaoMatricula = 1 and Fk_SituacaoDaMatricula = 1 " &
            "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)" &
            " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao"
        Dim dt = SQL.Q(BdItem.InovarAlunos, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Now", Now.Date),
                       SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                       SQL.Parameter(Of Integer)("idAno", t.idAno),
                       SQL.Parameter(Of String)("designacao", t.designacao)
                       )
        dto.nPLNM = dt.FirstCell(Of Int32)(0)
    End Sub

    ''' <summary>
    ''' Counts distinct enrolments that have at least one M_AdicaoCurriculoAluno row. Only
    ''' situations 1 and 8 are accepted here, with no unconditional clause for situation 6.
    ''' </summary>
    Private Sub GetEnsinoArticulado(dto As DashBoardDT, t As DataGeneratorDT.Turma)
        If t.eProfissional Then Return
        Dim query = "select count(distinct PK_Matricula) NumEnsinoArticulado from M_Turma join M_Matricula on PK_Turma = FK_Turma" &
            " join M_AdicaoCurriculoAluno on PK_Matricula = FK_Matricula" &
            " where AnoLectivo = @anoLetivo and Fk_SituacaoDaMatricula in (1, 8) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)" &
            " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao"
        Dim dt = SQL.Q(BdItem.InovarAlunos, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Now", Now.Date),
                       SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                           SQL.Parameter(Of Integer)("idAno", t.idAno),
                           SQL.Parameter(Of String)("designacao", t.designacao)
                       )
        dto.nEnsinoArticulado = dt.FirstCell(Of Int32)(0)
    End Sub

    ''' <summary>
    ''' Counts distinct absences of types 1 or 4 in the last seven days. Neither branch filters on
    ''' enrolment situation, so only the school year, class and date limit the rows.
    ''' </summary>
    Private Sub GetNumFaltasInjustificadas(dto As DashBoardDT, t As DataGeneratorDT.Turma)
        If t.eProfissional Then
            Dim query = "select count(distinct PK_LinhaMatriculaFalta) NumFaltas from M_Matricula " &
                "join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
                " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula" &
                " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno" &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular" &
                " join M_Turma on FK_Turma = PK_Turma" &
                " where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) " &
                " and M_LinhaMatriculaFalta.DataFalta > @Now2 " &
                " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao"

            ' Only @anoLetivo, @Now2 and the class keys are passed, since this query has no @Now
            ' placeholder.
            Dim dt = SQL.Q(BdItem.InovarProfissional, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo),
                       SQL.Parameter(Of Date)("Now2", Now.AddDays(-7).Date),
                           SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                           SQL.Parameter(Of Integer)("idAno", t.idAno),
                           SQL.Parameter(Of String)("designacao", t.designacao)
                       )
            dto.nFaltasInjustificadas = dt.FirstCell(Of Int32)(0)
        Else
            ' The type column is read from M_MatriculaFalta, reached from the class through the
            ' enrolment and its lines.
            Dim query = "select count(distinct PK_MatriculaFalta) NumFaltas from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma" &
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula" &
                " where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) " &
                " and M_MatriculaFalta.DataFalta > @Now2 " &
                " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao"

            ' Runs against InovarAlunos with the same parameters as the professional branch, and
            ' the count overwrites nFaltasInjustificadas.
            Dim dt = SQL.Q(BdItem.InovarAlunos, query, SQL.Parameter(Of Int32)("anoLetivo", anoLetivo),
                       SQL.Parameter(Of Date)("Now2", Now.AddDays(-7).Date),
                           SQL.Parameter(Of Integer)("idEscola", t.idEscola),
                           SQL.Parameter(Of Integer)("idAno", t.idAno),
                            SQL.Parameter(Of String)("designacao", t.designacao)
                       )
            dto.nFaltasInjustificadas = dt.FirstCell(Of Int32)(0)
        End If

    End Sub

End Class
