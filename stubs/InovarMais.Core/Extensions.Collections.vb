' Stands in for the maker's InovarMais.Core.Extensions.Collections modules: Lists (Distinct by property,
' ToCsv) and Dictionaries (Try).

Imports System.Collections
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace InovarMais.Core.Extensions.Collections

    Public Module Lists

        ''' <summary>Distinct values of a property of the items, as integers, in order of appearance.</summary>
        <Extension>
        Public Function Distinct(list As IEnumerable, propertyName As String) As List(Of Integer)
            Return Distinct(Of Integer)(list, propertyName)
        End Function

        ''' <summary>Distinct values of a property of the items converted to T, in order of appearance.</summary>
        <Extension>
        Public Function Distinct(Of T)(list As IEnumerable, propertyName As String) As List(Of T)
            Dim result As New List(Of T)
            If list Is Nothing Then Return result
            Dim seen As New HashSet(Of T)
            For Each item In list
                If item Is Nothing Then Continue For
                Dim prop = item.GetType().GetProperty(propertyName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                Dim value = ConvertTo(Of T)(prop.GetValue(item, Nothing), Nothing)
                If seen.Add(value) Then result.Add(value)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The items joined with "," (1,2,3), for SQL IN lists; NULL when there are none, so that the
        ''' list matches nothing. Takes a List so that VB prefers it to ServiceStack's ToCsv(Of T)(T),
        ''' which the project-wide ServiceStack import also offers.
        ''' </summary>
        <Extension>
        Public Function ToCsv(Of T)(list As List(Of T)) As String
            If list Is Nothing OrElse list.Count = 0 Then Return "NULL"
            Return String.Join(",", list)
        End Function

    End Module

    Public Module Dictionaries

        ''' <summary>The value for key, or fallback when the key is missing.</summary>
        <Extension>
        Public Function [Try](Of TKey, TValue)(dictionary As Dictionary(Of TKey, TValue), key As TKey, fallback As TValue) As TValue
            Dim value As TValue
            If dictionary IsNot Nothing AndAlso key IsNot Nothing AndAlso dictionary.TryGetValue(key, value) Then Return value
            Return fallback
        End Function

    End Module

End Namespace
