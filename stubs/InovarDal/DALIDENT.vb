' Stands in for the maker's InovarDal.DALIDENT: SubSonic-style records, collections and query-builder
' tables of the shared database dInovarIdent, read through the InovarMais.Core SQL stand-in
' (handle Identificacao) from the tables of src/db/schema.sql.

Imports System.Data
Imports InovarMais.Core
Imports InovarDal.Internal
Imports SubSonic

Namespace InovarDal.DALIDENT

    ''' <summary>Entry point of the SELECT builder.</summary>
    Public NotInheritable Class DB
        Private Sub New()
        End Sub

        Public Shared Function [Select](ParamArray columns() As String) As SqlQuery
            Return New SqlQuery(columns)
        End Function
    End Class

    ''' <summary>A school year: the start of each term and the end of the third.</summary>
    Public Class AnoLectivo
        Inherits ActiveRecord

        Public Shared ReadOnly Property Schema As New TableSchema.Table("AnoLectivo", [Shared].BdItem.Identificacao, "PK_AnoLectivo",
            "PK_AnoLectivo", "Ano", "P1DataInicio", "P2DataInicio", "P3DataInicio", "P3DataFim")

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Ano As String = "Ano"
            Public Const P1DataInicio As String = "P1DataInicio"
            Public Const P2DataInicio As String = "P2DataInicio"
            Public Const P3DataInicio As String = "P3DataInicio"
            Public Const P3DataFim As String = "P3DataFim"
            Private Sub New()
            End Sub
        End Class

        ''' <summary>Loads the first row whose column has this value.</summary>
        Public Sub New(columnName As String, columnValue As Object)
            LoadByParam(columnName, columnValue)
        End Sub

        Public Property P1DataInicio As Date
        Public Property P2DataInicio As Date
        Public Property P3DataInicio As Date
        Public Property P3DataFim As Date

        Protected Friend Overrides Function GetSchema() As TableSchema.Table
            Return Schema
        End Function

        ''' <summary>
        ''' Fill copies only the four dates, so PK_AnoLectivo and Ano are never read and have no
        ''' property. A SubSonic-generated record loads and exposes every schema column.
        ''' </summary>
        Protected Friend Overrides Sub Fill(row As DataRow)
            P1DataInicio = RowValues.ToDate(row, Columns.P1DataInicio)
            P2DataInicio = RowValues.ToDate(row, Columns.P2DataInicio)
            P3DataInicio = RowValues.ToDate(row, Columns.P3DataInicio)
            P3DataFim = RowValues.ToDate(row, Columns.P3DataFim)
        End Sub

    End Class

    ''' <summary>School settings: whether semesters replace terms, and from which year.</summary>
    Public Class Escola
        Inherits ActiveRecord

        Public Shared ReadOnly Property Schema As New TableSchema.Table("Escola", [Shared].BdItem.Identificacao, "PK_Escola",
            "PK_Escola", "UsaSemestres", "AnoInicialSemestres")

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const UsaSemestres As String = "UsaSemestres"
            Public Const AnoInicialSemestres As String = "AnoInicialSemestres"
            Private Sub New()
            End Sub
        End Class

        ''' <summary>Loads the row with this primary key.</summary>
        Public Sub New(keyId As Object)
            LoadByKey(keyId)
        End Sub

        Public Property UsaSemestres As Boolean
        Public Property AnoInicialSemestres As Integer

        Protected Friend Overrides Function GetSchema() As TableSchema.Table
            Return Schema
        End Function

        ''' <summary>
        ''' The key PK_Escola is never read into this record, unlike a SubSonic-generated record,
        ''' which keeps every schema column.
        ''' </summary>
        Protected Friend Overrides Sub Fill(row As DataRow)
            UsaSemestres = RowValues.ToBool(row, Columns.UsaSemestres)
            AnoInicialSemestres = RowValues.ToInt(row, Columns.AnoInicialSemestres)
        End Sub

    End Class

    ''' <summary>A school of the group; its key is the classes' FK_Escola / FK_EscolaAgrupamento.</summary>
    Public Class EscolasAgrupamento
        Inherits ActiveRecord

        Public Shared ReadOnly Property Schema As New TableSchema.Table("EscolasAgrupamento", [Shared].BdItem.Identificacao, "PK_EscolasAgrupamento",
            "PK_EscolasAgrupamento", "Sigla", "NomeEscola")

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const PK_EscolasAgrupamento As String = "PK_EscolasAgrupamento"
            Public Const Sigla As String = "Sigla"
            Public Const NomeEscola As String = "NomeEscola"
            Private Sub New()
            End Sub
        End Class

        Public Sub New()
        End Sub

        ''' <summary>Loads the row with this primary key.</summary>
        Public Sub New(keyId As Object)
            LoadByKey(keyId)
        End Sub

        Public Property PK_EscolasAgrupamento As Integer
        Public Property Sigla As String
        Public Property NomeEscola As String

        ''' <summary>The primary key, under the name the code also reads it by.</summary>
        Public Property Id As Integer
            Get
                Return PK_EscolasAgrupamento
            End Get
            Set(value As Integer)
                PK_EscolasAgrupamento = value
            End Set
        End Property

        Protected Friend Overrides Function GetSchema() As TableSchema.Table
            Return Schema
        End Function

        Protected Friend Overrides Sub Fill(row As DataRow)
            PK_EscolasAgrupamento = RowValues.ToInt(row, Columns.PK_EscolasAgrupamento)
            Sigla = RowValues.ToStr(row, Columns.Sigla)
            NomeEscola = RowValues.ToStr(row, Columns.NomeEscola)
        End Sub

    End Class

    Public Class EscolasAgrupamentoCollection
        Inherits ActiveList(Of EscolasAgrupamento)
    End Class

    ''' <summary>A year of schooling; its key is the classes' FK_Ano and the enrolments' FK_Nivel.</summary>
    Public Class NomeAnoEscolar
        Inherits ActiveRecord

        Public Shared ReadOnly Property Schema As New TableSchema.Table("NomeAnoEscolar", [Shared].BdItem.Identificacao, "Pk_NomeAnoEscolar",
            "Pk_NomeAnoEscolar", "NomeAbreviadoParaTurma", "Fk_NivelEnsino")

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Pk_NomeAnoEscolar As String = "Pk_NomeAnoEscolar"
            Public Const NomeAbreviadoParaTurma As String = "NomeAbreviadoParaTurma"
            Public Const Fk_NivelEnsino As String = "Fk_NivelEnsino"
            Private Sub New()
            End Sub
        End Class

        Public Sub New()
        End Sub

        ''' <summary>Loads the row with this primary key.</summary>
        Public Sub New(keyId As Object)
            LoadByKey(keyId)
        End Sub

        Public Property Pk_NomeAnoEscolar As Integer
        Public Property NomeAbreviadoParaTurma As String
        Public Property Fk_NivelEnsino As Integer

        ''' <summary>The primary key, under another name the code reads it by.</summary>
        Public Property Id As Integer
            Get
                Return Pk_NomeAnoEscolar
            End Get
            Set(value As Integer)
                Pk_NomeAnoEscolar = value
            End Set
        End Property

        ''' <summary>The primary key, under another name the code reads it by.</summary>
        Public Property IdAno As Integer
            Get
                Return Pk_NomeAnoEscolar
            End Get
            Set(value As Integer)
                Pk_NomeAnoEscolar = value
            End Set
        End Property

        ''' <summary>The primary key, under another name the code reads it by.</summary>
        Public Property IdNomeAnoEscola As Integer
            Get
                Return Pk_NomeAnoEscolar
            End Get
            Set(value As Integer)
                Pk_NomeAnoEscolar = value
            End Set
        End Property

        Protected Friend Overrides Function GetSchema() As TableSchema.Table
            Return Schema
        End Function

        Protected Friend Overrides Sub Fill(row As DataRow)
            Pk_NomeAnoEscolar = RowValues.ToInt(row, Columns.Pk_NomeAnoEscolar)
            NomeAbreviadoParaTurma = RowValues.ToStr(row, Columns.NomeAbreviadoParaTurma)
            Fk_NivelEnsino = RowValues.ToInt(row, Columns.Fk_NivelEnsino)
        End Sub

    End Class

    Public Class NomeAnoEscolarCollection
        Inherits ActiveList(Of NomeAnoEscolar)
    End Class

    ''' <summary>Link between a user and a teacher.</summary>
    Public Class LigacaoUtilizadorProfessor
        Inherits ActiveRecord

        Public Shared ReadOnly Property Schema As New TableSchema.Table("LigacaoUtilizadorProfessor", [Shared].BdItem.Identificacao, "PK_LigacaoUtilizadorProfessor",
            "PK_LigacaoUtilizadorProfessor", "Fk_Utilizador", "Fk_Professor")

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Fk_Professor As String = "Fk_Professor"
            Private Sub New()
            End Sub
        End Class

        ''' <summary>Loads the first row whose column has this value.</summary>
        Public Sub New(columnName As String, columnValue As Object)
            LoadByParam(columnName, columnValue)
        End Sub

        Public Property Fk_Professor As Integer

        Protected Friend Overrides Function GetSchema() As TableSchema.Table
            Return Schema
        End Function

        ''' <summary>
        ''' Only Fk_Professor is copied from the row. PK_LigacaoUtilizadorProfessor and
        ''' Fk_Utilizador are dropped and have no Columns constant, unlike in a SubSonic-generated
        ''' record.
        ''' </summary>
        Protected Friend Overrides Sub Fill(row As DataRow)
            Fk_Professor = RowValues.ToInt(row, Columns.Fk_Professor)
        End Sub

    End Class

    ''' <summary>Timetable (query-builder table).</summary>
    Public Class Horario

        ''' <summary>
        ''' Horario declares no column properties, so it offers only Schema and the name constants.
        ''' SubSonic-generated table classes, like ProfessorFaltum here, expose a column property
        ''' for each column.
        ''' </summary>
        Public Shared ReadOnly Property Schema As New TableSchema.Table("Horario", [Shared].BdItem.Identificacao, "PK_Horario",
            "PK_Horario", "Dia", "HoraInicio", "HoraTermo", "Fk_Turma", "Fk_Disciplina", "Fk_GrupoOpcaoDisciplinar", "Fk_Professor", "NumeroTurno", "Fk_TipoDisciplina", "Fk_ActividadeNaoLectiva", "GrupoApoio")

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Dia As String = "Dia"
            Public Const HoraInicio As String = "HoraInicio"
            Public Const HoraTermo As String = "HoraTermo"
            Public Const Fk_Turma As String = "Fk_Turma"
            Public Const Fk_Disciplina As String = "Fk_Disciplina"
            Public Const Fk_GrupoOpcaoDisciplinar As String = "Fk_GrupoOpcaoDisciplinar"
            Public Const Fk_Professor As String = "Fk_Professor"
            Public Const NumeroTurno As String = "NumeroTurno"
            Public Const Fk_TipoDisciplina As String = "Fk_TipoDisciplina"
            Public Const Fk_ActividadeNaoLectiva As String = "Fk_ActividadeNaoLectiva"
            Public Const GrupoApoio As String = "GrupoApoio"
            Private Sub New()
            End Sub
        End Class

    End Class

    ''' <summary>Teacher absences, table P_ProfessorFalta (query-builder table).</summary>
    Public Class ProfessorFaltum

        Public Shared ReadOnly Property Schema As New TableSchema.Table("P_ProfessorFalta", [Shared].BdItem.Identificacao, "PK_ProfessorFalta",
            "PK_ProfessorFalta", "Dia", "HoraInicio", "HoraTermo", "FK_Professor", "DeletedOn", "EFalta", "Fk_Turma", "Fk_Disciplina", "Fk_GrupoOpcaoDisciplinar", "NumeroTurno", "Fk_TipoDisciplina", "Fk_ActividadeNaoLectiva", "GrupoApoio")

        Public Shared ReadOnly Property DiaColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Dia)
        Public Shared ReadOnly Property HoraInicioColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.HoraInicio)
        Public Shared ReadOnly Property HoraTermoColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.HoraTermo)
        Public Shared ReadOnly Property Fk_ProfessorColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_Professor)
        Public Shared ReadOnly Property DeletedOnColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.DeletedOn)
        Public Shared ReadOnly Property EFaltaColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.EFalta)
        Public Shared ReadOnly Property Fk_TurmaColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_Turma)
        Public Shared ReadOnly Property Fk_DisciplinaColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_Disciplina)
        Public Shared ReadOnly Property Fk_GrupoOpcaoDisciplinarColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_GrupoOpcaoDisciplinar)
        Public Shared ReadOnly Property NumeroTurnoColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.NumeroTurno)
        ''' <summary>
        ''' Fk_ActividadeNaoLectiva and GrupoApoio get Columns constants below but no column
        ''' property here, unlike SubSonic-generated tables, which have one per column.
        ''' </summary>
        Public Shared ReadOnly Property Fk_TipoDisciplinaColumn As TableSchema.TableColumn = Schema.GetColumn(Columns.Fk_TipoDisciplina)

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Dia As String = "Dia"
            Public Const HoraInicio As String = "HoraInicio"
            Public Const HoraTermo As String = "HoraTermo"
            Public Const Fk_Professor As String = "FK_Professor"
            Public Const DeletedOn As String = "DeletedOn"
            Public Const EFalta As String = "EFalta"
            Public Const Fk_Turma As String = "Fk_Turma"
            Public Const Fk_Disciplina As String = "Fk_Disciplina"
            Public Const Fk_GrupoOpcaoDisciplinar As String = "Fk_GrupoOpcaoDisciplinar"
            Public Const NumeroTurno As String = "NumeroTurno"
            Public Const Fk_TipoDisciplina As String = "Fk_TipoDisciplina"
            Public Const Fk_ActividadeNaoLectiva As String = "Fk_ActividadeNaoLectiva"
            Public Const GrupoApoio As String = "GrupoApoio"
            Private Sub New()
            End Sub
        End Class

    End Class

End Namespace
