' Stand-in for SQL Server: the TDS wire format. Reads the typed values of RPC parameters and writes the
' answer tokens (LOGINACK, ENVCHANGE, COLMETADATA, ROW, RETURNVALUE, RETURNSTATUS, ERROR, DONE...).
Imports System.Globalization
Imports System.IO
Imports System.Numerics
Imports System.Text

' Type of a column or output value as it goes to the client.
Class Coluna
    Public Nome As String, Tipo As Byte = &HE7, Tam As Integer, Esc As Byte, Max As Boolean

    ' From the .NET type PostgreSQL's value comes in (and all the values, for scale and size).
    Shared Function De(nome As String, t As Type, pgt As String, vs As IEnumerable(Of Object)) As Coluna
        Dim c As New Coluna With {.Nome = nome}
        Select Case t.Name
            Case "Int16", "Int32", "Int64" : c.Tipo = &H26 : c.Tam = If(t.Name = "Int16", 2, If(t.Name = "Int32", 4, 8))
            Case "Boolean" : c.Tipo = &H68 : c.Tam = 1
            Case "Single", "Double" : c.Tipo = &H6D : c.Tam = If(t.Name = "Single", 4, 8)
            Case "Decimal"
                c.Tipo = &H6A
                c.Esc = CByte(vs.Select(Function(v) If(v Is Nothing, 0, (Decimal.GetBits(CDec(v))(3) >> 16) And 255)).DefaultIfEmpty(0).Max())
            ' DateTimeOffset values go out as datetime2 after conversion to local time, so their
            ' offset is lost, whereas a real SQL Server returns a datetimeoffset column.
            Case "DateTime", "DateOnly", "DateTimeOffset" : c.Tipo = If(pgt = "date", &H28, &H2A)
            Case "Byte[]" : c.Tipo = &HA5 : c.Max = vs.Any(Function(v) v IsNot Nothing AndAlso CType(v, Byte()).Length > 8000)
            ' Strings and every other unlisted type go out as Unicode text, chosen as max only
            ' when some returned value exceeds 4000 characters; a real server describes a column
            ' by its declared type, not by the values in the result.
            Case Else : c.Max = vs.Any(Function(v) v IsNot Nothing AndAlso Texto(v).Length > 4000)
        End Select
        Return c
    End Function
End Class

