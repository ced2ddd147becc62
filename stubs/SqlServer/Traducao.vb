' Stand-in for SQL Server: turns the T-SQL the program writes into PostgreSQL's dialect (ISNULL, LEN,
' TOP n, [names], + joining strings, OUTER/CROSS APPLY, LIKE without case, @parameters -> $n) and gives
' the column names back the spelling of the statement or of the schema's files (PostgreSQL folds
' unquoted names to lower case).
Imports System.IO
Imports System.Text.RegularExpressions

Module Traducao
    ' lower case -> spelling, from the identifiers of the schema's .sql files
    Public Esq As New Dictionary(Of String, String)

    Structure Tok
        Public T As String, K As Char ' w space, c comment, s string, i word, b [name], q "name", n number, o other
    End Structure

    Function Tokens(s As String) As List(Of Tok)
        Dim l As New List(Of Tok), i = 0
        While i < s.Length
            Dim c = s(i), j = i + 1, k = "o"c, ini = i
            Dim prox = If(j < s.Length, s(j), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                While j < s.Length AndAlso Char.IsWhiteSpace(s(j)) : j += 1 : End While
                k = "w"c
            ElseIf c = "-"c AndAlso prox = "-"c Then
                j = s.IndexOf(vbLf, i) : If j < 0 Then j = s.Length
                k = "c"c
            ElseIf c = "/"c AndAlso prox = "*"c Then
                j = s.IndexOf("*/", i + 2) : j = If(j < 0, s.Length, j + 2)
                k = "c"c
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso prox = "'"c) Then
                If c <> "'"c Then ini = j : j += 1
                Do
                    While j < s.Length AndAlso s(j) <> "'"c : j += 1 : End While
                    j += 1
                    If j < s.Length AndAlso s(j) = "'"c Then j += 1 Else Exit Do
                Loop
                k = "s"c
            ElseIf c = "["c OrElse c = """"c Then
                j = s.IndexOf(If(c = "["c, "]"c, """"c), i + 1) : j = If(j < 0, s.Length, j + 1)
                k = If(c = "["c, "b"c, "q"c)
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse "_@#$".Contains(s(j))) : j += 1 : End While
                k = "i"c
            ElseIf Char.IsDigit(c) Then
                While j < s.Length AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c) : j += 1 : End While
                k = "n"c
            ElseIf j < s.Length AndAlso {"<>", "<=", ">=", "!=", "||", "::"}.Contains(s.Substring(i, 2)) Then
                j += 1
            End If
            j = Math.Min(j, s.Length)
            l.Add(New Tok With {.T = s.Substring(ini, j - ini), .K = k})
            i = j
        End While
        Return l
    End Function

    ' Reads the spelling of every word of the schema's .sql files (mixed case wins over upper, upper over lower).
    Sub CarregarEsquema()
        Dim m As New Dictionary(Of String, String)
        Dim Nota = Function(x As String) If(x <> x.ToLowerInvariant(), If(x <> x.ToUpperInvariant(), 2, 1), 0)
        If Directory.Exists(Esquema) Then
            For Each f In Directory.GetFiles(Esquema, "*.sql", SearchOption.AllDirectories).OrderBy(Function(x) x)
                For Each t In Tokens(File.ReadAllText(f))
                    If t.K <> "i"c OrElse t.T.StartsWith("@") Then Continue For
                    Dim k = t.T.ToLowerInvariant(), v As String = Nothing
                    If Not m.TryGetValue(k, v) OrElse Nota(t.T) > Nota(v) Then m(k) = t.T
                Next
            Next
        End If
        Esq = m
    End Sub

    ' Column name as the client must see it.
    Function Soletrar(n As String, loc As Dictionary(Of String, String)) As String
        If n = "?column?" Then Return ""
        If n <> n.ToLowerInvariant() Then Return n
        Dim s As String = Nothing
        If loc IsNot Nothing AndAlso loc.TryGetValue(n, s) Then Return s
        If Esq.TryGetValue(n, s) Then Return s
        Return n
    End Function

    ' T-SQL -> PostgreSQL. pars: the client's parameters; ordem receives their names in $n order;
    ' loc receives the spelling of the statement's own names.
    Function Traduzir(sql As String, pars As Dictionary(Of String, Object), ordem As List(Of String), loc As Dictionary(Of String, String)) As String
        Dim tk = Tokens(sql), n = tk.Count, o(n - 1) As String, suf(n - 1) As String, sg As New List(Of Integer)
        For i = 0 To n - 1
            o(i) = tk(i).T : suf(i) = ""
            If tk(i).K <> "w"c AndAlso tk(i).K <> "c"c Then sg.Add(i)
            Dim nome = If(tk(i).K = "b"c, tk(i).T.Trim("["c, "]"c), If(tk(i).K = "i"c AndAlso Not tk(i).T.StartsWith("@"), tk(i).T, Nothing))
            If nome IsNot Nothing AndAlso Not loc.ContainsKey(nome.ToLowerInvariant()) Then loc(nome.ToLowerInvariant()) = nome
        Next
        Dim m = sg.Count
        Dim Tx = Function(p As Integer) If(p >= 0 AndAlso p < m, tk(sg(p)).T, "")
        Dim Kd = Function(p As Integer) If(p >= 0 AndAlso p < m, tk(sg(p)).K, " "c)
        Dim Up = Function(p As Integer) Tx(p).ToUpperInvariant()
        Dim par(m) As Integer, pilha As New Stack(Of Integer)
        For p = 0 To m - 1
            par(p) = -1
            If Kd(p) = "o"c AndAlso Tx(p) = "(" Then pilha.Push(p)
            If Kd(p) = "o"c AndAlso Tx(p) = ")" AndAlso pilha.Count > 0 Then
                Dim q = pilha.Pop()
                par(q) = p : par(p) = q
            End If
        Next

        For p = 0 To m - 1
            Dim i = sg(p), u = Up(p)
            If Kd(p) = "b"c Then
                Dim c = Tx(p).Trim("["c, "]"c)
                o(i) = If(Regex.IsMatch(c, "^[A-Za-z_][A-Za-z0-9_]*$"), c, """" & c.Replace("""", """""") & """")
            ElseIf Kd(p) <> "i"c Then
                Continue For
            ElseIf u.StartsWith("@") AndAlso pars.ContainsKey(Tx(p)) Then
                Dim nm = Tx(p), j = ordem.FindIndex(Function(x) String.Equals(x, nm, StringComparison.OrdinalIgnoreCase))
                If j < 0 Then ordem.Add(nm) : j = ordem.Count - 1
                o(i) = "$" & (j + 1)
            ElseIf (u = "ISNULL" OrElse u = "LEN") AndAlso Tx(p + 1) = "(" Then
                ' length counts trailing spaces on text, while SQL Server's LEN ignores them, so
                ' results can differ by those spaces.
                o(i) = If(u = "LEN", "length", "COALESCE")
            ElseIf u = "LIKE" Then
                o(i) = "ILIKE"
            ElseIf (u = "OUTER" OrElse u = "CROSS") AndAlso Up(p + 1) = "APPLY" Then
                o(i) = If(u = "OUTER", "LEFT", "CROSS") : o(sg(p + 1)) = "JOIN LATERAL"
                If u = "OUTER" AndAlso Tx(p + 2) = "(" AndAlso par(p + 2) > 0 Then
                    Dim a = par(p + 2) + 1
                    If Up(a) = "AS" Then a += 1
                    If a < m Then suf(sg(a)) &= " ON TRUE"
                End If
            ElseIf u = "TOP" AndAlso (Up(p - 1) = "SELECT" OrElse Up(p - 1) = "DISTINCT") AndAlso p + 1 < m Then
                Dim lim = Tx(p + 1), e = p + 1
                If lim = "(" Then lim = Tx(p + 2) : e = par(p + 1)
                For q = p To e : o(sg(q)) = "" : Next
                Dim d = 0
                Do While e + 1 < m
                    Dim x = Tx(e + 1)
                    If x = "(" Then d += 1
                    If x = ")" Then
                        If d = 0 Then Exit Do
                        d -= 1
                    End If
                    If x = ";" AndAlso d = 0 Then Exit Do
                    e += 1
                Loop
                suf(sg(e)) &= " LIMIT " & lim
            End If
        Next

        ' + between strings: a chain of operands joined by + where some neighbour is a string literal.
        Dim FimOp = Function(p As Integer) As Integer
                        Dim q = p + 1
                        If Tx(q) = "(" Then Return par(q)
                        If Kd(q) = "i"c AndAlso Tx(q + 1) = "(" Then Return par(q + 1)
                        While Tx(q + 1) = "." AndAlso q + 2 < m : q += 2 : End While
                        Return q
                    End Function
        Dim feito As New HashSet(Of Integer)
        For p = 1 To m - 2
            If Tx(p) <> "+" OrElse Kd(p) <> "o"c OrElse feito.Contains(p) Then Continue For
            Dim grupo As New List(Of Integer), lit = False, q = p
            Do
                grupo.Add(q) : feito.Add(q)
                If Kd(q - 1) = "s"c OrElse Kd(q + 1) = "s"c Then lit = True
                Dim e = FimOp(q)
                If e < 0 OrElse Tx(e + 1) <> "+" Then Exit Do
                q = e + 1
            Loop
            ' A + with no string literal beside any operand, such as one joining two string
            ' columns, stays +, which SQL Server treats as concatenation but PostgreSQL does not.
            If lit Then
                For Each g In grupo : o(sg(g)) = "||" : Next
            End If
        Next

        Dim sb As New Text.StringBuilder
        For i = 0 To n - 1 : sb.Append(o(i)).Append(suf(i)) : Next
        Return sb.ToString()
    End Function
End Module
