' Stands in for the maker's InovarProfissionalDAL.DAL: the SubSonic-style query-builder tables of the
' vocational database dInovarProfissional (tables of src/db/schema.sql).

Imports System.Data
Imports InovarMais.Core
Imports InovarDal.Internal
Imports SubSonic

Namespace InovarProfissionalDAL.DAL

    ''' <summary>Entry point of the SELECT builder.</summary>
    Public NotInheritable Class DB
        Private Sub New()
        End Sub

        Public Shared Function [Select](ParamArray columns() As String) As SqlQuery
            Return New SqlQuery(columns)
        End Function
    End Class

    ''' <summary>Dated lessons of a shift.</summary>
    Public Class HorarioData

        Public Shared ReadOnly Property Schema As New TableSchema.Table("HorarioDatas", [Shared].BdItem.Profissional, "Pk_HorarioDatas",
            "Pk_HorarioDatas", "Data", "HoraInicio", "HoraTermo", "Fk_OfertaTurno")

        Public Shared ReadOnly Property Pk_HorarioDatasColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Pk_HorarioDatas)
        Public Shared ReadOnly Property DataColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Data)
        Public Shared ReadOnly Property HoraInicioColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.HoraInicio)
        Public Shared ReadOnly Property HoraTermoColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.HoraTermo)
        Public Shared ReadOnly Property Fk_OfertaTurnoColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_OfertaTurno)

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Pk_HorarioDatas As String = "Pk_HorarioDatas"
            Public Const Data As String = "Data"
            Public Const HoraInicio As String = "HoraInicio"
            Public Const HoraTermo As String = "HoraTermo"
            Public Const Fk_OfertaTurno As String = "Fk_OfertaTurno"
            Private Sub New()
            End Sub
        End Class

    End Class

    ''' <summary>Shifts of a subject offer.</summary>
    Public Class OfertaTurno

        Public Shared ReadOnly Property Schema As New TableSchema.Table("M_OfertaTurno", [Shared].BdItem.Profissional, "PK_OfertaTurno",
            "PK_OfertaTurno", "FK_OfertaCurricular", "Numero")

        Public Shared ReadOnly Property Pk_OfertaTurnoColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Pk_OfertaTurno)
        Public Shared ReadOnly Property Fk_OfertaCurricularColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_OfertaCurricular)
        Public Shared ReadOnly Property NumeroColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Numero)

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Pk_OfertaTurno As String = "PK_OfertaTurno"
            Public Const Fk_OfertaCurricular As String = "FK_OfertaCurricular"
            Public Const Numero As String = "Numero"
            Private Sub New()
            End Sub
        End Class

    End Class

    ''' <summary>Teachers of a shift.</summary>
    Public Class ProfessorTurno

        Public Shared ReadOnly Property Schema As New TableSchema.Table("M_ProfessorTurno", [Shared].BdItem.Profissional, Nothing,
            "FK_OfertaTurno", "FK_Professor")

        Public Shared ReadOnly Property Fk_OfertaTurnoColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_OfertaTurno)
        Public Shared ReadOnly Property Fk_ProfessorColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_Professor)

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Fk_OfertaTurno As String = "FK_OfertaTurno"
            Public Const Fk_Professor As String = "FK_Professor"
            Private Sub New()
            End Sub
        End Class

    End Class

    ''' <summary>Subject offers of a class.</summary>
    Public Class OfertaCurricular

        Public Shared ReadOnly Property Schema As New TableSchema.Table("M_OfertaCurricular", [Shared].BdItem.Profissional, "PK_OfertaCurricular",
            "PK_OfertaCurricular", "FK_Turma", "FK_DistribuicaoCurricular", "cargahoraria")

        Public Shared ReadOnly Property Pk_OfertaCurricularColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Pk_OfertaCurricular)
        Public Shared ReadOnly Property Fk_TurmaColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_Turma)
        Public Shared ReadOnly Property Fk_DistribuicaoCurricularColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_DistribuicaoCurricular)

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Pk_OfertaCurricular As String = "PK_OfertaCurricular"
            Public Const Fk_Turma As String = "FK_Turma"
            Public Const Fk_DistribuicaoCurricular As String = "FK_DistribuicaoCurricular"
            Private Sub New()
            End Sub
        End Class

    End Class

    ''' <summary>Distribution of a curriculum line.</summary>
    Public Class DistribuicaoCurricular

        Public Shared ReadOnly Property Schema As New TableSchema.Table("C_DistribuicaoCurricular", [Shared].BdItem.Profissional, "PK_DistribuicaoCurricular",
            "PK_DistribuicaoCurricular", "FK_MatrizCurricular")

        Public Shared ReadOnly Property Pk_DistribuicaoCurricularColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Pk_DistribuicaoCurricular)
        Public Shared ReadOnly Property Fk_MatrizCurricularColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_MatrizCurricular)

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Pk_DistribuicaoCurricular As String = "PK_DistribuicaoCurricular"
            Public Const Fk_MatrizCurricular As String = "FK_MatrizCurricular"
            Private Sub New()
            End Sub
        End Class

    End Class

    ''' <summary>Curriculum lines.</summary>
    Public Class MatrizCurricular

        Public Shared ReadOnly Property Schema As New TableSchema.Table("C_MatrizCurricular", [Shared].BdItem.Profissional, "PK_MatrizCurricular",
            "PK_MatrizCurricular", "FK_Curso", "FK_Disciplina", "Ordem", "Fk_GrupoOpcaoDisciplinar")

        Public Shared ReadOnly Property Pk_MatrizCurricularColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Pk_MatrizCurricular)
        Public Shared ReadOnly Property Fk_DisciplinaColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_Disciplina)
        Public Shared ReadOnly Property Fk_GrupoOpcaoDisciplinarColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_GrupoOpcaoDisciplinar)

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Pk_MatrizCurricular As String = "PK_MatrizCurricular"
            Public Const Fk_Disciplina As String = "FK_Disciplina"
            Public Const Fk_GrupoOpcaoDisciplinar As String = "Fk_GrupoOpcaoDisciplinar"
            Private Sub New()
            End Sub
        End Class

    End Class

    ''' <summary>Lesson summaries.</summary>
    Public Class ProfessorSumario

        Public Shared ReadOnly Property Schema As New TableSchema.Table("P_ProfessorSumario", [Shared].BdItem.Profissional, "PK_ProfessorSumario",
            "PK_ProfessorSumario", "Fk_Turma", "Fk_Disciplina", "DataSumario", "HoraInicio", "HoraFim", "Fk_Professor", "Fk_OfertaTurno")

        Public Shared ReadOnly Property Fk_TurmaColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_Turma)
        Public Shared ReadOnly Property Fk_DisciplinaColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_Disciplina)
        Public Shared ReadOnly Property DataSumarioColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.DataSumario)
        Public Shared ReadOnly Property HoraInicioColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.HoraInicio)
        Public Shared ReadOnly Property HoraFimColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.HoraFim)
        Public Shared ReadOnly Property Fk_ProfessorColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_Professor)
        Public Shared ReadOnly Property Fk_OfertaTurnoColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_OfertaTurno)

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Fk_Turma As String = "Fk_Turma"
            Public Const Fk_Disciplina As String = "Fk_Disciplina"
            Public Const DataSumario As String = "DataSumario"
            Public Const HoraInicio As String = "HoraInicio"
            Public Const HoraFim As String = "HoraFim"
            Public Const Fk_Professor As String = "Fk_Professor"
            Public Const Fk_OfertaTurno As String = "Fk_OfertaTurno"
            Private Sub New()
            End Sub
        End Class

    End Class

End Namespace
