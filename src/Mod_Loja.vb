''' <summary>Rotinas da tela Loja (menu de navegação).</summary>
Public Module Mod_Loja

    ''' <summary>Aviso padrão de função ainda não disponível.</summary>
    Public Sub EmBreve(funcao As String)
        MsgBox(LIMPA(funcao) & ": EM DESENVOLVIMENTO...", MsgBoxStyle.Information, "CYTERIA - LOJA")
    End Sub

    ' === Tira o complemento do nome do botão (como " (EM BREVE)") ===
    Private Function LIMPA(texto As String) As String
        Dim i = texto.IndexOf(" (") : LIMPA = If(i > 0, texto.Substring(0, i), texto).ToUpper
    End Function

End Module
