' === Login por SENHA - venda rápida, o operador só digita a senha ===
Public Module Mod_Login

    ' === Entrada ===
    ''' <summary>Entrada por senha. Retorna "" ou a mensagem de erro; em caso
    ''' de sucesso devolve o usuário localizado em <paramref name="u"/>.</summary>
    Public Function PorSenha(senha As String, ByRef u As DataRow) As String
        u = Nothing
        If senha = "" Then Return "ERRO: DIGITE A SENHA..."
        Dim dt As DataTable = Tabela("SELECT ID_Usuario, NM_Usuario, DS_TPVerifProx, " &
            "DT_Nascimento, NR_CPF, DS_EMail FROM GC_Usuarios " &
            "WHERE ISNULL(IN_Inativo, 0) = 0 AND DS_Senha = @P0", senha)
        If dt.Rows.Count = 0 Then Return "ERRO: SENHA INVÁLIDA..."
        If dt.Rows.Count > 1 Then Return "ERRO: SENHA CADASTRADA EM MAIS DE UM USUÁRIO. VERIFIQUE O CADASTRO..."
        u = dt.Rows(0) : Return ""
    End Function

End Module
