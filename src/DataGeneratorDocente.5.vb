' Fills the per-class counters and the teacher-level totals of the dashboard object held in data,
' for the teacher idProfessor in school year anoLetivo. Each method runs one SQL query against
' BdItem.SUCESSO, and a second one against BdItem.PROFISSIONAL or BdItem.IDU when temProfissional
' is set. Result rows are matched back to data.lTurmas through the key built by
' DataGeneratorDT.BuildClassName from school, year and designation. GetSexoEstrangeiroNEECEIASE
' and GetPLNM add classes that are missing from data.lTurmas. GetRegistosComportamentoTurma and
' GetFaltasDisciplinaresTurma only update classes that are already there, because their queries
' are restricted to the ids already in that list.
Imports System.Data.SqlClient
Imports InovarDAL
Imports InovarMais.Modelo
Imports InovarModelos.ModuloApoios
Imports InovarModelos.ModuloRelatorios
Imports InovarModelos
Imports InovarModelos.ModuloPlaneamento
Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Extensions.Data

Partial Public Class DataGeneratorDocente


    ''' <summary>
    ''' Stores in numRegistosComportamento the number of behaviour records per class. Regular
    ''' classes are counted from records with aplicacaoorigem 2. Professional classes are counted
    ''' from records with aplicacaoorigem 1.
    ''' </summary>
    Private Sub GetRegistosComportamentoTurma()
        ' Takes ids only from classes already in data.lTurmas, so every row the query returns
        ' belongs to a class the later Find can locate.
        Dim pksTurmas = data.lTurmas.Where(Function(t) t.profissional = False).Select(Function(t) t.idTurma).Distinct
        ' Skips the query when there are no ids, which would otherwise produce an empty "in ()"
        ' list and invalid SQL.
        If pksTurmas.Count > 0 Then
            ' The behaviour table is read from the IDU database while M_Turma and M_Matricula are
            ' read from the connection's own database. Grouping by FK_Ano, FK_Escola and
            ' Designacao gives one row per class key.
            Dim query = "select COUNT(r.PK_MatriculaComportamentoAluno) " &
                "FaltasComportamento, FK_Ano, FK_Escola, Designacao " &
                " from M_Turma " &
                "join M_Matricula on PK_Turma = FK_Turma " &
                "join " & SQL.GetBdName(BdItem.IDU) & ".dbo.M_MatriculaComportamentoAluno r on PK_Matricula = r.fk_matricula " &
                "where AnoLectivo = @anoLetivo and r.aplicacaoorigem = 2 " &
                "and pk_turma in (" & String.Join(", ", pksTurmas) & ") " &
                "and FK_SituacaoDaMatricula in (1) " &
                " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data) " &
                "group by FK_Ano, FK_Escola, Designacao "

            ' Now.Date feeds the situation-date filter. An enrolment whose situation is dated
            ' today or earlier is dropped, while one dated tomorrow is still counted.
            Dim dt As DataTable = SQL.Q(BdItem.SUCESSO, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", Now.Date))
            For Each dr As DataRow In dt.Rows
                ' The flag False builds the regular-class form of the key, matching how regular
                ' classes are created in GetSexoEstrangeiroNEECEIASE.
                Dim claasName As String = DataGeneratorDT.BuildClassName(dr.Try("FK_Escola", 0), dr.Try("FK_Ano", 0), dr.Try("Designacao"), False)
                Dim turma As DashBoardProfessor.Turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = claasName)
                ' Assigns rather than adds, so a second run of this method replaces the previous
                ' count instead of accumulating it.
                turma.numRegistosComportamento = dr.Try("FaltasComportamento", 0)
            Next
        End If
        If temProfissional Then
            Dim pksTurmasProfissionais = data.lTurmas.Where(Function(t) t.profissional = True).Select(Function(t) t.idTurma).Distinct
            If pksTurmasProfissionais.Count > 0 Then
                ' Here the behaviour table is local and M_Turma comes from the professional
                ' database. This query has no enrolment-status or date filter, unlike the regular
                ' branch.
                Dim query = "select COUNT(PK_MatriculaComportamentoAluno) FaltasComportamento, FK_Ano, FK_EscolaAgrupamento, Designacao from M_MatriculaComportamentoAluno " &
                          "join " & SQL.GetBdName(BdItem.PROFISSIONAL) & ".dbo.M_Turma on FK_Turma =PK_Turma " &
                          "where AnoLectivo = @anoLetivo " &
                          "and pk_turma in (" & String.Join(", ", pksTurmasProfissionais) & ") " &
                          "and aplicacaoorigem = 1 " &
                          "group by FK_Ano, FK_EscolaAgrupamento, Designacao "
                ' Executed on BdItem.IDU, since that is where M_MatriculaComportamentoAluno lives
                ' for this query.
                Dim dt As DataTable = SQL.Q(BdItem.IDU, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo))
                For Each dr As DataRow In dt.Rows
                    ' Uses FK_EscolaAgrupamento and the flag True, the same inputs used when
                    ' professional classes are created in GetSexoEstrangeiroNEECEIASE, so the keys
                    ' agree.
                    Dim claasName As String = DataGeneratorDT.BuildClassName(dr.Try("FK_EscolaAgrupamento", 0), dr.Try("FK_Ano", 0), dr.Try("Designacao"), True)
                    Dim turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = claasName)
                    turma.numRegistosComportamento = dr.Try("FaltasComportamento", 0)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores in numFaltasDisciplinares the number of absences of type 3 per class, for regular
    ''' and, when enabled, professional classes.
    ''' </summary>
    Private Sub GetFaltasDisciplinaresTurma()
        Dim pksTurmas = data.lTurmas.Where(Function(t) t.profissional = False).Select(Function(t) t.idTurma).Distinct
        If pksTurmas.Count > 0 Then
            ' count(distinct PK_MatriculaFalta) makes each absence count once even when the joins
            ' repeat it. Enrolments with situation 1 or 8 are kept only while their situation date
            ' is empty or after today.
            Dim query = "select count(distinct PK_MatriculaFalta) FaltasDisciplinares, FK_Ano, FK_Escola, Designacao from M_MatriculaFalta " &
                      "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                      "join M_Matricula on FK_Matricula = PK_Matricula " &
                      "join M_Turma on FK_Turma = PK_Turma " &
                      "where FK_TipoFalta = 3 and anoLectivo = @anoLetivo " &
                      "and pk_turma in (" & String.Join(", ", pksTurmas) & ") " &
                      "and Fk_SituacaoDaMatricula in (1, 8) " &
                      " and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)" &
                      "group by FK_Ano, FK_Escola, Designacao order by FK_Ano"
            ' Same anoLetivo and today's date parameters as the behaviour query.
            Dim dt = SQL.Q(BdItem.SUCESSO, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", Now.Date))
            For Each dr As DataRow In dt.Rows
                Dim claasName As String = DataGeneratorDT.BuildClassName(dr.Try("FK_Escola", 0), dr.Try("FK_Ano", 0), dr.Try("Designacao"), False)
                Dim turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = claasName)
                ' Overwrites the class's value with the grouped count.
                turma.numFaltasDisciplinares = dr.Try("FaltasDisciplinares", 0)
            Next
        End If
        If temProfissional Then
            Dim pksTurmasProfissionais = data.lTurmas.Where(Function(t) t.profissional = True).Select(Function(t) t.idTurma).Distinct
            If pksTurmasProfissionais.Count > 0 Then
                ' An absence line can have several M_TempoTipoFalta rows. Counting distinct
                ' PK_LinhaMatriculaFalta means three type-3 time rows on one line add 1, not 3.
                Dim query = "select count(distinct PK_LinhaMatriculaFalta) FaltasDisciplinares, FK_Ano, FK_EscolaAgrupamento, Designacao from M_LinhaMatriculaFalta " &
                          "join M_TempoTipoFalta on PK_LinhaMatriculaFalta = FK_LinhaMatriculaFalta " &
                          "join M_LinhaMatricula on FK_LinhaMatricula = PK_LinhaMatricula " &
                          "join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                          "join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                          "join M_Turma on FK_Turma = PK_Turma " &
                          "where M_TempoTipoFalta.Fk_TipoFalta = 3 and anoLectivo = @anoLetivo " &
                          "and pk_turma in (" & String.Join(", ", pksTurmasProfissionais) & ") " &
                          "and FK_SituacaoMatricula in (1) " &
                          " and (DataSituacao is null or DataSituacao > @Data) " &
                          "group by FK_Ano, FK_EscolaAgrupamento, Designacao " &
                          " order by FK_Ano"
                ' Runs on the professional database, which holds every table named in this query.
                Dim dt As DataTable = SQL.Q(BdItem.PROFISSIONAL, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", Now.Date))
                For Each dr As DataRow In dt.Rows
                    Dim claasName As String = DataGeneratorDT.BuildClassName(dr.Try("FK_EscolaAgrupamento", 0), dr.Try("FK_Ano", 0), dr.Try("Designacao"), True)
                    Dim turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = claasName)
                    turma.numFaltasDisciplinares = dr.Try("FaltasDisciplinares", 0)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts, per class taught by this teacher, the students by sex, nationality other than 620,
    ''' and the NEE, CEI and ASE flags. Classes found here that are not yet in data.lTurmas are
    ''' created.
    ''' </summary>
    Private Sub GetSexoEstrangeiroNEECEIASE()
        ' "select distinct" over student, class and attributes collapses the repeats caused by
        ' joining every offer the teacher has in a class. A student is therefore counted once per
        ' class, but once in each class they attend.
        Dim query As String = "select distinct FK_Aluno, SEXO, ID_Nacionalidade, AlunoComNEE, CEI, EscalaoAse, M_Turma.FK_Escola, FK_Ano, Designacao, M_Turma.PK_Turma " &
                            "from M_Matricula " &
                            "join " & SQL.GetBdName(BdItem.IDU) & ".dbo.I_IdentAluno on FK_Aluno = PK_IdentAluno " &
                            "join M_Turma on M_Matricula.FK_Turma = PK_Turma " &
                            "join M_OfertaCurricular on PK_Turma = M_OfertaCurricular.FK_Turma " &
                            "join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular " &
                            "join M_OfertaProfessor on PK_OfertaTurno = FK_OfertaTurno " &
                            "where  AnoLectivo = @anoLetivo " &
                            "and ((Fk_SituacaoDaMatricula in (1, 8, 6)  and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)) or (FK_SituacaoDaMatricula = 6)) " &
                            " and fk_professor = @idProfessor order by FK_Ano"

        ' idProfessor limits rows to classes where M_OfertaProfessor links this teacher to an
        ' offer.
        Dim dt = SQL.Q(BdItem.SUCESSO, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", Now.Date), SQL.Parameter(Of Integer)("idProfessor", idProfessor))
        For Each dr As DataRow In dt.Rows
            Dim className As String = DataGeneratorDT.BuildClassName(dr.Try("FK_Escola", 0), dr.Try("FK_Ano", 0), dr.Try("Designacao"), False)
            Dim turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = className)
            ' A class first seen here is created with its id and year and added to data.lTurmas,
            ' so later lookups by the same key find it.
            If turma Is Nothing Then
                turma = New DashBoardProfessor.Turma(dr.Try("PK_Turma", 0), False)
                turma.nomeTurmaEscola = className
                turma.idAno = dr.Try("FK_Ano", 0)
                data.lTurmas.Add(turma)
            End If
            Dim sexo As String = dr.Try("SEXO")
            Dim idNacionalidade As Integer = dr.Try("ID_Nacionalidade", 0)
            Dim AlunoNEE As Boolean = dr.Try(Of Boolean)("AlunoComNEE", False)
            Dim ASE As String = dr.Try("EscalaoAse")
            Dim CEI As Boolean = dr.Try(Of Boolean)("CEI", False)

            ' Nationality is compared as an integer here. A missing value reads as 0 and so counts
            ' as foreign.
            If idNacionalidade <> 620 Then
                turma.numEstrangeiros += 1
            End If
            If CEI Then
                turma.numCEI += 1
            End If
            If sexo = "F" Then
                turma.numMulheres += 1
            End If
            If sexo = "M" Then
                turma.numHomens += 1
            End If
            If AlunoNEE Then
                turma.numNEE += 1
            End If
            ' ASE is tested with Contains, so a value holding both A and B increments both numASEA
            ' and numASEB.
            If ASE.Contains("A") Then
                turma.numASEA += 1
            End If
            If ASE.Contains("B") Then
                turma.numASEB += 1
            End If
        Next

        ' Professional classes join through M_ProfessorTurno and M_LinhaMatricula. They use
        ' FK_SituacaoMatricula = 1 with DataSituacao in place of the regular status columns.
        If temProfissional Then
            query = "select distinct FK_Aluno, SEXO, ID_Nacionalidade, AlunoComNEE, AlunoCEI, EscalaoAse, M_Turma.FK_EscolaAgrupamento, FK_Ano, Designacao, PK_Turma from M_Turma " &
                  "join M_OfertaCurricular on PK_Turma = FK_Turma " &
                  "join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular " &
                  "join M_ProfessorTurno on PK_OfertaTurno = M_ProfessorTurno.FK_OfertaTurno " &
                  "join M_LinhaMatricula on PK_OfertaTurno = M_LinhaMatricula.FK_OfertaTurno " &
                  "join M_Matricula on FK_Matricula = PK_Matricula " &
                  "join " & SQL.GetBdName(BdItem.IDU) & ".dbo.I_IdentAluno on FK_Aluno = PK_IdentAluno " &
                  "where AnoLectivo = @anoLetivo " &
                  "and FK_SituacaoMatricula = 1 " &
                  " and (DataSituacao is null or DataSituacao > @Data) " &
                  " and fk_professor = @idProfessor order by FK_Ano"
            ' Reuses query and dt, replacing the regular results that the loop above has already
            ' consumed.
            dt = SQL.Q(BdItem.PROFISSIONAL, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of DateTime)("Data", Now.Date), SQL.Parameter(Of Integer)("idProfessor", idProfessor))
            For Each dr As DataRow In dt.Rows
                Dim className As String = DataGeneratorDT.BuildClassName(dr.Try("FK_EscolaAgrupamento", 0), dr.Try("FK_Ano", 0), dr.Try("Designacao"), True)
                Dim turma As DashBoardProfessor.Turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = className)
                If turma Is Nothing Then
                    turma = New DashBoardProfessor.Turma(dr.Try("PK_Turma", 0), True)
                    turma.nomeTurmaEscola = className
                    turma.idAno = dr.Try("FK_Ano", 0)
                    data.lTurmas.Add(turma)
                End If

                turma.nomeTurmaEscola = className
                turma.idAno = dr.Try("FK_Ano", 0)

                Dim sexo As String = dr.Try(Of String)("SEXO", "")
                ' Nationality is read as a string in this branch. An empty value differs from
                ' "620" and counts as foreign, like the 0 default in the regular branch.
                Dim idNacionalidade As String = dr.Try(Of String)("ID_Nacionalidade", "")
                Dim AlunoNEE As Boolean = dr.Try(Of Boolean)("AlunoComNEE", False)
                Dim ASE As String = dr.Try(Of String)("EscalaoAse", "")
                ' The CEI flag comes from AlunoCEI in the professional schema, not from CEI.
                Dim CEI As Boolean = dr.Try(Of Boolean)("AlunoCEI", False)
                If idNacionalidade <> "620" Then
                    turma.numEstrangeiros += 1
                End If
                If CEI Then
                    turma.numCEI += 1
                End If
                If sexo = "F" Then
                    turma.numMulheres += 1
                End If
                If sexo = "M" Then
                    turma.numHomens += 1
                End If
                If AlunoNEE Then
                    turma.numNEE += 1
                End If
                If ASE.Contains("A") Then
                    turma.numASEA += 1
                End If
                If ASE.Contains("B") Then
                    turma.numASEB += 1
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sets data.nFaltas to the teacher's absences in the school year, excluding deleted rows and
    ''' rows whose EFalta is null or 0.
    ''' </summary>
    Private Sub GetFaltasProfessor()
        ' distinct on dia and horainicio makes two records with the same day and start time count
        ' as one absence.
        Dim query = "select distinct dia, horainicio from P_ProfessorFalta where P_ProfessorFalta.Dia between @anoLetivoParaDatas and @anoLetivoParaDatas2 and fk_professor = @idProfessor AND DeletedOn Is NUll AND ISNULL(EFalta, 0) <> 0 "
        ' Builds a school-year range from anoLetivoParaDatas. For 2023 the bounds are "20230901"
        ' and "20240831", both inclusive through between.
        Dim dt = SQL.Q(BdItem.IDU, query, SQL.Parameter(Of String)("anoLetivoParaDatas", anoLetivoParaDatas & "0901"), SQL.Parameter(Of String)("anoLetivoParaDatas2", (anoLetivoParaDatas + 1) & "0831"), SQL.Parameter(Of Integer)("idProfessor", idProfessor))
        data.nFaltas = dt.Rows.Count
    End Sub

    ''' <summary>
    ''' Sets data.nApoios to the number of support records where this teacher is the support teacher
    ''' in the year, adding the professional table when temProfissional is set.
    ''' </summary>
    Private Sub GetApoios()
        Dim query = "select PK_FichaApoio from A_FichaApoio where AnoLectivo = @anoLetivo and FK_ProfessorApoio = @idProfessor"
        ' Only the row count is used, and each A_FichaApoio row adds 1.
        data.nApoios = SQL.Q(BdItem.SUCESSO, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idProfessor", idProfessor)).Rows.Count
        If temProfissional Then
            query = "select * from A_FichaAlunoApoio where AnoLectivo = @anoLetivo and FK_ProfessorApoio = @idProfessor"
            ' Adds to the regular total rather than replacing it. With 3 regular and 2
            ' professional rows, nApoios ends at 5.
            data.nApoios += SQL.Q(BdItem.PROFISSIONAL, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idProfessor", idProfessor)).Rows.Count
        End If

    End Sub

    ''' <summary>
    ''' Sets data.nCargos to the count of non-teaching activity rows for this teacher in the year.
    ''' </summary>
    Private Sub GetAtividadesNaoLetivas()
        Dim query = "select PK_ProfessorActividadeNaoLectiva from P_ProfessorActividadesNaoLectivas where FK_Professor = @idProfessor and AnoLectivo = @anoLetivo"
        data.nCargos = SQL.Q(BdItem.SUCESSO, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idProfessor", idProfessor)).Rows.Count
    End Sub

    ''' <summary>
    ''' Stores in numPLNM, per class taught by this teacher, the number of active enrolments in
    ''' discipline 379, creating classes missing from data.lTurmas.
    ''' </summary>
    Private Sub GetPLNM()
        ' The inner select restricts the count to classes where the teacher has any offer in the
        ' year. Within those classes every enrolment in the discipline is counted, whoever teaches
        ' it, and distinct PK_Matricula removes join repeats.
        Dim query As String = "select count(distinct PK_Matricula) MatriculasPLNM, M_Turma.FK_Escola, FK_Ano, Designacao, M_Turma.PK_Turma  from M_Matricula " &
                            "join M_LinhaMatricula on PK_Matricula = FK_Matricula " &
                            "join M_OfertaTurno on FK_OfertaTurno = PK_OfertaTurno " &
                            "join M_OfertaProfessor on PK_OfertaTurno = M_OfertaProfessor.FK_OfertaTurno " &
                            "join M_OfertaCurricular on FK_OfertaCurricular = PK_OfertaCurricular " &
                            "join C_MatrizCurricular on FK_MatrizCurricular = PK_MatrizCurricular " &
                            "join M_Turma on M_OfertaCurricular.FK_Turma = PK_Turma " &
                            "where FK_Disciplina = 379 and AnoLectivo = @anoLetivo and FK_SituacaoMatricula = 1 and Fk_SituacaoDaMatricula = 1 and (DataSituacaoDaMatricula is null or DataSituacaoDaMatricula > @Data)" &
                            "and pk_turma in ( " &
                            "select distinct PK_Turma from M_Turma  " &
                            "join M_OfertaCurricular on PK_Turma = FK_Turma " &
                            "join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular " &
                            "join M_OfertaProfessor on PK_OfertaTurno = FK_OfertaTurno where FK_Professor = @idProfessor and AnoLectivo = @anoLetivo " &
                            ") group by M_Turma.FK_Escola, FK_Ano, Designacao, pk_turma order by FK_Ano"
        ' Parameters match the three placeholders, and Now.Date again fixes the cut-off at today.
        Dim dt As DataTable = SQL.Q(BdItem.SUCESSO, query, SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idProfessor", idProfessor), SQL.Parameter(Of DateTime)("Data", Now.Date))
        For Each dr As DataRow In dt.Rows
            Dim className As String = DataGeneratorDT.BuildClassName(dr.Try("FK_Escola", 0), dr.Try("FK_Ano", 0), dr.Try("Designacao"), False)
            Dim turma = data.lTurmas.Find(Function(t) t.nomeTurmaEscola = className)
            ' Classes first seen here are created as regular classes, with False, matching the
            ' FK_Escola-based key.
            If turma Is Nothing Then
                turma = New DashBoardProfessor.Turma(dr.Try("PK_Turma", 0), False)
                turma.nomeTurmaEscola = className
                turma.idAno = dr.Try("FK_Ano", 0)
                data.lTurmas.Add(turma)
            End If
            ' Assigns the grouped count, so a class with no rows in this result keeps its earlier
            ' numPLNM.
            turma.numPLNM = dr.Try("MatriculasPLNM", 0)
        Next
    End Sub

End Class
