' Stores, fetches, opens, shows and deletes attached files that live either in a local folder tree
' or behind an HTTP API, each identified by a file ID, an inclusion date and an extension. Every
' local operation rebuilds the path through MontarCaminhoLocal, so a file can only be found again
' with the same three values it was saved with. Every API operation creates its own HttpClient,
' sets a Bearer token through ConfigurarTokenAPI, and turns a non-success response into an
' exception through ObterMensagemErroAPI. AbrirArquivoPorID and MostrarArquivoPorID read the file
' row and the storage settings from SQL Server, then send the request to the API branch or the
' local branch. Bulk copies move 1 MiB blocks and report whole-number percentages to an optional
' IProgress(Of Integer).
#Region "Imports"
Imports System.Data
Imports System.IO
Imports System.Net.Http.Headers
Imports System.Text.Json
Imports System.Text.Json.Serialization
'ARQUIVO
Imports System.Security.Cryptography
'NET
Imports System.Net
Imports System.Net.Http
'CONEXÃO BD
Imports System.Data.SqlClient
#End Region

''' <summary>
''' Holds only Shared members. The private constructor and NotInheritable together mean the class is
''' never instantiated or subclassed, and all state travels through parameters.
''' </summary>
Public NotInheritable Class Cls_Arquivo
    '1 - variável --------------------------------------------------------------------------------------
    '2 - função ---------------------------------------------------------------------------------------
    '2.1 - estrutura falsa para receber dados
    '2.2 - funções

    '1 - Variável
    '---------------------------------------------------------------------------------------------------------------------------------------
    '2 - Função
    '---------------------------------------------------------------------------------------------------------------------------------------
    '2.1 - Estrutura falsa para receber dados
    Private Class RetornoAPI
        ''' <summary>
        ''' Shape of the JSON body returned by the upload endpoint. If the server omits a field,
        ''' that field keeps its default of 0 or "", and the caller receives that default.
        ''' </summary>
        Public Property VR_NR_TAMANHO As Long = 0
        Public Property VR_DS_HASH As String = ""
    End Class
    ''' <summary>
    ''' Result of both save methods. SalvarLocalAsync fills all three fields with values taken from
    ''' the written copy. SalvarAPIAsync leaves the path empty and copies size and hash from the
    ''' server reply.
    ''' </summary>
    Public Class ResultadoArquivo
        Public Property VR_DS_Caminho As String = ""
        Public Property VR_NR_Tamanho As Long = 0
        Public Property VR_DS_Hash As String = ""
    End Class

    ''' <summary>
    ''' Private, so callers reach the helpers only as Cls_Arquivo.Method.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the extension with its dot, lowercased, so a path ending in Report.PDF gives ".pdf".
    ''' A null or blank path gives "", and so does a file name with no extension. That "" makes
    ''' MontarCaminhoLocal throw in SalvarLocalAsync and triggers the explicit extension check in
    ''' SalvarAPIAsync.
    ''' </summary>
    Public Shared Function ObterExtensao(ByVal VR_DS_CaminhoArquivo As String) As String
        If String.IsNullOrWhiteSpace(VR_DS_CaminhoArquivo) Then Return ""
        Return IO.Path.GetExtension(VR_DS_CaminhoArquivo).ToLower
    End Function
    ''' <summary>
    ''' Throws instead of returning 0, so a missing file is never mistaken for an empty one during
    ''' the size comparison in SalvarLocalAsync.
    ''' </summary>
    Public Shared Function ObterTamanho(ByVal VR_DS_CaminhoArquivo As String) As Long
        If Not IO.File.Exists(VR_DS_CaminhoArquivo) Then Throw New IO.FileNotFoundException("O ARQUIVO NÃO FOI LOCALIZADO.", VR_DS_CaminhoArquivo)
        Return New IO.FileInfo(VR_DS_CaminhoArquivo).Length
    End Function
    ''' <summary>
    ''' Streams the file through SHA-256, so the whole file is never held in memory. The 32-byte
    ''' digest becomes 64 hex characters with BitConverter's dashes removed. SalvarLocalAsync
    ''' compares two results of this method, so both sides always share the same formatting.
    ''' </summary>
    Public Shared Function CalcularHash(ByVal VR_DS_CaminhoArquivo As String) As String
        If Not IO.File.Exists(VR_DS_CaminhoArquivo) Then Throw New IO.FileNotFoundException("O ARQUIVO NÃO FOI LOCALIZADO.", VR_DS_CaminhoArquivo)
        Using VR_CR_SHA256 As SHA256 = SHA256.Create()
            Using VR_ARQUIVO As FileStream = File.OpenRead(VR_DS_CaminhoArquivo)
                Return BitConverter.ToString(VR_CR_SHA256.ComputeHash(VR_ARQUIVO)).Replace("-", "").ToUpper
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Sets the client's default Authorization header, so every request later sent on that client
    ''' carries the token. It must run before the request is sent. A blank token throws here, before
    ''' any network traffic, and surrounding spaces are trimmed off.
    ''' </summary>
    Private Shared Sub ConfigurarTokenAPI(ByVal VR_CLIENTE As HttpClient, ByVal VR_DS_TOKEN_API As String)
        If String.IsNullOrWhiteSpace(VR_DS_TOKEN_API) Then
            Throw New Exception("TOKEN DA API NÃO INFORMADO.")
        End If
        VR_CLIENTE.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", VR_DS_TOKEN_API.Trim)
    End Sub
    ''' <summary>
    ''' Uses the response body as the message when there is one. Trim(""""c) strips quote characters
    ''' from both ends, so a body that is a JSON string reads as bare text. An empty body falls back
    ''' to the status, so a 404 with reason Not Found becomes "A API RETORNOU O ERRO 404 - Not
    ''' Found.".
    ''' </summary>
    Private Shared Function ObterMensagemErroAPI(ByVal VR_RESPOSTA As HttpResponseMessage, ByVal VR_DS_CONTEUDO As String) As String
        If Not String.IsNullOrWhiteSpace(VR_DS_CONTEUDO) Then
            Return VR_DS_CONTEUDO.Trim(""""c)
        End If
        Return "A API RETORNOU O ERRO " & CInt(VR_RESPOSTA.StatusCode).ToString & " - " & VR_RESPOSTA.ReasonPhrase & "."
    End Function

    ''' <summary>
    ''' One folder per year and month of the inclusion date. The format "yyyyMM" pads the month to
    ''' two digits, and day and time are ignored, so every file included in the same month shares a
    ''' folder.
    ''' </summary>
    Public Shared Function MontarPastaLocal(ByVal VR_DS_PASTA_RAIZ As String, ByVal VR_DT_INCLU As Date) As String
        If String.IsNullOrWhiteSpace(VR_DS_PASTA_RAIZ) Then
            Throw New Exception("A PASTA RAIZ NÃO FOI INFORMADA.")
        End If
        Return IO.Path.Combine(VR_DS_PASTA_RAIZ, VR_DT_INCLU.ToString("yyyyMM"))
    End Function
    ''' <summary>
    ''' Builds root\yyyyMM\ID.ext. For ID 42 with extension "PDF" the file name is "42.pdf", and
    ''' ".pdf" gives the same name. An ID of zero or less, a blank extension, or a blank root
    ''' (through MontarPastaLocal) throws.
    ''' </summary>
    Public Shared Function MontarCaminhoLocal(ByVal VR_DS_PASTA_RAIZ As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String) As String
        If VR_ID_ARQUIVO <= 0 Then
            Throw New Exception("O ID DO ARQUIVO É INVÁLIDO.")
        End If
        If String.IsNullOrWhiteSpace(VR_DS_EXTEN) Then
            Throw New Exception("A EXTENSÃO DO ARQUIVO NÃO FOI INFORMADA.")
        End If
        ' Adds the leading dot when missing, so stored extensions with or without the dot resolve
        ' to the same path.
        If Not VR_DS_EXTEN.StartsWith(".") Then VR_DS_EXTEN = "." & VR_DS_EXTEN
        Return IO.Path.Combine(MontarPastaLocal(VR_DS_PASTA_RAIZ, VR_DT_INCLU), VR_ID_ARQUIVO.ToString & VR_DS_EXTEN.ToLower)
    End Function
    ''' <summary>
    ''' Tests only whether the file is present. Invalid ID, extension or root still throw here
    ''' instead of returning False.
    ''' </summary>
    Public Shared Function ExisteLocal(ByVal VR_DS_PASTA_RAIZ As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String) As Boolean
        Return IO.File.Exists(MontarCaminhoLocal(VR_DS_PASTA_RAIZ, VR_DT_INCLU, VR_ID_ARQUIVO, VR_DS_EXTEN))
    End Function
    ''' <summary>
    ''' Checks for the file first, so the caller gets a FileNotFoundException naming the full path
    ''' instead of whatever the opener would raise.
    ''' </summary>
    Public Shared Sub AbrirLocal(ByVal VR_DS_PASTA_RAIZ As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String)
        Dim VR_DS_CAMINHO As String = MontarCaminhoLocal(VR_DS_PASTA_RAIZ, VR_DT_INCLU, VR_ID_ARQUIVO, VR_DS_EXTEN)
        If Not IO.File.Exists(VR_DS_CAMINHO) Then
            Throw New FileNotFoundException("O ARQUIVO NÃO FOI LOCALIZADO.", VR_DS_CAMINHO)
        End If
        ' The document opens in its associated program (Mod_BD.Abrir).
        Mod_BD.Abrir(VR_DS_CAMINHO)
    End Sub
    ''' <summary>
    ''' File.Delete does not complain when the file is absent, so the explicit check makes deleting
    ''' a missing file an error the caller can see.
    ''' </summary>
    Public Shared Sub ExcluirLocal(ByVal VR_DS_PASTA_RAIZ As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String)
        Dim VR_DS_CAMINHO As String = MontarCaminhoLocal(VR_DS_PASTA_RAIZ, VR_DT_INCLU, VR_ID_ARQUIVO, VR_DS_EXTEN)
        If Not IO.File.Exists(VR_DS_CAMINHO) Then Throw New FileNotFoundException("O ARQUIVO NÃO FOI LOCALIZADO.", VR_DS_CAMINHO)
        IO.File.Delete(VR_DS_CAMINHO)
    End Sub
    ''' <summary>
    ''' Image.FromStream needs its stream open for the image's whole lifetime. Copying into a new
    ''' Bitmap gives an image that no longer depends on the stream, so the file handle closes at
    ''' once and the file stays free to be replaced or deleted. FileShare.ReadWrite lets the read
    ''' succeed while another process has the file open for writing.
    ''' </summary>
    Private Shared Function CarregarImagemSemBloquear(ByVal VR_DS_CAMINHO As String) As Image
        Using VR_FLUXO As New IO.FileStream(VR_DS_CAMINHO, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using VR_IMAGEM_ORIGINAL As Image = Image.FromStream(VR_FLUXO)
                Return New Bitmap(VR_IMAGEM_ORIGINAL)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Loads the new image before touching the control, so a failed load or a missing file leaves
    ''' the current picture in place.
    ''' </summary>
    Public Shared Sub MostrarImgLocal(ByVal VR_PB_ITEM As PictureBox, ByVal VR_DS_PASTA_RAIZ As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String)
        Dim VR_DS_CAMINHO As String = MontarCaminhoLocal(VR_DS_PASTA_RAIZ, VR_DT_INCLU, VR_ID_ARQUIVO, VR_DS_EXTEN)
        If Not IO.File.Exists(VR_DS_CAMINHO) Then Throw New FileNotFoundException("O ARQUIVO NÃO FOI LOCALIZADO.", VR_DS_CAMINHO)
        Dim VR_IMAGEM As Image = CarregarImagemSemBloquear(VR_DS_CAMINHO)
        Dim VR_IMAGEM_ANTERIOR As Image = VR_PB_ITEM.Image
        ' The control is cleared before the old image is disposed, so it is never left pointing at
        ' a disposed image.
        VR_PB_ITEM.Image = Nothing
        If VR_IMAGEM_ANTERIOR IsNot Nothing Then VR_IMAGEM_ANTERIOR.Dispose()
        ' Zoom scales the picture to fit the box and keeps its aspect ratio.
        VR_PB_ITEM.SizeMode = PictureBoxSizeMode.Zoom
        VR_PB_ITEM.Image = VR_IMAGEM
    End Sub
    ''' <summary>
    ''' Downloads into a per-ID folder under the user's temp path and then opens that copy. Each
    ''' call downloads again, and BaixarAPIAsync overwrites with FileMode.Create. MostrarImgAPIAsync
    ''' builds the same temp path, so both methods share one cached file per ID.
    ''' </summary>
    Public Shared Async Function AbrirAPIAsync(ByVal VR_DS_URL_API As String, ByVal VR_DS_TOKEN_API As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String, ByVal VR_PROGRESSO As IProgress(Of Integer)) As Task
        If String.IsNullOrWhiteSpace(VR_DS_EXTEN) Then
            Throw New Exception("A EXTENSÃO DO ARQUIVO NÃO FOI INFORMADA.")
        End If

        If Not VR_DS_EXTEN.StartsWith(".") Then
            VR_DS_EXTEN = "." & VR_DS_EXTEN
        End If

        Dim VR_DS_PASTA_TEMP As String = IO.Path.Combine(
            IO.Path.GetTempPath(),
            "A3Empresarial",
            "Arquivos",
            VR_ID_ARQUIVO.ToString
        )

        ' CreateDirectory does nothing when the folder already exists, so calling it on each
        ' request is harmless.
        IO.Directory.CreateDirectory(VR_DS_PASTA_TEMP)

        Dim VR_DS_CAMINHO_TEMP As String = IO.Path.Combine(
            VR_DS_PASTA_TEMP,
            VR_ID_ARQUIVO.ToString & VR_DS_EXTEN.ToLower
        )

        ' BaixarAPIAsync validates the URL, ID and extension, so this method checks only the
        ' extension it needs for the file name.
        Await BaixarAPIAsync(
            VR_DS_URL_API,
            VR_DS_TOKEN_API,
            VR_DT_INCLU,
            VR_ID_ARQUIVO,
            VR_DS_EXTEN,
            VR_DS_CAMINHO_TEMP,
            VR_PROGRESSO
        )

        Mod_BD.Abrir(VR_DS_CAMINHO_TEMP)
    End Function
    ''' <summary>
    ''' Asks the API to delete the stored file, with the same query parameters that the download and
    ''' existence calls use. The body is discarded on success.
    ''' </summary>
    Public Shared Async Function ExcluirAPIAsync(ByVal VR_DS_URL_API As String, ByVal VR_DS_TOKEN_API As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String) As Task
        If String.IsNullOrWhiteSpace(VR_DS_URL_API) Then
            Throw New Exception("A URL DA API NÃO FOI INFORMADA.")
        End If
        If VR_ID_ARQUIVO <= 0 Then
            Throw New Exception("O ID DO ARQUIVO É INVÁLIDO.")
        End If
        If String.IsNullOrWhiteSpace(VR_DS_EXTEN) Then
            Throw New Exception("A EXTENSÃO DO ARQUIVO NÃO FOI INFORMADA.")
        End If
        ' Trims the trailing slash, so a base URL with or without one produces the same endpoint
        ' URL instead of a double slash.
        VR_DS_URL_API = VR_DS_URL_API.Trim.TrimEnd("/"c)
        ' The date is sent to the second, and EscapeDataString encodes its colons. It must match
        ' the value sent by SalvarAPIAsync, which uses the same format, or the server will not
        ' find the file.
        Dim VR_DS_URL_EXCLUIR As String = VR_DS_URL_API & "/api/arquivos/excluir" _
                                    & "?VR_DT_INCLU=" & Uri.EscapeDataString(VR_DT_INCLU.ToString("yyyy-MM-ddTHH:mm:ss")) _
                                    & "&VR_ID_ARQUIVO=" & VR_ID_ARQUIVO.ToString() _
                                    & "&VR_DS_EXTEN=" & Uri.EscapeDataString(VR_DS_EXTEN)

        Using VR_CLIENTE_HTTP As New HttpClient()
            ' A short timeout suits this call, which carries no file data. The upload and download
            ' calls allow 30 minutes.
            VR_CLIENTE_HTTP.Timeout = TimeSpan.FromSeconds(30)

            ConfigurarTokenAPI(VR_CLIENTE_HTTP, VR_DS_TOKEN_API)

            Using VR_RESPOSTA As HttpResponseMessage = Await VR_CLIENTE_HTTP.DeleteAsync(VR_DS_URL_EXCLUIR)
                ' The body is read before the status check, so an error reply can supply its own
                ' text to the exception.
                Dim VR_DS_CONTEUDO As String = Await VR_RESPOSTA.Content.ReadAsStringAsync()

                If Not VR_RESPOSTA.IsSuccessStatusCode Then
                    Throw New Exception(ObterMensagemErroAPI(VR_RESPOSTA, VR_DS_CONTEUDO))
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Copies a source file into the local tree under the given ID. It then checks size and SHA-256
    ''' against the source, and deletes the copy on any mismatch, so a file kept under this ID
    ''' always equals the original.
    ''' </summary>
    Public Shared Async Function SalvarLocalAsync(ByVal VR_DS_ARQUIVO_ORIGEM As String, ByVal VR_DS_PASTA_RAIZ As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_PROGRESSO As IProgress(Of Integer)) As Task(Of ResultadoArquivo)
        If String.IsNullOrWhiteSpace(VR_DS_ARQUIVO_ORIGEM) Then
            Throw New Exception("O ARQUIVO DE ORIGEM NÃO FOI INFORMADO.")
        End If
        If Not IO.File.Exists(VR_DS_ARQUIVO_ORIGEM) Then
            Throw New IO.FileNotFoundException("O ARQUIVO DE ORIGEM NÃO FOI LOCALIZADO.", VR_DS_ARQUIVO_ORIGEM)
        End If
        Dim VR_DS_EXTEN As String = ObterExtensao(VR_DS_ARQUIVO_ORIGEM)
        Dim VR_DS_CAMINHO_DESTINO As String = MontarCaminhoLocal(VR_DS_PASTA_RAIZ, VR_DT_INCLU, VR_ID_ARQUIVO, VR_DS_EXTEN)
        ' The year-month folder is created first, because the copy opens the destination with
        ' CreateNew, which needs the folder to exist.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(VR_DS_CAMINHO_DESTINO))
        ' Refuses to overwrite. An existing file under this ID stops the save before any byte is
        ' copied.
        If IO.File.Exists(VR_DS_CAMINHO_DESTINO) Then
            Throw New IO.IOException("JÁ EXISTE UM ARQUIVO FÍSICO COM O ID " & VR_ID_ARQUIVO.ToString & ".")
        End If
        ' Size and hash are taken from the source before copying and compared with the destination
        ' afterwards.
        Dim VR_NR_TAMANHO As Long = ObterTamanho(VR_DS_ARQUIVO_ORIGEM)
        Dim VR_DS_HASH As String = CalcularHash(VR_DS_ARQUIVO_ORIGEM)
        Try
            Await CopiarArquivoLocalAsync(VR_DS_ARQUIVO_ORIGEM, VR_DS_CAMINHO_DESTINO, VR_PROGRESSO)
        Catch
            ' A copy that stops partway leaves no partial file under this ID.
            If IO.File.Exists(VR_DS_CAMINHO_DESTINO) Then IO.File.Delete(VR_DS_CAMINHO_DESTINO)
            Throw
        End Try
        ' Compares size first because it is cheap; hashing the copy is only worth doing once the
        ' lengths agree.
        Dim VR_NR_TAMANHO_DESTINO As Long = ObterTamanho(VR_DS_CAMINHO_DESTINO)
        If VR_NR_TAMANHO <> VR_NR_TAMANHO_DESTINO Then
            If IO.File.Exists(VR_DS_CAMINHO_DESTINO) Then
                IO.File.Delete(VR_DS_CAMINHO_DESTINO)
            End If
            Throw New Exception("O TAMANHO DO ARQUIVO GRAVADO É DIFERENTE DO ARQUIVO ORIGINAL.")
        End If
        ' Same length but different bytes is caught here. The copy is removed, so no corrupt file
        ' stays under this ID.
        Dim VR_DS_HASH_DESTINO As String = CalcularHash(VR_DS_CAMINHO_DESTINO)
        If VR_DS_HASH <> VR_DS_HASH_DESTINO Then
            If IO.File.Exists(VR_DS_CAMINHO_DESTINO) Then
                IO.File.Delete(VR_DS_CAMINHO_DESTINO)
            End If

            Throw New Exception("O ARQUIVO GRAVADO NÃO É IGUAL AO ARQUIVO ORIGINAL.")
        End If
        ' Returns the values measured on the written copy, which by now equal the source's.
        Return New ResultadoArquivo() With {
            .VR_DS_Caminho = VR_DS_CAMINHO_DESTINO,
            .VR_NR_Tamanho = VR_NR_TAMANHO_DESTINO,
            .VR_DS_Hash = VR_DS_HASH_DESTINO
        }
    End Function
    ''' <summary>
    ''' Uploads the file as multipart form data with its date, ID and extension. It returns the size
    ''' and hash the server reports, not values computed here.
    ''' </summary>
    Public Shared Async Function SalvarAPIAsync(ByVal VR_DS_ARQUIVO_ORIGEM As String, ByVal VR_DS_URL_API As String, ByVal VR_DS_TOKEN_API As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_PROGRESSO As IProgress(Of Integer)) As Task(Of ResultadoArquivo)
        If String.IsNullOrWhiteSpace(VR_DS_ARQUIVO_ORIGEM) Then Throw New Exception("O ARQUIVO DE ORIGEM NÃO FOI INFORMADO.")
        If Not IO.File.Exists(VR_DS_ARQUIVO_ORIGEM) Then Throw New FileNotFoundException("O ARQUIVO DE ORIGEM NÃO FOI LOCALIZADO.", VR_DS_ARQUIVO_ORIGEM)
        If String.IsNullOrWhiteSpace(VR_DS_URL_API) Then Throw New Exception("A URL DA API NÃO FOI INFORMADA.")
        If VR_ID_ARQUIVO <= 0 Then Throw New Exception("O ID DO ARQUIVO É INVÁLIDO.")
        VR_DS_URL_API = VR_DS_URL_API.Trim.TrimEnd("/"c)
        Dim VR_DS_EXTEN As String = ObterExtensao(VR_DS_ARQUIVO_ORIGEM)
        Dim VR_TAMANHO_ARQUIVO As Long = ObterTamanho(VR_DS_ARQUIVO_ORIGEM)
        ' The server receives the extension as a form field, so a file with no extension is
        ' rejected before the connection opens.
        If String.IsNullOrWhiteSpace(VR_DS_EXTEN) Then Throw New Exception("NÃO FOI POSSÍVEL IDENTIFICAR A EXTENSÃO DO ARQUIVO.")
        ' Reports 0 at the start, so a progress display resets before the first block is sent.
        If VR_PROGRESSO IsNot Nothing Then VR_PROGRESSO.Report(0)
        Using VR_CLIENTE_HTTP As New HttpClient()
            VR_CLIENTE_HTTP.Timeout = TimeSpan.FromMinutes(30)
            ConfigurarTokenAPI(VR_CLIENTE_HTTP, VR_DS_TOKEN_API)
            Using VR_CONTEUDO As New MultipartFormDataContent()
                ' FileShare.Read lets other readers open the file during the upload while blocking
                ' writers. The 1 MiB buffer matches the block size used by the progress wrapper.
                Using VR_ARQUIVO As New FileStream(VR_DS_ARQUIVO_ORIGEM, FileMode.Open, FileAccess.Read, FileShare.Read, 1048576, useAsync:=True)
                    ' Wraps the stream, so progress counts bytes actually written to the request
                    ' body.
                    Dim VR_CONTEUDO_ARQUIVO As New ConteudoArquivoProgresso(VR_ARQUIVO, VR_TAMANHO_ARQUIVO, VR_PROGRESSO)
                    VR_CONTEUDO_ARQUIVO.Headers.ContentType = New MediaTypeHeaderValue("application/octet-stream")
                    ' The part names are the field names the endpoint reads. The file part also
                    ' carries the original file name.
                    VR_CONTEUDO.Add(VR_CONTEUDO_ARQUIVO, "VR_ARQUIVO", IO.Path.GetFileName(VR_DS_ARQUIVO_ORIGEM))
                    ' Same date format as the query strings of the download, existence and delete
                    ' calls, so the server can later find this file by those values.
                    VR_CONTEUDO.Add(New StringContent(VR_DT_INCLU.ToString("yyyy-MM-ddTHH:mm:ss")), "VR_DT_INCLU")
                    VR_CONTEUDO.Add(New StringContent(VR_ID_ARQUIVO.ToString), "VR_ID_ARQUIVO")
                    VR_CONTEUDO.Add(New StringContent(VR_DS_EXTEN), "VR_DS_EXTEN")
                    Using VR_RESPOSTA As HttpResponseMessage = Await VR_CLIENTE_HTTP.PostAsync(VR_DS_URL_API & "/api/arquivos/enviar", VR_CONTEUDO)
                        Dim VR_DS_CONTEUDO As String = Await VR_RESPOSTA.Content.ReadAsStringAsync()
                        If Not VR_RESPOSTA.IsSuccessStatusCode Then Throw New Exception(ObterMensagemErroAPI(VR_RESPOSTA, VR_DS_CONTEUDO))
                        ' Case-insensitive matching lets the server's property names differ in
                        ' case from RetornoAPI's.
                        Dim VR_JSON_OPTIONS As New JsonSerializerOptions() With {
                            .PropertyNameCaseInsensitive = True
                        }
                        Dim VR_RETORNO As RetornoAPI = JsonSerializer.Deserialize(Of RetornoAPI)(VR_DS_CONTEUDO, VR_JSON_OPTIONS)
                        ' A body of JSON null deserializes to Nothing and is reported as missing
                        ' data.
                        If VR_RETORNO Is Nothing Then Throw New Exception("A API NÃO RETORNOU OS DADOS DO ARQUIVO.")
                        If VR_PROGRESSO IsNot Nothing Then VR_PROGRESSO.Report(100)
                        ' The path stays empty because the file is stored on the server, not on
                        ' this machine.
                        Return New ResultadoArquivo() With {
                            .VR_DS_Caminho = "",
                            .VR_NR_Tamanho = VR_RETORNO.VR_NR_TAMANHO,
                            .VR_DS_Hash = VR_RETORNO.VR_DS_HASH
                        }
                    End Using
                End Using
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the server's answer on whether the file exists. A non-success status throws instead
    ''' of meaning False.
    ''' </summary>
    Public Shared Async Function ExisteAPIAsync(ByVal VR_DS_URL_API As String, ByVal VR_DS_TOKEN_API As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String) As Task(Of Boolean)
        If String.IsNullOrWhiteSpace(VR_DS_URL_API) Then
            Throw New Exception("A URL DA API NÃO FOI INFORMADA.")
        End If

        If VR_ID_ARQUIVO <= 0 Then
            Throw New Exception("O ID DO ARQUIVO É INVÁLIDO.")
        End If

        If String.IsNullOrWhiteSpace(VR_DS_EXTEN) Then
            Throw New Exception("A EXTENSÃO DO ARQUIVO NÃO FOI INFORMADA.")
        End If

        VR_DS_URL_API =
        VR_DS_URL_API.Trim.TrimEnd("/"c)

        Dim VR_DS_URL_EXISTE As String =
        VR_DS_URL_API &
        "/api/arquivos/existe" _
        & "?VR_DT_INCLU=" & Uri.EscapeDataString(VR_DT_INCLU.ToString("yyyy-MM-ddTHH:mm:ss")) _
        & "&VR_ID_ARQUIVO=" & VR_ID_ARQUIVO.ToString _
        & "&VR_DS_EXTEN=" & Uri.EscapeDataString(VR_DS_EXTEN)

        Using VR_CLIENTE_HTTP As New HttpClient()
            VR_CLIENTE_HTTP.Timeout = TimeSpan.FromSeconds(30)

            ConfigurarTokenAPI(VR_CLIENTE_HTTP, VR_DS_TOKEN_API)

            Using VR_RESPOSTA As HttpResponseMessage =
            Await VR_CLIENTE_HTTP.GetAsync(VR_DS_URL_EXISTE)

                Dim VR_DS_CONTEUDO As String =
                Await VR_RESPOSTA.Content.ReadAsStringAsync()

                If Not VR_RESPOSTA.IsSuccessStatusCode Then
                    Throw New Exception(
                    ObterMensagemErroAPI(VR_RESPOSTA, VR_DS_CONTEUDO)
                )
                End If

                ' Boolean.Parse accepts true or false in any case, with surrounding spaces. Any
                ' other body, such as a JSON object, throws a FormatException.
                Return Boolean.Parse(VR_DS_CONTEUDO)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Copies a stored file to a location the caller chooses and returns that path.
    ''' CopiarArquivoLocalAsync opens the destination with CreateNew, so an existing destination
    ''' file makes this throw an IOException. A bare file name has an empty folder part, so no
    ''' folder is created.
    ''' </summary>
    Public Shared Async Function BaixarLocalAsync(ByVal VR_DS_PASTA_RAIZ As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String, ByVal VR_DS_DESTINO As String, ByVal VR_PROGRESSO As IProgress(Of Integer)) As Task(Of String)
        Dim VR_DS_CAMINHO_ORIGEM As String = MontarCaminhoLocal(VR_DS_PASTA_RAIZ, VR_DT_INCLU, VR_ID_ARQUIVO, VR_DS_EXTEN)
        If Not IO.File.Exists(VR_DS_CAMINHO_ORIGEM) Then
            Throw New IO.FileNotFoundException("O ARQUIVO NÃO FOI LOCALIZADO.", VR_DS_CAMINHO_ORIGEM)
        End If
        Dim VR_DS_PASTA_DESTINO As String = IO.Path.GetDirectoryName(VR_DS_DESTINO)
        If Not String.IsNullOrWhiteSpace(VR_DS_PASTA_DESTINO) AndAlso Not IO.Directory.Exists(VR_DS_PASTA_DESTINO) Then
            IO.Directory.CreateDirectory(VR_DS_PASTA_DESTINO)
        End If
        Await CopiarArquivoLocalAsync(VR_DS_CAMINHO_ORIGEM, VR_DS_DESTINO, VR_PROGRESSO)
        Return VR_DS_DESTINO
    End Function
    ''' <summary>
    ''' Streams a stored file from the API to a destination path and returns that path.
    ''' AbrirAPIAsync and MostrarImgAPIAsync use it to fill their temp cache.
    ''' </summary>
    Public Shared Async Function BaixarAPIAsync(ByVal VR_DS_URL_API As String, ByVal VR_DS_TOKEN_API As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String, ByVal VR_DS_DESTINO As String, ByVal VR_PROGRESSO As IProgress(Of Integer)) As Task(Of String)
        If String.IsNullOrWhiteSpace(VR_DS_URL_API) Then Throw New Exception("A URL DA API NÃO FOI INFORMADA.")
        If String.IsNullOrWhiteSpace(VR_DS_DESTINO) Then Throw New Exception("O DESTINO DO ARQUIVO NÃO FOI INFORMADO.")
        If VR_ID_ARQUIVO <= 0 Then Throw New Exception("O ID DO ARQUIVO É INVÁLIDO.")
        If String.IsNullOrWhiteSpace(VR_DS_EXTEN) Then Throw New Exception("A EXTENSÃO DO ARQUIVO NÃO FOI INFORMADA.")
        VR_DS_URL_API = VR_DS_URL_API.Trim.TrimEnd("/"c)
        Dim VR_DS_URL_BAIXAR As String = VR_DS_URL_API & "/api/arquivos/baixar" _
                                     & "?VR_DT_INCLU=" & Uri.EscapeDataString(VR_DT_INCLU.ToString("yyyy-MM-ddTHH:mm:ss")) _
                                     & "&VR_ID_ARQUIVO=" & VR_ID_ARQUIVO.ToString _
                                     & "&VR_DS_EXTEN=" & Uri.EscapeDataString(VR_DS_EXTEN)
        Using VR_CLIENTE_HTTP As New HttpClient()
            VR_CLIENTE_HTTP.Timeout = TimeSpan.FromMinutes(30)
            ConfigurarTokenAPI(VR_CLIENTE_HTTP, VR_DS_TOKEN_API)
            ' ResponseHeadersRead returns as soon as the headers arrive, so the body is streamed
            ' to disk instead of being buffered whole in memory.
            Using VR_RESPOSTA As HttpResponseMessage = Await VR_CLIENTE_HTTP.GetAsync(VR_DS_URL_BAIXAR, HttpCompletionOption.ResponseHeadersRead)
                If Not VR_RESPOSTA.IsSuccessStatusCode Then
                    ' The body is read only on failure, to build the error message. On success the
                    ' stream below consumes it.
                    Dim VR_DS_CONTEUDO As String = Await VR_RESPOSTA.Content.ReadAsStringAsync()
                    Throw New Exception(ObterMensagemErroAPI(VR_RESPOSTA, VR_DS_CONTEUDO))
                End If
                ' Content-Length is optional. When it is absent the total is 0, which suppresses
                ' the per-block percentages, and only the final 100 is reported.
                Dim VR_TAMANHO_TOTAL As Long = If(VR_RESPOSTA.Content.Headers.ContentLength, 0)
                Dim VR_DS_PASTA_DESTINO As String = IO.Path.GetDirectoryName(VR_DS_DESTINO)
                If Not String.IsNullOrWhiteSpace(VR_DS_PASTA_DESTINO) AndAlso Not IO.Directory.Exists(VR_DS_PASTA_DESTINO) Then
                    IO.Directory.CreateDirectory(VR_DS_PASTA_DESTINO)
                End If
                Using VR_FLUXO_API As System.IO.Stream = Await VR_RESPOSTA.Content.ReadAsStreamAsync()
                    ' FileMode.Create overwrites an existing file, so the temp cache used by the
                    ' open and display methods is refreshed by each download.
                    Using VR_FLUXO_DESTINO As New FileStream(VR_DS_DESTINO, FileMode.Create, FileAccess.Write, FileShare.None, 1048576, useAsync:=True)
                        Dim VR_BUFFER(1048576 - 1) As Byte
                        Dim VR_TAMANHO_LIDO As Integer
                        Dim VR_TAMANHO_COPIADO As Long = 0
                        Do
                            VR_TAMANHO_LIDO = Await VR_FLUXO_API.ReadAsync(VR_BUFFER, 0, VR_BUFFER.Length)
                            If VR_TAMANHO_LIDO = 0 Then Exit Do
                            Await VR_FLUXO_DESTINO.WriteAsync(VR_BUFFER, 0, VR_TAMANHO_LIDO)
                            VR_TAMANHO_COPIADO += VR_TAMANHO_LIDO
                            If VR_PROGRESSO IsNot Nothing AndAlso VR_TAMANHO_TOTAL > 0 Then
                                ' Long arithmetic before integer division. For example, 3,145,728
                                ' bytes copied of 4,194,304 gives 314,572,800 \ 4,194,304 = 75.
                                VR_PROGRESSO.Report(VR_TAMANHO_COPIADO * 100 \ VR_TAMANHO_TOTAL)
                            End If
                        Loop
                    End Using
                End Using
            End Using
        End Using
        ' Sent even when no per-block percentages were reported, so progress always ends at 100 on
        ' success.
        If VR_PROGRESSO IsNot Nothing Then
            VR_PROGRESSO.Report(100)
        End If
        Return VR_DS_DESTINO
    End Function
    ''' <summary>
    ''' Block copy shared by SalvarLocalAsync and BaixarLocalAsync. CreateNew makes it fail rather
    ''' than overwrite an existing destination.
    ''' </summary>
    Private Shared Async Function CopiarArquivoLocalAsync(ByVal VR_DS_ORIGEM As String, ByVal VR_DS_DESTINO As String, ByVal VR_PROGRESSO As IProgress(Of Integer)) As Task
        Using VR_ARQUIVO_ORIGEM As New FileStream(VR_DS_ORIGEM, FileMode.Open, FileAccess.Read, FileShare.Read, 1048576, useAsync:=True)
            Using VR_ARQUIVO_DESTINO As New FileStream(VR_DS_DESTINO, FileMode.CreateNew, FileAccess.Write, FileShare.None, 1048576, useAsync:=True)
                Dim VR_BUFFER(1048576 - 1) As Byte
                Dim VR_TAMANHO_LIDO As Integer
                ' The total is the source length when the file is opened. A zero-length source
                ' reports no per-block percentages and only the final 100.
                Dim VR_TAMANHO_TOTAL As Long = VR_ARQUIVO_ORIGEM.Length
                Dim VR_TAMANHO_COPIADO As Long = 0
                Do
                    VR_TAMANHO_LIDO = Await VR_ARQUIVO_ORIGEM.ReadAsync(VR_BUFFER, 0, VR_BUFFER.Length)
                    If VR_TAMANHO_LIDO = 0 Then
                        Exit Do
                    End If
                    Await VR_ARQUIVO_DESTINO.WriteAsync(VR_BUFFER, 0, VR_TAMANHO_LIDO)
                    VR_TAMANHO_COPIADO += VR_TAMANHO_LIDO

                    If VR_PROGRESSO IsNot Nothing Then
                        If VR_TAMANHO_TOTAL > 0 Then
                            ' Integer division rounds down: 1 byte copied of 3 reports 33, and
                            ' only the last block reaches 100.
                            VR_PROGRESSO.Report(VR_TAMANHO_COPIADO * 100 \ VR_TAMANHO_TOTAL)
                        End If
                    End If
                Loop
            End Using
        End Using
        If VR_PROGRESSO IsNot Nothing Then
            VR_PROGRESSO.Report(100)
        End If
    End Function
    ''' <summary>
    ''' Looks up an active file row and the storage settings, then opens the file from the API or
    ''' from the local folder. The database calls here are synchronous; only the API branch awaits.
    ''' </summary>
    Public Shared Async Function AbrirArquivoPorID(ByVal VR_ID_ARQUIVO As Integer) As Task
        If VR_ID_ARQUIVO <= 0 Then
            Throw New Exception("O ID DO ARQUIVO É INVÁLIDO.")
        End If
        Dim VR_DT_INCLU As Date
        Dim VR_DS_EXTEN As String = ""
        Dim VR_IN_CONFAPI As Boolean = False
        Dim VR_DS_URLAPI As String = ""
        Dim VR_DS_TOKEN_API As String = ""
        Dim VR_IN_CONFPASTALOCAL As Boolean = False
        Dim VR_DS_PASTARAIZ As String = ""
        '---------------------------------------------------------------------------------------------------------------------------------------

        Using VR_CS_BD As New SqlConnection(VR_GB_DS_ConexaoBD)
            ' Both queries share this connection. Each reader is disposed before the next command
            ' runs, since a connection without multiple active result sets allows one open reader
            ' at a time.
            VR_CS_BD.Open()
            ' Only rows with status 'A' count as active. Any other status is treated as not found.
            Using VR_CM_ARQ As New SqlCommand(
            "SELECT DT_Inclu, DS_Exten " &
            "FROM GA_Arquivos " &
            "WHERE ID_Arquivo = @VR_ID_ARQUIVO " &
            "AND ST_Arquivo = 'A'",
            VR_CS_BD
        )
                VR_CM_ARQ.Parameters.Add("@VR_ID_ARQUIVO", SqlDbType.Int).Value = VR_ID_ARQUIVO
                Using VR_DR_ARQ As SqlDataReader = VR_CM_ARQ.ExecuteReader()
                    If VR_DR_ARQ.Read() Then
                        ' DT_Inclu is the value that MontarPastaLocal and the API query strings
                        ' use to locate the file, so it must be the date the file was saved with.
                        VR_DT_INCLU = CDate(VR_DR_ARQ("DT_Inclu"))
                        VR_DS_EXTEN = VR_DR_ARQ("DS_Exten").ToString
                    Else
                        Throw New Exception("ARQUIVO NÃO LOCALIZADO OU NÃO ESTÁ ATIVO.")
                    End If
                End Using
            End Using
            ' Reads a single configuration row. A missing row throws, and no storage branch is
            ' attempted.
            Using VR_CM_GA As New SqlCommand(
            "SELECT TOP 1 IN_ConfAPI, DS_URLAPI, DS_TokenAPI, IN_ConfPastaLocal, DS_PastaRaiz " &
            "FROM GA_Config",
            VR_CS_BD
        )
                Using VR_DR_GA As SqlDataReader = VR_CM_GA.ExecuteReader()
                    If VR_DR_GA.Read() Then
                        ' A NULL flag counts as False and a NULL text column as "", so unset
                        ' columns fall through to the checks below instead of raising cast errors.
                        VR_IN_CONFAPI = Not IsDBNull(VR_DR_GA("IN_ConfAPI")) AndAlso CBool(VR_DR_GA("IN_ConfAPI"))
                        VR_DS_URLAPI = If(IsDBNull(VR_DR_GA("DS_URLAPI")), "", VR_DR_GA("DS_URLAPI").ToString.Trim)
                        VR_DS_TOKEN_API = If(IsDBNull(VR_DR_GA("DS_TokenAPI")), "", VR_DR_GA("DS_TokenAPI").ToString.Trim)
                        VR_IN_CONFPASTALOCAL = Not IsDBNull(VR_DR_GA("IN_ConfPastaLocal")) AndAlso CBool(VR_DR_GA("IN_ConfPastaLocal"))
                        VR_DS_PASTARAIZ = If(IsDBNull(VR_DR_GA("DS_PastaRaiz")), "", VR_DR_GA("DS_PastaRaiz").ToString.Trim)
                    Else
                        Throw New Exception("A CONFIGURAÇÃO DE ARQUIVOS NÃO FOI LOCALIZADA.")
                    End If
                End Using
            End Using
        End Using
        '---------------------------------------------------------------------------------------------------------------------------------------
        Dim VR_PROGRESSO As New Progress(Of Integer)()

        ' The API takes precedence: when both flags are set, the local folder is not used. With
        ' neither flag set the method throws. The Progress object has no handler attached here, so
        ' its reports are not shown.
        If VR_IN_CONFAPI Then

            If String.IsNullOrWhiteSpace(VR_DS_URLAPI) Then
                Throw New Exception("A URL DA API NÃO ESTÁ CONFIGURADA.")
            End If

            If String.IsNullOrWhiteSpace(VR_DS_TOKEN_API) Then
                Throw New Exception("O TOKEN DA API NÃO ESTÁ CONFIGURADO.")
            End If

            ' The URL and token have been checked non-blank just above, so failures from here on
            ' come from the download or the opener.
            Await AbrirAPIAsync(
            VR_DS_URLAPI,
            VR_DS_TOKEN_API,
            VR_DT_INCLU,
            VR_ID_ARQUIVO,
            VR_DS_EXTEN,
            VR_PROGRESSO
        )
            '---------------------------------------------------------------------------------------------------------------------------------------
        ElseIf VR_IN_CONFPASTALOCAL Then
            If String.IsNullOrWhiteSpace(VR_DS_PASTARAIZ) Then
                Throw New Exception("A PASTA RAIZ LOCAL NÃO ESTÁ CONFIGURADA.")
            End If

            ' AbrirLocal is synchronous, so on this branch the method completes without awaiting.
            AbrirLocal(VR_DS_PASTARAIZ, VR_DT_INCLU, VR_ID_ARQUIVO, VR_DS_EXTEN)
        Else
            Throw New Exception("NENHUM TIPO DE ARMAZENAMENTO ESTÁ CONFIGURADO.")
        End If
    End Function
    ''' <summary>
    ''' Same lookup and routing as AbrirArquivoPorID, using async database calls, but the result is
    ''' shown in a PictureBox. Awaits resume on the captured synchronization context, so when the
    ''' call starts on the UI thread, the control is updated on that thread.
    ''' </summary>
    Public Shared Async Function MostrarArquivoPorID(ByVal VR_PB_ITEM As PictureBox, ByVal VR_ID_ARQUIVO As Integer) As Task
        If VR_ID_ARQUIVO <= 0 Then
            Throw New Exception("O ID DO ARQUIVO É INVÁLIDO.")
        End If

        Dim VR_DT_INCLU As Date
        Dim VR_DS_EXTEN As String = ""

        Dim VR_IN_CONFAPI As Boolean = False
        Dim VR_DS_URLAPI As String = ""
        Dim VR_DS_TOKEN_API As String = ""

        Dim VR_IN_CONFPASTALOCAL As Boolean = False
        Dim VR_DS_PASTARAIZ As String = ""

        Using VR_CS_BD As New SqlConnection(VR_GB_DS_ConexaoBD)
            ' OpenAsync and ExecuteReaderAsync keep the calling thread free while the queries run.
            Await VR_CS_BD.OpenAsync()

            Using VR_CM_ARQ As New SqlCommand(
            "SELECT DT_Inclu, DS_Exten " &
            "FROM GA_Arquivos " &
            "WHERE ID_Arquivo = @VR_ID_ARQUIVO " &
            "AND ST_Arquivo = 'A'",
            VR_CS_BD
        )
                VR_CM_ARQ.Parameters.Add("@VR_ID_ARQUIVO", SqlDbType.Int).Value = VR_ID_ARQUIVO

                Using VR_DR_ARQ As SqlDataReader = Await VR_CM_ARQ.ExecuteReaderAsync()
                    If Await VR_DR_ARQ.ReadAsync() Then
                        VR_DT_INCLU = CDate(VR_DR_ARQ("DT_Inclu"))
                        VR_DS_EXTEN = VR_DR_ARQ("DS_Exten").ToString
                    Else
                        Throw New Exception("ARQUIVO NÃO LOCALIZADO OU NÃO ESTÁ ATIVO.")
                    End If
                End Using
            End Using

            Using VR_CM_CONFIG As New SqlCommand(
            "SELECT TOP 1 IN_ConfAPI, DS_URLAPI, DS_TokenAPI, IN_ConfPastaLocal, DS_PastaRaiz " &
            "FROM GA_Config",
            VR_CS_BD
        )

                Using VR_DR_CONFIG As SqlDataReader = Await VR_CM_CONFIG.ExecuteReaderAsync()
                    If Await VR_DR_CONFIG.ReadAsync() Then
                        VR_IN_CONFAPI = Not IsDBNull(VR_DR_CONFIG("IN_ConfAPI")) AndAlso CBool(VR_DR_CONFIG("IN_ConfAPI"))
                        VR_DS_URLAPI = If(IsDBNull(VR_DR_CONFIG("DS_URLAPI")), "", VR_DR_CONFIG("DS_URLAPI").ToString.Trim)
                        VR_DS_TOKEN_API = If(IsDBNull(VR_DR_CONFIG("DS_TokenAPI")), "", VR_DR_CONFIG("DS_TokenAPI").ToString.Trim)
                        VR_IN_CONFPASTALOCAL = Not IsDBNull(VR_DR_CONFIG("IN_ConfPastaLocal")) AndAlso CBool(VR_DR_CONFIG("IN_ConfPastaLocal"))
                        VR_DS_PASTARAIZ = If(IsDBNull(VR_DR_CONFIG("DS_PastaRaiz")), "", VR_DR_CONFIG("DS_PastaRaiz").ToString.Trim)
                    Else
                        Throw New Exception("A CONFIGURAÇÃO DE ARQUIVOS NÃO FOI LOCALIZADA.")
                    End If
                End Using
            End Using
        End Using

        Dim VR_PROGRESSO As New Progress(Of Integer)()

        ' Same precedence as in AbrirArquivoPorID: the API first, then the local folder, otherwise
        ' an error.
        If VR_IN_CONFAPI Then

            If String.IsNullOrWhiteSpace(VR_DS_URLAPI) Then
                Throw New Exception("A URL DA API NÃO ESTÁ CONFIGURADA.")
            End If

            If String.IsNullOrWhiteSpace(VR_DS_TOKEN_API) Then
                Throw New Exception("O TOKEN DA API NÃO ESTÁ CONFIGURADO.")
            End If

            Await MostrarImgAPIAsync(
            VR_PB_ITEM,
            VR_DS_URLAPI,
            VR_DS_TOKEN_API,
            VR_DT_INCLU,
            VR_ID_ARQUIVO,
            VR_DS_EXTEN,
            VR_PROGRESSO
        )

        ElseIf VR_IN_CONFPASTALOCAL Then
            If String.IsNullOrWhiteSpace(VR_DS_PASTARAIZ) Then
                Throw New Exception("A PASTA RAIZ LOCAL NÃO ESTÁ CONFIGURADA.")
            End If

            MostrarImgLocal(
            VR_PB_ITEM,
            VR_DS_PASTARAIZ,
            VR_DT_INCLU,
            VR_ID_ARQUIVO,
            VR_DS_EXTEN
        )
        Else
            Throw New Exception("NENHUM TIPO DE ARMAZENAMENTO ESTÁ CONFIGURADO.")
        End If
    End Function
    ''' <summary>
    ''' Shows an API-stored image using the shared temp cache. A cached file that loads is used
    ''' without contacting the server; otherwise the file is downloaded again and then loaded.
    ''' </summary>
    Public Shared Async Function MostrarImgAPIAsync(ByVal VR_PB_ITEM As PictureBox, ByVal VR_DS_URL_API As String, ByVal VR_DS_TOKEN_API As String, ByVal VR_DT_INCLU As Date, ByVal VR_ID_ARQUIVO As Integer, ByVal VR_DS_EXTEN As String, ByVal VR_PROGRESSO As IProgress(Of Integer)) As Task
        If String.IsNullOrWhiteSpace(VR_DS_EXTEN) Then
            Throw New Exception(
            "A EXTENSÃO DO ARQUIVO NÃO FOI INFORMADA."
        )
        End If

        If Not VR_DS_EXTEN.StartsWith(".") Then
            VR_DS_EXTEN = "." & VR_DS_EXTEN
        End If

        Dim VR_DS_PASTA_TEMP As String = IO.Path.Combine(
        IO.Path.GetTempPath(),
        "A3Empresarial",
        "Arquivos",
        VR_ID_ARQUIVO.ToString
    )

        IO.Directory.CreateDirectory(VR_DS_PASTA_TEMP)
        Dim VR_DS_CAMINHO_TEMP As String = IO.Path.Combine(
        VR_DS_PASTA_TEMP,
        VR_ID_ARQUIVO.ToString & VR_DS_EXTEN.ToLower()
    )

        Dim VR_IMAGEM As Image = Nothing

        ' A cached file that fails to load as an image is treated as stale and removed, so a fresh
        ' copy gets fetched.
        If System.IO.File.Exists(VR_DS_CAMINHO_TEMP) Then
            Try
                VR_IMAGEM = CarregarImagemSemBloquear(
                VR_DS_CAMINHO_TEMP
            )
            Catch
                ' A failed delete is ignored, because the download below opens with
                ' FileMode.Create and overwrites the file anyway.
                Try
                    System.IO.File.Delete(
                    VR_DS_CAMINHO_TEMP
                )
                Catch
                End Try
            End Try
        End If

        If VR_IMAGEM Is Nothing Then
            Await BaixarAPIAsync(
            VR_DS_URL_API,
            VR_DS_TOKEN_API,
            VR_DT_INCLU,
            VR_ID_ARQUIVO,
            VR_DS_EXTEN,
            VR_DS_CAMINHO_TEMP,
            VR_PROGRESSO
        )

            ' Guards the load below, so an absent file is reported with this message instead of a
            ' file-not-found error from the image loader.
            If Not System.IO.File.Exists(
            VR_DS_CAMINHO_TEMP
        ) Then

                Throw New Exception(
                "O ARQUIVO NÃO FOI BAIXADO CORRETAMENTE."
            )
            End If

            VR_IMAGEM = CarregarImagemSemBloquear(
            VR_DS_CAMINHO_TEMP
        )
        End If

        ' The old image is detached before it is disposed, so the control never holds a disposed
        ' image.
        If VR_PB_ITEM.Image IsNot Nothing Then

            Dim VR_IMAGEM_ANTERIOR As Image = VR_PB_ITEM.Image

            VR_PB_ITEM.Image = Nothing

            VR_IMAGEM_ANTERIOR.Dispose()
        End If

        VR_PB_ITEM.SizeMode = PictureBoxSizeMode.Zoom
        VR_PB_ITEM.Image = VR_IMAGEM
    End Function
    ''' <summary>
    ''' Request content that copies a file stream into the outgoing body in 1 MiB blocks and reports
    ''' a percentage after each block. It only reads the stream; SalvarAPIAsync's Using block closes
    ''' it.
    ''' </summary>
    Private Class ConteudoArquivoProgresso
        Inherits HttpContent

        Private ReadOnly VR_STREAM As Stream
        Private ReadOnly VR_NR_TAMANHO As Long
        Private ReadOnly VR_PROGRESSO As IProgress(Of Integer)

        Public Sub New(VR_STREAM_ARQUIVO As Stream, VR_NR_TAMANHO_ARQUIVO As Long, VR_PROGRESSO_ARQUIVO As IProgress(Of Integer))
            VR_STREAM = VR_STREAM_ARQUIVO
            VR_NR_TAMANHO = VR_NR_TAMANHO_ARQUIVO
            VR_PROGRESSO = VR_PROGRESSO_ARQUIVO
        End Sub

        ''' <summary>
        ''' Called by HttpClient while sending the request. Percentages rise as bytes reach the
        ''' request stream, and SalvarAPIAsync reports 100 once the server has answered.
        ''' </summary>
        Protected Overrides Async Function SerializeToStreamAsync(VR_STREAM_DESTINO As Stream, VR_CONTEXTO As TransportContext) As Task
            Dim VR_BUFFER(1024 * 1024 - 1) As Byte
            Dim VR_NR_LIDO As Long = 0
            Dim VR_NR_BLOCO As Integer
            Do
                VR_NR_BLOCO = Await VR_STREAM.ReadAsync(VR_BUFFER, 0, VR_BUFFER.Length)
                If VR_NR_BLOCO = 0 Then Exit Do
                Await VR_STREAM_DESTINO.WriteAsync(VR_BUFFER, 0, VR_NR_BLOCO)
                VR_NR_LIDO += VR_NR_BLOCO
                ' With the size known up front, 2 MiB sent of an 8 MiB file reports 25. A size of
                ' 0 skips reporting and avoids division by zero.
                If VR_PROGRESSO IsNot Nothing AndAlso VR_NR_TAMANHO > 0 Then VR_PROGRESSO.Report(CInt(VR_NR_LIDO * 100 \ VR_NR_TAMANHO))
            Loop
        End Function

        ''' <summary>
        ''' Gives the file size known in advance as this part's length, so the multipart content can
        ''' work out its own total length.
        ''' </summary>
        Protected Overrides Function TryComputeLength(ByRef VR_NR_LENGTH As Long) As Boolean
            VR_NR_LENGTH = VR_NR_TAMANHO
            Return True
        End Function
    End Class

End Class
