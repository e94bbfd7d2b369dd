' Stand-in for Microsoft SQL Server that forwards to PostgreSQL.
' This module turns the few T-SQL idioms the application uses into PostgreSQL.
' Pattern matching is done on a "masked" copy of the text in which string literals and
' comments are blanked out, so nothing inside a literal is ever rewritten.

Module SqlRewriter
    Private Const Opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

    ' Words that start a statement: a batch starting with one of them is not a procedure call.
    Private ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "select", "insert", "update", "delete", "with", "exec", "execute", "create", "drop", "alter",
        "set", "declare", "begin", "commit", "rollback", "truncate", "grant", "values", "use"}

    ' Words that end the column list of a SELECT.
    Private ReadOnly ListEnd As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "from", "into", "where", "union", "except", "intersect", "group", "order", "having", "for", "option"}

    Private Const Literal As String = "N?'(?:[^']|'')*'|[-+]?\d+(?:\.\d+)?|null|@\w+"   ' @p0: a parameter
    Private ReadOnly ProcCall As New Regex("^(?:exec(?:ute)?\s+)?((?:[A-Za-z_][\w$#]*\.){0,2}[A-Za-z_][\w$#]*)\s*(.*)$", Opt)
    Private ReadOnly ArgList As New Regex("^(?:(?:" & Literal & ")(?:\s*,\s*(?:" & Literal & "))*)?$", Opt)
    Private ReadOnly ArgItem As New Regex(Literal, Opt)
    Private ReadOnly ConvertStart As New Regex("\bconvert\s*\(\s*n?(?:var)?char\s*(?:\(\s*\d+\s*\)\s*)?,", Opt)
    Private ReadOnly ConvertEnd As New Regex("\G\s*,\s*103\s*\)", Opt)
    Private ReadOnly AliasItem As New Regex("^(\s*(?:(?:distinct|all)\s+)?(?:top\s*\(?\s*\d+\s*\)?\s*(?:percent\s+)?)?)([A-Za-z_][\w$#]*|\[[^\]]+\])\s*=(?!=)", Opt)
    Private ReadOnly LeadingDot As New Regex("\b(?:from|join)\s+(\.)(?=[A-Za-z_""\[])", Opt)
    Private ReadOnly ThreePart As New Regex("(?<![\w.$#@""\]])(?:([A-Za-z_][\w$#]*)|""([^""]+)""|\[([^\]]+)\])\.(?:dbo|""dbo""|\[dbo\])?\.(?=[A-Za-z_""\[])", Opt)

    ''' <summary>Rewrites one batch. database receives the database named by a three-part name, if any.</summary>
    Public Function Rewrite(sql As String, ByRef database As String) As String
        database = Nothing
        sql = RewriteProcCall(sql)
        sql = RewriteConvert103(sql)
        sql = RewriteSelectAliases(sql)
        For Each m As Match In LeadingDot.Matches(Mask(sql)).Cast(Of Match)().Reverse()
            sql = sql.Remove(m.Groups(1).Index, 1)
        Next
        ' otherdb.dbo.x -> dbo.x, and the statement runs in otherdb (the first such name wins)
        For Each m As Match In ThreePart.Matches(Mask(sql)).Cast(Of Match)().Reverse()
            database = m.Groups(1).Value & m.Groups(2).Value & m.Groups(3).Value
            sql = sql.Remove(m.Index, m.Length).Insert(m.Index, "dbo.")
        Next
        Return sql
    End Function

    ''' <summary>Blanks out string literals and comments, keeping every character position.</summary>
    Public Function Mask(sql As String) As String
        Dim c = sql.ToCharArray()
        Dim i = 0
        While i < c.Length
            If c(i) = "'"c Then
                i += 1
                While i < c.Length AndAlso Not (c(i) = "'"c AndAlso (i + 1 >= c.Length OrElse c(i + 1) <> "'"c))
                    If c(i) = "'"c Then c(i) = " "c : i += 1
                    c(i) = " "c : i += 1
                End While
            ElseIf c(i) = "-"c AndAlso i + 1 < c.Length AndAlso c(i + 1) = "-"c Then
                While i < c.Length AndAlso c(i) <> ControlChars.Lf : c(i) = " "c : i += 1 : End While
            ElseIf c(i) = "/"c AndAlso i + 1 < c.Length AndAlso c(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                e = If(e < 0, c.Length, e + 2)
                While i < e : c(i) = " "c : i += 1 : End While
                Continue While
            End If
            i += 1
        End While
        Return New String(c)
    End Function

    ' rtsp_X 'a','b'  /  exec dbo.rtsp_X 'a'  /  rtsp_List   ->   select * from rtsp_X('a','b')
    Private Function RewriteProcCall(sql As String) As String
        Dim m = ProcCall.Match(sql.Trim().TrimEnd(";"c).Trim())
        If Not m.Success Then Return sql
        Dim name = m.Groups(1).Value
        If Keywords.Contains(name.Split("."c)(0)) OrElse Not ArgList.IsMatch(m.Groups(2).Value) Then Return sql
        Dim args = ArgItem.Matches(m.Groups(2).Value).Select(Function(a) If(a.Value.StartsWith("N'", StringComparison.OrdinalIgnoreCase), a.Value.Substring(1), a.Value))
        Return "select * from " & name & "(" & String.Join(",", args) & ")"
    End Function

    ' CONVERT(VARCHAR, expr, 103)  ->  to_char(expr,'DD/MM/YYYY')
    Private Function RewriteConvert103(sql As String) As String
        For Each m As Match In ConvertStart.Matches(Mask(sql)).Cast(Of Match)().Reverse()
            Dim masked = Mask(sql)
            Dim e = FindListEnd(masked, m.Index + m.Length, False)
            If e >= masked.Length OrElse masked(e) <> ","c Then Continue For
            Dim tail = ConvertEnd.Match(masked, e)
            If Not tail.Success Then Continue For
            Dim expr = sql.Substring(m.Index + m.Length, e - m.Index - m.Length).Trim()
            sql = sql.Remove(m.Index, tail.Index + tail.Length - m.Index).Insert(m.Index, "to_char(" & expr & ",'DD/MM/YYYY')")
        Next
        Return sql
    End Function

    ' SELECT name=expr, ...  ->  SELECT expr AS name, ...  (each SELECT, innermost last-first)
    Private Function RewriteSelectAliases(sql As String) As String
        For Each m As Match In Regex.Matches(Mask(sql), "\bselect\b", Opt).Cast(Of Match)().Reverse()
            Dim masked = Mask(sql)
            Dim items As New List(Of Integer) From {m.Index + m.Length}
            Dim e = m.Index + m.Length
            Do
                e = FindListEnd(masked, e, True)
                If e >= masked.Length OrElse masked(e) <> ","c Then Exit Do
                e += 1 : items.Add(e)
            Loop
            items.Add(e + 1)
            For k = items.Count - 2 To 0 Step -1
                Dim s = items(k), len = items(k + 1) - 1 - s
                Dim a = AliasItem.Match(masked.Substring(s, len))
                If Not a.Success OrElse (k > 0 AndAlso a.Groups(1).Value.Trim() <> "") Then Continue For
                Dim name = a.Groups(2).Value
                If name.StartsWith("[") Then name = """" & name.Trim("["c, "]"c) & """"
                Dim expr = sql.Substring(s + a.Length, len - a.Length)
                Dim trailing = expr.Substring(expr.TrimEnd().Length)
                sql = sql.Remove(s, len).Insert(s, a.Groups(1).Value & expr.Trim() & " AS " & name & trailing)
            Next
        Next
        Return sql
    End Function

    ''' <summary>Index of the next top-level ',' (or the end of the list) starting at i.
    ''' With stopAtClause, a top-level FROM/WHERE/... keyword or ';' also ends the list.</summary>
    Private Function FindListEnd(masked As String, i As Integer, stopAtClause As Boolean) As Integer
        Dim depth = 0
        While i < masked.Length
            Dim ch = masked(i)
            If ch = "("c Then
                depth += 1
            ElseIf ch = ")"c Then
                If depth = 0 Then Return i
                depth -= 1
            ElseIf depth = 0 AndAlso (ch = ","c OrElse (stopAtClause AndAlso ch = ";"c)) Then
                Return i
            ElseIf Char.IsLetter(ch) AndAlso (i = 0 OrElse Not IsWordChar(masked(i - 1))) Then
                Dim j = i
                While j < masked.Length AndAlso IsWordChar(masked(j)) : j += 1 : End While
                If stopAtClause AndAlso depth = 0 AndAlso ListEnd.Contains(masked.Substring(i, j - i)) Then Return i
                i = j
                Continue While
            End If
            i += 1
        End While
        Return i
    End Function

    Private Function IsWordChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "$"c OrElse c = "#"c OrElse c = "@"c
    End Function
End Module
