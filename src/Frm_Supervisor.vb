''' <summary>
''' Asks for a supervisor's password before releasing the item the caller puts in Item; the dialog
''' returns OK only when the password matches an active user with the PDV supervisor flag, and
''' otherwise stays open for another try.
''' </summary>
Public Class Frm_Supervisor
    Public Item As String
    Private Sub Frm_Supervisor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Teclado.Anexar(Me)
        LBL_Item.Text = "LIBERAR: " & Item
        Avisa(TXT_Status, "SÓ O SUPERVISOR(A) LIBERA. DIGITE A SENHA DO SUPERVISOR(A)...")
    End Sub

    Private Sub Btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_OK.Click
        'Guard: somente supervisor com senha correta pode liberar
        If Valor("SELECT TOP 1 1 FROM GC_Usuarios U " &
                 "INNER JOIN GC_AcCYTERIA A ON A.ID_Usuario = U.ID_Usuario AND A.IN_SupervPDV = 1 " &
                 "WHERE U.DS_Senha = @P0 AND ISNULL(U.IN_Inativo, 0) = 0", TXT_Senha.Text) Is Nothing Then
            Avisa(TXT_Status, "ERRO: SENHA INVÁLIDA OU USUÁRIO NÃO É SUPERVISOR(A)...")
            TXT_Senha.Clear()
            TXT_Senha.Focus()
            Exit Sub
        End If
        ' Setting DialogResult closes the modal dialog and reports OK to the caller.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub Frm_Supervisor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        'Enter equivale a clicar em Liberar
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key stops Enter from also reaching the focused control.
            e.SuppressKeyPress = True
            Btn_OK.PerformClick()
        End If
    End Sub

    Private Sub GB_Senha_Enter(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub Btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Cancelar.Click

    End Sub
End Class
