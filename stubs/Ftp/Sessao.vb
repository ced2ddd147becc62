' Stand-in for the update and licence FTP(S) server: one client's control connection (commands,
' virtual paths, passive data connections, listings and downloads). Read only; licences always refused.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Sessao
    Private ReadOnly Cliente As TcpClient, Numero As Integer
    Private Fluxo As Stream
    Private Atual As String = "/", NomeUsuario As String = "", Logado As Boolean
    Private ProtegerDados As Boolean, Inicio As Long
    Private Passivo As TcpListener

    Public Sub New(C As TcpClient, N As Integer)
        Cliente = C : Numero = N
    End Sub

    Public Sub Atender()
        Try
            Fluxo = Cliente.GetStream()
            Responder("220 Servidor FTP pronto")
            Do
                Dim Linha = LerLinha()
                If Linha Is Nothing Then Exit Do
                Dim Pos = Linha.IndexOf(" "c)
                Dim Cmd = If(Pos < 0, Linha, Linha.Substring(0, Pos)).ToUpperInvariant()
                Dim Arg = If(Pos < 0, "", Linha.Substring(Pos + 1))
                Log("#" & Numero & " < " & If(Cmd = "PASS", "PASS ****", Linha))
                If Not Executar(Cmd, Arg) Then Exit Do
            Loop
        Catch Ex As Exception
            Log("#" & Numero & " erro: " & Ex.Message)
        Finally
            FecharPassivo()
            Cliente.Close()
            Log("#" & Numero & " fim")
        End Try
    End Sub

    ' Runs one command; False ends the session.
    Private Function Executar(Cmd As String, Arg As String) As Boolean
        Select Case Cmd
            Case "AUTH"
                If Arg.ToUpperInvariant() <> "TLS" AndAlso Arg.ToUpperInvariant() <> "SSL" Then Responder("504 Somente AUTH TLS") : Return True
                Responder("234 Iniciando TLS")
                Fluxo = Autenticar(Fluxo)
                Return True
            Case "PBSZ" : Responder("200 PBSZ=0") : Return True
            Case "PROT"
                Select Case Arg.ToUpperInvariant()
                    ' PROT P is accepted here whether or not AUTH TLS and PBSZ came before it. An
                    ' FTPS server answers 503 to PROT sent before PBSZ. When this happens here,
                    ' each later data connection still starts TLS, even if the control channel is
                    ' plain.
                    Case "P" : ProtegerDados = True : Responder("200 Canal de dados protegido")
                    Case "C" : ProtegerDados = False : Responder("200 Canal de dados aberto")
                    Case Else : Responder("504 PROT nao suportado")
                End Select
                Return True
            Case "USER" : NomeUsuario = Arg : Logado = False : Responder("331 Informe a senha") : Return True
            Case "PASS"
                Logado = Usuario Is Nothing OrElse (NomeUsuario = Usuario AndAlso Arg = Senha)
                Responder(If(Logado, "230 Usuario conectado", "530 Usuario ou senha invalidos"))
                Return True
            Case "QUIT" : Responder("221 Ate logo") : Return False
            Case "NOOP" : Responder("200 OK") : Return True
            Case "SYST" : Responder("215 UNIX Type: L8") : Return True
            Case "FEAT"
                Responder("211-Recursos:" & vbCrLf & " AUTH TLS" & vbCrLf & " PBSZ" & vbCrLf & " PROT" & vbCrLf & " UTF8" & vbCrLf &
                          " SIZE" & vbCrLf & " MDTM" & vbCrLf & " REST STREAM" & vbCrLf & " EPSV" & vbCrLf & " PASV" & vbCrLf &
                          " MLST type*;size*;modify*;" & vbCrLf & "211 Fim")
                Return True
            Case "OPTS"
                Responder(If(Arg.ToUpperInvariant().StartsWith("UTF8"), "200 UTF8 ativo", "501 Opcao desconhecida"))
                Return True
        End Select
        If Not Logado Then Responder("530 Faca o login") : Return True

        Select Case Cmd
            Case "PWD", "XPWD" : Responder("257 """ & Atual.Replace("""", """""") & """ e a pasta atual")
            Case "CWD", "XCWD", "CDUP"
                Dim V = Virtual(If(Cmd = "CDUP", "..", Arg))
                If Pasta(V) Is Nothing Then
                    Responder("550 Pasta nao encontrada")
                Else
                    Atual = V : Responder("250 Pasta atual: " & V)
                End If
            Case "TYPE"
                Dim T = Arg.ToUpperInvariant()
                ' TYPE A is accepted, but RETR and the listings send their bytes unchanged
                ' whatever the type. Line endings are never converted, unlike an FTP server's
                ' ASCII transfers.
                Responder(If(T.StartsWith("I") OrElse T.StartsWith("A") OrElse T = "L 8", "200 Tipo " & T, "504 Tipo nao suportado"))
            Case "MODE" : Responder(If(Arg.ToUpperInvariant() = "S", "200 Modo S", "504 Somente modo S"))
            Case "STRU" : Responder(If(Arg.ToUpperInvariant() = "F", "200 Estrutura F", "504 Somente estrutura F"))
            Case "PASV", "EPSV"
                If Cmd = "EPSV" AndAlso Arg.ToUpperInvariant() = "ALL" Then Responder("200 EPSV ALL") : Return True
                FecharPassivo()
                Dim Local = DirectCast(Cliente.Client.LocalEndPoint, IPEndPoint).Address
                If Local.IsIPv4MappedToIPv6 Then Local = Local.MapToIPv4()
                Passivo = New TcpListener(Local, 0)
                Passivo.Start(1)
                Dim P = DirectCast(Passivo.LocalEndpoint, IPEndPoint).Port
                If Cmd = "EPSV" Then
                    Responder("229 Modo passivo estendido (|||" & P & "|)")
                Else
                    Responder("227 Modo passivo (" & String.Join(",", Local.GetAddressBytes()) & "," & (P \ 256) & "," & (P Mod 256) & ")")
                End If
            Case "REST"
                If Long.TryParse(Arg, Inicio) AndAlso Inicio >= 0 Then
                    Responder("350 Reinicio em " & Inicio)
                Else
                    Inicio = 0 : Responder("501 Posicao invalida")
                End If
            Case "SIZE"
                Dim F = Arquivo(Virtual(Arg))
                Responder(If(F Is Nothing, "550 No such file or directory", "213 " & F.Length))
            Case "MDTM"
                Dim F = Arquivo(Virtual(Arg))
                Responder(If(F Is Nothing, "550 No such file or directory", "213 " & F.LastWriteTimeUtc.ToString("yyyyMMddHHmmss")))
            Case "MLST"
                Dim V = Virtual(Arg)
                Dim I = Item(V)
                If I Is Nothing Then
                    Responder("550 No such file or directory")
                Else
                    Responder("250-Listagem " & V & vbCrLf & " " & Fato(I) & " " & V & vbCrLf & "250 Fim")
                End If
            Case "MLSD", "NLST", "LIST"
                ' Leading options such as -la are only dropped, never honoured. A recursive -R
                ' listing, for example, still gives just the one folder.
                Dim V = Virtual(String.Join(" ", Arg.Split(" "c).SkipWhile(Function(P) P.StartsWith("-"))))
                Dim I = Item(V)
                If I Is Nothing OrElse (Cmd = "MLSD" AndAlso TypeOf I IsNot DirectoryInfo) Then
                    FecharPassivo() : Responder("550 No such file or directory") : Return True
                End If
                Dim Itens As IEnumerable(Of FileSystemInfo) = If(TypeOf I Is DirectoryInfo,
                    DirectCast(I, DirectoryInfo).GetFileSystemInfos().Where(Function(X) Item(V.TrimEnd("/"c) & "/" & X.Name) IsNot Nothing),
                    {I})
                Dim Texto As New StringBuilder()
                For Each X In Itens.OrderBy(Function(Y) Y.Name, StringComparer.Ordinal)
                    Texto.Append(If(Cmd = "MLSD", Fato(X) & " " & X.Name, If(Cmd = "NLST", X.Name, Linha(X)))).Append(vbCrLf)
                Next
                Transferir(New MemoryStream(Encoding.UTF8.GetBytes(Texto.ToString())), "Listagem de " & V)
            Case "RETR"
                Dim F = Arquivo(Virtual(Arg))
                If F Is Nothing Then
                    FecharPassivo() : Inicio = 0 : Responder("550 No such file or directory") : Return True
                End If
                Dim Dados As Stream = F.OpenRead()
                Dados.Seek(Math.Min(Inicio, Dados.Length), SeekOrigin.Begin)
                Inicio = 0
                Transferir(Dados, F.Name & " (" & F.Length & " bytes)")
            Case Else : Responder("502 Comando nao disponivel neste servidor (somente leitura)")
        End Select
        Return True
    End Function

    ' Sends Dados over the passive connection (TLS when PROT P), then 226.
    Private Sub Transferir(Dados As Stream, Descricao As String)
        Using Dados
            If Passivo Is Nothing Then Responder("425 Use PASV ou EPSV antes") : Return
            Responder("150 Abrindo conexao de dados: " & Descricao)
            Try
                Using Espera As New CancellationTokenSource(15000),
                      Conexao = Passivo.AcceptTcpClientAsync(Espera.Token).AsTask().GetAwaiter().GetResult()
                    FecharPassivo()
                    Conexao.ReceiveTimeout = 60000 : Conexao.SendTimeout = 60000
                    Dim Saida As Stream = Conexao.GetStream()
                    If ProtegerDados Then Saida = Autenticar(Saida)
                    Dados.CopyTo(Saida)
                    Saida.Flush()
                    If ProtegerDados Then DirectCast(Saida, SslStream).ShutdownAsync().GetAwaiter().GetResult()
                    Conexao.Client.Shutdown(SocketShutdown.Send)
                    Saida.Dispose()
                End Using
            Catch Ex As Exception
                FecharPassivo()
                Log("#" & Numero & " erro nos dados: " & Ex.Message)
                Responder("426 Transferencia interrompida")
                Return
            End Try
            Responder("226 Transferencia concluida")
        End Using
    End Sub

    Private Sub FecharPassivo()
        If Passivo IsNot Nothing Then Passivo.Stop() : Passivo = Nothing
    End Sub

    ' Absolute virtual path ("/a/b") from the argument and the current folder; never above "/".
    Private Function Virtual(Arg As String) As String
        Dim Partes As New List(Of String)
        Dim Completo = If(Arg.StartsWith("/"), Arg, Atual & "/" & Arg)
        For Each P In Completo.Replace("\"c, "/"c).Split("/"c)
            If P = ".." Then
                If Partes.Count > 0 Then Partes.RemoveAt(Partes.Count - 1)
            ElseIf P <> "" AndAlso P <> "." Then
                Partes.Add(P)
            End If
        Next
        Return "/" & String.Join("/", Partes)
    End Function

    ' The licence server's stand-in never has a licence: anything under PastaLicencas does not exist.
    Private Shared Function Recusado(V As String) As Boolean
        Return V.Equals(PastaLicencas, StringComparison.OrdinalIgnoreCase) OrElse
               V.StartsWith(PastaLicencas & "/", StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function Item(V As String) As FileSystemInfo
        If Recusado(V) Then Return Nothing
        Dim Real = Path.Combine(Raiz, V.TrimStart("/"c))
        If File.Exists(Real) Then Return New FileInfo(Real)
        If Directory.Exists(Real) Then Return New DirectoryInfo(Real)
        Return Nothing
    End Function

    Private Shared Function Arquivo(V As String) As FileInfo
        Return TryCast(Item(V), FileInfo)
    End Function

    Private Shared Function Pasta(V As String) As DirectoryInfo
        Return TryCast(Item(V), DirectoryInfo)
    End Function

    Private Shared Function Fato(I As FileSystemInfo) As String
        Dim F = TryCast(I, FileInfo)
        Return "type=" & If(F Is Nothing, "dir", "file") & ";" & If(F Is Nothing, "", "size=" & F.Length & ";") &
               "modify=" & I.LastWriteTimeUtc.ToString("yyyyMMddHHmmss") & ";"
    End Function

    ' One line of a Unix "ls -l" listing.
    Private Shared Function Linha(I As FileSystemInfo) As String
        Dim F = TryCast(I, FileInfo)
        Dim D = I.LastWriteTimeUtc
        Dim Quando = D.ToString("MMM dd ", CultureInfo.InvariantCulture) &
                     If(D > Date.UtcNow.AddMonths(-6), D.ToString("HH:mm"), D.ToString(" yyyy"))
        ' The permissions, link count, owner and group are fixed text. A Unix server's listing
        ' reads them from each file.
        Return If(F Is Nothing, "drwxr-xr-x", "-rw-r--r--") & " 1 ftp ftp " & If(F Is Nothing, 0L, F.Length).ToString().PadLeft(12) &
               " " & Quando & " " & I.Name
    End Function

    Private Sub Responder(Texto As String)
        Log("#" & Numero & " > " & Texto.Replace(vbCrLf, " | "))
        Dim B = Encoding.UTF8.GetBytes(Texto & vbCrLf)
        Fluxo.Write(B, 0, B.Length)
        Fluxo.Flush()
    End Sub

    ' Reads one command line byte by byte, so nothing is buffered past it when TLS starts.
    Private Function LerLinha() As String
        Dim B As New List(Of Byte)
        Do
            Dim C = Fluxo.ReadByte()
            If C < 0 Then Return If(B.Count = 0, Nothing, Encoding.UTF8.GetString(B.ToArray()))
            If C = 10 Then Return Encoding.UTF8.GetString(B.ToArray()).TrimEnd(ChrW(13))
            B.Add(CByte(C))
            If B.Count > 4096 Then Return Nothing
        Loop
    End Function
End Class
