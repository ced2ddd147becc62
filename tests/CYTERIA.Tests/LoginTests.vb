Imports System.Reflection
Imports Microsoft.Win32

Public Class LoginTests

    ''' <summary>
    ''' Returns the same form so a caller can read its status right after the click.
    ''' </summary>
    Private Shared Function Digitar(f As Frm_Supervisor, senha As String) As Frm_Supervisor
        f.TXT_Senha.Text = senha
        f.Btn_OK.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub ConfServer_ConfereGravaCifradoERecusaSenhaAdmin()
        Banco.Preparar()
        Dim status As String = "", gravou As Boolean
        Ui.Rodar(Sub()
                     Ui.Quando(Of Frm_ConfServer)(
                         Sub(f)
                             f.TXT_IP_Server1.Text = "127.0.0.1" : f.TXT_NM_Server1.Text = "HOTEL" : f.TXT_NM_BD1.Text = Banco.Nome
                             f.TXT_DS_Login1.Text = "cyteria" : f.TXT_DS_Senha1.Text = " "
                             f.Btn_Gravar.PerformClick()
                             Assert.Contains("PREENCHA TODOS OS CAMPOS...", f.TXT_Status_Conf.Text)
                             ' An address that cannot be reached fails the connection test and
                             ' marks server 1 as not connected.
                             f.TXT_IP_Server1.Text = "127.0.0.1,1" : f.TXT_DS_Senha1.Text = "cyteria"
                             f.Btn_Gravar.PerformClick()
                             ' The first ten characters of the first status line come before the
                             ' ERRO: text.
                             Assert.StartsWith("ERRO: ", f.TXT_Status_Conf.Lines(0).Substring(10))
                             Assert.Equal("Não foi possível conectar", f.Lbl_Sit1.Text)
                             f.TXT_IP_Server1.Text = "127.0.0.1"
                             f.Btn_Gravar.PerformClick()
                             ' Copied out to be asserted after the screen code has run.
                             status = f.TXT_Status_Conf.Text
                         End Sub)
                     Ui.Msg()
                     ' With False, Configurar returns True once the screen has saved.
                     gravou = Sessao_PDV.Configurar(Nothing, False)
                 End Sub)
        Assert.True(gravou)
        Assert.Contains("CONEXÃO OK. TERMINAIS CADASTRADOS: 1", status)
        Assert.Equal({"CONFIGURAÇÃO GRAVADA..."}, Ui.Mensagens)
        ' CHAVE is a private constant read by reflection; it names the key under HKEY_CURRENT_USER
        ' that holds the settings.
        Dim chave = GetType(Sessao_PDV).GetField("CHAVE", BindingFlags.NonPublic Or BindingFlags.Static).GetRawConstantValue()
        Using k = Registry.CurrentUser.OpenSubKey(CStr(chave))
            ' The password is not stored as the plain text typed.
            Assert.NotEqual("cyteria", k.GetValue("Senha"))
        End Using
        ' Reading back gives the database name and the same connection string the test database
        ' uses.
        Assert.Equal(Banco.Nome, Sessao_PDV.Ler("Banco"))
        Assert.Equal(Banco.Conexao, Sessao_PDV.Conexao())

        Ui.Rodar(Sub()
                     Ui.Quando(Of Form)(Sub(f)
                                            f.Controls.OfType(Of TextBox).First.Text = "errada"
                                            f.AcceptButton.PerformClick()
                                        End Sub, Function(f) f.GetType Is GetType(Form))
                     Ui.Msg()
                     ' With True an admin password is asked in a plain Form. A wrong one makes
                     ' Configurar return False with SENHA ADMINISTRATIVA INCORRETA...
                     gravou = Sessao_PDV.Configurar(Nothing, True)
                 End Sub)
        Assert.False(gravou)
        Assert.Equal({"SENHA ADMINISTRATIVA INCORRETA..."}, Ui.Mensagens)
    End Sub

    <Fact>
    Public Sub Splash_TestarAchaOTerminalDestaMaquina()
        Banco.Preparar()
        ' Testar and VR_DS_Terminal are private, so both are reached by reflection.
        Dim testar = GetType(Frm_Splash).GetMethod("Testar", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim terminal = GetType(Frm_Splash).GetField("VR_DS_Terminal", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using s As New Frm_Splash
            ' An empty result, and RECEPCAO found as this machine's terminal.
            Assert.Equal("", testar.Invoke(s, Nothing))
            Assert.Equal("RECEPCAO", terminal.GetValue(s))
        End Using
        ' With every terminal inactive, Testar still returns an empty string but finds no
        ' terminal.
        Banco.Executar("UPDATE GC_PDV SET IN_Inativo = 1")
        Using s As New Frm_Splash
            Assert.Equal("", testar.Invoke(s, Nothing))
            Assert.Null(terminal.GetValue(s))
        End Using
    End Sub

    <Fact>
    Public Sub Login_SenhaPerguntaEJanelaPrincipal()
        Banco.Preparar()
        Dim telaPrincipal As String = ""
        Ui.Rodar(Sub()
                     Dim f As New Frm_Login
                     f.Show()
                     Assert.Equal("RECEPCAO (HOTEL)", f.TXT_Terminal.Text)
                     ' 0000 is refused. 1111 is valid and leads to the birth month question, where
                     ' 07 is wrong and 03 is right.
                     f.TXT_DS_Senha.Text = "0000" : f.Btn_Entrar.PerformClick()
                     Assert.Equal("ERRO: SENHA INVÁLIDA...", f.TXT_Status.Text)
                     f.TXT_DS_Senha.Text = "1111" : f.Btn_Entrar.PerformClick()
                     Assert.Equal("Qual o mês seu de nascimento?", f.L_Confirma.Text)
                     f.Txt_Login.Text = "07" : f.Btn_Entrar.PerformClick()
                     Assert.Equal("ERRO: DADOS NÃO CONFIRMADOS...", f.TXT_Status.Text)
                     ' The main window's status labels and menu states are joined here for the
                     ' assert at the end.
                     Ui.Quando(Of Frm_Principal)(Sub(p)
                                                     telaPrincipal = String.Join("|", p.TSS_Empresa.Text, p.TSS_Term.Text, p.LBL_Caixa.Text,
                                                         p.LBL_Operador.Text, p.MI_Caixa.Text, p.MI_Caixa.Enabled, p.MI_MovCx.Enabled, p.MI_Entrada.Enabled)
                                                     p.Close()
                                                 End Sub)
                     Ui.Msg(DialogResult.Yes)
                     f.Txt_Login.Text = "03" : f.Btn_Entrar.PerformClick()
                 End Sub)
        ' With the cash register closed, Abrir Caixa is the only one of the three items enabled.
        Assert.Equal("EMPRESA: HOTEL TESTE LTDA|TERMINAL: RECEPCAO (HOTEL)|CAIXA FECHADO|OPERADOR(A): ANA|Abrir Caixa|True|False|False", telaPrincipal)
        Assert.Equal({"DESEJA SAIR DO CYTERIA?"}, Ui.Mensagens)
        ' After the month question, the next verification for user 1 is DIA_NASCIMENTO.
        Assert.Equal("DIA_NASCIMENTO", Banco.Um("SELECT DS_TPVerifProx FROM GC_Usuarios WHERE ID_Usuario = 1"))
        Assert.Equal(1, Mod_PDV.VR_GB_ID_UserSis)
    End Sub

    <Fact>
    Public Sub Operador_SaidaComSupervisorEEntradaPorSenha()
        Banco.Preparar()
        Banco.Entrar()
        Ui.Rodar(Sub()
                     Dim p As New Frm_Principal
                     p.Show()
                     ' 1111 is refused as not a supervisor's password; 9999 is accepted and the
                     ' exit goes through.
                     Ui.Quando(Of Frm_Supervisor)(Sub(s) Assert.Equal("ERRO: SENHA INVÁLIDA OU USUÁRIO NÃO É SUPERVISOR(A)...", Digitar(s, "1111").TXT_Status.Text))
                     Ui.Quando(Of Frm_Supervisor)(Sub(s) Digitar(s, "9999"))
                     p.MI_Saida.PerformClick()
                     ' After the exit, the register waits for an operator: Entrada is on and Caixa
                     ' off.
                     Assert.Equal("AGUARDANDO OPERADOR(A)", p.LBL_Caixa.Text)
                     Assert.True(p.MI_Entrada.Enabled)
                     Assert.False(p.MI_Caixa.Enabled)
                     Ui.Quando(Of Frm_Operador)(Sub(o)
                                                    ' The operator entering with 9999 is shown as BETO.
                                                    o.TXT_Senha.Text = "9999"
                                                    o.Btn_OK.PerformClick()
                                                End Sub)
                     p.MI_Entrada.PerformClick()
                     Assert.Equal("OPERADOR(A): BETO", p.LBL_Operador.Text)
                     ' A supervisor is released at once, with no password asked.
                     p.MI_Saida.PerformClick()
                     Assert.Equal("AGUARDANDO OPERADOR(A)", p.LBL_Caixa.Text)
                     Ui.Msg(DialogResult.Yes)
                     p.Close()
                 End Sub)
    End Sub

End Class
