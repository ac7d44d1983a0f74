' Fills two percentage charts on a class dashboard: success, and quality of success. The class is
' identified by school, year and designation. Each metric has two overloads. One counts Avaliacao
' grades per assessment moment, running a query pair for each moment and merging the results. The
' other reads three fixed term columns of M_LinhaMatriculaNotas through a three-branch UNION. In
' all four, a positive count and a complementary negative count come back as separate DataTables,
' are paired by moment or term, become positive*100/(positive+negative), and are stored as the "%"
' value of a named GraphCache.Info series in a dto list.
Imports InovarMais.Core
Imports InovarMais.Core.Extensions.Data
Imports InovarDal.IdentOrmModel

Partial Public Class DataGeneratorDT

#Region "Sucesso por disciplina"
        ''' <summary>
        ''' Per-moment success: for each OrganizacaoPeriodo it counts grades scoring at least 50 out
        ''' of 100 against those below 50. It then writes one success series per moment into
        ''' dto.dataSourceSucesso, named by the moment's DesignacaoCurta.
        ''' </summary>
        Private Sub GetSucesso(ByVal dto As DashBoardDT, t As Turma, momentos As List(Of OrganizacaoPeriodo))
            ' Professional classes leave dto untouched, so their charts get no series from this
            ' method.
            If (t.eProfissional) Then Return '#Não necessário

            ' Both tables start as Nothing and are created by the first moment's query; later
            ' moments are merged into them.
            Dim dtsPos As DataTable = Nothing
            Dim dtsNeg As DataTable = Nothing

            ' Shared by every query in the loop. Only the moment Id is added per call. anoLetivo
            ' comes from the class-level field, and Now.Date keeps enrolments whose situation date
            ' is empty or later than today.
            Dim param = {
                SQL.Parameter("anoLetivo", anoLetivo),
                SQL.Parameter("Now", Now.Date),
                SQL.Parameter("idEscola", t.idEscola),
                SQL.Parameter("idAno", t.idAno),
                SQL.Parameter("designacao", t.designacao)
                }

            ' Two round trips per moment. Three moments mean six queries, each returning a single
            ' count row, because an aggregate without GROUP BY yields one row even when nothing
            ' matches.
            For Each momento In momentos

                ' The moment Id is written into the select list as a literal Momento column, so
                ' merged rows stay tagged with their moment. The filter itself still uses the @Id
                ' parameter. A grade whose maximobase100 is NULL fails both the >= 50 test here
                ' and the < 50 test below, so it is counted in neither.
                Dim strSqlPos As String = "select count(a.Id) Positivas, " + CStr(momento.Id) + " Momento from M_Turma  t join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join Avaliacao a on pk_matricula = a.matricula and t.anolectivo = a.anolectivo join AvaliacaoNotas n on a.NotaId = n.Id where t.AnoLectivo = @anoLetivo and n.maximobase100 >= 50 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and t.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao and momento = @Id "
                ' Merge on a table without a primary key appends rows. After the loop, dtsPos
                ' holds one row per moment in loop order.
                If dtsPos Is Nothing Then
                    dtsPos = SQL.Q([Shared].BdItem.RoundTable, strSqlPos, SQL.Parameter("Id", momento.Id), param)
                Else
                    dtsPos.Merge(SQL.Q([Shared].BdItem.RoundTable, strSqlPos, SQL.Parameter("Id", momento.Id), param))
                End If

                ' Mirror of the positive query with the score test inverted. The negative column
                ' is named Negativas so it can be looked up separately below.
                Dim strSqlNeg As String = "select count(a.Id) Negativas, " + CStr(momento.Id) + " Momento from M_Turma  t join M_Matricula on PK_Turma = M_Matricula.FK_Turma  join Avaliacao a on pk_matricula = a.matricula and t.anolectivo = a.anolectivo join AvaliacaoNotas n on a.NotaId = n.Id where t.AnoLectivo = @anoLetivo and n.maximobase100 < 50 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and t.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao and momento = @Id"
                If dtsNeg Is Nothing Then
                    dtsNeg = SQL.Q([Shared].BdItem.RoundTable, strSqlNeg, SQL.Parameter("Id", momento.Id), param)
                Else
                    dtsNeg.Merge(SQL.Q([Shared].BdItem.RoundTable, strSqlNeg, SQL.Parameter("Id", momento.Id), param))
                End If

            Next

            ' Driven by the positive table. A moment gets a series as long as its positive row
            ' exists, even when its positive count is zero.
            For Each dr As DataRow In dtsPos.Rows

                ' The moment Id is kept as a string because it is reused to look up the moment and
                ' is concatenated into the DataTable.Select filter below.
                Dim idMomento As String = dr.Try("Momento")
                ' Recovers the OrganizacaoPeriodo the row came from, so the series can be named by
                ' its short designation instead of its Id.
                Dim momentoInfo As OrganizacaoPeriodo = momentos.FirstOrDefault(Function(a) a.Id = idMomento)

                Dim designacaoMomento As String = momentoInfo.DesignacaoCurta
                Dim positivo As Integer = dr.Try("Positivas", 0)
                Dim negativo As Integer = 0

                ' DataTable.Select with an expression such as "Momento = 3" finds the negative
                ' count produced for the same moment in the loop above.
                Dim drC = dtsNeg.Select("Momento = " + idMomento)

                ' When no matching negative row is found, negativo stays 0 and the moment shows
                ' 100 percent.
                If drC.Length > 0 Then
                    negativo = drC.First().Try("Negativas", 0)
                End If

                ' The VB / operator always produces a Double, so no integer truncation happens.
                ' For example, 18 positive and 6 negative give 1800/24 = 75.0. With both counts at
                ' 0 the result is NaN rather than an exception.
                Dim value As Double = (positivo * 100) / (positivo + negativo)

                ' Series are matched by name, so a second call for the same moment replaces the
                ' stored value instead of adding a duplicate entry.
                Dim notaSearch = dto.dataSourceSucesso.Find(Function(a) a.SerieName = designacaoMomento)
                ' A new series carries a single-entry dictionary keyed "%", which holds the
                ' percentage.
                If notaSearch Is Nothing Then
                    Dim ht As New Dictionary(Of String, Double)
                    ht("%") = value
                    Dim inf As New GraphCache.Info With {.SerieName = designacaoMomento, .DicValues = ht}
                    dto.dataSourceSucesso.Add(inf)
                Else
                    ' An existing series keeps any other dictionary keys; only "%" is overwritten.
                    notaSearch.DicValues("%") = value
                End If

            Next

        End Sub
        ''' <summary>
        ''' Adicionar a dto.dataSourceSucesso o sucesso por disciplinas
        ''' </summary>
        ''' <param name="dto"></param>
        ''' <param name="t"></param>
        Private Sub GetSucesso(ByVal dto As DashBoardDT, ByVal t As Turma)
            ' Term-based variant: it reads the pass flags Nota1PPositiva, Nota2PPositiva and
            ' Nota3PPositiva of each enrolment line. A non-zero flag counts as positive and zero
            ' counts as negative. The series are named "1 P", "2 P" and "3 P".
            If (t.eProfissional) Then Return '#Não necessário

            Dim param = {
                    SQL.Parameter("anoLetivo", anoLetivo),
                    SQL.Parameter("Now", Now.Date),
                    SQL.Parameter("idEscola", t.idEscola),
                    SQL.Parameter("idAno", t.idAno),
                    SQL.Parameter("designacao", t.designacao)
                   }

            ' The three UNION branches differ only in the term column and in the literal Periodo
            ' 1, 2 or 3. The distinct Periodo value keeps UNION from collapsing rows whose counts
            ' happen to be equal. A NULL flag fails both <> 0 and = 0 and is not counted on either
            ' side.
            Dim strSqlPos As String = "select count(Nota1PPositiva) Positivas, 1 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1PPositiva <> 0 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota2PPositiva) Positivas, 2 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2PPositiva <> 0 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota3PPositiva) Positivas, 3 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3PPositiva <> 0 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
            ' No per-call parameter is needed here, so SQL.EmptyParam fills the slot that the
            ' moment overload uses for @Id.
            Dim dtsPos As DataTable = SQL.Q([Shared].BdItem.RoundTable, strSqlPos, SQL.EmptyParam, param)

            ' Same structure as the positive query, with each flag tested for = 0.
            Dim strSqlNeg As String = "select count(Nota1PPositiva) Negativas, 1 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1PPositiva = 0 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota2PPositiva) Negativas, 2 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2PPositiva = 0 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota3PPositiva) Negativas, 3 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3PPositiva = 0 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
            Dim dtsNeg As DataTable = SQL.Q([Shared].BdItem.RoundTable, strSqlNeg, SQL.EmptyParam, param)

            ' Always three rows, one per term, because every UNION branch is an ungrouped count.
            For Each dr As DataRow In dtsPos.Rows

                ' The term number is read back as text and is used both for the series name and
                ' for the Select filter.
                Dim periodo As String = dr.Try("Periodo")
                ' Term 2, for example, becomes the series name "2 P".
                Dim key As String = periodo + " P"

                Dim positivo As Integer = dr.Try("Positivas", 0)
                Dim negativo As Integer = 0

                ' Pairs the positive row with the negative row of the same term. A missing match
                ' leaves negativo at 0.
                Dim drC = dtsNeg.Select("Periodo = " + periodo)

                If drC.Length > 0 Then
                    negativo = drC.First().Try("Negativas", 0)
                End If

                ' Same formula as the moment variant. For example, 20 positive and 5 negative give
                ' 2000/25 = 80.0.
                Dim value As Double = (positivo * 100) / (positivo + negativo)

                ' Writes to the same dataSourceSucesso list as the moment overload, but under "n
                ' P" names, so the two overloads do not overwrite each other's series unless a
                ' moment's DesignacaoCurta equals one of these names.
                Dim notaSearch = dto.dataSourceSucesso.Find(Function(a) a.SerieName = key)
                If notaSearch Is Nothing Then
                    Dim ht As New Dictionary(Of String, Double)
                    ht("%") = value
                    Dim inf As New GraphCache.Info With {.SerieName = key, .DicValues = ht}
                    dto.dataSourceSucesso.Add(inf)
                Else
                    notaSearch.DicValues("%") = value
                End If

            Next

        End Sub
