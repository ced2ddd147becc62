' Closes the current point-of-sale cash register. The grid lists every payment type with a counted
' value of zero for the operator to fill in. Confirming saves each counted value and compares the
' saved values with the summed register movements. It then closes the register and shows the
' stored results. After a successful close, the Fechado field switches the form to reprint mode,
' and Cupom holds the receipt text built from those results.
Imports System.Data.SqlClient

Public Class Frm_FechCx
    ''' <summary>
    ''' Holds the ID of the register this form closed; it stays zero until the close succeeds, and
    ''' after that the close button only reprints.
    ''' </summary>
    Dim Fechado As Integer
    ''' <summary>
    ''' Receipt text that Resultado builds from the saved closing rows.
    ''' </summary>
    Dim Cupom As String

    Private Sub Frm_FechCx_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Teclado.Anexar(Me)

        Dim R = Mod_BD.Tabela("SELECT C.DT_Abertura, U.NM_Usuario FROM GC_PDVCaixa C INNER JOIN GC_Usuarios U ON U.ID_Usuario = C.ID_UsuAbertura WHERE C.ID_PDVCaixa = @P0",
            VR_GB_ID_Caixa).Rows(0)

        Me.LBL_Terminal.Text = VR_GB_DS_PDV
        Me.LBL_Abertura.Text = Format(R.Item("DT_Abertura"), "dd/MM/yyyy HH:mm")
        Me.LBL_Usuario.Text = R.Item("NM_Usuario").ToString

        Me.DGV_Valores.DefaultCellStyle.Format = "N2"
        Me.DGV_Valores.AllowUserToAddRows = False
        ' Every payment type starts at a counted value of zero. The hidden first column carries
        ' its ID, and the third column is the editable amount sent to the save procedure.
        Me.DGV_Valores.DataSource = Mod_BD.Tabela("SELECT ID_TpPagto, DS_TpPagto AS [Forma de Pagamento], " &
                                                  "CAST(0 AS DECIMAL(12,2)) AS [Valor Contado] FROM GF_TpPagto ORDER BY DS_TpPagto")
        Me.DGV_Valores.Columns(0).Visible = False
        Me.DGV_Valores.Columns(1).ReadOnly = True
        Me.DGV_Valores.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        Avisa(TXT_Status, "INFORME O VALOR CONTADO DE CADA FORMA E TECLE F2...")
    End Sub

    Private Sub Btn_Fechar_Click() Handles Btn_Fechar.Click
        If Fechado > 0 Then
            Imprimir(Cupom)
            Exit Sub
        End If

        If MsgBox("CONFIRMA O FECHAMENTO DO CAIXA?", vbQuestion + vbYesNo, "ATENÇÃO") = vbNo Then Exit Sub
        ' Commits any cell still being edited, so its value reaches the DataTable before the rows
        ' are read.
        Me.DGV_Valores.EndEdit()

        For Each R As DataRow In CType(Me.DGV_Valores.DataSource, DataTable).Rows
            ' Saves each counted value in turn and stops at the first call that Avisa reports as
            ' failed.
            If Not Mod_BD.Avisa(Me.TXT_Status, Mod_BD.Proc("PGC_PDVCaixaFechValor",
                                                           "@VR_ID_PDVCaixa", VR_GB_ID_Caixa, "@VR_ID_TpPagto", R.Item(0), "@VR_VL_Informado", R.Item(2))) Then Exit Sub
        Next

        ' The full join treats a missing side as zero. A type whose movements sum to 100.00 but
        ' was counted as 90.00 returns a row and flags a mismatch, and so does a counted type with
        ' no movements.
        If Mod_BD.Valor("SELECT TOP 1 1 FROM (SELECT ID_TpPagto, SUM(VL_Mov) AS VL FROM GC_PDVCaixaMov WHERE ID_PDVCaixa = @P0 GROUP BY ID_TpPagto) S " &
                        "FULL JOIN (SELECT ID_TpPagto, VL_Informado FROM GC_PDVCaixaFech WHERE ID_PDVCaixa = @P0) F ON F.ID_TpPagto = S.ID_TpPagto " &
                        "WHERE ISNULL(F.VL_Informado, 0) <> ISNULL(S.VL, 0)", VR_GB_ID_Caixa) IsNot Nothing Then
            ' A mismatch blocks the close unless Pode returns true for this permission.
            If Not Pode("FECHAR CAIXA COM VALOR DIFERENTE") Then
                Avisa(Me.TXT_Status, "ERRO: O VALOR CONTADO NÃO CONFERE. CONTE DE NOVO OU CHAME O SUPERVISOR(A)...")
                Exit Sub
            End If
        End If

        If Mod_BD.Avisa(Me.TXT_Status, Mod_BD.Proc("PGC_PDVCaixaFechar", "@VR_ID_PDVCaixa", VR_GB_ID_Caixa, "@VR_ID_Usuario", VR_GB_ID_UserSis)) Then
            ' Fechado is set before the global ID is cleared because Resultado queries by Fechado.
            Me.Fechado = VR_GB_ID_Caixa
            VR_GB_ID_Caixa = 0
            Resultado()
            Imprimir(Cupom)
        End If
    End Sub

    Private Sub Resultado()
        ' Types whose system and counted values are both zero are left out of the result grid and
        ' the receipt.
        Dim R = Mod_BD.Tabela("SELECT T.DS_TpPagto AS [Forma de Pagamento], F.VL_Sistema AS Sistema, F.VL_Informado AS Informado, F.VL_Diferenca AS [Diferença] " &
                              "FROM GC_PDVCaixaFech F INNER JOIN GF_TpPagto T ON T.ID_TpPagto = F.ID_TpPagto " &
                              "WHERE F.ID_PDVCaixa = @P0 AND (F.VL_Sistema <> 0 OR F.VL_Informado <> 0) ORDER BY T.DS_TpPagto", Me.Fechado)

        Me.DGV_Valores.DataSource = R
        Me.DGV_Valores.ReadOnly = True
        Me.GB_Valores.Text = "Resultado do fechamento:"
        Me.Btn_Fechar.Text = "Imprimir (F2)"

        Me.Cupom = "FECHAMENTO DO CAIXA Nº " & Me.Fechado & vbLf & VR_GB_NM_Usuario & vbLf
        For Each P As DataRow In R.Rows
            Me.Cupom &= P.Item(0).ToString & vbLf &
                        LinhaCupom("  SISTEMA", P.Item(1)) &
                        LinhaCupom("  INFORMADO", P.Item(2)) &
                        LinhaCupom("  DIFERENÇA", P.Item(3))
        Next
    End Sub

    Private Sub Btn_Voltar_Click() Handles Btn_Voltar.Click
        Me.Close()
    End Sub

    Private Sub Frm_FechCx_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F2 runs the same button, so the first press closes the register and later presses
        ' reprint.
        If e.KeyCode = Keys.F2 Then Btn_Fechar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
