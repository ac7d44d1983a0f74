' Stands in for the maker's OrmLite model of the shared database (InovarDal.IdentOrmModel.OrganizacaoPeriodo),
' the shared connection factory the models are read through (InovarDal.IdentDataConnection) and the factory
' that lists a school year's evaluation periods (InovarDal.DataAcessFactorys.OrganizacaoFactory). The rows
' come from table OrganizacaoPeriodo of dInovarIdent (src/db/schema.sql), read through the InovarMais.Core
' SQL stand-in.

Imports System.Data
Imports System.Data.Common
Imports InovarMais.Core
Imports InovarDal.Internal
Imports InovarDal.IdentOrmModel

Namespace InovarDal.IdentOrmModel

    ''' <summary>An evaluation period of a school year (semester, term or intercalary moment).</summary>
    Public Class OrganizacaoPeriodo
        Public Property Id As Integer
        Public Property Inicio As Date
        Public Property Fim As Date
        ''' <summary>The same dates as Inicio and Fim, under the names part of the code reads.</summary>
        Public Property DataInicio As Date
            Get
                Return Inicio
            End Get
            Set(value As Date)
                Inicio = value
            End Set
        End Property
        Public Property DataFim As Date
            Get
                Return Fim
            End Get
            Set(value As Date)
                Fim = value
            End Set
        End Property
        ''' <summary>Short label, used as the series name of the charts (e.g. "1.º S").</summary>
        Public Property DesignacaoCurta As String
        Public Property Designacao As String
        Public Property Intercalar As Boolean
        Public Property Nivel As Integer
        ''' <summary>The term (1 to 3) the period stands for.</summary>
        Public Property PeriodoClassico As Integer
        ''' <summary>True for the period in progress.</summary>
        Public Property DataAtivacao As Boolean
    End Class

End Namespace

Namespace InovarDal

    ''' <summary>The connection factory of the shared database's OrmLite models.</summary>
    Public NotInheritable Class IdentDataConnection

        Private Sub New()
        End Sub

        Public Shared Property DBFactory As ServiceStack.OrmLite.OrmLiteConnectionFactory

    End Class

End Namespace

Namespace InovarDal.DataAcessFactorys

    Public NotInheritable Class OrganizacaoFactory

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Every period of the school year, ordered by start date. Read from the database named by
        ''' IdentDataConnection.DBFactory's connection string (the shared database when none is set).
        ''' </summary>
        Public Shared Function GetAllPeriodosOrganizacoesDisponiveis(anoLetivo As Integer) As List(Of OrganizacaoPeriodo)
            Dim dt = SQL.Q([Shared].BdItem.Identificacao,
                           "select Id, AnoLetivo, Inicio, Fim, DesignacaoCurta, Designacao, Intercalar, Nivel, PeriodoClassico, DataAtivacao" &
                           " from " & DatabasePrefix() & "OrganizacaoPeriodo where AnoLetivo = @anoLetivo order by Inicio, Id",
                           SQL.Parameter("anoLetivo", anoLetivo))
            Dim result As New List(Of OrganizacaoPeriodo)
            For Each row As DataRow In dt.Rows
                result.Add(New OrganizacaoPeriodo With {
                    .Id = RowValues.ToInt(row, "Id"),
                    .Inicio = RowValues.ToDate(row, "Inicio"),
                    .Fim = RowValues.ToDate(row, "Fim"),
                    .DesignacaoCurta = RowValues.ToStr(row, "DesignacaoCurta"),
                    .Designacao = RowValues.ToStr(row, "Designacao"),
                    .Intercalar = RowValues.ToBool(row, "Intercalar"),
                    .Nivel = RowValues.ToInt(row, "Nivel"),
                    .PeriodoClassico = RowValues.ToInt(row, "PeriodoClassico"),
                    .DataAtivacao = RowValues.ToBool(row, "DataAtivacao")})
            Next
            Return result
        End Function

        ''' <summary>"db." for the database of the factory's connection string, or "" without one.</summary>
        Private Shared Function DatabasePrefix() As String
            Dim factory = IdentDataConnection.DBFactory
            If factory Is Nothing OrElse String.IsNullOrEmpty(factory.ConnectionString) Then Return ""
            Dim builder As New DbConnectionStringBuilder() With {.ConnectionString = factory.ConnectionString}
            For Each key In {"Database", "Initial Catalog"}
                Dim value As Object = Nothing
                If builder.TryGetValue(key, value) AndAlso Not String.IsNullOrWhiteSpace(CStr(value)) Then
                    Dim name = CStr(value).Trim()
                    If Not System.Text.RegularExpressions.Regex.IsMatch(name, "^\w+$") Then
                        Throw New InvalidOperationException("Unexpected database name in the OrmLite connection string: " & name)
                    End If
                    Return name & "."
                End If
            Next
            Return ""
        End Function

    End Class

End Namespace
