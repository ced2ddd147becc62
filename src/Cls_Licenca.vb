Imports FluentFTP
Imports System.Globalization
Imports System.IO
Imports System.Text

Public Class Cls_Licenca
    Public Property VR_ID_Cliente As Integer
    Public Property VR_DS_Cliente As String
    Public Property VR_NR_Licenca As String
    Public Property VR_DT_Val As Date
    Public Property VR_QT_Maquinas As Integer = 0
    Public Property VR_DS_Modulos As New List(Of String)

    ''' <summary>
    ''' Returns Nothing for a blank path or a missing file. Malformed ID_CLIENTE, QT_MAQUINAS or
    ''' VALIDADE values throw from the conversions.
    ''' </summary>
    Public Shared Function CarregarArquivo(ByVal CaminhoLicenca As String) As Cls_Licenca
        If String.IsNullOrWhiteSpace(CaminhoLicenca) Then
            Return Nothing
        End If
        If Not File.Exists(CaminhoLicenca) Then
            Return Nothing
        End If
        Dim VR_Licenca As New Cls_Licenca
        Dim VR_Linhas() As String = File.ReadAllLines(CaminhoLicenca, Encoding.UTF8)
        For Each VR_Linha As String In VR_Linhas
            ' Only the first "=" splits the line, so values may contain "=". Lines without one are
            ' ignored.
            Dim VR_Partes() As String = VR_Linha.Split(New Char() {"="c}, 2)
            If VR_Partes.Length = 2 Then
                ' Keys are trimmed and compared without regard to case. Unknown keys, such as the
                ' signature line, match no case and are skipped.
                Dim VR_Chave As String = VR_Partes(0).Trim().ToUpperInvariant()
                Dim VR_Valor As String = VR_Partes(1).Trim()
                Select Case VR_Chave
                    Case "ID_CLIENTE"
                        VR_Licenca.VR_ID_Cliente = Convert.ToInt32(VR_Valor)
                    Case "CLIENTE"
                        VR_Licenca.VR_DS_Cliente = VR_Valor
                    Case "CODIGO_LICENCA"
                        VR_Licenca.VR_NR_Licenca = VR_Valor
                    Case "VALIDADE"
                        ' The date must be exactly day/month/four-digit year with slashes.
                        VR_Licenca.VR_DT_Val = DateTime.ParseExact(VR_Valor, "dd/MM/yyyy", CultureInfo.InvariantCulture)
                    Case "QT_MAQUINAS"
                        VR_Licenca.VR_QT_Maquinas = Convert.ToInt32(VR_Valor)
                    Case "MODULOS"
                        ' Clearing first means a repeated MODULOS line replaces the earlier list.
                        ' For example, "A; b,,C" yields A, b and C.
                        VR_Licenca.VR_DS_Modulos.Clear()
                        If VR_Valor <> "" Then
                            Dim VR_Modulos() As String = VR_Valor.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                            For Each VR_Modulo As String In VR_Modulos
                                VR_Modulo = VR_Modulo.Trim()
                                If VR_Modulo <> "" Then
                                    VR_Licenca.VR_DS_Modulos.Add(VR_Modulo)
                                End If
                            Next
                        End If
                End Select
            End If
        Next
        Return VR_Licenca
    End Function

    Public Function TemModulo(ByVal Codigo As String) As Boolean
        ' Stored entries are trimmed and the code is compared ordinally without regard to case,
        ' but Codigo itself is not trimmed.
        Return VR_DS_Modulos.Exists(Function(m) m.Trim().Equals(Codigo, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Shared Async Function BaixarFTP(ByVal Chave As String, ByVal CaminhoLocal As String) As Task(Of Boolean)
        Using VR_Ftp As New AsyncFtpClient(Modulo_FTP.Host, Modulo_FTP.UsuarioFTP, Modulo_FTP.Senha, Modulo_FTP.Porta)
            ' With SSL on, Auto encryption is used; otherwise the connection is plain.
            VR_Ftp.Config.EncryptionMode = If(Modulo_FTP.SSL, FluentFTP.FtpEncryptionMode.Auto, FluentFTP.FtpEncryptionMode.None)
            VR_Ftp.Config.ConnectTimeout = 8000
            ' Connection or login failures surface as exceptions, not as a False result.
            Await VR_Ftp.Connect()
            ' The remote file is the key name plus ".lic", inside the configured licence folder.
            Dim VR_CaminhoLicenca As String = Modulo_FTP.PastaLicencas & "/" & Chave & ".lic"
            If Not Await VR_Ftp.FileExists(VR_CaminhoLicenca) Then
                Return False
            End If
            Dim VR_Resultado As FluentFTP.FtpStatus = Await VR_Ftp.DownloadFile(CaminhoLocal, VR_CaminhoLicenca)
            ' True only when the download reports Success.
            Return (VR_Resultado = FluentFTP.FtpStatus.Success)
        End Using
    End Function
End Class
