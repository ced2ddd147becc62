Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Headers

Public Class Frm_Fundo : Inherits Form

    ''' <summary>
    ''' Fills the whole form and scales the image to fit without distorting its proportions.
    ''' </summary>
    Private ReadOnly Foto As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}

    Private ReadOnly ID_Empresa As Integer

    Public Sub New(idEmpresa As Integer)

        ID_Empresa = idEmpresa

        Me.Text = "CYTERIA - Ponto de Venda"

        ' With no border and a maximized window, the form covers the screen as a full-size
        ' background.
        Me.FormBorderStyle = FormBorderStyle.None
        Me.WindowState = FormWindowState.Maximized
        Me.BackColor = Color.White

        Me.Controls.Add(Foto)

    End Sub

    ''' <summary>
    ''' Runs after the form is first displayed, so the lookup and download do not delay its
    ''' appearance. Any failure leaves the picture empty.
    ''' </summary>
    Private Async Sub Frm_Fundo_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try

            ' A null, missing or non-positive file id makes Carregar return Nothing, which leaves
            ' no image.
            Foto.Image = Await Carregar(Mod_BD.Valor("SELECT ID_ArqPDV FROM GC_Empresas WHERE ID_Empresa = @P0", ID_Empresa))

        Catch
            ' Nenhum tratamento de erro necessário.
        End Try

    End Sub

    Private Shared Async Function Carregar(idArquivo As Object) As Task(Of Image)

        If idArquivo Is Nothing OrElse IsDBNull(idArquivo) OrElse CInt(idArquivo) <= 0 Then Return Nothing

        Dim idArq As Integer = CInt(idArquivo)

        Dim infoArq As DataTable = Mod_BD.Tabela("SELECT DT_Inclu, DS_Exten FROM GA_Arquivos WHERE ID_Arquivo = @P0 AND ST_Arquivo = 'A'", idArq)

        Dim configAPI As DataTable = Mod_BD.Tabela("SELECT TOP 1 IN_ConfAPI, DS_URLAPI, DS_TokenAPI, DS_PastaRaiz FROM GA_Config")

        ' Returns Nothing when the file row is absent or not marked 'A', or when there is no
        ' configuration row.
        If infoArq.Rows.Count = 0 OrElse configAPI.Rows.Count = 0 Then Return Nothing

        Dim dataInclu As Date = CDate(infoArq.Rows(0)("DT_Inclu"))

        Dim tipoArq As String = infoArq.Rows(0)("DS_Exten").ToString.Trim

        Dim config As DataRow = configAPI.Rows(0)

        ' Makes "png" and ".png" both end up as ".png" before the extension is used in the path or
        ' query.
        If Not tipoArq.StartsWith(".") Then tipoArq = "." & tipoArq

        Dim bytes As Byte()

        ' A null IN_ConfAPI counts as false, so the file is read from the local root folder.
        If Not IsDBNull(config("IN_ConfAPI")) AndAlso CBool(config("IN_ConfAPI")) Then
            Using http As New HttpClient()
                http.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", config("DS_TokenAPI").ToString.Trim)

                Dim base As String = config("DS_URLAPI").ToString.Trim.TrimEnd("/"c)

                bytes = Await http.GetByteArrayAsync(base & "/api/arquivos/baixar?VR_DT_INCLU=" & Uri.EscapeDataString(dataInclu.ToString("yyyy-MM-ddTHH:mm:ss")) & "&VR_ID_ARQUIVO=" & CStr(idArq) & "&VR_DS_EXTEN=" & Uri.EscapeDataString(tipoArq))
            End Using
        Else
            ' For example, id 42 with ".PNG" reads DS_PastaRaiz\yyyyMM\42.png, where the month
            ' folder comes from DT_Inclu.
            Dim arqPath As String = Path.Combine(config("DS_PastaRaiz").ToString.Trim, dataInclu.ToString("yyyyMM"), CStr(idArq) & tipoArq.ToLower)

            ' The blocking read runs on a thread-pool thread so the UI thread stays responsive.
            bytes = Await Task.Run(Function() File.ReadAllBytes(arqPath))
        End If

        Using ms As New MemoryStream(bytes), img As Image = Image.FromStream(ms)
            ' Image.FromStream needs its stream open for the image's lifetime, so copying into a
            ' new Bitmap lets the MemoryStream and the first image be disposed here.
            Return New Bitmap(img)
        End Using

    End Function

End Class
