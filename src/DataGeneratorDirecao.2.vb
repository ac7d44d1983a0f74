' Builds the per-class chart series kept in data.lTurmas from grade and absence queries. Each
' method runs SQL and, for every result, makes a class key with BuildClassName. It then finds the
' matching DashBoardSupervisor.Turma in data.lTurmas, or creates and appends one, and writes into
' that class's GraphCache.Info lists, looked up by SerieName. GetSucesso stores a positive-grade
' percentage per period or semester in dataSourceSucesso. The two absence methods add "F" and "FP"
' totals to dataSourceAbsentismoPorDisciplina and dataSourceAbsentismoPorPeriodo: one splits rows
' by a list of moments in memory, the other by three date ranges in SQL. Because the absence
' methods add to series that already exist, calling both of them, or one of them twice, on the
' same data sums their totals.
Imports InovarDal.IdentOrmModel
Imports InovarMais.Core
Imports InovarMais.Core.Extensions.Data

Partial Public Class DataGeneratorDirecao

    ''' <summary>
    ''' For each class and grading period, works out the share of positive grades among all counted
    ''' grades and stores it under "% positivas" in the class's dataSourceSucesso. Two parallel
    ''' unions over periods 1 to 3 supply the counts: one has NotaXPPositiva &lt;&gt; 0, the other
    ''' has = 0, and both are limited to anoLetivo. Each counted row is one joined
    ''' M_LinhaMatriculaNotas row, not one student, so a student with several subject lines adds
    ''' several to the counts.
    ''' </summary>
    Private Sub GetSucesso(isSemestres As Boolean)

        ''Pegar nas positivas por periodo
        Dim query = "select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Positivas, 1 Periodo
                        from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma
                        join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula
                        where AnoLectivo = @anoLetivo And Nota1PPositiva <> 0  And (DataSituacaoDaMatricula is null OR DataSituacaoDaMatricula > @Data) 
                        group by FK_Escola, FK_Ano, Designacao
                        union
                        select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Positivas, 2 Periodo
                        from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma
                        join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula
                        where AnoLectivo = @anoLetivo And Nota2PPositiva <> 0  And (DataSituacaoDaMatricula is null OR DataSituacaoDaMatricula > @Data)
                        group by FK_Escola, FK_Ano, Designacao
                        union
                        select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Positivas, 3 Periodo
                        from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma
                        join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula
                        where AnoLectivo = @anoLetivo And Nota3PPositiva <> 0  And (DataSituacaoDaMatricula is null OR DataSituacaoDaMatricula > @Data)
                        group by FK_Escola, FK_Ano, Designacao"

        ' Both queries use the situation date as @Data. Enrolments whose situation date is that
        ' day or earlier are left out; a null situation date keeps the enrolment.
        Dim dtPositiva = SQL.Q(SQL.Cursos.Inovar, query,
                                SQL.Parameter(Of Integer)("anoLetivo", Me.anoLetivo),
                                SQL.Parameter(Of DateTime)("Data", dataSituacao))

        ''Pegar no numero de negativas por periodo (total da disciplina)
        query = "select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Negativas, 1 Periodo
                        from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma
                        join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula
                        where AnoLectivo = @anoLetivo And Nota1PPositiva = 0 And (DataSituacaoDaMatricula is null OR DataSituacaoDaMatricula > @Data)  
                        group by FK_Escola, FK_Ano, Designacao
                        union
                        select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Negativas, 2 Periodo
                        from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma
                        join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula
                        where AnoLectivo = @anoLetivo And Nota2PPositiva = 0 And (DataSituacaoDaMatricula is null OR DataSituacaoDaMatricula > @Data)  
                        group by FK_Escola, FK_Ano, Designacao
                        union
                        select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Negativas, 3 Periodo
                        from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma
                        join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula
                        where AnoLectivo = @anoLetivo And Nota3PPositiva = 0  And (DataSituacaoDaMatricula is null OR DataSituacaoDaMatricula > @Data)
                        group by FK_Escola, FK_Ano, Designacao"

        ' Has the same column shape as the positive query, so a row here is matched to a positive
        ' row on FK_Escola, FK_Ano, Designacao and Periodo.
        Dim dtNegativa = SQL.Q(SQL.Cursos.Inovar, query,
                                SQL.Parameter(Of Integer)("anoLetivo", Me.anoLetivo),
                                SQL.Parameter(Of DateTime)("Data", dataSituacao))

        ' Only the positive rows drive the loop. A class and period that has negatives but no
        ' positive row never comes up here, so no success series is created or updated for it.
        For Each dr As DataRow In dtPositiva.Rows
            Dim idEscola = dr.Try("FK_Escola", 0)
            Dim idAno = dr.Try("FK_Ano", 0)
            Dim designacao = dr.Try("Designacao")

            ' The resulting string is the only key used to match an existing Turma. The last
            ' argument is False here, while both absence methods pass True.
            Dim nomeTurmaEscola = BuildClassName(idEscola, idAno, designacao, False)

            ' A Turma created here takes idAno and idEscola from this row, and isProfissional
            ' keeps its default, unlike in the absence methods.
            Dim turma = data.lTurmas.Find(Function(f) f.nomeTurmaEscola = nomeTurmaEscola)
            ''Se a turma não existir criar
            If turma Is Nothing Then
                turma = New DashBoardSupervisor.Turma()
                turma.nomeTurmaEscola = nomeTurmaEscola
                turma.idAno = idAno
                turma.idEscola = idEscola
                data.lTurmas.Add(turma)

            End If

            ' Periodo is the literal 1, 2 or 3 written by the union. The default label is that
            ' number followed by " P", for example "2 P".
            Dim nomePeriodo = dr.Try("Periodo")
            Dim nomePeriodoAbreviado = nomePeriodo & " P"

            ' In semester mode period 2 is skipped entirely, and periods 1 and 3 are relabelled.
            ' The chart then shows only two series, "1.º S" and "2.º S".
            If isSemestres Then
                If nomePeriodo = 2 Then
                    Continue For
                End If

                If nomePeriodo = 1 Then
                    nomePeriodoAbreviado = "1.º S"
                End If

                If nomePeriodo = 3 Then
                    nomePeriodoAbreviado = "2.º S"
                End If
            End If

            ''Certificar que existe uma dataSource para a serie do respetivo periodo na dataSource de sucesso
            Dim positivas = dr.Try("Positivas", 0)
            Dim negativas = 0
            ' Looks up the matching negative row with DataTable.Select. Single quotes in
            ' Designacao are doubled so that a name containing a quote still forms a valid filter
            ' literal. When no row matches, negativas stays 0.
            Dim dataRowSelec = dtNegativa.Select("FK_Escola = " & idEscola & " AND FK_Ano = " & idAno & " AND Designacao = '" & designacao.Replace("'", "''") & "' AND Periodo = " & nomePeriodo)
            If dataRowSelec.Length > 0 Then
                negativas = dataRowSelec.First.Try("Negativas", 0)
            End If

            ' For example, 18 positives and 6 negatives give 18 * 100 / 24 = 75. The / operator
            ' yields a Double, so when both counts are 0 the result is NaN rather than an
            ' exception, and the next line replaces it with 0.
            Dim percentagemPositivas As Double = (positivas * 100) / (positivas + negativas)
            If positivas + negativas = 0 Then percentagemPositivas = 0
            ' Series are matched by label, so in semester mode the lookup uses "1.º S" or "2.º S".
            ' An existing value is overwritten rather than added to, so a later row that maps to
            ' the same class and label replaces the earlier percentage.
            Dim turmaDataSource = turma.dataSourceSucesso.Find(Function(f) f.SerieName = nomePeriodoAbreviado)
            ''Se a dataSource não existir criar
            If turmaDataSource Is Nothing Then

                Dim dic As New Dictionary(Of String, Double)()
                dic("% positivas") = percentagemPositivas
                turma.dataSourceSucesso.Add(New GraphCache.Info() With {.SerieName = nomePeriodoAbreviado, .DicValues = dic})

            Else

                ''Se existir atualizar o valor
                turmaDataSource.DicValues("% positivas") = percentagemPositivas
            End If

        Next

    End Sub

    ''' <summary>
    ''' Totals absences per class, subject and moment from the professional-course connection,
    ''' splitting the rows by date in memory according to the given list of moments. Absences before
    ''' the first moment's Inicio or after the last moment's Fim fall in no window and are not
    ''' counted.
    ''' </summary>
    Private Sub GetFaltasTurmasProfissionalSemestres(momentos As List(Of OrganizacaoPeriodo))

        ' Both halves group down to a single DataFalta, so each row counts the absence records for
        ' one class, subject and day. That per-day detail lets the loop below assign rows to
        ' moments. 'F' collects FK_TipoFalta 1 and 4, and 'FP' collects 5.
        Dim query = "
                        select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'F' Tipo, 1 Periodo, C_MatrizCurricular.Ordem, DataFalta
                        from M_Matricula
                        join M_LinhaMatricula on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula 
                        join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta
                        join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno 
                        join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular 
                        join M_Turma on FK_Turma = PK_Turma
                        join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular
                        join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular
                        join C_Disciplina on FK_Disciplina = PK_Disciplina 
                        where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4)
                        group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla , C_MatrizCurricular.Ordem, DataFalta
                        union
                        select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'FP' Tipo, 1 Periodo, C_MatrizCurricular.Ordem, DataFalta
                        from M_Matricula
                        join M_LinhaMatricula on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula 
                        join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta
                        join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno 
                        join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular 
                        join M_Turma on FK_Turma = PK_Turma
                        join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular
                        join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular
                        join C_Disciplina on FK_Disciplina = PK_Disciplina 
                        where AnoLectivo = @anoLetivo and FK_TipoFalta in (5)
                        group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem, DataFalta
                        "

        ' The rows are read into a list of Faltas once. Every moment then filters that same list
        ' by DataFalta, with no further queries.
        Dim lFaltas = SQL.Q(SQL.Cursos.InovarProfissional, query, SQL.Parameter(Of Integer)("anoLetivo", Me.anoLetivo)) _
                                                                .ToTypedList(Of Faltas)()

        ' Index of the current moment within momentos. It is used to detect the last moment and to
        ' read the next moment's Inicio, so it has to advance exactly once per pass.
        Dim currentPeriodo = 0

        For Each momento As OrganizacaoPeriodo In momentos

            ' Each moment's window ends the day before the next moment starts, and only the last
            ' moment uses its own Fim. For example, if the second moment starts on day 40, the
            ' first window ends on day 39. The windows are contiguous only when momentos is in
            ' Inicio order, and an empty list processes nothing.
            Dim isLastPeriodo As Boolean = (momentos.Count - 1) = currentPeriodo

            Dim fim = momento.Fim
            If Not isLastPeriodo Then
                fim = momentos(currentPeriodo + 1).Inicio.AddDays(-1)
            End If

            Dim inicio = momento.Inicio
            ' Both bounds are inclusive, so an absence on the start day or on the computed end day
            ' belongs to this moment.
            Dim lFaltasP = lFaltas.FindAll(Function(x) x.DataFalta >= inicio AndAlso x.DataFalta <= fim)

            ' Anonymous types built with Key fields compare by those fields, so Distinct yields
            ' one entry per class that has absences in this moment.
            For Each turmaFaltas In lFaltasP.Select(Function(l) New With {Key l.FK_EscolaAgrupamento, Key l.FK_Ano, Key l.Designacao}).Distinct()

                Dim idEscolaAgrupamento = turmaFaltas.FK_EscolaAgrupamento
                Dim idAno = turmaFaltas.FK_Ano
                Dim designacao = turmaFaltas.Designacao
                Dim lFaltasT = lFaltasP.FindAll(Function(x) x.FK_EscolaAgrupamento = idEscolaAgrupamento AndAlso x.FK_Ano = idAno AndAlso x.Designacao = designacao)

                ' Both absence methods pass True here, so a class gets the same Turma key from
                ' either of them. A Turma created here is flagged isProfissional.
                Dim nomeTurmaEscola = BuildClassName(idEscolaAgrupamento, idAno, designacao, True)

                Dim turma = data.lTurmas.Find(Function(f) f.nomeTurmaEscola = nomeTurmaEscola)
                ''Se a turma não existir criar
                If turma Is Nothing Then
                    turma = New DashBoardSupervisor.Turma()
                    turma.nomeTurmaEscola = nomeTurmaEscola
                    turma.idAno = idAno
                    turma.idEscola = idEscolaAgrupamento
                    turma.isProfissional = True
                    data.lTurmas.Add(turma)

                End If

                ' Lists the distinct subjects this class has absences for within the current
                ' moment.
                Dim disciplinas = lFaltasT.Select(Function(x) x.Sigla).Distinct()

                For Each disciplina In disciplinas
                    ' Sum over no rows is 0. A subject that only has 'FP' rows in this moment
                    ' therefore still contributes an F total of 0.
                    Dim TotalFaltas = lFaltasT.Where(Function(x) x.Sigla = disciplina AndAlso x.Tipo = "F").Sum(Function(x) x.NumFaltas)
                    Dim TotalFaltasProvas = lFaltasT.Where(Function(x) x.Sigla = disciplina AndAlso x.Tipo = "FP").Sum(Function(x) x.NumFaltas)

                    ''Se existir atualizar o valor
                    Dim dataSource = turma.dataSourceAbsentismoPorDisciplina.Find(Function(f) f.SerieName = disciplina)
                    ' The per-subject series is keyed by Sigla and every moment adds to it.
                    If dataSource Is Nothing Then
                        Dim dic As New Dictionary(Of String, Double)()
                        dic("F") = TotalFaltas
                        dic("FP") = TotalFaltasProvas
                        turma.dataSourceAbsentismoPorDisciplina.Add(New GraphCache.Info() With {.SerieName = disciplina, .DicValues = dic})
                    Else
                        dataSource.DicValues("F") += TotalFaltas
                        dataSource.DicValues("FP") += TotalFaltasProvas

                    End If

                    ' The per-period series is named after the moment's DesignacaoCurta, so two
                    ' moments with the same short name would share, and add into, one series.
                    Dim nomePeriodoAbreviado = momento.DesignacaoCurta
                    ''Se existir atualizar o valor
                    Dim dataSourceData = turma.dataSourceAbsentismoPorPeriodo.Find(Function(f) f.SerieName = nomePeriodoAbreviado)
                    If dataSourceData Is Nothing Then
                        Dim dic As New Dictionary(Of String, Double)()
                        dic("F") = TotalFaltas
                        dic("FP") = TotalFaltasProvas
                        turma.dataSourceAbsentismoPorPeriodo.Add(New GraphCache.Info() With {.SerieName = nomePeriodoAbreviado, .DicValues = dic})
                    Else
                        ' Per-period totals are added across subjects and moments. Both keys
                        ' exist because they are created together a few lines up.
                        dataSourceData.DicValues("F") += TotalFaltas
                        dataSourceData.DicValues("FP") += TotalFaltasProvas

                    End If
                Next

            Next

            ' Advanced only after every class of this moment has been handled, so the next pass
            ' computes its window from the correct following moment.
            currentPeriodo += 1

        Next

    End Sub

    ''' <summary>
    ''' Produces the same kind of totals as GetFaltasTurmasProfissionalSemestres, but for three
    ''' fixed periods, with the date split done in SQL. Periods 1 and 2 are half-open ranges that
    ''' end just before the next period's start. Period 3 uses between, so fim3p itself is included.
    ''' </summary>
    Private Sub GetFaltasTurmasProfissional(inicio1p As DateTime, inicio2p As DateTime, inicio3p As DateTime, fim3p As DateTime)

        ' Six selects: 'F' (FK_TipoFalta 1 and 4) and 'FP' (5) for each of the three date ranges,
        ' each row being one class, subject, period and type. The final order by sorts by class
        ' and then C_MatrizCurricular.Ordem, so within a class new subject series are appended in
        ' Ordem order.
        Dim query = "
                        select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'F' Tipo, 1 Periodo, C_MatrizCurricular.Ordem
                        from M_Matricula
                        join M_LinhaMatricula on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula 
                        join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta
                        join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno 
                        join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular 
                        join M_Turma on FK_Turma = PK_Turma
                        join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular
                        join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular
                        join C_Disciplina on FK_Disciplina = PK_Disciplina 
                        where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= @inicio1p and DataFalta < @inicio2p
                        group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla , C_MatrizCurricular.Ordem
                        union
                        select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'F' Tipo, 2 Periodo, C_MatrizCurricular.Ordem
                        from M_Matricula
                        join M_LinhaMatricula on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula 
                        join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta
                        join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno 
                        join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular 
                        join M_Turma on FK_Turma = PK_Turma
                        join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular
                        join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular
                        join C_Disciplina on FK_Disciplina = PK_Disciplina 
                        where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= @inicio2p and DataFalta < @inicio3p
                        group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem 
                        union
                        select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'F' Tipo, 3 Periodo, C_MatrizCurricular.Ordem
                        from M_Matricula
                        join M_LinhaMatricula on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula 
                        join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta
                        join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno 
                        join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular 
                        join M_Turma on FK_Turma = PK_Turma
                        join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular
                        join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular
                        join C_Disciplina on FK_Disciplina = PK_Disciplina 
                        where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta between @inicio3p and @fim3p
                        group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla , C_MatrizCurricular.Ordem 
                        union
                        select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'FP' Tipo, 1 Periodo, C_MatrizCurricular.Ordem
                        from M_Matricula
                        join M_LinhaMatricula on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula 
                        join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta
                        join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno 
                        join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular 
                        join M_Turma on FK_Turma = PK_Turma
                        join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular
                        join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular
                        join C_Disciplina on FK_Disciplina = PK_Disciplina 
                        where AnoLectivo =  @anoLetivo and FK_TipoFalta in (5) and DataFalta >= @inicio1p and DataFalta < @inicio2p
                        group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem 
                        union
                        select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'FP' Tipo, 2 Periodo, C_MatrizCurricular.Ordem
                        from M_Matricula
                        join M_LinhaMatricula on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula 
                        join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta
                        join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno 
                        join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular 
                        join M_Turma on FK_Turma = PK_Turma
                        join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular
                        join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular
                        join C_Disciplina on FK_Disciplina = PK_Disciplina 
                        where AnoLectivo =  @anoLetivo and FK_TipoFalta in (5) and DataFalta >= @inicio2p and DataFalta < @inicio3p
                        group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem 
                        union
                        select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'FP' Tipo, 3 Periodo, C_MatrizCurricular.Ordem
                        from M_Matricula
                        join M_LinhaMatricula on PK_Matricula = FK_Matricula
                        join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula 
                        join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta
                        join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno 
                        join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular 
                        join M_Turma on FK_Turma = PK_Turma
                        join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular
                        join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular
                        join C_Disciplina on FK_Disciplina = PK_Disciplina 
                        where AnoLectivo =  @anoLetivo and FK_TipoFalta in (5) and DataFalta between @inicio3p and @fim3p
                        group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem 
                        order by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_MatrizCurricular.Ordem
                        "

        ' Every date is passed through .Date, which drops its time of day. An inicio2p given with
        ' an afternoon time therefore still starts period 2 at the beginning of that day.
        Dim dt = SQL.Q(SQL.Cursos.InovarProfissional, query,
                                SQL.Parameter(Of Integer)("anoLetivo", Me.anoLetivo),
                                SQL.Parameter(Of DateTime)("inicio1p", inicio1p.Date),
                                SQL.Parameter(Of DateTime)("inicio2p", inicio2p.Date),
                                SQL.Parameter(Of DateTime)("inicio3p", inicio3p.Date),
                                SQL.Parameter(Of DateTime)("fim3p", fim3p.Date))

        ' Rows are handled one at a time. Each finds or creates its class, then adds its count
        ' both to its subject series and to its "N P" period series.
        For Each dr As DataRow In dt.Rows
            Dim idEscolaAgrupamento = dr.Try("FK_EscolaAgrupamento", 0)
            Dim idAno = dr.Try("FK_Ano", 0)
            Dim designacao = dr.Try("Designacao")

            Dim nomeTurmaEscola = BuildClassName(idEscolaAgrupamento, idAno, designacao, True)

            Dim turma = data.lTurmas.Find(Function(f) f.nomeTurmaEscola = nomeTurmaEscola)
            ''Se a turma não existir criar
            If turma Is Nothing Then
                turma = New DashBoardSupervisor.Turma()
                turma.nomeTurmaEscola = nomeTurmaEscola
                turma.idAno = dr.Try("FK_Ano", 0)
                turma.idEscola = dr.Try("FK_EscolaAgrupamento", 0)
                turma.isProfissional = True
                data.lTurmas.Add(turma)

            End If
            Dim nomeDisciplina = dr.Try("Sigla")
            ' Periodo is 1, 2 or 3 from the query, giving the labels "1 P", "2 P" and "3 P".
            Dim nomePeriodoAbreviado = dr.Try("Periodo") & " P"
            ''Obtendo as faltas

            ''Se existir atualizar o valor
            Dim dataSource = turma.dataSourceAbsentismoPorDisciplina.Find(Function(f) f.SerieName = nomeDisciplina)
            If dataSource Is Nothing Then
                ' Both keys are seeded with 0 so the other type can be added to
                ' later without a missing key, and the chart always gets both values.
                Dim dic As New Dictionary(Of String, Double)()
                dic("F") = 0
                dic("FP") = 0
                dic(dr.Try("Tipo")) = dr.Try("NumFaltas", 0)
                turma.dataSourceAbsentismoPorDisciplina.Add(New GraphCache.Info() With {.SerieName = nomeDisciplina, .DicValues = dic})
            Else
                ' Tipo is always 'F' or 'FP' from the query, so the key exists. For example, an F
                ' row of 3 for a subject in period 1 creates F 3, FP 0, and later FP 1 and F 2
                ' rows for that subject make it F 5, FP 1.
                dataSource.DicValues(dr.Try("Tipo")) += dr.Try("NumFaltas", 0)
            End If

            ''Se existir atualizar o valor
            Dim dataSourceData = turma.dataSourceAbsentismoPorPeriodo.Find(Function(f) f.SerieName = nomePeriodoAbreviado)
            If dataSourceData Is Nothing Then
                Dim dic As New Dictionary(Of String, Double)()
                dic("F") = 0
                dic("FP") = 0
                dic(dr.Try("Tipo")) = dr.Try("NumFaltas", 0)
                turma.dataSourceAbsentismoPorPeriodo.Add(New GraphCache.Info() With {.SerieName = nomePeriodoAbreviado, .DicValues = dic})
            Else
                ' The period series sums over every subject of the class. For example, F counts of
                ' 3 and 4 for two subjects in period 1 leave "1 P" at F 7.
                dataSourceData.DicValues(dr.Try("Tipo")) += dr.Try("NumFaltas", 0)
            End If

        Next

    End Sub

End Class
