' Part of the stand-in for the maker's InovarMais.Core.SQL: rewrites the few T-SQL constructs the project's
' queries use into what MariaDB (sql_mode=MSSQL, which already takes [bracketed] names) understands.

Imports System.Text
Imports System.Text.RegularExpressions

Namespace InovarMais.Core

    Friend Module TSqlRewriter

        Private Const Opts As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant

        ' db.dbo.T -> db.T, [db].[dbo].[T] -> [db].[T], dbo.T -> T
        Private ReadOnly DboPrefix As New Regex("(?<![\w\]@#$])(?:\[dbo\]|dbo)\.", Opts)
        Private ReadOnly IsNullCall As New Regex("\bISNULL\s*\(", Opts)
        Private ReadOnly GetDateCall As New Regex("\bGETDATE\s*\(\s*\)", Opts)
        Private ReadOnly DatePartDw As New Regex("\bDATEPART\s*\(\s*(?:DW|WEEKDAY)\s*,", Opts)
        Private ReadOnly ConvertVarchar As New Regex("\bCONVERT\s*\(\s*N?VARCHAR\s*(?:\(\s*\d+\s*\))?\s*,", Opts)
        Private ReadOnly IfExists As New Regex("^\s*IF\s+(NOT\s+)?EXISTS\s*\(", Opts)
        Private ReadOnly UnionWord As New Regex("\bUNION\b", Opts)
        Private ReadOnly OrderBy As New Regex("\bORDER\s+BY\b", Opts)
        Private ReadOnly Qualifier As New Regex("(?<![\w\]])(?:\[[^\]]+\]|\w+)\.(?=[\[\w])", Opts)
        ' SQL Server's INFORMATION_SCHEMA.TABLES lists the current database's tables only.
        Private ReadOnly SchemaTablesWhere As New Regex("\bINFORMATION_SCHEMA\.TABLES\s+WHERE\b", Opts)
        ' A column of type text in CREATE TABLE: SQL Server's holds 2 GB, MariaDB's TEXT 64 KB.
        Private ReadOnly TextColumn As New Regex("(?<=\bCREATE\s+TABLE\b[^']*[\w\]]\s+)TEXT(?=\s*[,)])", Opts)

        Public Function Translate(sql As String) As String
            If String.IsNullOrEmpty(sql) Then Return sql
            sql = DboPrefix.Replace(sql, "")
            sql = IsNullCall.Replace(sql, "IFNULL(")
            sql = GetDateCall.Replace(sql, "NOW()")
            sql = DatePartDw.Replace(sql, "DAYOFWEEK(")
            sql = RewriteConvert(sql)
            sql = SchemaTablesWhere.Replace(sql, "information_schema.tables where table_schema = database() and")
            sql = TextColumn.Replace(sql, "LONGTEXT")
            sql = RewriteOrderByAfterUnion(sql)
            sql = RewriteIfExists(sql)
            Return sql
        End Function

        ''' <summary>CONVERT(VARCHAR, x, 112) -> DATE_FORMAT(x, '%Y%m%d'); without a style, CAST(x AS CHAR).</summary>
        Private Function RewriteConvert(sql As String) As String
            Dim m = ConvertVarchar.Match(sql)
            While m.Success
                Dim argStart = m.Index + m.Length
                Dim close = MatchingParen(sql, argStart)
                If close < 0 Then Exit While
                Dim args = sql.Substring(argStart, close - argStart)
                Dim comma = LastTopLevelComma(args)
                Dim replacement As String
                If comma >= 0 AndAlso args.Substring(comma + 1).Trim() = "112" Then
                    replacement = "DATE_FORMAT(" & args.Substring(0, comma).Trim() & ", '%Y%m%d')"
                Else
                    replacement = "CAST(" & args.Trim() & " AS CHAR)"
                End If
                sql = sql.Substring(0, m.Index) & replacement & sql.Substring(close + 1)
                m = ConvertVarchar.Match(sql, m.Index + replacement.Length)
            End While
            Return sql
        End Function

        ''' <summary>IF [NOT] EXISTS (q) stmt -> BEGIN NOT ATOMIC IF [NOT] EXISTS (q) THEN stmt; END IF; END</summary>
        Private Function RewriteIfExists(sql As String) As String
            Dim m = IfExists.Match(sql)
            If Not m.Success Then Return sql
            Dim close = MatchingParen(sql, m.Index + m.Length)
            If close < 0 Then Return sql
            Dim condition = sql.Substring(m.Index, close + 1 - m.Index).Trim()
            Dim statement = sql.Substring(close + 1).Trim().TrimEnd(";"c)
            Return "BEGIN NOT ATOMIC " & condition & " THEN " & statement & "; END IF; END"
        End Function

        ''' <summary>After a UNION, MariaDB takes only bare result column names in the final ORDER BY.</summary>
        Private Function RewriteOrderByAfterUnion(sql As String) As String
            Dim depth = TopLevelMap(sql)
            Dim lastOrder As Match = Nothing
            For Each m As Match In OrderBy.Matches(sql)
                If depth(m.Index) = 0 Then lastOrder = m
            Next
            If lastOrder Is Nothing Then Return sql
            Dim hasUnion = UnionWord.Matches(sql).Cast(Of Match)().Any(Function(u) u.Index < lastOrder.Index AndAlso depth(u.Index) = 0)
            If Not hasUnion Then Return sql
            Return sql.Substring(0, lastOrder.Index) & Qualifier.Replace(sql.Substring(lastOrder.Index), "")
        End Function

        ''' <summary>Index of the ')' closing the '(' just before start, skipping quoted text; -1 if none.</summary>
        Private Function MatchingParen(sql As String, start As Integer) As Integer
            Dim depth = TopLevelMap(sql.Substring(start))
            For i = 0 To depth.Length - 1
                If depth(i) = -1 AndAlso sql(start + i) = ")"c Then Return start + i
            Next
            Return -1
        End Function

        Private Function LastTopLevelComma(args As String) As Integer
            Dim depth = TopLevelMap(args)
            For i = args.Length - 1 To 0 Step -1
                If depth(i) = 0 AndAlso args(i) = ","c Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Parenthesis depth at each character (a closing paren gets the depth after it), Integer.MinValue inside
        ''' quotes ('...', "...", [...], `...`).
        ''' </summary>
        Private Function TopLevelMap(sql As String) As Integer()
            Dim map(sql.Length - 1) As Integer
            Dim depth = 0
            Dim quote As Char = Nothing
            For i = 0 To sql.Length - 1
                Dim c = sql(i)
                If quote <> Nothing Then
                    map(i) = Integer.MinValue
                    If c = quote Then quote = Nothing
                    Continue For
                End If
                Select Case c
                    Case "'"c, """"c, "`"c
                        quote = c
                        map(i) = Integer.MinValue
                        Continue For
                    Case "["c
                        quote = "]"c
                        map(i) = Integer.MinValue
                        Continue For
                    Case "("c
                        depth += 1
                    Case ")"c
                        depth -= 1
                End Select
                map(i) = depth
            Next
            Return map
        End Function

    End Module

End Namespace
