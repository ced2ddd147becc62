' Activates a license from a typed key: the key is normalized, the matching license file is
' downloaded to the temp folder, then checked for authenticity, required data, expiry and modules.
' The user confirms the company, and the file is copied to the fixed license path.
' CarregarLicencaValida returns either a license or Nothing with a message in Erro, which the
' click handler shows in the status strip and a message box. On every path the temp file is
' removed and the inputs are re-enabled; success is reported to the caller through DialogResult.
Imports System.IO

Public Class Frm_Licenca

    Public Const ARQ_LICENCA As String = "C:\EvviTro\Licença\licenca.lic"

    Private Function NormalizarChave(Chave As String) As String

        If String.IsNullOrWhiteSpace(Chave) Then Return ""

        ' Keeps only the digits, so "1234-5678-9012-3456" becomes "1234567890123456"; any other
        ' shape, such as 15 digits, falls through to the trimmed, upper-cased input.
        Dim Numerica = New String(Chave.Where(AddressOf Char.IsDigit).ToArray())

        If Numerica.Length = 16 Then Return Numerica

        Return Chave.Trim().ToUpperInvariant()

    End Function

    ''' <summary>
    ''' Runs the checks in order: signature, required fields, expiry, modules. The first failure
    ''' sets Erro and returns Nothing, and exceptions are also turned into Erro, so callers only
    ''' need to test for Nothing.
    ''' </summary>
    Private Function CarregarLicencaValida(Caminho As String, ByRef Erro As String) As Cls_Licenca

        Erro = ""

        Try

            If Not Cls_ValidadorLicenca.ValidarArquivo(Caminho, Cls_ValidadorLicenca.ObterCaminhoChavePublica()) Then

                Erro = "ERRO: A LICENÇA NÃO É AUTÊNTICA OU FOI ALTERADA..."
                Return Nothing

            End If

            Dim Licenca As Cls_Licenca = Cls_Licenca.CarregarArquivo(Caminho)

            If Licenca Is Nothing OrElse Licenca.VR_ID_Cliente <= 0 OrElse String.IsNullOrWhiteSpace(Licenca.VR_DS_Cliente) _
                    OrElse String.IsNullOrWhiteSpace(Licenca.VR_NR_Licenca) Then

                Erro = "ERRO: A LICENÇA ESTÁ COM DADOS INVÁLIDOS..."
                Return Nothing

            End If

            ' Only dates are compared, so a license valid until today still passes and fails from
            ' the next day.
            If Licenca.VR_DT_Val.Date < Date.Today Then

                Erro = "ERRO: LICENÇA VENCIDA EM " & Licenca.VR_DT_Val.ToString("dd/MM/yyyy") & "..."
                Return Nothing

            End If

            If Licenca.VR_DS_Modulos.Count = 0 Then

                Erro = "ERRO: NENHUM MÓDULO LIBERADO NESTA LICENÇA..."
                Return Nothing

            End If

            Return Licenca

        Catch Ex As Exception

            Erro = "ERRO: " & Ex.Message
            Return Nothing

        End Try

    End Function

    Private Async Sub BTN_Ativar_Click(sender As Object, e As EventArgs) Handles BTN_Ativar.Click

        Dim Chave = NormalizarChave(TXT_Linc.Text)

        If Chave = "" Then

            MessageBox.Show("INFORME A CHAVE DA LICENÇA...", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TXT_Linc.Focus()
            Exit Sub

        End If

        ' Blocks a second click from starting another activation while the download is awaited;
        ' Finally turns both inputs back on.
        BTN_Ativar.Enabled = False
        TXT_Linc.Enabled = False
        LBL_Empresa.Text = ""

        ' The temp file is named after the normalized key, so the same key always maps to the same
        ' temp path.
        Dim Temp = Path.Combine(Path.GetTempPath(), Chave & ".lic")

        Try

            TSS_Status.Text = " LOCALIZANDO LICENÇA..."

            Dim WR_Encontrou = Await Cls_Licenca.BaixarFTP(Chave, Temp)

            If Not WR_Encontrou Then

                TSS_Status.Text = " CHAVE DE LICENÇA NÃO LOCALIZADA..."
                MessageBox.Show("A CHAVE INFORMADA NÃO POSSUI UMA LICENÇA DISPONÍVEL...", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub

            End If

            TSS_Status.Text = " VALIDANDO LICENÇA..."

            Dim Erro As String = ""
            Dim Licenca = CarregarLicencaValida(Temp, Erro)

            ' Erro already holds the full message from CarregarLicencaValida.
            If Licenca Is Nothing Then

                TSS_Status.Text = " " & Erro
                MessageBox.Show(Erro, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            End If

            LBL_Empresa.Text = Licenca.VR_DS_Cliente.ToUpper()

            Dim Resp = MessageBox.Show("LICENÇA LOCALIZADA..." & vbCrLf & vbCrLf & _
                                       "EMPRESA: " & Licenca.VR_DS_Cliente & vbCrLf & _
                                       "VALIDADE: " & Licenca.VR_DT_Val.ToString("dd/MM/yyyy") & vbCrLf & _
                                       "MÓDULOS: " & String.Join(", ", Licenca.VR_DS_Modulos) & vbCrLf & vbCrLf & _
                                       "ATIVAR PARA ESTA EMPRESA?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If Resp = DialogResult.No Then

                TSS_Status.Text = " ATIVAÇÃO CANCELADA..."
                Exit Sub

            End If

            ' The folder is created first because File.Copy needs an existing target directory;
            ' overwrite True replaces any license already active.
            Dim Pasta As String = Path.GetDirectoryName(ARQ_LICENCA)

            Directory.CreateDirectory(Pasta)
            File.Copy(Temp, ARQ_LICENCA, True)

            TSS_Status.Text = " LICENÇA ATIVADA COM SUCESSO..."
            MessageBox.Show("LICENÇA ATIVADA COM SUCESSO...", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.DialogResult = DialogResult.OK

        Catch Ex As Exception

            TSS_Status.Text = " ERRO NA ATIVAÇÃO..."

            MessageBox.Show("ERRO: " & Ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' Deletion errors are swallowed so cleanup can't replace the message already shown or
            ' skip re-enabling the controls.
            Try

                If File.Exists(Temp) Then File.Delete(Temp)

            Catch
            End Try

            BTN_Ativar.Enabled = True
            TXT_Linc.Enabled = True

        End Try

    End Sub

End Class
