' Part of the SQL Server Compact stand-in: rewrites the SQL Server Compact syntax that the program
' sends into SQLite's, leaving the computing to SQLite.

Friend Module SqlDialect

    ''' <summary>
    ''' "+" joins strings ("||"); convert(nvarchar(n), x[, 111]) and Space(n) become SQLite
    ''' expressions; a text literal set into or compared with a DATETIME column is read as a date in
    ''' the current culture and stored as yyyy-MM-dd HH:mm:ss, which sorts as a date.
    ''' </summary>
    Function ToSqlite(ByVal sql As String, ByVal dateColumns As ICollection(Of String)) As String
        Dim result As New Text.StringBuilder
        Dim i As Integer = 0
        Dim token As String
        Dim sqlCall As Match

        Do While i < sql.Length
            sqlCall = Regex.Match(sql.Substring(i), "^(convert|space)\s*\(", RegexOptions.IgnoreCase)
            token = Regex.Match(sql.Substring(i), "^('([^']|'')*'?|\[[^\]]*\]?|\w+|.)", RegexOptions.Singleline).Value
            If sqlCall.Success AndAlso Not Regex.IsMatch(result.ToString(), "[\w.]$") Then
                i += sqlCall.Length
                result.Append(FunctionToSqlite(sqlCall.Groups(1).Value, Arguments(sql, i, dateColumns)))
                Continue Do
            ElseIf token.StartsWith("'") AndAlso dateColumns.Contains(TargetColumn(result.ToString())) Then
                token = "'" & Date.Parse(token.Substring(1, token.Length - 2).Replace("''", "'"), CultureInfo.CurrentCulture).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            ElseIf token = "+" AndAlso Not Regex.IsMatch(result.ToString(), "(^|[^\w.])\d+(\.\d+)?[eE]$") Then
                token = "||"
            End If
            result.Append(token)
            i += token.Length
        Loop
        Return result.ToString()
    End Function

    Private Function FunctionToSqlite(ByVal name As String, ByVal args As List(Of String)) As String
        If name.ToLower() = "space" Then Return "printf('%*s', " & args(0) & ", '')"

        Dim text As String = "CAST(" & args(1) & " AS TEXT)"
        If args.Count > 2 Then
            If args(2).Trim() <> "111" Then Throw New NotSupportedException("convert style " & args(2))
            text = "strftime('%Y/%m/%d', " & args(1) & ")"
        End If
        Dim length As Match = Regex.Match(args(0), "\(\s*(\d+)\s*\)")
        If length.Success Then text = "substr(" & text & ", 1, " & length.Groups(1).Value & ")"
        Return text
    End Function

    ''' <summary>
    ''' Reads the arguments of a call from i, just after its "(", to the matching ")", and leaves i
    ''' just after it. Each argument is rewritten in turn.
    ''' </summary>
    Private Function Arguments(ByVal sql As String, ByRef i As Integer, ByVal dateColumns As ICollection(Of String)) As List(Of String)
        Dim args As New List(Of String)
        Dim depth As Integer = 0
        Dim start As Integer = i

        Do
            Select Case sql(i)
                Case "'"c
                    i += Regex.Match(sql.Substring(i), "^'([^']|'')*'?").Length - 1
                Case "("c
                    depth += 1
                Case ")"c, ","c
                    If depth = 0 Then
                        args.Add(ToSqlite(sql.Substring(start, i - start), dateColumns))
                        start = i + 1
                        If sql(i) = ")"c Then Exit Do
                    ElseIf sql(i) = ")"c Then
                        depth -= 1
                    End If
            End Select
            i += 1
        Loop
        i += 1
        Return args
    End Function

    ''' <summary>
    ''' The column that a literal written next meets: "col = " before it, or its place in the
    ''' VALUES of an INSERT with a column list.
    ''' </summary>
    Private Function TargetColumn(ByVal before As String) As String
        Dim found As Match = Regex.Match(before, "(\w+)\s*(=|<>|<=|>=|<|>)\s*$")
        If found.Success Then Return found.Groups(1).Value

        found = Regex.Match(before, "INSERT\s+INTO\s+\w+\s*\(([^)]*)\)\s*VALUES\s*\((.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If found.Success Then
            Dim columns() As String = found.Groups(1).Value.Split(","c)
            Dim place As Integer = Regex.Replace(found.Groups(2).Value, "'([^']|'')*'", "").Split(","c).Length - 1
            If place < columns.Length Then Return columns(place).Trim()
        End If
        Return ""
    End Function

End Module
