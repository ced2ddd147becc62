''' <summary>
''' Holds the FTP connection settings and the remote folder and manifest paths as compile-time
''' constants, visible to the whole program.
''' </summary>
Module Modulo_FTP
    Public Const Host As String = "ftp.servidor.example"
    Public Const UsuarioFTP As String = "<FTP_USER>"
    Public Const Senha As String = "<FTP_PASSWORD>"
    Public Const Porta As Integer = 21
    Public Const SSL As Boolean = True

    ''' <summary>
    ''' The remote paths are absolute and share one base folder on the server.
    ''' </summary>
    Public Const PastaLicencas As String = "/sistema/licenca"
    Public Const PastaModulosFTP As String = "/sistema/modulos"
    Public Const ArquivoManifesto As String = "/sistema/manifesto.txt"
End Module
