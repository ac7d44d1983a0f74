' Keeps objects as JSON text in a SQL table, one row per string key, with creation and
' modification times. Every public call first runs CreateDataStore, which creates the table if
' needed and copies rows over from the older table while the new one is empty. Saving checks
' whether the key exists to choose between update and insert, and loading reads the Model column
' back and parses it into the requested type.
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports ServiceStack.Text
Imports System.Data.SqlClient
Public Class NewModelPersistence

    Private Const OldDataStoreName = "_ModelPressistence"
    Private Const DataStoreName = "_NewModelPersistence"
    Private Const PkField = "Pk_NewModelPersistence"


    ''' <summary>
    ''' Shared by all callers in the process, so the table check and the copy run again only until
    ''' one call gets through to the end.
    ''' </summary>
    Private Shared DataStoreCreated As Boolean = False


    Private Shared Sub CreateDataStore()
        If DataStoreCreated Then Return

        SQL.X([Shared].BdItem.Identificacao, "if not exists (select table_name from information_schema.tables where table_name = '{0}')create table dbo.{0} (Pk_NewModelPersistence varchar(100) primary key, Model text, CreatedOn datetime, ModifiedOn datetime)".FormatWith(DataStoreName), SQL.EmptyParam)

        ' Old rows are copied only while the new table is empty, so rows already saved in the new
        ' table are not overwritten or duplicated by the copy.
        Dim newTableFilled = SQL.Q([Shared].BdItem.Identificacao, "select count(*) from _NewModelPersistence", SQL.EmptyParam).FirstCell(Of Integer)(0) > 0
        If Not newTableFilled Then
            SQL.X([Shared].BdItem.Identificacao, "if exists (select table_name from information_schema.tables where table_name = '{0}')insert into {1} (Pk_NewModelPersistence, Model, CreatedOn, ModifiedOn) select Pk_ModelPressistence, Model, getdate(), getdate() from {0}".FormatWith(OldDataStoreName, DataStoreName), SQL.EmptyParam)
        End If

        DataStoreCreated = True
    End Sub

    Public Shared Sub SerializeModel(Of T)(m As T, key As String)
        CreateDataStore()
        Dim value = m.ToJson
        Save(key, value)
    End Sub

    Public Shared Function DeSerializeModel(Of T)(key As String) As T
        CreateDataStore()
        ' A missing key gives Nothing, which for a value type T is its default value.
        If Not Exists(key) Then Return Nothing
        Return Load(key).FromJson(Of T)
    End Function

    Public Shared Function DeSerializeModel(Of T)(key As String, fresherThan As Date) As T
        CreateDataStore()
        ' The stored row must have been modified after fresherThan; an older or missing row gives
        ' Nothing.
        If Not IsFresherThan(key, fresherThan) Then Return Nothing
        Return Load(key).FromJson(Of T)
    End Function

    Private Shared Sub Save(key As String, value As String)
        CreateDataStore()
        ' Existence is checked in a separate query before writing, so choosing between update and
        ' insert costs two round trips.
        If Exists(key) Then
            Update(key, value)
        Else
            Insert(key, value)
        End If
    End Sub

    Private Const updateQuery As String = "update {0} set Model = @value, ModifiedOn = getdate() where {1} = @key"
    Private Shared Sub Update(key As String, value As String)
        SQL.X(
            [Shared].BdItem.Identificacao,
            updateQuery.FormatWith(DataStoreName, PkField),
            SQL.Parameter(Of String)("value", value),
            SQL.Parameter(Of String)("key", key)
        )
    End Sub

    ''' <summary>
    ''' Relies on the column order of the created table: key, Model, CreatedOn, ModifiedOn.
    ''' </summary>
    Private Const insertQuery As String = "insert into {0} values(@key, @value, getdate(), getdate())"
    Private Shared Sub Insert(key As String, value As String)
        SQL.X(
            [Shared].BdItem.Identificacao,
            insertQuery.FormatWith(DataStoreName),
            SQL.Parameter(Of String)("key", key),
            SQL.Parameter(Of String)("value", value)
        )
    End Sub

    Private Const existsQuery As String = "select 1 from {0} where {1} = @key"
    Private Shared Function Exists(key As String) As Boolean
        Return SQL.Q([Shared].BdItem.Identificacao,
            existsQuery.FormatWith(DataStoreName, PkField),
            SQL.Parameter(Of String)("key", key)
        ).FirstCell(Of Integer)(0) > 0
    End Function

    Private Const tooOldQuery As String = "select 1 from {0} where {1} = @key and ModifiedOn > @validity"
    Private Shared Function IsFresherThan(key As String, validity As Date) As Boolean
        Return SQL.Q([Shared].BdItem.Identificacao,
            tooOldQuery.FormatWith(DataStoreName, PkField),
            SQL.Parameter(Of String)("key", key),
            SQL.Parameter(Of Date)("validity", validity)
        ).FirstCell(Of Integer)(0) > 0
    End Function

    Private Const loadQuery As String = "select Model from {0} where {1} = @key"
    Private Shared Function Load(key As String) As String
        Return SQL.Q([Shared].BdItem.Identificacao,
            loadQuery.FormatWith(DataStoreName, PkField),
            SQL.Parameter(Of String)("key", key)
        ).FirstCell(Of String)("")
    End Function

End Class
