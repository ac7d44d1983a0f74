' Finds a teacher's classes for a school year in the Inovar database and, when temProfissional is
' set, also in the InovarProfissional database. VerificaDocenteComDT returns the classes the
' teacher directs, each flagged as professional or not. VerificaDocenteComTurmas only reports
' whether any class links to the teacher through the curricular offer tables. Both run
' parameterised queries, and the professional queries alias FK_EscolaAgrupamento as FK_Escola so
' their rows have the same columns as the regular ones.
Imports System.Data.SqlClient
Imports Gizmox.WebGUI.Forms
Imports InovarDal
Imports InovarMais.Core
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Shared

Public Class ClassHelper

    Public Shared Function VerificaDocenteComDT(idProfessor As Integer, anoLetivo As Integer, temProfissional As Boolean) As List(Of DataGeneratorDT.Turma)
        Dim result As New List(Of DataGeneratorDT.Turma)
        ' An id of 0 returns an empty list without querying.
        If idProfessor = 0 Then Return result

        Dim dt = SQL.Q(BdItem.Inovar, "select FK_Escola, FK_Ano, Designacao from M_Turma where AnoLectivo = @anoLetivo And FK_ProfessorDirectorTurma = @idProfessor", SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idProfessor", idProfessor))
        For Each row As DataRow In dt.Rows()
            Dim idAno As Integer = row.Try("FK_Ano", 0)
            Dim idEscola As Integer = row.Try("FK_Escola", 0)
            ' A null or missing year or school reads as 0, and that row is skipped rather than
            ' added with a zero key.
            If idAno = 0 Or idEscola = 0 Then
                Continue For
            Else
                Dim item As New DataGeneratorDT.Turma With {.idAno = idAno, .idEscola = idEscola, .designacao = row.Try("Designacao"), .eProfissional = False}
                result.Add(item)
            End If
        Next

        If temProfissional Then
            ' The alias lets the column reads below stay the same as in the regular loop.
            Dim dtP = SQL.Q(BdItem.InovarProfissional, "select FK_EscolaAgrupamento FK_Escola, FK_Ano, Designacao from M_Turma where AnoLectivo = @anoLetivo and FK_ProfessorDirectorTurma = @idProfessor", SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idProfessor", idProfessor))
            For Each row As DataRow In dtP.Rows()
                Dim idAno As Integer = row.Try("FK_Ano", 0)
                Dim idEscola As Integer = row.Try("FK_Escola", 0)
                If idAno = 0 Or idEscola = 0 Then
                    Continue For
                Else
                    Dim item As New DataGeneratorDT.Turma With {.idAno = idAno, .idEscola = idEscola, .designacao = row.Try("Designacao"), .eProfissional = True}
                    result.Add(item)
                End If
            Next
        End If
        Return result
    End Function

    Public Shared Function VerificaDocenteComTurmas(idProfessor As Integer, anoLetivo As Integer, temProfissional As Boolean) As Boolean
        ' The join chain goes from class to curricular offer to turn, and from there to the
        ' teachers assigned to that turn.
        Dim dt = SQL.Q(BdItem.Inovar, "select FK_Escola, FK_Ano, Designacao from M_Turma join M_OfertaCurricular on PK_Turma = FK_Turma join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular join M_OfertaProfessor on PK_OfertaTurno = FK_OfertaTurno where FK_Professor = @idProfessor and AnoLectivo = @anoLetivo", SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idProfessor", idProfessor))
        If temProfissional Then
            ' The professional database assigns teachers through M_ProfessorTurno. Merge appends
            ' its rows to the same table because the column names match.
            dt.Merge(SQL.Q(BdItem.InovarProfissional, "select FK_EscolaAgrupamento FK_Escola, FK_Ano, Designacao from M_Turma join M_OfertaCurricular on PK_Turma = FK_Turma join M_OfertaTurno on PK_OfertaCurricular = FK_OfertaCurricular join M_ProfessorTurno on PK_OfertaTurno = FK_OfertaTurno where FK_Professor = @idProfessor and AnoLectivo = @anoLetivo", SQL.Parameter(Of Integer)("anoLetivo", anoLetivo), SQL.Parameter(Of Integer)("idProfessor", idProfessor)))
        End If
        ' One matching row in either database is enough for True. For example, zero regular rows
        ' and one professional row gives True.
        Return dt.Rows.Count > 0
    End Function

End Class
