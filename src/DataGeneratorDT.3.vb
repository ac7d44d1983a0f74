' Gathers the data behind one class's dashboard: agenda entries, consultation accesses and several
' absence breakdowns. Each method fills fields or appends chart rows on the given DashBoardDT for
' one Turma. Every method branches on t.eProfissional. When it is true, it queries BdItem.ccp and
' matches the school through M_Turma.FK_EscolaAgrupamento. Otherwise it queries BdItem.gepriv and
' matches through M_Turma.FK_Escola. All queries are filtered by the class-level anoLetivo
' together with idAno and designacao, and student identity data is read from BdItem.Pr. The
' list-filling methods append rather than replace, so calling one twice for the same dto
' duplicates its series.
Imports InovarMais.Core
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Shared
Imports InovarMais.Dal
Partial Public Class DataGeneratorDT


    ''' <summary>
    ''' Sets dto.nMarcacoesAgenda to the number of distinct (Descricao, Data) pairs among the agenda
    ''' rows for this class from the last week. Because the query uses DISTINCT, two agenda rows
    ''' with the same description and date count once.
    ''' </summary>
    Private Sub GetMarcacoesAgenda(ByVal dto As DashBoardDT, ByVal t As Turma)
        Dim query As String
        ' The same split between databases and school columns is repeated in every method of this
        ' class, so a change to one branch usually needs the matching change in the other.
        If t.eProfissional Then
            query = "select distinct Descricao, Data from P_ProfessorAgenda join M_Turma on FK_Turma = PK_Turma where Data > @Now2 and AnoLectivo = @anoLetivo and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
            ' The cutoff is midnight seven days before today, and the comparison is strict. An
            ' entry stamped exactly at that midnight is excluded, while anything later that day or
            ' afterwards is counted.
            dto.nMarcacoesAgenda = SQL.Q(BdItem.ccp, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Now2", Now.Date.AddDays(-7).Date), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao)).Rows.Count
        Else

            query = "select distinct Descricao, Data from P_ProfessorAgenda join M_Turma on FK_Turma = PK_Turma where Data > @Now2 and AnoLectivo = @anoLetivo and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
            dto.nMarcacoesAgenda = SQL.Q(BdItem.gepriv, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Now2", Now.Date.AddDays(-7).Date), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao)).Rows.Count
        End If

    End Sub

    ''' <summary>
    ''' Works in two stages. It first lists the class's student ids from the school database, then
    ''' counts distinct entry records for those ids in D_RegistoDeEntradaConsulta in the Pr
    ''' database. The result goes to dto.nAcessosConsulta.
    ''' </summary>
    Private Sub GetAcessosConsulta(ByVal dto As DashBoardDT, ByVal t As Turma)
        Dim query As String
        Dim rows As DataTable

        Dim alunos As New List(Of Integer)
        If t.eProfissional Then
            ' On this path, students reach the class through OfertaCurricular, OfertaTurno and
            ' LinhaMatricula. The other branch joins M_Matricula directly to M_Turma.
            query = "Select distinct FK_Aluno from M_Turma join M_OfertaCurricular on PK_Turma = FK_Turma join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular join M_LinhaMatricula on PK_OfertaTurno = FK_OfertaTurno join M_Matricula on FK_Matricula = PK_Matricula  where AnoLectivo = @anoLetivo and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao "
            Dim tAlunos As DataTable = SQL.Q(BdItem.ccp, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))
            alunos = tAlunos.Distinct("FK_Aluno")
        Else
            query = "Select distinct FK_Aluno from M_Turma join M_Matricula on PK_Turma = FK_Turma  where AnoLectivo = @anoLetivo and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao"
            Dim tAlunos As DataTable = SQL.Q(BdItem.gepriv, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))
            alunos = tAlunos.Distinct("FK_Aluno")
        End If

        ' An empty list would build "in ()", which SQL rejects, so the method stops here. In that
        ' case dto.nAcessosConsulta keeps whatever value it already had.
        If alunos.Count = 0 Then Exit Sub
        ' The integer ids are joined into the IN list, so ids 12 and 40 produce "IdAluno in (12,
        ' 40)". The ids come from one database and are matched against IdAluno in another.
        query = "select distinct PK_RegistoDeEntradaConsulta from D_RegistoDeEntradaConsulta where IdAluno in (" & String.Join(", ", alunos) & ") and DataEntrada > @Now2 "
        ' Now.AddDays(-7).Date yields the same midnight cutoff as the agenda count, again with a
        ' strict greater-than.
        rows = SQL.Q(BdItem.Pr, query, SQL.Parameter(Of DateTime)("Now2", Now.AddDays(-7).Date))
        dto.nAcessosConsulta = rows.Rows.Count
    End Sub

    ''' <summary>
    ''' Builds one table row per student who has absences with FK_TipoFalta = 3 in this class. Each
    ''' row holds the student's first name, process number, total count, per-discipline breakdown
    ''' and a risk flag, and is appended to dto.dataSourceFaltasDisciplinares.
    ''' </summary>
    Private Sub GetMiniDashFaltasDisciplinares(ByVal dto As DashBoardDT, ByVal t As Turma)
        Dim query As String
        Dim t1 As DataTable
        Dim tAlunos As DataTable
        If t.eProfissional Then
            ' NomeExtenso is aliased to NomeReduzido, so the loop below reads a single column name
            ' whichever branch ran. Designacao is fixed by the filter, so the grouping yields one
            ' row per student and discipline.
            query = "select FK_Aluno, C_Disciplina.NomeExtenso NomeReduzido, count(PK_LinhaMatriculaFalta) NumFaltas " &
                        " from M_Matricula " &
                        "join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                        "join M_LinhaMatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula " &
                        "join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta " &
                        "join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                        " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular  " &
                        " join M_Turma on FK_Turma = PK_Turma " &
                        " join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular " &
                         " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular  " &
                         " join C_Disciplina on FK_Disciplina = PK_Disciplina  " &
                         " where AnoLectivo = @anoLetivo and M_Turma.FK_EscolaAgrupamento = @idEscola" &
                         " and FK_Ano = @idAno and Designacao = @designacao and FK_TipoFalta = 3 " &
                         " group by M_Turma.Designacao, C_Disciplina.NomeExtenso, FK_Aluno "

            t1 = SQL.Q(BdItem.ccp, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))

        Else
            query = "select FK_Aluno, C_Disciplina.NomeReduzido, count(PK_MatriculaFalta) NumFaltas " &
                         " from M_Turma " &
                         " join M_Matricula on PK_Turma = M_Matricula.FK_Turma " &
                         " join M_LinhaMatricula on PK_Matricula = FK_Matricula" &
                         " join M_MatriculaFalta on PK_LinhaMatricula = FK_LinhaMatricula" &
                         " join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno" &
                         " join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                         " join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                         " join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                         " where AnoLectivo = @anoLetivo and M_Turma.FK_Escola = @idEscola" &
                         " and FK_Ano = @idAno and Designacao = @designacao and FK_TipoFalta = 3" &
                         " group by M_Turma.Designacao, C_Disciplina.NomeReduzido, FK_Aluno "

            t1 = SQL.Q(BdItem.gepriv, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))
        End If
        ' Only students with at least one matching absence appear here. Students with none get no
        ' row in the output.
        Dim idsAlunos As List(Of Integer) = t1.Distinct("FK_Aluno")
        If idsAlunos.Count = 0 Then Exit Sub
        ' Names and process numbers for all listed students are fetched from Pr in a single query
        ' and then looked up in memory per student.
        tAlunos = SQL.Q(BdItem.Pr, "select pk_identaluno, nome, numeroprocesso from i_identaluno where pk_identaluno in (" & String.Join(", ", idsAlunos) & ")", SQL.EmptyParam)
        Dim fds As Boolean
        For Each fk_aluno In idsAlunos

            ' The in-memory filter takes the first matching identity row for the student.
            Dim row1() As DataRow = tAlunos.Select("pk_identaluno = " & fk_aluno)
            Dim nome As String = DataRows.Try(row1.First, "nome")
            Dim processo As String = DataRows.Try(row1.First, "numeroprocesso")

            Dim rows() As DataRow = t1.Select("FK_Aluno = " & fk_aluno)
            ' The flag and the accumulators are reset for each student, so values never carry over
            ' from the previous one.
            fds = False
            Dim total As Integer = 0
            Dim disciplinas As String = ""
            For Each row As DataRow In rows
                Dim nf As Integer = DataRows.Try(row, "NumFaltas", 0)
                ' The flag turns on if any single discipline reaches 3 absences, or if the total
                ' reaches 5. For example, counts 2, 2 and 1 total 5, which sets it. Counts 3 and 0
                ' set it through the per-discipline rule. Counts 2 and 2 leave it false.
                If nf >= 3 Then fds = True
                total += nf
                ' Builds text such as "Mat(2); Port(1); ", with every entry, including the last,
                ' followed by "; ".
                disciplinas &= DataRows.Try(row, "NomeReduzido") & "(" & nf & "); "
            Next
            If total >= 5 Then fds = True

            Dim infoAluno As New GraphCache.Info
            ' Text values are wrapped in single quotes, N.º FD stays numeric, and the flag is the
            ' lowercase literal "true" or "false". Only the part of the name before the first
            ' space is shown, so a three-word name yields just its first word.
            infoAluno.DicValues2("Aluno") = "'" & nome.Split(" "c).First & "'"
            infoAluno.DicValues2("Processo") = "'" & processo & "'"
            infoAluno.DicValues2("N.º FD") = total
            infoAluno.DicValues2("Disciplinas das faltas") = "'" & disciplinas & "'"
            infoAluno.DicValues2("Risco proced. disciplinar") = If(fds = True, "true", "false")
            dto.dataSourceFaltasDisciplinares.Add(infoAluno)
        Next

    End Sub

    ''' <summary>
    ''' Counts distinct absences with FK_TipoFalta 1 or 4 for the class, grouped by the SEXO column
    ''' of I_IdentAluno. It adds exactly two series, Masculino and Feminino, to
    ''' dto.dataSourceFaltasPorGenero.
    ''' </summary>
    Private Sub FaltasPorSexo(ByVal dto As DashBoardDT, ByVal t As Turma)
        Dim query As String
        Dim t1 As DataTable
        If t.eProfissional Then
            ' The query runs on the school connection but reads I_IdentAluno from the Pr database
            ' through a name built by SQL.GetBdName. On this path an enrollment counts only with
            ' FK_SituacaoMatricula 1 or 8 and a DataSituacao that is null or after today.
            query = "select SEXO, count(distinct PK_LinhaMatriculaFalta) FaltasPorSexo from M_LinhaMatriculaFalta " &
                    "join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta " &
                    "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                    "join M_Matricula on FK_Matricula = PK_Matricula " &
                    "join " & SQL.GetBdName(BdItem.Pr) & ".dbo.I_IdentAluno on FK_Aluno = PK_IdentAluno " &
                    "join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                    "join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                    "join M_Turma on FK_Turma = PK_Turma " &
                    "where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and FK_SituacaoMatricula in (1, 8) " &
                    "and (DataSituacao is null or DataSituacao > @Now) " &
                    " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                    " group by SEXO"
            t1 = SQL.Q(BdItem.ccp, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Now", Now.Date), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))
        Else
            ' The non-professional filter also accepts FK_SituacaoDaMatricula 6. Because of the
            ' separate OR branch, situation 6 is accepted whatever its date.
            query = "select SEXO, count(distinct PK_MatriculaFalta) FaltasPorSexo from M_MatriculaFalta " &
                    "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                    "join M_Matricula on FK_Matricula = PK_Matricula " &
                    "join " & SQL.GetBdName(BdItem.Pr) & ".dbo.I_IdentAluno on FK_Aluno = PK_IdentAluno " &
                    "join M_Turma on FK_Turma = PK_Turma " &
                    "where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and ((Fk_SituacaoDaMatricula in (1, 8, 6) " &
                    " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)) or (FK_SituacaoDaMatricula = 6)) " &
                    "and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno and Designacao = @designacao " &
                    " group by SEXO "
            t1 = SQL.Q(BdItem.gepriv, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Now", Now.Date), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))

        End If


        ' Only the exact values "F" and "M" are summed. Rows with any other or empty SEXO are
        ' dropped from both totals.
        Dim nFaltasM As Integer = 0
        Dim nFaltasF As Integer = 0
        For Each tem As DataRow In t1.Rows
            Dim sexo As String = DataRows.Try(tem, "SEXO", "")
            If sexo = "F" Then nFaltasF += DataRows.Try(tem, "FaltasPorSexo", 0)
            If sexo = "M" Then nFaltasM += DataRows.Try(tem, "FaltasPorSexo", 0)
        Next

        ' Each series gets its own one-entry dictionary, and both series are always added. With no
        ' matching rows the chart still shows Masculino 0 and Feminino 0.
        Dim dic1 As New Dictionary(Of String, Double)
        Dim dic2 As New Dictionary(Of String, Double)
        dic1.Add("Masculino", nFaltasM)
        dic2.Add("Feminino", nFaltasF)
        dto.dataSourceFaltasPorGenero.Add(New GraphCache.Info With {.SerieName = "Masculino", .DicValues = dic1})
        dto.dataSourceFaltasPorGenero.Add(New GraphCache.Info With {.SerieName = "Feminino", .DicValues = dic2})

    End Sub

    ''' <summary>
    ''' Counts distinct absences with FK_TipoFalta 1 or 4 per discipline name, using the same
    ''' enrollment filters as FaltasPorSexo. It appends one series per discipline to
    ''' dto.dataSourceFaltasPorDisciplina.
    ''' </summary>
    Private Sub FaltasPorDisciplia(ByVal dto As DashBoardDT, ByVal t As Turma)
        Dim query As String
        Dim tfaltasPorDisciplina As DataTable
        If t.eProfissional Then
            ' NomeExtenso is aliased to NomeReduzido so both branches produce the same column name
            ' for the loop below.
            query = "select NomeExtenso NomeReduzido, count(distinct PK_LinhaMatriculaFalta) NFaltas from M_LinhaMatriculaFalta " &
                     "join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta " &
                     "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                     "join M_Matricula on FK_Matricula = PK_Matricula " &
                     "join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                     "join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                     "join M_Turma on FK_Turma = PK_Turma " &
                     "join C_DistribuicaoCurricular on FK_DistribuicaoCurricular = PK_DistribuicaoCurricular " &
                     "join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                     "join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                     "where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and FK_SituacaoMatricula in (1, 8) " &
                     "and (DataSituacao is null or DataSituacao > @Now) " &
                     "and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno " &
                     "and Designacao = @designacao " &
                     "group by NomeExtenso "
            tfaltasPorDisciplina = SQL.Q(BdItem.ccp, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Now", Now.Date), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))

        Else


            ' This path reaches the discipline through OfertaCurricular and C_MatrizCurricular
            ' without C_DistribuicaoCurricular. It groups by the short name directly.
            query = "select NomeReduzido, count(distinct PK_MatriculaFalta) NFaltas from M_MatriculaFalta " &
                     "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                     "join M_Matricula on FK_Matricula = PK_Matricula " &
                     "join M_Turma on FK_Turma = PK_Turma " &
                     "join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                     "join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                     "join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                    "join C_Disciplina on FK_Disciplina = PK_Disciplina " &
                    "where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) " &
                    "and ((Fk_SituacaoDaMatricula in (1, 8, 6)  and (DataSituacaoDaMatricula is null " &
                    "or DataSituacaoDaMatricula > @Now)) or (FK_SituacaoDaMatricula = 6)) and M_Turma.FK_Escola = @idEscola " &
                    "and FK_Ano = @idAno and Designacao = @designacao " &
                     " group by NomeReduzido "
            tfaltasPorDisciplina = SQL.Q(BdItem.gepriv, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Now", Now.Date), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))

        End If

        ' Disciplines without any matching absence return no row, so they get no series at all,
        ' not a zero one.
        For Each tfd As DataRow In tfaltasPorDisciplina.Rows
            Dim dic As New Dictionary(Of String, Double)
            ' The discipline name serves both as the dictionary key and as the series name. The
            ' GROUP BY on that name keeps the keys unique within one call.
            dic.Add(DataRows.Try(tfd, "NomeReduzido"), DataRows.Try(tfd, "NFaltas", 0))
            dto.dataSourceFaltasPorDisciplina.Add(New GraphCache.Info With {.SerieName = DataRows.Try(tfd, "NomeReduzido"), .DicValues = dic})
        Next
    End Sub

    ''' <summary>
    ''' Counts distinct absences with FK_TipoFalta 1 or 4 per weekday of DataFalta. It appends six
    ''' fixed series, labelled 2ª through 6ª and Sab, to dto.dataSourceFaltasPorDiaDaSemana.
    ''' </summary>
    Private Sub FaltasPorDiaDaSemana(ByVal dto As DashBoardDT, ByVal t As Turma)
        Dim query As String
        Dim ta As DataTable
        Dim fd2 As Integer
        Dim fd3 As Integer
        Dim fd4 As Integer
        Dim fd5 As Integer
        Dim fd6 As Integer
        Dim fds As Integer
        If t.eProfissional Then
            ' The number returned by DATEPART(DW, ...) depends on the SQL Server DATEFIRST setting
            ' of the session. The loop below assumes the numbers 2 to 7 match the six labels.
            query = "select DATEPART(DW, M_LinhaMatriculaFalta.DataFalta) Dia, count(distinct PK_LinhaMatriculaFalta) FaltasPorDia " &
                    "from M_LinhaMatriculaFalta " &
                     "join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta " &
                     "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                     "join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                     "join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                     "join M_Turma on FK_Turma = PK_Turma  " &
                     "where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and FK_SituacaoMatricula in (1, 8) " &
                     "and (DataSituacao is null or DataSituacao > @Now) " &
                     " and M_Turma.FK_EscolaAgrupamento = @idEscola and FK_Ano = @idAno " &
                     "and Designacao = @designacao " &
                     " group by DATEPART(DW, M_LinhaMatriculaFalta.DataFalta)"
            ta = SQL.Q(BdItem.ccp, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Now", Now.Date), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))

        Else
            query = "select DATEPART(DW, M_MatriculaFalta.DataFalta) Dia, count(distinct PK_MatriculaFalta) FaltasPorDia " &
                    "from M_MatriculaFalta " &
                     "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                     "join M_Matricula on FK_Matricula = PK_Matricula " &
                     "join M_Turma on FK_Turma = PK_Turma " &
                     "where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and ((Fk_SituacaoDaMatricula in (1, 8, 6) " &
                      " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now)) or (FK_SituacaoDaMatricula = 6)) " &
                      "and M_Turma.FK_Escola = @idEscola and FK_Ano = @idAno " &
                       "and Designacao = @designacao " &
                      " group by DATEPART(DW, M_MatriculaFalta.DataFalta)"
            ta = SQL.Q(BdItem.gepriv, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Now", Now.Date), SQL.Parameter(Of Integer)("idEscola", t.idEscola), SQL.Parameter(Of Integer)("idAno", t.idAno), SQL.Parameter(Of String)("designacao", t.designacao))

        End If

        ' Each weekday has at most one row because of the GROUP BY, so plain assignment is enough.
        ' Days without a row keep the Integer default of 0, and a Dia of 1 or any other value
        ' outside 2 to 7 is ignored. For example, rows (2, 4) and (6, 1) give 2ª = 4, 6ª = 1 and 0
        ' everywhere else.
        For Each tf As DataRow In ta.Rows
            Dim dia As Integer = DataRows.Try(tf, "Dia", 0)
            If dia = 2 Then fd2 = DataRows.Try(tf, "FaltasPorDia", 0)
            If dia = 3 Then fd3 = DataRows.Try(tf, "FaltasPorDia", 0)
            If dia = 4 Then fd4 = DataRows.Try(tf, "FaltasPorDia", 0)
            If dia = 5 Then fd5 = DataRows.Try(tf, "FaltasPorDia", 0)
            If dia = 6 Then fd6 = DataRows.Try(tf, "FaltasPorDia", 0)
            If dia = 7 Then fds = DataRows.Try(tf, "FaltasPorDia", 0)
        Next


        Dim dic1 As New Dictionary(Of String, Double)
        Dim dic2 As New Dictionary(Of String, Double)
        Dim dic3 As New Dictionary(Of String, Double)
        Dim dic4 As New Dictionary(Of String, Double)
        Dim dic5 As New Dictionary(Of String, Double)
        Dim dic6 As New Dictionary(Of String, Double)

        ' One single-entry dictionary per series, added in the fixed weekday order. All six series
        ' are always present, even when every count is 0.
        dic1.Add("2ª", fd2)
        dic2.Add("3ª", fd3)
        dic3.Add("4ª", fd4)
        dic4.Add("5ª", fd5)
        dic5.Add("6ª", fd6)
        dic6.Add("Sab", fds)
        dto.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "2ª", .DicValues = dic1})
        dto.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "3ª", .DicValues = dic2})
        dto.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "4ª", .DicValues = dic3})
        dto.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "5ª", .DicValues = dic4})
        dto.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "6ª", .DicValues = dic5})
        dto.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "Sab", .DicValues = dic6})
    End Sub

End Class
