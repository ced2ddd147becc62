' Edits and tests the database server settings for the sales terminal. On load, five text boxes
' are filled from Sessao_PDV by position. On save, a connection built from those fields is checked
' by counting the rows of GC_PDV. Only a successful check stores the trimmed values back to
' Sessao_PDV. Escreve logs each step to a status box.
Imports System.Data.SqlClient

Public Class Frm_ConfServer

    Private Caixas As TextBox()

    Private Sub Frm_ConfServer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Teclado.Anexar(Me)

        ' The order must match Sessao_PDV.Campos and the array passed to Gravar, because both are
        ' matched by index.
        Caixas = {TXT_IP_Server1, TXT_NM_Server1, TXT_NM_BD1, TXT_DS_Login1, TXT_DS_Senha1}

        For nvez = 0 To Caixas.Length - 1
            Caixas(nvez).Text = Sessao_PDV.Ler(Sessao_PDV.Campos(nvez))
        Next

        Lbl_Sit1.Text = If(TXT_IP_Server1.Text = "", "Não configurado", "Gravado: " & TXT_NM_Server1.Text)
    End Sub

    Private Sub Btn_Gravar_Click(sender As Object, e As EventArgs) Handles Btn_Gravar.Click
        ' Every field is required; text of only spaces counts as empty.
        If Caixas.Any(Function(t) t.Text.Trim = "") Then
            Escreve("PREENCHA TODOS OS CAMPOS...")
            Exit Sub
        End If

        Dim Conexao = New SETABD().RetornaStr_Conexao(TXT_IP_Server1.Text, TXT_DS_Login1.Text, TXT_DS_Senha1.Text, TXT_NM_BD1.Text)
        Cursor = Cursors.WaitCursor

        Try
            Escreve("CONECTANDO NO BANCO DE DADOS...")
            Using CN As New SqlConnection(Conexao)
                Using cm As New SqlCommand("SELECT COUNT(*) FROM GC_PDV", CN)
                    CN.Open()
                    Escreve("CONEXÃO OK. TERMINAIS CADASTRADOS: " & cm.ExecuteScalar.ToString)
                End Using
            End Using

        Catch ex As Exception
            Escreve("ERRO: " & ex.Message)
            Lbl_Sit1.ForeColor = Color.FromArgb(190, 55, 55)
            Lbl_Sit1.Text = "Não foi possível conectar"
            ' Leaving here skips saving, so a failed connection keeps the previously stored
            ' settings; Finally still restores the cursor.
            Exit Sub
        Finally
            Cursor = Cursors.Default
        End Try

        Sessao_PDV.Gravar(Caixas.Select(Function(t) t.Text.Trim).ToArray)

        MsgBox("CONFIGURAÇÃO GRAVADA...", vbInformation, "CYTERIA")
        ' Setting DialogResult closes a form opened with ShowDialog and reports success to the
        ' caller.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub Btn_Voltar_Click(sender As Object, e As EventArgs) Handles Btn_Voltar.Click
        Close()
    End Sub

    Private Sub Frm_ConfServer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            Btn_Gravar.PerformClick()
        End If

        ' Enter is suppressed so it moves focus to the next control instead of being handled by
        ' the text box.
        If e.KeyCode = Keys.Enter AndAlso TypeOf ActiveControl Is TextBox Then
            e.SuppressKeyPress = True
            SelectNextControl(ActiveControl, True, True, True, True)
        End If
    End Sub

    Private Sub Escreve(texto As String)
        ' Newest messages go on top; Refresh repaints at once because the connection attempt
        ' blocks the UI thread.
        TXT_Status_Conf.Text = Now.ToString("HH:mm:ss") & "  " & texto & vbCrLf & TXT_Status_Conf.Text
        TXT_Status_Conf.Refresh()
    End Sub
End Class
