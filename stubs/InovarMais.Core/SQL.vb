' Stands in for the maker's SQL helper InovarMais.Core.SQL: it hands the project's T-SQL strings to MariaDB
' (MySqlConnector), rewritten at run time by TSqlRewriter, and returns DataTables typed as SQL Server would.

Imports System.Configuration
Imports System.Data
Imports System.Data.SqlClient
Imports MySqlConnector

Namespace InovarMais.Core

    ''' <summary>
    ''' Inherits [Shared] only so that SQL.BdItem is the same type as InovarMais.Core.Shared.BdItem.
    ''' </summary>
    Public NotInheritable Class SQL
        Inherits [Shared]

        ''' <summary>A second set of handles: Inovar is the regular database, InovarProfissional the vocational one.</summary>
        Public NotInheritable Class Cursos
            Public Const Inovar As BdItem = BdItem.EnsinoBasico
            Public Const InovarProfissional As BdItem = BdItem.Profissional
            Private Sub New()
            End Sub
        End Class

        ''' <summary>Passed where a query has no parameter; never bound.</summary>
        Public Shared ReadOnly EmptyParam As New SqlParameter()

        ' One connection string per database, keyed by the enum value (1 P, 2 R, 3 I).
        Private Shared ReadOnly connectionStrings As New Dictionary(Of Integer, String)
        ' Names of the configuration's connection strings, used when none was set.
        Private Shared ReadOnly configNames As New Dictionary(Of Integer, String) From {
            {1, "dInovarProfissional"}, {2, "dInovarPreCicloUm"}, {3, "dInovarIdent"}}

        Private Sub New()
        End Sub

        Public Shared Sub SetConnectionString(bd As BdItem, connectionString As String)
            SyncLock connectionStrings
                connectionStrings(CInt(bd)) = connectionString
            End SyncLock
        End Sub

        Public Shared Function GetConnectionString(bd As BdItem) As String
            SyncLock connectionStrings
                Dim cs As String = Nothing
                If connectionStrings.TryGetValue(CInt(bd), cs) Then Return cs
            End SyncLock
            Dim name As String = Nothing
            If configNames.TryGetValue(CInt(bd), name) Then
                Dim setting = ConfigurationManager.ConnectionStrings(name)
                If setting IsNot Nothing Then Return setting.ConnectionString
            End If
            Throw New InvalidOperationException("No connection string set for database handle " & CInt(bd) & ".")
        End Function

        ''' <summary>The database name of the handle's connection string.</summary>
        Public Shared Function GetBdName(bd As BdItem) As String
            Return New MySqlConnectionStringBuilder(GetConnectionString(bd)).Database
        End Function

        Public Shared Function Parameter(name As String, value As Object) As SqlParameter
            Return New SqlParameter() With {.ParameterName = name, .Value = If(value, DBNull.Value)}
        End Function

        Public Shared Function Parameter(Of T)(name As String, value As T) As SqlParameter
            Return Parameter(name, CObj(value))
        End Function

        ''' <summary>Runs a query and returns its first result set; a statement without one gives an empty table.</summary>
        Public Shared Function Q(bd As BdItem, query As String, first As SqlParameter, ParamArray rest() As SqlParameter) As DataTable
            Using conn = Open(bd), cmd = Prepare(conn, query, first, rest), reader = cmd.ExecuteReader()
                Return ReadTable(reader)
            End Using
        End Function

        ''' <summary>Runs a statement; returns the rows affected.</summary>
        Public Shared Function X(bd As BdItem, query As String, first As SqlParameter, ParamArray rest() As SqlParameter) As Integer
            Using conn = Open(bd), cmd = Prepare(conn, query, first, rest)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Shared Function Open(bd As BdItem) As MySqlConnection
            Dim conn As New MySqlConnection(GetConnectionString(bd))
            conn.Open()
            Using cmd = conn.CreateCommand()
                cmd.CommandText = "SET sql_mode='MSSQL'"
                cmd.ExecuteNonQuery()
            End Using
            Return conn
        End Function

        Private Shared Function Prepare(conn As MySqlConnection, query As String, first As SqlParameter, rest() As SqlParameter) As MySqlCommand
            Dim cmd = conn.CreateCommand()
            cmd.CommandText = TSqlRewriter.Translate(query)
            Dim all As New List(Of SqlParameter) From {first}
            If rest IsNot Nothing Then all.AddRange(rest)
            For Each p In all
                If p Is Nothing OrElse p Is EmptyParam OrElse String.IsNullOrEmpty(p.ParameterName) Then Continue For
                Dim name = p.ParameterName
                If Not name.StartsWith("@") Then name = "@" & name
                If cmd.Parameters.Contains(name) Then Continue For
                cmd.Parameters.AddWithValue(name, If(p.Value, DBNull.Value))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' Reads the first result set that has columns. 64-bit integer columns (COUNT gives BIGINT here, int on
        ''' SQL Server) become Int32 when every value fits, so Merge and the conversions see SQL Server's types.
        ''' </summary>
        Private Shared Function ReadTable(reader As MySqlDataReader) As DataTable
            Dim dt As New DataTable()
            Do While reader.FieldCount = 0
                If Not reader.NextResult() Then Return dt
            Loop

            Dim n = reader.FieldCount
            Dim types(n - 1) As Type
            For i = 0 To n - 1
                types(i) = reader.GetFieldType(i)
            Next
            Dim rows As New List(Of Object())
            While reader.Read()
                Dim values(n - 1) As Object
                reader.GetValues(values)
                rows.Add(values)
            End While

            For i = 0 To n - 1
                If types(i) IsNot GetType(Long) Then Continue For
                Dim col = i
                If rows.All(Function(r) r(col) Is DBNull.Value OrElse
                                (CLng(r(col)) >= Integer.MinValue AndAlso CLng(r(col)) <= Integer.MaxValue)) Then
                    types(i) = GetType(Integer)
                    For Each r In rows
                        If r(col) IsNot DBNull.Value Then r(col) = CInt(r(col))
                    Next
                End If
            Next

            For i = 0 To n - 1
                Dim name = reader.GetName(i)
                If String.IsNullOrEmpty(name) Then name = "Column" & (i + 1)
                Dim unique = name, k = 1
                While dt.Columns.Contains(unique)
                    unique = name & k
                    k += 1
                End While
                dt.Columns.Add(unique, types(i))
            Next

            dt.BeginLoadData()
            For Each r In rows
                dt.LoadDataRow(r, True)
            Next
            dt.EndLoadData()
            Return dt
        End Function

    End Class

End Namespace
