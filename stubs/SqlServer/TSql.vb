' Stand-in for Microsoft SQL Server: turns the T-SQL that the program sends into PostgreSQL statements.
'
' It rewrites only the idioms that the program's own SQL holds (src/: M_G_DB, T_REPORT, T_TXT (TSL15, T_STYLE),
' MK_TEXTILE_GROUP, P_REPORT, P_PRINT_ORDER_SHEET_PART, ucIntellisenseClient, T_CUSTOMER, T_FABRIC,
' T_ORDER_C_WEEK, T_ORDER_C_WEEK_TOT, T_COMPETENCE and the screens' PrcDS calls):
'   [NAME]                             -> NAME, unquoted, so PostgreSQL folds it like the db/ objects
'   JWDB_VIET.DBO.X, MELNEVAN_VIET.DBO.[X], DBO.X
'                                      -> X (one database holds all)
'   EXEC name @P0, @P1 ... / EXEC [name] 'a', 'b'
'                                      -> SELECT * FROM name(@P0, @P1 ...); a function returning void is
'                                         called with SELECT name(...), one returning SETOF refcursor is
'                                         fetched cursor by cursor (Session.RunExec)
'   several statements in one batch without semicolons (T_STYLE.SEARCH_STNO_ALL)
'                                      -> one statement each, split before SELECT/INSERT/UPDATE/DELETE/DROP/
'                                         CREATE/EXEC at paren depth 0 (not after UNION, ALL, ON, DO, nor in
'                                         INSERT ... SELECT or WITH ... SELECT)
'   SELECT ... INTO #TMP ... / FROM #TMP / DROP TABLE #TMP
'                                      -> INTO TEMP "#tmp" / "#tmp" (a session temp table)
'   DATEPART(WEEKDAY, x)               -> DATEPART('weekday', x) (tsql.sql)
'   CONVERT(NVARCHAR(20), x, 25)       -> CAST(tsql_style(x, 25) AS varchar(20)) (tsql.sql)
'   CAST(x AS NVARCHAR/NCHAR/DATETIME) -> PostgreSQL type names
'   SYSTEM_USER                        -> the login name as a literal
'   WITH (NOLOCK)                      -> removed
'   (p) UNPIVOT (v FOR n IN (C_1, ...)) AS u
'                                      -> (p) CROSS JOIN LATERAL (SELECT ... FROM (VALUES ('C_1', C_1), ...)) AS u
'   @name parameters                   -> Npgsql parameters of the same name
' Left to tsql.sql as definitions: GETDATE(), ISNULL, FORMAT(number, '.NET format'), + between texts,
' DATEPART, tsql_style, and text = integer (ISNULL(K1332_JBGU, '') = 5).
' Not in the program's SQL, so not served: TOP n, N'..' literals, variables, IF, cursors, transactions.
Imports System.Text.RegularExpressions

Friend Enum TokKind
    Space
    Word
    Str
    Quoted
    Dollar
    Sym
End Enum

