' Part of the stand-in for the maker's data access layer: reads the column values of a DataRow (as the
' InovarMais.Core SQL stand-in returns them from MariaDB) into the records' property types; NULL or a
' missing column gives the type's default.

Imports System.Data
Imports System.Globalization

Namespace InovarDal.Internal

    Friend Module RowValues

        Private Function Raw(row As DataRow, column As String) As Object
            If row Is Nothing OrElse Not row.Table.Columns.Contains(column) Then Return Nothing
            Dim value = row(column)
            If value Is DBNull.Value Then Return Nothing
            Return value
        End Function

        Public Function ToInt(row As DataRow, column As String) As Integer
            Dim value = Raw(row, column)
            If value Is Nothing Then Return 0
            If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
            Return Convert.ToInt32(value, CultureInfo.InvariantCulture)
        End Function

        Public Function ToBool(row As DataRow, column As String) As Boolean
            Dim value = Raw(row, column)
            If value Is Nothing Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            If TypeOf value Is String Then
                Dim s = CStr(value).Trim()
                Dim b As Boolean
                If Boolean.TryParse(s, b) Then Return b
                Return s <> "" AndAlso s <> "0"
            End If
            Return Convert.ToInt64(value, CultureInfo.InvariantCulture) <> 0
        End Function

        Public Function ToDate(row As DataRow, column As String) As Date
            Dim value = Raw(row, column)
            If value Is Nothing Then Return Nothing
            If TypeOf value Is Date Then Return CDate(value)
            Return Convert.ToDateTime(value, CultureInfo.InvariantCulture)
        End Function

        Public Function ToStr(row As DataRow, column As String) As String
            Dim value = Raw(row, column)
            If value Is Nothing Then Return Nothing
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
