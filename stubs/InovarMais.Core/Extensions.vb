' Stands in for the maker's InovarMais.Core.Extensions modules for strings, dates, enums and integers:
' FormatWith, IsBetween, ToSqlDate, GetDescription, IsIn, and Dictionary Try.

Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.CompilerServices

Namespace InovarMais.Core.Extensions

    Public Module StringExtensions

        ''' <summary>String.Format(text, args).</summary>
        <Extension>
        Public Function FormatWith(text As String, ParamArray args() As Object) As String
            Return String.Format(text, args)
        End Function

        ' Fixed-arity forms: where ServiceStack's FormatWith(String, ParamArray Object()) is imported too, VB
        ' prefers these (normal form over expanded form) instead of reporting an ambiguity.
        <Extension>
        Public Function FormatWith(text As String, arg0 As Object) As String
            Return String.Format(text, arg0)
        End Function

        <Extension>
        Public Function FormatWith(text As String, arg0 As Object, arg1 As Object) As String
            Return String.Format(text, arg0, arg1)
        End Function

        <Extension>
        Public Function FormatWith(text As String, arg0 As Object, arg1 As Object, arg2 As Object) As String
            Return String.Format(text, arg0, arg1, arg2)
        End Function

    End Module

    Public Module DateExtensions

        ''' <summary>first &lt;= value &lt;= last.</summary>
        <Extension>
        Public Function IsBetween(value As Date, first As Date, last As Date) As Boolean
            Return value >= first AndAlso value <= last
        End Function

        ''' <summary>"yyyyMMdd", as CONVERT(VARCHAR, d, 112) gives.</summary>
        <Extension>
        Public Function ToSqlDate(value As Date) As String
            Return value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
        End Function

    End Module

    Public Module EnumExtensions

        ''' <summary>The member's DescriptionAttribute text, or its name when it has none.</summary>
        <Extension>
        Public Function GetDescription(value As [Enum]) As String
            Dim field = value.GetType().GetField(value.ToString())
            If field Is Nothing Then Return value.ToString()
            Dim attr = DirectCast(Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
            Return If(attr Is Nothing, value.ToString(), attr.Description)
        End Function

    End Module

    Public Module DictionaryExtensions

        ''' <summary>
        ''' The value for key, or fallback when the key is missing. (Collections.Dictionaries has the same for
        ''' Dictionary; where both namespaces are imported that more specific one is taken.)
        ''' </summary>
        <Extension>
        Public Function [Try](Of TKey, TValue)(dictionary As IDictionary(Of TKey, TValue), key As TKey, fallback As TValue) As TValue
            Dim value As TValue
            If dictionary IsNot Nothing AndAlso key IsNot Nothing AndAlso dictionary.TryGetValue(key, value) Then Return value
            Return fallback
        End Function

    End Module

    Public Module ValueExtensions

        ''' <summary>True when value equals one of values.</summary>
        <Extension>
        Public Function IsIn(Of T)(value As T, ParamArray values() As T) As Boolean
            Return values IsNot Nothing AndAlso values.Contains(value)
        End Function

    End Module

End Namespace
