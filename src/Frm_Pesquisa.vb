''' <summary>
''' Lets the user search guests or sale items and returns the chosen record's ID to a calling form,
''' with the search type set by the caller through VR_NM_Form. Pressing Enter in the text box, F4 or
''' the search button fills the grid from a LIKE query. Clicking a row, pressing Enter in the grid,
''' or pressing F2/OK sends the first column to a public field of Frm_CadHosp or Frm_Hospd. The
''' outcome is also reported through shared globals: VR_GB_DS_StsPesq becomes "OKPesq" on selection
''' or "CancelPesq" on exit, and VR_GB_DS_TPTelaPesq is emptied either way.
''' </summary>
Public Class Frm_Pesquisa

    ''' <summary>
    ''' This value is compared upper-cased, so any casing of the three known names matches; any
    ''' other value builds no query and writes no ID back.
    ''' </summary>
    Public VR_NM_Form As String

    Sub OKPesquisa()
        ' Both queries put the ID as the first column, so the same read works for guests and
        ' items.
        Dim Regsel As Object
        'Pego o valor da primeira coluna
        Regsel = DGV_Pesquisa.Item(0, DGV_Pesquisa.CurrentRow.Index).Value

        Select Case VR_NM_Form.ToUpper
            Case "FRM_CADHOSP"
                Frm_CadHosp.VR_ID_Hospede_Pesquisa = Regsel
            Case "FRM_HOSPD"
                Frm_Hospd.VR_ID_Hospede_Pesquisa = Regsel
            Case "FRM_HOSPDITEM"
                ' Item results also go to Frm_Hospd, into its item field rather than its guest
                ' field.
                Frm_Hospd.VR_ID_Item_Pesquisa = Regsel
        End Select

        ' These globals tell the caller that a record was chosen and that its screen should not be
        ' cleared.
        VR_GB_LimpaTela = False
        VR_GB_DS_TPTelaPesq = ""
        VR_GB_DS_StsPesq = "OKPesq"
        Me.Tag = ""
        Me.Close()

    End Sub

    Private Sub Btn_Localizar_Click(sender As Object, e As EventArgs) Handles Btn_Localizar.Click

        Dim SQL As String = ""
        ' Doubling quotes keeps a typed apostrophe from ending the SQL literal; for example,
        ' "D'Avila" becomes "D''Avila".
        Dim VR_DS_Texto As String = TXT_DS_Texto.Text.Replace("'", "''") 'Para trabalhar com aspas simples

        Select Case VR_NM_Form.ToUpper
            Case "FRM_CADHOSP", "FRM_HOSPD"
                ' Joining the name, CPF and document lets the text match any of them, and ISNULL
                ' keeps a missing value from turning the whole string into NULL. DOCUMENTO shows
                ' the CPF, falling back to the document.
                SQL = "SELECT ID_Hospede AS [ID], NM_Hospede AS [NOME], ISNULL(NR_CPF, NR_Documento) AS [DOCUMENTO], IN_Inativo AS [INATIVO] " +
                      "FROM GH_Hospede WHERE NM_Hospede + ' ' + ISNULL(NR_CPF, '') + ' ' + ISNULL(NR_Documento, '') " +
                      "LIKE '%" + VR_DS_Texto + "%' AND IN_Inativo = 0 ORDER BY NM_Hospede"
            Case "FRM_HOSPDITEM"
                ' Only the description is searched, and only among items that are both active and
                ' for sale.
                SQL = "SELECT ID_Item AS [ID], DS_Item AS [PRODUTO], VL_Venda AS [PREÇO] " +
                      "FROM GS_Item WHERE IN_Ativo = 1 AND IN_Venda = 1 AND DS_Item LIKE '%" + VR_DS_Texto + "%' ORDER BY DS_Item"
        End Select

        DGV_Pesquisa.DataSource = Tabela(SQL)

        ' Hiding the grid when there are no results is what makes Btn_Ok refuse to confirm.
        If DGV_Pesquisa.RowCount >= 1 Then
            DGV_Pesquisa.Visible = True
            DGV_Pesquisa.AutoResizeColumns()
            DGV_Pesquisa.Focus()
            TXT_Status.Text = "ESCOLHA O REGISTRO DESEJADO..."
        Else
            DGV_Pesquisa.Visible = False
            TXT_Status.Text = "NENHUM REGISTRO LOCALIZADO..."
            TXT_DS_Texto.Focus()
        End If

    End Sub

    Private Sub Frm_Pesquisa_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated

        TXT_DS_Texto.Focus()
        ' Placing the caret at the end lets the user extend the earlier text.
        TXT_DS_Texto.SelectionStart = TXT_DS_Texto.Text.Length

    End Sub

    Private Sub Frm_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.F5 Then
            Btn_Limpar_Click(sender, e)
        ElseIf e.KeyCode = Keys.F2 Then
            Btn_Ok_Click(sender, e)
        ElseIf e.KeyCode = Keys.F4 Then
            Btn_Localizar_Click(sender, e)
        ElseIf e.KeyCode = Keys.Escape Then
            Btn_Sair_Click(sender, e)
        End If

    End Sub

    Private Sub Frm_Pesquisa_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Teclado.Anexar(Me)

        DGV_Pesquisa.Visible = False
        TXT_DS_Texto.Focus()

    End Sub

    Private Sub Btn_Sair_Click(sender As Object, e As EventArgs) Handles Btn_Sair.Click

        VR_GB_DS_StsPesq = "CancelPesq"
        VR_GB_DS_TPTelaPesq = ""
        Me.Close()

    End Sub

    Private Sub Btn_Limpar_Click(sender As Object, e As EventArgs) Handles Btn_Limpar.Click

        DGV_Pesquisa.Visible = False
        TXT_DS_Texto.Text = ""
        TXT_DS_Texto.Focus()

    End Sub

    Private Sub TXT_DS_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_DS_Texto.KeyDown

        If e.KeyCode = Keys.Enter Then
            Btn_Localizar_Click(sender, e)
        End If

    End Sub

    Private Sub DGV_Pesquisa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Pesquisa.CellClick

        ' Header clicks have a RowIndex of -1 and are ignored.
        If e.RowIndex >= 0 Then
            OKPesquisa()
        End If

    End Sub

    Private Sub Btn_Ok_Click(sender As Object, e As EventArgs) Handles Btn_Ok.Click

        If DGV_Pesquisa.Visible Then
            OKPesquisa()
        Else
            TXT_Status.Text = "Selecione um Item..."
        End If

    End Sub

    Private Sub DGV_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles DGV_Pesquisa.KeyDown

        If e.KeyCode = Keys.Enter Then
            OKPesquisa()
        End If

    End Sub

End Class
