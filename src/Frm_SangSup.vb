''' <summary>
''' Records a cash movement for the current register: confirming sends the chosen type, value and
''' reason to PGC_PDVCaixaMov, and only when Avisa reports success does it print a receipt and
''' close. F2 and Escape mirror the two buttons.
''' </summary>
Public Class Frm_SangSup

    Private Sub Frm_SangSup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Teclado.Anexar(Me)

        Avisa(TXT_Status, "SEMPRE EM DINHEIRO. INFORME VALOR E MOTIVO...")
    End Sub

    Private Sub Btn_Confirmar_Click() Handles Btn_Confirmar.Click
        ' Anything but RB_Sangria checked is sent as SUPRIMENTO.
        Dim lcTipo As String = If(RB_Sangria.Checked, "SANGRIA", "SUPRIMENTO")
        ' On failure the form stays open for correction.
        If Avisa(TXT_Status, Proc("PGC_PDVCaixaMov",
                                  "@VR_ID_PDVCaixa", VR_GB_ID_Caixa,
                                  "@VR_TP_Mov", lcTipo,
                                  "@VR_VL_Mov", Num(TXT_Valor.Text),
                                  "@VR_DS_Motivo", TXT_Motivo.Text,
                                  "@VR_ID_Usuario", VR_GB_ID_UserSis)) Then
            ' The blank lines leave room for a signature above the user's name.
            Dim lcCupom = lcTipo & vbLf &
                          LinhaCupom("VALOR", Num(TXT_Valor.Text)) &
                          "MOTIVO: " & TXT_Motivo.Text & vbLf &
                          vbLf & vbLf &
                          "_______________________" & vbLf &
                          VR_GB_NM_Usuario
            Imprimir(lcCupom)
            Me.Close()
        End If
    End Sub

    Private Sub Btn_Voltar_Click() Handles Btn_Voltar.Click
        Me.Close()
    End Sub

    Private Sub Frm_SangSup_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F2 Then Btn_Confirmar.PerformClick()
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
