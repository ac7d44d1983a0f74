' Declares private row-shape classes for several result sets, and counts scheduled class slots in
' the vocational database that have no matching teacher summary. GetEventosEmFaltaProfissional
' runs two queries over the same date window, one for timetable slots and one for summaries. It
' then checks each slot against the summary table in memory with a DataTable filter. The count is
' added to the shared data object's numSumariosEmFalta.
Imports System.Data.SqlClient
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports InovarProfissionalDAL.DAL

Partial Public Class DataGeneratorDirecao

#Region "Row Adapted Entities"
#Region "TesteNleProfissional"
    Private Class DL54
        Public Property IdAluno As Integer
        Public Property idCategoria As Integer
    End Class
    Private Class DL54_Aluno
        Public Property fk_aluno As Integer
        Public Property fk_ano As Integer
    End Class
#End Region
#Region "ComportamentoRegistos"
    Private Class RegistoComportamento
        Public Property FaltasComportamento As Integer
        Public Property FK_Ano As Integer
        Public Property FK_Escola As Integer
        Public Property Designacao As String
        Public Property Grau_Positivo As Boolean
        Public Property Grau As Integer
        Public Property Data As Date
    End Class

#End Region
#Region "Faltas"
    Private Class Faltas
        Public Property FK_Escola As Integer
        ' The vocational query names the school column FK_EscolaAgrupamento.
        Public Property FK_EscolaAgrupamento As Integer
        Public Property FK_Ano As Integer
        Public Property Designacao As String
        Public Property Sigla As String
        Public Property NumFaltas As Integer
        Public Property Tipo As String
        Public Property Ordem As Integer
        ''' <summary>
        ''' With no As clause this property is typed Object, so it holds whatever value the row
        ''' supplies.
        ''' </summary>
        Public Property DataFalta
    End Class
#End Region
#End Region

