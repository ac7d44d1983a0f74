' Reads dashboard figures for a school year. Counts of missing lesson summaries and lesson
' fulfilment come from models stored earlier and read back through NewModelPersistence under keys
' built from the year. The curriculum count comes from two SQL queries against different BdItem
' targets. GetNumCurriculos adds the results of GetCursosAlunos and, optionally,
' GetCursosProfissional.
Imports Gizmox.WebGUI.Forms
Imports InovarDal.Dashboard
Imports InovarMais.Core
Imports InovarMais.Core.[Shared]
Imports InovarMais.Core.Extensions.Data

Public Class DashDirecaoPublicService

    ''' <summary>
    ''' DashDirecaoPublicService functions should be as public as possible. Might need to be accessed by other systems.
    ''' </summary>
    Public Shared Function GetSumariosEmFalta(anoLetivo As Integer) As Integer
        ' If nothing is stored under the year key, or the stored list is empty, the function
        ' returns 0 rather than failing.
        Dim obj = NewModelPersistence.DeSerializeModel(Of List(Of SumariosEmFalta))(SumariosEmFalta.GenerateSumarioEmFaltaKey(anoLetivo))

        If obj IsNot Nothing AndAlso obj.Any() Then
            Return obj.Sum(Function(x) x.numSumariosEmFalta)
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Returns whatever was deserialized for the year, possibly Nothing, without a fallback.
    ''' </summary>
    Public Shared Function GetCumprimentoAulas(anoLetivo As Integer) As CumprimentoDePrevistas
        Dim obj = NewModelPersistence.DeSerializeModel(Of CumprimentoDePrevistas)(CumprimentoDePrevistas.GenerateCumprimentosDePrevistasKey(anoLetivo))

        Return obj
    End Function

    Public Shared Function GetNumCurriculos(anoLetivo As Integer, temProfissional As Boolean) As Integer
        Dim dt = GetCursosAlunos(anoLetivo)
        ' The query returns one row per course, level and student, so only distinct pk_curso
        ' values are counted. For example, rows (5, student 1), (5, student 2) and (7, student 1)
        ' give 2.
        Dim numCurriculos As Integer = dt.Distinct("pk_curso").Count

        If temProfissional Then
            ' The professional count uses the current time as the situation date, so results
            ' depend on when this is called. It is added without removing courses already counted
            ' above.
            dt = GetCursosProfissional(anoLetivo, Date.Now)

            numCurriculos += dt.Distinct("pk_curso").Count
        End If

        Return numCurriculos
    End Function

    Public Shared Function GetCursosAlunos(anoLetivo As Integer) As DataTable
        Dim sqlQuery As String
        sqlQuery = "select distinct pk_curso, FK_NivelEnsino, fk_aluno " +
                            "from C_Curso " +
                                "join C_MatrizCurricular on PK_Curso = FK_Curso " +
                                "join M_OfertaCurricular on PK_MatrizCurricular = FK_MatrizCurricular " +
                                "join M_Turma on M_OfertaCurricular.FK_Turma = PK_Turma " +
                                "join m_matricula on pk_turma = m_matricula.fk_turma " +
                        "where AnoLectivo = @anoLetivo " +
                        "and Fk_SituacaoDaMatricula in (1, 8, 6) "
        ' Enrolments count only with situation 1, 8 or 6.
        Return SQL.Q(CType(2, BdItem), sqlQuery, SQL.Parameter("anoLetivo", anoLetivo))
    End Function

    Public Shared Function GetCursosProfissional(anoLetivo As Integer, dataSit As DateTime) As DataTable
        Dim sqlQuery As String
        sqlQuery = "SELECT DISTINCT pk_curso, FK_NivelEnsino, fk_aluno, pk_turma " +
                                "FROM C_Curso " +
                                "JOIN C_MatrizCurricular on PK_Curso = FK_Curso " +
                                "JOIN C_DistribuicaoCurricular on PK_MatrizCurricular = FK_MatrizCurricular " +
                                "JOIN M_OfertaCurricular on PK_DistribuicaoCurricular = FK_DistribuicaoCurricular " +
                                "JOIN M_Turma on M_OfertaCurricular.FK_Turma = PK_Turma " +
                                "JOIN M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular " +
                                "JOIN M_LinhaMatricula on PK_OfertaTurno = FK_OfertaTurno " +
                                "JOIN M_Matricula on FK_Matricula = PK_Matricula " +
                                "WHERE AnoLectivo = @anoLetivo " +
                                "AND (FK_SituacaoMatricula = 1 OR DataSituacao >= @Data) " +
                                "GROUP BY pk_curso, FK_NivelEnsino, fk_aluno, pk_turma "
        Return SQL.Q(CType(1, BdItem), sqlQuery, SQL.Parameter("anoLetivo", anoLetivo), SQL.Parameter("Data", dataSit))
    End Function


End Class
