Imports System.Data.SqlClient
Imports System.Text

Public Module Mod_BD

    Public Tran As SqlTransaction

    ' --- Contrato da consulta de empresas ---
    Public Const SQL_EMPRESAS As String =
        "SELECT E.ID_Empresa, ISNULL(NULLIF(E.NM_Fantasia, ''), E.DS_Empresa) AS Empresa " &
        "FROM GC_Empresas E INNER JOIN GC_AcEmpresas A ON A.ID_Empresa = E.ID_Empresa " &
        "WHERE A.ID_Usuario = @P0 ORDER BY 2"

    ' Contrato da consulta de convênios — clientes pessoa jurídica ativos.
    Public Const SQL_CONVENIADAS As String =
        "SELECT ID_Cliente, ISNULL(NULLIF(NM_Fantasia, ''), NM_Cliente) AS NM_Fantasia " &
        "FROM GC_Clientes WHERE IN_PesJuridica = 1 AND IN_Inativo = 0 ORDER BY 2"

    Private _con As SqlConnection
    Private _str As String
    Private _ult As SqlCommand
    Private ReadOnly Parametros As New Dictionary(Of String, SqlParameter())

    ' === Conexão com controle automático ===
    Public Function Con() As SqlConnection
        ' Reabre se nunca foi aberta, se caiu, ou se a string de conexão mudou
        If _con Is Nothing OrElse _con.State <> ConnectionState.Open OrElse _str <> Mod_PDV.VR_GB_DS_ConexaoBD Then
            _con?.Dispose()
            _str = Mod_PDV.VR_GB_DS_ConexaoBD
            _con = New SqlConnection(_str)
            _con.Open()
        End If
        Return _con
    End Function

    ' === Executa procedimento e devolve a mensagem ===
    Public Function Proc(nome As String, ParamArray v() As Object) As String
        Try
            ' 1ª chamada do procedimento: descobre os parâmetros que ele espera
            '   e guarda o molde para as próximas vezes
            If Not Parametros.ContainsKey(nome) Then
                Using c As New SqlConnection(Mod_PDV.VR_GB_DS_ConexaoBD)
                    Dim cm As New SqlCommand(nome, c) With {.CommandType = CommandType.StoredProcedure}
                    Using cm
                        c.Open()
                        SqlCommandBuilder.DeriveParameters(cm)
                        Parametros(nome) = cm.Parameters.Cast(Of SqlParameter)().ToArray()
                        cm.Parameters.Clear()
                    End Using
                End Using
            End If

            _ult = New SqlCommand(nome, Con, Tran) With {.CommandType = CommandType.StoredProcedure}

            ' Cria todos os parâmetros do procedimento com nulo
            For Each p In Parametros(nome)
                _ult.Parameters.Add(CType(CType(p, ICloneable).Clone, SqlParameter)).Value = DBNull.Value
            Next
            ' Sobrepõe os valores que o chamador informou (pares nome, valor)
            For i = 0 To v.Length - 2 Step 2
                _ult.Parameters(CStr(v(i))).Value = If(v(i + 1), DBNull.Value)
            Next

            Dados = New DataTable
            Using d As New SqlDataAdapter(_ult)
                d.Fill(Dados)
            End Using

            Return Saida("@VR_DS_RETORNO").ToString()
        Catch ex As Exception
            Return "ERRO: " & ex.Message
        End Try
    End Function

    ' === Transação ===
    Public Sub IniciaTran()
        Tran = Con.BeginTransaction
    End Sub

    ' Devolve o erro do commit, ou Nothing.
    Public Function FimTran(ok As Boolean) As String
        FimTran = Nothing
        Try
            If ok Then
                Tran.Commit()
            Else
                Tran.Rollback()
            End If
        Catch ex As Exception
            If ok Then FimTran = "ERRO: " & ex.Message
        End Try
        Tran = Nothing
    End Function

    ' === Lê o parâmetro de saída do último procedimento ===
    Public Function Saida(nome As String) As Object
        Return _ult.Parameters(nome).Value
    End Function
    Public Dados As DataTable

    ' === Executa SELECT e devolve tabela ===
    Public Function Tabela(sql As String, ParamArray p() As Object) As DataTable
        Dim dt As New DataTable
        Try
            Dim c As New SqlCommand(sql, Con, Tran)
            For i = 0 To p.Length - 1
                c.Parameters.AddWithValue("@P" & i, If(p(i), DBNull.Value))
            Next
            Using d As New SqlDataAdapter(c)
                d.Fill(dt)
            End Using
        Catch ex As Exception
            MsgBox("ERRO: " & ex.Message, MsgBoxStyle.Critical, "ATENÇÃO")
        End Try
        Return dt
    End Function

    ' === Lê um valor (primeira linha/coluna) ===
    Public Function Valor(sql As String, ParamArray p() As Object) As Object
        Dim dt As DataTable = Tabela(sql, p)
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
        Return dt.Rows(0)(0)
    End Function

    ' === Preenche um combo com uma consulta ===
    Public Sub Combo(cb As ComboBox, sql As String, ParamArray p() As Object)
        Dim dt As DataTable = Tabela(sql, p)
        If dt.Columns.Count < 2 Then Return
        cb.DataSource = Nothing
        cb.ValueMember = dt.Columns(0).ColumnName
        cb.DisplayMember = dt.Columns(1).ColumnName
        cb.DataSource = dt
        cb.SelectedIndex = -1
    End Sub

    ' === Retorno de procedimento apresentado em label de status ===
    Public Function Avisa(lbl As ToolStripStatusLabel, msg As String) As Boolean
        lbl.Text = msg
        lbl.ForeColor = If(msg.StartsWith("ERRO"), Drawing.Color.Red, Drawing.Color.DarkGreen)
        Return Not msg.StartsWith("ERRO")
    End Function

    ' === Utilitários de entrada ===
    Public Function Num(s As String) As Decimal
        Dim n As Decimal : Decimal.TryParse(s.Replace("R$", "").Trim(), n) : Return n
    End Function

    ' === Exporta a grade visível (na ordem das linhas) para o Excel ===
    Public Sub Excel(g As DataGridView, nome As String)
        Dim sb As New StringBuilder
        For Each c As DataGridViewColumn In g.Columns
            If c.Visible Then sb.Append(c.HeaderText & ";")
        Next
        For Each l As DataGridViewRow In g.Rows
            sb.AppendLine()
            For Each c As DataGridViewColumn In g.Columns
                If c.Visible Then sb.Append(l.Cells(c.Index).FormattedValue & ";")
            Next
        Next
        Dim arq As String = IO.Path.Combine(IO.Path.GetTempPath, nome & Now.ToString("_yyyyMMdd_HHmmss") & ".csv")
        IO.File.WriteAllText(arq, sb.ToString, Encoding.UTF8)
        Abrir(arq)
    End Sub

    ' === Abre o arquivo no programa associado da área de trabalho ===
    ' (fora do Windows o Mono não chega ao xdg-open pelo UseShellExecute, então ele é chamado direto)
    Public Sub Abrir(arq As String)
        Process.Start(If(Environment.OSVersion.Platform = PlatformID.Unix,
            New ProcessStartInfo("xdg-open", """" & arq & """") With {.UseShellExecute = False},
            New ProcessStartInfo(arq) With {.UseShellExecute = True}))
    End Sub

    ' === Popula a grade a partir de uma tabela já carregada numa consulta
    ' (exibição pura: esconde as colunas ID_ e formata valores) ===
    Public Sub Grade(g As DataGridView, dt As DataTable)
        g.DataSource = dt
        For Each c As DataGridViewColumn In g.Columns
            If c.ValueType Is GetType(Decimal) OrElse c.ValueType Is GetType(Double) Then c.DefaultCellStyle.Format = "N2"
            If c.ValueType Is GetType(Date) Then c.DefaultCellStyle.Format = "dd/MM/yyyy HH:mm"
            If c.HeaderText.StartsWith("ID_") Then c.Visible = False
        Next
        g.AutoResizeColumns()
    End Sub

    ' === Valor (ou vazio) em formato monetário brasileiro ===
    Public Function Moeda(v As Object) As String
        Return CDec(If(Nulo(v), 0)).ToString("N2")
    End Function

    ' === Abre a pesquisa de um formulário e retorna se houve escolha ===
    Public Function Pesquisar(form As String) As Boolean
        Mod_PDV.VR_GB_DS_StsPesq = ""
        Frm_Pesquisa.VR_NM_Form = form
        Frm_Pesquisa.ShowDialog()
        Return Mod_PDV.VR_GB_DS_StsPesq = "OKPesq"
    End Function

    ' === Data digitada num campo com máscara (MinValue se incompleta ou inválida) ===
    Public Function DataDe(m As MaskedTextBox) As Object
        Dim d As Date
        Return If(Date.TryParse(m.Text, d) AndAlso m.MaskCompleted, d, DateTime.MinValue)
    End Function

    ' === Data do banco na tela (nulo ou vazio no banco, vazio na tela) ===
    Public Function Data(o As Object) As String
        Return If(Nulo(o) Is Nothing, "", CDate(o).ToString("dd/MM/yyyy"))
    End Function

    Public Function Nulo(o As Object) As Object
        Return If(o Is Nothing OrElse IsDBNull(o) OrElse o.ToString = "", Nothing, o)
    End Function
End Module