' Buffer of answer tokens for one request.
Class Resposta
    Private ReadOnly ms As New MemoryStream
    Private ReadOnly w As New BinaryWriter(ms)
    Private Shared ReadOnly Colacao As Byte() = {&H9, &H4, &HD0, 0, &H34}

    Function Tirar() As Byte()
        Dim b = ms.ToArray()
        ms.SetLength(0)
        Return b
    End Function

    Sub Raw(b As Byte())
        w.Write(b)
    End Sub

    Sub Done(tok As Byte, st As Integer, cmd As Integer, n As Long)
        w.Write(tok) : w.Write(CUShort(st)) : w.Write(CUShort(cmd)) : w.Write(n)
    End Sub

    Sub Ret(v As Integer)
        w.Write(CByte(&H79)) : w.Write(v)
    End Sub

    Sub Env(t As Byte, novo As Byte(), velho As Byte())
        w.Write(CByte(&HE3)) : w.Write(CUShort(1 + novo.Length + velho.Length)) : w.Write(t) : w.Write(novo) : w.Write(velho)
    End Sub

    Sub Erro(num As Integer, cls As Byte, msg As String)
        If msg.Length > 4000 Then msg = msg.Substring(0, 4000)
        ' The server name is fixed and the procedure name empty for every error, and the line
        ' number written last is always 1; a real server reports its own name, the failing
        ' procedure and the actual line.
        Dim srv = BV("standin"), proc = BV("")
        w.Write(CByte(&HAA)) : w.Write(CUShort(12 + msg.Length * 2 + srv.Length + proc.Length))
        w.Write(num) : w.Write(CByte(1)) : w.Write(cls)
        w.Write(CUShort(msg.Length)) : w.Write(Encoding.Unicode.GetBytes(msg))
        w.Write(srv) : w.Write(proc) : w.Write(1)
    End Sub

    Sub LoginAck()
        Dim nm = BV("SQL Server stand-in")
        ' Product name and version are fixed here, while a real server reports its own build.
        w.Write(CByte(&HAD)) : w.Write(CUShort(9 + nm.Length)) : w.Write(CByte(1))
        w.Write(New Byte() {&H74, 0, 0, 4}) ' TDS 7.4, high byte first
        w.Write(nm) : w.Write(New Byte() {16, 0, 0, 0})
    End Sub

    Sub Meta(cols As Coluna())
        w.Write(CByte(&H81)) : w.Write(CUShort(cols.Length))
        For Each c In cols
            w.Write(0) : w.Write(CUShort(1)) : TipoInfo(c) : w.Write(BV(c.Nome))
        Next
    End Sub

    Sub Linha(cols As Coluna(), v As Object())
        w.Write(CByte(&HD1))
        For i = 0 To cols.Length - 1
            Valor(cols(i), v(i))
        Next
    End Sub

    Sub RetVal(ord As Integer, nome As String, c As Coluna, v As Object)
        w.Write(CByte(&HAC)) : w.Write(CUShort(ord)) : w.Write(BV(nome)) : w.Write(CByte(1))
        w.Write(0) : w.Write(CUShort(1)) : TipoInfo(c) : Valor(c, v)
    End Sub

    Private Sub TipoInfo(c As Coluna)
        w.Write(c.Tipo)
        Select Case c.Tipo
            Case &H26, &H68, &H6D : w.Write(CByte(c.Tam))
            ' Every decimal goes out with one fixed precision, not the precision the column was
            ' declared with.
            Case &H6A : w.Write(New Byte() {17, 38, c.Esc})
            Case &H2A : w.Write(CByte(7))
            Case &HE7 : w.Write(CUShort(If(c.Max, &HFFFF, 8000))) : w.Write(Colacao)
            Case &HA5 : w.Write(CUShort(If(c.Max, &HFFFF, 8000)))
        End Select
    End Sub

    Private Sub Valor(c As Coluna, v As Object)
        If v Is Nothing Then
            If c.Tipo <> &HE7 AndAlso c.Tipo <> &HA5 Then
                w.Write(CByte(0))
            ElseIf c.Max Then
                w.Write(ULong.MaxValue)
            Else
                w.Write(CUShort(&HFFFF))
            End If
            Return
        End If
        Select Case c.Tipo
            Case &H26 : w.Write(CByte(c.Tam)) : w.Write(BitConverter.GetBytes(Convert.ToInt64(v)), 0, c.Tam)
            Case &H68 : w.Write(CByte(1)) : w.Write(CByte(If(Convert.ToBoolean(v), 1, 0)))
            Case &H6D
                w.Write(CByte(c.Tam))
                If c.Tam = 4 Then w.Write(Convert.ToSingle(v)) Else w.Write(Convert.ToDouble(v))
            Case &H6A
                Dim d = CDec(v), p = 1D
                For k = 1 To c.Esc : p *= 10D : Next
                Dim b = New BigInteger(Decimal.Truncate(Math.Abs(d) * p)).ToByteArray()
                ReDim Preserve b(15)
                w.Write(CByte(17)) : w.Write(CByte(If(d < 0, 0, 1))) : w.Write(b)
            Case &H28 : w.Write(CByte(3)) : Dia(Data(v))
            Case &H2A
                Dim d = Data(v)
                w.Write(CByte(8)) : w.Write(BitConverter.GetBytes(d.TimeOfDay.Ticks), 0, 5) : Dia(d)
            Case Else
                Dim b = If(c.Tipo = &HA5, CType(v, Byte()), Encoding.Unicode.GetBytes(Texto(v)))
                If c.Max Then
                    w.Write(CULng(b.Length))
                    If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                    w.Write(0)
                Else
                    w.Write(CUShort(b.Length)) : w.Write(b)
                End If
        End Select
    End Sub

    Private Sub Dia(d As Date)
        w.Write(BitConverter.GetBytes((d.Date - Date.MinValue).Days), 0, 3)
    End Sub
End Class

