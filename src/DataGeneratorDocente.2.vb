' Computes per-class pass rates for a teacher dashboard and stores them as chart series on the
' classes in data.lTurmas. Each method takes the distinct ids of the non-professional classes,
' runs grouped SQL against BD2 for the current anoLetivo and counts positive and negative grades.
' It then walks the positive-count rows, finds the matching negative count and writes a "%
' positivas" value into a series named after the term or moment. Classes are matched by the name
' DataGeneratorDT.BuildClassName builds from school, year and designation, so every query groups
' on those same three columns. GetQualidadeSucessoTurmas fills dataSourceQualidadeSucesso, and
' both GetSucessoTurmas overloads fill dataSourceSucesso.
Imports InovarDal.IdentOrmModel
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Shared

Partial Public Class DataGeneratorDocente

#Region "Fields"


#End Region


#Region "Private Methods: Qualidade de Sucesso"

    ''' <summary>
    ''' Builds the "quality of success" series, one per moment in momentos, from raw grade values
    ''' stored as text in AvaliacaoNotas.valor.
    ''' </summary>
    Private Sub GetQualidadeSucessoTurmas(momentos As List(Of OrganizacaoPeriodo))
        ' Only non-professional classes are queried; their ids feed the SQL IN list, and Distinct
        ' stops a class listed twice from repeating there.
        Dim turmas = data.lTurmas.Where(Function(t) t.profissional = False).Select(Function(t) t.idTurma).Distinct

        ' With no eligible classes the IN list would be empty and the SQL invalid, so nothing is
        ' queried or changed.
        If turmas.Count = 0 Then Exit Sub

        ' Two positive scales: values 4 and 5 count for years outside 14, 15 and 16, and values 17
        ' to 20 count for years 14, 15 and 16; the {2} placeholder picks which year set a query
        ' covers.
        Dim Positivas = "'4', '5'"
        Dim Positivas2 = "'17', '18', '19', '20'"

        ' Placeholders: {0} moment id (filter and output column), {1} the quoted value list, {2} "
        ' in " or " not in " on FK_Ano, {3} the alias of the count column, {4} " in " for
        ' positives or " not in " for negatives on n.valor.
        Dim sqlBase =
            "select FK_Escola, FK_Ano, Designacao, count(n.Id) {3}, {0} Momento " &
            "from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
            "join Avaliacao a on pk_matricula = a.matricula and t2.anolectivo = a.anolectivo " &
            "join AvaliacaoNotas n on a.NotaId = n.Id " &
            "where T2.AnoLectivo = @anoLetivo " & _
                "and T2.PK_Turma IN (" & String.Join(", ", turmas) & ") " & _
                "and n.valor {4} ({1}) and a.Momento = {0} " & _
                "and T2.FK_Ano {2} (14, 15, 16) " & _
                "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " & _
            "group by FK_Escola, FK_Ano, Designacao "

        ' dt1 gathers positive counts and dt2 negative counts across all moments, with one row per
        ' school, year, designation and moment.
        Dim dt1 As DataTable = Nothing
        Dim dt2 As DataTable = Nothing

        ' Each moment runs four queries, one per scale for positives and for negatives; the FK_Ano
        ' filters make the two scales cover disjoint years, so a class gets at most one positive
        ' row and one negative row per moment.
        For Each p As OrganizacaoPeriodo In momentos
            If dt1 Is Nothing Then
                ' The first result becomes the table and later results are appended with Merge,
                ' which keeps the column layout of the first query.
                dt1 = SQL.Q(BdItem.BD2, sqlBase.FormatWith(p.Id, Positivas, " not in ", "Positivas", " in "),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date))
                dt1.Merge(SQL.Q(BdItem.BD2, sqlBase.FormatWith(p.Id, Positivas2, " in ", "Positivas", " in "),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date)))
            Else
                dt1.Merge(SQL.Q(BdItem.BD2, sqlBase.FormatWith(p.Id, Positivas, " not in ", "Positivas", " in "),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date)))
                dt1.Merge(SQL.Q(BdItem.BD2, sqlBase.FormatWith(p.Id, Positivas2, " in ", "Positivas", " in "),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date)))
            End If

            ' Negatives reuse the same template with the value test reversed, so a year-14 class
            ' with value 12 is counted here under the 17-to-20 scale.
            If dt2 Is Nothing Then
                dt2 = SQL.Q(BdItem.BD2, sqlBase.FormatWith(p.Id, Positivas, " not in ", "Negativas", " not in "),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date))
                dt2.Merge(SQL.Q(BdItem.BD2, sqlBase.FormatWith(p.Id, Positivas2, " in ", "Negativas", " not in "),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date)))
            Else
                dt2.Merge(SQL.Q(BdItem.BD2, sqlBase.FormatWith(p.Id, Positivas, " not in ", "Negativas", " not in "),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date)))
                dt2.Merge(SQL.Q(BdItem.BD2, sqlBase.FormatWith(p.Id, Positivas2, " in ", "Negativas", " not in "),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date)))
            End If
        Next


        ' Only groups with at least one positive grade reach this loop, so a class whose grades in
        ' a moment are all negative gets no series value for it.
        For Each r As DataRow In dt1.Rows
            Dim pkEscola As Integer = r.Try("FK_Escola", 0)
            Dim pkAno As Integer = r.Try("FK_Ano", 0)
            Dim designacao As String = r.Try("Designacao")

            ' The name must match the one stored in nomeTurmaEscola, because that is the only link
            ' between the SQL rows and the in-memory classes.
            Dim nomeTurma As String = DataGeneratorDT.BuildClassName(pkEscola, pkAno, designacao, False)


            ' This method looks the class up but does not add a missing one, unlike the
            ' GetSucessoTurmas overloads.
            Dim t As DashBoardProfessor.Turma = data.lTurmas.Find(Function(o) o.nomeTurmaEscola = nomeTurma)
            Dim momento As String = r.Try("Momento")
            ' The series label is the short name of the moment whose Id equals the moment returned
            ' by the row.
            Dim serieName As String = momentos.FirstOrDefault(Function(m) m.Id = momento).DesignacaoCurta
            Dim nPositivas As Integer = r.Try("Positivas", 0)
            Dim negativas As Integer = 0
            ' Single quotes in the designation are doubled so the DataTable.Select filter string
            ' stays well formed.
            Dim rows As DataRow() = dt2.Select("FK_Escola = " & pkEscola & " AND FK_Ano = " & pkAno & " AND Designacao = '" & Replace(designacao, "'", "''") & "' AND Momento = " & momento)
            If rows.Length > 0 Then
                negativas = rows.First.Try("Negativas", 0)
            End If

            ' Example: 18 positives and 6 negatives give 1800 / 24 = 75. The "/" operator is
            ' floating-point division, so 0 / 0 yields NaN instead of throwing, and the next check
            ' replaces it with 0.
            Dim percentSucesso As Double = (nPositivas * 100) / (nPositivas + negativas)
            If nPositivas + negativas = 0 Then
                percentSucesso = 0
            End If


            ' Upsert by series name: an existing series has its "% positivas" overwritten,
            ' otherwise a new one is added, so repeated runs do not duplicate series.
            Dim value As GraphCache.Info = t.dataSourceQualidadeSucesso.Find(Function(o) o.SerieName = serieName)
            If value Is Nothing Then
                Dim d As New Dictionary(Of String, Double)
                d("% positivas") = percentSucesso
                t.dataSourceQualidadeSucesso.Add(New GraphCache.Info() With {.SerieName = serieName, .DicValues = d})
            Else
                value.DicValues("% positivas") = percentSucesso
            End If

        Next

    End Sub
