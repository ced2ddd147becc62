Imports System.Security.Cryptography

Public Class InicioTests

    <Fact>
    Public Sub Splash_SemLicenca_ParaNaAtivacao()
        ' Starts with no license file; ComLicenca removes any file it writes.
        Assert.False(File.Exists(Frm_Licenca.ARQ_LICENCA))
        Ui.Rodar(Sub()
                     Dim splash As New Frm_Splash
                     ' The license screen is first asked to activate with no key, which gives
                     ' INFORME A CHAVE DA LICENÇA...; the next one is closed. The splash then
                     ' stops with the error, and its cancel button turns to Fechar.
                     Ui.Quando(Of Frm_Licenca)(Sub(l) l.BTN_Ativar.PerformClick())
                     Ui.Msg()
                     Ui.Quando(Of Frm_Licenca)(Sub(l) l.Close())
                     splash.Show()
                     Ui.Esperar(Function() splash.LBL_Rodape.Text.Contains("NÃO FOI POSSÍVEL"))
                     Assert.Contains("ERRO: LICENÇA NÃO ATIVADA.", splash.TXT_Status.Text)
                     Assert.Equal("Fechar", splash.BTN_Cancelar.Text)
                     splash.Close()
                 End Sub)
        Assert.Equal({"INFORME A CHAVE DA LICENÇA..."}, Ui.Mensagens)
    End Sub

    Private Sub ComLicenca(conteudo As String, teste As Action)
        ' The Finally removes the file even when an assert fails, so the other tests still start
        ' with no file.
        Directory.CreateDirectory(Path.GetDirectoryName(LicencaModulo.Caminho))
        File.WriteAllText(LicencaModulo.Caminho, conteudo)
        Try
            teste()
        Finally
            File.Delete(LicencaModulo.Caminho)
        End Try
    End Sub

    <Fact>
    Public Sub Portaria_SemArquivo_AusenteELiberada()
        Assert.False(File.Exists(LicencaModulo.Caminho))
        Dim r = LicencaModulo.Conferir()
        Assert.Equal(LicencaModulo.Situacao.Ausente, r.Situacao)
        ' Access without a file follows PERMITIR_SEM_LICENCA, whatever it is set to.
        Assert.Equal(LicencaModulo.PERMITIR_SEM_LICENCA, r.Liberado)
        Assert.True(LicencaModulo.TemModulo("GH"))
        Assert.Contains("não tem licença instalada", LicencaModulo.Mensagem(r))
    End Sub

    <Fact>
    Public Sub Portaria_AssinaturaAusenteOuErrada_Invalida()
        ' Two signature lines: an empty one, and 256 bytes in Base64. Each makes the file Invalida
        ' while CLIENTE is still read from it.
        For Each assinatura In {"", "ASSINATURA=" & Convert.ToBase64String(New Byte(255) {})}
            ComLicenca("CLIENTE=HOTEL TESTE" & vbLf & "VALIDADE=31/12/2099" & vbLf & "MODULOS=GH" & vbLf & assinatura,
                       Sub()
                           Dim r = LicencaModulo.Conferir()
                           Assert.Equal(LicencaModulo.Situacao.Invalida, r.Situacao)
                           Assert.Equal("HOTEL TESTE", r.Cliente)
                           Assert.Contains("corrompido ou foi alterado", LicencaModulo.Mensagem(r))
                           Assert.True(r.PermiteModulo("XX"))
                       End Sub)
        Next
    End Sub

    <Fact>
    Public Sub Validador_RecusaSemAssinaturaOuSemChave()
        ' Two empty temporary files; the key file stays empty throughout.
        Dim lic = Path.GetTempFileName(), chave = Path.GetTempFileName()
        File.WriteAllText(lic, "ID_CLIENTE=1" & vbLf & "CLIENTE=HOTEL")
        ' With no ASSINATURA line, the missing signature is what gets reported.
        Dim ex = Assert.Throws(Of Exception)(Function() Cls_ValidadorLicenca.ValidarArquivo(lic, chave))
        Assert.Equal("A LICENÇA NÃO POSSUI ASSINATURA DIGITAL.", ex.Message)
        ' The path from ObterCaminhoChavePublica has no key file here.
        ex = Assert.Throws(Of Exception)(Function() Cls_ValidadorLicenca.ValidarArquivo(lic, Cls_ValidadorLicenca.ObterCaminhoChavePublica()))
        Assert.Equal("CHAVE PÚBLICA NÃO LOCALIZADA.", ex.Message)
        ' @@@ is not Base64, so the signature fails as a bad format.
        File.AppendAllText(lic, vbLf & "ASSINATURA=@@@")
        ex = Assert.Throws(Of Exception)(Function() Cls_ValidadorLicenca.ValidarArquivo(lic, chave))
        Assert.Equal("A ASSINATURA DA LICENÇA POSSUI FORMATO INVÁLIDO.", ex.Message)
    End Sub

    <Fact>
    Public Sub LinhaCupom_AlinhaADireitaECorta()
        Dim largura = Mod_PDV.VR_GB_NR_Largura
        Mod_PDV.VR_GB_NR_Largura = 20
        Try
            ' At width 20 the text sits left and the value sits right, with two decimals and a
            ' comma. A long text is cut to 20 - 8 - 1 = 11 characters, UM TEXTO LO, before
            ' 1.234,50. DBNull prints as 0,00.
            Assert.Equal("VALOR          12,50" & vbLf, Mod_PDV.LinhaCupom("VALOR", 12.5D))
            Assert.Equal("UM TEXTO LO 1.234,50" & vbLf, Mod_PDV.LinhaCupom("UM TEXTO LONGO DEMAIS", 1234.5D))
            Assert.Equal("NADA            0,00" & vbLf, Mod_PDV.LinhaCupom("NADA", DBNull.Value))
        Finally
            ' The width is a shared setting, restored even when an assert fails.
            Mod_PDV.VR_GB_NR_Largura = largura
        End Try
    End Sub

End Class
