' Builds chart series for a class dashboard by counting absences and behaviour records per school
' period, storing them in the DashBoardDT lists dataSourceOutrasFaltas and dataSourceIndisciplina.
' Each method uses Turma.eProfissional to choose between the vocational and the regular database.
' It then runs one parameterised query per OrganizacaoPeriodo, or a single UNION for three fixed
' terms, and collects the results in one DataTable. A period ends the day before the entry one
' Nivel below it starts. Each method's last loop finds a GraphCache.Info by series name and either
' adds it or updates its dictionary, so series already in the dto from earlier calls are reused.
Imports galnevex.Dashboard.Model
Imports InovarDal.Enums
Imports InovarDal.IdentOrmModel
Imports InovarDal.Mobile
Imports InovarDal.OrmModels
Imports InovarDal.ViewOrmModels
Imports InovarMais.Core
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Shared
Imports SubSonic

Partial Public Class DataGeneratorDT

    ''' <summary>
    ''' Fills dataSourceOutrasFaltas with one series per momento, named by its DesignacaoCurta,
    ''' holding FM, FP and TPC counts. It runs one query per momento, grouped by FK_TipoFalta, and
    ''' gathers the rows in dt before building any series.
    ''' </summary>
    Private Sub GetAbsentismoOutras(dto As DashBoardDT, t As Turma, momentos As List(Of OrganizacaoPeriodo))
        Dim dt As DataTable = Nothing
        ' These parameters are shared by every momento's query. Each iteration copies them into a
        ' new list and adds its own Fim; Inicio is passed separately.
        Dim parameters = {
            Sql.Parameter("anoLetivo", anoLetivo),
            Sql.Parameter("idEscola", t.idEscola),
            Sql.Parameter("idAno", t.idAno),
            Sql.Parameter("designacao", t.designacao)
        }
        ' Vocational classes are read from the vocational database and matched by
        ' FK_EscolaAgrupamento. Regular classes come from SGE and are matched by FK_Escola.
        If t.eProfissional Then
            For Each item As OrganizacaoPeriodo In momentos
                ' A period ends the day before the momento one Nivel below it starts. Only a
                ' momento with no such neighbour keeps its own Fim. The Any check means
                ' FirstOrDefault always finds a match.
                Dim possuiProxOP = momentos.Any(Function(f) f.Nivel = item.Nivel - 1)
                ' Example: if the Nivel 2 momento starts on day 100 of the year, this Nivel 3
                ' momento ends on day 99. The lowest Nivel has nothing below it and keeps
                ' item.Fim.
                Dim fim = item.Fim
                If possuiProxOP Then
                    fim = momentos.FirstOrDefault(Function(f) f.Nivel = item.Nivel - 1).Inicio.AddDays(-1)
                End If

                ' The momento's Id is written into the select list as a constant Momento column,
                ' which keeps rows from different momentos apart once they are merged into dt.
                ' Grouping gives one row per absence type that has at least one absence in range.
                ' Types with none give no row. Joining M_TempoTipoFalta can repeat an absence, so
                ' the count uses distinct keys to count each absence once.
                Dim strSql As String =
                    "select count(distinct PK_LinhaMatriculaFalta) NumFaltas, FK_TipoFalta, " & item.Id & " Momento" &
                    " from M_Matricula" &
                    " join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
                    " join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                    " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
                    " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                    " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                    " join M_Turma on FK_Turma = PK_Turma" &
                    " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
                    " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
                    " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                    " where AnoLectivo = " & " @anoLetivo" &
                    " and FK_TipoFalta not in (1, 4, 3)" &
                    " and DataFalta between @Inicio and @Fim " &
                    " and M_Turma.FK_EscolaAgrupamento = @idEscola" &
                    " and FK_Ano = @idAno" &
                    " and Designacao = @designacao " &
                    " group by FK_TipoFalta "

                ' A new list per momento keeps this iteration's Fim out of the shared parameters
                ' array, which stays unchanged for the next momento.
                Dim lstSql = New List(Of SqlClient.SqlParameter)(parameters)
                lstSql.Add(Sql.Parameter("Fim", fim.Date))
                ' The first momento's result becomes dt. Later results are merged into it, so dt
                ' ends up holding the rows of every momento queried.
                If dt Is Nothing Then
                    dt = Sql.Q(BdItem.Profissional, strSql,
                               Sql.Parameter("Inicio", item.Inicio.Date),
                               lstSql.ToArray)
                Else
                    dt.Merge(Sql.Q(BdItem.Profissional, strSql,
                               Sql.Parameter("Inicio", item.Inicio.Date),
                               lstSql.ToArray))
                End If
            Next
        Else
            For Each item As OrganizacaoPeriodo In momentos
                Dim possuiProxOP = momentos.Any(Function(f) f.Nivel = item.Nivel - 1)
                Dim fim = item.Fim
                If possuiProxOP Then
                    fim = momentos.FirstOrDefault(Function(f) f.Nivel = item.Nivel - 1).Inicio.AddDays(-1)
                End If

                ' This has the same shape as the vocational query. It counts M_MatriculaFalta rows
                ' in the SGE database, matches on M_Turma.FK_Escola, and again tags each row with
                ' the momento's Id.
                Dim strSql As String =
                    "select count(distinct PK_MatriculaFalta) NumFaltas, FK_TipoFalta, " & item.Id & " Momento" &
                    " from M_Turma " &
                    " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                    " join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                    " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                    " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                    " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                    " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                    " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                    " where AnoLectivo = " & " @anoLetivo" &
                    " and FK_TipoFalta not in (1, 4, 3)" &
                    " and DataFalta between @Inicio and @Fim " &
                    " and M_Turma.FK_Escola = @idEscola" &
                    " and FK_Ano = @idAno" &
                    " and Designacao = @designacao " &
                    " group by FK_TipoFalta "

                Dim lstSql = New List(Of SqlClient.SqlParameter)(parameters)
                lstSql.Add(Sql.Parameter("Fim", fim.Date))

                If dt Is Nothing Then
                    dt = Sql.Q(BdItem.SGE, strSql,
                               Sql.Parameter("Inicio", item.Inicio.Date),
                               lstSql.ToArray)
                Else
                    dt.Merge(Sql.Q(BdItem.SGE, strSql,
                               Sql.Parameter("Inicio", item.Inicio.Date),
                               lstSql.ToArray))
                End If
            Next

        End If
        ' Only these three FK_TipoFalta values become chart entries, each stored in DicValues
        ' under its label. Rows of any other type the query returns are never read.
        Dim dicTipoFaltas = New Dictionary(Of Integer, String)
        dicTipoFaltas(2) = "FM"
        dicTipoFaltas(5) = "FP"
        dicTipoFaltas(6) = "TPC"

        ' This loop walks only momentos that returned at least one row, in ascending Id order. A
        ' momento with no counted absence of any type therefore gets no series.
        For Each idMomento As Integer In dt.Distinct("Momento").OrderBy(Function(x) x)
            For Each itemTipoFalta In dicTipoFaltas
                ' The query grouped by FK_TipoFalta within each momento. drC.First below reads
                ' only the first matching row.
                Dim drC() As DataRow = dt.Select("Momento = " & idMomento & " AND FK_TipoFalta = " & itemTipoFalta.Key)
                ' Each Momento value in dt came from an item.Id, so this lookup finds the momento
                ' that produced it.
                Dim serieName = momentos.FirstOrDefault(Function(g) g.Id = idMomento).DesignacaoCurta

                Dim NumFaltas As Double = 0
                ' A type with no absences in this momento has no row and is recorded as 0. Every
                ' series built here therefore carries all three labels.
                If drC.Any Then NumFaltas = drC.First.Try("NumFaltas", 0)

                ' The search covers the whole list in dto, so a series with the same short name is
                ' updated, not duplicated. That series may come from another momento here or from
                ' an earlier call on the same dto.
                Dim itemGrap = dto.dataSourceOutrasFaltas.Find(
                        Function(f)
                            Return f.SerieName = serieName
                        End Function)

                If itemGrap Is Nothing Then
                    'se não encontrou nada então é a primeira vez que a série está a ser adicionada
                    Dim dicInfo = New Dictionary(Of String, Double)
                    dicInfo(itemTipoFalta.Value) = NumFaltas
                    dto.dataSourceOutrasFaltas.Add(New GraphCache.Info With {.SerieName = serieName,
                                                                             .DicValues = dicInfo})
                Else
                    'se já existe então é atualizado o valor no dicionario de controlo
                    itemGrap.DicValues(itemTipoFalta.Value) = NumFaltas
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills dataSourceIndisciplina with behaviour record counts for three terms, named "1 P", "2
    ''' P" and "3 P". Each term runs from its start up to, but not including, the next term's
    ''' start, and the third through fim3p.
    ''' </summary>
    Private Sub GetIndisciplinaRegistosComportamento(dto As DashBoardDT, t As Turma, inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date)
        ' Whichever branch runs assigns this. The vocational branch queries BdItem.Profissional
        ' and the other queries BdItem.SGE.
        Dim dt As DataTable

        If t.eProfissional Then
            ' Each part of the UNION is an ungrouped COUNT, so it always yields one row, with 0
            ' when nothing matches. The distinct Periodo constants keep UNION from collapsing
            ' equal counts. The records table lives in the shared database and is reached by
            ' name from the query's database. Vocational records are tied to the class directly
            ' and filtered to aplicacaoorigem 1.
            Dim sqlAluno As String = "select count(distinct PK_MatriculaComportamentoAluno) FaltasComportamento, 1 Periodo from M_Turma " &
                                     "join " & Sql.GetBdName(BdItem.Identificacao) & ".dbo.M_MatriculaComportamentoAluno r on Pk_turma = fk_turma " &
                                     "where AnoLectivo = @anoLetivo " &
                                     " and M_Turma.FK_EscolaAgrupamento = @idEscola" &
                                     " and FK_Ano = @idAno" &
                                     " and Designacao = @designacao " &
                                     " and r.aplicacaoorigem = 1" &
                                     " and r.Data >= @inicio1p and r.Data < @inicio2p" &
                                     " union " &
                                     "select count(distinct PK_MatriculaComportamentoAluno) FaltasComportamento, 2 Periodo from M_Turma " &
                                     "join " & Sql.GetBdName(BdItem.Identificacao) & ".dbo.M_MatriculaComportamentoAluno r on Pk_turma = fk_turma " &
                                     "where AnoLectivo = @anoLetivo " &
                                     " and M_Turma.FK_EscolaAgrupamento = @idEscola" &
                                     " and FK_Ano = @idAno" &
                                     " and Designacao = @designacao " &
                                     " and r.aplicacaoorigem = 1" &
                                     " and r.Data >= @inicio2p and r.Data < @inicio3p" &
                                     " union " &
                                     "select count(distinct PK_MatriculaComportamentoAluno) FaltasComportamento, 3 Periodo from M_Turma " &
                                     "join " & Sql.GetBdName(BdItem.Identificacao) & ".dbo.M_MatriculaComportamentoAluno r on Pk_turma = fk_turma " &
                                     "where AnoLectivo = @anoLetivo " &
                                     " and M_Turma.FK_EscolaAgrupamento = @idEscola" &
                                     " and FK_Ano = @idAno" &
                                     " and Designacao = @designacao " &
                                     " and r.aplicacaoorigem = 1" &
                                     " and r.Data between @inicio3p and @fim3p "

            ' anoLetivo is read from the instance, not passed in. All four date bounds are sent as
            ' dates without their time part.
            dt = Sql.Q(BdItem.Profissional, sqlAluno,
                                    Sql.Parameter("anoLetivo", anoLetivo),
                                    {
                                        Sql.Parameter("inicio1p", inicio1p.Date),
                                        Sql.Parameter("inicio2p", inicio2p.Date),
                                        Sql.Parameter("inicio3p", inicio3p.Date),
                                        Sql.Parameter("fim3p", fim3p.Date),
                                        Sql.Parameter("idEscola", t.idEscola),
                                        Sql.Parameter("idAno", t.idAno),
                                        Sql.Parameter("designacao", t.designacao)
                                    })
        Else
            ' Regular classes reach the records through each enrolment. Only enrolments with
            ' Fk_SituacaoDaMatricula 1 or 8 count, and only when their situation date is unset or
            ' later than today. One dated today or earlier is left out. Records are also filtered
            ' to aplicacaoorigem 2.
            Dim sqlAluno As String = "select count(distinct PK_MatriculaComportamentoAluno) FaltasComportamento, 1 Periodo from M_Turma " &
                                     "join M_Matricula on PK_Turma = FK_Turma " &
                                     "join " & Sql.GetBdName(BdItem.Identificacao) & ".dbo.M_MatriculaComportamentoAluno r on PK_Matricula = fk_matricula " &
                           "where AnoLectivo = @anoLetivo " &
                           "and Fk_SituacaoDaMatricula in (1, 8) " &
                           " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)" &
                           " and M_Turma.FK_Escola = @idEscola" &
                           " and FK_Ano = @idAno" &
                           " and Designacao = @designacao " &
                           " and r.aplicacaoorigem = 2" &
                                     " and r.Data >= @inicio1p and r.Data < @inicio2p" &
                           " union " &
                                     "select count(distinct PK_MatriculaComportamentoAluno) FaltasComportamento, 2 Periodo from M_Turma " &
                                     "join M_Matricula on PK_Turma = FK_Turma " &
                                     "join " & Sql.GetBdName(BdItem.Identificacao) & ".dbo.M_MatriculaComportamentoAluno r on PK_Matricula = fk_matricula " &
                           "where AnoLectivo = @anoLetivo " &
                           "and Fk_SituacaoDaMatricula in (1, 8) " &
                           " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)" &
                           " and M_Turma.FK_Escola = @idEscola" &
                           " and FK_Ano = @idAno" &
                           " and Designacao = @designacao " &
                           " and r.aplicacaoorigem = 2" &
                                     " and r.Data >= @inicio2p and r.Data < @inicio3p" &
                           " union " &
                                     "select count(distinct PK_MatriculaComportamentoAluno) FaltasComportamento, 3 Periodo from M_Turma " &
                                     "join M_Matricula on PK_Turma = FK_Turma " &
                                     "join " & Sql.GetBdName(BdItem.Identificacao) & ".dbo.M_MatriculaComportamentoAluno r on PK_Matricula = fk_matricula " &
                           "where AnoLectivo = @anoLetivo " &
                           "and Fk_SituacaoDaMatricula in (1, 8) " &
                           " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)" &
                           " and M_Turma.FK_Escola = @idEscola" &
                           " and FK_Ano = @idAno" &
                           " and Designacao = @designacao " &
                           " and r.aplicacaoorigem = 2" &
                                     " and r.Data between @inicio3p and @fim3p "

            ' @Now is today's date without time and is compared with DataSituacaoDaMatricula using
            ' a strict greater-than. Only this branch's query uses it.
            dt = Sql.Q(BdItem.SGE, sqlAluno,
                    Sql.Parameter("anoLetivo", anoLetivo),
                    {
                        Sql.Parameter("Now", Now.Date),
                        Sql.Parameter("inicio1p", inicio1p.Date),
                        Sql.Parameter("inicio2p", inicio2p.Date),
                        Sql.Parameter("inicio3p", inicio3p.Date),
                        Sql.Parameter("fim3p", fim3p.Date),
                        Sql.Parameter("idEscola", t.idEscola),
                        Sql.Parameter("idAno", t.idAno),
                        Sql.Parameter("designacao", t.designacao)
                    })
        End If

        ' Example: a row with Periodo 2 and FaltasComportamento 7 becomes the series "2 P" with
        ' N.º set to 7.
        For Each dr As DataRow In dt.Rows
            Dim idP = dr.Try("Periodo") & " P"
            Dim itemGrap = dto.dataSourceIndisciplina.Find(
                       Function(f)
                           Return f.SerieName = idP
                       End Function)

            If itemGrap Is Nothing Then
                'se não encontrou nada então é a primeira vez que a série está a ser adicionada
                Dim dicInfo = New Dictionary(Of String, Double)
                dicInfo("N.º") = dr.Try("FaltasComportamento", 0)
                dto.dataSourceIndisciplina.Add(New GraphCache.Info With {.SerieName = idP,
                                                                         .DicValues = dicInfo})
            Else
                'se já existe então é feita uma soma por referencia no dicionario de controlo
                itemGrap.DicValues("N.º") += dr.Try("FaltasComportamento", 0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' This momento-based counterpart of the overload above counts behaviour records per
    ''' OrganizacaoPeriodo, using the same vocational and regular filters. It writes the counts into
    ''' dataSourceIndisciplina as series named by DesignacaoCurta.
    ''' </summary>
    Private Sub GetIndisciplinaRegistosComportamento(dto As DashBoardDT, t As Turma, momentos As List(Of OrganizacaoPeriodo))
        Dim dt As DataTable = Nothing
        ' Now serves the regular query's filter on the enrolment situation date.
        Dim parameters = {
            Sql.Parameter("anoLetivo", anoLetivo),
            Sql.Parameter("idEscola", t.idEscola),
            Sql.Parameter("idAno", t.idAno),
            Sql.Parameter("designacao", t.designacao),
            Sql.Parameter("Now", Now.Date)
       }

        If t.eProfissional Then
            For Each item As OrganizacaoPeriodo In momentos
                ' Same end rule as in GetAbsentismoOutras: the day before the next-lower Nivel's
                ' start closes this period.
                Dim possuiProxOP = momentos.Any(Function(f) f.Nivel = item.Nivel - 1)
                Dim fim = item.Fim
                If possuiProxOP Then
                    fim = momentos.FirstOrDefault(Function(f) f.Nivel = item.Nivel - 1).Inicio.AddDays(-1)
                End If

                ' This is an ungrouped COUNT, so it yields exactly one row per momento, 0
                ' included, and every momento gets a series. The constant Momento column carries
                ' item.Id into dt. BETWEEN includes both ends. Fim is the day before the next
                ' momento starts, so a boundary day falls in only one of the two.
                Dim sqlAluno As String = "select count(distinct PK_MatriculaComportamentoAluno) FaltasComportamento, " & item.Id & " Momento from M_Turma " &
                                         "join " & Sql.GetBdName(BdItem.Identificacao) & ".dbo.M_MatriculaComportamentoAluno r on Pk_turma = fk_turma " &
                                         "where AnoLectivo = @anoLetivo " &
                                         " and M_Turma.FK_EscolaAgrupamento = @idEscola" &
                                         " and FK_Ano = @idAno" &
                                         " and Designacao = @designacao " &
                                         " and r.aplicacaoorigem = 1" &
                                         " and r.Data between @Inicio and @Fim "

                Dim lstSql = New List(Of SqlClient.SqlParameter)(parameters)
                lstSql.Add(Sql.Parameter("Fim", fim.Date))

                ' dt is built one momento at a time: the first query creates it and later ones are
                ' merged in, one row each.
                If dt Is Nothing Then
                    dt = Sql.Q(BdItem.Profissional, sqlAluno,
                            Sql.Parameter("Inicio", item.Inicio.Date),
                           lstSql.ToArray)
                Else
                    dt.Merge(Sql.Q(BdItem.Profissional, sqlAluno,
                               Sql.Parameter("Inicio", item.Inicio.Date),
                              lstSql.ToArray))
                End If
            Next

        Else
            For Each item As OrganizacaoPeriodo In momentos
                Dim possuiProxOP = momentos.Any(Function(f) f.Nivel = item.Nivel - 1)
                Dim fim = item.Fim
                If possuiProxOP Then
                    fim = momentos.FirstOrDefault(Function(f) f.Nivel = item.Nivel - 1).Inicio.AddDays(-1)
                End If

                ' The enrolment filters match the term-based overload. Here they are bounded by
                ' this momento's Inicio and its computed Fim.
                Dim sqlAluno As String = "select count(distinct PK_MatriculaComportamentoAluno) FaltasComportamento, " & item.Id & " Momento from M_Turma " &
                                         "join M_Matricula on PK_Turma = FK_Turma " &
                                         "join " & Sql.GetBdName(BdItem.Identificacao) & ".dbo.M_MatriculaComportamentoAluno r on PK_Matricula = fk_matricula " &
                               "where AnoLectivo = @anoLetivo " &
                               "and Fk_SituacaoDaMatricula in (1, 8) " &
                               " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)" &
                               " and M_Turma.FK_Escola = @idEscola" &
                               " and FK_Ano = @idAno" &
                               " and Designacao = @designacao " &
                               " and r.aplicacaoorigem = 2" &
                               " and r.Data between @Inicio and @Fim "

                Dim lstSql = New List(Of SqlClient.SqlParameter)(parameters)
                lstSql.Add(Sql.Parameter("Fim", fim.Date))

                If dt Is Nothing Then
                    dt = Sql.Q(BdItem.SGE, sqlAluno,
                            Sql.Parameter("Inicio", item.Inicio.Date),
                            lstSql.ToArray)
                Else
                    dt.Merge(Sql.Q(BdItem.SGE,
                                   sqlAluno,
                                   Sql.Parameter("Inicio", item.Inicio.Date),
                                   lstSql.ToArray))
                End If
            Next

        End If

        For Each dr As DataRow In dt.Rows
            ' Momento holds the item.Id written into the query, so the FirstOrDefault below finds
            ' the momento the row came from.
            Dim idP = dr.Try("Momento", 0)
            Dim SerieName = momentos.FirstOrDefault(Function(f) f.Id = idP).DesignacaoCurta
            Dim itemGrap = dto.dataSourceIndisciplina.Find(
                       Function(f)
                           Return f.SerieName = SerieName
                       End Function)

            If itemGrap Is Nothing Then
                'se não encontrou nada então é a primeira vez que a série está a ser adicionada
                Dim dicInfo = New Dictionary(Of String, Double)
                dicInfo("N.º") = dr.Try("FaltasComportamento", 0)
                dto.dataSourceIndisciplina.Add(New GraphCache.Info With {
                                               .SerieName = SerieName,
                                               .DicValues = dicInfo
                                               }
                                              )
            Else
                'se já existe então é feita uma soma por referencia no dicionario de controlo
                itemGrap.DicValues("N.º") += dr.Try("FaltasComportamento", 0)
            End If
        Next
    End Sub

End Class
