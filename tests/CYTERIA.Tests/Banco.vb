Imports System.Data.SqlClient

''' <summary>
''' The test database, reached as the program reaches it (SqlClient through the SQL Server
''' stand-in): emptied and filled with the rows each test needs.
''' </summary>
Public Module Banco
    Public ReadOnly Nome As String = If(Environment.GetEnvironmentVariable("CYTERIA_BANCO"), "cyteria")
    Public ReadOnly Conexao As String = New SETABD().RetornaStr_Conexao("127.0.0.1", "cyteria", "cyteria", Nome)
    Public ReadOnly Maquina As String = Environment.MachineName.ToUpper

    Public Function Executar(sql As String, ParamArray p() As Object) As DataTable
        Dim dt As New DataTable
        Using c As New SqlConnection(Conexao), cm As New SqlCommand(sql, c)
            For i = 0 To p.Length - 1
                cm.Parameters.AddWithValue("@P" & i, If(p(i), DBNull.Value))
            Next
            c.Open()
            Using d As New SqlDataAdapter(cm)
                d.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    Public Function Um(sql As String, ParamArray p() As Object) As Object
        Dim dt = Executar(sql, p)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function

    ''' <summary>
    ''' One company with a station for this machine, an operator ANA (password 1111) and a
    ''' supervisor BETO (9999), cash and card payment types, an agreement company, items, rooms
    ''' 101 (free, 2 guests), 102 (cleaning), 201 (maintenance), 202 (free, 3 guests) and two
    ''' guests. IDs follow this order from 1.
    ''' </summary>
    Public Sub Preparar(Optional tipo As String = "HOTEL", Optional touch As Integer = 0)
        Executar("TRUNCATE GC_Usuarios, GC_AcCYTERIA, GC_Empresas, GC_AcEmpresas, GC_Clientes, GC_PDV, GF_TpPagto, " &
                 "GC_PDVCaixa, GC_PDVCaixaMov, GC_PDVCaixaFech, GH_Quarto, GH_Hospede, GH_Hospedagem, " &
                 "GH_HospedagemHospede, GS_Item, GH_HospedagemItem, GA_Arquivos, GA_Config RESTART IDENTITY")
        Executar("INSERT INTO GC_Empresas (DS_Empresa, NM_Fantasia) VALUES ('HOTEL TESTE LTDA', 'HOTEL TESTE')")
        Executar("INSERT INTO GC_Usuarios (NM_Usuario, DS_Senha, DS_TPVerifProx, DT_Nascimento, NR_CPF, DS_EMail) VALUES " &
                 "('ANA', '1111', 'MES_NASCIMENTO', '1985-03-07', '12345678900', 'ana@hotel.teste'), " &
                 "('BETO', '9999', 'EMAIL', '1979-11-20', '98765432100', 'beto@hotel.teste')")
        Executar("INSERT INTO GC_AcCYTERIA (ID_Usuario, IN_SupervPDV) VALUES (1, 0), (2, 1)")
        Executar("INSERT INTO GC_PDV (ID_Empresa, NM_Maquina, DS_PDV, TP_PDV, IN_TouchScreen, ID_Estoque, NM_Impressora, NR_LarguraCupom) " &
                 "VALUES (1, @P0, 'RECEPCAO', @P1, @P2, 1, 'CUPS-PDF', 40)", Maquina, tipo, touch)
        Executar("INSERT INTO GF_TpPagto (DS_TpPagto, IN_Dinheiro) VALUES ('DINHEIRO', 1), ('CARTAO', 0)")
        Executar("INSERT INTO GC_Clientes (NM_Cliente, NM_Fantasia, IN_PesJuridica) VALUES ('EMPRESA CONVENIADA LTDA', 'CONVENIADA', 1)")
        Executar("INSERT INTO GS_Item (DS_Item, VL_Venda, VL_VendaEsp, IN_Ativo) VALUES " &
                 "('AGUA MINERAL', 5, 4, 1), ('REFRIGERANTE', 7.5, NULL, 1), ('ITEM INATIVO', 9, NULL, 0)")
        Executar("INSERT INTO GH_Quarto (ID_Empresa, NR_Quarto, DS_Situacao, IN_Banheiro, IN_ArCondicionado, QT_Capacidade, VL_Diaria) VALUES " &
                 "(1, '101', 'LIVRE', 1, 1, 2, 150), (1, '102', 'LIMPEZA', 1, 0, 1, 100), " &
                 "(1, '201', 'MANUTENCAO', 0, 0, 1, 90), (1, '202', 'LIVRE', 1, 1, 3, 200)")
        Executar("INSERT INTO GH_Hospede (NM_Hospede, NR_CPF, NR_Documento, ID_Cliente) VALUES " &
                 "('MARIA SILVA', '11122233344', NULL, NULL), ('JOAO SOUZA', NULL, 'RG123', 1)")
        Mod_PDV.VR_GB_DS_ConexaoBD = Conexao
        Mod_PDV.VR_GB_ID_UserSis = 0
        Mod_PDV.VR_GB_ID_Caixa = 0
        Mod_PDV.VR_GB_IN_Touch = False
        Mod_PDV.VR_GB_TP_PDV = tipo
    End Sub

    ''' <summary>Signs the operator in through the station's login procedure.</summary>
    Public Sub Entrar(Optional usuario As String = "ANA", Optional senha As String = "1111")
        Assert.False(Mod_PDV.Entrar(usuario, senha).StartsWith("ERRO"))
    End Sub
End Module
