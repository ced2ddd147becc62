''' <summary>
''' Main window of a sales terminal. On load it shows the company and terminal in the status strip
''' and adapts menus to the terminal type. Atualizar then sets every label and menu state from the
''' shared operator and register globals. Handlers that may change those globals call Atualizar
''' again afterwards. Closing the window always asks for confirmation.
''' </summary>
Public Class Frm_Principal

    Private Sub Frm_Principal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TSS_Empresa.Text = $"EMPRESA: {VR_GB_DS_Empresa}"
        TSS_Term.Text = $"TERMINAL: {VR_GB_DS_PDV} ({VR_GB_TP_PDV}{If(VR_GB_IN_Touch, " - TOUCH SCREEN", "")})"

        ' The Cadastro menu shows only on HOTEL terminals, and the Tela item reads Quartos there
        ' and Comandas/Mesas elsewhere.
        MI_Cadastro.Visible = VR_GB_TP_PDV = "HOTEL"
        MI_Tela.Text = If(VR_GB_TP_PDV = "HOTEL", "Quartos", "Comandas/Mesas")

        LBL_Info.Text = If(VR_GB_TP_PDV = "LOJA", "VENDA PELO TECLADO: EM DESENVOLVIMENTO", "")

        Atualizar()

    End Sub

    Public Sub Atualizar()

        ' A positive user id means an operator is logged in. Zero means none, which is what
        ' MI_Saida_Click sets.
        Dim bOpeAberto As Boolean = (VR_GB_ID_UserSis > 0)

        ' No operator shows a waiting state in gray, an operator with register id 0 shows closed
        ' in red, and otherwise the register shows free in green.
        LBL_Caixa.Text = If(Not bOpeAberto, "AGUARDANDO OPERADOR(A)",
                        If(VR_GB_ID_Caixa = 0, "CAIXA FECHADO", "CAIXA LIVRE"))

        LBL_Operador.Text = If(bOpeAberto, $"OPERADOR(A): {VR_GB_NM_Usuario}", "")

        LBL_Caixa.ForeColor = If(LBL_Caixa.Text = "CAIXA LIVRE", Color.DarkGreen, If(bOpeAberto, Color.Red, Color.DimGray))

        TSS_User.Text = $"USUÁRIO: {VR_GB_NM_Usuario}"

        MI_Caixa.Text = If(VR_GB_ID_Caixa = 0, "Abrir Caixa", "Fechar Caixa")

        ' These items need a logged-in operator, while the Entrada item works the other way round.
        For Each MI_Sis As ToolStripMenuItem In {MI_Caixa, MI_ConsPreco, MI_Saida, MI_Cadastro, MI_Touch}
            MI_Sis.Enabled = bOpeAberto
        Next

        MI_MovCx.Enabled = (bOpeAberto AndAlso VR_GB_ID_Caixa > 0)
        MI_Sangria.Enabled = MI_MovCx.Enabled

        MI_Entrada.Enabled = Not bOpeAberto
    End Sub

    Private Sub MI_Caixa_Click() Handles MI_Caixa.Click

        Caixa()

        ' Caixa may open or close the register, so the labels and menus are refreshed afterwards.
        Atualizar()

    End Sub

    Private Sub MI_MovCx_Click() Handles MI_MovCx.Click

        MovCaixa()

    End Sub

    Private Sub MI_Sangria_Click() Handles MI_Sangria.Click

        Sangria()

    End Sub

    Private Sub MI_ConsPreco_Click() Handles MI_ConsPreco.Click

        Tela(New Frm_ConsPreco)

    End Sub

    Private Sub MI_Hospede_Click() Handles MI_Hospede.Click

        Hospede()

    End Sub

    Private Sub MI_Tela_Click() Handles MI_Tela.Click

        Tela(New Frm_Menu)

        Atualizar()

    End Sub

    Private Sub MI_Saida_Click() Handles MI_Saida.Click

        ' Logout happens only when Pode returns true.
        If Pode("TROCA DE OPERADOR") Then

            VR_GB_ID_UserSis = 0
            VR_GB_NM_Usuario = ""

            Atualizar()

        End If

    End Sub

    Private Sub MI_Entrada_Click() Handles MI_Entrada.Click

        Using FrX As New Frm_Operador

            FrX.ShowDialog()

        End Using

        Atualizar()

    End Sub

    Private Sub MI_Encerrar_Click() Handles MI_Encerrar.Click

        Me.Close()

    End Sub

    Private Sub Frm_Principal_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then

            Me.Close()

        End If

    End Sub

    Private Sub Frm_Principal_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' With an open register, for example id 5, the question gets a warning prefix. Answering
        ' No cancels the close, including one started by Escape.
        Dim Msg As String = If(VR_GB_ID_Caixa > 0, "O CAIXA CONTINUA ABERTO. ", "") & "DESEJA SAIR DO CYTERIA?"

        If MsgBox(Msg, vbQuestion + vbYesNo, "SAIR") = MsgBoxResult.No Then

            e.Cancel = True

        End If

    End Sub

End Class
