' Logs a user in two stages, where Usuario being Nothing marks the first. The password stage fills
' Usuario through PorSenha. The row's DS_TPVerifProx then picks a question from Tipos and
' Perguntas, which share indexes. Resposta builds the expected answer from the same row. After
' Entrar succeeds, the next question type is stored and the main form opens.
Imports System.Data.SqlClient
Public Class Frm_Login
    Private Usuario As DataRow, Tipo As Integer
    Private ReadOnly Tipos() As String = {"ANO_NASCIMENTO", "MES_NASCIMENTO", "DIA_NASCIMENTO", "3DIG_CPF", "EMAIL"}
    Private ReadOnly Perguntas() As String = {
        "Qual o ano seu de nascimento?", "Qual o mês seu de nascimento?", "Qual o dia seu de nascimento?",
        "Qual os 3 primeiros dígitos do seu CPF?", "Qual os 3 primeiros dígitos do seu E-mail?"
    }

    Private Sub Frm_Login_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' If Valor returns Nothing, the upper-case machine name is shown instead.
        TXT_Terminal.Text = If(Valor("SELECT DS_PDV + ' (' + TP_PDV + ')' FROM GC_PDV WHERE NM_Maquina = @P0 AND IN_Inativo = 0", {Environment.MachineName.ToUpper}), Environment.MachineName.ToUpper).ToString
        Teclado.Anexar(Me)
        VoltarParaSenha()
    End Sub

    Private Sub VoltarParaSenha()
        Usuario = Nothing
        TXT_DS_Senha.ReadOnly = False : TXT_DS_Senha.Clear() : TXT_DS_Senha.Focus()
        L_Confirma.Visible = False : Txt_Login.Visible = False : Txt_Login.Clear()
        Avisa(TXT_Status, "DIGITE A SUA SENHA... (F12 = CONFIGURAR BANCO)")
    End Sub

    Private Sub Btn_Entrar_Click() Handles Btn_Entrar.Click
        If Usuario Is Nothing Then
            If Not Avisa(TXT_Status, PorSenha(TXT_DS_Senha.Text, Usuario)) Then TXT_DS_Senha.SelectAll() : TXT_DS_Senha.Focus() : Return
            ' An unknown or empty type gives -1, which Math.Max turns into 0, the birth-year
            ' question.
            Tipo = Math.Max(0, Array.IndexOf(Of String)(Tipos, Usuario("DS_TPVerifProx").ToString))
            TXT_DS_Senha.ReadOnly = True : L_Confirma.Text = Perguntas(Tipo) : L_Confirma.Visible = True : Txt_Login.Visible = True : Txt_Login.Focus()
            Avisa(TXT_Status, "OLÁ, " & Usuario("NM_Usuario").ToString.ToUpper & ". CONFIRME SEU USUÁRIO...")
        Else
            Dim Resp As String = Resposta()
            ' An empty expected answer is always rejected, so a user with no date, CPF or e-mail
            ' cannot pass that question.
            If Resp = "" OrElse Not String.Equals(Resp, Txt_Login.Text.Trim, StringComparison.OrdinalIgnoreCase) Then
                Avisa(TXT_Status, "ERRO: DADOS NÃO CONFIRMADOS...") : Txt_Login.Clear() : Txt_Login.Focus() : Return
            End If
            If Avisa(TXT_Status, Entrar(Usuario("NM_Usuario").ToString, TXT_DS_Senha.Text)) Then
                ' Rotates the question for the next login, e.g. Tipo 4 (EMAIL) gives (4+1) Mod 5 =
                ' 0, ANO_NASCIMENTO.
                Tabela("UPDATE GC_Usuarios SET DS_TPVerifProx = @P0 WHERE ID_Usuario = @P1", {Tipos((Tipo + 1) Mod Tipos.Length), Usuario("ID_Usuario")})
                ' The login form stays hidden while the main form is open, and closes when it
                ' returns.
                Hide() : Using FrmP As New Frm_Principal : FrmP.ShowDialog(Owner) : End Using : Close()
            End If
        End If
    End Sub

    Private Function Resposta() As String
        If Tipo <= 2 Then
            ' Tipo picks the date format, e.g. Tipo 1 gives "MM", so a March birth date yields
            ' "03".
            Return If(IsDBNull(Usuario("DT_Nascimento")), "", CDate(Usuario("DT_Nascimento")).ToString(New String() {"yyyy", "MM", "dd"}(Tipo)))
        Else
            Dim Str As String = (If(Tipo = 3, Usuario("NR_CPF"), Usuario("DS_EMail"))).ToString.Trim : Return If(Str.Length < 3, "", Str.Substring(0, 3))
        End If
    End Function

    Private Sub Ck_MostrarSenha_CheckedChanged() Handles Ck_MostrarSenha.CheckedChanged
        TXT_DS_Senha.PasswordChar = If(Ck_MostrarSenha.Checked, CChar(Nothing), "*"c) : Txt_Login.PasswordChar = TXT_DS_Senha.PasswordChar
    End Sub

    Private Sub Frm_Login_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter : e.SuppressKeyPress = True : Btn_Entrar.PerformClick()
            Case Keys.Escape : Btn_Sair.PerformClick()
            ' After a successful Configurar call, the form goes back to the password stage.
            Case Keys.F12 : If Sessao_PDV.Configurar(Me, True) Then VoltarParaSenha()
        End Select
    End Sub

    Private Sub Btn_Sair_Click() Handles Btn_Sair.Click
        ' In the question stage, this cancels back to the password stage instead of closing the
        ' form.
        If Usuario Is Nothing Then Close() Else VoltarParaSenha()
    End Sub

End Class
