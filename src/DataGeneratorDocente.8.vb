' Builds absence chart data and per-term comparison flags for the professor in idProfessor,
' counting absence types 1 and 4 (shown as FI and FJ) in the current school year and in the
' previous one. Two overloads do the same job: one takes three fixed term boundaries for each
' year, and the other takes lists of moments and pairs each with last year's moment of the same
' PeriodoClassico. Both first gather counts from the i9Core database and, when temProfissional is
' set, merge in counts from the Profissional database. They then add one series per term to
' data.dataSourceAusencias and set the ausenciasAumentou flags and tooltips. They read
' idProfessor, anoLetivo and anoLetivoAnoAnterior, so those must be set before either is called.
Imports Gizmox.WebGUI.Common.Resources
Imports galnevex.Mobile.Api.Models
Imports galnevex.Mobile.Api.Models.Reports
Imports galnevex.Mobile.Api.Models.Teacher
Imports galnevex.Mobile.Api.Services
Imports InovarDal.IdentOrmModel
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports galnevex.Services.Interfaces
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Shared
Imports galnevex.Services.Classes

Partial Public Class DataGeneratorDocente

    ''' <summary>
    ''' Fixed-term version: each of the three terms is counted separately per absence type, both for
    ''' the current year and for the previous year. The previous-year boundaries come in as the
    ''' *AnoAnterior arguments and are not derived from the current ones.
    ''' </summary>
    Private Sub GetAbsentismo(inicio1p As DateTime, inicio2p As DateTime, inicio3p As DateTime, fim3p As DateTime, _
                              inicio1pAnoAnterior As DateTime, inicio2pAnoAnterior As DateTime, inicio3pAnoAnterior As DateTime, fim3pAnoAnterior As DateTime)

        ' {0} becomes a literal term number so rows from the three unioned queries stay apart.
        ' {1} and {2} receive parameter names, not values, so the dates still travel as
        ' parameters. Each term runs from its own start up to, but not including, the next
        ' term's start; the last term's end bound is the day after fim3p.
        Dim query As String = "select count(PK_MatriculaFalta) NumFaltas, FK_TipoFalta, {0} Periodo from M_Turma " &
         " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
         " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
         " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
         " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
         " join M_OfertaProfessor on PK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno" &
         " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
         " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
         " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
         " where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= {1} and DataFalta < {2} " &
         " and fk_professor = @idProfessor group by FK_TipoFalta "

        ' Each entry is one term's select. Joined with union, they give at most one row per term
        ' and type, because each part is grouped by FK_TipoFalta and carries its own Periodo
        ' number.
        Dim aSql As New List(Of String)
        aSql.Add(query.FormatWith(1, "@inicio1p", "@inicio2p"))
        aSql.Add(query.FormatWith(2, "@inicio2p", "@inicio3p"))
        aSql.Add(query.FormatWith(3, "@inicio3p", "@fim3p"))

        ' Example: with inicio2p on 6 January and inicio3p on 14 April, term 2 counts DataFalta
        ' from 6 January 00:00 through the whole of 13 April. Because .Date drops any time of day
        ' from the bounds, each term starts at midnight.
        Dim dt As DataTable = SQL.Q(BdItem.i9Core, String.Join(" union ", aSql), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                    SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                    SQL.Parameter(Of DateTime)("inicio1p", inicio1p.Date),
                                    SQL.Parameter(Of DateTime)("inicio2p", inicio2p.Date),
                                    SQL.Parameter(Of DateTime)("inicio3p", inicio3p.Date),
                                    SQL.Parameter(Of DateTime)("fim3p", fim3p.Date.AddDays(1)))

        ' The same three-part text serves the previous year, and only anoLetivo and the date
        ' values change. Rows for a given term therefore carry the same Periodo number in both
        ' tables.
        aSql.Clear()
        aSql.Add(query.FormatWith(1, "@inicio1p", "@inicio2p"))
        aSql.Add(query.FormatWith(2, "@inicio2p", "@inicio3p"))
        aSql.Add(query.FormatWith(3, "@inicio3p", "@fim3p"))

        Dim dtAnoAnterior As DataTable = SQL.Q(BdItem.i9Core, String.Join(" union ", aSql), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                    SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                    SQL.Parameter(Of DateTime)("inicio1p", inicio1pAnoAnterior.Date),
                                    SQL.Parameter(Of DateTime)("inicio2p", inicio2pAnoAnterior.Date),
                                    SQL.Parameter(Of DateTime)("inicio3p", inicio3pAnoAnterior.Date),
                                    SQL.Parameter(Of DateTime)("fim3p", fim3pAnoAnterior.Date.AddDays(1)))

        If temProfissional Then

            ' The Profissional database keeps absences in M_LinhaMatriculaFalta and links teachers
            ' through M_ProfessorTurno, so it needs its own query. That query returns the same
            ' three columns, so its rows can be merged into dt and dtAnoAnterior.
            query = "select count(PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, {0} Periodo from M_Matricula" &
            " join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
            " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
            " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
            " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
            " join M_ProfessorTurno on PK_OfertaTurno = M_ProfessorTurno.FK_OfertaTurno" &
            " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
            " join M_Turma on FK_Turma = PK_Turma" &
            " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
            " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
            " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
            " where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta >= {1} and DataFalta < {2} " &
            " and fk_professor = @idProfessor group by FK_TipoFalta "


            aSql.Clear()
            aSql.Add(query.FormatWith(1, "@inicio1p", "@inicio2p"))
            aSql.Add(query.FormatWith(2, "@inicio2p", "@inicio3p"))
            aSql.Add(query.FormatWith(3, "@inicio3p", "@fim3p"))

            ' Merge can leave two rows for one term and type, one per database. This is why the
            ' totals loop below sums every matching row instead of reading a single one.
            dt.Merge(SQL.Q(BdItem.Profissional, String.Join(" union ", aSql), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                        SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                        SQL.Parameter(Of DateTime)("inicio1p", inicio1p.Date),
                                        SQL.Parameter(Of DateTime)("inicio2p", inicio2p.Date),
                                        SQL.Parameter(Of DateTime)("inicio3p", inicio3p.Date),
                                        SQL.Parameter(Of DateTime)("fim3p", fim3p.Date.AddDays(1))))

            aSql.Clear()
            aSql.Add(query.FormatWith(1, "@inicio1p", "@inicio2p"))
            aSql.Add(query.FormatWith(2, "@inicio2p", "@inicio3p"))
            aSql.Add(query.FormatWith(3, "@inicio3p", "@fim3p"))

            dtAnoAnterior.Merge(SQL.Q(BdItem.Profissional, String.Join(" union ", aSql), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                        SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                        SQL.Parameter(Of DateTime)("inicio1p", inicio1pAnoAnterior.Date),
                                        SQL.Parameter(Of DateTime)("inicio2p", inicio2pAnoAnterior.Date),
                                        SQL.Parameter(Of DateTime)("inicio3p", inicio3pAnoAnterior.Date),
                                        SQL.Parameter(Of DateTime)("fim3p", fim3pAnoAnterior.Date.AddDays(1))))
        End If

        ' Types come from both years, so a type with absences last year but none this year
        ' still adds to totalAnterior. Two empty tables give no types, so every flag is False
        ' and every series is empty.
        Dim lTipos As List(Of Integer) = dt.Distinct("FK_TipoFalta").Union(dtAnoAnterior.Distinct("FK_TipoFalta")).ToList()

        ' Terms are handled in order 1 to 3, so the series are appended to dataSourceAusencias as
        ' "1 P", "2 P", "3 P".
        For i As Integer = 1 To 3

            Dim totalAtual As Integer = 0
            Dim totalAnterior As Integer = 0
            ' dicValues holds only current-year counts, keyed FI for type 1 and FJ for type 4.
            ' Last year's figures reach only totalAnterior.
            Dim dicValues As New Dictionary(Of String, Double)

            For Each tipo As Integer In lTipos

                ' The filter uses the Periodo tag added by the query. A term with no absences of
                ' this type gives no rows and a total of 0.
                Dim rowsAtual() As DataRow = dt.Select("Periodo = " & i & " AND FK_TipoFalta = " & tipo)
                Dim rowsAnterior() As DataRow = dtAnoAnterior.Select("Periodo = " & i & " AND FK_TipoFalta = " & tipo)

                Dim total As Integer = 0

                For Each r As DataRow In rowsAtual
                    ' total is this type's count for the term and feeds the chart. totalAtual adds
                    ' up both types for the comparison flag.
                    total += r.Try("NumFaltas", 0)
                    totalAtual += r.Try("NumFaltas", 0)
                Next

                For Each r As DataRow In rowsAnterior
                    totalAnterior += r.Try("NumFaltas", 0)
                Next

                Dim key As String = ""
                If tipo = 1 Then key = "FI"
                If tipo = 4 Then key = "FJ"

                ' A type found only in last year's data still gets an entry here, with the value
                ' 0.
                dicValues(key) = total
            Next

            Me.data.dataSourceAusencias.Add(New GraphCache.Info With _
            {.SerieName = i & " P", .DicValues = dicValues})

            ' Example: 12 FI and 3 FJ this year against 14 in all last year gives totalAtual 15 >
            ' 14. The flag is True and the tooltip reads "Nº faltas: 14", which is the previous
            ' year's total, not the current one.
            Select Case i
                Case 1
                    Me.data.ausenciasAumentou1P = totalAtual > totalAnterior
                    Me.data.ausenciasAumentou1PTooltip = "Nº faltas: " & totalAnterior
                Case 2
                    Me.data.ausenciasAumentou2P = totalAtual > totalAnterior
                    Me.data.ausenciasAumentou2PTooltip = "Nº faltas: " & totalAnterior
                Case 3
                    Me.data.ausenciasAumentou3P = totalAtual > totalAnterior
                    Me.data.ausenciasAumentou3PTooltip = "Nº faltas: " & totalAnterior
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Moment-based version: each current moment is compared with last year's moment of the same
    ''' PeriodoClassico. A moment with no such counterpart gets no query, no chart series and no
    ''' flag.
    ''' </summary>
    Private Sub GetAbsentismo(momentos As List(Of OrganizacaoPeriodo), momentosAnteriores As List(Of OrganizacaoPeriodo))

        ' Unlike the fixed-term query, BETWEEN includes both bounds, so @fim is the last day
        ' counted rather than the day after. Here {0} becomes the moment ID, which is returned in
        ' the Momento column.
        Dim query As String = "select count(PK_MatriculaFalta) NumFaltas, FK_TipoFalta, {0} Momento from M_Turma " &
                            " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                            " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                            " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                            " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                            " join M_OfertaProfessor on PK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno" &
                            " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                            " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                            " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                            " where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta between @inicio and @fim " &
                            " and fk_professor = @idProfessor group by FK_TipoFalta "

        ' Profissional-database counterpart returning the same columns, so its rows can be merged
        ' with the i9Core rows for the same moment.
        Dim sqlProf As String = "select count(PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, {0} Momento from M_Matricula" &
                                " join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
                                " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                                " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                                " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                                " join M_ProfessorTurno on PK_OfertaTurno = M_ProfessorTurno.FK_OfertaTurno" &
                                " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                                " join M_Turma on FK_Turma = PK_Turma" &
                                " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                                " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                                " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                                " where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and DataFalta between @inicio and @fim " &
                                " and fk_professor = @idProfessor group by FK_TipoFalta "


        ' Both tables start unset. The first query creates each one and later results are merged
        ' into it, because Merge needs an existing table to merge into.
        Dim dataMomento As DataTable = Nothing
        Dim dataMomentoAnterior As DataTable = Nothing


        For Each m In momentos
            ' If several previous-year moments share this PeriodoClassico, the first one in the
            ' list is used.
            Dim momentoAnterior = momentosAnteriores.FirstOrDefault(Function(x) x.PeriodoClassico = m.PeriodoClassico)

            If momentoAnterior Is Nothing Then Continue For

            ' A moment ends the day before the moment with the next ID starts, so consecutive
            ' ranges neither overlap nor leave a gap. The last moment, or one with no ID + 1, uses its own Fim.
            ' This relies on moment IDs being consecutive within the year.
            Dim comparaSeguinte As Boolean = momentos.Any(Function(x) x.ID = m.ID + 1)
            Dim fimLimite = m.Fim
            ' Example: if moment 5 starts on 9 September and moment 6 starts on 6 January, moment
            ' 5 is counted from 9 September through 5 January.
            If comparaSeguinte Then fimLimite = momentos.FirstOrDefault(Function(x) x.ID = m.ID + 1).Inicio.AddDays(-1)

            'ANO
            If dataMomento Is Nothing Then
                ' The current year is queried with anoLetivo, and its rows are tagged with m.ID.
                dataMomento = SQL.Q(BdItem.i9Core, query.FormatWith(m.ID), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                    SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                    SQL.Parameter(Of DateTime)("inicio", m.Inicio.Date),
                                    SQL.Parameter(Of DateTime)("fim", fimLimite.Date))
            Else
                dataMomento.Merge(SQL.Q(BdItem.i9Core, query.FormatWith(m.ID), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                    SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                    SQL.Parameter(Of DateTime)("inicio", m.Inicio.Date),
                                    SQL.Parameter(Of DateTime)("fim", fimLimite.Date)))
            End If
            ' Last year's range is this moment's range shifted back one year, not
            ' momentoAnterior's own dates; momentoAnterior only supplies the tag. AddYears turns
            ' 29 February into 28 February.
            Dim inicioPeriodoAnoPassado = m.Inicio.AddYears(-1)
            Dim fimPeriodoAnoPassado = fimLimite.AddYears(-1)


            ' ANO PASSADO
            If dataMomentoAnterior Is Nothing Then
                ' Rows are tagged with momentoAnterior.ID, which is the ID the totals loop
                ' filters on.
                dataMomentoAnterior = SQL.Q(BdItem.i9Core, query.FormatWith(momentoAnterior.ID), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                    SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                    SQL.Parameter(Of DateTime)("inicio", inicioPeriodoAnoPassado.Date),
                                    SQL.Parameter(Of DateTime)("fim", fimPeriodoAnoPassado.Date))
            Else
                dataMomentoAnterior.Merge(SQL.Q(BdItem.i9Core, query.FormatWith(momentoAnterior.ID), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                    SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                    SQL.Parameter(Of DateTime)("inicio", inicioPeriodoAnoPassado.Date),
                                    SQL.Parameter(Of DateTime)("fim", fimPeriodoAnoPassado.Date)))
            End If

            ' Profissional counts use the same date range and tags as the i9Core counts just
            ' gathered, so they add to the same moment totals.
            If temProfissional Then


                If dataMomento Is Nothing Then
                    dataMomento = SQL.Q(BdItem.Profissional, sqlProf.FormatWith(m.ID), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                        SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                        SQL.Parameter(Of DateTime)("inicio", m.Inicio.Date),
                                        SQL.Parameter(Of DateTime)("fim", fimLimite.Date))
                Else
                    dataMomento.Merge(SQL.Q(BdItem.Profissional, sqlProf.FormatWith(m.ID), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                        SQL.Parameter(Of Integer)("anoLetivo", anoLetivo),
                                        SQL.Parameter(Of DateTime)("inicio", m.Inicio.Date),
                                        SQL.Parameter(Of DateTime)("fim", fimLimite.Date)))
                End If


                If dataMomentoAnterior Is Nothing Then
                    dataMomentoAnterior = SQL.Q(BdItem.Profissional, sqlProf.FormatWith(momentoAnterior.ID), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                        SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                        SQL.Parameter(Of DateTime)("inicio", inicioPeriodoAnoPassado.Date),
                                        SQL.Parameter(Of DateTime)("fim", fimPeriodoAnoPassado.Date))
                Else
                    dataMomentoAnterior.Merge(SQL.Q(BdItem.Profissional, sqlProf.FormatWith(momentoAnterior.ID), SQL.Parameter(Of Integer)("idProfessor", idProfessor),
                                       SQL.Parameter(Of Integer)("anoLetivo", anoLetivoAnoAnterior),
                                       SQL.Parameter(Of DateTime)("inicio", inicioPeriodoAnoPassado.Date),
                                       SQL.Parameter(Of DateTime)("fim", fimPeriodoAnoPassado.Date)))
                End If
            End If


        Next

        ' Types come from both years, as in the fixed-term version, so last-year-only types
        ' are counted. With no matched moment both tables stay unset, and Distinct of an unset
        ' table gives no types.
        Dim lTipos As List(Of Integer) = dataMomento.Distinct("FK_TipoFalta").Union(dataMomentoAnterior.Distinct("FK_TipoFalta")).ToList()

        ' Pairing is repeated with the same rule, so exactly the moments queried above are
        ' totalled. They are processed in the order of momentos, which also sets the series order.
        For Each m In momentos

            Dim momentoAnterior = momentosAnteriores.FirstOrDefault(Function(x) x.PeriodoClassico = m.PeriodoClassico)

            If momentoAnterior Is Nothing Then Continue For

            Dim totalAtual As Integer = 0
            Dim totalAnterior As Integer = 0
            Dim dicValues As New Dictionary(Of String, Double)

            For Each tipo As Integer In lTipos

                Dim rowsAtual() As DataRow = dataMomento.Select("Momento = " & m.ID & " AND FK_TipoFalta = " & tipo)
                ' Last year's rows are looked up by momentoAnterior.ID, the same tag they were
                ' given when queried.
                Dim rowsAnterior() As DataRow = dataMomentoAnterior.Select("Momento = " & momentoAnterior.ID & " AND FK_TipoFalta = " & tipo)

                Dim total As Integer = 0

                For Each r As DataRow In rowsAtual
                    total += r.Try("NumFaltas", 0)
                    totalAtual += r.Try("NumFaltas", 0)
                Next

                For Each r As DataRow In rowsAnterior
                    totalAnterior += r.Try("NumFaltas", 0)
                Next

                Dim key As String = ""
                If tipo = 1 Then key = "FI"
                If tipo = 4 Then key = "FJ"

                ' Every type in lTipos gets a key even when it has no rows, so the chart shows
                ' each type found in either year.
                dicValues(key) = total
            Next

            ' The series is named with the moment's DesignacaoCurta rather than a term number.
            Me.data.dataSourceAusencias.Add(New GraphCache.Info With _
            {.SerieName = m.DesignacaoCurta, .DicValues = dicValues})

            ' Flags are chosen by PeriodoClassico, not by position. A later moment with the same
            ' PeriodoClassico overwrites an earlier one's flag and tooltip. A value outside 1 to 3
            ' still adds a series but sets no flag.
            Select Case m.PeriodoClassico
                Case 1
                    Me.data.ausenciasAumentou1P = totalAtual > totalAnterior
                    Me.data.ausenciasAumentou1PTooltip = "Nº faltas: " & totalAnterior
                Case 2
                    Me.data.ausenciasAumentou2P = totalAtual > totalAnterior
                    Me.data.ausenciasAumentou2PTooltip = "Nº faltas: " & totalAnterior
                Case 3
                    Me.data.ausenciasAumentou3P = totalAtual > totalAnterior
                    Me.data.ausenciasAumentou3PTooltip = "Nº faltas: " & totalAnterior
            End Select

        Next

    End Sub


End Class
