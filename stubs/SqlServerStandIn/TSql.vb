' The T-SQL that the project sends and PostgreSQL does not take, rewritten; parameters bound as
' quoted literals.
Public Module TSql
    Private Const Options As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
    Public ReadOnly Restore As New Regex("RESTORE\s+DATABASE\s+\[((?:[^\]]|\]\])*)\]\s+FROM\s+DISK\s*=\s*N?'((?:[^']|'')*)'", Options)
    Private ReadOnly NowToSecond As New Regex("convert\s*\(\s*datetime\s*,\s*\(\s*convert\s*\(\s*varchar\s*,\s*getdate\s*\(\s*\)\s*,\s*120\s*\)\s*\+\s*'\.000'\s*\)\s*\)", Options)
    Private ReadOnly Identity As New Regex("@@IDENTITY", Options)
    Private ReadOnly ScopeIdentity As New Regex("SCOPE_IDENTITY\s*\(\s*\)", Options)
    Private ReadOnly Insert As New Regex("\binsert\b", Options)
    Private ReadOnly Top As New Regex("\bselect\s+top\s*\(?\s*(\d+)\s*\)?", Options)
    Private ReadOnly Exec As New Regex("^\s*exec(?:ute)?\s+([\w.\[\]""]+)(.*?)[\s;]*$", Options)
    Private ReadOnly NamedArgument As New Regex("^\s*@(\w+)\s*=\s*(.*?)\s*$", Options)

    Public Function Rewrite(sql As String, isFunction As Func(Of String, Boolean)) As String
        sql = NowToSecond.Replace(sql, "date_trunc('second', localtimestamp)")
        ' @@IDENTITY is the session's last identity; SCOPE_IDENTITY() only the batch's own, so NULL in a
        ' batch without an insert. Both are NULL before any, as in SQL Server.
        sql = Identity.Replace(sql, "pg_temp.last_identity()")
        sql = ScopeIdentity.Replace(sql, If(Insert.IsMatch(sql), "pg_temp.last_identity()", "null::numeric"))
        Dim topMatch As Match = Top.Match(sql)
        If topMatch.Success Then
            ' Unlike SQL Server, where TOP limits only its own select, the first TOP is dropped
            ' and one limit goes at the end of the whole text: "select top (5) a from t order by
            ' a;" becomes "select a from t order by a limit 5".
            sql = Top.Replace(sql, "select ", 1).TrimEnd(" "c, ";"c, vbCr, vbLf, vbTab) & " limit " & topMatch.Groups(1).Value
        End If
        Dim execMatch As Match = Exec.Match(sql)
        If execMatch.Success Then
            ' exec dbo.PROC @A=@X, @B='y'  ->  call dbo.proc("a" => @X, "b" => 'y'), or select * from a function.
            Dim args As New List(Of String)
            For Each arg As String In SplitArguments(execMatch.Groups(2).Value)
                Dim named As Match = NamedArgument.Match(arg)
                args.Add(If(named.Success, """" & named.Groups(1).Value.ToLower() & """ => " & named.Groups(2).Value, arg))
            Next
            sql = CallText(execMatch.Groups(1).Value, String.Join(", ", args), isFunction)
        End If
        Return sql
    End Function

    Public Function CallText(name As String, args As String, isFunction As Func(Of String, Boolean)) As String
        Dim proc As String = name.Replace("[", "").Replace("]", "").Replace("""", "")
        ' Whether the name is a PostgreSQL function decides between "select * from" and "call",
        ' where SQL Server runs both with EXEC. With its brackets and quotes gone, a name such as
        ' dbo.GetUser reaches PostgreSQL unquoted and is folded to lower case.
        If isFunction(proc.Split("."c).Last()) Then Return "select * from " & proc & "(" & args & ")"
        Return "call " & proc & "(" & args & ")"
    End Function

    Private Function SplitArguments(text As String) As List(Of String)
        Dim parts As New List(Of String)
        Dim depth As Integer = 0, start As Integer = 0, quoted As Boolean = False
        For i As Integer = 0 To text.Length - 1
            Select Case text(i)
                Case "'"c : quoted = Not quoted
                Case "("c : If Not quoted Then depth += 1
                Case ")"c : If Not quoted Then depth -= 1
                Case ","c
                    If Not quoted AndAlso depth = 0 Then parts.Add(text.Substring(start, i - start)) : start = i + 1
            End Select
        Next
        If text.Trim() <> "" Then parts.Add(text.Substring(start))
        Return parts
    End Function

    ''' <summary>
    ''' Puts each @name that has a value in its place as a literal, outside strings and comments;
    ''' [name] becomes a PostgreSQL identifier and N'text' plain 'text'.
    ''' </summary>
    Public Function Bind(sql As String, params As Dictionary(Of String, Object)) As String
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        While i < sql.Length
            Dim c As Char = sql(i)
            Dim nextChar As Char = If(i + 1 < sql.Length, sql(i + 1), ControlChars.NullChar)
            Dim close As Integer
            If c = "'"c OrElse c = """"c Then
                ' A doubled quote stays inside the text.
                close = i + 1
                Do
                    close = sql.IndexOf(c, close)
                    If close < 0 OrElse close + 1 >= sql.Length OrElse sql(close + 1) <> c Then Exit Do
                    close += 2
                Loop
                If close < 0 Then close = sql.Length - 1
                sb.Append(sql, i, close - i + 1)
                i = close + 1
            ElseIf c = "-"c AndAlso nextChar = "-"c OrElse c = "/"c AndAlso nextChar = "*"c Then
                close = If(c = "-"c, sql.IndexOf(vbLf, i), sql.IndexOf("*/", i + 2) + 1)
                If close <= 0 Then close = sql.Length - 1
                sb.Append(sql, i, close - i + 1)
                i = close + 1
            ElseIf c = "["c Then
                close = sql.IndexOf("]"c, i)
                If close < 0 Then close = sql.Length
                Dim name As String = sql.Substring(i + 1, close - i - 1)
                sb.Append(If(Regex.IsMatch(name, "^[A-Za-z_][A-Za-z0-9_]*$"), name, """" & name.Replace("""", """""") & """"))
                i = close + 1
            ElseIf (c = "N"c OrElse c = "n"c) AndAlso nextChar = "'"c AndAlso (i = 0 OrElse Not IsNamePart(sql(i - 1))) Then
                i += 1
            ElseIf c = "@"c Then
                Dim j As Integer = i + 1
                While j < sql.Length AndAlso (IsNamePart(sql(j)) OrElse sql(j) = "@"c AndAlso j = i + 1)
                    j += 1
                End While
                Dim name As String = sql.Substring(i, j - i)
                If params IsNot Nothing AndAlso params.ContainsKey(name) Then sb.Append(Literal(params(name))) Else sb.Append(name)
                i = j
            Else
                sb.Append(c)
                i += 1
            End If
        End While
        Return sb.ToString()
    End Function

    Private Function IsNamePart(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c
    End Function

    ' Every value goes as a quoted literal of unknown type, numbers too, so PostgreSQL takes it as
    ' whatever the column, operator or procedure argument wants (003's string id for an integer).
    Public Function Literal(value As Object) As String
        Dim invariant = Globalization.CultureInfo.InvariantCulture
        Dim text As String
        Select Case True
            Case value Is Nothing OrElse TypeOf value Is DBNull : Return "NULL"
            Case TypeOf value Is Double : text = CDbl(value).ToString("R", invariant)
            ' Booleans go as '1' and '0', which PostgreSQL reads as a boolean as well as an
            ' integer.
            Case TypeOf value Is Boolean : text = If(CBool(value), "1", "0")
            Case TypeOf value Is Date : text = CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fffffff", invariant)
            Case Else : text = Convert.ToString(value, invariant)
        End Select
        Return "'" & text.Replace("'", "''") & "'"
    End Function
End Module
