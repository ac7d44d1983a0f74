' Stands in for the parts of SubSonic 2 that the maker's data access layer is built on: the named data
' providers (DataService.Providers), table schemas with qualified column names, the SELECT builder
' behind DB.Select, and the active record / active list bases of the generated records. Rows are read
' through the InovarMais.Core SQL stand-in, from the tables of src/db/schema.sql.

Imports System.Data
Imports InovarMais.Core

Namespace SubSonic

    ''' <summary>The named providers; each keeps the connection string set for it.</summary>
    Public NotInheritable Class DataService

        Private Shared ReadOnly providerList As New DataProviderCollection()

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Providers As DataProviderCollection
            Get
                Return providerList
            End Get
        End Property

    End Class

    Public Class DataProviderCollection

        Private ReadOnly byName As New Dictionary(Of String, DataProvider)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The provider of that name, created the first time it is asked for.</summary>
        Default Public ReadOnly Property Item(name As String) As DataProvider
            Get
                SyncLock byName
                    Dim provider As DataProvider = Nothing
                    If Not byName.TryGetValue(name, provider) Then
                        provider = New DataProvider()
                        byName(name) = provider
                    End If
                    Return provider
                End SyncLock
            End Get
        End Property

    End Class

    Public Class DataProvider

        Friend Sub New()
        End Sub

        Public Property DefaultConnectionString As String

    End Class

    Public NotInheritable Class TableSchema

        Private Sub New()
        End Sub

        ''' <summary>A table of one of the three databases, with its columns.</summary>
        Public Class Table

            Private ReadOnly columnList As New List(Of TableColumn)

            Public Sub New(name As String, database As [Shared].BdItem, primaryKey As String, ParamArray columnNames() As String)
                Me.Name = name
                Me.Database = database
                Me.PrimaryKey = primaryKey
                For Each c In columnNames
                    columnList.Add(New TableColumn(Me, c))
                Next
            End Sub

            Public ReadOnly Property Name As String

            ''' <summary>The database handle the table's rows are read with.</summary>
            Public ReadOnly Property Database As [Shared].BdItem

            ''' <summary>The primary key column, or Nothing for a table without one.</summary>
            Public ReadOnly Property PrimaryKey As String

            Public ReadOnly Property Columns As IList(Of TableColumn)
                Get
                    Return columnList.AsReadOnly()
                End Get
            End Property

            ''' <summary>The table name as the built SQL writes it.</summary>
            Public ReadOnly Property QualifiedName As String
                Get
                    Return Name
                End Get
            End Property

            Public Function GetColumn(columnName As String) As TableColumn
                Dim found = columnList.Find(Function(c) String.Equals(c.ColumnName, columnName, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then Throw New ArgumentException("Table " & Name & " has no column " & columnName & ".", NameOf(columnName))
                Return found
            End Function

        End Class

        Public Class TableColumn

            Friend Sub New(table As Table, columnName As String)
                Me.Table = table
                Me.ColumnName = columnName
            End Sub

            Public ReadOnly Property Table As Table

            Public ReadOnly Property ColumnName As String

            ''' <summary>Table.Column, as the built SQL writes it.</summary>
            Public ReadOnly Property QualifiedName As String
                Get
                    Return Table.QualifiedName & "." & ColumnName
                End Get
            End Property

        End Class

    End Class

    ''' <summary>
    ''' SELECT builder: DB.Select(columns).From(table).InnerJoin(a, b)... .BuildSqlStatement(). A join adds the
    ''' table of its first column, on first column = second column.
    ''' </summary>
    Public Class SqlQuery

        Private ReadOnly selectList As New List(Of String)
        Private fromTable As TableSchema.Table
        Private ReadOnly joins As New List(Of String)

        Public Sub New(ParamArray columns() As String)
            If columns IsNot Nothing Then selectList.AddRange(columns)
        End Sub

        Public Function From(table As TableSchema.Table) As SqlQuery
            fromTable = table
            Return Me
        End Function

        Public Function InnerJoin(fromColumn As TableSchema.TableColumn, toColumn As TableSchema.TableColumn) As SqlQuery
            Return AddJoin("INNER JOIN", fromColumn, toColumn)
        End Function

        Public Function LeftOuterJoin(fromColumn As TableSchema.TableColumn, toColumn As TableSchema.TableColumn) As SqlQuery
            Return AddJoin("LEFT OUTER JOIN", fromColumn, toColumn)
        End Function

        Private Function AddJoin(kind As String, fromColumn As TableSchema.TableColumn, toColumn As TableSchema.TableColumn) As SqlQuery
            joins.Add(kind & " " & fromColumn.Table.QualifiedName & " ON " & fromColumn.QualifiedName & " = " & toColumn.QualifiedName)
            Return Me
        End Function

        ''' <summary>
        ''' The statement without a WHERE clause; with no columns selected it lists every column of the
        ''' FROM table.
        ''' </summary>
        Public Function BuildSqlStatement() As String
            If fromTable Is Nothing Then Throw New InvalidOperationException("The query has no FROM table.")
            Dim columns As IEnumerable(Of String) = selectList
            If selectList.Count = 0 Then columns = fromTable.Columns.Select(Function(c) c.QualifiedName)
            Dim parts As New List(Of String) From {"SELECT " & String.Join(", ", columns), "FROM " & fromTable.QualifiedName}
            parts.AddRange(joins)
            Return String.Join(" ", parts)
        End Function

    End Class

    ''' <summary>
    ''' Base of the generated records: New(key) loads the row with that primary key, New(column, value) the
    ''' first row with that column value. With no such row every property keeps its default.
    ''' </summary>
    Public MustInherit Class ActiveRecord

        Protected Friend MustOverride Function GetSchema() As TableSchema.Table

        ''' <summary>Copies one row of the record's table into the properties.</summary>
        Protected Friend MustOverride Sub Fill(row As DataRow)

        Protected Sub LoadByKey(key As Object)
            Dim schema = GetSchema()
            If schema.PrimaryKey Is Nothing Then Throw New InvalidOperationException("Table " & schema.Name & " has no primary key.")
            LoadByParam(schema.PrimaryKey, key)
        End Sub

        Protected Sub LoadByParam(columnName As String, value As Object)
            Dim schema = GetSchema()
            Dim column = schema.GetColumn(columnName)
            Dim dt = SQL.Q(schema.Database,
                           "select * from " & schema.Name & " where " & column.ColumnName & " = @value",
                           SQL.Parameter("value", value))
            If dt.Rows.Count > 0 Then Fill(dt.Rows(0))
        End Sub

    End Class

    ''' <summary>Base of the generated collections: Load reads every row of the table, in key order.</summary>
    Public Class ActiveList(Of T As {ActiveRecord, New})
        Inherits List(Of T)

        Public Function Load() As ActiveList(Of T)
            Dim schema = New T().GetSchema()
            Dim query = "select * from " & schema.Name
            If schema.PrimaryKey IsNot Nothing Then query &= " order by " & schema.PrimaryKey
            Dim dt = SQL.Q(schema.Database, query, SQL.EmptyParam)
            Clear()
            For Each row As DataRow In dt.Rows
                Dim item As New T()
                item.Fill(row)
                Add(item)
            Next
            Return Me
        End Function

        Public Function GetList() As List(Of T)
            Return New List(Of T)(Me)
        End Function

    End Class

End Namespace
