' Stands in for the maker's InovarMais.Core.Extensions.Data modules DataRows and DataTables: reading
' DataRow/DataTable values into typed values, lists and dictionaries.

Imports System.Data
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace InovarMais.Core.Extensions.Data

    Public Module DataRows

        ''' <summary>The column's text; "" when the column is absent or NULL.</summary>
        <Extension>
        Public Function [Try](row As DataRow, column As String) As String
            Return [Try](Of String)(row, column, "")
        End Function

        ''' <summary>The column's value converted to T; fallback when the column is absent or NULL.</summary>
        <Extension>
        Public Function [Try](Of T)(row As DataRow, column As String, fallback As T) As T
            If row Is Nothing OrElse Not row.Table.Columns.Contains(column) Then Return fallback
            Return ConvertTo(row(column), fallback)
        End Function

    End Module

    Public Module DataTables

        ''' <summary>The first column of the first row converted to T; fallback when there is none or it is NULL.</summary>
        <Extension>
        Public Function FirstCell(Of T)(table As DataTable, fallback As T) As T
            If table Is Nothing OrElse table.Rows.Count = 0 OrElse table.Columns.Count = 0 Then Return fallback
            Return ConvertTo(table.Rows(0)(0), fallback)
        End Function

        ''' <summary>Distinct non-NULL values of the first column, as integers, in order of appearance.</summary>
        <Extension>
        Public Function Distinct(table As DataTable) As List(Of Integer)
            If table Is Nothing OrElse table.Columns.Count = 0 Then Return New List(Of Integer)
            Return Distinct(Of Integer)(table, table.Columns(0).ColumnName)
        End Function

        ''' <summary>Distinct non-NULL values of a column, as integers, in order of appearance.</summary>
        <Extension>
        Public Function Distinct(table As DataTable, column As String) As List(Of Integer)
            Return Distinct(Of Integer)(table, column)
        End Function

        ''' <summary>Distinct non-NULL values of a column converted to T, in order of appearance.</summary>
        <Extension>
        Public Function Distinct(Of T)(table As DataTable, column As String) As List(Of T)
            Dim result As New List(Of T)
            If table Is Nothing OrElse Not table.Columns.Contains(column) Then Return result
            Dim seen As New HashSet(Of T)
            For Each row As DataRow In table.Rows
                Dim v = row(column)
                If v Is DBNull.Value Then Continue For
                Dim item = ConvertTo(Of T)(v, Nothing)
                If seen.Add(item) Then result.Add(item)
            Next
            Return result
        End Function

        ''' <summary>One new T per row; columns fill the same-named properties (any case), other columns are ignored.</summary>
        <Extension>
        Public Function ToTypedList(Of T As New)(table As DataTable) As List(Of T)
            Dim result As New List(Of T)
            If table Is Nothing Then Return result
            Dim map As New List(Of KeyValuePair(Of DataColumn, PropertyInfo))
            For Each col As DataColumn In table.Columns
                Dim prop = GetType(T).GetProperty(col.ColumnName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                If prop IsNot Nothing AndAlso prop.CanWrite Then map.Add(New KeyValuePair(Of DataColumn, PropertyInfo)(col, prop))
            Next
            For Each row As DataRow In table.Rows
                Dim item As New T()
                For Each pair In map
                    Dim type = pair.Value.PropertyType
                    Dim fallback = If(type.IsValueType, Activator.CreateInstance(type), Nothing)
                    pair.Value.SetValue(item, ConvertTo(row(pair.Key), type, fallback), Nothing)
                Next
                result.Add(item)
            Next
            Return result
        End Function

        ''' <summary>keyColumn to valueColumn for every row (a repeated key keeps the last value).</summary>
        <Extension>
        Public Function ToDictionary(Of TKey, TValue)(table As DataTable, keyColumn As String, valueColumn As String) As Dictionary(Of TKey, TValue)
            Dim result As New Dictionary(Of TKey, TValue)
            If table Is Nothing Then Return result
            For Each row As DataRow In table.Rows
                If row(keyColumn) Is DBNull.Value Then Continue For
                result(ConvertTo(Of TKey)(row(keyColumn), Nothing)) = ConvertTo(Of TValue)(row(valueColumn), Nothing)
            Next
            Return result
        End Function

    End Module

End Namespace
