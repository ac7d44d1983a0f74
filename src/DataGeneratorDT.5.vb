' Fills the absence charts of a dashboard object for one class group, taking school year, school,
' year and group name from the group and the class's anoLetivo value. Each method uses the group's
' eProfissional flag to choose one of two query shapes and databases: BdItem.Default, which counts
' M_LinhaMatriculaFalta rows filtered by FK_EscolaAgrupamento, or BdItem.Legacy, which counts
' M_MatriculaFalta rows filtered by FK_Escola. Each query counts absences per type inside date
' windows, and each result row is written into a GraphCache.Info series on the dto. The two
' GetAbsentismo overloads fill dataSourceAusencias with "FI"/"FJ" counts for types 1 and 4, one
' over three terms given by boundary dates and one over a list of periods. GetAbsentismoOutras
' fills dataSourceOutrasFaltas with "FM", "FP" and "TPC" counts for types 2, 5 and 6. Every series
' is looked up by name before being added, so running a method again on the same dto overwrites
' values in existing series instead of duplicating them.
Imports System.Data.SqlClient
Imports InovarDal
Imports InovarDal.IdentOrmModel
Imports InovarMais.Core
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Shared
Imports ServiceStack.OrmLite

Partial Public Class DataGeneratorDT

#Region "Private FuncQueries"

    ''' <summary>
    ''' Builds one series per term with the counts of absence types 1 and 4. The windows are
    ''' [inicio1p, inicio2p), [inicio2p, inicio3p) and [inicio3p, fim3p], so callers must pass the
    ''' four dates in ascending order. A window whose start comes after its end matches no absence.
    ''' </summary>
    Private Sub GetAbsentismo(dto As DashBoardDT, t As Turma, inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date)
        Dim dt As DataTable
        ' The flag chooses both the database and the table layout. The two branches differ only in
        ' joins and filter column, and each fills dt with the same three columns.
        If t.eProfissional Then
            ' count(distinct) counts each absence once even when the joins, such as
            ' M_TempoTipoFalta, return several rows for it. Because these are inner joins, an
            ' absence with no M_TempoTipoFalta row is not counted. Each term runs from its own
            ' start up to, but not including, the next term's start; the last term's BETWEEN
            ' includes both ends. UNION drops
            ' identical rows, but each branch carries its own Periodo literal and groups by
            ' FK_TipoFalta, so no row is lost and at most six rows come back.
            Dim query = "select count(distinct PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, 1 Periodo from M_Matricula " &
                "join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
                " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join M_Turma on FK_Turma = PK_Turma" &
                " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= @inicio1p and DataFalta < @inicio2p " &
                " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta" &
                " union" &
                " select count(distinct PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, 2 Periodo from M_Matricula " &
                "join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
                " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join M_Turma on FK_Turma = PK_Turma" &
                " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= @inicio2p and DataFalta < @inicio3p " &
                " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta" &
                " union" &
                " select count(distinct PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, 3 Periodo from M_Matricula " &
                "join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
                " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join M_Turma on FK_Turma = PK_Turma" &
                " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta between @inicio3p and @fim3p " &
                " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta "
            ' Passing .Date drops any time of day from the arguments, so every bound sits at
            ' midnight. The same seven parameters serve all three UNION branches, and @anoLetivo
            ' is taken from the class's anoLetivo value.
            dt = SQL.Q(BdItem.Default, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                       SQL.Parameter(Of Date)("inicio1p", inicio1p.Date), SQL.Parameter(Of Date)("inicio2p", inicio2p.Date),
                       SQL.Parameter(Of Date)("inicio3p", inicio3p.Date), SQL.Parameter(Of Date)("fim3p", fim3p.Date),
                       SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno),
                       SQL.Parameter(Of String)("designacao", t.designacao))
        Else
            ' Legacy layout: absences come from M_MatriculaFalta and the school filter is
            ' M_Turma.FK_Escola. There is no M_TempoTipoFalta or C_DistribuicaoCurricular join, so
            ' an absence here is counted whether or not it has time-type rows.
            Dim query = "select count(distinct PK_MatriculaFalta) NumFaltas, FK_TipoFalta, 1 Periodo from M_Turma " &
                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= @inicio1p and DataFalta < @inicio2p " &
                " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta" &
                " union" &
                " select count(distinct PK_MatriculaFalta) NumFaltas, FK_TipoFalta, 2 Periodo from M_Turma " &
                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= @inicio2p and DataFalta < @inicio3p " &
                " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta" &
                " union" &
                " select count(distinct PK_MatriculaFalta) NumFaltas, FK_TipoFalta, 3 Periodo from M_Turma " &
                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta between @inicio3p and @fim3p " &
                " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta "
            ' Runs against BdItem.Legacy with exactly the parameter set of the professional
            ' branch.
            dt = SQL.Q(BdItem.Legacy, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                       SQL.Parameter(Of Date)("inicio1p", inicio1p.Date), SQL.Parameter(Of Date)("inicio2p", inicio2p.Date),
                       SQL.Parameter(Of Date)("inicio3p", inicio3p.Date), SQL.Parameter(Of Date)("fim3p", fim3p.Date),
                       SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno),
                       SQL.Parameter(Of String)("designacao", t.designacao))
        End If

        ' Each row is one (term, type) pair. A pair with zero absences returns no row, so a term
        ' without any type 1 or 4 absence gets no series at all.
        For Each linha As DataRow In dt.Rows
            ' The series name is the term number plus a suffix. For example, Periodo 2 gives "2
            ' P".
            Dim serie = DataRows.Try(linha, "Periodo") & " P"
            ' A missing or unreadable type becomes 0. Only 1 and 4 set a dictionary key, and the
            ' query's type filter returns nothing else.
            Dim faltaT = DataRows.Try(Of Integer)(linha, "FK_TipoFalta", 0)
            Dim faltas = ""
            If faltaT = 1 Then faltas = "FI"
            If faltaT = 4 Then faltas = "FJ"

            ' Both rows of the same term resolve to one series because the lookup is by name.
            Dim graph = dto.dataSourceAusencias.Find(Function(x) x.SerieName = serie)
            ' The first row of a term creates the series with both keys, so the chart always has
            ' "FI" and "FJ" even when only one type occurred. For example, rows (NumFaltas 5, type
            ' 1, term 1) then (2, type 4, term 1) first create "1 P" with FI=5 and FJ=0.
            If graph Is Nothing Then
                Dim ini = New Dictionary(Of String, Double)
                Dim nrFaltas = DataRows.Try(linha, "NumFaltas", 0)
                ' The count goes under the row's own type and the other key is seeded with 0.
                ini("FI") = If(faltaT = 1, nrFaltas, 0)
                ini("FJ") = If(faltaT = 4, nrFaltas, 0)
                dto.dataSourceAusencias.Add(New GraphCache.Info With {.SerieName = serie, .DicValues = ini})

            Else

                ' A later row replaces only its own type's value; it is not added. Continuing the
                ' example, the second row sets FJ=2, giving FI=5 and FJ=2. A series left from an
                ' earlier call also has the key replaced, not summed.
                graph.DicValues(faltas) = DataRows.Try(linha, "NumFaltas", 0)
            End If
        Next linha
    End Sub

    ''' <summary>
    ''' Overload for a list of periods: runs one query per period instead of a UNION and names each
    ''' series by the period's DesignacaoCurta. The FI/FJ filling rule is the same as in the
    ''' three-term overload.
    ''' </summary>
    Private Sub GetAbsentismo(dto As DashBoardDT, t As Turma, momentos As List(Of OrganizacaoPeriodo))

        ' dt is assigned only inside the loops, so momentos must hold at least one period.
        ' Otherwise dt is still Nothing when the row loop reads dt.Rows.
        Dim dt As DataTable = Nothing
        ' These four parameters are the same for every period. Each iteration copies them into its
        ' own list before adding the period's dates.
        Dim baseParams = {
            SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
            SQL.Parameter(Of Integer)("idEscola", t.idEscola),
            SQL.Parameter(Of Integer)("idAno", t.idAno),
            SQL.Parameter(Of String)("designacao", t.designacao)
        }.ToList

        If t.eProfissional Then
            For Each periodo In momentos
                ' True for every period except the one, or ones, with the latest Inicio; those
                ' keep their own Fim.
                Dim temProxPeriodo = momentos.Any(Function(x) x.Inicio > periodo.Inicio)
                Dim fim = periodo.Fim
                ' FirstOrDefault takes the first later-starting period in list order, so
                ' momentos must be sorted by Inicio. Each period then ends the day before the next
                ' one begins. For example, with A on days 1–80 and B on days 90–170, A is queried
                ' from day 1 to day 89, and B, having no successor, keeps its own end at day
                ' 170.
                If temProxPeriodo Then fim = momentos.FirstOrDefault(Function(x) x.Inicio > periodo.Inicio).Inicio.AddDays(-1)

                ' periodo.Id is written into the SQL as a literal Momento column so every merged
                ' row still knows its period for the lookup below. Unlike the three-term version,
                ' the window is BETWEEN, which includes both Inicio and the computed end.
                Dim query = "select count(distinct PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, " & periodo.Id & " Momento from M_Matricula " &
                "join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
                " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join M_Turma on FK_Turma = PK_Turma" &
                " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta between @Inicio and @Fim " &
                " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta "

                ' A new list each pass keeps this period's Fim out of the next period's
                ' parameters. Inicio is passed separately to SQL.Q.
                Dim params = New List(Of SqlParameter)(baseParams)
                params.Add(SQL.Parameter(Of Date)("Fim", fim.Date))
                ' The first period's result becomes dt and each later result is merged into it, so
                ' a single loop below handles the rows of all periods.
                If dt Is Nothing Then
                    dt = SQL.Q(BdItem.Default, query, SQL.Parameter(Of Date)("Inicio", periodo.Inicio.Date), params.ToArray)
                Else : dt.Merge(SQL.Q(BdItem.Default, query, SQL.Parameter(Of Date)("Inicio", periodo.Inicio.Date), params.ToArray))
                End If
            Next
        Else
            ' Legacy branch: runs the same per-period loop against BdItem.Legacy with the
            ' M_MatriculaFalta layout and the FK_Escola filter.
            For Each periodo In momentos
                Dim temProxPeriodo = momentos.Any(Function(x) x.Inicio > periodo.Inicio)
                Dim fim = periodo.Fim
                ' Uses the same end-date rule as the professional branch, so momentos must be
                ' sorted by Inicio here too.
                If temProxPeriodo Then fim = momentos.FirstOrDefault(Function(x) x.Inicio > periodo.Inicio).Inicio.AddDays(-1)

                Dim query = "select count(distinct PK_MatriculaFalta) NumFaltas, FK_TipoFalta, " & periodo.Id & " Momento from M_Turma " &
                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta between @Inicio and @Fim " &
                " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta "

                Dim params = New List(Of SqlParameter)(baseParams)
                params.Add(SQL.Parameter(Of Date)("Fim", fim.Date))
                If dt Is Nothing Then
                    dt = SQL.Q(BdItem.Legacy, query, SQL.Parameter(Of Date)("Inicio", periodo.Inicio.Date), params.ToArray)
                Else : dt.Merge(SQL.Q(BdItem.Legacy, query, SQL.Parameter(Of Date)("Inicio", periodo.Inicio.Date), params.ToArray))
                End If
            Next
        End If

        ' Each row carries the Momento literal of the query that produced it; a missing value
        ' reads as 0.
        For Each linha As DataRow In dt.Rows
            Dim idMomento = DataRows.Try(linha, "Momento", 0)

            ' Because Momento holds the periodo.Id used in the loop, this lookup returns the
            ' period whose query produced the row. If several periods share an Id, the first in
            ' list order is used.
            Dim momento = momentos.FirstOrDefault(Function(x) x.Id = idMomento)
            ' Series are keyed by the short designation. Two periods with the same DesignacaoCurta
            ' write into one series, and the later row replaces the same key.
            Dim serie = momento.DesignacaoCurta
            Dim faltaT = DataRows.Try(Of Integer)(linha, "FK_TipoFalta", 0)
            Dim faltas = ""
            If faltaT = 1 Then faltas = "FI"
            If faltaT = 4 Then faltas = "FJ"

            ' The fill rule matches the three-term overload: a new series gets both "FI" and "FJ",
            ' and an existing one has only the row's type overwritten.
            Dim graph = dto.dataSourceAusencias.Find(Function(x) x.SerieName = serie)
            If graph Is Nothing Then
                Dim ini = New Dictionary(Of String, Double)
                Dim nrFaltas = DataRows.Try(linha, "NumFaltas", 0)
                ini("FI") = If(faltaT = 1, nrFaltas, 0)
                ini("FJ") = If(faltaT = 4, nrFaltas, 0)
                dto.dataSourceAusencias.Add(New GraphCache.Info With {.SerieName = serie, .DicValues = ini})

            Else

                ' Overwrites rather than adds. This also holds when the series came from an
                ' earlier call on the same dto.
                graph.DicValues(faltas) = DataRows.Try(linha, "NumFaltas", 0)
            End If
        Next linha
    End Sub

    ''' <summary>
    ''' Counts the absence types outside 1, 4 and 3 over the same three windows and with the same
    ''' choice of database as the three-term GetAbsentismo. Only types 2, 5 and 6 are written to
    ''' dataSourceOutrasFaltas.
    ''' </summary>
    Private Sub GetAbsentismoOutras(dto As DashBoardDT, t As Turma, inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date)
        Dim dt As DataTable
        ' Same two-way choice of database and table layout as in GetAbsentismo, keyed on
        ' eProfissional.
        If t.eProfissional Then
            ' Identical to GetAbsentismo's professional query apart from the type filter "not in
            ' (1, 4, 3)". The rows therefore have the same columns and at most one row per term
            ' and type.
            Dim query = "select count(distinct PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, 1 Periodo from M_Matricula " &
            "join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
            " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
            " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
            " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
            " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
            " join M_Turma on FK_Turma = PK_Turma" &
            " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
            " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
            " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
            " where AnoLectivo =  @anoLetivo and FK_TipoFalta not in (1, 4, 3) and DataFalta >= @inicio1p and DataFalta < @inicio2p " &
            " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
            " group by FK_TipoFalta" &
            " union" &
            " select count(distinct PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, 2 Periodo from M_Matricula " &
            "join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
            " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
            " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
            " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
            " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
            " join M_Turma on FK_Turma = PK_Turma" &
            " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
            " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
            " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
            " where AnoLectivo =  @anoLetivo and FK_TipoFalta not in (1, 4, 3) and DataFalta >= @inicio2p and DataFalta < @inicio3p " &
            " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
            " group by FK_TipoFalta" &
            " union" &
            " select count(distinct PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, 3 Periodo from M_Matricula " &
            "join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
            " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
            " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
            " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
            " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
            " join M_Turma on FK_Turma = PK_Turma" &
            " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
            " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
            " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
            " where AnoLectivo =  @anoLetivo and FK_TipoFalta not in (1, 4, 3) and DataFalta between @inicio3p and @fim3p " &
            " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
            " group by FK_TipoFalta "
            ' Uses the same parameters, including the .Date truncation, as the other three-term
            ' query.
            dt = SQL.Q(BdItem.Default, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                       SQL.Parameter(Of Date)("inicio1p", inicio1p.Date), SQL.Parameter(Of Date)("inicio2p", inicio2p.Date),
                       SQL.Parameter(Of Date)("inicio3p", inicio3p.Date), SQL.Parameter(Of Date)("fim3p", fim3p.Date),
                       SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno),
                       SQL.Parameter(Of String)("designacao", t.designacao))
        Else
            ' Legacy query: identical to GetAbsentismo's legacy query apart from the type filter.
            Dim query = "select count(distinct PK_MatriculaFalta) NumFaltas, FK_TipoFalta, 1 Periodo from M_Turma " &
                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta not in (1, 4, 3) and DataFalta >= @inicio1p and DataFalta < @inicio2p " &
                " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta" &
                " union" &
                " select count(distinct PK_MatriculaFalta) NumFaltas, FK_TipoFalta, 2 Periodo from M_Turma " &
                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta not in (1, 4, 3) and DataFalta >= @inicio2p and DataFalta < @inicio3p " &
                " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta" &
                " union" &
                " select count(distinct PK_MatriculaFalta) NumFaltas, FK_TipoFalta, 3 Periodo from M_Turma " &
                " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                " where AnoLectivo =  @anoLetivo and FK_TipoFalta not in (1, 4, 3) and DataFalta between @inicio3p and @fim3p " &
                " and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                " group by FK_TipoFalta"
            ' Runs against BdItem.Legacy with the same seven parameters as the professional
            ' branch.
            dt = SQL.Q(BdItem.Legacy, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                       SQL.Parameter(Of Date)("inicio1p", inicio1p.Date), SQL.Parameter(Of Date)("inicio2p", inicio2p.Date),
                       SQL.Parameter(Of Date)("inicio3p", inicio3p.Date), SQL.Parameter(Of Date)("fim3p", fim3p.Date),
                       SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno),
                       SQL.Parameter(Of String)("designacao", t.designacao))
        End If

        ' Maps type ids to series keys. Rows of any other type that passes "not in (1, 4, 3)", for
        ' example type 7, are returned by the query but never read below.
        Dim outros = New Dictionary(Of Integer, String)
        outros(2) = "FM"
        outros(5) = "FP"
        outros(6) = "TPC"

        ' Distinct yields only periods that have at least one row, so a period with no other-type
        ' absences gets no series. OrderBy adds new series in ascending period order.
        For Each p In dt.Distinct("Periodo").OrderBy(Function(x) x)
            For Each outro In outros
                ' A DataTable.Select filter built from the period value and the type id. Because
                ' the query groups by FK_TipoFalta within each period, it matches at most one row.
                Dim valorA = dt.Select("Periodo = " & p & " AND FK_TipoFalta = " & outro.Key)
                Dim valor As Double = 0
                ' A type missing in a period stays 0, so every series ends up with all three keys.
                ' For example, rows (3, type 2, period 1) and (1, type 6, period 1) give FM=3,
                ' FP=0 and TPC=1.
                If valorA.Any Then valor = DataRows.Try(valorA.First, "NumFaltas", 0)

                ' These series are named by the bare period value, with no " P" suffix as in
                ' GetAbsentismo. The first mapped type creates the series and the next two find
                ' it.
                Dim serie = dto.dataSourceOutrasFaltas.Find(Function(s) s.SerieName = p)
                If serie Is Nothing Then
                    Dim ser = New Dictionary(Of String, Double)
                    ser(outro.Value) = valor
                    dto.dataSourceOutrasFaltas.Add(New GraphCache.Info With {.SerieName = p, .DicValues = ser})
                Else
                    ' Replaces any earlier value for this key, including one left by a previous
                    ' call on the same dto.
                    serie.DicValues(outro.Value) = valor
                End If
            Next
        Next

    End Sub

#End Region


End Class
