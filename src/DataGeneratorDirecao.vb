' Builds the figures for a direction dashboard for one school year, writing every result into the
' public DashBoardSupervisor held in data. Both constructors hand off to CarregaDados, which
' stores the year, the enrolment situation date and the regular/professional flags in fields that
' the Get* methods later read. It then calls those methods in a fixed sequence. The absence,
' behaviour-record and disciplinary-absence methods run in either a semester branch or a term
' branch, depending on the school's settings. The final loop pairs each class's success and
' quality-of-success series, so it must run after GetSucesso and GetQualidadeSucesso have filled
' them.
Imports InovarDal
Imports InovarDal.Dashboard
Imports InovarDal.DALIDENT
Imports InovarDal.Sys
Imports InovarDal.IdentOrmModel
Imports System.Data.SqlClient
Imports InovarMais.Core
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Extensions.Collections
Imports galnevex.Dashboard.GraphCache

Partial Public Class DataGeneratorDirecao
    ''' <summary>
    ''' Output object shared by every Get* method; callers read it once the constructor returns.
    ''' </summary>
    Public data As New DashBoardSupervisor
    Private anoLetivo As Integer
    ''' <summary>
    ''' Equal to anoLetivo, except that the value 20211 becomes 2021.
    ''' </summary>
    Private anoLetivoParaData As Integer
    Private escolas As New List(Of EscolasAgrupamento)
    Public anos As New List(Of NomeAnoEscolar)
    ''' <summary>
    ''' Overwritten in CarregaDados; GetQualidadeSucesso drops enrolments whose situation date is on
    ''' or before this date.
    ''' </summary>
    Private dataSituacao As Date = Now.Date
    Private temRegular As Boolean
    ''' <summary>
    ''' Gates the professional-database queries in GetDL54 and the professional absence methods.
    ''' </summary>
    Private temProfissional As Boolean

    ''' <summary>
    ''' Uses today's date as the situation date.
    ''' </summary>
    Public Sub New(anoLetivo As Integer, temRegular As Boolean, temProfissional As Boolean, acessKeyPAA As String)
        CarregaDados(anoLetivo, temRegular, temProfissional, acessKeyPAA, Now.Date)
    End Sub

    ''' <summary>
    ''' Same as the other constructor, but with an explicit situation date for the enrolment filter.
    ''' </summary>
    Public Sub New(anoLetivo As Integer, temRegular As Boolean, temProfissional As Boolean, acessKeyPAA As String, dataSit As Date)
        CarregaDados(anoLetivo, temRegular, temProfissional, acessKeyPAA, dataSit)
    End Sub

    ''' <summary>
    ''' The fields must be set before any Get* call, because those methods read anoLetivo,
    ''' dataSituacao and the flags rather than taking them as parameters.
    ''' </summary>
    Private Sub CarregaDados(anoLetivo As Integer, temRegular As Boolean, temProfissional As Boolean, acessKeyPAA As String, dataSit As Date)

        'hack..ver comentário no BD
        dataSituacao = dataSit
        Me.anoLetivo = anoLetivo
        ' For example, 20211 gives 2021 and 2022 stays 2022.
        anoLetivoParaData = If(anoLetivo = 20211, 2021, anoLetivo)

        ' The semester settings read into isSemestres come from this Escola instance.
        Dim esc As New Escola(1)
        Me.escolas = (New EscolasAgrupamentoCollection).Load.GetList
        Me.anos = (New NomeAnoEscolarCollection).Load.GetList
        ' Loaded by its Ano column; its P1 to P3 dates are passed to both branches below.
        Dim ano As New AnoLectivo(AnoLectivo.Columns.Ano, anoLetivo)
        Me.temRegular = temRegular
        Me.temProfissional = temProfissional

        GetSexoEstrangeiroNEECEIASE()
        GetStuffPAA(acessKeyPAA)
        GetAcoesDisciplinares()
        GetAlunosEmApoio()

        'GRAFICOS
        GetFaltasPorDiaDaSemana()
        GetFaltasPorHoraDoDia()
        GetFaltasPorSexo()
        GetFaltasProfessor()
        GetPLNM()
        GetRepetentes()
        GetProfessores()
        GetCurriculos()
        GetDL54()

        ' Semesters apply only when the school uses them and the year has reached
        ' AnoInicialSemestres. For example, with a start year of 2020, year 2019 takes the term
        ' branch.
        Dim isSemestres As Boolean = esc.UsaSemestres AndAlso (esc.AnoInicialSemestres <= anoLetivo)

        If isSemestres Then
            ' Points IdentDataConnection.DBFactory at the BdComum connection string with the SQL
            ' Server dialect before the organisation periods are read through it.
            IdentDataConnection.DBFactory = New ServiceStack.OrmLite.OrmLiteConnectionFactory(SQL.GetConnectionString(SQL.BdItem.BdComum), ServiceStack.OrmLite.SqlServerDialect.Provider)
            Dim semestres As List(Of OrganizacaoPeriodo) = DataAcessFactorys.OrganizacaoFactory.GetAllPeriodosOrganizacoesDisponiveis(anoLetivo)

            ' Intercalar periods are dropped, leaving only the main periods for the semester
            ' calculations.
            semestres.RemoveAll(Function(x) x.Intercalar)

            GetFaltasTurmasSemestres(semestres)
            If temProfissional Then
                GetFaltasTurmasProfissionalSemestres(semestres)
            End If

            GetRegistosComportamento(isSemestres, semestres, ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
            GetFaltasDisciplinares(isSemestres, semestres, ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
        Else
            GetFaltasTurmas(ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
            If temProfissional Then
                GetFaltasTurmasProfissional(ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
            End If
            ' The term branch passes an empty period list, so these methods work from the term
            ' dates alone.
            GetRegistosComportamento(isSemestres, New List(Of OrganizacaoPeriodo), ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
            GetFaltasDisciplinares(isSemestres, New List(Of OrganizacaoPeriodo), ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
        End If

        GetSucesso(isSemestres)
        GetQualidadeSucesso(isSemestres)

        GetCumprimentoDeAulas()

        ' Every class created by the success methods gets its merged series here; classes missing
        ' from dataSourceSucesso end up with an empty merged list.
        For Each t As DashBoardSupervisor.Turma In data.lTurmas
            MergeGraficosSucessos(t.dataSourceSucesso, t.dataSourceQualidadeSucesso, t.dataSourceMergedSucesso)
        Next

        GetSumariosEmFalta()

    End Sub
    ''' <summary>
    ''' Does nothing unless the service returns a positive count, so a zero count leaves both
    ''' dashboard fields at their defaults.
    ''' </summary>
    Private Sub GetSumariosEmFalta()
        Dim num As Integer = DashDirecaoPublicService.GetSumariosEmFalta(Me.anoLetivo)
        If num > 0 Then
            Me.data.numSumariosEmFalta = num
            ' The parameter named anoLetivo carries the key built by GenerateSumarioEmFaltaKey,
            ' not the year itself.
            Dim dt As DataTable = SQL.Q(SQL.BdItem.BdComum, "SELECT [ModifiedOn] FROM [" + SQL.GetBdName(SQL.BdItem.BdComum) + "].[dbo].[_NewModelPersistence] where Pk_NewModelPersistence = @anoLetivo", SQL.Parameter("anoLetivo", SumariosEmFalta.GenerateSumarioEmFaltaKey(anoLetivo)))
            ' If no row matches, the date falls back to 1900-01-01.
            Me.data.dataSumariosEmFalta = Extensions.Data.DataTables.FirstCell(Of DateTime)(dt, New DateTime(1900, 1, 1))
        End If
    End Sub


    ''' <summary>
    ''' A Nothing result leaves the chart series empty and the calculation date unset.
    ''' </summary>
    Private Sub GetCumprimentoDeAulas()
        Dim res As CumprimentoDePrevistas = DashDirecaoPublicService.GetCumprimentoAulas(Me.anoLetivo)
        If res IsNot Nothing Then
            ' CInt rounds half to even, so a red line of 74.5 becomes 74 and 75.5 becomes 76.
            data.dataSourceCumprimentoDeAulas.Add(New Info With {.SerieName = "", .DicValues = res.dataSource, .RedLine = CInt(res.percentagemRedLine), .Tooltip = "Dados calculados a " + res.data.ToString})
            data.dataDeCalculoCumprimentoDeAulas = res.data
        End If


    End Sub

    ''' <summary>
    ''' For each series in a, finds the same-named series in b and writes one series to z with keys
    ''' "S" and "QS". Series that exist only in b are dropped. Each DicValues must hold at least one
    ''' entry, or First throws.
    ''' </summary>
    Private Sub MergeGraficosSucessos(a As List(Of Info), b As List(Of Info), z As List(Of Info))
        For Each su As Info In a
            Dim f As Info = b.Find(Function(x) x.SerieName = su.SerieName)
            Dim g = New Info With {.FieldName = su.FieldName, .SerieName = su.SerieName, .Value = su.Value}
            ' Takes the first value of each dictionary, with QS as 0 when b has no match. For
            ' example, a "1 P" of {x: 80} and b "1 P" of {"% positivas": 40} give {S: 80, QS: 40}.
            Dim h As New Dictionary(Of String, Double) From {{"S", su.DicValues.First.Value}, {"QS", If(f Is Nothing, 0.0, f.DicValues.First.Value)}}
            g.DicValues = h
            z.Add(g)
        Next
    End Sub

    ''' <summary>
    ''' Reads the service URL from ApiEndPoint row 19 and returns without adding any series when
    ''' that URL is blank or not absolute.
    ''' </summary>
    Private Sub GetStuffPAA(acessKeyPAA As String)

        Dim paaUrl As String = SQL.Q(SQL.BdItem.BdComum, "select url from ApiEndPoint where AppItem = 19", SQL.EmptyParam).FirstCell(Of String)("")
        If paaUrl Is Nothing OrElse paaUrl.Trim = "" Then
            Exit Sub
        End If
        If Not System.Uri.IsWellFormedUriString(paaUrl, UriKind.Absolute) Then
            Exit Sub
        End If

        Dim client As New RestSharp.RestClient(paaUrl)
        ' The year is appended to the path, for example "/api/performedActivities/2022".
        Dim request = New RestSharp.RestRequest("/api/performedActivities/" & anoLetivo, RestSharp.Method.GET)

        request.AddHeader("RequestAppKey", acessKeyPAA)

        ' RestSharp's Execute does not throw on HTTP errors; a failed call or an unreadable body
        ' leaves resp.Data as Nothing.
        Dim resp = client.Execute(Of GaugeChartValues)(request)

        Dim dic As New Dictionary(Of String, Double)
        Dim redLine As Integer = 0
        ' On failure a zero value with a zero red line is still charted, unlike the blank-URL
        ' case, which adds nothing.
        If resp.Data IsNot Nothing Then
            dic.Add(" ", resp.Data.value)
            redLine = resp.Data.redLine
        Else
            dic.Add(" ", 0)
        End If
        ' The single-space series and key names keep the gauge label visually empty.
        data.dataSourceAtividadesRealizadas.Add(New GraphCache.Info With {.SerieName = " ", .DicValues = dic, .RedLine = redLine})
    End Sub

    ''' <summary>
    ''' Takes the highest measure category per student from decided measures in active processes,
    ''' then keeps only students with a qualifying enrolment. Enrolment can be in the regular
    ''' database, the professional database, or both. It then fills the student count, the
    ''' per-category and per-year counts, and the RTP, PEI and PIT counts.
    ''' </summary>
    Private Sub GetDL54()

        Dim txt As String = "Select p.IdAluno, max(m.IdCategoria) as idCategoria " +
            "From dl54_ProcessoMedidas pm join DL54_Processo p on p.Id = pm.IdProcesso " +
            "Join DL54_Medida m on m.Id = pm.IdMedida  " +
            "where decidida = 1 and p.ativo= 1 and p.AnoLetivo = @anoLetivo " +
            "Group by p.IdAluno "

        Dim dl54 = SQL.Q(SQL.BdItem.BdComum, txt, SQL.Parameter("anoLetivo", anoLetivo)).ToTypedList(Of DL54)
        ' Also needed for the IN lists below, which are built by splicing this list as CSV text.
        Dim idAlunos = (From z In dl54 Select z.IdAluno).Distinct.ToList

        ' Stops before building "in ()" from an empty list, which SQL Server would reject.
        If idAlunos.Any = False Then
            Exit Sub
        End If

        Dim alunos = SQL.Q(SQL.BdItem.INOVAR, "select fk_aluno, max(fk_nivel) fk_ano from m_matricula join m_turma on fk_turma = pk_turma " +
                                    " where fk_aluno in (" + idAlunos.ToCsv + ") and AnoLectivo = @anoLetivo " +
                                    " and fk_situacaodamatricula not in (2, 3, 10, 11) " +
                                    " group by FK_Aluno", SQL.Parameter("anoLetivo", anoLetivo)).ToTypedList(Of DL54_Aluno)

        ' Stays empty when there is no professional offer, so the filter below then depends on the
        ' regular enrolments alone.
        Dim alunosProf As New List(Of DL54_Aluno)

        If temProfissional Then
            alunosProf = SQL.Q(SQL.BdItem.Profissional, "select fk_aluno, max(fk_ano) fk_ano From m_turma " +
                                 "join m_ofertacurricular on pk_turma = fk_turma Join m_ofertaturno On pk_ofertacurricular = fk_ofertacurricular " +
                                 "join m_linhamatricula on fk_ofertaturno = pk_ofertaturno Join M_Matricula On FK_Matricula = PK_Matricula " +
                                 "where fk_aluno in (" + idAlunos.ToCsv + ") and AnoLectivo = @anoLetivo " +
                                 " and fk_situacaomatricula not in (2, 3, 5, 7) " +
                                 "Group by FK_Aluno", SQL.Parameter("anoLetivo", anoLetivo)).ToTypedList(Of DL54_Aluno)
        End If

        ' Removes a student only when neither database returned an enrolment for them.
        dl54.RemoveAll(Function(z) alunos.FirstOrDefault(Function(a) a.fk_aluno = z.IdAluno) Is Nothing AndAlso alunosProf.FirstOrDefault(Function(a) a.fk_aluno = z.IdAluno) Is Nothing)
        idAlunos = (From z In dl54 Select z.IdAluno).Distinct.ToList

        If idAlunos.Any = False Then
            Exit Sub
        End If

        data.numAlunosDL54 = idAlunos.Count

        'nivel medida
        For Each idCategoria As Integer In Extensions.Collections.Lists.Distinct(dl54, "idCategoria")
            ' For example, students with categories 1, 1 and 2 give {1: 2, 2: 1}.
            data.lDL54NivelMedida(idCategoria) = dl54.FindAll(Function(z) z.idCategoria = idCategoria).Count
        Next

        'Ano curricular
        For Each idAluno In idAlunos
            Dim alu As DL54_Aluno = (From x In alunos Where x.fk_aluno = idAluno).FirstOrDefault
            Dim aluP As DL54_Aluno = (From x In alunosProf Where x.fk_aluno = idAluno).FirstOrDefault
            Dim listAnos As New List(Of Integer)
            If alu IsNot Nothing Then
                listAnos.Add(alu.fk_ano)
            End If

            If aluP IsNot Nothing Then
                listAnos.Add(aluP.fk_ano)
            End If

            ' listAnos is never empty here, because every surviving student matched at least one
            ' list. When a student is in both, the higher year wins, so regular 7 and professional
            ' 10 count under 10.
            Dim ano As Integer = listAnos.Max
            ' A year of 0 is not counted in lDL54Ano, though the student still counts in
            ' numAlunosDL54.
            If ano = 0 Then
                Continue For
            End If
            If data.lDL54Ano.ContainsKey(ano) Then
                data.lDL54Ano(ano) += 1
            Else
                data.lDL54Ano(ano) = 1
            End If
        Next

        'rtp, pei, pit
        data.RTP = SQL.Q(SQL.BdItem.BdComum, "Select count(p.rtp) RTP From DL54_Processo p where IdAluno in (" + idAlunos.ToCsv + ") and rtp = 1 and ativo= 1 and p.AnoLetivo = @anoLetivo", SQL.Parameter("anoLetivo", anoLetivo)).FirstCell(Of Integer)(0)
        data.PEI = SQL.Q(SQL.BdItem.BdComum, "Select count(p.pei) PEI From DL54_Processo p where IdAluno in (" + idAlunos.ToCsv + ") and pei = 1 and ativo= 1 and p.AnoLetivo = @anoLetivo", SQL.Parameter("anoLetivo", anoLetivo)).FirstCell(Of Integer)(0)
        data.PIT = SQL.Q(SQL.BdItem.BdComum, "Select count(p.pit) PIT From DL54_Processo p where IdAluno in (" + idAlunos.ToCsv + ") and pit = 1 and ativo= 1 and p.AnoLetivo = @anoLetivo", SQL.Parameter("anoLetivo", anoLetivo)).FirstCell(Of Integer)(0)

    End Sub

    Private Sub GetQualidadeSucesso(isSemestres As Boolean)
        ' Positives are grades 4 or 5 for years outside 14, 15 and 16, and grades 17 to 20 for
        ' those years. An enrolment counts while it has no situation date or one after
        ' dataSituacao.
        Dim txtSql As String = "select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Positivas, 1 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1P IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Positivas, 2 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2P IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Positivas, 3 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3P IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao"
        txtSql += " union select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Positivas, 1 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1P IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Positivas, 2 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2P IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Positivas, 3 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3P IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao"
        ' dt holds positive counts per school, year, class name and period; dt2 holds the matching
        ' negative counts under the complementary grade conditions.
        Dim dt As DataTable = SQL.Q(SQL.BdItem.INOVAR, txtSql, SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Data", dataSituacao))
        txtSql = "select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Negativas, 1 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1P not IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Negativas, 2 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2P not IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Negativas, 3 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3P not IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao"
        txtSql += " union select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Negativas, 1 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota1P not IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Negativas, 2 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota2P not IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Negativas, 3 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and Nota3P not IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16)  and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao"
        Dim dt2 As DataTable = SQL.Q(SQL.BdItem.INOVAR, txtSql, SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Data", dataSituacao))
        ' Only rows in dt are visited, so a class and period with no positive grades produces no
        ' row here and gets no quality series.
        For Each Linha As DataRow In dt.Rows
            Dim idEscola As Integer = Extensions.Data.DataRows.Try(Linha, "FK_Escola", 0)
            Dim idAno As Integer = Extensions.Data.DataRows.Try(Linha, "FK_Ano", 0)
            Dim nomeTurma As String = Extensions.Data.DataRows.Try(Linha, "Designacao")
            ' Classes are matched by this built name, so GetQualidadeSucesso shares Turma objects
            ' with the other per-class methods.
            Dim nomeTurmaEscola As String = BuildClassName(idEscola, idAno, nomeTurma, False)
            Dim turma As DashBoardSupervisor.Turma = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = nomeTurmaEscola)
            If turma Is Nothing Then
                turma = New DashBoardSupervisor.Turma
                turma.nomeTurmaEscola = nomeTurmaEscola
                turma.idAno = idAno
                turma.idEscola = idEscola
                data.lTurmas.Add(turma)
            End If

            ' Periodo is read as text. It is compared with numbers through implicit conversion and
            ' spliced into the Select filter below.
            Dim periodo As String = Extensions.Data.DataRows.Try(Linha, "Periodo")
            Dim periodoEscrita As String = periodo + " P"
            ' Semester mode shows periods 1 and 3 as the two semesters and skips period 2
            ' entirely.
            If isSemestres Then
                If periodo = 2 Then
                    Continue For
                ElseIf periodo = 1 Then
                    periodoEscrita = "1.º S"
                ElseIf periodo = 3 Then
                    periodoEscrita = "2.º S"
                End If

            End If
            Dim Positivas As Integer = Extensions.Data.DataRows.Try(Linha, "Positivas", 0)

            Dim negativas As Integer = 0
            ' Single quotes in the class name are doubled so the DataTable filter expression stays
            ' valid.
            Dim rows As DataRow() = dt2.Select("FK_Escola = " + CStr(idEscola) + " AND FK_Ano = " + CStr(idAno) + " AND Designacao = '" + Replace(nomeTurma, "'", "''") + "' AND Periodo = " + periodo)
            If rows.Length > 0 Then
                negativas = Extensions.Data.DataRows.Try(rows.First, "Negativas", 0)
            End If

            ' For example, 18 positives and 6 negatives give 75. A zero total yields NaN from 0/0,
            ' which the next line resets to 0.
            Dim val As Double = 100.0 * Positivas / (Positivas + negativas)
            If Positivas + negativas = 0 Then val = 0

            ' An existing series for the period is updated in place, so a repeated key does not
            ' add a duplicate series.
            Dim graphData As Info = turma.dataSourceQualidadeSucesso.Find(Function(x) x.SerieName = periodoEscrita)
            If graphData Is Nothing Then
                Dim dic As New Dictionary(Of String, Double)
                dic("% positivas") = val
                turma.dataSourceQualidadeSucesso.Add(New Info With {.SerieName = periodoEscrita, .DicValues = dic})
            Else
                graphData.DicValues("% positivas") = val
            End If

        Next

    End Sub

End Class
