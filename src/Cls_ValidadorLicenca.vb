Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class Cls_ValidadorLicenca
    ''' <summary>
    ''' Returns the RSA verification result, and throws an Exception with a message for each missing
    ''' input or malformed signature.
    ''' </summary>
    Public Shared Function ValidarArquivo(ByVal CaminhoLicenca As String,
                                          ByVal CaminhoChavePublica As String) As Boolean

        If String.IsNullOrWhiteSpace(CaminhoLicenca) Then
            Throw New Exception("CAMINHO DA LICENÇA NÃO INFORMADO.")
        End If

        If String.IsNullOrWhiteSpace(CaminhoChavePublica) Then
            Throw New Exception("CAMINHO DA CHAVE PÚBLICA NÃO INFORMADO.")
        End If

        If Not File.Exists(CaminhoLicenca) Then
            Throw New Exception("ARQUIVO DE LICENÇA NÃO LOCALIZADO.")
        End If

        If Not File.Exists(CaminhoChavePublica) Then
            Throw New Exception("CHAVE PÚBLICA NÃO LOCALIZADA.")
        End If

        Dim VR_Linhas() As String = File.ReadAllLines(CaminhoLicenca, Encoding.UTF8)

        Dim VR_LinhasDados As New List(Of String)
        Dim VR_AssinaturaBase64 As String = ""

        For Each VR_Linha As String In VR_Linhas
            ' Every ASSINATURA= line, in any case and at any position, is removed from the signed
            ' data, and the last one found wins.
            If VR_Linha.StartsWith("ASSINATURA=", StringComparison.OrdinalIgnoreCase) Then
                VR_AssinaturaBase64 = VR_Linha.Substring("ASSINATURA=".Length).Trim()
            Else
                VR_LinhasDados.Add(VR_Linha)
            End If
        Next

        If VR_LinhasDados.Count = 0 Then
            Throw New Exception("A LICENÇA NÃO POSSUI DADOS.")
        End If

        If String.IsNullOrWhiteSpace(VR_AssinaturaBase64) Then
            Throw New Exception("A LICENÇA NÃO POSSUI ASSINATURA DIGITAL.")
        End If

        ' The signed content is the remaining lines joined with LF and no trailing newline.
        ' ReadAllLines already drops CRs, so CRLF files verify the same way. For example, "A=1",
        ' "ASSINATURA=…", "B=2" gives "A=1\nB=2".
        Dim VR_ConteudoParaValidar As String = String.Join(vbLf, VR_LinhasDados)

        Dim VR_ChavePublicaPem As String = File.ReadAllText(CaminhoChavePublica, Encoding.UTF8)

        Dim VR_Assinatura As Byte()

        Try
            VR_Assinatura = Convert.FromBase64String(VR_AssinaturaBase64)
        Catch
            Throw New Exception("A ASSINATURA DA LICENÇA POSSUI FORMATO INVÁLIDO.")
        End Try

        Try
            Using VR_Rsa As RSA = RSA.Create()
                ' The PEM is reduced to its Base64 body by dropping every line containing "-----"
                ' and trimming the rest. A decoding error here is not a CryptographicException, so
                ' it propagates unwrapped.
                VR_Rsa.ImportParameters(LicencaModulo.LerChavePublica(Convert.FromBase64String(String.Concat(VR_ChavePublicaPem.Split(vbLf).Where(Function(l) Not l.Contains("-----")).Select(Function(l) l.Trim())))))

                Dim VR_Dados() As Byte = Encoding.UTF8.GetBytes(VR_ConteudoParaValidar)

                ' SHA-256 with PKCS#1 v1.5 padding must match how the licence was signed. A
                ' mismatch returns False rather than throwing.
                Return VR_Rsa.VerifyData(VR_Dados,
                                         VR_Assinatura,
                                         HashAlgorithmName.SHA256,
                                         RSASignaturePadding.Pkcs1)
            End Using
        Catch VR_Erro As CryptographicException
            Throw New Exception("NÃO FOI POSSÍVEL VALIDAR A ASSINATURA DIGITAL DA LICENÇA." &
                                vbCrLf & vbCrLf &
                                VR_Erro.Message,
                                VR_Erro)
        End Try

    End Function

    Public Shared Function ObterCaminhoChavePublica() As String
        ' The key is looked up in the Seguranca subfolder beside the application binaries.
        Return Path.Combine(AppContext.BaseDirectory, "Seguranca", "ChavePublica.pem")
    End Function
End Class
