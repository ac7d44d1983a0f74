' Stands in for the maker's InovarDal.DALMISI: SubSonic-style records of the ministry's nomenclatures
' (teaching levels, nationalities), kept in the shared database dInovarIdent and read through the
' InovarMais.Core SQL stand-in (handle Identificacao) from the tables of src/db/schema.sql.

Imports System.Data
Imports InovarMais.Core
Imports InovarDal.Internal
Imports SubSonic

Namespace InovarDal.DALMISI

    ''' <summary>A teaching level; NomeAnoEscolar.Fk_NivelEnsino holds its key.</summary>
    Public Class NivelEnsino
        Inherits ActiveRecord

        Public Shared ReadOnly Property Schema As New TableSchema.Table("NivelEnsino", [Shared].BdItem.Identificacao, "IdNivelEnsino",
            "IdNivelEnsino", "Abreviatura")

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const IdNivelEnsino As String = "IdNivelEnsino"
            Public Const Abreviatura As String = "Abreviatura"
            Private Sub New()
            End Sub
        End Class

        Public Sub New()
        End Sub

        ''' <summary>Loads the row with this primary key.</summary>
        Public Sub New(keyId As Object)
            LoadByKey(keyId)
        End Sub

        Public Property IdNivelEnsino As Integer
        Public Property Abreviatura As String

        Protected Friend Overrides Function GetSchema() As TableSchema.Table
            Return Schema
        End Function

        Protected Friend Overrides Sub Fill(row As DataRow)
            IdNivelEnsino = RowValues.ToInt(row, Columns.IdNivelEnsino)
            Abreviatura = RowValues.ToStr(row, Columns.Abreviatura)
        End Sub

    End Class

    Public Class NivelEnsinoCollection
        Inherits ActiveList(Of NivelEnsino)
    End Class

    ''' <summary>A nationality; I_IdentAluno.ID_Nacionalidade holds its key.</summary>
    Public Class Nacionalidade_Misi
        Inherits ActiveRecord

        Public Shared ReadOnly Property Schema As New TableSchema.Table("Nacionalidade_Misi", [Shared].BdItem.Identificacao, "IdNacionalidade",
            "IdNacionalidade", "Nacionalidade")

        ''' <summary>The column names.</summary>
        Public NotInheritable Class Columns
            Public Const Nacionalidade As String = "Nacionalidade"
            Private Sub New()
            End Sub
        End Class

        ''' <summary>Loads the row with this primary key.</summary>
        Public Sub New(keyId As Object)
            LoadByKey(keyId)
        End Sub

        Public Property Nacionalidade As String

        Protected Friend Overrides Function GetSchema() As TableSchema.Table
            Return Schema
        End Function

        Protected Friend Overrides Sub Fill(row As DataRow)
            Nacionalidade = RowValues.ToStr(row, Columns.Nacionalidade)
        End Sub

    End Class

End Namespace
