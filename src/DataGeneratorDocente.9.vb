' Builds the "other absences" chart data for one teacher, with a flag per term showing whether
' those absences rose compared with the previous school year. Only absence types 2, 5 and 6 are
' counted, labelled FM, FP and TPC. Two overloads of GetAbsentismoOutras do this: one uses three
' fixed term date ranges, and the other uses lists of organisation moments matched across years by
' PeriodoClassico. Each overload runs a grouped count against BdItem.Turno, and also against
' BdItem.Profissional when temProfissional is set, merging the results into one table per year.
' They read the shared idProfessor, anoLetivo and anoLetivoAnoAnterior. They append
' GraphCache.Info series to data.dataSourceOutrasFaltas and set the per-term flags and tooltips on
' data.
Imports InovarDal
Imports InovarMais.Core
Imports InovarMais.Core.[Shared]
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data

Partial Public Class DataGeneratorDocente

    ''' <summary>
    ''' Fixed-term version. The three term starts plus fim3p bound the current year, and the four
    ''' AnoAnterior dates bound the previous year the same way. Each term's range ends at the next
    ''' term's start, so the ranges never overlap. A date before inicio1p or after fim3p is never
    ''' counted.
    ''' </summary>
    Private Sub GetAbsentismoOutras(inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date,
                                    inicio1pAnoAnterior As Date, inicio2pAnoAnterior As Date, inicio3pAnoAnterior As Date, fim3pAnoAnterior As Date)
        ' {0} becomes a literal term number, and {1} and {2} become parameter names, not values,
        ' so the dates stay bound parameters. Each term runs from its own start up to, but not
        ' including, the next term's start, and the third runs through fim3p.
        Dim query As String = "select count(PK_MatriculaFalta) NumFaltas, FK_TipoFalta, {0} Periodo " +
                "from M_Turma " +
                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " +
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " +
                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " +
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " +
                " join M_OfertaProfessor on PK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno" +
                " where AnoLectivo = @anoLetivo and FK_TipoFalta in (2, 5, 6) and DataFalta >= {1} and DataFalta < {2} " +
                " and fk_professor = @idProfessor" +
                " group by FK_TipoFalta "
        Dim listaQueries = New List(Of String)
        ' Term 1 becomes "... 1 Periodo ... DataFalta >= @inicio1p and DataFalta < @inicio2p ...",
        ' so every row carries its term number as a literal column that the loop below filters on.
        listaQueries.Add(query.FormatWith(1, "@inicio1p", "@inicio2p"))
        listaQueries.Add(query.FormatWith(2, "@inicio2p", "@inicio3p"))
        listaQueries.Add(query.FormatWith(3, "@inicio3p", "@fim3p"))

        ' The three SELECTs joined with union all give at most one row per absence type per term,
        ' each tagged by Periodo. fim3p is moved one day forward because the third range uses a
        ' strict < bound: the bound becomes midnight of the following day, so absences dated fim3p
        ' itself still count.
        Dim dtFaltasDisciplinaAnoLetivo = SQL.Q(BdItem.Turno, String.Join(" union all ", listaQueries), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                                SQL.Parameter(Of Date)("inicio1p", inicio1p.Date),
                                                SQL.Parameter(Of Date)("inicio2p", inicio2p.Date),
                                                SQL.Parameter(Of Date)("inicio3p", inicio3p.Date),
                                                SQL.Parameter(Of Date)("fim3p", fim3p.Date.AddDays(1)))

        ' The list is refilled with the same three strings; the previous-year run differs only in
        ' the values bound to the same parameter names.
        listaQueries.Clear()
        listaQueries.Add(query.FormatWith(1, "@inicio1p", "@inicio2p"))
        listaQueries.Add(query.FormatWith(2, "@inicio2p", "@inicio3p"))
        listaQueries.Add(query.FormatWith(3, "@inicio3p", "@fim3p"))

        ' anoLetivoAnoAnterior filters AnoLectivo and the previous year's own term dates are
        ' bound, so the years are compared term against term.
        Dim dtFaltasDisciplinaAnoLetivoAnterior = SQL.Q(BdItem.Turno, String.Join(" union all ", listaQueries), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                                SQL.Parameter(Of Date)("inicio1p", inicio1pAnoAnterior.Date),
                                                SQL.Parameter(Of Date)("inicio2p", inicio2pAnoAnterior.Date),
                                                SQL.Parameter(Of Date)("inicio3p", inicio3pAnoAnterior.Date),
                                                SQL.Parameter(Of Date)("fim3p", fim3pAnoAnterior.Date.AddDays(1)))

        ' The professional database counts PK_LinhaMatriculaFalta through M_LinhaMatriculaFalta
        ' and M_TempoTipoFalta, and links teachers through M_ProfessorTurno instead of
        ' M_OfertaProfessor. It returns the same three columns, so its rows can be merged into the
        ' tables above. Because count() runs over the joined rows, one absence line is counted
        ' once per matching M_TempoTipoFalta row.
        If temProfissional Then
            ' DT PROFISSIONAL
            query = "select count(PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, {0} Periodo from M_Matricula" +
                  " join M_LinhaMatricula on PK_Matricula = FK_Matricula" +
                  " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " +
                  " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" +
                  " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " +
                  " join M_ProfessorTurno on PK_OfertaTurno = M_ProfessorTurno.FK_OfertaTurno" +
                  " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " +
                  " join M_Turma on FK_Turma = PK_Turma" +
                  " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (2, 5, 6) and DataFalta >= {1} and DataFalta < {2} " +
                  " and fk_professor = @idProfessor group by FK_TipoFalta "
            listaQueries.Clear()
            listaQueries.Add(query.FormatWith(1, "@inicio1p", "@inicio2p"))
            listaQueries.Add(query.FormatWith(2, "@inicio2p", "@inicio3p"))
            listaQueries.Add(query.FormatWith(3, "@inicio3p", "@fim3p"))

            ' Merge adds these rows to the current-year table, so a term and type can now have one
            ' row from each database; the summing loop below adds them together.
            dtFaltasDisciplinaAnoLetivo.Merge(SQL.Q(BdItem.Profissional, String.Join(" union all ", listaQueries), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                            SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                            SQL.Parameter(Of Date)("inicio1p", inicio1p.Date),
                                            SQL.Parameter(Of Date)("inicio2p", inicio2p.Date),
                                            SQL.Parameter(Of Date)("inicio3p", inicio3p.Date),
                                            SQL.Parameter(Of Date)("fim3p", fim3p.Date.AddDays(1))))

            listaQueries.Clear()
            listaQueries.Add(query.FormatWith(1, "@inicio1p", "@inicio2p"))
            listaQueries.Add(query.FormatWith(2, "@inicio2p", "@inicio3p"))
            listaQueries.Add(query.FormatWith(3, "@inicio3p", "@fim3p"))
            ' Previous-year professional counts go into the previous-year table in the same way.
            dtFaltasDisciplinaAnoLetivoAnterior.Merge(SQL.Q(BdItem.Profissional, String.Join(" union all ", listaQueries), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                            SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                            SQL.Parameter(Of Date)("inicio1p", inicio1pAnoAnterior.Date),
                                            SQL.Parameter(Of Date)("inicio2p", inicio2pAnoAnterior.Date),
                                            SQL.Parameter(Of Date)("inicio3p", inicio3pAnoAnterior.Date),
                                            SQL.Parameter(Of Date)("fim3p", fim3pAnoAnterior.Date.AddDays(1))))
        End If

        ' Types come from both years, so a type with rows only in the previous year still adds to
        ' numFaltasAnoAnterior. A type found in any term is listed for every term, and it gets a
        ' 0 entry where that term has no rows.
        Dim listaFaltas = dtFaltasDisciplinaAnoLetivo.Distinct("FK_TipoFalta").Union(dtFaltasDisciplinaAnoLetivoAnterior.Distinct("FK_TipoFalta")).ToList()

        ' Terms are fixed at 1 to 3, so three series are appended per call in term order. Each
        ' series includes every type in listaFaltas, with 0 for types that have no rows in that
        ' term. The dictionary is empty only if neither year returned any row.
        For periodo As Integer = 1 To 3
            ' These two totals cover every type for the term and drive the flag, while numFaltas
            ' below is kept per type for the chart.
            Dim numFaltasAtual As Integer = 0, numFaltasAnoAnterior As Integer = 0
            Dim dicDados As New Dictionary(Of String, Double)

            For Each faltaId In listaFaltas

                ' The filter is built by concatenating two numbers, matching the Periodo literal
                ' written into the SQL.
                Dim faltasAno = dtFaltasDisciplinaAnoLetivo.Select("Periodo = " & periodo & " AND FK_TipoFalta = " & faltaId)
                Dim faltasAnoAnterior = dtFaltasDisciplinaAnoLetivoAnterior.Select("Periodo = " & periodo & " AND FK_TipoFalta = " & faltaId)

                Dim numFaltas As Integer = 0
                ' Every matching row is added, so rows from both databases for the same term and
                ' type sum together. For example, 3 from Turno and 2 from Profissional give
                ' numFaltas 5 and add 5 to numFaltasAtual.
                For Each linha In faltasAno
                    numFaltas += linha.Try("NumFaltas", 0)
                    numFaltasAtual += linha.Try("NumFaltas", 0)
                Next

                ' Only the previous-year total is kept; previous-year counts per type are not
                ' charted.
                For Each linha In faltasAnoAnterior
                    numFaltasAnoAnterior += linha.Try("NumFaltas", 0)
                Next
                ' The queries return only types 2, 5 and 6, so each id maps to one of these three
                ' labels and the dictionary keys stay distinct.
                Dim nomeFalta = ""
                If faltaId = 2 Then nomeFalta = "FM"
                If faltaId = 5 Then nomeFalta = "FP"
                If faltaId = 6 Then nomeFalta = "TPC"

                ' Assigning through the indexer rather than Add means a repeated key would
                ' overwrite the earlier value instead of throwing.
                dicDados(nomeFalta) = numFaltas
            Next

            ' SerieName is built from the term number, so term 2 gives "2 P"; DicValues holds one
            ' count per label.
            data.dataSourceOutrasFaltas.Add(New GraphCache.Info With {
                                       .SerieName = periodo & " P",
                                       .DicValues = dicDados
                                       })

            ' The flag compares totals across all types strictly: 7 now against 7 last year gives
            ' False, and 8 against 7 gives True. The tooltip shows the previous-year total either
            ' way.
            If periodo = 1 Then
                data.outrasFaltasAumentou1P = numFaltasAtual > numFaltasAnoAnterior
                data.outrasFaltasAumentou1PTooltip = "Nº faltas ano anterior: " & numFaltasAnoAnterior
            End If
            If periodo = 2 Then
                data.outrasFaltasAumentou2P = numFaltasAtual > numFaltasAnoAnterior
                data.outrasFaltasAumentou2PTooltip = "Nº faltas ano anterior: " & numFaltasAnoAnterior
            End If
            If periodo = 3 Then
                data.outrasFaltasAumentou3P = numFaltasAtual > numFaltasAnoAnterior
                data.outrasFaltasAumentou3PTooltip = "Nº faltas ano anterior: " & numFaltasAnoAnterior
            End If
        Next
    End Sub


    ''' <summary>
    ''' Moment-based version. Each current moment is paired with a previous-year moment that has the
    ''' same PeriodoClassico. Moments without a pair are neither queried nor charted. Rows are
    ''' tagged with the moment Id instead of a term number.
    ''' </summary>
    Private Sub GetAbsentismoOutras(momentos As List(Of IdentOrmModel.OrganizacaoPeriodo), momentosAnteriores As List(Of IdentOrmModel.OrganizacaoPeriodo))
        ' Unlike the fixed-term query, the range uses between, which includes both @Inicio and
        ' @fim, so the end date is passed without an extra day. The inner joins through
        ' M_OfertaCurricular, C_MatrizCurricular and C_Disciplina keep only absences whose offer
        ' links to a discipline.
        Dim query As String = "select count(PK_MatriculaFalta) NumFaltas, FK_TipoFalta, {0} Momento " +
                "from M_Turma " +
                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " +
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " +
                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " +
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " +
                " join M_OfertaProfessor on PK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno" +
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " +
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " +
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " +
                " where AnoLectivo = @anoLetivo and FK_TipoFalta in (2, 5, 6) and DataFalta between @Inicio and @fim " +
                " and fk_professor = @idProfessor" +
                " group by FK_TipoFalta "
        ' Professional counterpart of query, with the same output columns and range rule; it
        ' reaches C_MatrizCurricular through C_DistribuicaoCurricular.
        Dim sqlProfissional As String = "select count(PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, {0} Momento from M_Matricula" +
                  " join M_LinhaMatricula on PK_Matricula = FK_Matricula" +
                  " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " +
                  " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" +
                  " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " +
                  " join M_ProfessorTurno on PK_OfertaTurno = M_ProfessorTurno.FK_OfertaTurno" +
                  " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " +
                  " join M_Turma on FK_Turma = PK_Turma" +
                  " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" +
                  " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" +
                  " join C_Disciplina on FK_Disciplina = PK_Disciplina " +
                  " where AnoLectivo = @anoLetivo and FK_TipoFalta in (2, 5, 6) and DataFalta between @Inicio and @fim " +
                  " and fk_professor = @idProfessor" +
                  " group by FK_TipoFalta "

        ' Both tables start as Nothing; the first SQL.Q result becomes the table and every later
        ' result is merged into it.
        Dim dtFaltasDisciplinaAnoLetivo As DataTable = Nothing
        Dim dtFaltasDisciplinaAnoLetivoAnterior As DataTable = Nothing
        For Each periodo In momentos
            ' If several previous moments share a PeriodoClassico, FirstOrDefault takes the first
            ' in list order.
            Dim periodoAnterior = momentosAnteriores.FirstOrDefault(Function(p) p.PeriodoClassico = periodo.PeriodoClassico)
            If periodoAnterior Is Nothing Then Continue For


            ' A moment's range runs past its own end, up to the day before the start of the first
            ' moment in list order that begins after it. Days between moments therefore count toward
            ' the earlier one. For example, a moment ending on day 100 whose successor starts on day
            ' 110 is queried from its start to day 109.
            Dim fimPeriodoAno = periodo.Fim

            If momentos.Any(Function(p) p.Inicio > periodo.Fim) Then
                fimPeriodoAno = momentos.FirstOrDefault(Function(p) p.Inicio > periodo.Fim).Inicio.AddDays(-1)
            End If

            If dtFaltasDisciplinaAnoLetivo Is Nothing Then
                dtFaltasDisciplinaAnoLetivo = SQL.Q(BdItem.Turno, query.FormatWith(periodo.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                                SQL.Parameter(Of Date)("Inicio", periodo.Inicio.Date),
                                                SQL.Parameter(Of Date)("fim", fimPeriodoAno.Date))
            Else
                dtFaltasDisciplinaAnoLetivo.Merge(SQL.Q(BdItem.Turno, query.FormatWith(periodo.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                                SQL.Parameter(Of Date)("Inicio", periodo.Inicio.Date),
                                                SQL.Parameter(Of Date)("fim", fimPeriodoAno.Date)))
            End If

            ' The previous-year range is this year's range shifted back one calendar year.
            ' periodoAnterior supplies only the Id that tags the rows, not its own dates.
            Dim inicioAnoAnterior = periodo.Inicio.AddYears(-1)
            ' AddYears keeps the month and day, except that a 29 February start or end becomes 28
            ' February.
            Dim fimAnoAnterior = fimPeriodoAno.AddYears(-1)

            If dtFaltasDisciplinaAnoLetivoAnterior Is Nothing Then
                ' Rows are tagged with periodoAnterior.Id, which the second loop uses to pick them
                ' out again.
                dtFaltasDisciplinaAnoLetivoAnterior = SQL.Q(BdItem.Turno, query.FormatWith(periodoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                                SQL.Parameter(Of Date)("Inicio", inicioAnoAnterior.Date),
                                                SQL.Parameter(Of Date)("fim", fimAnoAnterior.Date))

            Else
                dtFaltasDisciplinaAnoLetivoAnterior.Merge(SQL.Q(BdItem.Turno, query.FormatWith(periodoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                                SQL.Parameter(Of Date)("Inicio", inicioAnoAnterior.Date),
                                                SQL.Parameter(Of Date)("fim", fimAnoAnterior.Date)))
            End If


            ' When temProfissional is set, the professional database is queried with the same
            ' ranges and Ids, and its rows end up in the same two tables.
            If temProfissional Then

                If dtFaltasDisciplinaAnoLetivo Is Nothing Then
                    dtFaltasDisciplinaAnoLetivo = SQL.Q(BdItem.Profissional, sqlProfissional.FormatWith(periodo.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                                SQL.Parameter(Of Date)("Inicio", periodo.Inicio.Date),
                                                SQL.Parameter(Of Date)("fim", fimPeriodoAno.Date))
                Else
                    dtFaltasDisciplinaAnoLetivo.Merge(SQL.Q(BdItem.Profissional, sqlProfissional.FormatWith(periodo.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                                SQL.Parameter(Of Date)("Inicio", periodo.Inicio.Date),
                                                SQL.Parameter(Of Date)("fim", fimPeriodoAno.Date)))
                End If

                If dtFaltasDisciplinaAnoLetivoAnterior Is Nothing Then
                    dtFaltasDisciplinaAnoLetivoAnterior = SQL.Q(BdItem.Profissional, sqlProfissional.FormatWith(periodoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                                SQL.Parameter(Of Date)("Inicio", inicioAnoAnterior.Date),
                                                SQL.Parameter(Of Date)("fim", fimAnoAnterior.Date))

                Else
                    dtFaltasDisciplinaAnoLetivoAnterior.Merge(SQL.Q(BdItem.Profissional, sqlProfissional.FormatWith(periodoAnterior.Id), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                                SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                                SQL.Parameter(Of Date)("Inicio", inicioAnoAnterior.Date),
                                                SQL.Parameter(Of Date)("fim", fimAnoAnterior.Date)))
                End If
            End If
        Next

        ' Types come from both years, as in the fixed-term version.
        Dim listaFaltas = dtFaltasDisciplinaAnoLetivo.Distinct("FK_TipoFalta").Union(dtFaltasDisciplinaAnoLetivoAnterior.Distinct("FK_TipoFalta")).ToList()

        ' Repeats the pairing from the first loop, so the moments charted are exactly the ones
        ' that were queried, in list order.
        For Each periodo In momentos
            Dim periodoAnterior = momentosAnteriores.FirstOrDefault(Function(p) p.PeriodoClassico = periodo.PeriodoClassico)
            If periodoAnterior Is Nothing Then Continue For
            Dim numFaltasAtual As Integer = 0, numFaltasAnoAnterior As Integer = 0
            Dim dicDados As New Dictionary(Of String, Double)

            For Each faltaId In listaFaltas
                ' Current rows are found by periodo.Id and previous rows by periodoAnterior.Id,
                ' matching the Momento literal each query wrote.
                Dim faltasAno = dtFaltasDisciplinaAnoLetivo.Select("Momento = " & periodo.Id & " AND FK_TipoFalta = " & faltaId)
                Dim faltasAnoAnterior = dtFaltasDisciplinaAnoLetivoAnterior.Select("Momento = " & periodoAnterior.Id & " AND FK_TipoFalta = " & faltaId)

                Dim numFaltas As Integer = 0
                ' Rows from both databases for the same moment and type are summed, as in the
                ' fixed-term version.
                For Each linha In faltasAno
                    numFaltas += linha.Try("NumFaltas", 0)
                    numFaltasAtual += linha.Try("NumFaltas", 0)
                Next

                For Each linha In faltasAnoAnterior
                    numFaltasAnoAnterior += linha.Try("NumFaltas", 0)
                Next
                Dim nomeFalta = ""
                If faltaId = 2 Then nomeFalta = "FM"
                If faltaId = 5 Then nomeFalta = "FP"
                If faltaId = 6 Then nomeFalta = "TPC"

                dicDados(nomeFalta) = numFaltas
            Next

            ' Series are named by the moment's DesignacaoCurta, and one is appended per paired
            ' moment.
            data.dataSourceOutrasFaltas.Add(New GraphCache.Info With {
                                       .SerieName = periodo.DesignacaoCurta,
                                       .DicValues = dicDados
                                       })

            ' Flags exist only for PeriodoClassico 1 to 3. A moment with another value is charted
            ' but sets no flag. If two moments share a value, the later one in the list overwrites
            ' the flag and tooltip.
            If periodo.PeriodoClassico = 1 Then
                data.outrasFaltasAumentou1P = numFaltasAtual > numFaltasAnoAnterior
                data.outrasFaltasAumentou1PTooltip = "Nº faltas ano anterior: " & numFaltasAnoAnterior
            End If
            If periodo.PeriodoClassico = 2 Then
                data.outrasFaltasAumentou2P = numFaltasAtual > numFaltasAnoAnterior
                data.outrasFaltasAumentou2PTooltip = "Nº faltas ano anterior: " & numFaltasAnoAnterior
            End If
            If periodo.PeriodoClassico = 3 Then
                data.outrasFaltasAumentou3P = numFaltasAtual > numFaltasAnoAnterior
                data.outrasFaltasAumentou3PTooltip = "Nº faltas ano anterior: " & numFaltasAnoAnterior
            End If
        Next
    End Sub

End Class
