' Stand-in for the file API (/api/arquivos/...): a small HTTP server on a loopback port that stores the files
' Cls_Arquivo and Frm_Fundo send and serves them back, kept as <folder>/<yyyyMM>/<id><ext>, behind a Bearer token.
' Start: ApiArquivos --porta 5080 --pasta DIR --token TOKEN
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text

Module Program
    Private Pasta As String
    Private Token As String

    ' A refusal: its text becomes the body, shown by the client as the message.
    Private Class Recusa
        Inherits Exception
        Public ReadOnly Status As Integer
        Public Sub New(status As Integer, texto As String)
            MyBase.New(texto)
            Me.Status = status
        End Sub
    End Class

    Function Main(args As String()) As Integer
        Dim porta = 5080
        For i = 0 To args.Length - 2
            Select Case args(i)
                Case "--porta" : porta = Integer.Parse(args(i + 1))
                Case "--pasta" : Pasta = Path.GetFullPath(args(i + 1))
                Case "--token" : Token = args(i + 1)
            End Select
        Next
        If String.IsNullOrWhiteSpace(Pasta) OrElse String.IsNullOrWhiteSpace(Token) Then
            Console.Error.WriteLine("uso: ApiArquivos --porta 5080 --pasta DIR --token TOKEN")
            Return 2
        End If
        Directory.CreateDirectory(Pasta)
        Dim ouvinte As New HttpListener()
        ouvinte.Prefixes.Add("http://127.0.0.1:" & porta & "/")
        ouvinte.Start()
        Console.WriteLine("API de arquivos em http://127.0.0.1:" & porta & "/ pasta " & Pasta)
        Do
            Dim ctx = ouvinte.GetContext()
            Task.Run(Sub() Atender(ctx))
        Loop
    End Function

    Private Sub Atender(ctx As HttpListenerContext)
        Dim req = ctx.Request, res = ctx.Response
        Try
            If req.Headers("Authorization") <> "Bearer " & Token Then Throw New Recusa(401, "TOKEN DA API INVÁLIDO OU NÃO INFORMADO.")
            Dim rota = req.Url.AbsolutePath.TrimEnd("/"c).ToLowerInvariant()
            Select Case req.HttpMethod & " " & rota
                Case "POST /api/arquivos/enviar" : Enviar(req, res)
                Case "GET /api/arquivos/baixar"
                    Dim arq = Caminho(req.QueryString)
                    If Not File.Exists(arq) Then Throw New Recusa(404, "ARQUIVO NÃO LOCALIZADO NA API.")
                    res.ContentType = "application/octet-stream"
                    Using fluxo = File.OpenRead(arq)
                        res.ContentLength64 = fluxo.Length
                        fluxo.CopyTo(res.OutputStream)
                    End Using
                Case "GET /api/arquivos/existe"
                    Texto(res, 200, If(File.Exists(Caminho(req.QueryString)), "true", "false"))
                Case "DELETE /api/arquivos/excluir"
                    Dim arq = Caminho(req.QueryString)
                    If Not File.Exists(arq) Then Throw New Recusa(404, "ARQUIVO NÃO LOCALIZADO NA API.")
                    File.Delete(arq)
                    Texto(res, 200, "")
                Case Else : Throw New Recusa(404, "ROTA NÃO ENCONTRADA: " & req.HttpMethod & " " & req.Url.AbsolutePath)
            End Select
        Catch ex As Recusa
            ' The unread upload is drained first, so the client gets this answer instead of a broken send.
            Try
                req.InputStream.CopyTo(Stream.Null)
            Catch
            End Try
            Texto(res, ex.Status, ex.Message)
        Catch ex As Exception
            Texto(res, 500, "ERRO NA API DE ARQUIVOS: " & ex.Message)
        End Try
        Console.WriteLine(Date.Now.ToString("HH:mm:ss") & " " & req.HttpMethod & " " & req.Url.PathAndQuery & " -> " & res.StatusCode)
        Try
            res.Close()
        Catch
        End Try
    End Sub

    Private Sub Texto(res As HttpListenerResponse, status As Integer, corpo As String)
        Dim dados = Encoding.UTF8.GetBytes(corpo)
        res.StatusCode = status
        res.ContentType = "text/plain; charset=utf-8"
        res.ContentLength64 = dados.Length
        res.OutputStream.Write(dados, 0, dados.Length)
    End Sub

    ' <folder>/<yyyyMM of the date>/<id><extension lower-case, with its dot>, from the fields every call sends.
    Private Function Caminho(campos As Specialized.NameValueCollection) As String
        Dim data As Date, id As Integer
        Dim exten = If(campos("VR_DS_EXTEN"), "").Trim().ToLowerInvariant()
        If Not Integer.TryParse(campos("VR_ID_ARQUIVO"), id) OrElse id <= 0 Then Throw New Recusa(400, "O ID DO ARQUIVO É INVÁLIDO.")
        If Not Date.TryParseExact(campos("VR_DT_INCLU"), "yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, data) Then
            Throw New Recusa(400, "A DATA DE INCLUSÃO DO ARQUIVO É INVÁLIDA.")
        End If
        If exten.TrimStart("."c) = "" Then Throw New Recusa(400, "A EXTENSÃO DO ARQUIVO NÃO FOI INFORMADA.")
        If Not exten.StartsWith(".") Then exten = "." & exten
        If exten.IndexOfAny({"/"c, "\"c}) >= 0 OrElse exten.Contains("..") Then Throw New Recusa(400, "A EXTENSÃO DO ARQUIVO É INVÁLIDA.")
        Return Path.Combine(Pasta, data.ToString("yyyyMM"), id & exten)
    End Function

    Private Sub Enviar(req As HttpListenerRequest, res As HttpListenerResponse)
        Dim corpo As New MemoryStream()
        req.InputStream.CopyTo(corpo)
        Dim campos As New Specialized.NameValueCollection()
        Dim arquivo As Byte() = Nothing
        For Each parte In Partes(corpo.ToArray(), req.ContentType)
            If parte.Nome = "VR_ARQUIVO" Then arquivo = parte.Dados Else campos(parte.Nome) = Encoding.UTF8.GetString(parte.Dados)
        Next
        Dim arq = Caminho(campos)
        If arquivo Is Nothing Then Throw New Recusa(400, "O ARQUIVO (VR_ARQUIVO) NÃO FOI ENVIADO.")
        Directory.CreateDirectory(Path.GetDirectoryName(arq))
        Try
            ' CreateNew never overwrites: a file already kept under this ID is refused.
            Using fluxo As New FileStream(arq, FileMode.CreateNew, FileAccess.Write)
                fluxo.Write(arquivo, 0, arquivo.Length)
            End Using
        Catch ex As IOException When File.Exists(arq)
            Throw New Recusa(409, "JÁ EXISTE UM ARQUIVO FÍSICO COM O ID " & campos("VR_ID_ARQUIVO").Trim() & " NA API.")
        End Try
        ' Size and hash are taken from what was written to disk.
        Dim hash = Convert.ToHexString(SHA256.HashData(File.ReadAllBytes(arq)))
        Dim json = "{""VR_NR_TAMANHO"":" & New FileInfo(arq).Length & ",""VR_DS_HASH"":""" & hash & """}"
        Dim dados = Encoding.UTF8.GetBytes(json)
        res.ContentType = "application/json; charset=utf-8"
        res.ContentLength64 = dados.Length
        res.OutputStream.Write(dados, 0, dados.Length)
    End Sub

    Private Structure Parte
        Public Nome As String
        Public Dados As Byte()
    End Structure

    ' multipart/form-data: parts between "--boundary" lines, each with headers, a blank line and its bytes.
    Private Iterator Function Partes(corpo As Byte(), tipo As String) As IEnumerable(Of Parte)
        Dim i = If(tipo, "").IndexOf("boundary=", StringComparison.OrdinalIgnoreCase)
        If i < 0 Then Throw New Recusa(400, "O CORPO NÃO É multipart/form-data.")
        Dim limite = Encoding.ASCII.GetBytes("--" & tipo.Substring(i + 9).Split(";"c)(0).Trim().Trim(""""c))
        Dim fimCab = Encoding.ASCII.GetBytes(vbCrLf & vbCrLf)
        Dim pos = Achar(corpo, limite, 0)
        Do While pos >= 0
            Dim ini = pos + limite.Length
            If ini + 1 < corpo.Length AndAlso corpo(ini) = 45 AndAlso corpo(ini + 1) = 45 Then Exit Do
            Dim prox = Achar(corpo, limite, ini)
            If prox < 0 Then Exit Do
            Dim cab = Achar(corpo, fimCab, ini)
            If cab < 0 OrElse cab > prox Then Throw New Recusa(400, "PARTE MULTIPART SEM CABEÇALHO.")
            Dim cabecalho = Encoding.UTF8.GetString(corpo, ini, cab - ini)
            Dim n = RegularExpressions.Regex.Match(cabecalho, "[;\s]name=""?([^"";\r\n]*)", RegularExpressions.RegexOptions.IgnoreCase)
            ' The part's bytes end before the CRLF that precedes the next boundary.
            Dim ate = prox - 2, de = cab + 4
            If n.Success Then
                Yield New Parte With {.Nome = n.Groups(1).Value, .Dados = corpo.AsSpan(de, Math.Max(0, ate - de)).ToArray()}
            End If
            pos = prox
        Loop
    End Function

    Private Function Achar(dados As Byte(), padrao As Byte(), desde As Integer) As Integer
        Dim r = dados.AsSpan(desde).IndexOf(padrao)
        Return If(r < 0, -1, desde + r)
    End Function
End Module