#Region "Atualizacao (Versao Profissional)"
    ''' <summary>
    ''' A slot counts as missing when no summary matches it on day, start and end time, class,
    ''' subject, option group, shift and subject type. It also counts when matching summaries exist
    ''' but none of them belongs to the slot's professor.
    ''' </summary>
    Public Sub GetEventosEmFaltaProfissional(dataInicio As Date, dataTermo As Date, anoLetivo As Integer)
        Dim numEventosEmFalta As Integer = 0

        ' The window never reaches past today. For example, a dataTermo at the end of next month
        ' is clipped to Now, so future slots are not counted as missing.
        Dim dataTermoMinima = {Now, dataTermo}.Min()

        ' The join on ProfessorTurno yields one row per professor on a shift. A slot shared by two
        ' professors is therefore checked, and possibly counted, once for each of them. Slots
        ' without a class (null or 0 Fk_Turma) are excluded.
        Dim horariosMark = SQL.Q([Shared].BdItem.BdProfissional,
            DB.Select(
                HorarioData.Pk_HorarioDatasColumn.QualifiedName,
                HorarioData.DataColumn.QualifiedName,
                HorarioData.HoraInicioColumn.QualifiedName,
                HorarioData.HoraTermoColumn.QualifiedName,
                OfertaTurno.NumeroColumn.QualifiedName,
                ProfessorTurno.Fk_ProfessorColumn.QualifiedName,
                OfertaCurricular.Fk_TurmaColumn.QualifiedName,
                MatrizCurricular.Fk_DisciplinaColumn.QualifiedName,
                "ISNULL(" & MatrizCurricular.Fk_GrupoOpcaoDisciplinarColumn.QualifiedName & ", 0) " & MatrizCurricular.Columns.Fk_GrupoOpcaoDisciplinar,
                "0 TipoDisciplinaId"
                ).
            From(HorarioData.Schema).
            InnerJoin(OfertaTurno.Pk_OfertaTurnoColumn, HorarioData.Fk_OfertaTurnoColumn).
            InnerJoin(ProfessorTurno.Fk_OfertaTurnoColumn, OfertaTurno.Pk_OfertaTurnoColumn).
            InnerJoin(OfertaCurricular.Pk_OfertaCurricularColumn, OfertaTurno.Fk_OfertaCurricularColumn).
            InnerJoin(DistribuicaoCurricular.Pk_DistribuicaoCurricularColumn, OfertaCurricular.Fk_DistribuicaoCurricularColumn).
            InnerJoin(MatrizCurricular.Pk_MatrizCurricularColumn, DistribuicaoCurricular.Fk_MatrizCurricularColumn).
            BuildSqlStatement & " WHERE " & HorarioData.DataColumn.QualifiedName & " BETWEEN @dataInicio AND @dataTermoMinima  AND ISNULL(" & OfertaCurricular.Fk_TurmaColumn.QualifiedName & ", 0) > 0",
            SQL.Parameter("dataInicio", dataInicio.Date),
            SQL.Parameter("dataTermoMinima", dataTermoMinima.Date))

        ' Null keys become 0 or empty text, so they can still equal the slot values in the
        ' in-memory filter. Dia is built with CONVERT style 112, so a slot only matches when
        ' dia.ToSqlDate() yields the same text. TipoDisciplinaId is the constant 0 here and in the
        ' slot query, so that criterion always matches.
        Dim sumariosMark = SQL.Q([Shared].BdItem.BdProfissional,
            DB.Select(
                "ISNULL(" & ProfessorSumario.Fk_TurmaColumn.QualifiedName & ", 0) TurmaId",
                "ISNULL(" & ProfessorSumario.Fk_DisciplinaColumn.QualifiedName & ", 0) DisciplinaId",
                "LEFT(CONVERT(VARCHAR, " & ProfessorSumario.DataSumarioColumn.QualifiedName & ", 112), 10) Dia",
                "ISNULL(" & ProfessorSumario.HoraInicioColumn.QualifiedName & ", '') HoraInicio",
                "ISNULL(" & ProfessorSumario.HoraFimColumn.QualifiedName & ", '') HoraTermo",
                "ISNULL(" & ProfessorSumario.Fk_ProfessorColumn.QualifiedName & ", 0) ProfessorId",
                "ISNULL(" & OfertaTurno.NumeroColumn.QualifiedName & ", 0) Turno",
                "ISNULL(" & MatrizCurricular.Fk_GrupoOpcaoDisciplinarColumn.QualifiedName & ", 0) GrupoOpcaoId",
                "0 TipoDisciplinaId"
                ).
            From(ProfessorSumario.Schema).
            InnerJoin(OfertaTurno.Pk_OfertaTurnoColumn, ProfessorSumario.Fk_OfertaTurnoColumn).
            InnerJoin(OfertaCurricular.Pk_OfertaCurricularColumn, OfertaTurno.Fk_OfertaCurricularColumn).
            InnerJoin(DistribuicaoCurricular.Pk_DistribuicaoCurricularColumn, OfertaCurricular.Fk_DistribuicaoCurricularColumn).
            InnerJoin(MatrizCurricular.Pk_MatrizCurricularColumn, DistribuicaoCurricular.Fk_MatrizCurricularColumn).
            BuildSqlStatement & " WHERE " & ProfessorSumario.Columns.DataSumario & " BETWEEN @dataInicio AND @dataTermoMinima AND ISNULL(" & ProfessorSumario.Fk_TurmaColumn.QualifiedName & ", 0) > 0",
            SQL.Parameter("dataInicio", dataInicio.Date),
            SQL.Parameter("dataTermoMinima", dataTermoMinima.Date))

        For Each row As DataRow In horariosMark.Rows
            ' Each Try call supplies a default for a missing value. For example, a missing
            ' professor reads as 0, which is not skipped by the check below.
            Dim dia = row.Try(Of Date)(HorarioData.Columns.Data, #1/1/1900#)
            Dim horaInicio = row.Try(HorarioData.Columns.HoraInicio)
            Dim horaTermo = row.Try(HorarioData.Columns.HoraTermo)
            Dim turmaId = row.Try(OfertaCurricular.Columns.Fk_Turma, 0)
            Dim disciplinaId = row.Try(MatrizCurricular.Columns.Fk_Disciplina, 0)
            Dim grupoOpcaoId = row.Try(MatrizCurricular.Columns.Fk_GrupoOpcaoDisciplinar, 0)
            Dim professorId = row.Try(ProfessorTurno.Columns.Fk_Professor, 0)
            Dim turno = row.Try(OfertaTurno.Columns.Numero, 0)
            Dim tipoDisciplinaId = 0

            ' Only negative professor ids are skipped. An id of 0 is still checked against the
            ' summaries.
            If professorId < 0 Then Continue For

            Dim identifiedAsEmptyClass As Boolean = False

            If Not identifiedAsEmptyClass Then
                ' DataTable.Select takes a filter expression built from the slot's values. Text
                ' values are quoted and numeric ones are not, which matches how each column was
                ' produced in the summary query.
                Dim sumariosPresentes = sumariosMark.Select(String.Join(" AND ", {
                        "Dia = '" & dia.ToSqlDate() & "'",
                        "HoraInicio = '" & horaInicio & "'",
                        "HoraTermo = '" & horaTermo & "'",
                        "TurmaId = " & turmaId,
                        "DisciplinaId = " & disciplinaId,
                        "GrupoOpcaoId = " & grupoOpcaoId,
                        "Turno = " & turno,
                        "TipoDisciplinaId = " & tipoDisciplinaId
                    }))

                ' A slot with no summary at all for its day, times, class and subject is missing
                ' regardless of professor.
                If sumariosPresentes.Length = 0 Then
                    identifiedAsEmptyClass = True
                End If

                ' When summaries exist for the slot but none carries this professor's id, the slot
                ' is still missing for this professor.
                If Not identifiedAsEmptyClass AndAlso Not Array.Exists(sumariosPresentes, Function(r) r.Try(Of Integer)("ProfessorId", 0) = professorId) Then
                    identifiedAsEmptyClass = True
                End If
            End If

            If Not identifiedAsEmptyClass Then
                Continue For
            End If

            ' Reached only for slots flagged above. Every missing slot adds exactly one.
            numEventosEmFalta += 1

        Next

        ' The result is added to the existing total rather than assigned. Calling the method twice
        ' over the same window counts the same slots twice.
        data.numSumariosEmFalta += numEventosEmFalta
    End Sub

#End Region

End Class
