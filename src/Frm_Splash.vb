' Runs the startup checks when the splash form is shown, in this order: license, self-update,
' database configuration, connection and terminal lookup, and finally the login over a background
' form. Each step reports through Etapa, which sets the progress bar and appends a timestamped log
' line. Falhou stops the sequence and leaves the form open with the error, with Cancel turned into
' Close. Testar runs on a worker thread and fills the terminal fields that the Shown handler
' checks once it has been awaited.
Imports System.Data.SqlClient
Imports System.IO

Public Class Frm_Splash

    ''' <summary>
    ''' Stays Nothing unless Testar finds an active row for this machine, and the Shown handler
    ''' treats Nothing as an unregistered terminal.
    ''' </summary>
    Private VR_DS_Terminal As String
    Private VR_ID_EmpTerminal As Integer

    ''' <summary>
    ''' Returns an empty string on success or the exception message on failure. Only the first
    ''' matching row is read, and when there is no row the fields keep their current values.
    ''' </summary>
    Private Function Testar() As String
        Try
            Using conn As New SqlConnection(VR_GB_DS_ConexaoBD)
                Using cmd As New SqlCommand("SELECT DS_PDV, IN_TouchScreen, ID_Empresa FROM GC_PDV WHERE NM_Maquina = @P0 AND IN_Inativo = 0", conn)
                    ' The machine name is always compared in upper case.
                    cmd.Parameters.AddWithValue("@P0", Environment.MachineName.ToUpper)
                    conn.Open()
                    Using DR As SqlDataReader = cmd.ExecuteReader
                        If DR.Read Then
                            VR_DS_Terminal = DR("DS_PDV").ToString
                            VR_GB_IN_Touch = DR("IN_TouchScreen")
                            VR_ID_EmpTerminal = DR("ID_Empresa")
                        End If
                    End Using
                End Using
            End Using
            Return ""
        Catch EX As Exception
            Return EX.Message
        End Try
    End Function

    Private Sub Etapa(pct As Integer, texto As String)
        PB_Prog.Value = pct
        LBL_Prog.Text = pct & "%"
        ' A newline is added only between entries, so the log never starts with a blank line.
        If TXT_Status.Text <> "" Then
            TXT_Status.AppendText(vbCrLf)
        End If
        TXT_Status.AppendText("[" & Now.ToString("HH:mm:ss") & "] " & texto)
    End Sub

    Private Sub Falhou(texto As String)
        ' Resets the bar to 0 so a failed start shows no progress.
        Etapa(0, texto)
        LBL_Rodape.Text = "    NÃO FOI POSSÍVEL ABRIR O CYTERIA."
        BTN_Cancelar.Text = "Fechar"
    End Sub

    Private Sub BTN_Cancelar_Click(sender As Object, e As EventArgs) Handles BTN_Cancelar.Click
        Close()
    End Sub

    Private Async Sub Frm_Splash_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Etapa(5, "INICIANDO CYTERIA " & Modulo_AutoAtualizacao.VersaoAtual().ToString & "...")
        Modulo_AutoAtualizacao.LimparAntigos()

        Await Task.Delay(300)

        ' ── Licença ──
        Etapa(20, "VERIFICANDO LICENÇA...")
        If Not File.Exists(Frm_Licenca.ARQ_LICENCA) Then
            Etapa(20, "LICENÇA NÃO LOCALIZADA. INFORME A CHAVE DA LICENÇA...")
            Using Frm As New Frm_Licenca
                If Frm.ShowDialog(Me) <> DialogResult.OK Then
                    Falhou("ERRO: LICENÇA NÃO ATIVADA.")
                    Exit Sub
                End If
            End Using
            Etapa(20, "LICENÇA ATIVADA.")
        End If
        If Not LicencaModulo.LiberarAbertura("CYTERIA - Hotelaria", "GH") Then
            Falhou("ERRO: LICENÇA NÃO LIBERADA.")
            Exit Sub
        End If

        ' ── Auto-update ──
        Etapa(30, "VERIFICANDO ATUALIZAÇÃO DO CYTERIA...")
        ' Update messages are shown with the bar held at 30.
        Dim atualizou = Await Modulo_AutoAtualizacao.AtualizarAsync("CYTERIA",
            New Progress(Of String)(Sub(t) Etapa(30, t)))
        If atualizou Then
            Etapa(100, "REABRINDO O CYTERIA...")
            Await Task.Delay(800)
            ' End terminates this process right after the relaunch, so none of the later steps
            ' run.
            Modulo_AutoAtualizacao.Reabrir()
            End
        End If

        ' ── Configuração do banco ──
        Etapa(40, "VERIFICANDO CONFIGURAÇÃO DO BANCO...")
' GoTo returns here after a reconfiguration so that the connection string is read again.
VerificarBanco:
        If Sessao_PDV.Conexao() = "" Then
            Etapa(40, "CONFIGURAÇÃO DO BANCO NÃO LOCALIZADA. ABRINDO CONFIGURAÇÃO...")
            If Not Sessao_PDV.Configurar(Me, False) Then
                Falhou("ERRO: CONFIGURAÇÃO DO BANCO NÃO CONCLUÍDA.")
                Exit Sub
            End If
        End If
        ' Must be set before Testar, which opens its connection with this global.
        VR_GB_DS_ConexaoBD = Sessao_PDV.Conexao()

        ' ── Teste de conexão + terminal ──
        Etapa(60, "CONECTANDO EM " & Sessao_PDV.Ler("Servidor") & "...")
        ' Running on the thread pool keeps the form responsive, and the Await resumes on the
        ' form's thread for the Etapa calls that follow.
        Dim erro = Await Task.Run(AddressOf Testar)
        If erro <> "" Then
            Etapa(40, "ERRO: " & erro)
            ' Because of AndAlso, Configurar runs only when the answer is not No. A completed
            ' configuration loops back to VerificarBanco, and anything else falls through to the
            ' failure.
            If MsgBox("NÃO FOI POSSÍVEL CONECTAR NO BANCO." & vbCrLf & vbCrLf & "DESEJA CONFIGURAR O BANCO?", vbYesNo + vbQuestion, "CYTERIA") <> vbNo AndAlso Sessao_PDV.Configurar(Me, True) Then GoTo VerificarBanco
            Falhou("ERRO: SEM CONEXÃO COM O BANCO.")
            Exit Sub
        End If

        Etapa(80, "VERIFICANDO TERMINAL " & Environment.MachineName.ToUpper & "...")
        If VR_DS_Terminal Is Nothing Then
            Falhou("ERRO: ESTA MÁQUINA (" & Environment.MachineName.ToUpper & ") NÃO ESTÁ CADASTRADA COMO TERMINAL. CADASTRE NO TORREZO: GC > TERMINAIS DO PDV.")
            Exit Sub
        End If

        Etapa(100, "TERMINAL: " & VR_DS_Terminal & ". ABRINDO LOGIN...")
        Await Task.Delay(400)
        ' The splash is hidden while the login runs and is closed only after the login and the
        ' background form are disposed.
        Me.Hide()
        Using Frm_Fd As New Frm_Fundo(VR_ID_EmpTerminal)
            Using Frm_PDV As New Frm_Login
                Frm_Fd.Show()
                ' This call blocks until the login closes, because it is modal and owned by the
                ' background form.
                Frm_PDV.ShowDialog(Frm_Fd)
            End Using
        End Using
        Close()
    End Sub

End Class