Module Tds
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    ' B_VARCHAR (length in characters, then UTF-16) and B_VARBYTE.
    Function BV(s As String) As Byte()
        If s.Length > 255 Then s = s.Substring(0, 255)
        Return New Byte() {CByte(s.Length)}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
    End Function

    Function BB(b As Byte()) As Byte()
        Return New Byte() {CByte(b.Length)}.Concat(b).ToArray()
    End Function

    Function Texto(v As Object) As String
        Dim f = TryCast(v, IFormattable)
        Return If(f Is Nothing, v.ToString(), f.ToString(Nothing, Inv))
    End Function

    Function Data(v As Object) As Date
        If TypeOf v Is DateOnly Then Return CType(v, DateOnly).ToDateTime(TimeOnly.MinValue)
        If TypeOf v Is DateTimeOffset Then Return CType(v, DateTimeOffset).LocalDateTime
        Dim d = CDate(v)
        Return If(d.Kind = DateTimeKind.Utc, d.ToLocalTime(), d)
    End Function

    ' TYPE_INFO of an RPC parameter: type byte, length (or max length) and scale.
    Function LerTipo(r As BinaryReader) As Integer()
        Dim t = r.ReadByte(), tam = 0, esc = 0
        Select Case t
            Case &H30, &H32 : tam = 1
            Case &H34 : tam = 2
            Case &H38, &H3B, &H7A, &H3A : tam = 4
            Case &H7F, &H3E, &H3C, &H3D : tam = 8
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : tam = r.ReadByte()
            Case &H6A, &H6C : tam = r.ReadByte() : r.ReadByte() : esc = r.ReadByte()
            Case &H28
            Case &H29, &H2A, &H2B : esc = r.ReadByte()
            Case &HE7, &HEF, &HA7, &HAF : tam = r.ReadUInt16() : r.ReadBytes(5)
            Case &HA5, &HAD : tam = r.ReadUInt16()
            Case &H63, &H23 : tam = r.ReadInt32() : r.ReadBytes(5)
            Case &H22 : tam = r.ReadInt32()
            ' Types not listed here, such as xml or table-valued parameters, raise
            ' NotSupportedException, though a real SQL Server accepts them.
            Case Else : Throw New NotSupportedException("tipo TDS não suportado: 0x" & t.ToString("X2"))
        End Select
        Return {t, tam, esc}
    End Function

    ' The value of an RPC parameter, as PostgreSQL text (or bytes for binary; Nothing for NULL).
    Function LerValor(r As BinaryReader, ti As Integer()) As Object
        Dim t = ti(0), b As Byte()
        Select Case t
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                If ti(1) = &HFFFF Then
                    If r.ReadUInt64() = ULong.MaxValue Then Return Nothing
                    Dim ms As New MemoryStream
                    Do
                        Dim n = r.ReadInt32()
                        If n = 0 Then Exit Do
                        ms.Write(r.ReadBytes(n))
                    Loop
                    b = ms.ToArray()
                Else
                    Dim n = r.ReadUInt16()
                    If n = &HFFFF Then Return Nothing
                    b = r.ReadBytes(n)
                End If
            Case &H63, &H23, &H22
                Dim n = r.ReadInt32()
                If n < 0 Then Return Nothing
                b = r.ReadBytes(n)
            Case &H30, &H32, &H34, &H38, &H3B, &H7A, &H3A, &H7F, &H3E, &H3C, &H3D : b = r.ReadBytes(ti(1))
            Case Else
                Dim n = r.ReadByte()
                If n = 0 Then Return Nothing
                b = r.ReadBytes(n)
        End Select
        Select Case t
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(b)
            ' Non-Unicode text is always decoded as Latin-1, whereas SQL Server uses the code page
            ' of the value's collation.
            Case &HA7, &HAF, &H23 : Return Encoding.Latin1.GetString(b)
            Case &HA5, &HAD, &H22 : Return b
            Case &H32, &H68 : Return If(b(0) <> 0, "1", "0")
            Case &H30, &H34, &H38, &H7F, &H26
                Return Select8(b).ToString(Inv)
            Case &H3B, &H3E, &H6D
                Return If(b.Length = 4, BitConverter.ToSingle(b, 0).ToString("R", Inv), BitConverter.ToDouble(b, 0).ToString("R", Inv))
            Case &H3C, &H7A, &H6E
                Dim m = If(b.Length = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4))
                Return (m / 10000D).ToString(Inv)
            Case &H6A, &H6C
                Dim s = New BigInteger(b.Skip(1).Concat({CByte(0)}).ToArray()).ToString().PadLeft(ti(2) + 1, "0"c)
                If ti(2) > 0 Then s = s.Insert(s.Length - ti(2), ".")
                Return If(b(0) = 0, "-", "") & s
            Case &H3D, &H3A, &H6F
                Dim d = New Date(1900, 1, 1)
                d = If(b.Length = 4, d.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)),
                       d.AddDays(BitConverter.ToInt32(b, 0)).AddTicks(BitConverter.ToUInt32(b, 4) * 100000L \ 3))
                Return d.ToString("yyyy-MM-dd HH:mm:ss.ffffff", Inv)
            Case &H28 : Return Dias(b, 0).ToString("yyyy-MM-dd", Inv)
            Case &H29, &H2A, &H2B
                Dim tl = If(ti(2) <= 2, 3, If(ti(2) <= 4, 4, 5)), x = 0L
                For i = tl - 1 To 0 Step -1 : x = (x << 8) Or b(i) : Next
                For i = ti(2) To 6 : x *= 10 : Next
                If t = &H29 Then Return New TimeSpan(x).ToString("c", Inv)
                Dim d = Dias(b, tl).AddTicks(x)
                If t = &H2A Then Return d.ToString("yyyy-MM-dd HH:mm:ss.ffffff", Inv)
                Return New DateTimeOffset(d, TimeSpan.Zero).ToOffset(TimeSpan.FromMinutes(BitConverter.ToInt16(b, tl + 3))).ToString("yyyy-MM-dd HH:mm:ss.ffffffzzz", Inv)
            Case &H24 : Return New Guid(b).ToString()
        End Select
        Return Nothing
    End Function

    Private Function Select8(b As Byte()) As Long
        Select Case b.Length
            Case 1 : Return b(0)
            Case 2 : Return BitConverter.ToInt16(b, 0)
            Case 4 : Return BitConverter.ToInt32(b, 0)
            Case Else : Return BitConverter.ToInt64(b, 0)
        End Select
    End Function

    Private Function Dias(b As Byte(), i As Integer) As Date
        Return Date.MinValue.AddDays(b(i) Or (CInt(b(i + 1)) << 8) Or (CInt(b(i + 2)) << 16))
    End Function
End Module
