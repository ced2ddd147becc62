Imports System.IO
Imports System.Text
Imports System.Globalization
Imports System.Collections.Generic
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.ComponentModel

''' <summary>
''' Decides whether the program or one of its modules may open, by reading a signed licence file
''' from the all-users application data folder. Conferir parses key=value lines to collect the
''' client, a dd/MM/yyyy expiry date and a module list. It then verifies an RSA SHA-256 PKCS#1
''' signature over every non-signature line joined with line feeds, using a public key whose DER
''' bytes LerChavePublica, LerCabecalho and LerInteiro decode. The resulting Resultado answers
''' through Liberado and PermiteModulo. LiberarAbertura and TemModulo call Conferir afresh on each
''' call, and LiberarAbertura also shows a message box when it refuses.
''' </summary>
Public Module LicencaModulo

    'CHAVE PÚBLICA - CORRESPONDE À PRIVADA QUE ASSINA AS LICENÇAS
    Private Const CHAVE_PUBLICA As String = "COLE_AQUI_A_CHAVE_PUBLICA"

    'DIAS QUE A LICENÇA VENCIDA CONTINUA VALENDO
    Public Const DIAS_TOLERANCIA As Integer = 15

    'EM TRUE, COMPUTADOR SEM LICENÇA OU COM LICENÇA INVÁLIDA CONTINUA LIBERADO
    Public Const PERMITIR_SEM_LICENCA As Boolean = True

    'LOCAL DA LICENÇA - NA PASTA COMUM A TODOS OS USUÁRIOS
    Private ReadOnly PASTA_LICENCA As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "A3Empresarial")

    'OS ESTADOS DA LICENÇA
    Public Enum Situacao
        Ausente
        Invalida
        Liberada
        Vencida
    End Enum

    'CONFERE SE O MÓDULO TEM PERMISSÃO DE ABRIR - PORTARIA DE ENTRADA DOS SISTEMAS
    Public Function LiberarAbertura(nomeDoModulo As String) As Boolean
        ' An empty sigla makes PermiteModulo allow everything, so this overload checks only the
        ' licence state.
        Return LiberarAbertura(nomeDoModulo, "")
    End Function

    Public Function LiberarAbertura(nomeDoModulo As String, sigla As String) As Boolean

        Dim r = Conferir()

        ' Passing needs both an accepted or tolerated licence and either no module requirement or
        ' the sigla present in MODULOS.
        If r.Liberado AndAlso r.PermiteModulo(sigla) Then
            Return True
        End If

        Dim titulo = If(String.IsNullOrWhiteSpace(nomeDoModulo), "A3Empresarial", nomeDoModulo)

        ' Liberado True here means the licence itself passed but the sigla is missing from the
        ' module list, so a warning is shown instead of the licence error.
        If r.Liberado Then
            MessageBox.Show("Este módulo não está incluído na licença desta empresa." & Environment.NewLine _
                            & Environment.NewLine & "Para contratá-lo, fale com a A3Systems: (11) 5555-0100",
                            titulo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MessageBox.Show(Mensagem(r), titulo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return False

    End Function

    'USO INTERNO DO SISTEMA: O MÓDULO TEM PERMISSÃO NESTA EMPRESA?
    Public Function TemModulo(sigla As String) As Boolean
        Dim r = Conferir()
        Return r.Liberado AndAlso r.PermiteModulo(sigla)
    End Function

    'MONTA A MENSAGEM DE ERRO, DETALHANDO SE A LICENÇA VENCEU OU É INVÁLIDA
    Public Function Mensagem(r As Resultado) As String

        ' Ausente, and any state other than Vencida and Invalida, falls into Case Else. Vencida
        ' reads Validade.Value, which Conferir only sets to that state after confirming Validade
        ' has a value.
        Select Case r.Situacao

            Case Situacao.Vencida
                Return "A licença deste sistema venceu em " & r.Validade.Value.ToString("dd/MM/yyyy") _
                       & ", fora do prazo de tolerância." & Environment.NewLine _
                       & Environment.NewLine & "Abra o A3Empresarial pelo Menu para buscar a licença atualizada," _
                       & Environment.NewLine & "ou entre em contato com a A3Systems: (11) 5555-0100"

            Case Situacao.Invalida
                Return "O arquivo de licença está corrompido ou foi alterado." & Environment.NewLine _
                       & Environment.NewLine & "Entre em contato com a A3Systems: (11) 5555-0100"

            Case Else
                Return "Este computador não tem licença instalada." & Environment.NewLine _
                       & Environment.NewLine & "Abra o A3Empresarial pelo Menu ao menos uma vez," _
                       & Environment.NewLine & "ou entre em contato com a A3Systems: (11) 5555-0100"

        End Select

    End Function


    ' ===== APOIO =====================================================================================================================================================================================

    'LOCAL DA LICENÇA - NA PASTA COMUM A TODOS OS USUÁRIOS
    Public ReadOnly Property Caminho() As String
        Get
            Return Path.Combine(PASTA_LICENCA, "licenca.lic")
        End Get
    End Property

    'CONFERE O ARQUIVO DE LICENÇA E TRAZ O ESTADO DELA
    Public Function Conferir() As Resultado

        Dim r As New Resultado()

        Try

            ' A missing file returns the default Resultado, whose Situacao is Ausente.
            If Not File.Exists(Caminho) Then
                Return r
            End If

            'LÊ LINHAS DE DADOS E OBTÉM ASSINATURA
            Dim VR_Dados As New List(Of String)
            Dim VR_Assinatura As String = ""

            ' Every line not starting with ASSINATURA= is kept verbatim and in order, blank lines
            ' included, because the signature covers exactly these lines. When several ASSINATURA=
            ' lines exist, the last one wins.
            For Each VR_Linha In File.ReadAllLines(Caminho, Encoding.UTF8)

                If VR_Linha.StartsWith("ASSINATURA=", StringComparison.OrdinalIgnoreCase) Then

                    VR_Assinatura = VR_Linha.Substring("ASSINATURA=".Length).Trim()

                Else

                    VR_Dados.Add(VR_Linha)

                    ' i > 0 requires a non-empty name before the first '='. Lines without '=' or
                    ' starting with it are still signed but set nothing. VR_Valor receives the
                    ' upper-cased field name and VR_Chave the text after '='.
                    Dim i As Integer = VR_Linha.IndexOf("="c)

                    If i > 0 Then

                        Dim VR_Chave = VR_Linha.Substring(i + 1).Trim()
                        Dim VR_Valor = VR_Linha.Substring(0, i).Trim().ToUpperInvariant()

                        Select Case VR_Valor

                            Case "CLIENTE"

                                r.Cliente = VR_Chave

                            Case "VALIDADE"

                                Dim VR_Data As Date

                                ' An unparsable date leaves Validade empty, which later marks the
                                ' licence Invalida even when the signature matches.
                                If Date.TryParseExact(VR_Chave, "dd/MM/yyyy",
                                                      CultureInfo.InvariantCulture, DateTimeStyles.None, VR_Data) Then
                                    r.Validade = VR_Data
                                End If

                            Case "MODULOS"

                                ' Modules may be separated by ';' or ','. Each is trimmed,
                                ' upper-cased and added once, so "fin; est,FIN" yields FIN and
                                ' EST.
                                For Each VR_M In VR_Chave.Split(";"c, ","c)

                                    Dim VR_S = VR_M.Trim().ToUpperInvariant()

                                    If VR_S.Length > 0 AndAlso Not r.Modulos.Contains(VR_S) Then
                                        r.Modulos.Add(VR_S)
                                    End If

                                Next

                        End Select

                    End If

                End If

            Next

            'VALIDA ASSINATURA
            If Not AssinaturaConfere(String.Join(vbLf, VR_Dados), VR_Assinatura) OrElse Not r.Validade.HasValue Then

                ' A failed signature or a missing or unparsed VALIDADE both give Invalida. The
                ' fields already read stay in r.
                r.Situacao = Situacao.Invalida

                Return r

            End If

            'DETALHA O ESTADO DA LICENÇA 
            Dim VR_Dias As Double = (r.Validade.Value - Date.Today).TotalDays

            ' Example: expiry 10/01/2025 and today 20/01/2025 give -10 days, which is within 15,
            ' so the result is Liberada; today 30/01/2025 gives -20, so Vencida. Neither date
            ' carries a time, so TotalDays is a whole number.
            r.Situacao = If(VR_Dias >= -DIAS_TOLERANCIA, Situacao.Liberada, Situacao.Vencida)

            Return r

        Catch ex As Exception

            ' Any failure while reading or parsing, such as an unreadable file, is reported as
            ' Ausente rather than Invalida.
            r.Situacao = Situacao.Ausente

            Return r

        End Try

    End Function

    'PROTEGE CONTRA ADULTERAÇÃO
    Private Function AssinaturaConfere(dados As String, assinaturaBase64 As String) As Boolean

        ' With no signature, or with key text shorter than 100 characters, the check fails at
        ' once, and Conferir turns that into Invalida.
        If String.IsNullOrWhiteSpace(assinaturaBase64) OrElse CHAVE_PUBLICA.Length < 100 Then Return False

        Try

            Dim VR_B As New StringBuilder()

            ' Lines containing "-----" (PEM header and footer) are dropped and the rest
            ' concatenated, so the key works as PEM text or as bare Base64.
            For Each VR_L In CHAVE_PUBLICA.Split(vbLf)
                If Not VR_L.Contains("-----") Then VR_B.Append(VR_L.Trim())
            Next

            Using VR_R As RSA = RSA.Create()

                ' Bad Base64 or malformed DER throws here and is caught below as a failed check.
                VR_R.ImportParameters(LerChavePublica(Convert.FromBase64String(VR_B.ToString())))

                ' The bytes must match Conferir's LF-joined lines exactly; files saved with CRLF
                ' still verify, because ReadAllLines strips line endings.
                Return VR_R.VerifyData(Encoding.UTF8.GetBytes(dados), Convert.FromBase64String(assinaturaBase64),
                                       HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1)

            End Using

        Catch

            Return False

        End Try

    End Function

    'LÊ A CHAVE PÚBLICA
    Friend Function LerChavePublica(der As Byte()) As RSAParameters

        Dim p As Integer = 0

        ' Only the outer SEQUENCE header is consumed; its length is ignored, leaving p at the
        ' first element.
        LerCabecalho(der, p, &H30)

        ' A nested SEQUENCE means SubjectPublicKeyInfo: the AlgorithmIdentifier is skipped by its
        ' length, the BIT STRING header read, its unused-bits byte skipped and the inner
        ' RSAPublicKey SEQUENCE entered. Otherwise the bytes are read as a bare PKCS#1 key.
        If p < der.Length AndAlso der(p) = &H30 Then
            Dim tAlg = LerCabecalho(der, p, &H30)
            p += tAlg
            LerCabecalho(der, p, &H3)
            p += 1
            LerCabecalho(der, p, &H30)
        End If

        ' Modulus first, then exponent, in the order RSAPublicKey stores them.
        Dim n = LerInteiro(der, p)
        Dim e = LerInteiro(der, p)

        Return New RSAParameters With {.Modulus = n, .Exponent = e}

    End Function

    ''' <summary>
    ''' Checks the tag at pos, decodes the DER length, leaves pos at the content and returns the
    ''' length. Short form 0x25 gives 37; long form 0x82 0x01 0x0A reads two length bytes and gives
    ''' 266.
    ''' </summary>
    Private Function LerCabecalho(dados As Byte(), ByRef pos As Integer, etiqueta As Integer) As Integer

        If pos >= dados.Length OrElse dados(pos) <> etiqueta Then
            Throw New CryptographicException("Chave pública em formato inesperado.")
        End If

        pos += 1

        If pos >= dados.Length Then
            Throw New CryptographicException("Chave pública truncada.")
        End If

        Dim b As Integer = dados(pos)
        pos += 1

        If b < &H80 Then Return b

        Dim n As Integer = b And &H7F

        ' Zero length bytes is the indefinite form, which DER forbids, and more than four would
        ' overflow Integer.
        If n = 0 OrElse n > 4 OrElse pos + n > dados.Length Then
            Throw New CryptographicException("Chave pública com tamanho inválido.")
        End If

        Dim tam As Integer = 0

        For i As Integer = 1 To n
            tam = (tam << 8) Or dados(pos)
            pos += 1
        Next

        ' A four-byte length with its top bit set shifts into a negative Integer and is rejected
        ' here.
        If tam < 0 OrElse pos + tam > dados.Length Then
            Throw New CryptographicException("Chave pública truncada.")
        End If

        Return tam

    End Function

    'LÊ NÚMERO SEM SINAL
    Private Function LerInteiro(dados As Byte(), ByRef pos As Integer) As Byte()

        Dim t As Integer = LerCabecalho(dados, pos, &H2)
        Dim i As Integer = pos
        pos += t

        ' DER prefixes 0x00 when the top bit is set, so the value does not read as negative.
        ' RSAParameters wants unsigned big-endian bytes, so a 257-byte 00 C3... modulus becomes
        ' 256 bytes. pos has already moved past the whole integer.
        If t > 1 AndAlso dados(i) = 0 Then
            i += 1
            t -= 1
        End If

        Dim r As Byte() = New Byte(t - 1) {}
        Array.Copy(dados, i, r, 0, t)

        Return r

    End Function


    ' ===== RESULTADO ================================================================================================================================================================================

    Public NotInheritable Class Resultado

        ''' <summary>
        ''' These defaults mean a fresh Resultado reads as no licence: Ausente, no client, no expiry
        ''' and no modules.
        ''' </summary>
        Public Property Situacao As Situacao = LicencaModulo.Situacao.Ausente
        Public Property Cliente As String = ""
        Public Property Validade As Date? = Nothing
        Public Property Modulos As List(Of String) = New List(Of String)

        'SEM SIGLA OU SEM LICENÇA LIBERADA, NÃO BLOQUEIA POR MÓDULO
        Public Function PermiteModulo(sigla As String) As Boolean

            ' Only a Liberada licence is checked against its list; Ausente or Invalida states let
            ' through by PERMITIR_SEM_LICENCA allow every module.
            If String.IsNullOrWhiteSpace(sigla) OrElse Situacao <> LicencaModulo.Situacao.Liberada Then
                Return True
            End If

            Return Modulos.Contains(sigla.Trim().ToUpperInvariant())

        End Function

        Public ReadOnly Property Liberado As Boolean
            Get
                ' Vencida always gives False. Ausente and Invalida follow PERMITIR_SEM_LICENCA.
                Select Case Situacao
                    Case LicencaModulo.Situacao.Liberada
                        Return True
                    Case LicencaModulo.Situacao.Ausente, LicencaModulo.Situacao.Invalida
                        Return PERMITIR_SEM_LICENCA
                    Case Else
                        Return False
                End Select
            End Get
        End Property

    End Class

End Module
