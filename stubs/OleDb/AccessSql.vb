' Part of the stand-in for the Access database engine (see OleDb.vb): turns the Access SQL that
' the add-in sends into SQLite SQL, and SQLite's errors into OleDbException.
Imports System.Text
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class AccessSql

        Private Sub New()
        End Sub

        ''' <summary>Words and operators that end an operand of the Access operator &amp;.</summary>
        Private Shared ReadOnly Boundaries As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            ",", "&", "||", "=", "<>", "<", ">", "<=", ">=", ";", "AS", "AND", "OR", "NOT", "LIKE", "IS", "IN",
            "BETWEEN", "FROM", "WHERE", "ON", "SELECT", "DISTINCT", "ORDER", "GROUP", "BY", "HAVING", "JOIN",
            "UNION", "ASC", "DESC", "WHEN", "THEN", "ELSE", "END", "VALUES", "SET"}

        Friend Shared Function Run(Of T)(ByVal work As Func(Of T)) As T
            Try
                Return work()
            Catch ex As SqliteException
                ' Only SqliteException is rewrapped, and its message is SQLite's own wording,
                ' where the Access engine reports errors in its own text.
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Friend Shared Sub Run(ByVal work As Action)
            Run(Function()
                    work()
                    Return True
                End Function)
        End Sub

        Public Shared Function Translate(ByVal sql As String) As String
            Dim tokens As List(Of String) = InlineAliases(Tokenize(sql))
            Return String.Join(" ", Rewrite(tokens))
        End Function

        ''' <summary>Splits into literals ('...'), names ([...]), words, numbers and operators.</summary>
        Friend Shared Function Tokenize(ByVal sql As String) As List(Of String)
            Dim tokens As New List(Of String)
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                Dim start As Integer = i
                If Char.IsWhiteSpace(c) Then
                    i += 1
                    Continue While
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim text As New StringBuilder
                    i += 1
                    While i < sql.Length
                        If sql(i) = c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = c Then
                            text.Append(c)
                            i += 2
                        ElseIf sql(i) = c Then
                            Exit While
                        Else
                            text.Append(sql(i))
                            i += 1
                        End If
                    End While
                    i += 1
                    tokens.Add("'" & text.ToString().Replace("'", "''") & "'")
                    Continue While
                ElseIf c = "["c Then
                    i = sql.IndexOf("]"c, i) + 1
                    If i = 0 Then i = sql.Length
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c Then
                    i += 1
                    While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                        i += 1
                    End While
                ElseIf Char.IsDigit(c) Then
                    While i < sql.Length AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c)
                        i += 1
                    End While
                ElseIf i + 1 < sql.Length AndAlso {"<>", "<=", ">=", "||"}.Contains(sql.Substring(i, 2)) Then
                    i += 2
                Else
                    ' A # around an Access date literal falls here as a token of its own and
                    ' reaches SQLite unchanged, while Access reads the pair of # signs as a date.
                    i += 1
                End If
                tokens.Add(sql.Substring(start, i - start))
            End While
            Return tokens
        End Function

        Private Shared Function Bare(ByVal token As String) As String
            If token.StartsWith("[") Then Return token.Trim("["c, "]"c)
            Return token
        End Function

        Private Shared Function IsName(ByVal token As String) As Boolean
            Return token.StartsWith("[") OrElse Char.IsLetter(token(0)) OrElse token(0) = "_"c
        End Function

        ''' <summary>The index of the parenthesis that closes the one at index open.</summary>
        Private Shared Function Closing(ByVal tokens As List(Of String), ByVal open As Integer) As Integer
            Dim depth As Integer = 0
            For i As Integer = open To tokens.Count - 1
                If tokens(i) = "(" Then depth += 1
                If tokens(i) = ")" Then depth -= 1
                If depth = 0 Then Return i
            Next
            Return tokens.Count - 1
        End Function

        ''' <summary>Splits tokens at the commas that are not inside parentheses.</summary>
        Private Shared Function SplitAtCommas(ByVal tokens As List(Of String)) As List(Of List(Of String))
            Dim parts As New List(Of List(Of String)) From {New List(Of String)}
            Dim depth As Integer = 0
            For Each t In tokens
                If t = "(" Then depth += 1
                If t = ")" Then depth -= 1
                If t = "," AndAlso depth = 0 Then
                    parts.Add(New List(Of String))
                Else
                    parts.Last().Add(t)
                End If
            Next
            Return parts
        End Function

        ''' <summary>
        ''' Access lets an expression of a SELECT list use an alias that the same list defines;
        ''' SQLite does not, so such a name is replaced by the expression it stands for.
        ''' </summary>
        Private Shared Function InlineAliases(ByVal tokens As List(Of String)) As List(Of String)
            For s As Integer = 0 To tokens.Count - 1
                If Not tokens(s).Equals("SELECT", StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim depth As Integer = 0
                Dim e As Integer = s + 1
                While e < tokens.Count
                    If tokens(e) = "(" Then depth += 1
                    If tokens(e) = ")" Then depth -= 1
                    If depth < 0 OrElse (depth = 0 AndAlso tokens(e).Equals("FROM", StringComparison.OrdinalIgnoreCase)) Then Exit While
                    e += 1
                End While
                Dim items As List(Of List(Of String)) = SplitAtCommas(tokens.GetRange(s + 1, e - s - 1))
                Dim aliases As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
                For Each item In items
                    If item.Count > 2 AndAlso item(item.Count - 2).Equals("AS", StringComparison.OrdinalIgnoreCase) Then
                        aliases(Bare(item.Last())) = item.GetRange(0, item.Count - 2)
                    End If
                Next
                If aliases.Count = 0 Then Continue For
                Dim changed As Boolean = True
                Dim rounds As Integer = 0
                While changed AndAlso rounds < 5
                    changed = False
                    rounds += 1
                    For Each item In items
                        Dim own As String = If(item.Count > 2 AndAlso item(item.Count - 2).Equals("AS", StringComparison.OrdinalIgnoreCase), Bare(item.Last()), Nothing)
                        Dim last As Integer = If(own Is Nothing, item.Count - 1, item.Count - 3)
                        For i As Integer = last To 0 Step -1
                            Dim name As String = Bare(item(i))
                            If IsName(item(i)) AndAlso aliases.ContainsKey(name) AndAlso Not String.Equals(name, own, StringComparison.OrdinalIgnoreCase) _
                                AndAlso (i = 0 OrElse item(i - 1) <> ".") AndAlso (i = item.Count - 1 OrElse item(i + 1) <> "(" AndAlso item(i + 1) <> ".") Then
                                item.RemoveAt(i)
                                item.InsertRange(i, {"("}.Concat(aliases(name)).Concat({")"}))
                                changed = True
                            End If
                        Next
                    Next
                End While
                Dim list As New List(Of String)
                For Each item In items
                    If list.Count > 0 Then list.Add(",")
                    list.AddRange(item)
                Next
                tokens.RemoveRange(s + 1, e - s - 1)
                tokens.InsertRange(s + 1, list)
            Next
            Return tokens
        End Function

        ''' <summary>Rewrites Access functions, constants and &amp; into SQLite.</summary>
        Private Shared Function Rewrite(ByVal tokens As List(Of String)) As List(Of String)
            Dim result As New List(Of String)
            Dim i As Integer = 0
            While i < tokens.Count
                Dim t As String = tokens(i)
                If t = "(" OrElse (IsName(t) AndAlso Not t.StartsWith("[") AndAlso i + 1 < tokens.Count AndAlso tokens(i + 1) = "(") Then
                    Dim open As Integer = If(t = "(", i, i + 1)
                    Dim close As Integer = Closing(tokens, open)
                    Dim args As List(Of List(Of String)) = SplitAtCommas(tokens.GetRange(open + 1, close - open - 1)).Select(Function(a) Rewrite(a)).ToList()
                    result.AddRange(CallOf(If(t = "(", "", t), args))
                    i = close + 1
                    Continue While
                End If
                Select Case t.ToUpperInvariant()
                    ' DISTINCT compares only the selected columns, while Access DISTINCTROW
                    ' compares whole rows of the underlying tables, so the two can keep different
                    ' rows.
                    Case "DISTINCTROW" : t = "DISTINCT"
                    Case "TRUE", "YES" : t = "-1"
                    Case "FALSE", "NO" : t = "0"
                    Case Else
                        If t.StartsWith("@") Then t = "?"
                End Select
                result.Add(t)
                i += 1
            End While
            Return Concatenate(result)
        End Function

        Private Shared Function Group(ByVal ParamArray parts() As Object) As List(Of String)
            Dim list As New List(Of String) From {"("}
            For Each p In parts
                If TypeOf p Is String Then list.Add(CStr(p)) Else list.AddRange(CType(p, IEnumerable(Of String)))
            Next
            list.Add(")")
            Return list
        End Function

        ''' <summary>A call of an Access function, or a parenthesised list when name is empty.</summary>
        Private Shared Function CallOf(ByVal name As String, ByVal args As List(Of List(Of String))) As List(Of String)
            Select Case name.ToUpperInvariant()
                Case "IIF"
                    Return Group("CASE", "WHEN", args(0), "THEN", args(1), "ELSE", If(args.Count > 2, args(2), New List(Of String) From {"NULL"}), "END")
                Case "SWITCH"
                    Dim list As New List(Of String) From {"CASE"}
                    For k As Integer = 0 To args.Count - 2 Step 2
                        list.Add("WHEN")
                        list.AddRange(args(k))
                        list.Add("THEN")
                        list.AddRange(args(k + 1))
                    Next
                    list.Add("END")
                    Return Group(list)
                ' SQLite gives 1 for a true IS NULL, while Access gives True as -1. So IsNull(x) =
                ' True, whose True becomes -1 above, never holds here.
                Case "ISNULL" : Return Group(Group(args(0)), "IS", "NULL")
                Case "LCASE" : Return Group("LOWER", Group(args(0)))
                Case "LEN" : Return Group("LENGTH", Group(args(0)))
                Case "LEFT" : Return Group("SUBSTR", Group(args(0), ",", "1", ",", args(1)))
                Case "SPACE" : Return Group("printf", Group("'%*s'", ",", args(0), ",", "''"))
            End Select
            ' Every other function keeps its Access name and goes to SQLite as written. One that
            ' SQLite lacks fails there with a SqliteException, where Access would evaluate it.
            Dim result As New List(Of String)
            If name <> "" Then result.Add(name)
            result.Add("(")
            For k As Integer = 0 To args.Count - 1
                If k > 0 Then result.Add(",")
                result.AddRange(args(k))
            Next
            result.Add(")")
            Return result
        End Function

        ''' <summary>
        ''' a &amp; b becomes IFNULL(a,'') || IFNULL(b,''), as Access takes Null as '' there. An operand
        ''' reaches to the next comparison, keyword or comma on its level.
        ''' </summary>
        Private Shared Function Concatenate(ByVal tokens As List(Of String)) As List(Of String)
            Dim i As Integer = tokens.IndexOf("&")
            While i >= 0
                Dim left As Integer = i - 1, depth As Integer = 0
                While left >= 0
                    If tokens(left) = ")" Then depth += 1
                    If tokens(left) = "(" Then depth -= 1
                    If depth < 0 OrElse (depth = 0 AndAlso Boundaries.Contains(tokens(left))) Then Exit While
                    left -= 1
                End While
                Dim right As Integer = i + 1
                depth = 0
                While right < tokens.Count
                    If tokens(right) = "(" Then depth += 1
                    If tokens(right) = ")" Then depth -= 1
                    If depth < 0 OrElse (depth = 0 AndAlso Boundaries.Contains(tokens(right))) Then Exit While
                    right += 1
                End While
                Dim replacement As New List(Of String)
                ' Both operands fall back to '', so Null & Null gives '' here, while Access gives
                ' Null when both sides are Null.
                replacement.AddRange(Group("IFNULL", Group(tokens.GetRange(left + 1, i - left - 1), ",", "''")))
                replacement.Add("||")
                replacement.AddRange(Group("IFNULL", Group(tokens.GetRange(i + 1, right - i - 1), ",", "''")))
                tokens.RemoveRange(left + 1, right - left - 1)
                tokens.InsertRange(left + 1, replacement)
                i = tokens.IndexOf("&")
            End While
            Return tokens
        End Function

    End Class

End Namespace