#End Region


#Region "Private Methods: Sucesso"

    ''' <summary>
    ''' Builds success series for terms 1 to 3 from the per-term positive flags Nota1PPositiva,
    ''' Nota2PPositiva and Nota3PPositiva, not from grade values.
    ''' </summary>
    Private Sub GetSucessoTurmas()
        Dim turmas = data.lTurmas.Where(Function(t) t.profissional = False).Select(Function(t) t.idTurma).Distinct

        If turmas.Count = 0 Then Exit Sub

        ' A flag other than 0 counts as positive; each union branch tags its rows with a literal
        ' term number, so the three branches never merge as duplicates. max(PK_Turma) supplies an
        ' id in case the class has to be created.
        Dim sql1 =
            "select FK_Escola, FK_Ano, Designacao, max(T2.PK_Turma) PK_Turma, count(Nota1PPositiva) Positivas, 1 Periodo " &
            "from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
            "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " &
            "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " &
            "where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & String.Join(", ", turmas) & ") " & _
                "and Nota1PPositiva <> 0 " & _
                "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " & _
            "group by FK_Escola, FK_Ano, Designacao " & _
            "union " & _
            "select FK_Escola, FK_Ano, Designacao, max(T2.PK_Turma) PK_Turma, count(Nota2PPositiva) Positivas, 2 Periodo " &
            "from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
            "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " &
            "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " &
            "where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & String.Join(", ", turmas) & ") " & _
                "and Nota2PPositiva <> 0 " & _
                "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " & _
            "group by FK_Escola, FK_Ano, Designacao " & _
            "union " & _
            "select FK_Escola, FK_Ano, Designacao, max(T2.PK_Turma) PK_Turma, count(Nota3PPositiva) Positivas, 3 Periodo " &
            "from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
            "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " &
            "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " &
            "where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & String.Join(", ", turmas) & ") " & _
                "and Nota3PPositiva <> 0 " & _
                "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " & _
            "group by FK_Escola, FK_Ano, Designacao"

        ' @Data is today's date, so an enrolment counts only while its situation date is null or
        ' still in the future.
        Dim dt1 As DataTable = SQL.Q(BdItem.BD2, sql1, SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Data", Now.Date))

        ' Negatives use the same three branches with the flag equal to 0; there is no PK_Turma
        ' column because these rows are only read for their counts.
        Dim sql2 =
            "select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Negativas, 1 Periodo " &
            "from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
            "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " &
            "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " &
            "where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & String.Join(", ", turmas) & ") " & _
                "and Nota1PPositiva = 0 " & _
                "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " & _
            "group by FK_Escola, FK_Ano, Designacao " & _
            "union " & _
            "select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Negativas, 2 Periodo " &
            "from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
            "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " &
            "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " &
            "where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & String.Join(", ", turmas) & ") " & _
                "and Nota2PPositiva = 0 " & _
                "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " & _
             "group by FK_Escola, FK_Ano, Designacao " & _
             "union " & _
            "select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Negativas, 3 Periodo " &
            "from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
            "join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula " &
            "join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula " &
            "where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & String.Join(", ", turmas) & ") " & _
                "and Nota3PPositiva = 0 " & _
                "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " & _
            "group by FK_Escola, FK_Ano, Designacao"

        Dim dt2 As DataTable = SQL.Q(BdItem.BD2, sql2, SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Data", Now.Date))

        For Each r As DataRow In dt1.Rows
            Dim pkEscola As Integer = r.Try("FK_Escola", 0)
            Dim pkAno As Integer = r.Try("FK_Ano", 0)
            Dim designacao As String = r.Try("Designacao")

            ' The name is built exactly as in the other methods, so a class found here is the same
            ' object the other series attach to.
            Dim nomeTurma As String = DataGeneratorDT.BuildClassName(pkEscola, pkAno, designacao, False)

            Dim t As DashBoardProfessor.Turma = data.lTurmas.Find(Function(o) o.nomeTurmaEscola = nomeTurma)

            ' A class missing from data.lTurmas is created from the grouped PK_Turma and year and
            ' added, so later methods that search by name find it.
            If t Is Nothing Then
                t = New DashBoardProfessor.Turma(r.Try("PK_Turma", 0), False)
                t.nomeTurmaEscola = nomeTurma
                t.idAno = r.Try("FK_Ano", 0)
                data.lTurmas.Add(t)
            End If

            Dim periodo As String = r.Try("Periodo")
            ' Series are labelled with the term number and " P", for example "2 P" for the second
            ' term.
            Dim serieName As String = periodo & " P"
            Dim positivas As Integer = r.Try("Positivas", 0)
            Dim negativas As Integer = 0
            ' The negative count is matched on school, year, designation and term, and stays 0
            ' when that term has no negative row.
            Dim rows As DataRow() = dt2.Select("FK_Escola = " & pkEscola & " AND FK_Ano = " & pkAno & " AND Designacao = '" & Replace(designacao, "'", "''") & "' AND Periodo = " & periodo)
            If rows.Length > 0 Then
                negativas = rows.First.Try("Negativas", 0)
            End If

            ' Example: 20 positives and 5 negatives give 2000 / 25 = 80; with no grades at all the
            ' result is forced to 0.
            Dim percentSucesso As Double = (positivas * 100) / (positivas + negativas)
            If positivas + negativas = 0 Then
                percentSucesso = 0
            End If

            ' Writes into dataSourceSucesso, the same list the moment-based overload fills, and
            ' updates a series that already has this name.
            Dim value As GraphCache.Info = t.dataSourceSucesso.Find(Function(o) o.SerieName = serieName)
            If value Is Nothing Then
                Dim d As New Dictionary(Of String, Double)
                d("% positivas") = percentSucesso
                t.dataSourceSucesso.Add(New GraphCache.Info() With {.SerieName = serieName, .DicValues = d})
            Else
                value.DicValues("% positivas") = percentSucesso
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moment-based version of the success series: a grade is positive when its 0-100 score
    ''' maximobase100 is at least 50, and there is one series per moment in momentos.
    ''' </summary>
    Private Sub GetSucessoTurmas(momentos As List(Of OrganizacaoPeriodo))
        Dim turmas = data.lTurmas.Where(Function(t) t.profissional = False).Select(Function(t) t.idTurma).Distinct

        If turmas.Count = 0 Then Exit Sub

        ' Positive counts: a score of exactly 50 is positive, for example 50 counts here and 49.9
        ' goes to the negative query.
        Dim sqlBase1 =
            "select FK_Escola, FK_Ano, Designacao, max(T2.PK_Turma) PK_Turma, count(n.Id) Positivas, {0} Momento " &
            "from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
            "join Avaliacao a on pk_matricula = a.matricula and t2.anolectivo = a.anolectivo " &
            "join AvaliacaoNotas n on a.NotaId = n.Id " &
            "where t2.AnoLectivo = @anoLetivo " & _
                "and T2.PK_Turma IN (" & String.Join(", ", turmas) & ") " & _
                "and n.maximobase100 >= 50 and a.Momento = {0} " & _
                "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " & _
            "group by FK_Escola, FK_Ano, Designacao "

        ' Negative counts for scores below 50; together with the previous query this splits every
        ' matched grade into exactly one of the two tables.
        Dim sqlBase2 =
            "select FK_Escola, FK_Ano, Designacao, count(n.Id) Negativas, {0} Momento " &
            "from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
            "join Avaliacao a on pk_matricula = a.matricula and t2.anolectivo = a.anolectivo " &
            "join AvaliacaoNotas n on a.NotaId = n.Id " &
            "where t2.AnoLectivo = @anoLetivo " & _
                "and T2.PK_Turma IN (" & String.Join(", ", turmas) & ") " & _
                "and n.maximobase100 < 50 and a.Momento = {0} " & _
                "and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " & _
            "group by FK_Escola, FK_Ano, Designacao "

        Dim dt1 As DataTable = Nothing
        Dim dt2 As DataTable = Nothing

        ' Two queries per moment, with results appended to dt1 and dt2 so that rows from every
        ' moment end up in one table each.
        For Each p As OrganizacaoPeriodo In momentos
            If dt1 Is Nothing Then
                dt1 = SQL.Q(BdItem.BD2, sqlBase1.FormatWith(p.Id),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date))
            Else
                dt1.Merge(SQL.Q(BdItem.BD2, sqlBase1.FormatWith(p.Id),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date)))
            End If

            If dt2 Is Nothing Then
                dt2 = SQL.Q(BdItem.BD2, sqlBase2.FormatWith(p.Id),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date))
            Else
                dt2.Merge(SQL.Q(BdItem.BD2, sqlBase2.FormatWith(p.Id),
                        SQL.Parameter("anoLetivo", anoLetivo),
                        SQL.Parameter("Data", Now.Date)))
            End If
        Next


        ' As above, the positive rows drive the loop, so a moment in which a class has only
        ' negative grades produces no value.
        For Each r As DataRow In dt1.Rows
            Dim pkEscola As Integer = r.Try("FK_Escola", 0)
            Dim pkAno As Integer = r.Try("FK_Ano", 0)
            Dim designacao As String = r.Try("Designacao")

            Dim nomeTurma As String = DataGeneratorDT.BuildClassName(pkEscola, pkAno, designacao, False)

            Dim t As DashBoardProfessor.Turma = data.lTurmas.Find(Function(o) o.nomeTurmaEscola = nomeTurma)

            If t Is Nothing Then
                t = New DashBoardProfessor.Turma(r.Try("PK_Turma", 0), False)
                t.nomeTurmaEscola = nomeTurma
                t.idAno = r.Try("FK_Ano", 0)
                data.lTurmas.Add(t)
            End If

            ' Momento comes back as the moment id the query embedded; it is used both to name the
            ' series and to filter dt2.
            Dim momento As String = r.Try("Momento")
            Dim serieName As String = momentos.FirstOrDefault(Function(m) m.Id = momento).DesignacaoCurta

            Dim positivas As Integer = r.Try("Positivas", 0)
            Dim negativas As Integer = 0
            ' The lookup matches on moment as well as class, so counts from different moments are
            ' never mixed.
            Dim rows As DataRow() = dt2.Select("FK_Escola = " & pkEscola & " AND FK_Ano = " & pkAno & " AND Designacao = '" & Replace(designacao, "'", "''") & "' AND Momento = " & momento)
            If rows.Length > 0 Then
                negativas = rows.First.Try("Negativas", 0)
            End If

            ' Example: 12 positives and 3 negatives give 1200 / 15 = 80; a zero total is reported
            ' as 0.
            Dim percentSucesso As Double = (positivas * 100) / (positivas + negativas)
            If positivas + negativas = 0 Then
                percentSucesso = 0
            End If

            ' Series are keyed by the moment's short name, so running this method again updates
            ' each moment's value in place.
            Dim value As GraphCache.Info = t.dataSourceSucesso.Find(Function(o) o.SerieName = serieName)
            If value Is Nothing Then
                Dim d As New Dictionary(Of String, Double)
                d("% positivas") = percentSucesso
                t.dataSourceSucesso.Add(New GraphCache.Info() With {.SerieName = serieName, .DicValues = d})
            Else
                value.DicValues("% positivas") = percentSucesso
            End If
        Next

    End Sub
#End Region

End Class
