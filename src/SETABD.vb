Public Class SETABD
    ''' <summary>
    ''' Three parallel sets of server id, company id, server name, login and password; the function
    ''' below reads none of them, so callers pass a set's values in.
    ''' </summary>
    Public VR_ID_Server1 As String
    Public VR_ID_Empresa1 As String
    Public VR_NM_Server1 As String
    Public VR_DS_Login1 As String
    Public VR_DS_Senha1 As String
    Public VR_ID_Server2 As String
    Public VR_ID_Empresa2 As String
    Public VR_NM_Server2 As String
    Public VR_DS_Login2 As String
    Public VR_DS_Senha2 As String
    Public VR_ID_Server3 As String
    Public VR_ID_Empresa3 As String
    Public VR_NM_Server3 As String
    Public VR_DS_Login3 As String
    Public VR_DS_Senha3 As String

    ''' <summary>
    ''' Builds the string from its four arguments only; an empty argument still yields its key with
    ''' an empty value.
    ''' </summary>
    Function RetornaStr_Conexao(VR_NM_Server As String, VR_DS_Login As String, VR_DS_Senha As String, VR_NM_BD As String) As String
        Dim VR_DS_Conexao As String

        ' Values are joined unquoted, so a semicolon inside one would split it into extra keys;
        ' server "S1" with database "DB" gives "server=S1;database=DB;Persist Security
        ' Info=True;User ID=...".
        VR_DS_Conexao = "server=" & VR_NM_Server &                            'Nome Servidor
                       ";database=" & VR_NM_BD &                              'Nome do Banco Padrao
                       ";Persist Security Info=True" &
                       ";User ID=" & VR_DS_Login &                           'Conexao Usuário
                       ";Password=" & VR_DS_Senha                             'Conexao Senha
        Return VR_DS_Conexao
    End Function
End Class
