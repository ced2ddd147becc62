''' <summary>
''' Checks the typed password with Mod_Login.PorSenha, then signs in through Entrar with the matched
''' row's NM_Usuario; the dialog closes with OK unless Avisa returns False for the resulting
''' message.
''' </summary>
Public Class Frm_Operador

    Private Sub Frm_Operador_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call Teclado.Anexar(Me)

        LBL_Item.Text = "TERMINAL: " & VR_GB_DS_PDV

        Call Avisa(TXT_Status, "DIGITE A SENHA DO OPERADOR(A)...")

    End Sub

    Private Sub Btn_OK_Click(sender As Object, e As EventArgs) Handles Btn_OK.Click

        Dim Linha As DataRow = Nothing
        Dim Retorno As String

        Retorno = Mod_Login.PorSenha(TXT_Senha.Text, Linha)

        ' Entrar runs only when PorSenha returned an empty string, and it reads NM_Usuario from
        ' the row that PorSenha filled in.
        If Retorno = "" Then
            Retorno = Entrar(Linha("NM_Usuario").ToString, TXT_Senha.Text)
        End If

        If Avisa(TXT_Status, Retorno) = False Then
            TXT_Senha.SelectAll()
            TXT_Senha.Focus()
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub Frm_Operador_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Enter Then

            ' Suppressing the key stops Enter from reaching the focused control, so the press
            ' serves as a click on Btn_OK.
            e.SuppressKeyPress = True

            Btn_OK.PerformClick()

        End If

    End Sub

    Private Sub GB_Senha_Enter(sender As Object, e As EventArgs)

    End Sub

End Class