#End Region

#Region "Qualidade Sucesso"
        ''' <summary>
        ''' Adicionar a dto.qualidadeSucesso qualidadeSucesso exclusivamente pelo DT
        ''' </summary>
        ''' <param name="dto"></param>
        ''' <param name="t"></param>
        Private Sub GetQualidadeSucesso(ByVal dto As DashBoardDT, t As Turma, momentos As List(Of OrganizacaoPeriodo))
            ' Quality counts only top grades as positive. Every other graded value counts as
            ' negative. Results go to dto.dataSourceQualidadeSucesso, one series per moment.
            If (t.eProfissional) Then Return '#Não necessário
            Dim dtsPos As DataTable = Nothing
            Dim dtsNeg As DataTable = Nothing

            Dim param = {
                SQL.Parameter("anoLetivo", anoLetivo),
                SQL.Parameter("Now", Now.Date),
                SQL.Parameter("idEscola", t.idEscola),
                SQL.Parameter("idAno", t.idAno),
                SQL.Parameter("designacao", t.designacao)
                }

            ' Holds a SQL IN list that is pasted directly into both queries. It is chosen from
            ' fixed literals only, never from input.
            Dim notas As String = ""

            '10-2º Ciclo e 3º Ciclo = '8', '9', '10', '11', '12', '13', '14', '15', '16', '17', '18', '19', '20'
            '15-Profissional = '10', '11', '12', '13', '14', '15', '16', '17', '18', '19', '20' 
            '7-Ensino Secundário = '10', '11', '12', '13', '14', '15', '16', '17', '18', '19', '20'
            '13-EA Ensino Secundário = '10', '11', '12', '13', '14', '15', '16', '17', '18', '19', '20'
            '14-EA 3º Ciclo = '1º','2º','3º','4º'       '17', '18', '19', '20'
            '15-EA 2º Ciclo = '1º','2º','3º','4º'       '17', '18', '19', '20'
            '16-EA 1º Ciclo = '1º','2º','3º','4º'       '17', '18', '19', '20'

            If {14, 15, 16}.Contains(t.idAno) Then
                ' For idAno 14, 15 or 16, only the values '17' to '20' count as quality grades.
                notas = "'17', '18', '19', '20'"
            Else
                ' For every other year, only the values '4' and '5' count as quality grades.
                notas = "'4', '5'"
            End If

            ' Same per-moment query and merge pattern as GetSucesso, so dtsPos and dtsNeg each end
            ' up with one row per moment.
            For Each momento In momentos

                ' The grade is matched on n.valor as text rather than on the 0 to 100 scale. This
                ' is why the IN list is made of quoted strings.
                Dim strSqlPos As String = "select count(a.Id) Positivas, " + CStr(momento.Id) + " Momento from M_Turma  t join M_Matricula on PK_Turma = M_Matricula.FK_Turma join Avaliacao a on pk_matricula = a.matricula and t.anolectivo = a.anolectivo join AvaliacaoNotas n on a.NotaId = n.Id where t.AnoLectivo = @anoLetivo and n.valor IN (" + notas + ") and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and t.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao and momento = @Id"
                If dtsPos Is Nothing Then
                    dtsPos = SQL.Q([Shared].BdItem.RoundTable, strSqlPos, SQL.Parameter("Id", momento.Id), param)
                Else
                    dtsPos.Merge(SQL.Q([Shared].BdItem.RoundTable, strSqlPos, SQL.Parameter("Id", momento.Id), param))
                End If

                ' NOT IN the same list makes positive and negative complementary for every
                ' non-NULL valor. A NULL valor satisfies neither and is dropped from both counts.
                Dim strSqlNeg As String = "select count(a.Id) Negativas, " + CStr(momento.Id) + " Momento from M_Turma  t join M_Matricula on PK_Turma = M_Matricula.FK_Turma join Avaliacao a on pk_matricula = a.matricula and t.anolectivo = a.anolectivo join AvaliacaoNotas n on a.NotaId = n.Id where t.AnoLectivo = @anoLetivo and n.valor NOT IN (" + notas + ") and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and t.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao and momento = @Id"
                If dtsNeg Is Nothing Then
                    dtsNeg = SQL.Q([Shared].BdItem.RoundTable, strSqlNeg, SQL.Parameter("Id", momento.Id), param)
                Else
                    dtsNeg.Merge(SQL.Q([Shared].BdItem.RoundTable, strSqlNeg, SQL.Parameter("Id", momento.Id), param))
                End If

            Next

            ' The pairing and percentage steps repeat those in GetSucesso. For example, 4 top
            ' grades out of 16 give 400/16 = 25.0.
            For Each dr As DataRow In dtsPos.Rows

                Dim idMomento As String = dr.Try("Momento")
                Dim momentoInfo As OrganizacaoPeriodo = momentos.FirstOrDefault(Function(a) a.Id = idMomento)

                Dim designacaoMomento As String = momentoInfo.DesignacaoCurta
                Dim positivo As Integer = dr.Try("Positivas", 0)
                Dim negativo As Integer = 0

                ' Looks up the negative count tagged with the same moment literal.
                Dim drC = dtsNeg.Select("Momento = " + idMomento)

                If drC.Length > 0 Then
                    negativo = drC.First().Try("Negativas", 0)
                End If

                ' 0 negatives give 100; 0 positives with some negatives give 0; both at 0 give
                ' NaN.
                Dim value As Double = (positivo * 100) / (positivo + negativo)

                ' Matched by moment short name in the quality list, so repeat calls refresh the
                ' value in place.
                Dim notaSearch = dto.dataSourceQualidadeSucesso.Find(Function(a) a.SerieName = designacaoMomento)
                If notaSearch Is Nothing Then
                    Dim ht As New Dictionary(Of String, Double)
                    ht("%") = value
                    Dim inf As New GraphCache.Info With {.SerieName = designacaoMomento, .DicValues = ht}
                    dto.dataSourceQualidadeSucesso.Add(inf)
                Else
                    notaSearch.DicValues("%") = value
                End If

            Next

        End Sub
        ''' <summary>
        ''' Adicionar a dto.qualidadeSucesso qualidadeSucesso exclusivamente pelo DT
        ''' </summary>
        ''' <param name="dto"></param>
        ''' <param name="t"></param>
        Private Sub GetQualidadeSucesso(ByVal dto As DashBoardDT, t As Turma)
            ' Term-based quality variant. The year decides between two fully written query pairs
            ' instead of a shared IN list. Positives and negatives are tested on Nota1P, Nota2P
            ' and Nota3P, while the counted column is still the matching NotaNPPositiva flag, so
            ' lines where that flag is NULL are not counted.
            If (t.eProfissional) Then Return '#Não necessário

            Dim strSqlPos As String = ""
            Dim strSqlNeg As String = ""
            Dim param = {
                    SQL.Parameter("anoLetivo", anoLetivo),
                    SQL.Parameter("Now", Now.Date),
                    SQL.Parameter("idEscola", t.idEscola),
                    SQL.Parameter("idAno", t.idAno),
                    SQL.Parameter("designacao", t.designacao)
                   }

            '10-2º Ciclo e 3º Ciclo = '8', '9', '10', '11', '12', '13', '14', '15', '16', '17', '18', '19', '20'
            '15-Profissional = '10', '11', '12', '13', '14', '15', '16', '17', '18', '19', '20' 
            '7-Ensino Secundário = '10', '11', '12', '13', '14', '15', '16', '17', '18', '19', '20'
            '13-EA Ensino Secundário = '10', '11', '12', '13', '14', '15', '16', '17', '18', '19', '20'
            '14-EA 3º Ciclo = '1º','2º','3º','4º'       '17', '18', '19', '20'
            '15-EA 2º Ciclo = '1º','2º','3º','4º'       '17', '18', '19', '20'
            '16-EA 1º Ciclo = '1º','2º','3º','4º'       '17', '18', '19', '20'

            If {14, 15, 16}.Contains(t.idAno) Then 'EA
                ' The extra FK_Ano IN (14, 15, 16) condition agrees with the branch test and with
                ' FK_Ano = @idAno, so it filters nothing further. The top band is '17' to '20',
                ' matching the moment overload.
                strSqlPos = "select count(Nota1PPositiva) Positivas, 1 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1P IN ('17', '18', '19', '20') and M_Turma.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota2PPositiva) Positivas, 2 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2P IN ('17', '18', '19', '20') and M_Turma.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota3PPositiva) Positivas, 3 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3P IN ('17', '18', '19', '20') and M_Turma.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
                strSqlNeg = "select count(Nota1PPositiva) Negativas, 1 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1P not IN ('17', '18', '19', '20') and M_Turma.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota2PPositiva) Negativas, 2 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2P not IN ('17', '18', '19', '20') and M_Turma.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota3PPositiva) Negativas, 3 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3P not IN ('17', '18', '19', '20') and M_Turma.FK_Ano in (14, 15, 16)  and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
            Else
                ' For all other years the quality band is '4' or '5'. NOT IN on the negative side
                ' makes the two queries complementary for every non-NULL term grade.
                strSqlPos = "select count(Nota1PPositiva) Positivas, 1 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1P IN ('4', '5') and M_Turma.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota2PPositiva) Positivas, 2 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2P IN ('4', '5') and M_Turma.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota3PPositiva) Positivas, 3 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3P IN ('4', '5') and M_Turma.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
                strSqlNeg = "select count(Nota1PPositiva) Negativas, 1 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1P not IN ('4', '5') and M_Turma.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota2PPositiva) Negativas, 2 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2P not IN ('4', '5') and M_Turma.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao union select count(Nota3PPositiva) Negativas, 3 Periodo from M_Turma join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3P not IN ('4', '5') and M_Turma.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)  and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
            End If

            ' Both queries are executed only after the branch has set them, so neither string is
            ' still empty here.
            Dim dtsPos As DataTable = SQL.Q([Shared].BdItem.RoundTable, strSqlPos, SQL.EmptyParam, param)
            Dim dtsNeg As DataTable = SQL.Q([Shared].BdItem.RoundTable, strSqlNeg, SQL.EmptyParam, param)

            ' Three rows, one per term, paired with the negative table by the Periodo literal.
            For Each dr As DataRow In dtsPos.Rows

                Dim periodo As String = dr.Try("Periodo")
                Dim key As String = periodo + " P"

                Dim positivo As Integer = dr.Try("Positivas", 0)
                Dim negativo As Integer = 0

                ' Select builds a filter expression such as "Periodo = 1" against the negative
                ' table.
                Dim drC = dtsNeg.Select("Periodo = " + periodo)

                If drC.Length > 0 Then
                    negativo = drC.First().Try("Negativas", 0)
                End If

                ' For example, 6 quality grades and 18 others give 600/24 = 25.0.
                Dim value As Double = (positivo * 100) / (positivo + negativo)

                ' Keyed "1 P" to "3 P" in dataSourceQualidadeSucesso, matching the names
                ' GetSucesso uses in its own list.
                Dim notaSearch = dto.dataSourceQualidadeSucesso.Find(Function(a) a.SerieName = key)
                If notaSearch Is Nothing Then
                    Dim ht As New Dictionary(Of String, Double)
                    ht("%") = value
                    Dim inf As New GraphCache.Info With {.SerieName = key, .DicValues = ht}
                    dto.dataSourceQualidadeSucesso.Add(inf)
                Else
                    notaSearch.DicValues("%") = value
                End If

            Next

        End Sub
#End Region

End Class
