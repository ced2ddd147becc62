''' <summary>
''' Records a payment against a lodging's outstanding balance. The caller sets ID_Hospedagem and
''' Saldo before showing the form. Load fills the payment types and proposes the full balance, Troco
''' updates the change on each edit, and Confirmar posts the movement through a stored procedure.
''' </summary>
Public Class Frm_Recb
    Public ID_Hospedagem As Integer
    Public Saldo As Decimal

    Private Sub Frm_Recb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Teclado.Anexar(Me)

        LBL_Saldo.Text = "Saldo à Receber: R$ " & Moeda(Saldo)
        Combo(CB_TpPagto, "SELECT ID_TpPagto, DS_TpPagto, IN_Dinheiro FROM GF_TpPagto ORDER BY DS_TpPagto")
        TXT_Valor.Text = Moeda(Saldo)

        Avisa(TXT_Status, "ESCOLHA A FORMA E O VALOR RECEBIDO...")
    End Sub

    Private Function Dinheiro() As Boolean
        ' True only when a type is selected and its IN_Dinheiro column is true, which relies on
        ' the combo items being DataRowView rows.
        Return CB_TpPagto.SelectedIndex >= 0 AndAlso CBool(CType(CB_TpPagto.SelectedItem, DataRowView)("IN_Dinheiro"))
    End Function

    Private Sub Troco() Handles CB_TpPagto.SelectedIndexChanged, TXT_Valor.TextChanged
        ' Change applies only to cash: with a balance of 80, typing 100 shows 20, while typing 50
        ' shows 0.
        Dim t As Decimal = If(Dinheiro(), Math.Max(0D, Num(TXT_Valor.Text) - Saldo), 0D)
        LBL_Troco.Text = "Troco: " & Moeda(t)
    End Sub

    Private Sub Btn_Confirmar_Click() Handles Btn_Confirmar.Click
        Dim vr As Decimal = Num(TXT_Valor.Text)

        If CB_TpPagto.SelectedIndex < 0 Then
            Avisa(TXT_Status, "ERRO: ESCOLHA A FORMA DE PAGAMENTO...")

        ElseIf vr > Saldo AndAlso Not Dinheiro() Then
            ' A non-cash overpayment is refused because it could not be returned as change.
            Avisa(TXT_Status, "ERRO: VALOR MAIOR QUE O SALDO. TROCO SÓ EM DINHEIRO...")

        ElseIf Avisa(TXT_Status, Proc("PGC_PDVCaixaMov",
                                         "@VR_ID_PDVCaixa", VR_GB_ID_Caixa,
                                         "@VR_TP_Mov", "RECEBIMENTO",
                                         "@VR_ID_TpPagto", CB_TpPagto.SelectedValue,
                                         "@VR_VL_Mov", Math.Min(vr, Saldo),
                                         "@VR_DS_Origem", "GH_HOSPEDAGEM",
                                         "@VR_ID_Origem", ID_Hospedagem,
                                         "@VR_ID_Usuario", VR_GB_ID_UserSis)) Then

            ' The posted amount is capped at Saldo, so a 100 cash payment on an 80 balance records
            ' 80. The form closes only when Avisa returns True for the procedure's result.
            Close()
        End If
    End Sub

    Private Sub Btn_Voltar_Click() Handles Btn_Voltar.Click
        Close()
    End Sub

    Private Sub Frm_Recb_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then Btn_Confirmar.PerformClick()
        If e.KeyCode = Keys.Escape Then Close()

    End Sub
End Class
