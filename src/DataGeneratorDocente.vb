' Builds one teacher's dashboard model for one school year, filling it during construction so
' GetData only hands back the finished object. The constructor derives the current, previous and
' date years, loads the shared school and school-year lists when they are still empty, then calls
' GenerageData. GenerageData runs loaders in a fixed order, and each writes into the shared data
' field: teacher-level figures first, then success, absence and discipline series split by
' semesters or by three dated periods, then per-class data. Last, it merges the two success series
' of each class and adds the missing-summary count. External PAA figures come from a REST service.
Imports System.Collections.Generic
Imports galnevex.Dashboard.GraphCache
Imports galnevex.Dashboard.DashBoardProfessor
Imports InovarDal
Imports InovarDal.DALIDENT
Imports InovarDal.Dashboard
Imports InovarDal.IdentOrmModel
Imports InovarMais.Core
Imports InovarMais.Core.Extensions.Data
Imports RestSharp
Imports SubSonic

Partial Public Class DataGeneratorDocente

    ''' <summary>
    ''' Year code used in every query and persisted-model key; for the 20211 code it differs from
    ''' the year used for dates.
    ''' </summary>
    Private anoLetivo As Integer
    ''' <summary>
    ''' Year whose figures are compared against the current year in the success, absence and
    ''' discipline loaders.
    ''' </summary>
    Private anoLetivoAnoAnterior As Integer
    Private anoLetivoParaDatas As Integer
    Private idProfessor As Integer
    Private temProfissional As Boolean
    ''' <summary>
    ''' Single model instance that every loader adds to; created in the constructor before any
    ''' loader runs.
    ''' </summary>
    Private data As DashBoardProfessor

    ''' <summary>
    ''' Shared by all instances and loaded lazily by the constructor; because the check is on Count,
    ''' an empty load result is retried by the next instance.
    ''' </summary>
    Private Shared escolas As New List(Of EscolasAgrupamento)
    Private Shared anos As New List(Of NomeAnoEscolar)

    Public Sub New(ByVal anoLetivo As Integer, ByVal temProfissional As Boolean, ByVal idProfessor As Integer, ByVal acessKeyPAA As String)
        Me.anoLetivo = anoLetivo
        ' For 20211 both derived years become 2021; otherwise, for example, 2023 gives a previous
        ' year of 2022 and a date year of 2023.
        Me.anoLetivoAnoAnterior = If(anoLetivo = 20211, 2021, anoLetivo - 1)
        Me.anoLetivoParaDatas = If(anoLetivo = 20211, 2021, anoLetivo)
        Me.temProfissional = temProfissional
        Me.idProfessor = idProfessor
        If (escolas.Count = 0) Then
            escolas = (New EscolasAgrupamentoCollection).Load.GetList
        End If
        If (anos.Count = 0) Then
            anos = (New NomeAnoEscolarCollection).Load.GetList
        End If
        ' Must exist before GenerageData, because every loader adds to its lists and properties
        ' instead of returning values.
        data = New DashBoardProfessor
        GenerageData(acessKeyPAA)
    End Sub

    Public Function GetData() As DashBoardProfessor
        Return data
    End Function

    ''' <summary>
    ''' The order matters: per-class steps such as GetQualidadeSucessoTurmas read data.lTurmas, and
    ''' the merge loop near the end needs both per-class success lists already filled.
    ''' </summary>
    Private Sub GenerageData(ByVal acessKeyPAA As String)
        Dim ano As New AnoLectivo(AnoLectivo.Columns.Ano, anoLetivo)
        Dim AnoAnterior As New AnoLectivo(AnoLectivo.Columns.Ano, anoLetivoAnoAnterior)

        Dim target As New Escola(1)
        ' Semesters are used only when school 1 enables them and its starting year is not after
        ' anoLetivo; for example, a start of 2020 with anoLetivo 2021 takes the semester branch,
        ' and 2022 with 2021 takes the period branch.
        Dim usaSemestres As Boolean = target.UsaSemestres AndAlso target.AnoInicialSemestres <= anoLetivo

        GetStuffPAA(acessKeyPAA)
        GetSexoEstrangeiroNEECEIASE()
        GetPLNM()

        GetAtividadesNaoLetivas()

        GetApoios()

        GetFaltasProfessor()

        If usaSemestres Then
            ' The shared factory is set here so that the OrganizacaoFactory lookups just below
            ' have a connection to the Ident database.
            IdentDataConnection.DBFactory = New ServiceStack.OrmLite.OrmLiteConnectionFactory(SQL.GetConnectionString(SQL.BdItem.Ident), ServiceStack.OrmLite.SqlServerDialect.Provider)
            Dim organizacoes As List(Of OrganizacaoPeriodo) = DataAcessFactorys.OrganizacaoFactory.GetAllPeriodosOrganizacoesDisponiveis(anoLetivo)
            ' Intercalar periods are dropped from both years, so the loaders compare only regular
            ' periods.
            organizacoes.RemoveAll(Function(x) x.Intercalar)
            Dim organizacoesanoAnterior As List(Of OrganizacaoPeriodo) = DataAcessFactorys.OrganizacaoFactory.GetAllPeriodosOrganizacoesDisponiveis(anoLetivoAnoAnterior)
            organizacoesanoAnterior.RemoveAll(Function(x) x.Intercalar)
            ' Tells the consumer of the model that the series are keyed by semester organization
            ' and not by the three periods.
            data.Semestres = True
            GetSucesso(organizacoes, organizacoesanoAnterior)
            GetQualidadeSucesso(organizacoes, organizacoesanoAnterior)
            GetAbsentismo(organizacoes, organizacoesanoAnterior)
            GetAbsentismoOutras(organizacoes, organizacoesanoAnterior)
            GetIndisciplinaRegistosComportamento(organizacoes, organizacoesanoAnterior)
            GetIndisciplinaFDs(organizacoes, organizacoesanoAnterior)
            GetQualidadeSucessoTurmas(organizacoes)
            GetSucessoTurmas(organizacoes)

            If temProfissional Then
                GetFaltasTurmasProfissionalTurmas(organizacoes)
            End If

            GetFaltasTurmas(organizacoes)
        Else
            GetSucesso()
            GetQualidadeSucesso()

            ' Each comparison loader gets the start of periods 1, 2 and 3 and the end of period 3,
            ' first for the current year and then for the previous year, so each period is bounded
            ' by the next start date.
            GetAbsentismo(ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim, AnoAnterior.P1DataInicio, AnoAnterior.P2DataInicio, AnoAnterior.P3DataInicio, AnoAnterior.P3DataFim)
            GetAbsentismoOutras(ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim, AnoAnterior.P1DataInicio, AnoAnterior.P2DataInicio, AnoAnterior.P3DataInicio, AnoAnterior.P3DataFim)
            GetIndisciplinaRegistosComportamento(ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim, AnoAnterior.P1DataInicio, AnoAnterior.P2DataInicio, AnoAnterior.P3DataInicio, AnoAnterior.P3DataFim)
            GetIndisciplinaFDs(ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim, AnoAnterior.P1DataInicio, AnoAnterior.P2DataInicio, AnoAnterior.P3DataInicio, AnoAnterior.P3DataFim)
            GetQualidadeSucessoTurmas()
            GetSucessoTurmas()

            ' Absences for professional classes are loaded only when the teacher has professional
            ' classes; the general class absences below are loaded in every case.
            If temProfissional Then
                GetFaltasTurmasProfissionalTurmas(ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
            End If

            GetFaltasTurmas(ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
        End If

        GetCumprimentoDeAulas()

        GetAcoesDisciplinaresTurma()

        GetRegistosComportamentoTurma()

        GetFaltasDisciplinaresTurma()

        ' Runs after GetSucessoTurmas and GetQualidadeSucessoTurmas in either branch, so each
        ' class's merged list pairs both measures.
        For Each z In data.lTurmas
            MergeGraficosSucessos(z.dataSourceSucesso, z.dataSourceQualidadeSucesso, z.dataSourceMergedSucesso)
        Next

        ' Reads the persisted per-teacher missing-summary list for this year; when nothing is
        ' stored, both summary fields keep their defaults.
        Dim dictSumario As List(Of SumariosEmFalta) = NewModelPersistence.DeSerializeModel(Of List(Of SumariosEmFalta))(SumariosEmFalta.GenerateSumarioEmFaltaKey(anoLetivo))
        If dictSumario IsNot Nothing Then
            ' A teacher absent from the list leaves nSumariosEmFalta unchanged, but the
            ' calculation date below is still set.
            Dim pp As SumariosEmFalta = dictSumario.Find(Function(X) X.idProfessor = idProfessor)
            If pp IsNot Nothing Then
                data.nSumariosEmFalta = pp.numSumariosEmFalta
            End If

            ' Gets the time the persisted row was last saved, using the same key as the
            ' deserialized model; when no row is found, FirstCell returns the 1900-01-01 fallback.
            Dim dtModificacao As DataTable = SQL.Q(SQL.BdItem.Ident, "SELECT [ModifiedOn] FROM [" & SQL.GetBdName(SQL.BdItem.Ident) & "].[dbo].[_NewModelPersistence] where Pk_NewModelPersistence = @anoLetivo", SQL.Parameter(Of String)("anoLetivo", SumariosEmFalta.GenerateSumarioEmFaltaKey(anoLetivo)))
            data.dataSumariosEmFalta = dtModificacao.FirstCell(Of Date)(New Date(1900, 1, 1))
        End If

    End Sub

    ''' <summary>
    ''' Copies the teacher's precomputed lesson-fulfilment series, red line and calculation time
    ''' from a persisted dictionary keyed by teacher id; it does nothing when the model or the
    ''' teacher is missing.
    ''' </summary>
    Private Sub GetCumprimentoDeAulas()
        Dim pp As Dictionary(Of Integer, CumprimentoDePrevistasProfessor) = NewModelPersistence.DeSerializeModel(Of Dictionary(Of Integer, CumprimentoDePrevistasProfessor))(CumprimentoDePrevistasProfessor.GenerateCumprimentosDePrevistasKey(anoLetivo))
        If pp IsNot Nothing AndAlso pp.ContainsKey(idProfessor) Then
            data.dataSourceCumprimentoAulas.Add(New Info With {
              .SerieName = "",
              .DicValues = pp.Item(idProfessor).dSource,
              .RedLine = CInt(pp.Item(idProfessor).percentagemRedLine),
              .Tooltip = "Dados calculados a " & pp.Item(idProfessor).data.ToString
                })
            data.dataDeCalculoCumprimentoDeAulas = pp.Item(idProfessor).data
        End If
    End Sub

    ''' <summary>
    ''' For each series in a, builds a new series in z that keeps a's field, name and value, with
    ''' "S" taken from a's first dictionary value and "QS" from the first value of b's series with
    ''' the same name, or 0 when b has none. For example, "1 P" with 60 in a and 40 in b gives {S:
    ''' 60, QS: 40}. Series found only in b are not carried over.
    ''' </summary>
    Private Sub MergeGraficosSucessos(ByVal a As List(Of Info), ByVal b As List(Of Info), ByVal z As List(Of Info))
        For Each y In a
            Dim qualidade = b.Find(Function(X) X.SerieName = y.SerieName)
            Dim serie As New GraphCache.Info
            serie.FieldName = y.FieldName
            serie.SerieName = y.SerieName
            serie.Value = y.Value
            Dim dic As New Dictionary(Of String, Double)
            dic("S") = y.DicValues.First.Value
            dic("QS") = If((qualidade Is Nothing), 0, qualidade.DicValues.First.Value)
            serie.DicValues = dic
            z.Add(serie)
        Next
    End Sub

    ''' <summary>
    ''' Fetches the activity gauge and activity count from the endpoint stored for AppItem 19,
    ''' sending acessKeyPAA as the RequestAppKey header. Any exception is caught and discarded, so
    ''' the dashboard is still built without these two figures.
    ''' </summary>
    Private Sub GetStuffPAA(ByVal acessKeyPAA As String)
        Try
            Dim pp As String = SQL.Q(SQL.BdItem.Ident, "select url from ApiEndPoint where AppItem = 19", SQL.EmptyParam).FirstCell(Of String)("")
            ' A missing or blank URL ends the method before any request is made.
            If pp Is Nothing OrElse pp.Trim = "" Then
                Return
            End If

            ' The id placed in both request paths is read from the LigacaoUtilizadorProfessor
            ' record loaded by its Fk_Professor column.
            Dim idProfessorPAA As Integer = New LigacaoUtilizadorProfessor(LigacaoUtilizadorProfessor.Columns.Fk_Professor, idProfessor).Fk_Professor

            Dim client2 As New RestClient(pp)
            Dim request2 As New RestRequest("/api/userPerformedActivities/" & anoLetivo & "/" & idProfessorPAA, Method.GET)
            request2.AddHeader("RequestAppKey", acessKeyPAA)
            Dim testRes2 = client2.Execute(Of GaugeChartValues)(request2)
            Dim dic As New Dictionary(Of String, Double)
            ' The gauge is stored as a single entry whose key and series name are both a single
            ' space.
            dic.Add(" ", testRes2.Data.value)
            data.dataSourceAtividadesPAA.Add(New Info With {.SerieName = " ", .DicValues = dic, .RedLine = testRes2.Data.redLine})

            ' The same client is reused for the second call, which returns a plain integer count
            ' of activities.
            request2 = New RestRequest("/api/userActivities/" & anoLetivo & "/" & idProfessorPAA, Method.GET)
            request2.AddHeader("RequestAppKey", acessKeyPAA)
            Dim testRes3 As IRestResponse(Of Integer) = client2.Execute(Of Integer)(request2)
            data.nAtividadesPAA = testRes3.Data

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads data.lTurmas, so the teacher's classes must already be loaded. Each class found by
    ''' name must exist there, because turma is used without a null check.
    ''' </summary>
    Private Sub GetQualidadeSucessoTurmas()

        ' Only non-professional classes are used, with duplicate ids removed; returning on an
        ' empty set also avoids building an empty IN list.
        Dim lTurmasProfCienciaTecnologia = data.lTurmas.Where(Function(t) Not t.profissional).Select(Function(t) t.idTurma).Distinct
        If lTurmasProfCienciaTecnologia.Count = 0 Then
            Return
        End If

        ' For example, classes 12 and 15 become "12, 15" inside each IN clause.
        Dim sqlIn As String = String.Join(", ", lTurmasProfCienciaTecnologia)

        ' Six unioned selects give one count per class and per period 1 to 3. Classes with FK_Ano
        ' 14, 15 or 16 count grades '17' to '20', and all other classes count '4' or '5'.
        ' Enrolments count only when their situation date is empty or later than @Data.
        Dim query As String = "select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Positivas, 1 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota1P IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Positivas, 2 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota2P IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Positivas, 3 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota3P IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao"

        query &= " union select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Positivas, 1 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota1P IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Positivas, 2 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota2P IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Positivas, 3 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota3P IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao"

        Dim positivas As DataTable = SQL.Q(SQL.BdItem.P1, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Data", Now.Date))

        ' Negatives use the same six-part shape, filters and enrolment rule with NOT IN, so
        ' positives and negatives together cover all graded lines of a class in a period.
        query = "select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Negativas, 1 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota1P not IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Negativas, 2 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota2P not IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Negativas, 3 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota3P not IN ('4', '5') and T2.FK_Ano not in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao"

        query &= " union select FK_Escola, FK_Ano, Designacao, count(Nota1PPositiva) Negativas, 1 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota1P not IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota2PPositiva) Negativas, 2 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota2P not IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16) and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao union select FK_Escola, FK_Ano, Designacao, count(Nota3PPositiva) Negativas, 3 Periodo from M_Turma AS T2 join M_Matricula on PK_Turma = M_Matricula.FK_Turma join M_LinhaMatricula AS LM on PK_Matricula = FK_Matricula join M_LinhaMatriculaNotas on PK_LinhaMatricula = FK_LinhaMatricula where AnoLectivo = @anoLetivo and T2.PK_Turma IN (" & sqlIn & ") and Nota3P not IN ('17', '18', '19', '20') and T2.FK_Ano in (14, 15, 16)  and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) group by FK_Escola, FK_Ano, Designacao"

        Dim negativas As DataTable = SQL.Q(SQL.BdItem.P1, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Date)("Data", Now.Date))

        ' Each positives row is one class and period; the loop pairs it with the matching
        ' negatives row and writes one percentage.
        For Each l As DataRow In positivas.Rows
            Dim idEscola As Integer = l.Try("FK_Escola", 0)
            Dim idano As Integer = l.Try("FK_Ano", 0)
            Dim Designacao As String = l.Try("Designacao")
            ' Builds the display name used to find the class in data.lTurmas, with the same
            ' school, year and designation the query grouped by.
            Dim nome As String = DataGeneratorDT.BuildClassName(idEscola, idano, Designacao, False)
            Dim turma As Turma = data.lTurmas.Find(Function(k) k.nomeTurmaEscola = nome)
            Dim periodo As String = l.Try("Periodo")
            ' Series names take the form "1 P", "2 P" or "3 P".
            Dim P As String = periodo & " P"
            Dim nPositivas As Integer = l.Try("Positivas", 0)
            Dim nNegativas As Integer = 0

            ' Matches by school, year, designation and period inside the in-memory table, doubling
            ' single quotes for the filter syntax; when no row is found, the class has no negative
            ' grades in that period and the count stays 0.
            Dim dr As DataRow() = negativas.Select("FK_Escola = " & idEscola & " AND FK_Ano = " & idano & " AND Designacao = '" & If(Designacao, "").Replace("'", "''") & "' AND Periodo = " & periodo)
            If dr.Length > 0 Then
                nNegativas = dr.First.Try("Negativas", 0)
            End If

            ' For example, 18 positives and 6 negatives give 18 * 100 / 24 = 75.
            Dim pperc As Double = nPositivas * 100 / (nPositivas + nNegativas)

            ' With both counts at 0, the Double division gives NaN and does not throw, so the
            ' result is replaced by 0 here.
            If nPositivas + nNegativas = 0 Then
                pperc = 0
            End If

            ' An existing series for the period is updated in place instead of added again. A
            ' class and period that appear only in negatives get no series from this loop.
            Dim serie As Info = turma.dataSourceQualidadeSucesso.Find(Function(k) k.SerieName = P)
            If serie Is Nothing Then

                Dim dic As New Dictionary(Of String, Double)
                dic("% positivas") = pperc
                turma.dataSourceQualidadeSucesso.Add(New Info With {
                    .SerieName = P,
                    .DicValues = dic
                })
            Else
                serie.DicValues("% positivas") = pperc
            End If
        Next

    End Sub

End Class
