Imports System.IO.Compression

''' <summary>
''' Licence activation and automatic update against the FTP stand-in (stubs/Ftp), which serves
''' the folder below. Each test writes its files there and removes them at the end.
''' </summary>
Public Class FtpTests
    ''' <summary>
    ''' The served root comes from CYTERIA_FTP, or a fixed folder otherwise. The program's files are
    ''' kept under "sistema".
    ''' </summary>
    Private Shared ReadOnly Pasta As String = Path.Combine(If(Environment.GetEnvironmentVariable("CYTERIA_FTP"), "/tmp/cyteria/ftp"), "sistema")
    Private Shared ReadOnly Manifesto As String = Path.Combine(Pasta, "manifesto.txt")

    ''' <summary>Keeps the reports in the order they were made.</summary>
    Private Class Relatos
        Inherits List(Of String)
        Implements IProgress(Of String)
        ''' <summary>
        ''' Report appends straight away on the caller's thread, so the list keeps the updater's
        ''' reports in the order they were made.
        ''' </summary>
        Public Sub Report(t As String) Implements IProgress(Of String).Report
            Add(t)
        End Sub
    End Class

    ''' <summary>
    ''' Nothing deletes the manifest to simulate its absence. A new Relatos is made per call so r
    ''' holds only this run's reports. There is no UI thread here, so .Result is used directly.
    ''' </summary>
    Private Function Atualizar(linhas As String, ByRef relatos As Relatos) As Boolean
        If linhas Is Nothing Then File.Delete(Manifesto) Else File.WriteAllText(Manifesto, linhas)
        relatos = New Relatos
        Return Modulo_AutoAtualizacao.AtualizarAsync("CYTERIA", relatos).Result
    End Function

    ''' <summary>Runs the test with the served folder restored afterwards.</summary>
    Private Sub Servindo(teste As Action)
        ' Whether the folder already existed is remembered. If the test created it, the whole tree
        ' is removed. Otherwise only the files these tests write are deleted.
        Dim criada = Not Directory.Exists(Pasta)
        Directory.CreateDirectory(Path.Combine(Pasta, "modulos"))
        Try
            teste()
        Finally
            If criada Then
                Directory.Delete(Pasta, True)
            Else
                File.Delete(Manifesto)
                File.Delete(Path.Combine(Pasta, "modulos", "cyteria-teste.zip"))
                File.Delete(Path.Combine(Pasta, "licenca", "1234567890123456.lic"))
            End If
        End Try
    End Sub

    <Fact>
    Public Sub Licenca_ChaveRecusadaPeloServidor_NadaInstalado()
        ' Precondition: no licence is installed before the test.
        Assert.False(File.Exists(Frm_Licenca.ARQ_LICENCA))
        Servindo(Sub()
                     ' A licence for this key on the served folder: the stand-in must refuse it all the same.
                     Directory.CreateDirectory(Path.Combine(Pasta, "licenca"))
                     ' The licence file is named after the key's digits without dashes, while the
                     ' form takes the key with dashes.
                     File.WriteAllText(Path.Combine(Pasta, "licenca", "1234567890123456.lic"), "ID_CLIENTE=1" & vbLf & "CLIENTE=HOTEL")
                     Dim ativos = True
                     Ui.Rodar(Sub()
                                  Using l As New Frm_Licenca
                                      Ui.Quando(Of Frm_Licenca)(Sub(f)
                                                                    f.TXT_Linc.Text = "1234-5678-9012-3456"
                                                                    f.BTN_Ativar.PerformClick()
                                                                    ' Or evaluates both sides, so this records whether
                                                                    ' either the button or the field was still enabled
                                                                    ' right after the click, while activation was
                                                                    ' running.
                                                                    ativos = f.BTN_Ativar.Enabled Or f.TXT_Linc.Enabled
                                                                End Sub)
                                      Ui.Msg()
                                      ' Closes the form once the button is re-enabled, that is,
                                      ' once activation has ended.
                                      Ui.Quando(Of Frm_Licenca)(Sub(f) f.Close(), Function(f) f.BTN_Ativar.Enabled)
                                      ' ShowDialog runs the queued handlers. A refused key never
                                      ' yields OK.
                                      Assert.NotEqual(DialogResult.OK, l.ShowDialog())
                                      Assert.False(ativos)
                                      Assert.True(l.TXT_Linc.Enabled)
                                      Assert.Equal(" CHAVE DE LICENÇA NÃO LOCALIZADA...", l.TSS_Status.Text)
                                  End Using
                              End Sub)
                 End Sub)
        Assert.Equal({"A CHAVE INFORMADA NÃO POSSUI UMA LICENÇA DISPONÍVEL..."}, Ui.Mensagens)
        Assert.False(File.Exists(Frm_Licenca.ARQ_LICENCA))
        ' A refused activation leaves no installed licence and no downloaded key file in the temp
        ' folder.
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "1234567890123456.lic")))
    End Sub

    <Fact>
    Public Sub Atualizar_SemManifestoForaDeleOuEmDia_SegueNaVersaoAtual()
        Dim r As Relatos = Nothing, v = Modulo_AutoAtualizacao.VersaoAtual()
        Servindo(Sub()
                     ' No manifest on the server: the download fails and the program goes on.
                     Assert.False(Atualizar(Nothing, r))
                     Assert.StartsWith("ERRO: NÃO FOI POSSÍVEL VERIFICAR A ATUALIZAÇÃO (", Assert.Single(r))
                     ' Manifest fields are pipe-separated, with name, version and zip in the
                     ' first, third and fifth places. A CYTERIA line whose version "X" cannot be
                     ' read counts as not in the manifest.
                     Assert.False(Atualizar("OUTRO|G|99.0|M|outro.zip" & vbLf & "CYTERIA|G|X|M|c.zip", r))
                     Assert.Equal({"CYTERIA NÃO ESTÁ NO MANIFESTO. SEGUE NA VERSÃO ATUAL..."}, r)
                     ' CRLF line endings, a lower-case name and spaces around the fields still
                     ' match. An equal version means up to date, with no download.
                     Assert.False(Atualizar("OUTRO|G|99.0|M|outro.zip" & vbCrLf & "cyteria |G| " & v.ToString() & " |M|c.zip", r))
                     Assert.Equal({"CYTERIA EM DIA (" & v.ToString() & ")..."}, r)
                 End Sub)
    End Sub

    <Fact>
    Public Sub Atualizar_ZipSemAVersaoNova_DevolveCadaArquivo()
        ' nova is one major version ahead, so the manifest always announces an update.
        Dim r As Relatos = Nothing, v = Modulo_AutoAtualizacao.VersaoAtual(), nova = New Version(v.Major + 1, 0)
        Dim alvos = {Path.Combine(AppContext.BaseDirectory, "cyteria-teste.txt"),
                     Path.Combine(AppContext.BaseDirectory, "cyteria-teste", "dados.txt")}
        Servindo(Sub()
                     ' The zip holds the two target paths with "NOVO" text. The updater reads it
                     ' as carrying the current version v rather than nova.
                     Using z = ZipFile.Open(Path.Combine(Pasta, "modulos", "cyteria-teste.zip"), ZipArchiveMode.Create)
                         For Each arq As String In {"cyteria-teste.txt", "cyteria-teste/dados.txt"}
                             Using s As New StreamWriter(z.CreateEntry(arq).Open())
                                 s.Write("NOVO")
                             End Using
                         Next
                     End Using
                     Try
                         Directory.CreateDirectory(Path.GetDirectoryName(alvos(1)))
                         For Each a In alvos
                             File.WriteAllText(a, "ORIGINAL " & a)
                         Next
                         ' The version mismatch is reported only after download and the start of
                         ' installation, and the update returns False.
                         Assert.False(Atualizar("CYTERIA|G|" & nova.ToString() & "|M|cyteria-teste.zip", r))
                         Assert.Equal({"NOVA VERSÃO: " & v.ToString() & " → " & nova.ToString() & ". BAIXANDO...",
                                       "INSTALANDO A NOVA VERSÃO...",
                                       "ERRO: NÃO FOI POSSÍVEL VERIFICAR A ATUALIZAÇÃO (O ZIP ESTÁ COM A VERSÃO " & v.ToString() &
                                       ", MAS O MANIFESTO DIZ " & nova.ToString() & "). SEGUE NA VERSÃO ATUAL..."}, r)
                         ' Each target keeps its original text and no ".old" copy is left behind.
                         For Each a In alvos
                             Assert.Equal("ORIGINAL " & a, File.ReadAllText(a))
                             Assert.False(File.Exists(a & ".old"))
                         Next
                     Finally
                         File.Delete(alvos(0))
                         Directory.Delete(Path.GetDirectoryName(alvos(1)), True)
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub LimparAntigos_ApagaOsOldDeTodasAsPastas()
        Dim dir = Path.Combine(AppContext.BaseDirectory, "cyteria-teste")
        Directory.CreateDirectory(dir)
        Try
            ' A ".old" file at the base folder and one in a subfolder should both go, while the
            ' plain file next to them stays.
            Dim arquivos = {Path.Combine(AppContext.BaseDirectory, "cyteria-teste.dll.old"), Path.Combine(dir, "a.exe.old"), Path.Combine(dir, "a.exe")}
            For Each a In arquivos
                File.WriteAllText(a, "")
            Next
            Modulo_AutoAtualizacao.LimparAntigos()
            ' Existence is checked in array order, so only the last file, a.exe, remains.
            Assert.Equal({False, False, True}, arquivos.Select(AddressOf File.Exists))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
