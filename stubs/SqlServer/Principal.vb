' Stand-in for SQL Server: the entry point. A small server that speaks SQL Server's TDS protocol on
' 127.0.0.1 (as the program's SqlClient sends it) and hands the work to PostgreSQL, one PostgreSQL
' connection per client connection, logging in with the user, password and database of the login.
' Options: --port 1433 --pg-host 127.0.0.1 --pg-port 5432 --schema db (folder of the schema's .sql
' files, read for the spelling of names).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Principal
    Public PgHost As String = "127.0.0.1", PgPorta As Integer = 5432, Esquema As String = "db"

    Sub Main(args As String())
        Dim porta = 1433
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--port" : porta = CInt(args(i + 1))
                Case "--pg-host" : PgHost = args(i + 1)
                Case "--pg-port" : PgPorta = CInt(args(i + 1))
                Case "--schema" : Esquema = args(i + 1)
            End Select
        Next
        CarregarEsquema()
        Dim l As New TcpListener(IPAddress.Loopback, porta)
        l.Start()
        Log($"ouvindo em 127.0.0.1:{porta}; PostgreSQL em {PgHost}:{PgPorta}; esquema {Esquema} ({Esq.Count} nomes)")
        Dim n = 0
        Do
            Dim c = l.AcceptTcpClient()
            n += 1
            Dim s As New Sessao(c, n)
            Dim t As New Thread(AddressOf s.Rodar) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Public Sub Log(m As String)
        Console.WriteLine(Date.Now.ToString("HH:mm:ss.fff ") & m)
    End Sub
End Module
