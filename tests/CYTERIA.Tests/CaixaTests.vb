Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>
''' Register tests run through the real forms, with dialogs answered by Ui handlers that are
''' registered before the action that opens them.
''' </summary>
Public Class CaixaTests

    Private Shared Sub Supervisor(senha As String)
        ' The handler must be in place before the modal supervisor dialog opens. It types the
        ' password and confirms.
        Ui.Quando(Of Frm_Supervisor)(Sub(s)
            s.TXT_Senha.Text = senha
            s.Btn_OK.PerformClick()
        End Sub)
    End Sub

    ' The key as the form receives it (KeyPreview).
    Private Shared Sub Tecla(f As Form, k As Keys)
        ' OnKeyDown is protected, so it is invoked through reflection on the form itself. This
        ' reaches the form's key handling whichever control has focus.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New KeyEventArgs(k)})
    End Sub

    Private Shared Sub Ok(nome As String, ParamArray v() As Object)
        ' A procedure result beginning with "ERRO" fails the test, with the procedure's name as
        ' the assertion message.
        Assert.False(Mod_BD.Proc(nome, v).StartsWith("ERRO"), nome)
    End Sub

    ' Signs ANA in and opens the register with a float of 100 in cash.
    Private Shared Sub Aberto()
        Banco.Preparar()
        Banco.Entrar()
        ' The new register's ID comes back as an output parameter, read with Mod_BD.Saida and
        ' stored globally. After Preparar it is 1.
        Ok("PGC_PDVCaixaAbrir", "@VR_ID_Empresa", 1, "@VR_ID_PDV", 1, "@VR_ID_Usuario", 1, "@VR_VL_Abertura", 100D)
        VR_GB_ID_Caixa = CInt(Mod_BD.Saida("@VR_ID_PDVCaixa"))
    End Sub

    ' How many PDFs printed since the moment hold the text (waits up to 10 s for the number expected).
    Private Shared Function Impressos(desde As Date, texto As String, esperado As Integer) As Integer
        ' Counts PDFs in ~/PDF written at or after desde whose text, from pdftotext writing to
        ' stdout ("-"), contains texto. It polls up to 50 times, 200 ms apart, and returns the
        ' last count even if that is below esperado.
        Dim n As Integer
        For i = 1 To 50
            n = New DirectoryInfo(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")).GetFiles("*.pdf").Count(
                Function(a) a.LastWriteTime >= desde AndAlso Process.Start(New ProcessStartInfo("pdftotext", a.FullName & " -") With {
                    .UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd.Contains(texto))
            If n >= esperado Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Return n
    End Function

    ' Reversal of the grid's second row: the supervisor's release, then the reason asked.
    Private Shared Sub Estornar(m As Frm_MovCx, motivo As String)
        ' Rows(1) is the second movement. Both dialog handlers are registered before the Estornar
        ' click that opens them.
        m.DGV_Mov.CurrentCell = m.DGV_Mov.Rows(1).Cells("Tipo")
        Supervisor("9999")
        ' Only a plain Form matches, because the type is compared exactly, so the supervisor
        ' dialog is never taken for the reason prompt. The reason goes into its first text box,
        ' and AcceptButton confirms it.
        Ui.Quando(Of Form)(Sub(q)
            q.Controls.OfType(Of TextBox).First.Text = motivo
            q.AcceptButton.PerformClick()
        End Sub, Function(q) q.GetType Is GetType(Form))
        m.Btn_Estornar.PerformClick()
    End Sub

    ' Rows of the movement grid as "Tipo Forma Valor Origem Situação", then the totals.
    Private Shared Function Linhas(f As Frm_MovCx) As String
        ' Each row's formatted cells are joined with spaces and trimmed, so empty Origem and
        ' Situação leave no trailing spaces. Rows are joined with "|", followed by "#" and the
        ' totals label.
        Return String.Join("|", f.DGV_Mov.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ",
            {"Tipo", "Forma", "Valor", "Origem", "Situação"}.Select(Function(c) r.Cells(c).FormattedValue)).Trim)) & "#" & f.LBL_Totais.Text
    End Function

    <Fact>
    Public Sub Abertura_TrocoInicialEJanelaPrincipal()
        Banco.Preparar()
        Banco.Entrar()
        Dim tela As String = ""
        Ui.Rodar(Sub()
            Dim p As New Frm_Principal
            p.Show()
            ' Handles the opening dialog. -5 is refused and leaves the register ID at 0, then 150
            ' is accepted.
            Ui.Quando(Of Frm_AbertCx)(Sub(a)
                tela = a.TXT_Terminal.Text & "|" & a.TXT_Usuario.Text & "|" & a.TXT_VL_Abertura.Text
                a.TXT_VL_Abertura.Text = "-5,00" : a.Btn_Abrir.PerformClick()
                tela &= "|" & a.TXT_Status.Text & "|" & VR_GB_ID_Caixa
                a.TXT_VL_Abertura.Text = "150,00" : a.Btn_Abrir.PerformClick()
            End Sub)
            ' No register is open yet, so this click opens Frm_AbertCx, which the handler above
            ' answers.
            p.MI_Caixa.PerformClick()
            tela &= "|" & p.LBL_Caixa.Text & "|" & p.MI_Caixa.Text & "|" & p.MI_MovCx.Enabled & "|" & p.MI_Sangria.Enabled
            ' Answers the exit question. Ui.Mensagens then shows it warned that the register is
            ' still open.
            Ui.Msg(DialogResult.Yes)
            p.Close()
        End Sub)
        Assert.Equal("RECEPCAO|ANA|0,00|ERRO: O TROCO INICIAL NÃO PODE SER NEGATIVO...|0|CAIXA LIVRE|Fechar Caixa|True|True", tela)
        Assert.Equal({"O CAIXA CONTINUA ABERTO. DESEJA SAIR DO CYTERIA?"}, Ui.Mensagens)
        Assert.Equal(1, VR_GB_ID_Caixa)
        ' The opening float is stored as an ABERTURA movement in payment type 1 (DINHEIRO) for
        ' 150.
        Assert.Equal("ABERTURA 1 150,00", String.Join(" ", Banco.Executar("SELECT TP_Mov, ID_TpPagto, VL_Mov FROM GC_PDVCaixaMov").Rows(0).ItemArray))
    End Sub

    <Fact>
    Public Sub SangriaSuprimento_SupervisorMotivoCupomEMovimento()
        Aberto()
        Dim desde = Now, erro As String = "", grade As String = ""
        Ui.Rodar(Sub()
            ' Mod_PDV.Sangria asks for the supervisor before showing Frm_SangSup, so both handlers
            ' are queued before the call.
            Supervisor("9999")
            Ui.Quando(Of Frm_SangSup)(Sub(s)
                ' Confirming with no reason leaves the form open with an error, so a second
                ' confirm with a reason can follow.
                s.TXT_Valor.Text = "30,00" : s.Btn_Confirmar.PerformClick()
                erro = s.TXT_Status.Text
                s.TXT_Motivo.Text = "TROCO PARA O BAR" : s.Btn_Confirmar.PerformClick()
            End Sub)
            Mod_PDV.Sangria()
            Supervisor("9999")
            Ui.Quando(Of Frm_SangSup)(Sub(s)
                s.RB_Suprimento.Checked = True
                s.TXT_Valor.Text = "50,00" : s.TXT_Motivo.Text = "REFORCO" : s.Btn_Confirmar.PerformClick()
            End Sub)
            Mod_PDV.Sangria()
            Ui.Quando(Of Frm_MovCx)(Sub(m)
                grade = Linhas(m)
                m.Close()
            End Sub)
            Mod_PDV.MovCaixa()
        End Sub)
        Assert.Equal("ERRO: INFORME O MOTIVO...", erro)
        ' A withdrawal is shown negative. Cash totals 100 - 30 + 50 = 120.
        Assert.Equal("ABERTURA DINHEIRO 100,00|SANGRIA DINHEIRO -30,00|SUPRIMENTO DINHEIRO 50,00#DINHEIRO 120,00", grade)
        Dim cupom = Impressora.Impresso(desde, "MOTIVO: TROCO PARA O BAR")
        ' The slip shows the company name, the terminal with date and time, a 40-dash rule
        ' matching NR_LarguraCupom from Preparar, and then the movement type.
        Assert.Matches("(?m)^ *HOTEL TESTE LTDA\s+TERMINAL RECEPCAO - \d\d/\d\d/\d{4} \d\d:\d\d\s+-{40}\s+SANGRIA", cupom)
        ' The value ends where the 40-character rule ends.
        Assert.Equal(Regex.Match(cupom, "(?m)^ *-{40}").Length, Regex.Match(cupom, "(?m)^ *VALOR +30,00$").Length)
        Assert.Contains("SUPRIMENTO", Impressora.Impresso(desde, "MOTIVO: REFORCO"))
    End Sub

    <Fact>
    Public Sub MovCx_OrigemTotaisEstornoEImpressao()
        Aberto()
        ' The stay uses room ID 1, number 101, so a receipt whose origin is this stay is shown as
        ' "QUARTO 101".
        Banco.Executar("INSERT INTO GH_Hospedagem (ID_Quarto, VL_Diaria) VALUES (1, 150)")
        ' Payment type 2 is CARTAO, so this receipt lands on the card total.
        Ok("PGC_PDVCaixaMov", "@VR_ID_PDVCaixa", 1, "@VR_TP_Mov", "RECEBIMENTO", "@VR_ID_TpPagto", 2, "@VR_VL_Mov", 80D,
           "@VR_DS_Origem", "GH_HOSPEDAGEM", "@VR_ID_Origem", 1, "@VR_ID_Usuario", 1)
        Dim desde = Now, estados As New List(Of String)
        Ui.Rodar(Sub()
            Ui.Quando(Of Frm_MovCx)(Sub(m)
                estados.Add(m.LBL_Terminal.Text & " " & m.LBL_Usuario.Text & " " & m.LBL_Abertura.Text)
                estados.Add(Linhas(m))
                ' An empty reason cancels the reversal.
                Estornar(m, "")
                estados.Add(Linhas(m))
                ' Reversing adds an ESTORNO row of -80 and marks both rows ESTORNADO, bringing the
                ' card total to 0.
                Estornar(m, "COBRADO ERRADO")
                estados.Add(m.TXT_Status.Text & " " & Linhas(m))
                ' The second row is already reversed, so a second reversal is refused.
                Estornar(m, "DE NOVO")
                estados.Add(m.TXT_Status.Text)
                ' F8 prints the movement list that the final assertion reads.
                Tecla(m, Keys.F8)
                m.Close()
            End Sub)
            Mod_PDV.MovCaixa()
        End Sub)
        Assert.Equal("RECEPCAO ANA " & Format(Banco.Um("SELECT DT_Abertura FROM GC_PDVCaixa"), "dd/MM/yyyy HH:mm"), estados(0))
        Assert.Equal("ABERTURA DINHEIRO 100,00|RECEBIMENTO CARTAO 80,00 QUARTO 101#DINHEIRO 100,00   ·   CARTAO 80,00", estados(1))
        Assert.Equal(estados(1), estados(2))
        Assert.Equal("MOVIMENTO ESTORNADO... ABERTURA DINHEIRO 100,00|RECEBIMENTO CARTAO 80,00 QUARTO 101 ESTORNADO|" &
                     "ESTORNO CARTAO -80,00 QUARTO 101 ESTORNADO#DINHEIRO 100,00   ·   CARTAO 0,00", estados(3))
        Assert.Equal("ERRO: MOVIMENTO JÁ ESTORNADO...", estados(4))
        ' The reversal also removes the amount from the stay's received total.
        Assert.Equal(0D, CDec(Banco.Um("SELECT VL_Recebido FROM GH_FN_ResumoHospedagem(1)")))
        ' "." stands for Nº and Ç: the harness reads pdftotext's output as ASCII under Mono.
        Dim lista = Impressora.Impresso(desde, "MOVIMENTO DO CAIXA N")
        Assert.Matches("MOVIMENTO DO CAIXA N.+ 1\s+\d\d:\d\d ABERTURA DINHEIRO +100,00\s+\d\d:\d\d RECEBIMENTO CARTAO +80,00\s+" &
                       "\d\d:\d\d ESTORNO CARTAO +-80,00\s+DINHEIRO 100,00\s+CARTAO 0,00", lista)
    End Sub

    <Fact>
    Public Sub Fechamento_DiferencaPedeSupervisorResultadoECupom()
        Aberto()
        ' Cash: float 100, a withdrawal of 30 reversed; card: 80.
        Ok("PGC_PDVCaixaMov", "@VR_ID_PDVCaixa", 1, "@VR_TP_Mov", "RECEBIMENTO", "@VR_ID_TpPagto", 2, "@VR_VL_Mov", 80D, "@VR_ID_Usuario", 1)
        ' No payment type is given, yet the closing counts it under DINHEIRO. As movement 3 it is
        ' then reversed by user 2, BETO, leaving cash at 100.
        Ok("PGC_PDVCaixaMov", "@VR_ID_PDVCaixa", 1, "@VR_TP_Mov", "SANGRIA", "@VR_VL_Mov", 30D, "@VR_DS_Motivo", "BANCO", "@VR_ID_Usuario", 1)
        Ok("PGC_PDVCaixaEstorno", "@VR_ID_PDVCaixaMov", 3, "@VR_DS_Motivo", "ENGANO", "@VR_ID_Usuario", 2)
        Dim desde = Now, estados As New List(Of String)
        Ui.Rodar(Sub()
            Dim p As New Frm_Principal
            p.Show()
            Ui.Quando(Of Frm_FechCx)(Sub(f)
                Dim g = f.DGV_Valores
                ' Column 1 holds the payment type names, in the order CARTAO then DINHEIRO.
                estados.Add(String.Join(" ", g.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value)))
                ' Counted cash of 70 against the system's 100 forces the supervisor check.
                g.Rows(0).Cells(2).Value = 80D : g.Rows(1).Cells(2).Value = 70D
                Ui.Msg(DialogResult.Yes)
                Ui.Quando(Of Frm_Supervisor)(Sub(s)
                    ' 1111 is ANA's password, and she is not a supervisor, so OK does not release.
                    ' Cancel then leaves the register open (ID 1, one unclosed row).
                    s.TXT_Senha.Text = "1111" : s.Btn_OK.PerformClick()
                    s.Btn_Cancelar.PerformClick()
                End Sub)
                f.Btn_Fechar.PerformClick()
                estados.Add(f.TXT_Status.Text & " " & VR_GB_ID_Caixa & " " & Banco.Um("SELECT COUNT(*) FROM GC_PDVCaixa WHERE DT_Fechamento IS NULL"))
                ' Counts that match close with no supervisor.
                g.Rows(1).Cells(2).Value = 100D
                Ui.Msg(DialogResult.Yes)
                f.Btn_Fechar.PerformClick()
                estados.Add(f.TXT_Status.Text & " " & f.GB_Valores.Text & " " & f.Btn_Fechar.Text)
                estados.Add(String.Join("|", g.Rows.Cast(Of DataGridViewRow).Select(
                    Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue)))))
                ' F2 reprints the closing slip, giving the second PDF counted below.
                Tecla(f, Keys.F2)
                f.Close()
            End Sub)
            ' The register is open when the window starts, so this click opens Frm_FechCx for the
            ' handler above.
            p.MI_Caixa.PerformClick()
            estados.Add(p.LBL_Caixa.Text & " " & p.MI_Caixa.Text)
            ' With the register closed, the exit question no longer mentions an open register.
            Ui.Msg(DialogResult.Yes)
            p.Close()
        End Sub)
        Assert.Equal("CARTAO DINHEIRO", estados(0))
        Assert.Equal("ERRO: O VALOR CONTADO NÃO CONFERE. CONTE DE NOVO OU CHAME O SUPERVISOR(A)... 1 1", estados(1))
        Assert.Equal("CAIXA 1 FECHADO... Resultado do fechamento: Imprimir (F2)", estados(2))
        Assert.Equal("CARTAO 80,00 80,00 0,00|DINHEIRO 100,00 100,00 0,00", estados(3))
        Assert.Equal("CAIXA FECHADO Abrir Caixa", estados(4))
        Assert.Equal({"CONFIRMA O FECHAMENTO DO CAIXA?", "CONFIRMA O FECHAMENTO DO CAIXA?", "DESEJA SAIR DO CYTERIA?"}, Ui.Mensagens)
        Assert.Equal(0, VR_GB_ID_Caixa)
        ' Signing in again does not pick up the register once it is closed.
        Banco.Entrar()
        Assert.Equal(0, VR_GB_ID_Caixa)
        Dim cupom = Impressora.Impresso(desde, "FECHAMENTO DO CAIXA N")
        Assert.Matches("FECHAMENTO DO CAIXA N.+ 1\s+ANA\s+CARTAO\s+SISTEMA +80,00\s+INFORMADO +80,00\s+DIFEREN.+A +0,00\s+" &
                       "DINHEIRO\s+SISTEMA +100,00\s+INFORMADO +100,00\s+DIFEREN.+A +0,00", cupom)
        ' Printed on closing, and once more by F2.
        Assert.Equal(2, Impressos(desde, "FECHAMENTO DO CAIXA N", 2))
    End Sub

    <Fact>
    Public Sub Imprimir_TextoLongoEmVariasPaginas()
        Banco.Preparar()
        Banco.Entrar()
        Dim desde = Now
        ' 300 numbered lines, far more than fit on one page.
        Mod_PDV.Imprimir(String.Join(vbLf, Enumerable.Range(1, 300).Select(Function(i) "LINHA " & i.ToString("000"))))
        Dim texto = Impressora.Impresso(desde, "LINHA 300")
        Assert.Contains("LINHA 001", texto)
        ' pdftotext ends each page with a form feed (character 12), so one page splits into two
        ' pieces. More than two pieces means the text continued onto further pages.
        Assert.True(texto.Split(ChrW(12)).Length > 2, "uma página só")
        ' No line is lost where a page ends.
        Assert.Equal(300, Regex.Matches(texto, "LINHA \d{3}").Count)
    End Sub

End Class
