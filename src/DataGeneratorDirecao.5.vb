' Fills the shared data object with per-class counts read from the RegimeGeral database and, when
' temProfissional is set, also from the Profissional database. Each row is matched to a class in
' data.lTurmas by the name BuildClassName returns, and the class is created and appended if it is
' absent. Calls from these and other methods therefore add onto the same Turma objects. Absences
' of type 3 are also summed per year, cycle and period, P_ProfessorFalta rows give one total, and
' enrolment rows give SEXO, nationality, NEE, CEI and ASE counts. data.lTurmas, data.lEstrangeiros
' and data.lASE are not created here and must exist before these calls.
Imports InovarMais
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports InovarDal
Imports System.Data.SqlClient
Imports Gizmox.WebGUI.Forms

Partial Public Class DataGeneratorDirecao


    ''' <summary>
    ''' The query groups by year, school, designation and DataFalta, so each row holds the distinct
    ''' absence count for one class on one day. That count, ntd, is added to the class, year, cycle
    ''' and period tallies. semestres chooses whether periods come from the lMomentos ranges or from
    ''' the three fixed boundaries.
    ''' </summary>
    Private Sub GetFaltasDisciplinares(semestres As Boolean, lMomentos As List(Of IdentOrmModel.OrganizacaoPeriodo), inici1p As DateTime, inicio2p As DateTime, inicio3p As DateTime, fim3p As DateTime)
        ' These three dictionaries are recreated on every call, so their totals restart. Per-class
        ' counts in data.lTurmas are not reset and keep adding onto earlier values.
        data.lFaltasDisciplinares_Ciclo = New Dictionary(Of String, Integer)()
        data.lFaltasDisciplinares_Ano = New Dictionary(Of String, Integer)()
        data.lFaltasDisciplinares_Periodo = New Dictionary(Of String, Integer)()

        ' Grouping by DataFalta as well as by class gives one row per class per day, which lets
        ' the period tally place each count by date.
        Dim query = "Select count(distinct PK_MatriculaFalta) FaltasDisciplinares, FK_Ano, FK_Escola, Designacao, DataFalta " &
                    "from M_MatriculaFalta " &
                    "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                    "join M_Matricula on FK_Matricula = PK_Matricula " &
                    "join M_Turma on FK_Turma = PK_Turma " &
                    "where FK_TipoFalta = 3 and anoLectivo = @anoLetivo and Fk_SituacaoDaMatricula in (1, 8, 6) " &
                    " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)" &
                    "group by FK_Ano, FK_Escola, Designacao, DataFalta order by FK_Ano"

        ' Only students still enrolled on the situation date are counted.
        Dim dt = SQL.Q([Shared].BdItem.RegimeGeral, query, SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Data", dataSituacao))
        ' Education levels are loaded once here and then looked up per row, turning a year's
        ' Fk_NivelEnsino into a cycle abbreviation.
        Dim lNiveis = (New DALMISI.NivelEnsinoCollection).Load.ToList




        'FaltasDisciplinares
        For Each r As DataRow In dt.Rows
            ' This name is the key for matching rows to classes in every method here. Equal
            ' school, year, designation and flag reach the same Turma object.
            Dim nomeTurma = BuildClassName(r.Try("FK_Escola", 0), r.Try("FK_Ano", 0), r.Try("Designacao"), False)
            Dim turma = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = nomeTurma)
            ' The first sighting of a class creates it with its year and school ids. Later rows,
            ' and the other methods, reuse that object.
            If (turma Is Nothing) Then
                turma = New DashBoardSupervisor.Turma()
                turma.nomeTurmaEscola = nomeTurma
                turma.idAno = r.Try("FK_Ano", 0)
                turma.idEscola = r.Try("FK_Escola", 0)
                data.lTurmas.Add(turma)
            End If


            Dim ntd As Integer = r.Try("FaltasDisciplinares", 0)
            turma.numFaltasDisciplinares += ntd

            ' Year totals are keyed by NomeAbreviadoParaTurma, so years sharing a short name share
            ' one total.
            Dim ano = anos.FirstOrDefault(Function(x) x.IdNomeAnoEscola = turma.idAno)
            If (data.lFaltasDisciplinares_Ano.ContainsKey(ano.NomeAbreviadoParaTurma)) Then
                data.lFaltasDisciplinares_Ano(ano.NomeAbreviadoParaTurma) += ntd
            Else
                data.lFaltasDisciplinares_Ano(ano.NomeAbreviadoParaTurma) = ntd
            End If

            'Ciclo
            Dim ciclo = lNiveis.FirstOrDefault(Function(x) x.IdNivelEnsino = ano.Fk_NivelEnsino)
            Dim cicloStr = ciclo.Abreviatura
            ' Only SEC and PRE are rewritten to display labels; every other abbreviation is used
            ' unchanged as the key.
            If cicloStr = "SEC" Then
                cicloStr = "Secundário"
            End If
            If cicloStr = "PRE" Then
                cicloStr = "Pré"
            End If
            If (data.lFaltasDisciplinares_Ciclo.ContainsKey(cicloStr)) Then
                data.lFaltasDisciplinares_Ciclo(cicloStr) += ntd
            Else
                data.lFaltasDisciplinares_Ciclo(cicloStr) = ntd
            End If

            'Periodos
            Dim dataFalta = r.Try("DataFalta", New DateTime(1900, 1, 1))
            ' A missing DataFalta falls back to 1900-01-01. In fixed-period mode, a date outside
            ' all three ranges keeps this empty string and is counted under the empty key.
            Dim periodoDescr As String = ""
            If semestres Then
                ' The first moment whose inclusive DataInicio to DataFim range holds the date
                ' gives the label.
                Dim periodo = lMomentos.FirstOrDefault(Function(x) dataFalta >= x.DataInicio AndAlso dataFalta <= x.DataFim)
                ' An absence outside every moment is dropped only from the period tally. The
                ' class, year and cycle totals above already include it.
                If (periodo Is Nothing) Then
                    Continue For
                End If

                periodoDescr = periodo.DesignacaoCurta
            Else
                ' The three checks run without Else, so a date matching two ranges ends with the
                ' later label, as at a shared boundary if IsBetween includes its ends.
                If dataFalta.IsBetween(inici1p, inicio2p) Then periodoDescr = "1.º P"
                If dataFalta.IsBetween(inicio2p, inicio3p) Then periodoDescr = "2.º P"
                If dataFalta.IsBetween(inicio3p, fim3p) Then periodoDescr = "3.º P"
            End If
            If data.lFaltasDisciplinares_Periodo.ContainsKey(periodoDescr) Then
                data.lFaltasDisciplinares_Periodo(periodoDescr) += ntd
            Else
                data.lFaltasDisciplinares_Periodo(periodoDescr) = ntd
            End If

        Next

        ' The Profissional database is queried only when temProfissional is set; otherwise the
        ' RegimeGeral tallies are final.
        If Not temProfissional Then
            Exit Sub
        End If


        ' This repeats the same tally over the Profissional schema. Absences come from
        ' M_LinhaMatriculaFalta through M_TempoTipoFalta, and classes are reached through the turn
        ' and curricular offer tables. Only situation code 1 is kept.
        query = "select count(distinct PK_LinhaMatriculaFalta) FaltasDisciplinares, FK_Ano, FK_EscolaAgrupamento, Designacao, DataFalta " &
                 "from M_LinhaMatriculaFalta " &
                 "join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta " &
                 "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                 "join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                 "join M_Turma on FK_Turma = PK_Turma where M_TempoTipoFalta.Fk_TipoFalta = 3 and anoLectivo = @anoLetivo and FK_SituacaoMatricula in (1) " &
                 " and (DataSituacao is null or DataSituacao > @Data) group by FK_Ano, FK_EscolaAgrupamento, Designacao, DataFalta  order by FK_Ano"

        dt = SQL.Q([Shared].BdItem.Profissional, query, SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Data", dataSituacao))

        'FaltasDisciplinares
        For Each r As DataRow In dt.Rows
            ' The True flag and FK_EscolaAgrupamento build the class name on the Profissional
            ' side. A class first created here is marked isProfissional.
            Dim nomeTurma = BuildClassName(r.Try("FK_EscolaAgrupamento", 0), r.Try("FK_Ano", 0), r.Try("Designacao"), True)
            Dim turma = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = nomeTurma)
            If (turma Is Nothing) Then
                turma = New DashBoardSupervisor.Turma()
                turma.nomeTurmaEscola = nomeTurma
                turma.idAno = r.Try("FK_Ano", 0)
                turma.idEscola = r.Try("FK_EscolaAgrupamento", 0)
                turma.isProfissional = True
                data.lTurmas.Add(turma)
            End If


            Dim ntd As Integer = r.Try("FaltasDisciplinares", 0)
            turma.numFaltasDisciplinares += ntd

            Dim ano = anos.FirstOrDefault(Function(x) x.IdNomeAnoEscola = turma.idAno)
            If (data.lFaltasDisciplinares_Ano.ContainsKey(ano.NomeAbreviadoParaTurma)) Then
                data.lFaltasDisciplinares_Ano(ano.NomeAbreviadoParaTurma) += ntd
            Else
                data.lFaltasDisciplinares_Ano(ano.NomeAbreviadoParaTurma) = ntd
            End If

            'Ciclo
            Dim ciclo = lNiveis.FirstOrDefault(Function(x) x.IdNivelEnsino = ano.Fk_NivelEnsino)
            Dim cicloStr = ciclo.Abreviatura
            If cicloStr = "SEC" Then
                cicloStr = "Secundário"
            End If
            If cicloStr = "PRE" Then
                cicloStr = "Pré"
            End If
            If (data.lFaltasDisciplinares_Ciclo.ContainsKey(cicloStr)) Then
                data.lFaltasDisciplinares_Ciclo(cicloStr) += ntd
            Else
                data.lFaltasDisciplinares_Ciclo(cicloStr) = ntd
            End If

            'Periodos
            Dim dataFalta = r.Try("DataFalta", New DateTime(1900, 1, 1))
            Dim periodoDescr As String = ""
            If semestres Then
                Dim periodo = lMomentos.FirstOrDefault(Function(x) dataFalta >= x.DataInicio AndAlso dataFalta <= x.DataFim)
                If (periodo Is Nothing) Then
                    Continue For
                End If

                periodoDescr = periodo.DesignacaoCurta
            Else
                If dataFalta.IsBetween(inici1p, inicio2p) Then periodoDescr = "1.º P"
                If dataFalta.IsBetween(inicio2p, inicio3p) Then periodoDescr = "2.º P"
                If dataFalta.IsBetween(inicio3p, fim3p) Then periodoDescr = "3.º P"
            End If
            If data.lFaltasDisciplinares_Periodo.ContainsKey(periodoDescr) Then
                data.lFaltasDisciplinares_Periodo(periodoDescr) += ntd
            Else
                data.lFaltasDisciplinares_Periodo(periodoDescr) = ntd
            End If

        Next

    End Sub

    ''' <summary>
    ''' Counts distinct combinations of dia, HoraInicio, HoraTermo and FK_Professor, so duplicate
    ''' records for one slot count once. Only rows with a null DeletedOn and a non-zero EFalta
    ''' qualify.
    ''' </summary>
    Private Sub GetFaltasProfessor()
        Dim query As String = "select count(*) FaltasProfessor from ( select dia, HoraInicio, HoraTermo, FK_Professor " & _
            "from P_ProfessorFalta where " & _
            "Dia between @anoLetivoParaData and @anoLetivoParaData2 AND DeletedOn Is NUll AND ISNULL(EFalta, 0) <> 0 " & _
            "group by dia, HoraInicio, HoraTermo, FK_Professor) as T"

        ' Dates are built as yyyyMMdd text. Because + binds tighter than &, an anoLetivoParaData
        ' of 2023 gives the range 20230901 to 20240831.
        Dim dt = SQL.Q([Shared].BdItem.Identificacao, query, SQL.Parameter("anoLetivoParaData", Me.anoLetivoParaData & "0901"), SQL.Parameter("anoLetivoParaData2", Me.anoLetivoParaData + 1 & "0831"))
        ' The single count replaces any earlier data.numFaltas.
        data.numFaltas = dt.FirstCell(Of Integer)(0)
    End Sub

    ''' <summary>
    ''' The query is distinct over student and class fields, so a student listed in two classes is
    ''' counted in each. RegimeGeral rows are read first, then Profissional rows if temProfissional
    ''' is set. Both feed the same Turma counters and the shared lEstrangeiros and lASE
    ''' dictionaries.
    ''' </summary>
    Private Sub GetSexoEstrangeiroNEECEIASE()

        ' Situation 6 passes whatever its date, and a situation date of 19000101 is treated like a
        ' missing one.
        Dim query As String = "select distinct FK_Aluno, SEXO, ID_Nacionalidade, AlunoComNEE, CEI, " & _
                                "EscalaoAse, M_Turma.FK_Escola, FK_Ano, Designacao, ReduzTurma, FK_Nivel from M_Matricula " & _
                                "join " + SQL.GetBdName([Shared].BdItem.Identificacao) + ".dbo.I_IdentAluno on FK_Aluno = PK_IdentAluno " & _
                                "join M_Turma on FK_Turma = PK_Turma " & _
                                "where AnoLectivo = @anoLetivo and ((Fk_SituacaoDaMatricula in (1, 8, 6) " & _
                                " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data " & _
                                "or DataSituacaoDaMatricula = '19000101')) or (FK_SituacaoDaMatricula = 6)) " & _
                                " order by FK_Ano"

        Dim dt = SQL.Q([Shared].BdItem.RegimeGeral, query, SQL.Parameter("anoLetivo", Me.anoLetivo), SQL.Parameter("Data", Me.dataSituacao))

        ' Schools are counted from the RegimeGeral rows only, before any Profissional rows are
        ' read.
        data.numEscolas = dt.Distinct("FK_Escola").Count

        For Each r As DataRow In dt.Rows
            Dim nomeTurma = BuildClassName(r.Try("FK_Escola", 0), r.Try("FK_Ano", 0), r.Try("Designacao"), False)

            Dim turma = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = nomeTurma)
            If (turma Is Nothing) Then
                turma = New DashBoardSupervisor.Turma()
                turma.nomeTurmaEscola = nomeTurma
                turma.idAno = r.Try("FK_Ano", 0)
                turma.idEscola = r.Try("FK_Escola", 0)
                data.lTurmas.Add(turma)
            End If

            Dim sexo As String = r.Try("SEXO")
            Dim nacionalidade As Integer = r.Try("ID_Nacionalidade", 0)
            Dim nee As Boolean = r.Try(Of Boolean)("AlunoComNEE", False)
            Dim ase As String = r.Try("EscalaoAse")
            Dim cei As Boolean = r.Try(Of Boolean)("CEI", False)
            Dim redutor As Integer = r.Try("ReduzTurma", 0)
            Dim FK_Nivel As Integer = r.Try("FK_Nivel", 0)

            ' FK_Nivel values 5 to 8 feed the four per-year counters; any other value adds to none
            ' of them.
            If FK_Nivel = 5 Then
                turma.numAlunos1Ano += 1
            End If

            If FK_Nivel = 6 Then
                turma.numAlunos2Ano += 1
            End If

            If FK_Nivel = 7 Then
                turma.numAlunos3Ano += 1
            End If

            If FK_Nivel = 8 Then
                turma.numAlunos4Ano += 1
            End If

            ' Any id other than 620, including 0 from a missing value, goes to numEstrangeiros and
            ' is tallied by id in data.lEstrangeiros.
            If nacionalidade <> 620 Then
                turma.numEstrangeiros += 1
                If data.lEstrangeiros.ContainsKey(nacionalidade) Then
                    data.lEstrangeiros(nacionalidade) += 1
                Else
                    data.lEstrangeiros(nacionalidade) = 1
                End If
            End If

            If cei Then
                turma.numCEI += 1
            End If

            ' SEXO values other than F and M add to neither count.
            If sexo = "F" Then
                turma.numMulheres += 1
            End If
            If sexo = "M" Then
                turma.numHomens += 1
            End If
            If nee Then
                turma.numNEE += 1
            End If
            ' NEE students are split by ReduzTurma: exactly 1 goes to numNEE_Redutor. Any other
            ' value, including a missing 0, goes to numNEE_NaoRedutor.
            If nee Then
                If redutor = 1 Then
                    turma.numNEE_Redutor += 1
                Else
                    turma.numNEE_NaoRedutor += 1
                End If
            End If

            ' A null or empty EscalaoAse is counted nowhere.
            If Not String.IsNullOrEmpty(ase) Then
                ' A is tested before B, so a value containing both letters counts as A. A value
                ' with neither goes to numASEOutros, while lASE is keyed by the raw string.
                If ase.Contains("A") Then
                    turma.numASEA += 1
                Else
                    If ase.Contains("B") Then
                        turma.numASEB += 1
                    Else
                        turma.numASEOutros += 1
                    End If
                End If

                If data.lASE.ContainsKey(ase) Then
                    data.lASE(ase) += 1
                Else
                    data.lASE(ase) = 1
                End If


            End If

        Next

        If Not temProfissional Then
            Exit Sub
        End If

        ' This query reads AlunoCEI and has no ReduzTurma or FK_Nivel, so the per-year counters
        ' stay untouched. It keeps rows with situation 1, or with a DataSituacao on or after
        ' @Data.
        query = "SELECT DISTINCT FK_Aluno, SEXO, ID_Nacionalidade, AlunoComNEE, AlunoCEI, EscalaoAse, " & _
                                "M_Turma.FK_EscolaAgrupamento, FK_Ano, Designacao FROM M_Turma " & _
                                "JOIN M_OfertaCurricular ON PK_Turma = FK_Turma " & _
                                "JOIN M_OfertaTurno ON PK_OfertaCurricular = FK_OfertaCurricular " & _
                                "JOIN M_LinhaMatricula ON PK_OfertaTurno = FK_OfertaTurno " & _
                                "JOIN M_Matricula ON FK_Matricula = PK_Matricula " & _
                                "JOIN " + SQL.GetBdName([Shared].BdItem.Identificacao) + ".dbo.I_IdentAluno ON FK_Aluno = PK_IdentAluno " & _
                                "WHERE AnoLectivo = @anoLetivo AND (FK_SituacaoMatricula = 1 OR DataSituacao >= @Data) " & _
                               "GROUP BY FK_Aluno, SEXO, ID_Nacionalidade, AlunoComNEE, AlunoCEI, EscalaoAse, " & _
                                "M_Turma.FK_EscolaAgrupamento, FK_Ano, Designacao ORDER BY FK_Ano"

        dt = SQL.Q([Shared].BdItem.Profissional, query, SQL.Parameter("anoLetivo", Me.anoLetivo), SQL.Parameter("Data", Me.dataSituacao))

        For Each r As DataRow In dt.Rows
            Dim nomeTurma = BuildClassName(r.Try("FK_EscolaAgrupamento", 0), r.Try("FK_Ano", 0), r.Try("Designacao"), True)

            Dim turma = data.lTurmas.Find(Function(x) x.nomeTurmaEscola = nomeTurma)
            If (turma Is Nothing) Then
                turma = New DashBoardSupervisor.Turma()
                turma.nomeTurmaEscola = nomeTurma
                turma.idAno = r.Try("FK_Ano", 0)
                turma.idEscola = r.Try("FK_EscolaAgrupamento", 0)
                turma.isProfissional = True
                data.lTurmas.Add(turma)
            End If

            ' A missing SEXO or EscalaoAse defaults to an empty string. An empty SEXO matches
            ' neither sex, and an empty EscalaoAse skips the ASE block.
            Dim sexo As String = r.Try(Of String)("SEXO", "")
            Dim nacionalidade As Integer = r.Try("ID_Nacionalidade", 0)
            Dim nee As Boolean = r.Try(Of Boolean)("AlunoComNEE", False)
            Dim ase As String = r.Try(Of String)("EscalaoAse", "")
            Dim cei As Boolean = r.Try(Of Boolean)("AlunoCEI", False)


            If nacionalidade <> 620 Then
                turma.numEstrangeiros += 1
                If data.lEstrangeiros.ContainsKey(nacionalidade) Then
                    data.lEstrangeiros(nacionalidade) += 1
                Else
                    data.lEstrangeiros(nacionalidade) = 1
                End If
            End If

            If cei Then
                turma.numCEI += 1
            End If

            If sexo = "F" Then
                turma.numMulheres += 1
            End If
            If sexo = "M" Then
                turma.numHomens += 1
            End If
            If nee Then
                turma.numNEE += 1
                ' Without a redutor value in these rows, every NEE student is counted as
                ' non-reducing.
                turma.numNEE_NaoRedutor += 1
            End If

            If Not String.IsNullOrEmpty(ase) Then
                If ase.Contains("A") Then
                    turma.numASEA += 1
                Else
                    If ase.Contains("B") Then
                        turma.numASEB += 1
                    Else
                        turma.numASEOutros += 1
                    End If
                End If

                If data.lASE.ContainsKey(ase) Then
                    data.lASE(ase) += 1
                Else
                    data.lASE(ase) = 1
                End If


            End If

        Next

    End Sub


End Class
