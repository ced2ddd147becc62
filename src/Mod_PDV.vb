Imports System.Drawing.Printing

Public Module Mod_PDV

    ' Variaveis Gerais
    Public VR_GB_DS_ConexaoBD As String
    Public VR_GB_DS_StsPesq As String
    Public VR_GB_DS_TPTelaPesq As String
    Public VR_GB_LimpaTela As Boolean

    Public VR_GB_ID_UserSis As Integer
    Public VR_GB_ID_Empresa As Integer
    Public VR_GB_ID_PDV As Integer
    Public VR_GB_ID_Estoque As Integer ' estoque padrão do PDV
    Public VR_GB_ID_Caixa As Integer
    Public VR_GB_NM_Usuario As String
    Public VR_GB_DS_Empresa As String
    Public VR_GB_DS_PDV As String
    Public VR_GB_NM_Impressora As String ' impressora térmica do PDV
    Public VR_GB_IN_Touch As Boolean     ' terminal de toque
    Public VR_GB_TP_PDV As String = "HOTEL" ' PDV / HOTEL / RESTAURANTE
    Public VR_GB_NR_Largura As Integer = 48 ' largura de impressão em caracteres

    ' === Supervisor: uso direto de quem tem permissão; senão, pede liberação ===
    Public Function Pode(item As String) As Boolean
        If Valor("SELECT 1 FROM GC_AcCYTERIA WHERE ID_Usuario = @P0 AND IN_SupervPDV = 1", VR_GB_ID_UserSis) IsNot Nothing Then Return True
        Using f As New Frm_Supervisor : f.Item = item : Return f.ShowDialog = DialogResult.OK : End Using
    End Function

    ' === Identifica a máquina e o usuário no PDV (a permissão é da ESTAÇÃO) ===
    Public Function Entrar(usuario As String, senha As String) As String
        Dim msg As String = Proc("PGC_PDVLogin",
            "@VR_NM_Maquina", System.Environment.MachineName.ToUpper,
            "@VR_NM_Usuario", usuario,
            "@VR_DS_Senha", senha)
        If msg.StartsWith("ERRO") Then Return msg
        Dim d As DataRow = Dados.Rows(0)
        VR_GB_ID_UserSis = CInt(d("ID_Usuario"))
        VR_GB_NM_Usuario = d("NM_Usuario").ToString
        VR_GB_ID_Empresa = CInt(d("ID_Empresa"))
        VR_GB_DS_Empresa = d("DS_Empresa").ToString
        VR_GB_ID_PDV = CInt(d("ID_PDV"))
        VR_GB_DS_PDV = d("DS_PDV").ToString
        VR_GB_TP_PDV = d("TP_PDV").ToString
        VR_GB_IN_Touch = CBool(d("IN_TouchScreen"))
        VR_GB_ID_Estoque = CInt(If(Nulo(d("ID_Estoque")), 0))
        VR_GB_ID_Caixa = CInt(If(Nulo(d("ID_PDVCaixa")), 0))
        VR_GB_NM_Impressora = d("NM_Impressora").ToString
        VR_GB_NR_Largura = CInt(d("NR_LarguraCupom"))
        Return msg
    End Function

    ' === Pergunta caracteres de entrada ===
    ' (o Enter confirma, o ESC sai)
    Public Function Perguntar(titulo As String, Optional senha As Boolean = False) As String
        Using f As New Form With {.Text = "CYTERIA - Ponto de Venda", .FormBorderStyle = FormBorderStyle.FixedDialog,
          .MaximizeBox = False, .MinimizeBox = False, .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(460, 120)}
            f.Font = New Font("Microsoft Sans Serif", 10.0!)
            Dim tx As New TextBox With {.Location = New Point(12, 36), .Width = 436,
                .CharacterCasing = If(senha, CharacterCasing.Normal, CharacterCasing.Upper), .UseSystemPasswordChar = senha}
            Dim ok As New Button With {.Text = "Confirmar (Enter)", .BackColor = SystemColors.Info,
                .Location = New Point(212, 72), .Size = New Size(140, 36), .DialogResult = DialogResult.OK}
            Dim nao As New Button With {.Text = "Sair (ESC)", .BackColor = Color.FromArgb(246, 246, 246),
                .Location = New Point(358, 72), .Size = New Size(90, 36), .DialogResult = DialogResult.Cancel}
            f.Controls.AddRange(New Control() {New Label() With {.Text = titulo, .Location = New Point(12, 15), .AutoSize = True}, tx, ok, nao})
            f.AcceptButton = ok : f.CancelButton = nao : Teclado.Anexar(f)
            Return If(f.ShowDialog = DialogResult.OK, tx.Text.Trim, "")
        End Using
    End Function

    ' === Abre uma tela modal e libera a memória ao fechar ===
    Public Sub Tela(f As Form)
        Using f : f.ShowDialog() : End Using
    End Sub

    ' === Abertura ou fechamento do caixa no botão reutilizável ===
    Public Sub Caixa()
        If VR_GB_ID_Caixa = 0 Then Tela(New Frm_AbertCx) Else Tela(New Frm_FechCx)
    End Sub

    Public Sub Sangria()
        If VR_GB_ID_Caixa > 0 AndAlso Pode("SANGRIA/SUPRIMENTO") Then Tela(New Frm_SangSup)
    End Sub


    ' === Movimento do caixa do dia (qualquer usuário) ===
    Public Sub MovCaixa()
        If VR_GB_ID_Caixa > 0 Then Tela(New Frm_MovCx)
    End Sub

    ' === Cadastro simplificado de hóspedes (check-in / check-out) ===
    Public Sub Hospede()
        Tela(New Frm_CadHosp)
    End Sub

    ' === Impressão do cupom não-fiscal (texto simples) ===
    Public Sub Imprimir(texto As String)
        Dim linhas = (VR_GB_DS_Empresa & vbLf & "TERMINAL " & VR_GB_DS_PDV & " - " &
            Now.ToString("dd/MM/yyyy HH:mm") & vbLf & New String("-"c, VR_GB_NR_Largura) &
            vbLf & texto).Split({vbLf}, StringSplitOptions.None)
        Dim i As Integer
        Using d As New PrintDocument()
            If VR_GB_NM_Impressora <> "" Then d.PrinterSettings.PrinterName = VR_GB_NM_Impressora
            AddHandler d.PrintPage, Sub(s, e)
                                        ' In points, as Mono draws a printer page whatever the unit; the
                                        ' margins come in hundredths of an inch.
                                        e.Graphics.PageUnit = GraphicsUnit.Point
                                        Using f As New Font("Courier New", 8)
                                            Dim y As Single
                                            While i < linhas.Length AndAlso y < e.MarginBounds.Bottom * 0.72F
                                                e.Graphics.DrawString(linhas(i), f, Brushes.Black, 5, y)
                                                y += f.GetHeight(e.Graphics) : i += 1
                                            End While
                                        End Using
                                        e.HasMorePages = i < linhas.Length
                                    End Sub
            d.Print()
        End Using
    End Sub

    ' === Linha do cupom com o valor alinhado à direita ===
    Public Function LinhaCupom(txt As String, v As Object) As String
        Dim r As String = Moeda(v)
        Return Left(txt, VR_GB_NR_Largura - r.Length - 1).PadRight(VR_GB_NR_Largura - r.Length) & r & vbLf
    End Function

End Module
