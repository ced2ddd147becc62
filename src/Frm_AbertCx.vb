''' <summary>
''' Form for opening a till: it shows the terminal, user and time read-only, then sends the opening
''' amount to PGC_PDVCaixaAbrir and, when Avisa reports True, stores the returned id and closes.
''' </summary>
Public Class Frm_AbertCx

    Private Sub Frm_AbertCx_Load(sender As Object, e As EventArgs) Handles Me.Load

        Teclado.Anexar(Me)
        TXT_Terminal.Text = VR_GB_DS_PDV
        TXT_Terminal.ReadOnly = True
        TXT_Usuario.Text = VR_GB_NM_Usuario
        TXT_Usuario.ReadOnly = True
        MSK_DataHora.Text = Now.ToString("dd/MM/yyyy HH:mm")
        ' Starts at zero in comma-decimal form; Num converts this text when the button is clicked.
        TXT_VL_Abertura.Text = "0,00"
        Avisa(TXT_Status, "INFORME O TROCO INICIAL...")
    End Sub

    Private Sub Btn_Abrir_Click() Handles Btn_Abrir.Click

        If Avisa(TXT_Status, Proc("PGC_PDVCaixaAbrir",
         "@VR_ID_Empresa", VR_GB_ID_Empresa,
         "@VR_ID_PDV", VR_GB_ID_PDV,
         "@VR_ID_Usuario", VR_GB_ID_UserSis,
         "@VR_VL_Abertura", Num(TXT_VL_Abertura.Text))) = True Then
            ' Runs only after Avisa returns True, so VR_GB_ID_Caixa keeps its previous value
            ' otherwise.
            VR_GB_ID_Caixa = CInt(Saida("@VR_ID_PDVCaixa"))
            Me.Close()
        End If

    End Sub

    Private Sub Btn_Voltar_Click() Handles Btn_Voltar.Click
        Me.Close()
    End Sub

    Private Sub Frm_AbertCx_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 OrElse e.KeyCode = Keys.Enter Then
            Btn_Abrir.PerformClick()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

End Class
