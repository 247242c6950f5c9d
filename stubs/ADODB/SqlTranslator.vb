' Stands in for SQL Server's T-SQL dialect: turns the T-SQL that the pages send through ADODB into
' SQL that PostgreSQL 15 parses. One token pass over each statement; the built-ins it calls
' (getdate, isnull, datediff, tsql_str, ...) are defined in db/00_tsql.sql.

Namespace ADODB

    Friend NotInheritable Class SqlTranslator

        Private Enum TK
            Ws
            Comment
            Str
            Ident
            Num
            Op
            Comma
            Semi
            Param
            Group
            Raw
        End Enum

        Private Class Tok
            Public Kind As TK
            Public Text As String
            Public Items As List(Of Tok)
            Public Sub New(k As TK, t As String)
                Kind = k : Text = t
            End Sub
        End Class

        ' Words after which a string literal is an operand, not a column alias.
        Private Shared ReadOnly OperandKeywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "select", "where", "and", "or", "not", "like", "ilike", "then", "else", "when", "in", "is", "by", "on", "set",
            "values", "return", "case", "escape", "having", "distinct", "all", "any", "some", "exists", "between",
            "interval", "default", "union", "exec", "execute", "print", "top", "from", "join", "as", "with", "into",
            "over", "partition", "order", "group", "null", "limit", "offset", "percent"}

        ' PostgreSQL words that cannot stand unquoted as a column or table name.
        Private Shared ReadOnly Reserved As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "all", "analyse", "analyze", "and", "any", "array", "as", "asc", "asymmetric", "both", "case", "cast",
            "check", "collate", "column", "constraint", "create", "current_catalog", "current_date", "current_role",
            "current_time", "current_timestamp", "current_user", "default", "deferrable", "desc", "distinct", "do",
            "else", "end", "except", "false", "fetch", "for", "foreign", "from", "grant", "group", "having", "in",
            "initially", "intersect", "into", "lateral", "leading", "limit", "localtime", "localtimestamp", "not",
            "null", "offset", "on", "only", "or", "order", "placing", "primary", "references", "returning", "select",
            "session_user", "some", "symmetric", "table", "then", "to", "trailing", "true", "union", "unique", "user",
            "using", "variadic", "when", "where", "window", "with", "authorization", "binary", "collation",
            "concurrently", "cross", "current_schema", "freeze", "full", "ilike", "inner", "is", "isnull", "join",
            "left", "like", "natural", "notnull", "outer", "overlaps", "right", "similar", "tablesample", "verbose"}

        Private Shared ReadOnly TableHints As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "nolock", "readuncommitted", "readcommitted", "rowlock", "updlock", "holdlock", "readpast", "tablock",
            "tablockx", "xlock", "paglock", "noexpand", "serializable", "repeatableread", "nowait"}

        Private Shared ReadOnly DateFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "datediff", "dateadd", "datepart", "datename"}

        Private Shared ReadOnly Comparisons As New HashSet(Of String) From {"=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>"}

        ' Names as the query spells them (lower case -> spelling), so result columns keep SQL Server's names;
        ' function names, whose PostgreSQL column labels SQL Server leaves empty.
        Private ReadOnly m_names As Dictionary(Of String, String)
        Private ReadOnly m_functions As HashSet(Of String)
        Private m_params As Integer

        Private Sub New(names As Dictionary(Of String, String), functions As HashSet(Of String))
            m_names = names : m_functions = functions
        End Sub

        ''' <summary>T-SQL -> PostgreSQL. `?` placeholders become @p1, @p2 ... (paramCount tells how many).</summary>
        Public Shared Function Translate(ByVal sql As String, Optional ByVal names As Dictionary(Of String, String) = Nothing,
                                         Optional ByVal functions As HashSet(Of String) = Nothing,
                                         Optional ByRef paramCount As Integer = 0) As String
            If sql Is Nothing Then Return ""
            Dim tr As New SqlTranslator(If(names, New Dictionary(Of String, String)(StringComparer.Ordinal)),
                                        If(functions, New HashSet(Of String)(StringComparer.Ordinal)))
            Dim top = Tokenize(sql, tr)
            paramCount = tr.m_params
            If top Is Nothing Then Return sql
            Dim sb As New StringBuilder()
            Try
                Dim first = True
                For Each stmt In SplitStatements(top)
                    Dim s = tr.Statement(stmt)
                    If s Is Nothing Then Continue For
                    Dim text = Render(s).Trim()
                    If text.Length = 0 Then Continue For
                    If Not first Then sb.Append(";" & vbLf)
                    sb.Append(text)
                    first = False
                Next
            Catch ex As Exception
                Return sql   ' what the translator cannot follow goes as written
            End Try
            Return sb.ToString()
        End Function

        ' ---------- tokens ----------

        Private Shared Function Tokenize(ByVal s As String, ByVal tr As SqlTranslator) As List(Of Tok)
            Dim stack As New Stack(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            Dim i = 0, n = s.Length
            While i < n
                Dim c = s(i)
                Dim start = i
                If Char.IsWhiteSpace(c) Then
                    While i < n AndAlso Char.IsWhiteSpace(s(i)) : i += 1 : End While
                    cur.Add(New Tok(TK.Ws, s.Substring(start, i - start)))
                ElseIf c = "-"c AndAlso i + 1 < n AndAlso s(i + 1) = "-"c Then
                    While i < n AndAlso s(i) <> vbLf(0) : i += 1 : End While
                    cur.Add(New Tok(TK.Comment, s.Substring(start, i - start)))
                ElseIf c = "/"c AndAlso i + 1 < n AndAlso s(i + 1) = "*"c Then
                    Dim e = s.IndexOf("*/", i + 2, StringComparison.Ordinal)
                    i = If(e < 0, n, e + 2)
                    cur.Add(New Tok(TK.Comment, s.Substring(start, i - start)))
                ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso s(i + 1) = "'"c) Then
                    If c <> "'"c Then i += 1 : start = i
                    i += 1
                    While i < n
                        If s(i) = "'"c Then
                            If i + 1 < n AndAlso s(i + 1) = "'"c Then i += 2 : Continue While
                            Exit While
                        End If
                        i += 1
                    End While
                    i = Math.Min(i + 1, n)
                    cur.Add(New Tok(TK.Str, s.Substring(start, i - start)))
                ElseIf c = "["c Then
                    Dim e = s.IndexOf("]"c, i + 1)
                    If e < 0 Then Return Nothing
                    Dim name = s.Substring(i + 1, e - i - 1)
                    i = e + 1
                    tr.Remember(name, False)
                    cur.Add(New Tok(TK.Ident, QuoteName(name)))
                ElseIf c = """"c Then
                    Dim e = s.IndexOf(""""c, i + 1)
                    If e < 0 Then Return Nothing
                    i = e + 1
                    cur.Add(New Tok(TK.Ident, s.Substring(start, i - start)))
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "@"c Then
                    i += 1
                    While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c OrElse s(i) = "#"c OrElse s(i) = "@"c OrElse s(i) = "$"c)
                        i += 1
                    End While
                    cur.Add(New Tok(TK.Ident, s.Substring(start, i - start)))
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(s(i + 1))) Then
                    While i < n AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c) : i += 1 : End While
                    If i < n AndAlso (s(i) = "e"c OrElse s(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(s(i + 1)) OrElse ((s(i + 1) = "-"c OrElse s(i + 1) = "+"c) AndAlso i + 2 < n AndAlso Char.IsDigit(s(i + 2)))) Then
                        i += 2
                        While i < n AndAlso Char.IsDigit(s(i)) : i += 1 : End While
                    End If
                    ' Unlike SQL Server, 0x1F is read as the number 0 followed by the name x1F. So
                    ' binary literals are not taken as binary here.
                    cur.Add(New Tok(TK.Num, s.Substring(start, i - start)))
                    ' SQL Server reads 0and / 60then as a number and a word; PostgreSQL wants them apart
                    If i < n AndAlso (Char.IsLetter(s(i)) OrElse s(i) = "_"c) Then cur.Add(New Tok(TK.Ws, " "))
                ElseIf c = "("c Then
                    i += 1
                    Dim g As New Tok(TK.Group, "") With {.Items = New List(Of Tok)}
                    cur.Add(g)
                    stack.Push(cur)
                    cur = g.Items
                ElseIf c = ")"c Then
                    i += 1
                    If stack.Count = 0 Then Return Nothing
                    cur = stack.Pop()
                ElseIf c = ","c Then
                    i += 1 : cur.Add(New Tok(TK.Comma, ","))
                ElseIf c = ";"c Then
                    i += 1 : cur.Add(New Tok(TK.Semi, ";"))
                ElseIf c = "?"c Then
                    i += 1 : tr.m_params += 1
                    cur.Add(New Tok(TK.Param, " @p" & tr.m_params.ToString()))   ' spaced: PostgreSQL would read =@ as one operator
                Else
                    Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                    If two = "<>" OrElse two = "!=" OrElse two = "<=" OrElse two = ">=" OrElse two = "!<" OrElse two = "!>" OrElse two = "::" OrElse two = "||" Then
                        i += 2
                        cur.Add(New Tok(TK.Op, If(two = "!<", ">=", If(two = "!>", "<=", two))))
                    Else
                        i += 1
                        cur.Add(New Tok(TK.Op, c.ToString()))
                    End If
                End If
            End While
            If stack.Count <> 0 Then Return Nothing
            Return cur
        End Function

        ' [Name] -> Name (unquoted, folds like the tables created unquoted); a reserved word or a name
        ' that is no plain identifier is quoted.
        Private Shared Function QuoteName(ByVal name As String) As String
            If Regex.IsMatch(name, "^[\p{L}_][\p{L}\p{N}_$]*$") Then
                If Reserved.Contains(name) Then Return """" & name.ToLowerInvariant() & """"
                Return name
            End If
            Return """" & name.Replace("""", """""") & """"
        End Function

        Private Shared Function AliasName(ByVal name As String) As String
            If Regex.IsMatch(name, "^[\p{L}_][\p{L}\p{N}_$]*$") Then Return name
            Return """" & name.Replace("""", """""") & """"
        End Function

        Private Sub Remember(ByVal name As String, ByVal isAlias As Boolean)
            If String.IsNullOrEmpty(name) Then Return
            Dim key = name.ToLowerInvariant()
            If isAlias OrElse Not m_names.ContainsKey(key) Then m_names(key) = name
        End Sub

        Private Shared Function Render(ByVal list As List(Of Tok)) As String
            Dim sb As New StringBuilder()
            RenderTo(list, sb)
            Return sb.ToString()
        End Function

        Private Shared Sub RenderTo(ByVal list As List(Of Tok), ByVal sb As StringBuilder)
            For Each t In list
                If t.Kind = TK.Group Then
                    sb.Append("(") : RenderTo(t.Items, sb) : sb.Append(")")
                Else
                    sb.Append(t.Text)
                End If
            Next
        End Sub

        Private Shared Function IsSig(ByVal t As Tok) As Boolean
            Return t.Kind <> TK.Ws AndAlso t.Kind <> TK.Comment
        End Function

        Private Shared Function NextSig(ByVal l As List(Of Tok), ByVal i As Integer) As Integer
            For j = i + 1 To l.Count - 1
                If IsSig(l(j)) Then Return j
            Next
            Return -1
        End Function

        Private Shared Function PrevSig(ByVal l As List(Of Tok), ByVal i As Integer) As Integer
            For j = i - 1 To 0 Step -1
                If IsSig(l(j)) Then Return j
            Next
            Return -1
        End Function

        Private Shared Function IsKw(ByVal t As Tok, ByVal ParamArray words() As String) As Boolean
            If t Is Nothing OrElse t.Kind <> TK.Ident Then Return False
            For Each w In words
                If String.Equals(t.Text, w, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Private Shared Function At(ByVal l As List(Of Tok), ByVal i As Integer) As Tok
            Return If(i >= 0 AndAlso i < l.Count, l(i), Nothing)
        End Function

        Private Shared Function SplitArgs(ByVal l As List(Of Tok)) As List(Of List(Of Tok))
            Dim res As New List(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            For Each t In l
                If t.Kind = TK.Comma Then
                    res.Add(cur) : cur = New List(Of Tok)
                Else
                    cur.Add(t)
                End If
            Next
            res.Add(cur)
            Return res
        End Function

        Private Shared Function JoinArgs(ByVal args As List(Of List(Of Tok))) As List(Of Tok)
            Dim res As New List(Of Tok)
            For k = 0 To args.Count - 1
                If k > 0 Then res.Add(New Tok(TK.Comma, ","))
                res.AddRange(args(k))
            Next
            Return res
        End Function

        Private Shared Function Sig(ByVal l As List(Of Tok)) As List(Of Tok)
            Return l.Where(AddressOf IsSig).ToList()
        End Function

        Private Shared Function StrContent(ByVal t As Tok) As String
            If t.Text.Length < 2 OrElse Not t.Text.EndsWith("'") Then Return t.Text.TrimStart("'"c)
            Return t.Text.Substring(1, t.Text.Length - 2).Replace("''", "'")
        End Function

        ' Top level: T-SQL runs statements one after another without ';'.
        Private Shared Function SplitStatements(ByVal top As List(Of Tok)) As List(Of List(Of Tok))
            Dim res As New List(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            For i = 0 To top.Count - 1
                Dim t = top(i)
                If t.Kind = TK.Semi Then
                    res.Add(cur) : cur = New List(Of Tok) : Continue For
                End If
                If IsKw(t, "insert", "update", "delete", "exec", "execute") AndAlso cur.Any(AddressOf IsSig) Then
                    Dim p = At(cur, PrevSig(cur, cur.Count))
                    If Not IsKw(p, "for", "on", "instead", "after", "before", "or", "grant", "revoke") AndAlso
                       Not (IsKw(t, "update") AndAlso p IsNot Nothing AndAlso p.Kind = TK.Comma) Then
                        res.Add(cur) : cur = New List(Of Tok)
                    End If
                End If
                cur.Add(t)
            Next
            res.Add(cur)
            Return res
        End Function

        ' ---------- statements ----------

        Private Function Statement(ByVal l As List(Of Tok)) As List(Of Tok)
            Dim f = NextSig(l, -1)
            If f < 0 Then Return Nothing
            Dim first = l(f)
            ' SET XACT_ABORT ON is dropped together with NOCOUNT below. In SQL Server, a failed
            ' statement would then roll back the whole transaction; here Connection.Run's
            ' savepoint undoes only that statement.
            Dim second = At(l, NextSig(l, f))
            ' SET NOCOUNT ON and the like: no meaning here
            If IsKw(first, "set") AndAlso IsKw(second, "nocount", "ansi_nulls", "quoted_identifier", "arithabort", "ansi_warnings", "xact_abort") Then Return Nothing

            If IsKw(first, "exec", "execute") Then Return Exec(l, f)
            If IsKw(first, "delete") AndAlso Not IsKw(second, "from") Then l.Insert(f + 1, New Tok(TK.Raw, " FROM"))
            If IsKw(first, "insert") AndAlso Not IsKw(second, "into") Then l.Insert(f + 1, New Tok(TK.Raw, " INTO"))
            If IsKw(first, "insert") Then
                ' INSERT ... VALUES ('', ...): one row; a bare '' takes the column's type as SQL Server converts it
                Dim s = Sig(l)
                Dim v = s.FindIndex(Function(x) IsKw(x, "values"))
                If v >= 0 AndAlso v = s.Count - 2 AndAlso s(v + 1).Kind = TK.Group Then
                    Dim args = SplitArgs(s(v + 1).Items)
                    For Each a In args
                        Dim sa = Sig(a)
                        If sa.Count = 1 AndAlso sa(0).Kind = TK.Str AndAlso StrContent(sa(0)).Trim() = "" Then
                            sa(0).Kind = TK.Raw : sa(0).Text = "''::tsql_blank "
                        End If
                    Next
                End If
            End If
            If IsKw(first, "select") Then SelectInto(l, f)

            If IsKw(first, "update") Then UpdateFrom(l, f)
            Process(l, IsKw(first, "update"))
            Return l
        End Function

        ' EXEC proc a, b -> SELECT * FROM proc(a, b)
        Private Function Exec(ByVal l As List(Of Tok), ByVal f As Integer) As List(Of Tok)
            Dim i = NextSig(l, f)
            If i < 0 Then Return Nothing
            Dim name As New StringBuilder()
            Do
                Dim t = l(i)
                If IsKw(t, "dbo") AndAlso IsDot(At(l, i + 1)) Then
                    i += 1
                Else
                    name.Append(t.Text)
                End If
                i += 1
            Loop While i < l.Count AndAlso (IsDot(l(i)) OrElse (i > 0 AndAlso IsDot(l(i - 1)) AndAlso l(i).Kind = TK.Ident))
            Dim args = l.Skip(i).ToList()
            ' named arguments @p = v -> v
            Dim parts = SplitArgs(args)
            For Each p In parts
                Dim s = Sig(p)
                ' A named argument keeps its place in the call, not its name. EXEC p @b = 2, @a =
                ' 1 passes 2 first, whereas SQL Server matches arguments to parameters by name.
                If s.Count >= 2 AndAlso s(0).Kind = TK.Ident AndAlso s(0).Text.StartsWith("@") AndAlso s(1).Text = "=" Then
                    p.RemoveRange(0, p.IndexOf(s(1)) + 1)
                End If
            Next
            Dim g As New Tok(TK.Group, "") With {.Items = JoinArgs(parts)}
            If Not g.Items.Any(AddressOf IsSig) Then g.Items.Clear()
            Dim res As New List(Of Tok) From {New Tok(TK.Raw, "SELECT * FROM " & name.ToString()), g}
            Process(g.Items, False)
            Return res
        End Function

        ' UPDATE t SET t.a = 1 FROM x INNER JOIN t ON c WHERE w ->
        ' UPDATE t SET a = 1 FROM x WHERE (c) AND (w): PostgreSQL names the target once, outside FROM.
        Private Sub UpdateFrom(ByVal l As List(Of Tok), ByVal f As Integer)
            Dim ti = NextSig(l, f)
            Dim setAt = -1
            For k = ti + 1 To l.Count - 1
                If IsKw(l(k), "set") Then setAt = k : Exit For
            Next
            If ti < 0 OrElse setAt < 0 OrElse l(ti).Kind <> TK.Ident Then Return
            Dim target = l(ti).Text
            ' SET t.a = ... -> SET a = ...
            Dim k2 = setAt + 1
            While k2 < l.Count AndAlso Not IsKw(l(k2), "from", "where")
                Dim p = At(l, PrevSig(l, k2))
                Dim d = NextSig(l, k2), c = NextSig(l, NextSig(l, k2))
                If l(k2).Kind = TK.Ident AndAlso (IsKw(p, "set") OrElse (p IsNot Nothing AndAlso p.Kind = TK.Comma)) AndAlso
                   IsDot(At(l, d)) AndAlso At(l, c) IsNot Nothing AndAlso At(l, c).Kind = TK.Ident Then
                    l.RemoveRange(k2, c - k2)
                End If
                k2 += 1
            End While
            Dim fromAt = -1, whereAt = -1
            For k = setAt + 1 To l.Count - 1
                If fromAt < 0 AndAlso whereAt < 0 AndAlso IsKw(l(k), "from") Then fromAt = k
                If whereAt < 0 AndAlso IsKw(l(k), "where") Then whereAt = k
            Next
            If fromAt < 0 Then Return
            Dim fromEnd = If(whereAt >= 0, whereAt, l.Count)
            ' FROM items: (join words, table reference, ON condition)
            Dim segs As New List(Of List(Of Tok)())
            Dim cur As List(Of Tok)() = {New List(Of Tok), New List(Of Tok), New List(Of Tok)}
            Dim part = 1
            For k = fromAt + 1 To fromEnd - 1
                Dim t = l(k)
                If t.Kind = TK.Comma OrElse IsKw(t, "inner", "left", "right", "full", "cross", "join") Then
                    If part <> 0 Then
                        segs.Add(cur) : cur = {New List(Of Tok), New List(Of Tok), New List(Of Tok)} : part = 0
                    End If
                    cur(0).Add(t)
                    If t.Kind = TK.Comma OrElse IsKw(t, "join") Then part = 1
                ElseIf IsKw(t, "on") AndAlso part = 1 Then
                    part = 2
                Else
                    cur(part).Add(t)
                End If
            Next
            segs.Add(cur)
            Dim hit = -1, newTarget = ""
            For k = 0 To segs.Count - 1
                Dim r = Sig(segs(k)(1)).Where(Function(x) Not IsKw(x, "as")).ToList()
                If r.Count = 0 OrElse r.Count > 2 Then Continue For
                Dim nm = r(0).Text, al = If(r.Count = 2, r(1).Text, "")
                If String.Equals(nm, target, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(al, target, StringComparison.OrdinalIgnoreCase) Then
                    Dim words = String.Join(" ", Sig(segs(k)(0)).Select(Function(x) x.Text.ToLowerInvariant()))
                    If k > 0 AndAlso words <> "join" AndAlso words <> "inner join" AndAlso words <> "," Then Return
                    hit = k : newTarget = (nm & " " & al).Trim() : Exit For
                End If
            Next
            If hit < 0 Then Return
            Dim cond As New List(Of Tok)
            If hit > 0 Then
                cond = segs(hit)(2)
                segs.RemoveAt(hit)
            Else
                segs.RemoveAt(0)
                If segs.Count > 0 Then
                    Dim words = String.Join(" ", Sig(segs(0)(0)).Select(Function(x) x.Text.ToLowerInvariant()))
                    If words <> "join" AndAlso words <> "inner join" AndAlso words <> "," Then Return
                    cond = segs(0)(2)
                    segs(0)(0).Clear() : segs(0)(2) = New List(Of Tok)
                End If
            End If
            Dim res As New List(Of Tok)
            res.AddRange(l.GetRange(0, ti))
            res.Add(New Tok(TK.Raw, newTarget))
            res.AddRange(l.GetRange(ti + 1, fromAt - ti - 1))
            If segs.Count > 0 Then
                res.AddRange({New Tok(TK.Ws, " "), New Tok(TK.Ident, "FROM"), New Tok(TK.Ws, " ")})
                For Each sg In segs
                    res.AddRange(sg(0)) : res.Add(New Tok(TK.Ws, " ")) : res.AddRange(sg(1))
                    If sg(2).Count > 0 Then res.Add(New Tok(TK.Raw, " ON ")) : res.AddRange(sg(2))
                Next
            End If
            Dim where = If(whereAt >= 0, l.GetRange(whereAt + 1, l.Count - whereAt - 1), New List(Of Tok))
            If cond.Any(AddressOf IsSig) OrElse where.Any(AddressOf IsSig) Then
                res.AddRange({New Tok(TK.Ws, " "), New Tok(TK.Ident, "WHERE"), New Tok(TK.Ws, " ")})
                If cond.Any(AddressOf IsSig) Then res.Add(New Tok(TK.Group, "") With {.Items = cond})
                If cond.Any(AddressOf IsSig) AndAlso where.Any(AddressOf IsSig) Then res.Add(New Tok(TK.Raw, " AND "))
                If where.Any(AddressOf IsSig) Then res.Add(New Tok(TK.Group, "") With {.Items = where})
            End If
            l.Clear()
            l.AddRange(res)
        End Sub

        Private Shared Function IsDot(ByVal t As Tok) As Boolean
            Return t IsNot Nothing AndAlso t.Kind = TK.Op AndAlso t.Text = "."
        End Function

        ' SELECT ... INTO #t FROM ... -> CREATE TEMP TABLE t AS SELECT ... FROM ...
        Private Sub SelectInto(ByVal l As List(Of Tok), ByVal f As Integer)
            For i = f + 1 To l.Count - 1
                If IsKw(l(i), "from", "union") Then Exit For
                If IsKw(l(i), "into") Then
                    Dim ni = NextSig(l, i)
                    If ni < 0 OrElse l(ni).Kind <> TK.Ident Then Exit For
                    Dim name = l(ni).Text
                    Dim temp = name.StartsWith("#")
                    l.RemoveRange(i, ni - i + 1)
                    l.Insert(f, New Tok(TK.Raw, If(temp, "CREATE TEMP TABLE ", "CREATE TABLE ") & TempName(name) & " AS "))
                    Exit For
                End If
            Next
        End Sub

        Private Shared Function TempName(ByVal name As String) As String
            ' ##name, SQL Server's global temp table visible to every session, also becomes a
            ' session-local tmp_name here. SelectInto creates it as a TEMP table because the name
            ' starts with #.
            If name.StartsWith("#") Then Return "tmp_" & name.TrimStart("#"c)
            Return name
        End Function

        ' ---------- one list of tokens (a statement or the inside of parentheses) ----------

        ' isUpdate: l is an UPDATE statement, whose SET list assigns rather than compares
        Private Sub Process(ByVal l As List(Of Tok), ByVal isUpdate As Boolean)
            OldOuterJoins(l)
            ForXmlPath(l)
            Top(l)

            Dim i = 0
            Dim inSet = False
            While i < l.Count
                Dim t = l(i)
                If isUpdate AndAlso IsKw(t, "set") Then inSet = True
                If IsKw(t, "where", "from") Then inSet = False
                Select Case t.Kind
                    Case TK.Op
                        If t.Text = "!=" Then t.Text = "<>"
                    Case TK.Ident
                        ' LIKE becomes ILIKE just below. PostgreSQL patterns know only % and _, so
                        ' SQL Server's [a-c] and [^a] classes are matched as literal brackets
                        ' here.
                        Dim nx = NextSig(l, i)
                        Dim nt = At(l, nx)
                        If IsKw(t, "dbo") AndAlso IsDot(nt) Then
                            l.RemoveRange(i, nx - i + 1) : Continue While
                        End If
                        ' SQL Server's default collation matches text without regard to case
                        If IsKw(t, "like") Then t.Text = "ILIKE"
                        ' table hints: WITH (NOLOCK), (NOLOCK)
                        If nt IsNot Nothing AndAlso nt.Kind = TK.Group AndAlso IsHint(nt) Then
                            If IsKw(t, "with") Then
                                l.RemoveRange(i, nx - i + 1) : Continue While
                            End If
                            l.RemoveRange(i + 1, nx - i) : Continue While
                        End If
                        If t.Text.StartsWith("#") Then t.Text = TempName(t.Text)
                        ' lastval() gives the last value of any sequence used in the session, not
                        ' only an identity column. Unlike @@IDENTITY, which is NULL before any
                        ' insert, it raises an error when no sequence has been used yet.
                        If IsKw(t, "@@identity") Then t.Text = "lastval()"
                        If nt IsNot Nothing AndAlso nt.Kind = TK.Group AndAlso Not t.Text.StartsWith("""") Then
                            m_functions.Add(t.Text.ToLowerInvariant())
                            FunctionCall(l, i, nx)
                        ElseIf Not t.Text.StartsWith("@") AndAlso Not t.Text.StartsWith("""") AndAlso Not OperandKeywords.Contains(t.Text) Then
                            Remember(t.Text, IsKw(At(l, PrevSig(l, i)), "as"))
                        End If
                    Case TK.Group
                        Process(t.Items, False)
                    Case TK.Str
                        Dim pi = PrevSig(l, i), ni = NextSig(l, i)
                        Dim pt = At(l, pi), nt = At(l, ni)
                        If IsKw(pt, "as") Then
                            Dim a = StrContent(t)
                            Remember(a, True)
                            t.Kind = TK.Raw : t.Text = AliasName(a)
                        ElseIf StrContent(t).Trim().Length = 0 AndAlso inSet AndAlso pt IsNot Nothing AndAlso pt.Text = "=" AndAlso
                               (nt Is Nothing OrElse nt.Kind = TK.Comma OrElse IsKw(nt, "where", "from")) Then
                            t.Kind = TK.Raw : t.Text = "''::tsql_blank "   ' UPDATE ... SET col = ''
                        ElseIf StrContent(t).Trim().Length = 0 AndAlso Not inSet AndAlso
                               (IsComparison(pt) OrElse IsComparison(nt)) Then
                            t.Kind = TK.Raw : t.Text = "''::text "
                        ElseIf pt IsNot Nothing AndAlso EndsExpression(pt) AndAlso
                               (nt Is Nothing OrElse nt.Kind = TK.Comma OrElse IsKw(nt, "from", "into", "where", "union", "order", "group")) Then
                            Dim a = StrContent(t)
                            Remember(a, True)
                            t.Kind = TK.Raw : t.Text = "AS " & AliasName(a)
                        End If
                End Select
                i += 1
            End While
        End Sub

        ' FROM a, b WHERE a.x *= b.y (SQL Server's old outer join; =* the other way) ->
        ' FROM a LEFT JOIN b ON a.x = b.y. Only FROM lists of plain tables and WHERE of ANDs.
        Private Shared Sub OldOuterJoins(ByVal l As List(Of Tok))
            Dim fromAt = l.FindIndex(Function(x) IsKw(x, "from"))
            If fromAt < 0 Then Return
            Dim whereAt = l.FindIndex(fromAt, Function(x) IsKw(x, "where"))
            If whereAt < 0 Then Return
            Dim whereEnd = l.FindIndex(whereAt, Function(x) IsKw(x, "group", "order", "having", "union"))
            If whereEnd < 0 Then whereEnd = l.Count
            Dim items = SplitArgs(l.GetRange(fromAt + 1, whereAt - fromAt - 1))
            If items.Any(Function(it) it.Any(Function(x) IsKw(x, "join"))) Then Return
            Dim conds As New List(Of List(Of Tok))
            Dim cur As New List(Of Tok)
            For k = whereAt + 1 To whereEnd - 1
                If IsKw(l(k), "and") Then
                    conds.Add(cur) : cur = New List(Of Tok)
                ElseIf IsKw(l(k), "or") Then
                    Return
                Else
                    cur.Add(l(k))
                End If
            Next
            conds.Add(cur)
            Dim joins As New Dictionary(Of Integer, List(Of Tok))   ' outer table -> ON condition
            Dim hosts As New List(Of KeyValuePair(Of Integer, Integer))   ' (kept table, outer table) in order
            Dim kept As New List(Of List(Of Tok))
            For Each c In conds
                Dim sc = Sig(c)
                Dim m = -1
                For k = 0 To sc.Count - 2
                    If sc(k).Kind = TK.Op AndAlso sc(k + 1).Kind = TK.Op AndAlso
                       ((sc(k).Text = "*" AndAlso sc(k + 1).Text = "=") OrElse (sc(k).Text = "=" AndAlso sc(k + 1).Text = "*")) Then m = k : Exit For
                Next
                If m <> 3 OrElse sc.Count <> 8 OrElse Not IsDot(sc(1)) OrElse Not IsDot(sc(6)) Then kept.Add(c) : Continue For
                Dim left = ItemOf(items, sc(0).Text), right = ItemOf(items, sc(5).Text)
                If left < 0 OrElse right < 0 OrElse left = right Then Return
                Dim keep = If(sc(m).Text = "*", left, right), outer = If(sc(m).Text = "*", right, left)
                Dim cond = New List(Of Tok) From {New Tok(TK.Raw, Render(sc.GetRange(0, 3)) & " = " & Render(sc.GetRange(5, 3)))}
                If joins.ContainsKey(outer) Then
                    joins(outer).Add(New Tok(TK.Raw, " AND ")) : joins(outer).AddRange(cond)
                    Continue For
                End If
                If joins.ContainsKey(keep) OrElse hosts.Any(Function(h) h.Key = outer) Then Return
                joins(outer) = cond
                hosts.Add(New KeyValuePair(Of Integer, Integer)(keep, outer))
            Next
            If joins.Count = 0 Then Return
            Dim res = l.GetRange(0, fromAt + 1)
            Dim firstItem = True
            For k = 0 To items.Count - 1
                If joins.ContainsKey(k) Then Continue For
                If Not firstItem Then res.Add(New Tok(TK.Comma, ","))
                firstItem = False
                res.AddRange(items(k))
                For Each h In hosts.Where(Function(x) x.Key = k)
                    res.Add(New Tok(TK.Raw, " LEFT JOIN ")) : res.AddRange(items(h.Value))
                    res.Add(New Tok(TK.Raw, " ON ")) : res.AddRange(joins(h.Value))
                Next
            Next
            If kept.Any(Function(c) c.Any(AddressOf IsSig)) Then
                res.Add(New Tok(TK.Raw, " WHERE "))
                res.AddRange(JoinWith(kept.Where(Function(c) c.Any(AddressOf IsSig)).ToList(), " AND "))
            End If
            res.Add(New Tok(TK.Ws, " "))
            res.AddRange(l.GetRange(whereEnd, l.Count - whereEnd))
            l.Clear()
            l.AddRange(res)
        End Sub

        ' The FROM item a qualifier names (by its alias, else its table name), or -1.
        Private Shared Function ItemOf(ByVal items As List(Of List(Of Tok)), ByVal q As String) As Integer
            For k = 0 To items.Count - 1
                Dim s = Sig(items(k)).Where(Function(x) Not IsKw(x, "as")).ToList()
                If s.Count = 0 OrElse s.Any(Function(x) x.Kind = TK.Group) Then Continue For
                If String.Equals(s.Last().Text, q, StringComparison.OrdinalIgnoreCase) Then Return k   ' t, dbo.t, t a
            Next
            Return -1
        End Function

        Private Shared Function JoinWith(ByVal parts As List(Of List(Of Tok)), ByVal sep As String) As List(Of Tok)
            Dim res As New List(Of Tok)
            For k = 0 To parts.Count - 1
                If k > 0 Then res.Add(New Tok(TK.Raw, sep))
                res.AddRange(parts(k))
            Next
            Return res
        End Function

        Private Shared Function IsHint(ByVal g As Tok) As Boolean
            Dim s = Sig(g.Items)
            If s.Count = 0 Then Return False
            For Each t In s
                If t.Kind = TK.Comma Then Continue For
                If t.Kind <> TK.Ident OrElse Not TableHints.Contains(t.Text) Then Return False
            Next
            Return True
        End Function

        Private Shared Function IsComparison(ByVal t As Tok) As Boolean
            Return t IsNot Nothing AndAlso t.Kind = TK.Op AndAlso Comparisons.Contains(t.Text)
        End Function

        Private Shared Function EndsExpression(ByVal t As Tok) As Boolean
            Select Case t.Kind
                Case TK.Group, TK.Num, TK.Str
                    Return True
                Case TK.Ident
                    Return IsKw(t, "end") OrElse Not OperandKeywords.Contains(t.Text)
            End Select
            Return False
        End Function

        ' SELECT TOP n ... -> SELECT ... LIMIT n (at the end of that SELECT)
        Private Sub Top(ByVal l As List(Of Tok))
            Dim i = -1
            While i + 1 < l.Count
                i += 1
                If Not IsKw(l(i), "select") Then Continue While
                Dim j = NextSig(l, i)
                If IsKw(At(l, j), "distinct", "all") Then j = NextSig(l, j)
                If Not IsKw(At(l, j), "top") Then Continue While
                Dim ni = NextSig(l, j)
                Dim nt = At(l, ni)
                If nt Is Nothing Then Continue While
                If nt.Kind = TK.Group AndAlso Sig(nt.Items).Count = 1 Then nt = Sig(nt.Items)(0)
                If nt.Kind <> TK.Num AndAlso nt.Kind <> TK.Param AndAlso nt.Kind <> TK.Group Then Continue While
                Dim count = If(nt.Kind = TK.Group, Render(nt.Items).Trim(), nt.Text)
                Dim lastTok = ni
                Dim pc = NextSig(l, ni)
                Dim percent = IsKw(At(l, pc), "percent")
                If percent Then lastTok = pc
                ' WITH TIES is dropped, so LIMIT n returns exactly n rows. SQL Server would add
                ' the rows that tie with the last one on the ORDER BY.
                If IsKw(At(l, NextSig(l, lastTok)), "with") AndAlso IsKw(At(l, NextSig(l, NextSig(l, lastTok))), "ties") Then
                    lastTok = NextSig(l, NextSig(l, lastTok))
                End If
                ' TOP n PERCENT is removed with no LIMIT in its place, so every row comes back
                ' where SQL Server returns n percent of them.
                Dim limitTok As Tok = If(percent, Nothing, New Tok(TK.Raw, count))
                l.RemoveRange(j, lastTok - j + 1)
                If limitTok IsNot Nothing Then
                    Dim e = j
                    While e < l.Count AndAlso Not IsKw(l(e), "union", "except", "intersect") AndAlso
                          Not (IsKw(l(e), "for") AndAlso IsKw(At(l, NextSig(l, e)), "xml"))
                        e += 1
                    End While
                    l.InsertRange(e, {New Tok(TK.Raw, " LIMIT "), limitTok, New Tok(TK.Raw, " ")})
                    If e < l.Count - 3 Then   ' one branch of a UNION: PostgreSQL wants it in parentheses
                        l.Insert(e + 3, New Tok(TK.Raw, ")"))
                        l.Insert(i, New Tok(TK.Raw, "("))
                        i += 1
                    End If
                End If
            End While
        End Sub

        ' (SELECT [DISTINCT] expr FROM ... [ORDER BY ...] FOR XML PATH('')) ->
        ' (SELECT string_agg([DISTINCT] (expr)::text, '' [ORDER BY ...]) FROM ...)
        Private Sub ForXmlPath(ByVal l As List(Of Tok))
            Dim forAt = -1
            For i = 0 To l.Count - 1
                If IsKw(l(i), "for") AndAlso IsKw(At(l, NextSig(l, i)), "xml") Then forAt = i : Exit For
            Next
            If forAt < 0 Then Return
            Dim sel = NextSig(l, -1)
            If Not IsKw(At(l, sel), "select") Then Return
            Dim exprFrom = NextSig(l, sel)
            Dim distinct = IsKw(At(l, exprFrom), "distinct")
            If distinct Then exprFrom = NextSig(l, exprFrom)
            Dim fromAt = -1, orderAt = -1
            For i = exprFrom To forAt - 1
                If fromAt < 0 AndAlso IsKw(l(i), "from") Then fromAt = i
                If IsKw(l(i), "order") AndAlso IsKw(At(l, NextSig(l, i)), "by") Then orderAt = i
            Next
            Dim exprTo = If(fromAt >= 0, fromAt, If(orderAt >= 0, orderAt, forAt))
            Dim expr = l.GetRange(exprFrom, exprTo - exprFrom)
            ' drop a column alias: AS x / AS 'x' / [text()]
            Dim s = Sig(expr)
            If s.Count >= 2 AndAlso IsKw(s(s.Count - 2), "as") Then
                expr.RemoveRange(expr.IndexOf(s(s.Count - 2)), expr.Count - expr.IndexOf(s(s.Count - 2)))
            ElseIf s.Count >= 2 AndAlso s(s.Count - 1).Kind = TK.Str AndAlso EndsExpression(s(s.Count - 2)) Then
                expr.RemoveRange(expr.IndexOf(s(s.Count - 1)), expr.Count - expr.IndexOf(s(s.Count - 1)))
            End If
            Dim orderBy = If(orderAt >= 0, l.GetRange(orderAt, forAt - orderAt), New List(Of Tok))
            Dim agg As New Tok(TK.Group, "") With {.Items = New List(Of Tok)}
            If distinct Then agg.Items.Add(New Tok(TK.Raw, "DISTINCT "))
            agg.Items.Add(New Tok(TK.Group, "") With {.Items = expr})
            agg.Items.Add(New Tok(TK.Raw, "::text, '' "))
            agg.Items.AddRange(orderBy)
            Dim rest = If(fromAt >= 0, l.GetRange(fromAt, If(orderAt >= 0, orderAt, forAt) - fromAt), New List(Of Tok))
            Dim res As New List(Of Tok) From {l(sel), New Tok(TK.Raw, " string_agg"), agg, New Tok(TK.Ws, " ")}
            res.AddRange(rest)
            l.Clear()
            l.AddRange(res)
        End Sub

        ' ---------- function calls ----------

        Private Sub FunctionCall(ByVal l As List(Of Tok), ByVal i As Integer, ByVal gi As Integer)
            Dim t = l(i), g = l(gi)
            Dim name = t.Text.ToLowerInvariant()
            If DateFunctions.Contains(name) Then
                Dim args = SplitArgs(g.Items)
                Dim u = Sig(args(0))
                If u.Count = 1 AndAlso u(0).Kind = TK.Ident Then
                    args(0) = New List(Of Tok) From {New Tok(TK.Raw, "'" & u(0).Text.ToLowerInvariant() & "'")}
                End If
                For k = If(name = "dateadd", 2, 1) To args.Count - 1
                    If name = "datediff" OrElse name = "dateadd" Then args(k) = IntAsDate(args(k))
                Next
                g.Items = JoinArgs(args)
                Process(g.Items, False)
            ElseIf name = "convert" OrElse name = "cast" Then
                ' PostgreSQL labels such a column after the function or type; SQL Server leaves it unnamed
                m_functions.UnionWith({"tsql_str", "timestamp", "date", "numeric", "varchar", "text", "int4", "int2", "int8", "float8", "float4", "bpchar", "uuid", "bytea", "time"})
                ConvertCast(t, g, name)
            Else
                Dim pv = At(l, PrevSig(l, i))
                If (name = "char" OrElse name = "nchar") AndAlso Not IsKw(pv, "as") AndAlso Not (pv IsNot Nothing AndAlso pv.Text = "::") Then t.Text = "chr"
                Process(g.Items, False)
            End If
        End Sub

        Private Sub ConvertCast(ByVal t As Tok, ByVal g As Tok, ByVal name As String)
            If name = "convert" Then
                Dim args = SplitArgs(g.Items)
                If args.Count < 2 Then Process(g.Items, False) : Return
                Dim typ = MapType(Render(args(0)).Trim())
                Dim value = args(1)
                Process(value, False)
                Dim style As List(Of Tok) = If(args.Count > 2, args(2), New List(Of Tok) From {New Tok(TK.Raw, "0")})
                If args.Count > 2 Then Process(style, False)
                t.Text = "CAST"
                If IsStringType(typ) Then
                    Dim inner As New List(Of Tok)(value)
                    inner.Add(New Tok(TK.Comma, ","))
                    inner.AddRange(style)
                    g.Items = New List(Of Tok) From {New Tok(TK.Raw, "tsql_str"), New Tok(TK.Group, "") With {.Items = inner}, New Tok(TK.Raw, " AS " & typ)}
                Else
                    ' The style argument is used only for string targets. CONVERT(datetime,
                    ' '01/02/2003', 103) drops the 103 and leaves PostgreSQL's own date parsing,
                    ' whereas SQL Server would read day first.
                    g.Items = New List(Of Tok)(value)
                    g.Items.Add(New Tok(TK.Raw, " AS " & typ))
                End If
            ElseIf name = "cast" Then
                Dim asAt = -1
                For k = 0 To g.Items.Count - 1
                    If IsKw(g.Items(k), "as") Then asAt = k
                Next
                If asAt < 0 Then Process(g.Items, False) : Return
                Dim value = g.Items.GetRange(0, asAt)
                Dim typ = MapType(Render(g.Items.GetRange(asAt + 1, g.Items.Count - asAt - 1)).Trim())
                Process(value, False)
                If IsStringType(typ) Then
                    value.Add(New Tok(TK.Raw, ", 0"))
                    g.Items = New List(Of Tok) From {New Tok(TK.Raw, "tsql_str"), New Tok(TK.Group, "") With {.Items = value}, New Tok(TK.Raw, " AS " & typ)}
                Else
                    g.Items = value
                    g.Items.Add(New Tok(TK.Raw, " AS " & typ))
                End If
            End If
        End Sub

        ' DATEADD(month, n, 0) / DATEDIFF(day, 0, d): an integer is a day count from 1900-01-01
        Private Shared Function IntAsDate(ByVal arg As List(Of Tok)) As List(Of Tok)
            Dim s = Sig(arg)
            If (s.Count = 1 AndAlso s(0).Kind = TK.Num AndAlso Not s(0).Text.Contains(".")) OrElse
               (s.Count = 2 AndAlso s(0).Kind = TK.Op AndAlso s(0).Text = "-" AndAlso s(1).Kind = TK.Num AndAlso Not s(1).Text.Contains(".")) Then
                Return New List(Of Tok) From {New Tok(TK.Raw, "tsql_dt(" & String.Concat(s.Select(Function(x) x.Text)) & ")")}
            End If
            Return arg
        End Function

        Private Shared Function IsStringType(ByVal typ As String) As Boolean
            Return typ.StartsWith("varchar") OrElse typ.StartsWith("char") OrElse typ = "text"
        End Function

        ' SQL Server type names -> PostgreSQL
        Private Shared Function MapType(ByVal typ As String) As String
            Dim m = Regex.Match(typ, "^\s*\[?(\w+)\]?\s*(\(\s*([^)]*)\))?\s*$")
            If Not m.Success Then Return typ
            Dim baseName = m.Groups(1).Value.ToLowerInvariant()
            Dim args = m.Groups(3).Value.Trim()
            Dim withArgs = If(args.Length > 0, "(" & args & ")", "")
            Select Case baseName
                Case "varchar", "nvarchar"
                    ' Unlike SQL Server, where CAST or CONVERT to varchar without a length means
                    ' varchar(30) and cuts longer text, no length maps to unbounded text here.
                    ' char without a length keeps SQL Server's 30 below.
                    If args.Equals("max", StringComparison.OrdinalIgnoreCase) OrElse args.Length = 0 Then Return "text"
                    Return "varchar" & withArgs
                Case "char", "nchar"
                    Return "char" & If(withArgs = "", "(30)", withArgs)
                Case "text", "ntext", "sysname", "sql_variant", "xml"
                    Return "text"
                ' smalldatetime is not rounded to the minute, and datetimeoffset loses its offset.
                ' Both become a plain timestamp.
                Case "datetime", "smalldatetime", "datetime2", "datetimeoffset"
                    Return "timestamp"
                Case "date", "time"
                    Return baseName
                Case "int", "integer"
                    Return "integer"
                Case "tinyint", "smallint"
                    ' tinyint widens to smallint. Negative values and values above 255, which SQL
                    ' Server rejects for tinyint, pass here.
                    Return "smallint"
                Case "bigint"
                    Return "bigint"
                Case "bit"
                    ' SQL Server turns any nonzero value cast to bit into 1. As integer,
                    ' CONVERT(bit, 5) stays 5 here.
                    Return "integer"
                Case "money", "smallmoney"
                    Return "numeric(19,4)"
                Case "decimal", "numeric", "dec"
                    Return "numeric" & If(withArgs = "", "(18,0)", withArgs)
                Case "float", "double"
                    ' float(1) to float(24), which SQL Server stores as real, also become double
                    ' precision here, because the precision argument is not looked at.
                    Return "double precision"
                Case "real"
                    Return "real"
                Case "uniqueidentifier"
                    Return "uuid"
                Case "binary", "varbinary", "image"
                    Return "bytea"
            End Select
            Return typ
        End Function

    End Class

End Namespace
