Imports System.ComponentModel
Imports System.Drawing
Imports System.Security.Cryptography
Imports CYTERIA.Cls_Arquivo

Public Class ArquivoTests

    ''' <summary>
    ''' Base address of the file API. The tests pass it both bare and with a trailing "/", directly
    ''' and through GA_Config.DS_URLAPI, so the program's calls are expected to accept either form.
    ''' </summary>
    Private Const URL As String = "http://127.0.0.1:5080"
    ''' <summary>
    ''' The token is read from CYTERIA_TOKEN_API when that variable is set, and a fixed default is
    ''' used otherwise. The API tests pass it directly and also store it in GA_Config.DS_TokenAPI,
    ''' so both paths must carry the same value.
    ''' </summary>
    Private Shared ReadOnly Token As String = If(Environment.GetEnvironmentVariable("CYTERIA_TOKEN_API"), "cyteria-token")
    ''' <summary>
    ''' Every save uses this one moment, and each GA_Arquivos row is inserted with the same
    ''' timestamp. The storage subfolder is picked by year and month, so May 2024 gives "202405",
    ''' and lookups by ID land where the saves wrote.
    ''' </summary>
    Private Shared ReadOnly Dia As Date = #2024-05-17 10:20:30#
    ''' <summary>
    ''' The fake opener appends each argument it receives to this file. Aberto deletes it before
    ''' each action and reads it back afterwards.
    ''' </summary>
    Private Shared ReadOnly Captura As String = Path.Combine(Path.GetTempPath(), "cyteria-xdg", "aberto.txt")
    ' IDs no earlier run left in the file API's folder.
    Private Shared ReadOnly Sorteio As New Random()

    ' An emptied folder holding a 4x3 PNG whose pixels all differ; returns the picture's path.
    Private Shared Function Figura(ByRef raiz As String) As String
        ' raiz is ByRef so the caller learns the folder as well. The folder is wiped recursively
        ' on each call, so a 202405/1.png left by an earlier test cannot trigger the "already
        ' exists" refusal.
        raiz = Path.Combine(Path.GetTempPath(), "cyteria-arquivos")
        If Directory.Exists(raiz) Then Directory.Delete(raiz, True)
        Directory.CreateDirectory(raiz)
        Dim arq = Path.Combine(raiz, "Fundo.PNG")
        ' The source is named with an upper-case ".PNG". The saved path checked in the local test
        ' ("1.png") shows the stored name comes from the ID plus the extension passed in, not from
        ' the source's name.
        Desenho().Save(arq, Imaging.ImageFormat.Png)
        Return arq
    End Function

    ''' <summary>
    ''' Pixel i sits at column i Mod 4 and row i \ 4. Red rises 60 per column, green 100 per row,
    ''' and blue is 200 - 10*i. For example, i = 5 gives column 1, row 1 and colour (60, 100, 150).
    ''' All 12 colours differ, so any shift, crop or flip fails Igual.
    ''' </summary>
    Private Shared Function Desenho() As Bitmap
        Dim b As New Bitmap(4, 3)
        For i = 0 To 11
            b.SetPixel(i Mod 4, i \ 4, Color.FromArgb(255, (i Mod 4) * 60, (i \ 4) * 100, 200 - i * 10))
        Next
        Return b
    End Function

    ''' <summary>
    ''' The image is compared with a freshly drawn copy, size first and then each pixel's ARGB. PNG
    ''' is lossless, so exact equality is expected after any save, upload or download round trip.
    ''' </summary>
    Private Shared Sub Igual(img As Image)
        Dim b = DirectCast(img, Bitmap), d = Desenho()
        Assert.Equal(d.Size, b.Size)
        For i = 0 To 11
            Assert.Equal(d.GetPixel(i Mod 4, i \ 4).ToArgb, b.GetPixel(i Mod 4, i \ 4).ToArgb)
        Next
    End Sub

    ''' <summary>
    ''' The file's SHA-256 is written as upper-case hex with the dashes that BitConverter.ToString
    ''' inserts removed. This is the form the save results report in VR_DS_Hash.
    ''' </summary>
    Private Shared Function Hash(arq As String) As String
        Return BitConverter.ToString(SHA256.Create().ComputeHash(File.ReadAllBytes(arq))).Replace("-", "")
    End Function

    ' The program's async calls, awaited on the UI thread by pumping it.
    Private Shared Function Aguardar(Of T)(tarefa As Task(Of T)) As T
        ' Ui.Esperar returns only once the task has completed, so GetResult never blocks.
        ' GetResult also rethrows the task's own exception rather than an AggregateException.
        Ui.Esperar(Function() tarefa.IsCompleted)
        Return tarefa.GetAwaiter().GetResult()
    End Function

    Private Shared Sub Aguardar(tarefa As Task)
        Ui.Esperar(Function() tarefa.IsCompleted)
        tarefa.GetAwaiter().GetResult()
    End Sub

    ''' <summary>
    ''' Returns the message of the exception the task faulted with. Because GetAwaiter().GetResult()
    ''' rethrows the original exception, this is the program's own text. The test fails if the task
    ''' succeeded instead.
    ''' </summary>
    Private Shared Function Recusa(tarefa As Task) As String
        Ui.Esperar(Function() tarefa.IsCompleted)
        Return Assert.ThrowsAny(Of Exception)(Sub() tarefa.GetAwaiter().GetResult()).Message
    End Function

    ' The desktop's opener: an xdg-open first on the PATH that writes down what it is handed.
    Private Shared Sub ComAbridor(corpo As Action)
        ' The script goes in the same temp folder as the capture file. That folder is put first on
        ' PATH, so any process looking up xdg-open while corpo runs finds this script instead of
        ' the desktop's.
        Dim pasta = Path.GetDirectoryName(Captura), abridor = Path.Combine(pasta, "xdg-open")
        Directory.CreateDirectory(pasta)
        ' The generated script appends its first argument and a newline to the capture file, whose
        ' path is single-quoted for the shell. Aberto waits for that newline.
        File.WriteAllText(abridor, "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> '" & Captura & "'" & vbLf)
        ' File.WriteAllText does not create an executable file, so chmod +x is required. Waiting
        ' for chmod to exit ensures the script is runnable before the body starts.
        Process.Start(New ProcessStartInfo("chmod", "+x " & abridor) With {.UseShellExecute = False}).WaitForExit()
        Dim antes = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", pasta & ":" & antes)
        Try
            corpo()
        Finally
            ' PATH is restored in Finally, so a failing assertion inside corpo cannot leave later
            ' tests using the fake opener.
            Environment.SetEnvironmentVariable("PATH", antes)
        End Try
    End Sub

    Private Shared Function Aberto(acao As Action) As String
        ' Deleting first means whatever is read afterwards was written by this action alone.
        ' File.Delete does not throw when the file is absent.
        File.Delete(Captura)
        acao()
        ' Waiting for the trailing line feed means the script has finished writing, so a
        ' half-written path is never read.
        Ui.Esperar(Function() File.Exists(Captura) AndAlso File.ReadAllText(Captura).EndsWith(vbLf))
        ' Trim drops the newline. Since the file was emptied beforehand, only the single opened
        ' path remains.
        Return File.ReadAllText(Captura).Trim()
    End Function

    ' Frm_Fundo as the splash opens it, for company 1; a copy of its picture once shown.
    Private Shared Function Fundo(Optional comFigura As Boolean = True) As Image
        ' mostrou is set by the Shown handler. The wait needs Shown and, unless comFigura is
        ' False, a loaded picture. With comFigura False it waits only for Shown, so a Nothing
        ' result means no picture had been set by then.
        Dim mostrou = False
        Using f As New Frm_Fundo(1)
            AddHandler f.Shown, Sub() mostrou = True
            f.Show()
            Dim pb = f.Controls.OfType(Of PictureBox).Single
            Ui.Esperar(Function() mostrou AndAlso (Not comFigura OrElse pb.Image IsNot Nothing))
            ' The picture is copied into a new Bitmap so the result stays usable after the form is
            ' disposed at End Using.
            Return If(pb.Image Is Nothing, Nothing, New Bitmap(pb.Image))
        End Using
    End Function

    <Fact>
    Public Sub Fundo_FiguraDaEmpresaPelaAPIEPelaPasta()
        Banco.Preparar()
        ' Random.Next excludes its upper bound, so the ID falls between 100000 and 899999.
        Dim raiz As String = Nothing, origem = Figura(raiz), id = Sorteio.Next(100000, 900000)
        ' The extension is stored here as "PNG", with no dot and in upper case, while the local
        ' test stores ".png". Lookups by ID must handle both spellings.
        Banco.Executar("INSERT INTO GA_Arquivos (ID_Arquivo, DT_Inclu, DS_Exten) VALUES (@P0, '2024-05-17 10:20:30', 'PNG')", id)
        ' The API is enabled with a URL ending in "/", and the local root points at the freshly
        ' emptied test folder.
        Banco.Executar("INSERT INTO GA_Config (IN_ConfAPI, DS_URLAPI, DS_TokenAPI, DS_PastaRaiz) VALUES (1, @P0, @P1, @P2)", URL & "/", Token, raiz)
        ' The company's PDV picture is pointed at this file's ID. Preparar creates only one
        ' company, so this is the one Frm_Fundo(1) reads.
        Banco.Executar("UPDATE GC_Empresas SET ID_ArqPDV = @P0", id)
        Ui.Rodar(Sub()
                     ' The first Fundo can only find the picture through the API, since nothing
                     ' has been written to the local folder yet.
                     Aguardar(SalvarAPIAsync(origem, URL, Token, Dia, id, Nothing))
                     Igual(Fundo())
                     ' Gone from the API: the next picture can only come from the local folder.
                     Aguardar(ExcluirAPIAsync(URL, Token, Dia, id, ".png"))
                     Aguardar(SalvarLocalAsync(origem, raiz, Dia, id, Nothing))
                     Banco.Executar("UPDATE GA_Config SET IN_ConfAPI = 0")
                     Igual(Fundo())
                     ' With no file ID on the company the form shows no picture. Passing False
                     ' keeps Fundo from waiting for an image that never arrives.
                     Banco.Executar("UPDATE GC_Empresas SET ID_ArqPDV = NULL")
                     Assert.Null(Fundo(False))
                 End Sub)
        ' None of the three openings showed a message to the user, whichever storage served the
        ' picture.
        Assert.Empty(Ui.Mensagens)
    End Sub

    <Fact>
    Public Sub Local_SalvaExisteBaixaMostraAbreExcluiERecusa()
        Banco.Preparar()
        Dim raiz As String = Nothing, origem = Figura(raiz)
        ' Preparar restarted identities, so these rows get IDs 1 and 2. Row 1 is active ('A') and
        ' row 2 is inactive ('I').
        Banco.Executar("INSERT INTO GA_Arquivos (DT_Inclu, DS_Exten, ST_Arquivo) VALUES ('2024-05-17 10:20:30', '.png', 'A'), ('2024-05-17 10:20:30', '.png', 'I')")
        Banco.Executar("INSERT INTO GA_Config (IN_ConfPastaLocal, DS_PastaRaiz) VALUES (1, @P0)", raiz)
        ComAbridor(Sub() Ui.Rodar(
            Sub()
                ' The file is saved as raiz/yyyyMM/ID plus extension. With Dia in May 2024, ID 1
                ' and ".png", that gives raiz/202405/1.png. The result also reports the size and
                ' the hash.
                Dim r = Aguardar(SalvarLocalAsync(origem, raiz, Dia, 1, Nothing))
                Assert.Equal(Path.Combine(raiz, "202405", "1.png"), r.VR_DS_Caminho)
                Assert.Equal(New FileInfo(origem).Length, r.VR_NR_Tamanho)
                Assert.Equal(Hash(origem), r.VR_DS_Hash)
                ' Same ID in the same month (the day does not count): refused, the file kept.
                Assert.Equal("JÁ EXISTE UM ARQUIVO FÍSICO COM O ID 1.", Recusa(SalvarLocalAsync(origem, raiz, Dia.AddDays(3), 1, Nothing)))
                ' A fresh ID 2 is used here, so this refusal can only come from the missing
                ' source, not from the duplicate check.
                Assert.Equal("O ARQUIVO DE ORIGEM NÃO FOI LOCALIZADO.", Recusa(SalvarLocalAsync(origem & "x", raiz, Dia, 2, Nothing)))
                ' "PNG" without a dot and in upper case still finds 1.png. The next month's
                ' folder, 202406, does not contain it.
                Assert.True(ExisteLocal(raiz, Dia, 1, "PNG"))
                Assert.False(ExisteLocal(raiz, Dia.AddMonths(1), 1, ".png"))
                Dim copia = Path.Combine(raiz, "baixado", "f.png")
                ' The download returns the destination path. The "baixado" subfolder did not
                ' exist, since Figura emptied raiz, so the download has to create it.
                Assert.Equal(copia, Aguardar(BaixarLocalAsync(raiz, Dia, 1, "png", copia, Nothing)))
                Assert.Equal(File.ReadAllBytes(origem), File.ReadAllBytes(copia))

                Dim pb As New PictureBox
                ' The call is given only the ID. The folder, month and extension come from row 1
                ' of GA_Arquivos and from GA_Config.
                Aguardar(MostrarArquivoPorID(pb, 1))
                Igual(pb.Image)
                ' Opening by ID hands the stored full path to the desktop opener.
                Assert.Equal(r.VR_DS_Caminho, Aberto(Sub() Aguardar(AbrirArquivoPorID(1))))
                ' ID 0 is refused as invalid before any storage is consulted.
                Assert.Equal("O ID DO ARQUIVO É INVÁLIDO.", Recusa(AbrirArquivoPorID(0)))
                ' Row 2 has status 'I', so it is refused as not found or inactive.
                Assert.Equal("ARQUIVO NÃO LOCALIZADO OU NÃO ESTÁ ATIVO.", Recusa(MostrarArquivoPorID(pb, 2)))

                ' Only the physical file is removed, and its GA_Arquivos row stays active. This is
                ' why the next lookup of ID 1 reports a missing file rather than an inactive row.
                ExcluirLocal(raiz, Dia, 1, ".png")
                Assert.Equal("O ARQUIVO NÃO FOI LOCALIZADO.", Assert.Throws(Of FileNotFoundException)(Sub() ExcluirLocal(raiz, Dia, 1, ".png")).Message)
                Assert.Equal("O ARQUIVO NÃO FOI LOCALIZADO.", Recusa(MostrarArquivoPorID(pb, 1)))
                ' The configuration is checked in a fixed order. A null root with the local flag
                ' on gives the root message, and the flag off with no API gives "none configured".
                Banco.Executar("UPDATE GA_Config SET DS_PastaRaiz = NULL")
                Assert.Equal("A PASTA RAIZ LOCAL NÃO ESTÁ CONFIGURADA.", Recusa(MostrarArquivoPorID(pb, 1)))
                Banco.Executar("UPDATE GA_Config SET IN_ConfPastaLocal = 0")
                Assert.Equal("NENHUM TIPO DE ARMAZENAMENTO ESTÁ CONFIGURADO.", Recusa(AbrirArquivoPorID(1)))
            End Sub))
    End Sub

    <Fact>
    Public Sub API_SalvaExisteBaixaMostraAbreExcluiERecusa()
        Banco.Preparar()
        Dim raiz As String = Nothing, origem = Figura(raiz), id = Sorteio.Next(100000, 900000)
        Banco.Executar("INSERT INTO GA_Arquivos (ID_Arquivo, DT_Inclu, DS_Exten) VALUES (@P0, '2024-05-17 10:20:30', '.png')", id)
        Banco.Executar("INSERT INTO GA_Config (IN_ConfAPI, DS_URLAPI, DS_TokenAPI, IN_ConfPastaLocal, DS_PastaRaiz) VALUES (1, @P0, @P1, 1, @P2)", URL & "/", Token, raiz)
        ComAbridor(Sub() Ui.Rodar(
            Sub()
                ' A whitespace-only token and a wrong token are refused with different messages.
                Assert.Equal("TOKEN DA API NÃO INFORMADO.", Recusa(SalvarAPIAsync(origem, URL, " ", Dia, id, Nothing)))
                Assert.Equal("TOKEN DA API INVÁLIDO OU NÃO INFORMADO.", Recusa(SalvarAPIAsync(origem, URL, "errado", Dia, id, Nothing)))
                ' The URL here ends in "/", and the save reports the same size and hash as a local
                ' save would.
                Dim r = Aguardar(SalvarAPIAsync(origem, URL & "/", Token, Dia, id, Nothing))
                Assert.Equal(New FileInfo(origem).Length, r.VR_NR_Tamanho)
                Assert.Equal(Hash(origem), r.VR_DS_Hash)
                ' As with local storage, a different day in the same month still collides. The
                ' message adds the ID and "NA API".
                Assert.Equal("JÁ EXISTE UM ARQUIVO FÍSICO COM O ID " & id & " NA API.", Recusa(SalvarAPIAsync(origem, URL, Token, Dia.AddDays(3), id, Nothing)))
                Assert.True(Aguardar(ExisteAPIAsync(URL, Token, Dia, id, "PNG")))
                Assert.False(Aguardar(ExisteAPIAsync(URL, Token, Dia.AddMonths(1), id, ".png")))
                Dim copia = Path.Combine(raiz, "baixado", "f.png")
                Assert.Equal(copia, Aguardar(BaixarAPIAsync(URL, Token, Dia, id, "png", copia, Nothing)))
                Assert.Equal(File.ReadAllBytes(origem), File.ReadAllBytes(copia))

                ' The API wins over the local folder (empty here) when both are set.
                Dim pb As New PictureBox
                Aguardar(MostrarArquivoPorID(pb, id))
                Igual(pb.Image)
                ' Opening through the API yields a downloaded copy at some path of the program's
                ' choosing, so only its contents are compared.
                Dim baixado = Aberto(Sub() Aguardar(AbrirArquivoPorID(id)))
                Assert.Equal(File.ReadAllBytes(origem), File.ReadAllBytes(baixado))

                ' After deletion the file no longer exists. Deleting it again, or opening it, is
                ' refused with the same message.
                Aguardar(ExcluirAPIAsync(URL, Token, Dia, id, ".png"))
                Assert.False(Aguardar(ExisteAPIAsync(URL, Token, Dia, id, ".png")))
                Assert.Equal("ARQUIVO NÃO LOCALIZADO NA API.", Recusa(ExcluirAPIAsync(URL, Token, Dia, id, ".png")))
                Assert.Equal("ARQUIVO NÃO LOCALIZADO NA API.", Recusa(AbrirArquivoPorID(id)))
                ' A blank token in GA_Config is refused from the configuration, before any request
                ' is made.
                Banco.Executar("UPDATE GA_Config SET DS_TokenAPI = ' '")
                Assert.Equal("O TOKEN DA API NÃO ESTÁ CONFIGURADO.", Recusa(MostrarArquivoPorID(pb, id)))
            End Sub))
    End Sub

    <Fact>
    Public Sub Excel_ColunasVisiveisNaOrdemDaGradeParaOAbridor()
        Banco.Preparar()
        ' arq is captured from inside Ui.Rodar so the exported file can be checked after the form
        ' is gone.
        Dim arq = ""
        ComAbridor(Sub() Ui.Rodar(
            Sub()
                Using f As New Form, g As New DataGridView With {.AllowUserToAddRows = False, .Dock = DockStyle.Fill}
                    f.Controls.Add(g)
                    f.Show()
                    ' ID_Quarto is missing from the expected header, so the export writes only the
                    ' visible columns that Mod_BD.Grade leaves.
                    Mod_BD.Grade(g, Mod_BD.Tabela("SELECT ID_Quarto, NR_Quarto, DS_Situacao, VL_Diaria FROM GH_Quarto ORDER BY NR_Quarto"))
                    ' Sorting by daily rate, descending, gives 202, 101, 102, 201. The expected
                    ' file follows this grid order rather than the query's NR_Quarto order.
                    g.Sort(g.Columns("VL_Diaria"), ListSortDirection.Descending)
                    arq = Aberto(Sub() Mod_BD.Excel(g, "QUARTOS"))
                End Using
            End Sub))
        ' The export is written to the temp folder with a name that starts with the title passed
        ' in, "QUARTOS_".
        Assert.StartsWith(Path.Combine(Path.GetTempPath(), "QUARTOS_"), arq)
        ' The lines are semicolon-separated, each ending in ";". Money is formatted "N2" in the
        ' current culture, so the expected text is built the same way.
        Assert.Equal({"NR_Quarto;DS_Situacao;VL_Diaria;",
                      "202;LIVRE;" & 200D.ToString("N2") & ";", "101;LIVRE;" & 150D.ToString("N2") & ";",
                      "102;LIMPEZA;" & 100D.ToString("N2") & ";", "201;MANUTENCAO;" & 90D.ToString("N2") & ";"}, File.ReadAllLines(arq))
    End Sub

End Class
