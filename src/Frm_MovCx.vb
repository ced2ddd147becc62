''' <summary>
''' Shows every movement of the current cash session (VR_GB_ID_Caixa) in a read-only grid, under a
''' header with its opening time and user and above a totals line per payment form. Load fills the
''' header and then calls Carregar, which queries the movements into the Mov field, binds them to
''' the grid and rebuilds the totals. Reversal and printing both depend on that state: reversal
''' reads the selected row's first cell and then reloads, and printing walks Mov and reuses the
''' totals label. F4, F8 and Escape map to reversal, printing and closing.
''' </summary>
Public Class Frm_MovCx
    ''' <summary>
    ''' Latest query result, replaced on each Carregar and read by printing.
    ''' </summary>
    Private Mov As DataTable

    Private Sub Frm_MovCx_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Cabeçalho do caixa.
        Dim D As DataRow = Tabela("SELECT C.DT_Abertura, U.NM_Usuario FROM GC_PDVCaixa C INNER JOIN GC_Usuarios U ON U.ID_Usuario = C.ID_UsuAbertura WHERE C.ID_PDVCaixa = @P0",
                                  VR_GB_ID_Caixa).Rows(0)
        LBL_Terminal.Text = VR_GB_DS_PDV
        LBL_Abertura.Text = Format(D("DT_Abertura"), "dd/MM/yyyy HH:mm")
        LBL_Usuario.Text = D("NM_Usuario").ToString

        ' Apenas visualização e consultas.
        DGV_Mov.ReadOnly = True
        DGV_Mov.AllowUserToAddRows = False
        ' Full-row selection lets CurrentRow stand for one whole movement when reversing.
        DGV_Mov.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        Carregar()
    End Sub

    ''' <summary>
    ''' Reversed rows are not filtered out, so they also count in the totals. Groups follow the
    ''' order in which each form first appears: rows Dinheiro 10, Cartão 20, Dinheiro 5 give
    ''' "Dinheiro 15 · Cartão 20", with values formatted by Moeda. No rows gives an empty label.
    ''' </summary>
    Private Sub Carregar()
        ' Todas as movimentações do caixa; as estornadas aparecem marcadas na coluna Situação.
        Mov = Tabela("SELECT M.ID_PDVCaixaMov, " &
                     "M.DT_Mov AS Hora, " &
                     "M.TP_Mov AS Tipo, " &
                     "T.DS_TpPagto AS Forma, " &
                     "M.VL_Mov AS Valor, " &
                     "ISNULL('QUARTO ' + Q.NR_Quarto, '') AS Origem, " &
                     "U.NM_Usuario AS [Usuário], " &
                     "ISNULL(M.DS_Motivo, '') AS Motivo, " &
                     "CASE WHEN M.IN_Estornado = 1 THEN 'ESTORNADO' ELSE '' END AS [Situação] " &
                     "FROM GC_PDVCaixaMov M " &
                     "INNER JOIN GF_TpPagto T ON T.ID_TpPagto = M.ID_TpPagto " &
                     "INNER JOIN GC_Usuarios U ON U.ID_Usuario = M.ID_Usuario " &
                     "LEFT JOIN GH_Hospedagem H ON M.DS_Origem = 'GH_HOSPEDAGEM' AND H.ID_Hospedagem = M.ID_Origem " &
                     "LEFT JOIN GH_Quarto Q ON Q.ID_Quarto = H.ID_Quarto " &
                     "WHERE M.ID_PDVCaixa = @P0 " &
                     "ORDER BY M.ID_PDVCaixaMov",
                     VR_GB_ID_Caixa)
        ' The movement ID is the first column selected, which reversal reads as Cells(0).
        Grade(DGV_Mov, Mov)
        DGV_Mov.Columns("Hora").DefaultCellStyle.Format = "HH:mm"

        ' Total por forma de pagamento.
        LBL_Totais.Text = String.Join("   ·   ",
                                      Mov.AsEnumerable.GroupBy(Function(r) r("Forma").ToString).Select(
                                      Function(g) g.Key & " " & Moeda(g.Sum(Function(r) CDec(r("Valor"))))))
    End Sub

    Private Sub Btn_Estornar_Click() Handles Btn_Estornar.Click
        ' Stops unless a row is selected and Pode allows "ESTORNO".
        If DGV_Mov.CurrentRow Is Nothing OrElse Not Pode("ESTORNO") Then Exit Sub

        Dim Vr_JUSTIFICATIVA As String = Perguntar("Motivo do estorno", False)
        ' An empty reason cancels the reversal.
        If Vr_JUSTIFICATIVA = "" Then Exit Sub

        Avisa(TXT_Status, Proc("PGC_PDVCaixaEstorno",
                               "@VR_ID_PDVCaixaMov", DGV_Mov.CurrentRow.Cells(0).Value,
                               "@VR_DS_Motivo", Vr_JUSTIFICATIVA,
                               "@VR_ID_Usuario", VR_GB_ID_UserSis))

        ' Reloads so the Situação column and the totals reflect the procedure's outcome.
        Carregar()
    End Sub

    Private Sub Btn_Imprimir_Click() Handles Btn_Imprimir.Click
        Dim C As String = "MOVIMENTO DO CAIXA Nº " & VR_GB_ID_Caixa & vbLf
        For Each R As DataRow In Mov.Rows
            C &= LinhaCupom(Format(R("Hora"), "HH:mm") & " " & R("Tipo").ToString & " " & R("Forma").ToString, R("Valor"))
        Next
        ' Swaps the totals separator for line breaks, so each payment form prints on its own line.
        Imprimir(C & vbLf & LBL_Totais.Text.Replace("   ·   ", vbLf))
    End Sub

    Private Sub Btn_Voltar_Click() Handles Btn_Voltar.Click
        Me.Close()
    End Sub

    Private Sub Frm_MovCx_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' PerformClick runs the same handlers, so the shortcuts pass through the same checks.
            Case Keys.F4 : Btn_Estornar.PerformClick()
            Case Keys.F8 : Btn_Imprimir.PerformClick()
            Case Keys.Escape : Me.Close()
        End Select
    End Sub
End Class
