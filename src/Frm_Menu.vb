' Main menu for rooms and the cash register. Atualizar loads the company's active rooms and each
' room's current stay, rebuilds the status-filter counts and the room cards, and restores the
' previous selection by room ID. It then calls Painel and Topo. Sel (the selected card) and Filtro
' (the status shown) persist across refreshes, and Painel enables buttons from Sel's status and
' whether a register is open. Dialogs, status changes and register actions all end with Atualizar.
' In store mode the room controls are hidden and the store buttons only reach EmBreve.
Imports System.Runtime.InteropServices

Public Class Frm_Menu

    ''' <summary>
    ''' The string lParam lets a text be passed to the window as a Unicode pointer.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Unicode)>
    Private Shared Function SendMessage(h As IntPtr, msg As Integer, w As Integer, l As String) As IntPtr
    End Function

    ''' <summary>
    ''' Set to Nothing on every refresh and set again only when a rebuilt card has the same
    ''' ID_Quarto.
    ''' </summary>
    Dim Sel As CartaoQuarto ' o selecionado
    ''' <summary>
    ''' Empty means all rooms; otherwise one of Situacoes, compared exactly with DS_Situacao.
    ''' </summary>
    Dim Filtro As String = ""
    Dim Quartos As DataTable
    ''' <summary>
    ''' Order must match Radios after RB_Todos: Situacoes(i) labels and filters Radios(i + 1).
    ''' </summary>
    ReadOnly Situacoes() As String = {"LIVRE", "OCUPADO", "LIMPEZA", "MANUTENCAO"}

    ''' <summary>
    ''' Starts at construction and ticks every 30 seconds.
    ''' </summary>
    Private WithEvents Relogio As New Timer With {.Interval = 30000, .Enabled = True}

    Private Sub Frm_Menu_Load(sender As Object, e As EventArgs) Handles Me.Load

        Teclado1.Montar(True) ' teclado numérico para modo touch
        Teclado1.Alvo = TXT_Numero

        If VR_GB_IN_Touch Then ' se touchscreen
            Teclado1.Visible = True
            ' Grows the room box to fit the keyboard and pushes the filters below it.
            GB_Quarto.Height = Teclado1.Bottom + 10
            GB_Filtros.Top = GB_Quarto.Bottom + 8
        End If

        ' One shared handler for all five radios, attached in code.
        For Each rb As RadioButton In Radios()
            AddHandler rb.CheckedChanged, AddressOf Filtro_CheckedChanged
        Next

        ' Sends the edit control's cue-banner message so the hint shows while the box is empty;
        ' wParam 1 keeps it visible even when focused.
        SendMessage(TXT_Numero.Handle, &H1501, 1, "Nº + Enter")

        ' Must run before Atualizar so visibility is set before the first refresh.
        Modo(VR_GB_TP_PDV = "LOJA") ' modo conforme o tipo desta estação
        Atualizar()

    End Sub

    Private Sub Frm_Menu_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TXT_Numero.Focus()
    End Sub

    ' alterna entre o modo quartos e o modo loja (comandas / mesas), conforme o tipo desta estação
    Public Sub Modo(loja As Boolean)

        ' Store mode hides every room-only control.
        For Each b As Control In {flpQuartos, GB_Filtros, Btn_Checkin, Btn_Limp, Btn_InManut, Btn_FManut, Btn_Hospede}
            b.Visible = Not loja
        Next
        GB_Quarto.Text = If(loja, "Comanda", "Quarto")
        Pnl_Loja.Visible = loja
        L_Numero.Text = If(loja, "Nº da comanda", "Nº do quarto")
        QuadroDeAvisosToolStripMenuItem.Text = If(loja, "Atendimento - Comandas / Mesas", "Atendimento")

    End Sub

    ''' <summary>
    ''' For each room, OUTER APPLY takes the latest ATIVA stay and its responsible guest, so rooms
    ''' without a stay still appear with a null entry date and an empty name. Ordering by length and
    ''' then text gives numeric order for plain numbers: "9" comes before "10".
    ''' </summary>
    Public Sub Atualizar()

        ' lê os quartos da Empresa
        Quartos = Tabela("SELECT Q.ID_Quarto, Q.NR_Quarto, Q.DS_Situacao, Q.IN_Banheiro, Q.IN_ArCondicionado, " &
            "H.DT_Entrada, ISNULL(H.NM_Hospede, '') AS NM_Hospede " &
            "FROM GH_Quarto Q " &
            "OUTER APPLY (SELECT TOP 1 X.DT_Entrada, HS.NM_Hospede FROM GH_Hospedagem X " &
            "LEFT JOIN GH_HospedagemHospede HH ON HH.ID_Hospedagem = X.ID_Hospedagem AND HH.IN_Responsavel = 1 " &
            "LEFT JOIN GH_Hospede HS ON HS.ID_Hospede = HH.ID_Hospede WHERE X.ID_Quarto = Q.ID_Quarto " &
            "AND X.DS_Situacao = 'ATIVA' ORDER BY X.DT_Entrada DESC) H " &
            "WHERE Q.ID_Empresa = @P0 AND Q.IN_Inativo = 0 " &
            "ORDER BY LEN(Q.NR_Quarto), Q.NR_Quarto", VR_GB_ID_Empresa)
        ' Captured before Sel is cleared because the old cards are disposed below; 0 stands for no
        ' selection.
        Dim selId As Integer = If(Sel Is Nothing, 0, CInt(Sel.Quarto("ID_Quarto")))
        Sel = Nothing

        ' atualiza os filtros de situação com o total de quartos em cada uma
        RB_Todos.Text = "Todos (" & Quartos.Rows.Count & ")"
        For i = 0 To Situacoes.Length - 1
            ' Counts come from the whole table, not the filtered cards: with 3 LIVRE rows the
            ' label reads "Livres (3)" even while another filter is active.
            Radios(i + 1).Text = Nome(Situacoes(i)) & " (" & Quartos.Select("DS_Situacao = '" & Situacoes(i) & "'").Length & ")"
        Next

        ' monta o painel com os cartões
        flpQuartos.SuspendLayout()
        ' Disposing each card also removes it from the panel, so no Controls.Clear is needed.
        Limpar(flpQuartos)
        For Each q As DataRow In Quartos.Rows
            If Filtro = "" OrElse q("DS_Situacao").ToString = Filtro Then
                Dim cartao As New CartaoQuarto(q)
                AddHandler cartao.Click, AddressOf Card_Click
                AddHandler cartao.DoubleClick, AddressOf Card_DoubleClick
                flpQuartos.Controls.Add(cartao)
                ' Selecionar also scrolls to the card and refreshes Painel.
                If CInt(q("ID_Quarto")) = selId Then Selecionar(cartao)
            End If
        Next
        flpQuartos.ResumeLayout()

        ' resumo da ocupação na barra de status
        Dim ocupados As Integer = Quartos.Select("DS_Situacao = 'OCUPADO'").Length
        ' Integer division truncates: 3 occupied of 7 gives 300 \ 7 = 42%. The zero-room case is
        ' guarded.
        TSS_Resumo.Text = Quartos.Rows.Count & " quartos · ocupação " & If(Quartos.Rows.Count = 0, 0, ocupados * 100 \ Quartos.Rows.Count) & "%"

        Painel()
        Topo()
        ' Atualizar first runs during Load, before the form is visible.
        If Visible Then TXT_Numero.Focus()

    End Sub

    Private Shared Sub Limpar(c As Control)
        ' ToList takes a snapshot because disposing a control changes the collection being walked.
        For Each ctr As Control In c.Controls.Cast(Of Control).ToList
            ctr.Dispose()
        Next
    End Sub

    Private Shared Function Nome(s As String) As String
        ' Any value other than the first three falls to "Manutenção".
        Return If(s = "LIVRE", "Livres", If(s = "OCUPADO", "Ocupados", If(s = "LIMPEZA", "Limpeza", "Manutenção")))
    End Function

    Private Function Sit() As String
        ' An empty string when nothing is selected, which disables every status-driven button in
        ' Painel.
        Return If(Sel Is Nothing, "", Sel.Quarto("DS_Situacao").ToString)
    End Function

    Private Function Radios() As RadioButton()
        Return New RadioButton() {RB_Todos, RB_Livre, RB_Ocupado, RB_Limpeza, RB_Manutencao}
    End Function

    Private Sub Filtro_CheckedChanged(sender As Object, e As EventArgs)
        ' The radio being unchecked also fires, so only the newly checked one refreshes.
        If DirectCast(sender, RadioButton).Checked Then
            Dim i As Integer = Array.IndexOf(Radios(), sender)
            ' Index 0 is RB_Todos (no filter); index i maps to Situacoes(i - 1).
            Filtro = If(i = 0, "", Situacoes(i - 1))
            Atualizar()
        End If
    End Sub

    Private Sub Card_Click(sender As Object, e As EventArgs)
        Selecionar(DirectCast(sender, CartaoQuarto))
    End Sub

    Private Sub Card_DoubleClick(sender As Object, e As EventArgs)
        Selecionar(DirectCast(sender, CartaoQuarto))
        Hospedagem()
    End Sub

    Public Sub Selecionar(c As CartaoQuarto)
        ' The previous card may already be disposed after a refresh.
        If Sel IsNot Nothing AndAlso Not Sel.IsDisposed Then
            Sel.Selecionado = False
            Sel.Invalidate()
        End If
        Sel = c
        c.Selecionado = True
        c.Invalidate()
        flpQuartos.ScrollControlIntoView(c)
        Painel()
    End Sub

    Public Sub Painel()

        Dim s As String = Sit()
        TSS_Ajuda.Text = If(Sel Is Nothing, "CLIQUE NUM QUARTO OU DIGITE O NÚMERO E TECLE ENTER...",
            "QUARTO " & Sel.Quarto("NR_Quarto").ToString & ": " & CartaoQuarto.Etiqueta(s) & " · " &
            If(CBool(Sel.Quarto("IN_Banheiro")), "COM", "SEM") & " BANHEIRO · " &
            If(CBool(Sel.Quarto("IN_ArCondicionado")), "COM", "SEM") & " AR-CONDICIONADO")

        Btn_Checkin.Text = If(s = "OCUPADO", "Ver Conta / Check-out (F1)", "Fazer Check-in (F1)")
        ' Check-in needs an open register, but an occupied room stays reachable to see its bill.
        Btn_Checkin.Enabled = (s = "LIVRE" AndAlso VR_GB_ID_Caixa > 0) OrElse s = "OCUPADO"
        Btn_Limp.Enabled = s = "LIMPEZA"
        ' Maintenance can only start from LIVRE or LIMPEZA.
        Btn_InManut.Enabled = s = "LIVRE" OrElse s = "LIMPEZA"
        Btn_FManut.Enabled = s = "MANUTENCAO"
        Btn_MovCx.Enabled = VR_GB_ID_Caixa > 0
        Btn_Sangria.Enabled = VR_GB_ID_Caixa > 0
        Btn_Caixa.Text = If(VR_GB_ID_Caixa = 0, "Abrir Caixa (F7)", "Fechar Caixa (F7)")

    End Sub

    Public Sub Topo()
        LBL_TopoInfo.Text = "Operador(a): " & VR_GB_NM_Usuario & "   ·   Caixa " & If(VR_GB_ID_Caixa = 0, "fechado", "aberto") & "   ·   " & Now.ToString("dd/MM/yyyy HH:mm")
    End Sub

    Private Sub Relogio_Tick(sender As Object, e As EventArgs) Handles Relogio.Tick
        Topo()
        ' Repaints all cards so the occupied ones recompute their elapsed stay.
        flpQuartos.Invalidate(True) ' atualiza o tempo de estadia dos ocupados
    End Sub

    Public Sub Hospedagem()
        Dim s As String = Sit()
        ' LIMPEZA, MANUTENCAO or no selection falls through both branches and does nothing.
        If s = "LIVRE" AndAlso VR_GB_ID_Caixa = 0 Then
            MsgBox("ABRA O CAIXA ANTES DO CHECK-IN...", MsgBoxStyle.Information, "ATENÇÃO")
        ElseIf s = "LIVRE" OrElse s = "OCUPADO" Then
            Abrir(New Frm_Hospd With {.ID_Quarto = CInt(Sel.Quarto("ID_Quarto"))})
        End If
    End Sub

    Public Sub Abrir(f As Form)
        ' The dialog is disposed when it closes, and the list is refreshed whatever its result.
        Using f
            f.ShowDialog()
        End Using
        Atualizar()
    End Sub

    ' pede ao banco a troca de situação do quarto selecionado
    Public Sub MudarSituacao(acao As String)
        If Sel Is Nothing Then Exit Sub
        Dim msg As String = Proc("PGH_QuartoSituacao", "@VR_ID_Quarto", CInt(Sel.Quarto("ID_Quarto")), "@VR_DS_Acao", acao)
        ' The procedure's message is shown only when it starts with "ERRO"; the list is refreshed
        ' either way.
        If msg.StartsWith("ERRO") Then MsgBox(msg, MsgBoxStyle.Exclamation, "ATENÇÃO")
        Atualizar()
    End Sub

    Private Sub Btn_Checkin_Click() Handles Btn_Checkin.Click
        Hospedagem()
    End Sub

    Private Sub Btn_Limp_Click() Handles Btn_Limp.Click
        MudarSituacao("CONCLUIR_LIMPEZA")
    End Sub

    Private Sub Btn_InManut_Click() Handles Btn_InManut.Click
        MudarSituacao("ENVIAR_MANUTENCAO")
    End Sub

    Private Sub Btn_FManut_Click() Handles Btn_FManut.Click
        MudarSituacao("CONCLUIR_MANUTENCAO")
    End Sub

    Private Sub Btn_Hospede_Click() Handles Btn_Hospede.Click
        Hospede()
        Atualizar()
    End Sub

    Private Sub Btn_Caixa_Click() Handles Btn_Caixa.Click
        Caixa()
        Atualizar()
    End Sub

    Private Sub Btn_MovCx_Click() Handles Btn_MovCx.Click
        MovCaixa()
    End Sub

    Private Sub Btn_Sangria_Click() Handles Btn_Sangria.Click
        Sangria()
    End Sub

    Private Sub Btn_ConsPreco_Click() Handles Btn_ConsPreco.Click
        Tela(New Frm_ConsPreco)
    End Sub

    Private Sub Btn_Sair_Click() Handles Btn_Sair.Click
        Close()
    End Sub

    Public Sub AbrirNumero()
        Dim nr As String = TXT_Numero.Text.Trim
        If nr = "" Then Exit Sub
        TXT_Numero.Clear()
        If Pnl_Loja.Visible Then
            ' In store mode a typed number only reaches EmBreve.
            EmBreve("COMANDA / MESA " & nr)
            Exit Sub
        End If
        ' If this changes the check, the radio handler refreshes with no filter, so every room has
        ' a card to search. The match is exact text, so "07" does not find room "7".
        RB_Todos.Checked = True
        For Each c As CartaoQuarto In flpQuartos.Controls
            If c.Quarto("NR_Quarto").ToString = nr Then
                Selecionar(c)
                Hospedagem()
                Exit Sub
            End If
        Next
        MsgBox("QUARTO " & nr & " NÃO ENCONTRADO...", MsgBoxStyle.Information, "ATENÇÃO")
    End Sub

    Private Sub Loja_Click(sender As Object, e As EventArgs) Handles Btn_LojaAbrir.Click, Btn_LojaReceber.Click, Btn_LojaCancela.Click, Btn_LojaTroca.Click, Btn_LojaFichas.Click, Btn_LojaDelivery.Click
        EmBreve(DirectCast(sender, Button).Text)
    End Sub

    Private Sub Andar(tecla As Keys)
        Dim n As Integer = flpQuartos.Controls.Count
        If n = 0 Then Exit Sub
        ' Column count is the panel width in 178-pixel steps, at least 1: at width 900, Up and
        ' Down move by 5 cards.
        Dim cols As Integer = Math.Max(1, flpQuartos.ClientSize.Width \ 178)
        Dim i As Integer = If(Sel Is Nothing, -1, flpQuartos.Controls.IndexOf(Sel))
        Dim delta As Integer = If(tecla = Keys.Right, 1, If(tecla = Keys.Left, -1, If(tecla = Keys.Up, -cols, cols)))
        ' With nothing selected, any arrow picks the first card; otherwise the index is clamped to
        ' the first and last cards.
        i = If(i < 0, 0, Math.Min(n - 1, Math.Max(0, i + delta)))
        Selecionar(DirectCast(flpQuartos.Controls(i), CartaoQuarto))
    End Sub

    Private Sub Frm_Menu_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim lb() As Button = {Btn_LojaAbrir, Btn_LojaReceber, Btn_LojaCancela, Btn_LojaTroca, Btn_LojaFichas, Btn_LojaDelivery}
        Dim qb() As Button = {Btn_Checkin, Btn_Limp, Btn_InManut, Btn_FManut}

        Select Case e.KeyCode
            Case Keys.F1 To Keys.F6 ' modo loja -> comandas / mesas; modo quartos -> check-in, limpeza, manutenção, hóspedes
                If Pnl_Loja.Visible Then
                    ' F1 to F6 map to indexes 0 to 5 of lb; in room mode F1 to F4 use qb, F6 opens
                    ' guests, and F5 does nothing.
                    lb(e.KeyCode - Keys.F1).PerformClick()
                ElseIf e.KeyCode <= Keys.F4 Then
                    qb(e.KeyCode - Keys.F1).PerformClick()
                ElseIf e.KeyCode = Keys.F6 Then
                    Btn_Hospede.PerformClick()
                End If
            Case Keys.F7 : Btn_Caixa.PerformClick()
            Case Keys.F8 : Btn_MovCx.PerformClick()
            Case Keys.F9 : Btn_Sangria.PerformClick()
            Case Keys.F10 : Btn_ConsPreco.PerformClick() : e.SuppressKeyPress = True
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                ' as setas navegam pelos cartões; as laterais só com o campo do Nº vazio
                If Not (Pnl_Loja.Visible OrElse (TXT_Numero.Text <> "" AndAlso (e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right))) Then
                    Andar(e.KeyCode) : e.Handled = True : e.SuppressKeyPress = True
                End If
            Case Keys.Enter
                e.SuppressKeyPress = True
                ' Enter opens a typed number first; with an empty box it acts on the selected
                ' room.
                If TXT_Numero.Text.Trim <> "" Then
                    AbrirNumero()
                ElseIf flpQuartos.Visible Then
                    Hospedagem() ' campo vazio e painel dos quartos visível -> abre a hospedagem do quarto selecionado
                End If
            Case Keys.Escape : Btn_Sair.PerformClick()
        End Select
    End Sub

End Class
