' Part of the stand-in for the maker's InovarMais.Core extension modules: the value conversion that Try,
' FirstCell, Distinct, ToTypedList and ToDictionary share (database values to the caller's type).

Imports System.Globalization

Namespace InovarMais.Core

    Friend Module ValueConversion

        ''' <summary>value converted to target; fallback when it is Nothing/DBNull or cannot be converted.</summary>
        Public Function ConvertTo(value As Object, target As Type, fallback As Object) As Object
            If value Is Nothing OrElse value Is DBNull.Value Then Return fallback
            target = If(Nullable.GetUnderlyingType(target), target)
            If target Is GetType(Object) OrElse target.IsInstanceOfType(value) Then Return value
            Try
                If target Is GetType(String) Then Return value.ToString()
                If target.IsEnum Then Return [Enum].ToObject(target, System.Convert.ToInt64(value, CultureInfo.InvariantCulture))
                If target Is GetType(Boolean) AndAlso TypeOf value Is String Then
                    Dim s = DirectCast(value, String).Trim()
                    Dim n As Long
                    If Long.TryParse(s, n) Then Return n <> 0
                    Return Boolean.Parse(s)
                End If
                If target Is GetType(Date) AndAlso TypeOf value Is String Then
                    Dim d As Date
                    If Date.TryParseExact(DirectCast(value, String), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                    Return Date.Parse(DirectCast(value, String), CultureInfo.InvariantCulture)
                End If
                Return System.Convert.ChangeType(value, target, CultureInfo.InvariantCulture)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return fallback
            End Try
        End Function

        Public Function ConvertTo(Of T)(value As Object, fallback As T) As T
            Return DirectCast(ConvertTo(value, GetType(T), fallback), T)
        End Function

    End Module

End Namespace
