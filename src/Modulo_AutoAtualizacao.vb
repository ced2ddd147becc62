Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms
Imports System.Text
Imports System.Security.Cryptography
Imports System.Threading.Tasks
Imports System.Threading
Imports System.Net
Imports System.IO.Compression

''' <summary>
''' Updates the running program in place from an FTP server. Atualizar, run off the calling thread
''' by AtualizarAsync, downloads a manifest, finds the line for the system code and compares its
''' version with this executable's file version. When the manifest version is newer, it extracts the
''' module zip into a temp folder and copies each file over the install folder, renaming existing
''' files to .old and restoring them if anything fails. LimparAntigos later removes .old files that
''' could not be deleted while loaded, and Reabrir restarts the program after the caller closes it.
''' Connection settings come from Modulo_FTP.
''' </summary>
Public Module Modulo_AutoAtualizacao

    'OBTEM A VERSÃO DESTE EXECUTÁVEL - A MESMA DECLARADA NO MANIFESTO EXISTENTE NO SERVIDOR
    Public Function VersaoAtual() As Version
        Dim Versao As Version = Nothing
        Version.TryParse(FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileVersion, Versao)
        Return If(Versao, New Version(0, 0, 0, 0))
    End Function

    'MATA O .OLD QUE FICOU DE UMA TROCA PASSADA (QUE NÃO CONSEGUIU APAGAR O ARQUIVO POR ESTAR BLOQUEADO)
    Public Sub LimparAntigos()
        Try
            ' Covers the install folder and all subfolders. Each failed delete is ignored, so a
            ' still-locked file waits for a later run.
            For Each VR_Antigo In Directory.GetFiles(AppContext.BaseDirectory, "*.old", SearchOption.AllDirectories)
                Try
                    File.Delete(VR_Antigo)
                Catch
                End Try
            Next
        Catch
        End Try
    End Sub

    'REABRE O SISTEMA APÓS SE AUTO-ATUALIZAR - FECHA ANTES DE CHAMAR
    Public Sub Reabrir()
        ' The hidden cmd pings localhost three times, about two seconds, before starting the
        ' executable, giving this process time to exit and release its files. The empty "" is
        ' taken by start as the window title, so the quoted path is run.
        Process.Start(New ProcessStartInfo("cmd.exe", "/c ping 127.0.0.1 -n 3 >nul & start """" """ & Application.ExecutablePath & """") With {
            .CreateNoWindow = True,
            .UseShellExecute = False,
            .WindowStyle = ProcessWindowStyle.Hidden
        })
    End Sub

    'TAREFA DE ATUALIZAÇÃO
    Public Function AtualizarAsync(VR_CD_Sistema As String, Progresso As IProgress(Of String)) As Task(Of Boolean)
        ' Progresso receives every status line; a Progress(Of T) created on the UI thread marshals
        ' these reports back to it. The result is True only when files were replaced.
        Return Task.Run(Function() Atualizar(VR_CD_Sistema, Progresso))
    End Function

    'LÊ O MANIFESTO DO FTP, BAIXA A NOVA VERSÃO (O ZIP DO MÓDULO) E SUBSTITUI OS ARQUIVOS DESTE SISTEMA
    Private Function Atualizar(VR_CD_Sistema As String, Progresso As IProgress(Of String)) As Boolean
        Dim VR_Temporario As String = Path.Combine(Path.GetTempPath(), "A3Atualizacao_" & VR_CD_Sistema)
        Dim VR_Trocados As New List(Of String)
        Try
            'MANIFESTO: CD|GITLAB|VERSÃO|MSG|ARQUIVO
            Dim VR_Modulo As String() = Nothing
            ' Matching lines need exactly five pipe-separated fields; when several lines carry the
            ' same code, the last one wins.
            For Each VR_L As String In Encoding.UTF8.GetString(Baixar(Modulo_FTP.ArquivoManifesto)).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim VR_P As String() = VR_L.Split("|"c)
                If VR_P.Length = 5 AndAlso VR_P(0).Trim().Equals(VR_CD_Sistema, StringComparison.OrdinalIgnoreCase) Then VR_Modulo = VR_P
            Next
            Dim VR_VersaoNova As Version = Nothing
            If VR_Modulo Is Nothing OrElse Not Version.TryParse(VR_Modulo(2).Trim(), VR_VersaoNova) Then
                Progresso.Report(VR_CD_Sistema & " NÃO ESTÁ NO MANIFESTO. SEGUE NA VERSÃO ATUAL...")
                Return False
            End If

            Dim VR_VersaoAtual As Version = VersaoAtual()
            ' An equal or newer local version ends here without downloading anything.
            If VR_VersaoAtual >= VR_VersaoNova Then
                Progresso.Report(VR_CD_Sistema & " EM DIA (" & VR_VersaoAtual.ToString() & ")...")
                Return False
            End If

            Progresso.Report("NOVA VERSÃO: " & VR_VersaoAtual.ToString() & " → " & VR_VersaoNova.ToString() & ". BAIXANDO...")
            ' Any folder left by an earlier run is removed first, so extraction does not fail on
            ' existing files.
            If Directory.Exists(VR_Temporario) Then Directory.Delete(VR_Temporario, True)
            Dim VR_Novos As String = Path.Combine(VR_Temporario, "Arquivos")
            Directory.CreateDirectory(VR_Novos)
            Dim VR_Zip As String = Path.Combine(VR_Temporario, VR_Modulo(4).Trim())
            File.WriteAllBytes(VR_Zip, Baixar(Modulo_FTP.PastaModulosFTP.TrimEnd("/"c) & "/" & VR_Modulo(4).Trim()))
            ZipFile.ExtractToDirectory(VR_Zip, VR_Novos)

            Progresso.Report("INSTALANDO A NOVA VERSÃO...")
            Dim VR_Destino As String = AppContext.BaseDirectory
            Try
                For Each VR_Novo In Directory.GetFiles(VR_Novos, "*", SearchOption.AllDirectories)
                    ' Rebuilds the relative path under the install folder:
                    ' Temp\...\Arquivos\lib\x.dll becomes BaseDirectory\lib\x.dll.
                    Dim VR_Alvo As String = Path.Combine(VR_Destino, VR_Novo.Substring(VR_Novos.Length).TrimStart("\"c, "/"c))
                    Directory.CreateDirectory(Path.GetDirectoryName(VR_Alvo))
                    If File.Exists(VR_Alvo) Then
                        If File.Exists(VR_Alvo & ".old") Then File.Delete(VR_Alvo & ".old")
                        ' Renaming succeeds even on the running executable or a loaded DLL, where
                        ' overwriting would fail. The path is recorded for rollback.
                        File.Move(VR_Alvo, VR_Alvo & ".old")
                        VR_Trocados.Add(VR_Alvo)
                    End If
                    File.Copy(VR_Novo, VR_Alvo)
                Next
                ' Reads the version of the newly copied executable, so a zip that lacks the
                ' announced version triggers the rollback below.
                If VersaoAtual() < VR_VersaoNova Then Throw New Exception("O ZIP ESTÁ COM A VERSÃO " & VersaoAtual().ToString() & ", MAS O MANIFESTO DIZ " & VR_VersaoNova.ToString())
            Catch
                ' Each replaced file is deleted and its .old renamed back; files that had no
                ' earlier copy stay in place.
                For Each VR_Arq In VR_Trocados
                    Try
                        If File.Exists(VR_Arq) Then File.Delete(VR_Arq)
                        File.Move(VR_Arq & ".old", VR_Arq)
                    Catch
                    End Try
                Next
                ' The rethrow reaches the outer Catch, which reports the message and returns
                ' False.
                Throw
            End Try

            Progresso.Report(VR_CD_Sistema & " ATUALIZADO PARA " & VR_VersaoNova.ToString() & "...")
            Return True
        Catch Ex As Exception
            Progresso.Report("ERRO: NÃO FOI POSSÍVEL VERIFICAR A ATUALIZAÇÃO (" & Ex.Message & "). SEGUE NA VERSÃO ATUAL...")
            Return False
        Finally
            Try
                ' Runs on every exit path, so downloaded and extracted files never remain in the
                ' temp folder.
                If Directory.Exists(VR_Temporario) Then Directory.Delete(VR_Temporario, True)
            Catch
            End Try
        End Try
    End Function

    'BAIXA BINÁRIO DO SERVIDOR FTP
    Private Function Baixar(VR_Caminho As String) As Byte()
        Dim VR_Host As String = Modulo_FTP.Host.Replace("ftp://", "").TrimEnd("/"c)
        Dim VR_Requisicao As FtpWebRequest = DirectCast(WebRequest.Create("ftp://" & VR_Host & ":" & Modulo_FTP.Porta.ToString() & If(VR_Caminho.StartsWith("/"), "", "/") & VR_Caminho), FtpWebRequest)
        VR_Requisicao.Method = "RETR"
        VR_Requisicao.Credentials = New NetworkCredential(Modulo_FTP.UsuarioFTP, Modulo_FTP.Senha)
        VR_Requisicao.EnableSsl = Modulo_FTP.SSL
        VR_Requisicao.UsePassive = True
        VR_Requisicao.UseBinary = True
        VR_Requisicao.KeepAlive = False
        ' Timeout limits waiting for the server's response; ReadWriteTimeout limits each read on
        ' the download stream.
        VR_Requisicao.Timeout = 10000
        VR_Requisicao.ReadWriteTimeout = 60000
        Using VR_Resposta As WebResponse = VR_Requisicao.GetResponse()
            Using VR_Arquivo As Stream = VR_Resposta.GetResponseStream()
                Using VR_Dados As New MemoryStream()
                    ' The whole file is held in memory before being returned.
                    VR_Arquivo.CopyTo(VR_Dados)
                    Return VR_Dados.ToArray()
                End Using
            End Using
        End Using
    End Function

End Module
