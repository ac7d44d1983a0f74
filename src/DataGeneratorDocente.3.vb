' Fills the absence chart series of professional classes. It queries the professional database for
' absence counts grouped by class, subject and curricular order over date windows, then adds them
' into each class's per-subject and per-period series held in Me.data.lTurmas. One overload takes
' three fixed term boundaries and runs a single six-branch union. The other takes a list of
' organization moments and runs two queries per moment, merging them into one table. Both
' overloads process rows the same way and split counts into "F" (fault types 1 and 4) and "FP"
' (type 5), and since existing series are only added to, repeated calls stack their counts.
Imports galnevex.Dashboard.DashBoardProfessor

Imports InovarDal
Imports InovarDal.IdentOrmModel

Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data

Imports System.Data
Imports System.Data.SqlClient


Partial Public Class DataGeneratorDocente



#Region "FALTASTURMAS PROFISSIONAL"

  '''<remarks>Revisto</remarks>
  Private Sub GetFaltasTurmasProfissionalTurmas(inicio1p As Date, inicio2p As Date, inicio3p As Date, fim3p As Date)
    ' Only classes flagged profissional feed the query, and Distinct keeps each id once in the IN
    ' list. The ids are joined straight into the SQL text, while the year and the dates go in as
    ' parameters.
    Dim idTurmas = Me.data.lTurmas.Where(Function(t) t.profissional).Select(Function(t) t.idTurma).Distinct

    ' With no professional class the IN list would be empty, so the method stops before building
    ' or running any query and leaves every series untouched.
    If idTurmas.Count = 0 Then Exit Sub

    Dim sqlText As String

    ' The six branches differ only in Tipo label, FK_TipoFalta set and date window: types 1 and 4
    ' count as 'F' and type 5 as 'FP', each for periods 1, 2 and 3. Periods 1 and 2 are half-open
    ' (start inclusive, next start exclusive), so a date on a boundary lands in exactly one of
    ' them, while period 3 uses BETWEEN and so includes fim3p itself. Because Tipo and Periodo are
    ' literals per branch, rows from different branches never collapse in the UNION.
    sqlText = "select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'F' Tipo, 1 Periodo, C_MatrizCurricular.Ordem " &
        "from M_Matricula " &
        "join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
        "join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
        " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
        " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
        " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
        " join M_Turma on FK_Turma = PK_Turma" &
        " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
        " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
        " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
        " where AnoLectivo = " & " @anoLetivo" & " and PK_Turma IN (" & String.Join(", ", idTurmas) & ") " &
        " and FK_TipoFalta in (1, 4)" &
        " and DataFalta >= @inicio1p and DataFalta < @inicio2p" &
        " group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla , C_MatrizCurricular.Ordem" &
        " union select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'F' Tipo, 2 Periodo, C_MatrizCurricular.Ordem" &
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
         " where AnoLectivo = " & " @anoLetivo" & " and PK_Turma IN (" & String.Join(", ", idTurmas) & ")" &
         " and FK_TipoFalta in (1, 4)" &
         " and DataFalta >= @inicio2p and DataFalta < @inicio3p" &
         " group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem " &
         " union select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'F' Tipo, 3 Periodo, C_MatrizCurricular.Ordem" &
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
         " where AnoLectivo = " & " @anoLetivo" & " and PK_Turma IN (" & String.Join(", ", idTurmas) & ")" &
         " and FK_TipoFalta in (1, 4)" &
         " and DataFalta between @inicio3p and @fim3p" &
         " group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla , C_MatrizCurricular.Ordem" &
         " union select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'FP' Tipo, 1 Periodo, C_MatrizCurricular.Ordem" &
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
         " where AnoLectivo = " & " @anoLetivo" & " and PK_Turma IN (" & String.Join(", ", idTurmas) & ") and FK_TipoFalta in (5)" &
         " and DataFalta >= @inicio1p and DataFalta < @inicio2p" &
         " group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem " &
         " union select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'FP' Tipo, 2 Periodo, C_MatrizCurricular.Ordem" &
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
         " where AnoLectivo = " & " @anoLetivo" & " and PK_Turma IN (" & String.Join(", ", idTurmas) & ") and FK_TipoFalta in (5)" &
         " and DataFalta >= @inicio2p and DataFalta < @inicio3p" &
         " group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem " &
         " union select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, 'FP' Tipo, 3 Periodo, C_MatrizCurricular.Ordem" &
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
         " where AnoLectivo = " & " @anoLetivo" & " and PK_Turma IN (" & String.Join(", ", idTurmas) & ") and FK_TipoFalta in (5)" &
         " and DataFalta between @inicio3p and @fim3p" &
         " group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, C_MatrizCurricular.Ordem " &
         " order by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_MatrizCurricular.Ordem "

    ' The dates are passed through .Date, which drops their time part, so with the half-open
    ' bounds the whole day of inicio2p belongs to period 2, not period 1. anoLetivo comes from the
    ' instance, not from the arguments.
    Dim dt As DataTable = SQL.Q(BdItem.Profissional, sqlText, SQL.Parameter("anoLetivo", anoLetivo),
                                SQL.Parameter("inicio1p", inicio1p.Date),
                                SQL.Parameter("inicio2p", inicio2p.Date),
                                SQL.Parameter("inicio3p", inicio3p.Date),
                                SQL.Parameter("fim3p", fim3p.Date))

    Dim strID As String

    Dim sName As String

    Dim cInfo1Disciplina As GraphCache.Info
    Dim cInfo1Periodo As GraphCache.Info

    ' Each row adds its count to two series of the matching class: one keyed by subject sigla and
    ' one keyed by period.
    For Each r As DataRow In dt.Rows

      ' Rebuilds the school-level class name from the row so it can be compared with
      ' nomeTurmaEscola; a missing group or year falls back to 0.
      strID = DataGeneratorDT.BuildClassName(
          r.Try("FK_EscolaAgrupamento", CInt(0)),
          r.Try("FK_Ano", CInt(0)),
          r.Try("Designacao"), True)

      ' The row is attributed to the first class in lTurmas whose nomeTurmaEscola equals the
      ' rebuilt name.
      Dim currTurma = Me.data.lTurmas.Find(Function(t) t.nomeTurmaEscola.Equals(strID))


      sName = r.Try("Sigla")

      ' Period series are named by the period number plus " P", so Periodo 2 gives "2 P".
      Dim momento As String = r.Try("Periodo") & " P"

      'abs por disciplina
      cInfo1Disciplina = currTurma.dataSourceAbsentismoPorDisciplina.Find(Function(cI1) cI1.SerieName.Equals(sName))

      ' A new series always gets both the "F" and "FP" keys, with the row's Tipo carrying the
      ' count and the other key 0, so the Else branch can later add to either key. Example: MAT F
      ' 3 creates {F:3, FP:0}, then MAT FP 2 gives {F:3, FP:2}, then MAT F 4 from another period
      ' gives {F:7, FP:2}.
      If cInfo1Disciplina Is Nothing Then
        Dim infoNew As New Dictionary(Of String, Double)
        infoNew.Add("F", If(r.Try("Tipo") = "F", CDbl(r.Try("NumFaltas", CInt(0))), 0))
        infoNew.Add("FP", If(r.Try("Tipo") = "FP", CDbl(r.Try("NumFaltas", CInt(0))), 0))

        currTurma.dataSourceAbsentismoPorDisciplina.Add(
          New GraphCache.Info With {.SerieName = sName, .DicValues = infoNew})
      Else
        ' The subject series sums across all periods, since its SerieName is only the sigla.
        cInfo1Disciplina.DicValues.Item(r.Try("Tipo")) += CDbl(r.Try("NumFaltas", CInt(0)))
      End If

      'abs por periodo
      cInfo1Periodo = currTurma.dataSourceAbsentismoPorPeriodo.Find(Function(cI1) cI1.SerieName.Equals(momento))

      ' The period series sums every subject of the class in that period. Example: MAT F 3 and POR
      ' F 5 in period 1 give "1 P" {F:8, FP:0}.
      If cInfo1Periodo Is Nothing Then
        Dim infoNew As New Dictionary(Of String, Double)
        infoNew.Add("F", If(r.Try("Tipo") = "F", CDbl(r.Try("NumFaltas", CInt(0))), 0))
        infoNew.Add("FP", If(r.Try("Tipo") = "FP", CDbl(r.Try("NumFaltas", CInt(0))), 0))

        currTurma.dataSourceAbsentismoPorPeriodo.Add(
          New GraphCache.Info With {.SerieName = momento, .DicValues = infoNew})
      Else
        ' se já estiver há apenas que atualizar o valor para o periodo (ex.: dia só tem dois pedriodos de aulas)

        cInfo1Periodo.DicValues.Item(r.Try("Tipo")) = cInfo1Periodo.DicValues.Item(r.Try("Tipo")) + CDbl(r.Try("NumFaltas", CInt(0)))

      End If

    Next
  End Sub

  ''' <summary>
  ''' Does the same accumulation as the term-based overload, but takes its windows from the given
  ''' moments. Each moment's Id is carried through the query so that its DesignacaoCurta can name
  ''' the period series.
  ''' </summary>
  Private Sub GetFaltasTurmasProfissionalTurmas(momentos As List(Of OrganizacaoPeriodo))
    Dim idTurmas = Me.data.lTurmas.Where(Function(t) t.profissional).Select(Function(t) t.idTurma).Distinct

    If idTurmas.Count = 0 Then Exit Sub

    Dim sqlText As String

    ' FormatWith fills the placeholders for each call: {0} is the moment Id, {1} and {2} are start
    ' and end dates written into the text as quoted literals, {3} is the Tipo label and {4} is the
    ' FK_TipoFalta list. BETWEEN includes both ends, unlike the half-open windows of the other
    ' overload, which is why each end date is pulled back to the day before the next moment
    ' starts.
    sqlText = "select M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla, count(PK_LinhaMatriculaFalta) NumFaltas, '{3}' Tipo, {0} Momento, C_MatrizCurricular.Ordem " &
        "from M_Matricula " &
        "join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
        "join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
        " join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta" &
        " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
        " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
        " join M_Turma on FK_Turma = PK_Turma" &
        " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular" &
        " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular" &
        " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
        " where AnoLectivo = " & " @anoLetivo" & " and PK_Turma IN (" & String.Join(", ", idTurmas) & ") " &
        " and FK_TipoFalta in ({4})" &
        " and DataFalta between '{1}' and '{2}'" &
        " group by M_Turma.FK_EscolaAgrupamento, M_Turma.FK_Ano, M_Turma.Designacao, C_Disciplina.Sigla , C_MatrizCurricular.Ordem "

    ' Every query result ends up in the first table of this DataSet. Constraint checking is off,
    ' so merging rows from many queries with the same columns is not checked against keys or
    ' uniqueness.
    Dim ds As New DataSet With {.EnforceConstraints = False}

    For Each m As OrganizacaoPeriodo In momentos

      ' True when at least one moment in the list starts later than m.
      Dim lastMomento As Boolean = momentos.Any(Function(m2) m2.Inicio > m.Inicio)

      Dim endDate As Date = m.Fim

      ' The range ends the day before the Inicio of the first later-starting moment in list order,
      ' so momentos must be sorted by Inicio for that to be the next moment. The latest moment
      ' keeps its own Fim. Example: moments A, B, C in start order give A.Inicio to the day before
      ' B.Inicio, B.Inicio to the day before C.Inicio and C.Inicio to C.Fim.
      If lastMomento Then endDate = momentos.FirstOrDefault(Function(m2) m2.Inicio > m.Inicio).Inicio.AddDays(-1)

      ' The first query creates table 0, and every later result, including the FP query of the
      ' same moment, is merged into it. Example: three moments run six queries into one table.
      If ds.Tables.Count = 0 Then
        ds.Tables.Add(
            SQL.Q(BdItem.Profissional, sqlText.FormatWith(m.Id, m.Inicio.ToSqlDate, endDate.ToSqlDate, "F", "1, 4"),
                        SQL.Parameter("anoLetivo", anoLetivo)))
        ' Runs the second query for the same window and Id, counting type 5 rows under the 'FP'
        ' label.
        ds.Tables(0).Merge(
            SQL.Q(BdItem.Profissional, sqlText.FormatWith(m.Id, m.Inicio.ToSqlDate, endDate.ToSqlDate, "FP", "5"),
                        SQL.Parameter("anoLetivo", anoLetivo)))
      Else

        ' On later moments both queries merge into the existing table, so rows from every moment
        ' sit together before accumulation starts.
        ds.Tables(0).Merge(
            SQL.Q(BdItem.Profissional, sqlText.FormatWith(m.Id, m.Inicio.ToSqlDate, endDate.ToSqlDate, "F", "1, 4"),
                        SQL.Parameter("anoLetivo", anoLetivo)))
        ds.Tables(0).Merge(
            SQL.Q(BdItem.Profissional, sqlText.FormatWith(m.Id, m.Inicio.ToSqlDate, endDate.ToSqlDate, "FP", "5"),
                        SQL.Parameter("anoLetivo", anoLetivo)))
      End If

    Next

    Dim strID As String

    Dim sName As String

    Dim cInfo1Disciplina As GraphCache.Info
    Dim cInfo1Periodo As GraphCache.Info

    ' Each merged row carries its moment Id in Momento rather than a period number; below it is
    ' mapped back to the moment's short designation.
    For Each r As DataRow In ds.Tables(0).Rows

      ' Uses the same class-name rebuild as the other overload, so both overloads attribute rows
      ' to classes the same way.
      strID = DataGeneratorDT.BuildClassName(
          r.Try("FK_EscolaAgrupamento", CInt(0)),
          r.Try("FK_Ano", CInt(0)),
          r.Try("Designacao"), True)

      Dim currTurma = Me.data.lTurmas.Find(Function(t) t.nomeTurmaEscola.Equals(strID))


      sName = r.Try("Sigla")
      Dim momento As Integer = r.Try("Momento", CInt(0))

      ' The period series is named by the DesignacaoCurta of the first moment in the list with the
      ' row's Id.
      Dim strMomento As String = momentos.FirstOrDefault(Function(m) m.Id = momento).DesignacaoCurta

      'abs por disciplina
      cInfo1Disciplina = currTurma.dataSourceAbsentismoPorDisciplina.Find(Function(cI1) cI1.SerieName.Equals(sName))

      ' As in the other overload, a new series is created with both keys so that later rows of
      ' either Tipo can add to it.
      If cInfo1Disciplina Is Nothing Then
        Dim infoNew As New Dictionary(Of String, Double)
        infoNew.Add("F", If(r.Try("Tipo") = "F", CDbl(r.Try("NumFaltas", CInt(0))), 0))
        infoNew.Add("FP", If(r.Try("Tipo") = "FP", CDbl(r.Try("NumFaltas", CInt(0))), 0))

        currTurma.dataSourceAbsentismoPorDisciplina.Add(
          New GraphCache.Info With {.SerieName = sName, .DicValues = infoNew})
      Else
        ' The subject series sums across all moments, since its SerieName is only the sigla.
        cInfo1Disciplina.DicValues.Item(r.Try("Tipo")) += CDbl(r.Try("NumFaltas", CInt(0)))
      End If

      'abs por periodo
      cInfo1Periodo = currTurma.dataSourceAbsentismoPorPeriodo.Find(Function(cI1) cI1.SerieName.Equals(strMomento))

      ' There is one series per moment designation, and it sums every subject of the class within
      ' that moment.
      If cInfo1Periodo Is Nothing Then
        Dim infoNew As New Dictionary(Of String, Double)
        infoNew.Add("F", If(r.Try("Tipo") = "F", CDbl(r.Try("NumFaltas", CInt(0))), 0))
        infoNew.Add("FP", If(r.Try("Tipo") = "FP", CDbl(r.Try("NumFaltas", CInt(0))), 0))

        currTurma.dataSourceAbsentismoPorPeriodo.Add(
          New GraphCache.Info With {.SerieName = strMomento, .DicValues = infoNew})
      Else
        ' se já estiver há apenas que atualizar o valor para o periodo (ex.: dia só tem dois pedriodos de aulas)

        cInfo1Periodo.DicValues.Item(r.Try("Tipo")) = cInfo1Periodo.DicValues.Item(r.Try("Tipo")) + CDbl(r.Try("NumFaltas", CInt(0)))

      End If

    Next
  End Sub

#End Region

End Class
