' Builds dashboard figures for the school year in anoLetivo from the main education database and,
' when temProfissional is set, from the professional-course database as well. Each routine runs
' one query per database and counts only enrolments whose situation date is empty or later than
' dataSituacao, then folds the returned rows into totals. Absence totals become one-point chart
' series in the shared data object, replacing that object's previous list. Disciplinary counts are
' added onto the per-class entries in data.lTurmas, and missing entries are created. The two
' databases name their school, situation and date columns differently, so each query is written
' twice.
Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Extensions.Data
Imports InovarDal
Imports System.Data

Partial Public Class DataGeneratorDirecao

    ''' <summary>
    ''' Totals absences by the weekday number that SQL Server's DATEPART(DW) returns, which depends
    ''' on the server's DATEFIRST setting. Values 2 to 7 feed the series labelled 2ª through Sab,
    ''' and any other value, such as 1, is dropped. For example, a row (Dia 2, 10) from one database
    ''' and a row (Dia 2, 4) from the other give 14 in series 2ª.
    ''' </summary>
    Private Sub GetFaltasPorDiaDaSemana()

        Dim query As String
        query = "select DATEPART(DW, M_MatriculaFalta.DataFalta) Dia, count(PK_MatriculaFalta) FaltasPorDia from M_MatriculaFalta join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula join M_Matricula on FK_Matricula = PK_Matricula join M_Turma on FK_Turma = PK_Turma where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and Fk_SituacaoDaMatricula in (1, 8, 6)  and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)" &
                "group by DATEPART(DW, M_MatriculaFalta.DataFalta)"
        Dim dtFaltas As DataTable
        dtFaltas = SQL.Q(BdItem.BdEducar, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", dataSituacao))

        If temProfissional Then

            ' count(distinct) stops an absence line that is joined to several M_TempoTipoFalta
            ' rows from being counted more than once.
            query = "select DATEPART(DW, M_LinhaMatriculaFalta.DataFalta) Dia, count(distinct PK_LinhaMatriculaFalta) FaltasPorDia from M_LinhaMatriculaFalta join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular join M_Turma on FK_Turma = PK_Turma " &
                  " where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and FK_SituacaoMatricula in (1, 8) and (DataSituacao is null or DataSituacao > @Data) " &
                  " group by DATEPART(DW, M_LinhaMatriculaFalta.DataFalta)"

            ' The aliases Dia and FaltasPorDia match the first query, so the merged rows share
            ' columns. The loop adds up every row with a given Dia, so one weekday's counts from
            ' both databases are summed.
            dtFaltas.Merge(SQL.Q(BdItem.BdProfissional, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", dataSituacao)))
        End If

        Dim faltasPorDiaTeorico = 0
        Dim faltasPorDiaPratico = 0
        Dim faltasPorDiaDoisTurnos = 0
        Dim faltasPorDiaSobTerra = 0
        Dim faltasPorDiaEstagio = 0
        Dim faltasPorDiaSabados = 0

        For Each row As DataRow In dtFaltas.Rows


            ' With the fallback of 0, a row without a usable Dia matches no branch and adds
            ' nothing.
            Dim diaSemana = row.Try("Dia", 0)


            If diaSemana = 2 Then
                faltasPorDiaTeorico += row.Try("FaltasPorDia", 0)
            End If

            If diaSemana = 3 Then
                faltasPorDiaPratico += row.Try("FaltasPorDia", 0)
            End If

            If diaSemana = 4 Then
                faltasPorDiaDoisTurnos += row.Try("FaltasPorDia", 0)
            End If

            If diaSemana = 5 Then
                faltasPorDiaSobTerra += row.Try("FaltasPorDia", 0)
            End If

            If diaSemana = 6 Then
                faltasPorDiaEstagio += row.Try("FaltasPorDia", 0)
            End If

            If diaSemana = 7 Then
                faltasPorDiaSabados += row.Try("FaltasPorDia", 0)
            End If

        Next

        ' Each series gets its own dictionary holding a single value keyed by the same label as
        ' the series name, so every weekday is a separate series with one point.
        Dim lunesValores As Dictionary(Of String, Double) = New Dictionary(Of String, Double)
        Dim martesValores As Dictionary(Of String, Double) = New Dictionary(Of String, Double)
        Dim miercolesValores As Dictionary(Of String, Double) = New Dictionary(Of String, Double)
        Dim juevesValores As Dictionary(Of String, Double) = New Dictionary(Of String, Double)
        Dim viernasValores As Dictionary(Of String, Double) = New Dictionary(Of String, Double)
        Dim sabadoValores As Dictionary(Of String, Double) = New Dictionary(Of String, Double)

        lunesValores("2ª") = CDbl(faltasPorDiaTeorico)
        martesValores("3ª") = CDbl(faltasPorDiaPratico)
        miercolesValores("4ª") = CDbl(faltasPorDiaDoisTurnos)
        juevesValores("5ª") = CDbl(faltasPorDiaSobTerra)
        viernasValores("6ª") = CDbl(faltasPorDiaEstagio)
        sabadoValores("Sab") = CDbl(faltasPorDiaSabados)

        ' Clearing first means a rerun replaces the six series instead of appending another six.
        ' All six are always added, even when a count is 0.
        data.dataSourceFaltasPorDiaDaSemana.Clear()
        data.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "2ª", .DicValues = lunesValores})
        data.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "3ª", .DicValues = martesValores})
        data.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "4ª", .DicValues = miercolesValores})
        data.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "5ª", .DicValues = juevesValores})
        data.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "6ª", .DicValues = viernasValores})
        data.dataSourceFaltasPorDiaDaSemana.Add(New GraphCache.Info With {.SerieName = "Sab", .DicValues = sabadoValores})

    End Sub

    ''' <summary>
    ''' Counts absences per SEXO value from I_IdentAluno in the student database, reached through a
    ''' three-part name built by SQL.GetBdName. Only "F" and "M" are totalled, so any other value is
    ''' left out, including a missing one that is read as an empty string.
    ''' </summary>
    Private Sub GetFaltasPorSexo()

        Dim query As String
        ' Only enrolments still active on the situation date are counted: those with no situation
        ' date, or one after dataSituacao.
        query = "select SEXO, count(distinct PK_MatriculaFalta) FaltasPorSexo from M_MatriculaFalta join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula join M_Matricula on FK_Matricula = PK_Matricula join " & SQL.GetBdName(BdItem.BdAluno) & ".dbo.I_IdentAluno on FK_Aluno = PK_IdentAluno join M_Turma on FK_Turma = PK_Turma where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and Fk_SituacaoDaMatricula in (1, 8, 6)  and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)" &
        "group by SEXO "

        Dim dtFaltas As DataTable
        dtFaltas = SQL.Q(BdItem.BdEducar, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", dataSituacao))

        If temProfissional Then

            query = "select SEXO, count(distinct PK_LinhaMatriculaFalta) FaltasPorSexo from M_LinhaMatriculaFalta join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula join M_Matricula on FK_Matricula = PK_Matricula join " & SQL.GetBdName(BdItem.BdAluno) & ".dbo.I_IdentAluno on FK_Aluno = PK_IdentAluno join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular join M_Turma on FK_Turma = PK_Turma where AnoLectivo = @anoLetivo and FK_TipoFalta in (1, 4) and FK_SituacaoMatricula in (1, 8) and (DataSituacao is null or DataSituacao > @Data) " &
                    "group by SEXO"

            ' The loop sums rows from both databases with the same SEXO; for example, F 30 and F 5
            ' give Feminino 35.
            dtFaltas.Merge(SQL.Q(BdItem.BdProfissional, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", dataSituacao)))

        End If


        Dim faltasPorSexoM = 0
        Dim faltasPorSexoF = 0

        For Each row As DataRow In dtFaltas.Rows

            Dim genero As String
            genero = row.Try("SEXO", "")

            If genero = "F" Then
                faltasPorSexoF += row.Try("FaltasPorSexo", 0)
            End If

            If genero = "M" Then
                faltasPorSexoM += row.Try("FaltasPorSexo", 0)
            End If

        Next


        Dim masculinoValores As Dictionary(Of String, Double) = New Dictionary(Of String, Double)
        Dim femininoValores As Dictionary(Of String, Double) = New Dictionary(Of String, Double)

        masculinoValores("Masculino") = CDbl(faltasPorSexoM)
        femininoValores("Feminino") = CDbl(faltasPorSexoF)

        ' Both series are always added, even when the total is 0, after the previous two are
        ' cleared.
        data.dataSourceFaltasPorGenero.Clear()
        data.dataSourceFaltasPorGenero.Add(New GraphCache.Info With {.SerieName = "Masculino", .DicValues = masculinoValores})
        data.dataSourceFaltasPorGenero.Add(New GraphCache.Info With {.SerieName = "Feminino", .DicValues = femininoValores})

    End Sub

    ''' <summary>
    ''' Counts disciplinary records per class and adds each count to the entry in data.lTurmas whose
    ''' name matches what BuildClassName returns. A class without an entry gets a new one carrying
    ''' its year and school ids. Counts are added to whatever an entry already holds.
    ''' </summary>
    Private Sub GetAcoesDisciplinares()


        Dim query As String
        ' Both queries read the same M_RegistoDisciplinar table in the student database and tell
        ' their records apart by AplicacaoOrigem: 2 in this query and 1 in the professional one.
        query = "select count(PK_RegistoDisciplinar) AccaoDisciplinares, FK_Ano, FK_Escola, Designacao from M_Turma join M_Matricula on PK_Turma = FK_Turma join " & SQL.GetBdName(BdItem.BdAluno) & ".dbo.M_RegistoDisciplinar on PK_Matricula = FK_Matricula where AnoLectivo = @anoLetivo and Fk_SituacaoDaMatricula in (1, 8, 6)  and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)" & _
              " and AplicacaoOrigem = 2 group by FK_Ano, FK_Escola, Designacao order by FK_Ano "

        Dim dtRegistos As DataTable
        dtRegistos = SQL.Q(BdItem.BdEducar, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", dataSituacao))

        For Each row As DataRow In dtRegistos.Rows

            Dim nomeTurma = BuildClassName(row.Try("FK_Escola", 0), row.Try("FK_Ano", 0), row.Try("Designacao"), False)
            ' Find matches on the built name, so a class that is already listed is updated rather
            ' than added a second time.
            Dim turma = data.lTurmas.Find(Function(u) u.nomeTurmaEscola = nomeTurma)
            If turma Is Nothing Then
                turma = New DashBoardSupervisor.Turma
                turma.nomeTurmaEscola = nomeTurma

                turma.idAno = row.Try("FK_Ano", 0)
                turma.idEscola = row.Try("FK_Escola", 0)
                data.lTurmas.Add(turma)
            End If

            turma.numAcoesDisciplinares += row.Try("AccaoDisciplinares", 0)

        Next

        ''' PROFISSIONAL

        If Not temProfissional Then Exit Sub

        ' Runs only when temProfissional is set. Here the school comes from FK_EscolaAgrupamento,
        ' and records are reached through the offering tables and M_LinhaMatricula.
        ' count(distinct) stops a record reached through several enrolment lines from being
        ' counted more than once.
        query = "select count(distinct PK_RegistoDisciplinar) AccaoDisciplinares, FK_Ano, FK_EscolaAgrupamento, Designacao from M_Turma join M_OfertaCurricular on PK_Turma = FK_Turma join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular join M_LinhaMatricula lm on PK_OfertaTurno = FK_OfertaTurno join " & SQL.GetBdName(BdItem.BdAluno) & ".dbo.M_RegistoDisciplinar r on lm.FK_Matricula = r.FK_Matricula where AnoLectivo = @anoLetivo and FK_SituacaoMatricula in (1, 8) and (DataSituacao is null or DataSituacao > @Data)" & _
              " and AplicacaoOrigem = 1 group by FK_Ano, FK_EscolaAgrupamento, Designacao order by FK_Ano"

        dtRegistos = SQL.Q(BdItem.BdProfissional, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", dataSituacao))

        For Each row As DataRow In dtRegistos.Rows

            ' BuildClassName gets True here and False above, and entries created from this query
            ' are flagged isProfissional.
            Dim nomeTurma = BuildClassName(row.Try("FK_EscolaAgrupamento", 0), row.Try("FK_Ano", 0), row.Try("Designacao"), True)
            Dim turma = data.lTurmas.Find(Function(u) u.nomeTurmaEscola = nomeTurma)
            If turma Is Nothing Then
                turma = New DashBoardSupervisor.Turma
                turma.nomeTurmaEscola = nomeTurma

                turma.idAno = row.Try("FK_Ano", 0)
                turma.idEscola = row.Try("FK_EscolaAgrupamento", 0)
                turma.isProfissional = True
                data.lTurmas.Add(turma)
            End If

            turma.numAcoesDisciplinares += row.Try("AccaoDisciplinares", 0)

        Next


    End Sub

End Class