Friend Class Tok
    Public Kind As TokKind
    Public Text As String
    Public Sub New(kind As TokKind, text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub
    Public Function IsWord(ParamArray words() As String) As Boolean
        Return Kind = TokKind.Word AndAlso words.Any(Function(w) String.Equals(w, Text, StringComparison.OrdinalIgnoreCase))
    End Function
    Public Function IsSym(s As String) As Boolean
        Return Kind = TokKind.Sym AndAlso Text = s
    End Function
End Class

''' <summary>One PostgreSQL statement: plain text, or a procedure call (ExecName, and ExecCall: name(arguments)).</summary>
Friend Class Statement
    Public Text As String
    Public ExecName As String
    Public ExecCall As String
    Public FirstWord As String
End Class

Friend Module TSql

    Private ReadOnly StartWords As String() = {"SELECT", "INSERT", "UPDATE", "DELETE", "DROP", "CREATE", "EXEC", "EXECUTE"}

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim list As New List(Of Tok)
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i)
            Dim j = i + 1
            Dim kind As TokKind
            If Char.IsWhiteSpace(c) Then
                While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : End While
                kind = TokKind.Space
            ElseIf c = "-"c AndAlso j < sql.Length AndAlso sql(j) = "-"c Then
                While j < sql.Length AndAlso sql(j) <> vbLf(0) : j += 1 : End While
                kind = TokKind.Space
            ElseIf c = "/"c AndAlso j < sql.Length AndAlso sql(j) = "*"c Then
                j = sql.IndexOf("*/", j + 1, StringComparison.Ordinal)
                j = If(j < 0, sql.Length, j + 2)
                kind = TokKind.Space
            ElseIf c = "'"c Then
                j = EndOfQuote(sql, i, "'"c)
                kind = TokKind.Str
            ElseIf c = "["c Then
                j = sql.IndexOf("]"c, j)
                j = If(j < 0, sql.Length, j + 1)
                kind = TokKind.Quoted
            ElseIf c = """"c Then
                j = EndOfQuote(sql, i, """"c)
                kind = TokKind.Quoted
            ElseIf c = "$"c AndAlso Regex.IsMatch(sql.Substring(i), "^\$\w*\$") Then
                Dim tag = Regex.Match(sql.Substring(i), "^\$\w*\$").Value
                j = sql.IndexOf(tag, i + tag.Length, StringComparison.Ordinal)
                j = If(j < 0, sql.Length, j + tag.Length)
                kind = TokKind.Dollar
            ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "@"c OrElse sql(j) = "#"c OrElse sql(j) = "$"c) : j += 1 : End While
                kind = TokKind.Word
            Else
                kind = TokKind.Sym
            End If
            list.Add(New Tok(kind, sql.Substring(i, j - i)))
            i = j
        End While
        Return list
    End Function

    Private Function EndOfQuote(sql As String, i As Integer, q As Char) As Integer
        Dim j = i + 1
        While j < sql.Length
            If sql(j) = q Then
                If j + 1 < sql.Length AndAlso sql(j + 1) = q Then
                    j += 2
                    Continue While
                End If
                Return j + 1
            End If
            j += 1
        End While
        Return sql.Length
    End Function

    ''' <summary>Index of the next token that is not space, from i on; -1 if none.</summary>
    Private Function NextSig(t As List(Of Tok), i As Integer) As Integer
        While i < t.Count
            If t(i).Kind <> TokKind.Space Then Return i
            i += 1
        End While
        Return -1
    End Function

    Private Function PrevSig(t As List(Of Tok), i As Integer) As Integer
        While i >= 0
            If t(i).Kind <> TokKind.Space Then Return i
            i -= 1
        End While
        Return -1
    End Function

    ''' <summary>Index of the ")" closing the "(" at open.</summary>
    Private Function Closing(t As List(Of Tok), open As Integer) As Integer
        Dim depth = 0
        For i = open To t.Count - 1
            If t(i).IsSym("(") Then depth += 1
            If t(i).IsSym(")") Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Return t.Count - 1
    End Function

    Private Function Join(t As List(Of Tok), a As Integer, b As Integer) As String
        Dim sb As New StringBuilder
        For i = a To b
            sb.Append(t(i).Text)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>Splits the argument tokens between "(" at open and its ")" at depth-0 commas.</summary>
    Private Function Args(t As List(Of Tok), open As Integer, close As Integer) As List(Of String)
        Dim result As New List(Of String)
        Dim depth = 0
        Dim start = open + 1
        For i = open + 1 To close - 1
            If t(i).IsSym("(") Then depth += 1
            If t(i).IsSym(")") Then depth -= 1
            If depth = 0 AndAlso t(i).IsSym(",") Then
                result.Add(Join(t, start, i - 1).Trim())
                start = i + 1
            End If
        Next
        result.Add(Join(t, start, close - 1).Trim())
        Return result
    End Function

    ''' <summary>A T-SQL type name as PostgreSQL spells it.</summary>
    Private Function PgType(typeText As String) As String
        Dim m = Regex.Match(typeText.Trim(), "^(\w+)\s*(\(.*\))?$")
        If Not m.Success Then Return typeText
        Dim size = m.Groups(2).Value
        Select Case m.Groups(1).Value.ToUpperInvariant()
            Case "NVARCHAR", "VARCHAR" : Return If(size.ToUpperInvariant().Contains("MAX"), "text", "varchar" & size)
            Case "NCHAR" : Return "char" & size
            Case "DATETIME" : Return "timestamp(3)"
            Case Else : Return typeText
        End Select
    End Function

    ''' <summary>Rewrites a T-SQL batch into PostgreSQL statements. login stands for SYSTEM_USER.</summary>
    Public Function Rewrite(sql As String, login As String) As List(Of Statement)
        Dim t = Tokenize(sql)
        Dim i = 0
        While i < t.Count
            Dim k = t(i)
            Dim n = NextSig(t, i + 1)
            If k.Kind = TokKind.Quoted AndAlso k.Text.StartsWith("[") Then
                ' [NAME] -> NAME, folded like the unquoted names of db/; other contents stay quoted.
                Dim inner = k.Text.Substring(1, k.Text.Length - 2)
                t(i) = If(Regex.IsMatch(inner, "^[A-Za-z_][A-Za-z0-9_]*$"), New Tok(TokKind.Word, inner), New Tok(TokKind.Quoted, """" & inner.Replace("""", """""") & """"))
                Continue While
            End If
            If k.Kind = TokKind.Word AndAlso n > 0 AndAlso t(n).IsSym(".") Then
                ' DB.DBO.X, DB..X and DBO.X -> X
                Dim n2 = NextSig(t, n + 1)
                If k.IsWord("DBO") Then
                    t.RemoveRange(i, n2 - i)
                    Continue While
                End If
                If n2 > 0 AndAlso (t(n2).IsWord("DBO") OrElse t(n2).IsSym(".")) Then
                    Dim n3 = If(t(n2).IsSym("."), n2, NextSig(t, n2 + 1))
                    If n3 > 0 AndAlso t(n3).IsSym(".") Then
                        t.RemoveRange(i, NextSig(t, n3 + 1) - i)
                        Continue While
                    End If
                End If
            End If
            If k.Kind = TokKind.Word AndAlso k.Text.StartsWith("#") Then
                ' #TMP -> "#tmp"; SELECT ... INTO #TMP -> INTO TEMP "#tmp"
                Dim p = PrevSig(t, i - 1)
                t(i) = New Tok(TokKind.Quoted, """" & k.Text.ToLowerInvariant() & """")
                If p > 0 AndAlso t(p).IsWord("INTO") AndAlso Not t(PrevSig(t, p - 1)).IsWord("INSERT") Then t.Insert(i, New Tok(TokKind.Word, "TEMP "))
            ElseIf k.IsWord("SYSTEM_USER") Then
                t(i) = New Tok(TokKind.Str, "'" & login.Replace("'", "''") & "'")
            ElseIf k.IsWord("WITH") AndAlso n > 0 AndAlso t(n).IsSym("(") AndAlso NextSig(t, n + 1) > 0 AndAlso t(NextSig(t, n + 1)).IsWord("NOLOCK") Then
                t.RemoveRange(i, Closing(t, n) - i + 1)
                Continue While
            ElseIf k.IsWord("DATEPART") AndAlso n > 0 AndAlso t(n).IsSym("(") Then
                Dim u = NextSig(t, n + 1)
                If t(u).Kind = TokKind.Word Then t(u) = New Tok(TokKind.Str, "'" & t(u).Text.ToLowerInvariant() & "'")
            ElseIf k.IsWord("CONVERT") AndAlso n > 0 AndAlso t(n).IsSym("(") Then
                Dim c = Closing(t, n)
                Dim a = Args(t, n, c)
                Dim expr = If(a.Count > 2, "tsql_style(" & a(1) & ", " & a(2) & ")", a(1))
                t.RemoveRange(i, c - i + 1)
                t.InsertRange(i, Tokenize("CAST(" & expr & " AS " & PgType(a(0)) & ")"))
                Continue While
            ElseIf k.IsWord("CAST") AndAlso n > 0 AndAlso t(n).IsSym("(") Then
                ' The type is what follows the last AS at the CAST's own depth.
                Dim c = Closing(t, n)
                Dim depth = 0
                Dim asAt = -1
                For j = n To c
                    If t(j).IsSym("(") Then depth += 1
                    If t(j).IsSym(")") Then depth -= 1
                    If depth = 1 AndAlso t(j).IsWord("AS") Then asAt = j
                Next
                If asAt > 0 Then
                    Dim typeText = PgType(Join(t, asAt + 1, c - 1))
                    t.RemoveRange(asAt + 1, c - asAt - 1)
                    t.Insert(asAt + 1, New Tok(TokKind.Word, " " & typeText.Trim()))
                End If
            ElseIf k.IsWord("UNPIVOT") Then
                ' (v FOR n IN (c1, c2 ...)) [AS] alias
                Dim o = NextSig(t, i + 1)
                Dim c = Closing(t, o)
                Dim v = t(NextSig(t, o + 1)).Text
                Dim forAt = NextSig(t, NextSig(t, o + 1) + 1)
                Dim nameCol = t(NextSig(t, forAt + 1)).Text
                Dim listOpen = NextSig(t, NextSig(t, NextSig(t, forAt + 1) + 1) + 1)
                Dim cols = Args(t, listOpen, Closing(t, listOpen))
                Dim a = NextSig(t, c + 1)
                If t(a).IsWord("AS") Then a = NextSig(t, a + 1)
                Dim values = String.Join(", ", cols.Select(Function(col) "('" & col & "', " & col & ")"))
                Dim repl = " CROSS JOIN LATERAL (SELECT * FROM (VALUES " & values & ") AS v(" & nameCol & ", " & v & ") WHERE " & v & " IS NOT NULL) AS " & t(a).Text & " "
                t.RemoveRange(i, a - i + 1)
                t.InsertRange(i, Tokenize(repl))
                Continue While
            End If
            i += 1
        End While
        Return Split(t)
    End Function

    ''' <summary>Cuts the tokens into statements at ";" and at statement words at paren depth 0.</summary>
    Private Function Split(t As List(Of Tok)) As List(Of Statement)
        Dim parts As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim depth = 0
        For i = 0 To t.Count - 1
            Dim k = t(i)
            If k.IsSym("(") Then depth += 1
            If k.IsSym(")") Then depth -= 1
            If k.IsSym(";") AndAlso depth = 0 Then
                parts.Add(cur)
                cur = New List(Of Tok)
                Continue For
            End If
            If depth = 0 AndAlso k.Kind = TokKind.Word AndAlso StartWords.Any(Function(w) k.IsWord(w)) AndAlso StartsNew(cur, k) Then
                parts.Add(cur)
                cur = New List(Of Tok)
            End If
            cur.Add(k)
        Next
        parts.Add(cur)

        Dim result As New List(Of Statement)
        For Each p In parts
            Dim f = NextSig(p, 0)
            If f < 0 Then Continue For
            Dim st As New Statement With {.FirstWord = p(f).Text.ToUpperInvariant()}
            If p(f).IsWord("EXEC", "EXECUTE") Then
                Dim nm = NextSig(p, f + 1)
                st.ExecName = If(p(nm).Kind = TokKind.Quoted, p(nm).Text.Trim(""""c), p(nm).Text.ToLowerInvariant())
                st.ExecCall = p(nm).Text & "(" & Join(p, nm + 1, p.Count - 1).Trim() & ")"
                st.Text = "SELECT * FROM " & st.ExecCall
            Else
                st.Text = Join(p, f, p.Count - 1).Trim()
            End If
            result.Add(st)
        Next
        Return result
    End Function

    ''' <summary>Whether a statement word at depth 0 begins a new statement after the tokens of cur.</summary>
    Private Function StartsNew(cur As List(Of Tok), k As Tok) As Boolean
        Dim f = NextSig(cur, 0)
        If f < 0 Then Return False
        Dim p = cur(PrevSig(cur, cur.Count - 1))
        If p.IsWord("UNION", "ALL", "EXCEPT", "INTERSECT", "ON", "OR", "AS", "FOR", "DO") OrElse cur(f).IsWord("WITH") Then Return False
        If k.IsWord("SELECT") AndAlso cur(f).IsWord("INSERT") Then
            ' INSERT ... SELECT belongs together; after VALUES (...) or a SELECT a new statement starts.
            Return cur.Any(Function(x) x.IsWord("VALUES", "SELECT"))
        End If
        Return True
    End Function

    ''' <summary>The @names a statement mentions.</summary>
    Public Function ParamNames(text As String) As HashSet(Of String)
        Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each k In Tokenize(text)
            If k.Kind = TokKind.Word AndAlso k.Text.StartsWith("@") Then names.Add(k.Text.Substring(1))
        Next
        Return names
    End Function

    ''' <summary>Spellings of the words of a batch, by lower case, to give result columns back their T-SQL case.</summary>
    Public Function Spellings(sql As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(sql, "[A-Za-z_][A-Za-z0-9_]*")
            Dim key = m.Value.ToLowerInvariant()
            If Not d.ContainsKey(key) Then d(key) = m.Value
        Next
        Return d
    End Function
End Module
