' Builds a per-class dashboard summary (a DashBoardDT) from the school databases for one class in
' one school year. The constructor loads the shared school and year lists once, then AddClass runs
' a fixed series of Get… routines. Each routine queries the INOVAR, INOVAR_PROFISSIONAL or IDENT
' database and writes counters, dictionaries or chart series into the same DTO. The school's
' semester setting picks between period-based and date-based success, absence and discipline
' figures. Two merge steps then combine paired chart series, and the result is stored per class
' for GetClassData to return.
Imports galnevex.Dashboard.General
Imports InovarDal
Imports InovarDal.DALIDENT
Imports InovarDal.DataAcessFactorys

Imports InovarMais.Core.Charts
Imports InovarMais.Core.Forms


Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Extensions.Collections
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices
Imports InovarMais.Core

Partial Public Class DataGeneratorDT

    ''' <summary>
    ''' School year that every query filters on; set once in the constructor.
    ''' </summary>
    Dim anoLetivo As Integer
    Dim idProfessor As Integer
    ''' <summary>
    ''' When True, GetDL54 also reads the last year of enrolment from the professional database.
    ''' </summary>
    Dim temProfissional As Boolean

    ''' <summary>
    ''' Shared by all instances and filled only while empty, so the first instance pays for the load
    ''' and later ones reuse the list.
    ''' </summary>
    Private Shared escolas As New List(Of EscolasAgrupamento)
    Private Shared anos As New List(Of NomeAnoEscolar)

    ''' <summary>
    ''' Holds one entry per class passed to AddClass; the constructor adds exactly one.
    ''' </summary>
    Private dicTurmaData As New Dictionary(Of Turma, DashBoardDT)

    ''' <summary>
    ''' Returns the DTO of the first stored class, which is the class given to the constructor
    ''' because no other code path adds entries.
    ''' </summary>
    Public Function GetClassData() As DashBoardDT
        Return dicTurmaData.First.Value
    End Function

    ''' <summary>
    ''' Stores the filters before loading shared lists and building the class data, because AddClass
    ''' and every query it triggers read anoLetivo, temProfissional and the other fields.
    ''' </summary>
    Public Sub New(anoLetivo As Integer, temProfissional As Boolean, idProfessor As Integer, turma As Turma)
        Me.anoLetivo = anoLetivo
        Me.temProfissional = temProfissional

        Me.idProfessor = idProfessor

        If escolas.Count = 0 Then
            escolas = New EscolasAgrupamentoCollection().Load().GetList()
        End If

        If anos.Count = 0 Then
            anos = New NomeAnoEscolarCollection().Load().GetList()
        End If

        AddClass(turma)
    End Sub
    ''' <summary>
    ''' Fills a fresh DTO for the class and stores it under that class, replacing any earlier DTO
    ''' for the same key.
    ''' </summary>
    Private Sub AddClass(turma As Turma)
        Dim ano = New AnoLectivo(AnoLectivo.Columns.Ano, anoLetivo)
        ' The school settings come from the record with id 1, whatever class is passed in.
        Dim escola = New Escola(1)
        Dim dto As New DashBoardDT

        ' Counters that do not depend on periods run first; they each add to separate DTO fields,
        ' so their relative order does not matter.
        Call GetSexoEstrangeiroNEECEIASE(dto, turma)

        Call GetRepetentes(dto, turma)
        Call GetAlunosEmApoio(dto, turma)
        Call GetEnsinoArticulado(dto, turma)
        Call GetPLNM(dto, turma)
        Call GetRegistosComportamento(dto, turma)
        Call GetFaltasDisciplinares(dto, turma)
        Call GetNumFaltasInjustificadas(dto, turma)
        Call GetMarcacoesAgenda(dto, turma)
        Call GetAcessosConsulta(dto, turma)
        Call GetMiniDashFaltasDisciplinares(dto, turma)

        Call GetDL54(dto, turma)

        Call FaltasPorSexo(dto, turma)
        Call FaltasPorDisciplia(dto, turma)
        Call FaltasPorDiaDaSemana(dto, turma)

        ' Semester mode needs the school flag and a first semester year that is not after
        ' anoLetivo; if AnoInicialSemestres equals anoLetivo, Not (x > x) is True, so semesters
        ' apply.
        Dim usasemstre = escola.UsaSemestres AndAlso Not escola.AnoInicialSemestres > anoLetivo


        If usasemstre Then

            ' The IDENT connection factory is assigned every time the semester branch runs, before
            ' the period list is fetched.
            IdentDataConnection.DBFactory = New ServiceStack.OrmLite.OrmLiteConnectionFactory(SQL.GetConnectionString(SQL.BdItem.IDENT), ServiceStack.OrmLite.SqlServerDialect.Provider)
            ' Intermediate periods are removed, so the period-based routines receive only the main
            ' periods of the semester organisation.
            Dim organizacoesEPeriodos = OrganizacaoFactory.GetAllPeriodosOrganizacoesDisponiveis(anoLetivo)
            ' por se estar na parte de semestres, retiramos os periodos intercalares
            organizacoesEPeriodos.RemoveAll(Function(x) x.Intercalar)
            Call GetSucesso(dto, turma, organizacoesEPeriodos)
            Call GetQualidadeSucesso(dto, turma, organizacoesEPeriodos)
            Call GetAbsentismo(dto, turma, organizacoesEPeriodos)
            Call GetAbsentismoOutras(dto, turma, organizacoesEPeriodos)
            Call GetIndisciplinaRegistosComportamento(dto, turma, organizacoesEPeriodos)
            Call GetIndisciplinaFDs(dto, turma, organizacoesEPeriodos)
        Else
            ' Without semesters, the figures are split by the three period start dates plus the
            ' end of the third period of the school year.
            Call GetSucesso(dto, turma)
            Call GetQualidadeSucesso(dto, turma)
            Call GetAbsentismo(dto, turma, ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
            Call GetAbsentismoOutras(dto, turma, ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
            Call GetIndisciplinaRegistosComportamento(dto, turma, ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
            Call GetIndisciplinaFDs(dto, turma, ano.P1DataInicio, ano.P2DataInicio, ano.P3DataInicio, ano.P3DataFim)
        End If

        ' Merging must follow both branches, since it reads the success and discipline series that
        ' those routines filled.
        Me.MergeGraficosSucessos(dto.dataSourceSucesso, dto.dataSourceQualidadeSucesso, dto.dataSourceSucessoEQualidadeMerged)
        Me.MergeGraficosIndisciplina(dto.dataSourceIndisciplina, dto.dataSourceIndisciplina2, dto.dataSourceIndisciplinaMerged)

        dicTurmaData(turma) = dto
    End Sub

    ''' <summary> Faz merge das colecções dos gráficos de sucessos/qualidade </summary>
    Private Sub MergeGraficosSucessos(a As List(Of GraphCache.Info), b As List(Of GraphCache.Info), z As List(Of GraphCache.Info))
        ' percorre 
        For Each ay In a
            ' Find returns the first match, so a duplicate SerieName in b uses only its first
            ' entry.
            Dim bi = b.Find(Function(x) x.SerieName = ay.SerieName)

            Dim negra As New GraphCache.Info
            negra.FieldName = ay.FieldName
            negra.SerieName = ay.SerieName
            negra.Value = ay.Value

            Dim dv As New Dictionary(Of String, Double)
            ' Only the first value of each source dictionary is kept, labelled so both bars share
            ' one series point.
            dv("Sucesso") = ay.DicValues.First.Value
            dv("Qualidade sucesso") = bi.DicValues.First.Value

            negra.DicValues = dv
            z.Add(negra)
        Next
    End Sub

    ''' <summary> Faz merge das colecções dos gráficos de absentismo/indisciplina </summary>
    Private Sub MergeGraficosIndisciplina(a As List(Of GraphCache.Info), b As List(Of GraphCache.Info), z As List(Of GraphCache.Info))
        ' percorre 
        For Each ay In a
            Dim bi = b.Find(Function(x) x.SerieName = ay.SerieName)

            Dim negra As New GraphCache.Info
            negra.FieldName = ay.FieldName
            negra.SerieName = ay.SerieName
            negra.Value = ay.Value

            Dim dv As New Dictionary(Of String, Double)
            dv("Registos comportamento") = ay.DicValues.First.Value
            dv("Faltas disciplinares") = bi.DicValues.First.Value

            negra.DicValues = dv
            z.Add(negra)
        Next
    End Sub

    ''' <summary>
    ''' Collects the class's students, then counts those with decided measures in active processes,
    ''' the highest measure category per student, and the RTP, PEI and PIT flags. It returns early,
    ''' leaving the DTO fields at their defaults, when the class has no students or none has a
    ''' decided measure.
    ''' </summary>
    Private Sub GetDL54(dto As DashBoardDT, t As Turma)

        Dim estudantes As New List(Of Integer)

        ' Professional classes reach students through offer, shift and enrolment-line tables in
        ' their own database, and exclude a different set of enrolment situations from regular
        ' classes.
        If t.eProfissional Then

            Dim strQuery = "select distinct FK_Aluno" _
                        & " from M_Turma" _
                        & " join M_OfertaCurricular on PK_Turma = FK_Turma" _
                        & " join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular" _
                        & " join M_LinhaMatricula on PK_OfertaTurno = FK_OfertaTurno" _
                        & " join M_Matricula on FK_Matricula = PK_Matricula" _
                        & " where  AnoLectivo = " & anoLetivo _
                        & " and fk_situacaomatricula not in (2, 3, 5, 7)" _
                        & " and M_Turma.FK_EscolaAgrupamento = " & t.idEscola _
                        & " and FK_Ano = " & t.idAno _
                        & " and Designacao = @designacao"


            ' A student enrolled through several lines appears once after Distinct.
            estudantes = SQL.Q(SQL.BdItem.INOVAR_PROFISSIONAL, strQuery, SQL.Parameter("designacao", t.designacao)).Distinct
        Else

            estudantes = SQL.Q(SQL.BdItem.INOVAR, "select fk_aluno from m_turma join m_matricula on pk_turma = fk_turma " & _
                          " where AnoLectivo = " & anoLetivo & _
                          " and fk_situacaodamatricula not in (2, 3, 10, 11)" & _
                          " and FK_Escola = " & t.idEscola & _
                         " and FK_Ano = " & t.idAno & _
                         " and Designacao = @designacao", SQL.Parameter("designacao", t.designacao)).Distinct
        End If

        ' Returning here avoids building an empty IN list in the next query.
        If Not estudantes.Any Then Exit Sub

        Dim strQ As String

        ' Grouping by IdAluno gives one row per student with the highest category among their
        ' decided measures, so dt row counts are student counts.
        strQ = "Select p.IdAluno," _
            & " max(m.IdCategoria) as idCategoria" _
            & " From dl54_ProcessoMedidas pm" _
            & " join DL54_Processo p on p.Id = pm.IdProcesso" _
            & " Join DL54_Medida m on m.Id = pm.IdMedida " _
            & " where decidida = 1 and p.ativo= 1 and p.AnoLetivo = " & anoLetivo _
            & " and p.IdAluno in (" & String.Join(", ", estudantes) & ")" _
            & " Group by p.IdAluno "

        Dim dt = SQL.Q(SQL.BdItem.IDENT, strQ, SQL.EmptyParam)

        Dim idAlunosComProc = dt.Distinct("IdAluno")

        If (Not idAlunosComProc.Any) Then Exit Sub

        '' ANO DE ESCOLARIDADE
        Dim idAnoUltimaMatricula As Dictionary(Of Integer, Integer) = SQL.Q(SQL.BdItem.INOVAR,
                "select fk_aluno, max(fk_nivel) fk_nivel " &
                " from m_matricula join m_turma on fk_turma = pk_turma " &
                " where fk_aluno in (" & idAlunosComProc.ToCsv & ")" &
                " and AnoLectivo = " & anoLetivo &
                " group by FK_Aluno", SQL.EmptyParam).ToDictionary(Of Integer, Integer)("FK_Aluno", "fk_nivel")

        Dim idAnoMatriculaProf As New Dictionary(Of Integer, Integer)
        If temProfissional Then
            idAnoMatriculaProf = SQL.Q(SQL.BdItem.INOVAR_PROFISSIONAL,
           "select FK_Aluno, max(fk_ano) fk_ano " &
           "From m_turma " &
           "join m_ofertacurricular on pk_turma = fk_turma " &
           "Join m_ofertaturno On pk_ofertacurricular = fk_ofertacurricular " &
           "join m_linhamatricula on fk_ofertaturno = pk_ofertaturno " &
           "Join M_Matricula On FK_Matricula = PK_Matricula" &
           " where fk_aluno in (" & idAlunosComProc.ToCsv & ")" &
           " and AnoLectivo = " & anoLetivo &
           " Group by FK_Aluno", SQL.EmptyParam).ToDictionary(Of Integer, Integer)("FK_Aluno", "fk_ano")
        End If

        ' Counts only students with at least one decided measure in an active process, not every
        ' student of the class.
        dto.numAlunosDL54 = idAlunosComProc.Count

        '' POR IDCATEGORIA => CONTADOR
        Dim idCategorias = dt.Distinct("idCategoria")
        For Each categoria In idCategorias
            ' For example, students whose highest categories are 1, 3 and 3 give
            ' lDL54NivelMedida(1) = 1 and lDL54NivelMedida(3) = 2.
            dto.lDL54NivelMedida(categoria) = dt.Select("idCategoria = " & categoria).Count
        Next

        ' Counts active processes with the flag across all class students, with or without decided
        ' measures; a student with two such processes in the year counts twice.
        dto.RTP = SQL.Q(SQL.BdItem.IDENT,
              "Select count(p.rtp) RTP From DL54_Processo p" _
              & " where rtp = 1 and ativo= 1 and p.AnoLetivo = " & anoLetivo _
              & " and p.IdAluno in (" & String.Join(", ", estudantes) & ")", SQL.EmptyParam).FirstCell(Of Integer)(0)

        dto.PEI = SQL.Q(SQL.BdItem.IDENT,
              "Select count(p.pei) PEI From DL54_Processo p" _
              & " where pei = 1 and ativo= 1 and p.AnoLetivo = " & anoLetivo _
              & " and p.IdAluno in (" & String.Join(", ", estudantes) & ")", SQL.EmptyParam).FirstCell(Of Integer)(0)

        dto.PIT = SQL.Q(SQL.BdItem.IDENT,
            "Select count(p.pit) PIT From DL54_Processo p" _
          & " where pit = 1 and ativo= 1 and p.AnoLetivo = " & anoLetivo _
          & " and p.IdAluno in (" & String.Join(", ", estudantes) & ")", SQL.EmptyParam).FirstCell(Of Integer)(0)

    End Sub

    ''' <summary>
    ''' Counts students, boys, CEI, NEE, ASE tiers and foreigners for the class, with separate
    ''' queries and column handling for professional and regular classes.
    ''' </summary>
    Private Sub GetSexoEstrangeiroNEECEIASE(dto As DashBoardDT, t As Turma)
        Dim result As DataTable
        If t.eProfissional Then
            ' Only students in situation 1 whose situation date is empty or later than today are
            ' included.
            Dim strQuery = "select distinct FK_Aluno, SEXO, ID_Nacionalidade, AlunoComNEE, AlunoCEI, EscalaoAse, M_Turma.FK_EscolaAgrupamento, FK_Ano, Designacao" _
                        & " from M_Turma" _
                        & " join M_OfertaCurricular on PK_Turma = FK_Turma" _
                        & " join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular" _
                        & " join M_LinhaMatricula on PK_OfertaTurno = FK_OfertaTurno" _
                        & " join M_Matricula on FK_Matricula = PK_Matricula" _
                        & " join " & SQL.GetBdName(SQL.BdItem.IDENT) & ".dbo.I_IdentAluno on FK_Aluno = PK_IdentAluno" _
                        & " where  AnoLectivo = @anoLetivo" _
                        & " and FK_SituacaoMatricula = 1 " _
                        & " and (DataSituacao is null or DataSituacao > @Now) " _
                        & " and M_Turma.FK_EscolaAgrupamento = @idEscola" _
                        & " and FK_Ano = @idAno" _
                        & " and Designacao = @designacao"


            result = SQL.Q(SQL.BdItem.INOVAR_PROFISSIONAL, strQuery,
                           SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Now", Now.Date), SQL.Parameter("idEscola", t.idEscola), SQL.Parameter("idAno", t.idAno), SQL.Parameter("designacao", t.designacao))


            For Each dr As DataRow In result.Rows
                Dim sexo As String = dr.Try("SEXO", "")
                ' In this branch the variable named AlunoComNEE holds ID_Nacionalidade, CEI holds
                ' the AlunoComNEE column and NEE holds AlunoCEI; the counters below use these
                ' variables as named.
                Dim AlunoComNEE As Integer = dr.Try("ID_Nacionalidade", 0)
                Dim CEI As Boolean = dr.Try("AlunoComNEE", False)
                Dim ESCALAO As String = dr.Try("EscalaoAse", "")
                Dim NEE As Boolean = dr.Try("AlunoCEI", False)

                'Alunos (Total)
                dto.nAlunos += 1

                'Alunos do Sexo Masculino
                If sexo = "M" Then
                    dto.nRapazes += 1
                End If

                'Alunos CEI
                If NEE Then
                    dto.nCEI += 1
                End If

                'Alunos NEE
                If CEI Then
                    ' Professional rows have no ReduzTurma column, so each student counted here
                    ' also goes to numNEE_NaoRedutor.
                    dto.nNEE += 1

                    dto.numNEE_NaoRedutor += 1
                End If

                'Alunos ASE
                If Not String.IsNullOrEmpty(ESCALAO) Then

                    ' "A" is tested before "B", so an escalão containing both letters counts as A;
                    ' any other non-empty value goes to numASEOutros.
                    If ESCALAO.Contains("A") Then
                        dto.nASEA += 1
                    ElseIf ESCALAO.Contains("B") Then
                        dto.nASEB += 1
                    Else
                        dto.numASEOutros += 1
                    End If

                    ' lASE is keyed by the exact escalão text, so different spellings of one tier
                    ' are kept apart.
                    If dto.lASE.ContainsKey(ESCALAO) Then
                        dto.lASE(ESCALAO) += 1
                    Else
                        dto.lASE(ESCALAO) = 1
                    End If
                End If

                'Alunos Estrangeiros
                If AlunoComNEE <> 620 Then
                    dto.nEstrangeiros += 1

                    If dto.lEstrangeiros.ContainsKey(AlunoComNEE) Then
                        dto.lEstrangeiros(AlunoComNEE) += 1
                    Else
                        dto.lEstrangeiros(AlunoComNEE) = 1
                    End If
                End If
            Next
        Else

            ' Includes situations 1, 8 and 6 whose situation date is empty or after today, plus
            ' situation 6 whatever its date.
            Dim strQuery = "select distinct FK_Aluno, SEXO, ID_Nacionalidade, AlunoComNEE, CEI, EscalaoAse, M_Turma.FK_Escola, FK_Ano, Designacao, ReduzTurma" _
               & " from M_Matricula" _
               & " join " & SQL.GetBdName(SQL.BdItem.IDENT) & ".dbo.I_IdentAluno on FK_Aluno = PK_IdentAluno" _
               & " join M_Turma on FK_Turma = PK_Turma" _
               & " where AnoLectivo = @anoLetivo" _
               & " and ((Fk_SituacaoDaMatricula in (1, 8, 6) " _
               & " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Now))" _
               & " or (FK_SituacaoDaMatricula = 6))" _
               & " and M_Turma.FK_Escola = @idEscola" _
               & " and FK_Ano = @idAno" _
               & " and Designacao = @designacao"

            result = SQL.Q(SQL.BdItem.INOVAR, strQuery,
                           SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Now", Now.Date), SQL.Parameter("idEscola", t.idEscola), SQL.Parameter("idAno", t.idAno), SQL.Parameter("designacao", t.designacao))

            For Each dr As DataRow In result.Rows
                Dim sexo As String = dr.Try("SEXO", "")
                Dim AlunoComNEE As Integer = dr.Try("ID_Nacionalidade", 0)
                Dim NEE As Boolean = dr.Try("AlunoComNEE", False)
                Dim ESCALAO As String = dr.Try("EscalaoAse", "")
                Dim CEI As Boolean = dr.Try("CEI", False)
                Dim ReduzTurma As Integer = dr.Try("ReduzTurma", 0)

                'Alunos
                dto.nAlunos += 1

                'Estrangeiros
                If AlunoComNEE <> 620 Then
                    dto.nEstrangeiros += 1

                    If dto.lEstrangeiros.ContainsKey(AlunoComNEE) Then
                        dto.lEstrangeiros(AlunoComNEE) += 1
                    Else
                        dto.lEstrangeiros(AlunoComNEE) = 1
                    End If
                End If

                'Rapazes
                If sexo = "M" Then dto.nRapazes += 1

                'CEI
                If CEI Then dto.nCEI += 1

                ' NEE
                If NEE Then
                    dto.nNEE += 1
                End If

                ' A student marked NEE counts as redutor only when ReduzTurma is exactly 1; a
                ' missing value reads as 0 and counts as non-redutor.
                If NEE Then
                    If ReduzTurma = 1 Then
                        dto.numNEE_Redutor += 1
                    Else
                        dto.numNEE_NaoRedutor += 1
                    End If
                End If


                'ASE
                If Not String.IsNullOrEmpty(ESCALAO) Then

                    ' Same tier rule as the professional branch: "A" wins over "B", and other
                    ' non-empty values go to numASEOutros.
                    If ESCALAO.Contains("A") Then
                        dto.nASEA += 1
                    ElseIf ESCALAO.Contains("B") Then
                        dto.nASEB += 1
                    Else
                        dto.numASEOutros += 1
                    End If

                    If dto.lASE.ContainsKey(ESCALAO) Then
                        dto.lASE(ESCALAO) += 1
                    Else
                        dto.lASE(ESCALAO) = 1
                    End If
                End If
            Next

        End If

    End Sub

End Class
