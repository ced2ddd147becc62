' Stand-in for the update and licence FTP(S) server: a small read-only FTP server with explicit TLS
' (AUTH TLS, PBSZ, PROT P) and passive data connections (PASV, EPSV). It serves one folder and, as the
' licence server's stand-in, always refuses a licence: nothing under /sistema/licenca is ever found.
'
' Usage: dotnet Ftp.dll --pasta DIR --cert CERT.pem --chave KEY.pem [--endereco 127.0.0.1] [--porta 21]
'                       [--usuario U --senha S]   (without --usuario any user and password are accepted)
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Module Servidor
    Public Const PastaLicencas As String = "/sistema/licenca"
    Public Raiz As String
    Public Certificado As X509Certificate2
    Public Usuario As String, Senha As String

    Function Main(Args As String()) As Integer
        Dim Op As New Dictionary(Of String, String) From {{"--endereco", "127.0.0.1"}, {"--porta", "21"}}
        For I = 0 To Args.Length - 2 Step 2
            Op(Args(I)) = Args(I + 1)
        Next
        If Not Op.ContainsKey("--pasta") OrElse Not Op.ContainsKey("--cert") OrElse Not Op.ContainsKey("--chave") Then
            Console.Error.WriteLine("uso: Ftp --pasta DIR --cert CERT.pem --chave KEY.pem [--endereco IP] [--porta N] [--usuario U --senha S]")
            Return 2
        End If
        Raiz = Path.GetFullPath(Op("--pasta"))
        Op.TryGetValue("--usuario", Usuario)
        Op.TryGetValue("--senha", Senha)
        ' SslStream on Linux wants a key it can keep: load the PEM pair and pass it through PKCS#12.
        Using Pem = X509Certificate2.CreateFromPemFile(Op("--cert"), Op("--chave"))
            Certificado = X509CertificateLoader.LoadPkcs12(Pem.Export(X509ContentType.Pkcs12), Nothing)
        End Using
        Dim Ouvinte As New TcpListener(IPAddress.Parse(Op("--endereco")), Integer.Parse(Op("--porta")))
        Ouvinte.Start()
        Log("ouvindo em " & Ouvinte.LocalEndpoint.ToString() & ", pasta " & Raiz)
        Dim Numero As Integer = 0
        Do
            Dim Cliente = Ouvinte.AcceptTcpClient()
            Numero += 1
            Dim S As New Sessao(Cliente, Numero)
            Dim T As New Thread(AddressOf S.Atender) With {.IsBackground = True}
            T.Start()
        Loop
    End Function

    Sub Log(Texto As String)
        SyncLock Console.Out
            Console.WriteLine(Date.Now.ToString("HH:mm:ss.fff") & " " & Texto)
        End SyncLock
    End Sub

    ' TLS on the control channel (after AUTH TLS) and on each data connection (after PROT P).
    ' Mono's clients negotiate TLS 1.2 here; the system's defaults are kept.
    Function Autenticar(Fluxo As Stream) As SslStream
        Dim Ssl As New SslStream(Fluxo, False)
        Ssl.AuthenticateAsServer(Certificado, False, False)
        Log("TLS " & Ssl.SslProtocol.ToString() & " " & Ssl.NegotiatedCipherSuite.ToString())
        Return Ssl
    End Function
End Module
