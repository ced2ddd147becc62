' Stand-in for SQL Server: one client connection. Reads its TDS messages (PRELOGIN, LOGIN7, SQL batch,
' RPC, transaction manager, attention), does the work on its own PostgreSQL connection and answers.
' Stored procedures are PostgreSQL functions of the same name: their IN arguments are the inputs, their
' OUT/INOUT arguments the OUTPUT parameters, and the one row they return is also the result set.
Imports System.Data
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Npgsql
Imports NpgsqlTypes

Class RpcPar
    Public Nome As String, Saida As Boolean, Valor As Object
End Class

Class Sessao
    Private ReadOnly cli As TcpClient, ns As NetworkStream, id As Integer
    Private ReadOnly o As New Resposta
    Private pg As NpgsqlConnection, tx As NpgsqlTransaction, nTx As Long
    Private pacote As Integer = 4096, seq As Byte

    Sub New(c As TcpClient, n As Integer)
        cli = c : ns = c.GetStream() : id = n
        c.NoDelay = True
    End Sub

    Sub Rodar()
        Try
            Do
                Dim tipo As Byte, st As Byte
                Dim d = Ler(tipo, st)
                If d Is Nothing Then Exit Do
                If (st And &H18) <> 0 Then ' connection reset (pooling); 0x10 keeps the transaction
                    ' Only the open transaction is dropped. Temporary tables, settings and the
                    ' rest of the PostgreSQL session's state survive. SQL Server's connection
                    ' reset clears that session state.
                    If (st And 8) <> 0 AndAlso tx IsNot Nothing Then tx.Rollback() : tx = Nothing
                    o.Env(18, {0}, {0})
                End If
                Select Case tipo
                    Case &H12 ' PRELOGIN: version 16.0, no encryption, no instance, no MARS
                        o.Raw({0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2, 0, 0})
                    Case &H10
                        If Not Login(d) Then Enviar() : Exit Do
                    Case 1
                        Dim h = BitConverter.ToInt32(d, 0)
                        Executar(Encoding.Unicode.GetString(d, h, d.Length - h), New Dictionary(Of String, Object), False)
                    Case 3 : Rpc(d)
                    Case &HE : Tm(d)
                    Case 6 : o.Done(&HFD, &H20, 0, 0) ' attention: acknowledged (the work already ended)
                End Select
                Enviar()
                If pg IsNot Nothing AndAlso pg.State <> ConnectionState.Open Then Exit Do ' PostgreSQL session lost
            Loop
        Catch ex As Exception
            Log($"[{id}] fim: {ex.GetType().Name}: {ex.Message}")
        Finally
            pg?.Dispose()
            cli.Close()
        End Try
    End Sub

    ' One whole message (all its packets).
    Private Function Ler(ByRef tipo As Byte, ByRef st As Byte) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte, prim = True
        Do
            If Not Encher(h) Then Return Nothing
            If prim Then tipo = h(0) : st = h(1) : prim = False
            Dim corpo((CInt(h(2)) << 8 Or h(3)) - 9) As Byte
            If Not Encher(corpo) Then Return Nothing
            ms.Write(corpo)
        Loop Until (h(1) And 1) <> 0
        Return ms.ToArray()
    End Function

    Private Function Encher(b As Byte()) As Boolean
        Dim n = 0
        While n < b.Length
            Dim k = ns.Read(b, n, b.Length - n)
            If k <= 0 Then Return False
            n += k
        End While
        Return True
    End Function

    Private Sub Enviar()
        Dim b = o.Tirar(), i = 0
        While i < b.Length
            Dim n = Math.Min(pacote - 8, b.Length - i)
            seq = CByte((seq + 1) And 255)
            ' The session id in each packet header is 50 plus the connection number mod 200.
            ' Connections 1 and 201 therefore both show 51, while SQL Server keeps live session
            ' ids distinct.
            Dim h As Byte() = {4, CByte(If(i + n >= b.Length, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, CByte(50 + id Mod 200), seq, 0}
            ns.Write(h.Concat(b.Skip(i).Take(n)).ToArray())
            i += n
        End While
    End Sub

    Private Function Login(d As Byte()) As Boolean
        Dim S = Function(p As Integer) Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, p), BitConverter.ToUInt16(d, p + 2) * 2)
        Dim user = S(40), db = S(68), senha = New Byte(BitConverter.ToUInt16(d, 46) * 2 - 1) {}
        For i = 0 To senha.Length - 1
            Dim x = d(BitConverter.ToUInt16(d, 44) + i) Xor &HA5
            senha(i) = CByte(((x << 4) Or (x >> 4)) And 255)
        Next
        If BitConverter.ToInt32(d, 8) >= 512 Then pacote = Math.Min(32767, BitConverter.ToInt32(d, 8))
        ' An empty database falls back to a PostgreSQL database named after the user. SQL Server
        ' would open the login's default database instead.
        If db = "" Then db = user
        Dim cs As New NpgsqlConnectionStringBuilder With {.Host = PgHost, .Port = PgPorta, .Username = user,
            .Password = Encoding.Unicode.GetString(senha), .Database = db, .Pooling = False}
        Try
            pg = New NpgsqlConnection(cs.ConnectionString)
            pg.Open()
        Catch ex As Exception
            Log($"[{id}] login de {user} em {db} recusado: {ex.Message}")
            If TryCast(ex, PostgresException)?.SqlState = "3D000" Then
                o.Erro(4060, 11, $"Cannot open database ""{db}"" requested by the login. The login failed.")
            Else
                o.Erro(18456, 14, $"Login failed for user '{user}'.")
            End If
            o.Done(&HFD, 2, 0, 0)
            Return False
        End Try
        Log($"[{id}] login de {user} em {db}")
        CarregarEsquema()
        o.Env(1, BV(db), BV("master"))
        o.Env(7, {5, &H9, &H4, &HD0, 0, &H34}, {0})
        o.Env(2, BV("us_english"), BV(""))
        o.Env(4, BV(pacote.ToString()), BV("4096"))
        o.LoginAck()
        o.Done(&HFD, 0, 0, 0)
        Return True
    End Function

    Private Sub Rpc(d As Byte())
        Dim r As New BinaryReader(New MemoryStream(d))
        r.BaseStream.Position = BitConverter.ToInt32(d, 0)
        Dim nl = r.ReadUInt16(), nome As String
        If nl = &HFFFF Then
            Dim pid = r.ReadUInt16()
            ' Only id 10 is known. Calls by any other id, such as sp_prepare or sp_execute, reach
            ' Chamar under the name "procid N" and fail as a missing procedure. SQL Server runs
            ' those procedures.
            nome = If(pid = 10, "sp_executesql", "procid " & pid)
        Else
            nome = Encoding.Unicode.GetString(r.ReadBytes(nl * 2))
        End If
        r.ReadUInt16()
        Dim ps As New List(Of RpcPar)
        Try
            While r.BaseStream.Position < d.Length
                Dim b = r.ReadByte()
                If b = &H80 OrElse b = &HFF Then Exit While
                Dim p As New RpcPar With {.Nome = Encoding.Unicode.GetString(r.ReadBytes(b * 2)), .Saida = (r.ReadByte() And 1) <> 0}
                p.Valor = LerValor(r, LerTipo(r))
                ps.Add(p)
            End While
        Catch ex As NotSupportedException
            o.Erro(8016, 16, ex.Message) : o.Done(&HFE, 2, 0, 0)
            Return
        End Try
        Dim curto = nome.Split("."c).Last().Trim("["c, "]"c, """"c)
        Select Case curto.ToLowerInvariant()
            Case "sp_executesql"
                If CStr(ps(0).Valor).Equals("set @out = @@trancount", StringComparison.OrdinalIgnoreCase) Then
                    ' SqlClient asks the transaction level after a failed commit.
                    o.Ret(0) : o.RetVal(2, ps(2).Nome, New Coluna With {.Tipo = &H26, .Tam = 4}, If(tx Is Nothing, 0, 1)) : o.Done(&HFE, 0, 0, 0)
                    Return
                End If
                Dim pars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For Each p In ps.Skip(2) : pars(p.Nome) = p.Valor : Next
                Executar(CStr(ps(0).Valor), pars, True)
            Case "sp_procedure_params_100_managed", "sp_procedure_params_managed"
                Derivar(CStr(ps(0).Valor))
            Case Else
                Chamar(curto, ps)
        End Select
    End Sub

    Private Function Comando(sql As String) As NpgsqlCommand
        Return New NpgsqlCommand(sql, pg, tx)
    End Function

    ' While a command runs, an attention packet waiting on the socket (or the client gone) cancels it in PostgreSQL.
    Private Function Vigiar(c As NpgsqlCommand) As Threading.Timer
        Return New Threading.Timer(Sub()
                                       Try
                                           Dim b(0) As Byte
                                           If cli.Client.Poll(0, SelectMode.SelectRead) AndAlso (cli.Available = 0 OrElse
                                               (cli.Client.Receive(b, 0, 1, SocketFlags.Peek) = 1 AndAlso b(0) = 6)) Then c.Cancel()
                                       Catch
                                       End Try
                                   End Sub, Nothing, 200, 200)
    End Function

    ' Parameters go as text of unknown type, so PostgreSQL takes the type from where they are used.
    Private Shared Function PgPar(v As Object) As NpgsqlParameter
        If TypeOf v Is Byte() Then Return New NpgsqlParameter With {.Value = v, .NpgsqlDbType = NpgsqlDbType.Bytea}
        Return New NpgsqlParameter With {.Value = If(v, DBNull.Value), .NpgsqlDbType = NpgsqlDbType.Unknown}
    End Function

    ' Reads a whole result set and writes it (COLMETADATA, ROWs, DONE); gives back its columns and rows.
    Private Function Conjunto(r As NpgsqlDataReader, loc As Dictionary(Of String, String), tok As Byte, ByRef linhas As List(Of Object())) As Coluna()
        Dim n = r.FieldCount, ls As New List(Of Object())
        While r.Read()
            Dim v(n - 1) As Object
            For i = 0 To n - 1 : v(i) = If(r.IsDBNull(i), Nothing, r.GetValue(i)) : Next
            ls.Add(v)
        End While
        Dim cols = Enumerable.Range(0, n).Select(Function(i) Coluna.De(Soletrar(r.GetName(i), loc), r.GetFieldType(i), r.GetDataTypeName(i), ls.Select(Function(l) l(i)))).ToArray()
        Dim t As New Resposta ' whole, or not at all if a value cannot be written
        t.Meta(cols)
        For Each l In ls : t.Linha(cols, l) : Next
        t.Done(tok, &H11, &HC1, ls.Count)
        o.Raw(t.Tirar())
        linhas = ls
        Return cols
    End Function

    Private Sub Falha(ex As Exception, tok As Byte)
        Dim pe = TryCast(ex, PostgresException)
        Log($"[{id}] erro: " & If(pe Is Nothing, ex.Message, pe.SqlState & ": " & pe.MessageText))
        ' Every failure goes out as error 50000, severity 16, with PostgreSQL's message. SQL
        ' Server reports each error under its own number.
        o.Erro(50000, 16, If(pe Is Nothing, ex.Message, pe.MessageText))
        o.Done(tok, 2, 0, 0)
    End Sub

    ' SQL batch or sp_executesql.
    Private Sub Executar(tsql As String, pars As Dictionary(Of String, Object), rpc As Boolean)
        Dim ordem As New List(Of String), loc As New Dictionary(Of String, String)
        Dim sql = Traduzir(tsql, pars, ordem, loc), conj = 0, n = -1, ls As List(Of Object()) = Nothing
        Log($"[{id}] {sql}" & If(ordem.Count > 0, " -- " & String.Join(", ", ordem.Select(Function(x) If(pars(x), "NULL"))), ""))
        Try
            Using c = Comando(sql)
                For Each x In ordem : c.Parameters.Add(PgPar(pars(x))) : Next
                Using v = Vigiar(c), r = c.ExecuteReader()
                    Do
                        If r.FieldCount > 0 Then Conjunto(r, loc, If(rpc, &HFF, &HFD), ls) : conj += 1
                    Loop While r.NextResult()
                    n = r.RecordsAffected
                End Using
            End Using
        Catch ex As Exception
            Falha(ex, If(rpc, &HFE, &HFD))
            Return
        End Try
        Dim st = If(conj = 0 AndAlso n >= 0, &H10, 0)
        If rpc Then
            If conj = 0 Then o.Done(&HFF, st Or 1, 0, Math.Max(n, 0))
            o.Ret(0) : o.Done(&HFE, 0, 0, 0)
        Else
            o.Done(&HFD, st, 0, Math.Max(n, 0))
        End If
    End Sub

    ' A procedure's arguments from the catalog: (name, mode i/o/b/v/t, type); Nothing if there is no such function.
    Private Function Argumentos(nome As String, ByRef funcao As String) As List(Of String())
        Const Q = "SELECT p.proname, a.n, a.m::text, format_type(a.t, NULL) FROM pg_proc p LEFT JOIN LATERAL " &
            "unnest(coalesce(p.proallargtypes, p.proargtypes::oid[]), p.proargnames, coalesce(p.proargmodes, " &
            "array_fill('i'::""char"", ARRAY[p.pronargs::int]))) WITH ORDINALITY a(t, n, m, o) ON TRUE " &
            "WHERE p.proname = lower($1) AND pg_function_is_visible(p.oid) ORDER BY p.oid, a.o"
        Dim l As New List(Of String()), oid As String = Nothing
        Using c = Comando(Q)
            c.Parameters.Add(PgPar(nome.Trim("["c, "]"c)))
            Using r = c.ExecuteReader()
                While r.Read()
                    If oid IsNot Nothing AndAlso oid <> r.GetString(0) Then Exit While
                    oid = r.GetString(0)
                    If Not r.IsDBNull(1) AndAlso r.GetString(1) <> "" Then l.Add({r.GetString(1), r.GetString(2), r.GetString(3)})
                End While
            End Using
        End Using
        funcao = oid
        Return If(oid Is Nothing, Nothing, l)
    End Function

    ' SqlDbType, size, precision and scale for a PostgreSQL type.
    Private Shared Function TipoSql(t As String) As Object()
        Select Case t
            Case "smallint" : Return {16S, Nothing, 5S, 0S, Nothing}
            Case "integer" : Return {8S, Nothing, 10S, 0S, Nothing}
            Case "bigint" : Return {0S, Nothing, 19S, 0S, Nothing}
            Case "numeric" : Return {5S, Nothing, 38S, 0S, Nothing}
            Case "real" : Return {13S, Nothing, 7S, 0S, Nothing}
            Case "double precision" : Return {6S, Nothing, 15S, 0S, Nothing}
            Case "boolean" : Return {2S, Nothing, 1S, 0S, Nothing}
            Case "date" : Return {31S, Nothing, 10S, 0S, 0}
            Case "bytea" : Return {21S, 0, 0S, 0S, Nothing}
        End Select
        If t.StartsWith("timestamp") Then Return {33S, Nothing, 27S, 7S, 7}
        Return {12S, 0, 0S, 0S, Nothing}
    End Function

    ' What SqlCommandBuilder.DeriveParameters asks: one row per parameter, @RETURN_VALUE first.
    Private Sub Derivar(nome As String)
        Try
            Dim f As String = Nothing, a = Argumentos(nome.Split("."c).Last(), f)
            Dim cols = {"PARAMETER_NAME", "PARAMETER_TYPE", "MANAGED_DATA_TYPE", "CHARACTER_MAXIMUM_LENGTH", "NUMERIC_PRECISION", "NUMERIC_SCALE", "SS_DATETIME_PRECISION"}.
                Select(Function(x, i) New Coluna With {.Nome = x, .Tipo = If(i = 0, &HE7, &H26), .Tam = If(i = 3 OrElse i = 6, 4, 2)}).ToArray()
            Dim ls As New List(Of Object())
            If a IsNot Nothing Then
                ls.Add({"@RETURN_VALUE", 4S, 8S, Nothing, 10S, 0S, Nothing})
                For Each x In a
                    Dim t = TipoSql(x(2))
                    ls.Add({"@" & Soletrar(x(0), Nothing), If(x(1) = "i" OrElse x(1) = "v", 1S, 2S), t(0), t(1), t(2), t(3), t(4)})
                Next
            End If
            o.Meta(cols)
            For Each l In ls : o.Linha(cols, l) : Next
            o.Done(&HFF, &H11, &HC1, ls.Count)
            o.Ret(0) : o.Done(&HFE, 0, 0, 0)
        Catch ex As Exception
            Falha(ex, &HFE)
        End Try
    End Sub

    ' A stored procedure: SELECT * FROM f(arg => $n::type, ...) with the IN and INOUT arguments; its row is
    ' the result set, and its columns named like the OUTPUT parameters are their values.
    Private Sub Chamar(nome As String, ps As List(Of RpcPar))
        Try
            Dim f As String = Nothing, a = Argumentos(nome, f)
            If a Is Nothing Then Throw New Exception($"Could not find stored procedure '{nome}'.")
            Dim sql As New StringBuilder, vals As New List(Of Object), loc As New Dictionary(Of String, String)
            For Each p In ps : loc(p.Nome.TrimStart("@"c).ToLowerInvariant()) = p.Nome.TrimStart("@"c) : Next
            For Each x In a.Where(Function(y) y(1) <> "o" AndAlso y(1) <> "t")
                Dim p = ps.FirstOrDefault(Function(y) y.Nome.TrimStart("@"c).Equals(x(0), StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then Continue For
                vals.Add(p.Valor)
                sql.Append(If(vals.Count > 1, ", ", "")).Append($"""{x(0)}"" => ${vals.Count}::{x(2)}")
            Next
            Dim cmd = $"SELECT * FROM ""{f}""({sql})"
            Log($"[{id}] {cmd} -- " & String.Join(", ", vals.Select(Function(v) If(v, "NULL"))))
            Dim cols As Coluna() = Nothing, ls As List(Of Object()) = Nothing
            Using c = Comando(cmd)
                For Each v In vals : c.Parameters.Add(PgPar(v)) : Next
                Using w = Vigiar(c), r = c.ExecuteReader()
                    cols = Conjunto(r, loc, &HFF, ls)
                End Using
            End Using
            ' The return value is always 0, whatever the function did. A SQL Server procedure
            ' returns its own RETURN value.
            o.Ret(0)
            For i = 0 To ps.Count - 1
                If Not ps(i).Saida Then Continue For
                Dim nm = ps(i).Nome.TrimStart("@"c), k = Array.FindIndex(cols, Function(c) c.Nome.Equals(nm, StringComparison.OrdinalIgnoreCase))
                o.RetVal(i, ps(i).Nome, If(k < 0, New Coluna, cols(k)), If(k < 0 OrElse ls.Count = 0, Nothing, ls(0)(k)))
            Next
            o.Done(&HFE, 0, 0, 0)
        Catch ex As Exception
            Falha(ex, &HFE)
        End Try
    End Sub

    ' Transaction manager: begin, commit, rollback, save point.
    Private Sub Tm(d As Byte())
        Dim r As New BinaryReader(New MemoryStream(d))
        r.BaseStream.Position = BitConverter.ToInt32(d, 0)
        Dim req = r.ReadUInt16()
        Try
            If req = 5 Then
                Dim iso = r.ReadByte()
                ' A BEGIN while tx is still open fails, because Npgsql allows one transaction per
                ' connection. SQL Server would nest it and raise @@TRANCOUNT.
                tx = pg.BeginTransaction(CType(Choose(iso + 1, -1, 256, 4096, 65536, 1048576, 16777216), IsolationLevel))
                nTx += 1
                Log($"[{id}] BEGIN")
                o.Env(8, BB(BitConverter.GetBytes(nTx)), {0})
            ElseIf req = 7 OrElse req = 8 OrElse req = 9 Then
                Dim nm = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                If tx Is Nothing Then Throw New Exception($"The {If(req = 7, "COMMIT", "ROLLBACK")} TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                Log($"[{id}] {Choose(req - 6, "COMMIT", "ROLLBACK", "SAVE")} {nm}")
                If req = 9 Then
                    tx.Save(nm)
                ElseIf req = 8 AndAlso nm <> "" Then
                    tx.Rollback(nm)
                Else
                    If req = 7 Then tx.Commit() Else tx.Rollback()
                    tx = Nothing
                    o.Env(CByte(req + 2), {0}, BB(BitConverter.GetBytes(nTx)))
                End If
            End If
            o.Done(&HFD, 0, 0, 0)
        Catch ex As Exception
            If req = 7 Then tx = Nothing ' a failed commit has rolled the transaction back
            Falha(ex, &HFD)
        End Try
    End Sub
End Class
