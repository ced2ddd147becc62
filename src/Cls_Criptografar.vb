Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class Cls_Criptografar
    ' Definir o sal real da aplicação.
    Private VR_SAL As Byte() = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}
    Private VR_Senha As String = "<SENHA_CRIPTOGRAFIA>"

    Public Function Criptografar(ByVal VR_Texto As String) As String
        Dim VR_AlgoRitimo As New Rfc2898DeriveBytes(VR_Senha, VR_SAL)
        Dim VR_RijndaelManaged As New RijndaelManaged
        ' Successive GetBytes calls continue one derived stream, so the IV is the 16 bytes that
        ' follow the key. Both methods must keep this order to get the same pair.
        VR_RijndaelManaged.Key = VR_AlgoRitimo.GetBytes(16)
        VR_RijndaelManaged.IV = VR_AlgoRitimo.GetBytes(16)
        ' The text is encoded as UTF-16 (UnicodeEncoding), and Descriptografar decodes with the
        ' same encoding.
        Dim VR_TextoNaBytes() As Byte = New UnicodeEncoding().GetBytes(VR_Texto)
        Using VR_FluxoMem As New MemoryStream(VR_TextoNaBytes)
            Using VR_MemStreamCrip As New MemoryStream
                Using VR_cripStream As New CryptoStream(VR_FluxoMem, VR_RijndaelManaged.CreateEncryptor, CryptoStreamMode.Read)
                    ' The CryptoStream wraps the plaintext in read mode, so draining it yields the
                    ' encrypted bytes, including the final padding block.
                    MoveBytes(VR_cripStream, VR_MemStreamCrip)
                    Return Convert.ToBase64String(VR_MemStreamCrip.ToArray)
                End Using
            End Using
        End Using
    End Function

    Private Sub MoveBytes(ByVal Fonte As Stream, ByVal Destino As Stream)
        ' VB array bounds are inclusive, so this buffer has 2049 elements, and each Read asks for
        ' at most 2048 bytes.
        Dim VR_Bytes() As Byte = New Byte(2048) {}
        Dim VR_BytesLidos As Integer = 0
        Do
            VR_BytesLidos = Fonte.Read(VR_Bytes, 0, VR_Bytes.Length - 1)
            ' A zero-byte read marks the end of the source stream.
            If VR_BytesLidos = 0 Then Exit Do
            Destino.Write(VR_Bytes, 0, VR_BytesLidos)
        Loop
    End Sub

    Public Function Descriptografar(ByVal VR_TextoCriptografado As String) As String
        ' Nothing and the empty string both return an empty result without any decryption.
        If VR_TextoCriptografado Is Nothing Or VR_TextoCriptografado = "" Then
            Return ""
        Else
            Dim VR_Decriptografado As String = ""
            Dim VR_AlgoRitimo As New Rfc2898DeriveBytes(VR_Senha, VR_SAL)
            Dim VR_RijndaelManaged As New RijndaelManaged
            VR_RijndaelManaged.Key = VR_AlgoRitimo.GetBytes(16)
            VR_RijndaelManaged.IV = VR_AlgoRitimo.GetBytes(16)
            ' The input must be the Base64 produced by Criptografar; any other text fails in
            ' FromBase64String.
            Using VR_FluxoMem As New MemoryStream(Convert.FromBase64String(VR_TextoCriptografado))
                Using VR_MemStreamDecrip As New MemoryStream
                    Using VR_fluxoCripto As New CryptoStream(VR_FluxoMem, VR_RijndaelManaged.CreateDecryptor, CryptoStreamMode.Read)
                        MoveBytes(VR_fluxoCripto, VR_MemStreamDecrip)
                        Dim VR_Bytes() As Byte = VR_MemStreamDecrip.ToArray()
                        VR_Decriptografado = New UnicodeEncoding().GetString(VR_Bytes)
                    End Using
                End Using
            End Using
            Return VR_Decriptografado
        End If
    End Function
End Class
