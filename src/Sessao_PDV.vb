Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

' === Guarda a sessão cifrada no Registro do Windows ===
' Só registra a conexão com o banco
Public Module Sessao_PDV
    Private Const CHAVE = "DravoLia\CYTERIA"
    ' SHA-256 da senha administrativa (não é a senha em si)
    Private Const HASH_SENHA_ADMIN = "B48BDEB20EDDCFC9ED56F732BB330B8E56D9F6D2265DCE38C8B3AB7CB6724235"
    Public ReadOnly Campos() As String = New String() {"IP", "Servidor", "Banco", "Login", "Senha"}

    ' === Conexão ===
    Public Function Conexao() As String
        If Ler("IP") = "" Then Return ""
        Return New SETABD().RetornaStr_Conexao(Ler("IP"), Ler("Login"), Ler("Senha"), Ler("Banco"))
    End Function

    ' === Leitura / gravação cifrada ===
    Public Function Ler(nome As String) As String
        Try
            Using k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(CHAVE)
                Dim v As String = If(k Is Nothing, "", TryCast(k.GetValue(nome, ""), String))
                Return If(String.IsNullOrEmpty(v), "", New Cls_Criptografar().Descriptografar(v))
            End Using
        Catch
            Return ""
        End Try
    End Function
    Public Sub Gravar(ParamArray valores() As String)
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CHAVE)
            For i = 0 To Campos.Length - 1
                k.SetValue(Campos(i), New Cls_Criptografar().Criptografar(valores(i)))
            Next
        End Using
    End Sub

    ' === Tela de configuração do PDV (conexão) ===
    ' Permite chamar a configuração da conexão a partir da tela principal sem
    ' precisar ver a senha da conexão com o banco de dados
    Public Function Configurar(dono As IWin32Window, pedeSenha As Boolean) As Boolean
        If pedeSenha Then
            Dim senha = Perguntar("Senha administrativa", True)
            Using sha As SHA256 = SHA256.Create()
                ' compara apenas o hash da senha digitada com o hash esperado
                Dim hash As String = BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(senha))).Replace("-", "")
                If Not hash = HASH_SENHA_ADMIN Then
                    If senha <> "" Then MsgBox("SENHA ADMINISTRATIVA INCORRETA...", MsgBoxStyle.Exclamation, "CYTERIA")
                    Return False
                End If
            End Using
        End If
        Using f As New Frm_ConfServer
            If f.ShowDialog(dono) <> DialogResult.OK Then Return False
        End Using
        ' Atualiza a variável global da conexão para valer imediatamente,
        ' sem precisar reiniciar o sistema
        VR_GB_DS_ConexaoBD = Conexao()
        Return True
    End Function
End Module
