''' <summary>
''' Manages one room's stay. If ID_Quarto has no active stay, the form collects a pending guest list
''' and a payer choice and then performs check-in. If it has one, the form shows guests, consumption
''' and the account summary, and allows additions, reversals, payments, printing and check-out. Load
''' reads the room and the active stay id into ID_Hosp, then Carregar rebuilds the screen from the
''' database; the actions that write call Carregar again afterwards. ID_Hosp acts as the mode
''' switch: zero keeps guests only in the Hosp table until Checkin writes them in one transaction,
''' while a positive id sends each change straight to a stored procedure.
''' </summary>
Public Class Frm_Hospd
    ''' <summary>
    ''' Must be set by the caller before the form is shown, because Load uses it to read the room
    ''' row and find its active stay.
    ''' </summary>
    Public ID_Quarto As Integer
    ''' <summary>
    ''' Read as a guest id right after Mod_BD.Pesquisar("Frm_Hospd") returns True.
    ''' </summary>
    Public Shared VR_ID_Hospede_Pesquisa
    ''' <summary>
    ''' Read as an item id right after Mod_BD.Pesquisar("Frm_HospdItem") returns True.
    ''' </summary>
    Public Shared VR_ID_Item_Pesquisa

    ''' <summary>
    ''' Zero selects check-in mode; Checkin sets it to the new stay id, which turns the screen into
    ''' occupied mode.
    ''' </summary>
    Private ID_Hosp As Integer        'ID DA HOSPEDAGEM ATUAL
    Private Conveniada As Boolean     'SE A HOSPEDAGEM ATUAL É DE CONVÊNIO
    ''' <summary>
    ''' Kept from the summary function so the receipt form starts from the current balance.
    ''' </summary>
    Private Saldo As Decimal          'SALDO A RECEBER DA HOSPEDAGEM ATUAL
    ''' <summary>
    ''' Limits the pending guest list only; the occupied-mode add goes straight to the procedure
    ''' without this check.
    ''' </summary>
    Private Capacidade As Integer     'CAPACIDADE DO QUARTO

    ''' <summary>
    ''' In pending mode this is the only copy of the guest list; in occupied mode it mirrors the
    ''' database.
    ''' </summary>
    Private Hosp As DataTable         'HÓSPEDES QUE EXISTEM NA TELA
    ''' <summary>
    ''' Nothing when no guest is found; Btn_IncluirHospede_Click refuses to add anything until Achar
    ''' fills it.
    ''' </summary>
    Private Sel As DataRow            'HÓSPEDE QUE FOI ACHADO

    ''' <summary>
    ''' Ends with a space so callers can append a JOIN or WHERE. Documento falls back from CPF to
    ''' the other document. ID_Hospede must stay the first column, because the guest grid's first
    ''' cell is read as the id and ImportRow copies rows between tables built from this query.
    ''' </summary>
    Private Const SQL_HOSP = "SELECT H.ID_Hospede, H.NM_Hospede AS Nome, " &
                             "ISNULL(H.NR_CPF, H.NR_Documento) AS Documento, " &
                             "ISNULL(H.NR_Telefone, '') AS Telefone, " &
                             "H.ID_Cliente, ISNULL(C.NM_Fantasia, '') AS [Convênio] " &
                             "FROM GH_Hospede H LEFT JOIN GC_Clientes C ON C.ID_Cliente = H.ID_Cliente "

    Private Sub Frm_Hospd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Teclado.Anexar(Me)

        'QUARTO QUE ESTÁ SENDO OCUPADO - CAMPOS BLOQUEADOS
        Dim Q = Mod_BD.Tabela("SELECT * FROM GH_Quarto WHERE ID_Quarto = @P0", ID_Quarto).Rows(0)

        LBL_Quarto.Text = "QUARTO: " & Q("NR_Quarto").ToString
        CHK_Banheiro.Checked = Q("IN_Banheiro")
        CHK_ArCondicionado.Checked = Q("IN_ArCondicionado")
        CHK_Banheiro.Enabled = False
        CHK_ArCondicionado.Enabled = False

        Capacidade = Q("QT_Capacidade")

        TXT_VL_Diaria.Text = Mod_BD.Moeda(Q("VL_Diaria"))
        Mod_BD.Combo(CB_Convenio, Mod_BD.SQL_CONVENIADAS)

        ' Default entry time for a new check-in; Carregar replaces it with the stored entry time
        ' when the room is occupied.
        MSK_Entrada.Text = Now.ToString("dd/MM/yyyy HH:mm")

        'VISUAL DE SOMENTE LEITURA
        For Each O In {TXT_NM_Hospede, TXT_Convenio, TXT_DS_Item,
                       TXT_VL_Unitario, TXT_VL_Total}
            O.ReadOnly = True
        Next
        For Each GRD In {DGV_Hospedes, DGV_Consumo}
            GRD.ReadOnly = True
            GRD.AllowUserToAddRows = False
            GRD.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Next

        'PEGA SE JÁ TEM UMA HOSPEDAGEM NESTE QUARTO
        ID_Hosp = If(Mod_BD.Nulo(Mod_BD.Valor("SELECT ID_Hospedagem " &
                                              "FROM GH_Hospedagem " &
                                              "WHERE ID_Quarto = @P0 AND " &
                                              "DS_Situacao = 'ATIVA'", ID_Quarto)), 0)
        Carregar()
    End Sub

    ''' <summary>
    ''' Rebuilds everything from the database, so callers don't need to patch the grids or labels
    ''' themselves.
    ''' </summary>
    Private Sub Carregar()
        'AJUSTA CONFORME A SITUAÇÃO (CHECK-IN OU CHECK-OUT)
        Dim OCUPADO As Boolean = (ID_Hosp > 0)

        Me.Text = "Hospedagem: " & LBL_Quarto.Text & If(OCUPADO, "  (OCUPADO)", "  (CHECK-IN)")
        Btn_Confirmar.Text = If(OCUPADO, "Check-out (F4)", "Check-in (F4)")

        'QUANDO JÁ OCUPADO: VALOR DA DIÁRIA E QUEM PAGA NÃO MUDAM MAIS
        TXT_VL_Diaria.ReadOnly = OCUPADO
        RB_Particular.Enabled = Not OCUPADO
        RB_Convenio.Enabled = Not OCUPADO
        ' The agreement combo opens only while starting a stay and only if the agreement option is
        ' chosen.
        CB_Convenio.Enabled = Not OCUPADO AndAlso RB_Convenio.Checked

        'QUANDO NÃO OCUPADO NÃO EXISTE A CONTA (AINDA) E NÃO TEM CONSUMO
        TAB_Consumo.Enabled = OCUPADO
        Btn_Receber.Enabled = OCUPADO
        Btn_Imprimir.Enabled = OCUPADO

        'CARREGA OS HÓSPEDES DA HOSPEDAGEM EM UMA TABELA SEPARADA
        Hosp = Mod_BD.Tabela(SQL_HOSP &
                             "INNER JOIN GH_HospedagemHospede HH " &
                             "ON HH.ID_Hospede = H.ID_Hospede " &
                             "WHERE HH.ID_Hospedagem = @P0 " &
                             "ORDER BY HH.IN_Responsavel DESC, H.NM_Hospede", ID_Hosp)
        Mod_BD.Grade(DGV_Hospedes, Hosp)

        ' Pending mode stops here, because there is no stay yet to read an account from.
        If Not OCUPADO Then
            Mod_BD.Avisa(TXT_Status, "INCLUA OS HÓSPEDES (O 1º É O RESPONSÁVEL) E TECLE F4...")
            Exit Sub
        End If

        'CARREGA OS DADOS DA HOSPEDAGEM OCUPADA
        Dim H = Mod_BD.Tabela("SELECT H.DT_Entrada, H.VL_Diaria, H.ID_Cliente, " &
                              "C.NM_Fantasia " &
                              "FROM GH_Hospedagem H LEFT JOIN GC_Clientes C " &
                              "ON C.ID_Cliente = H.ID_Cliente " &
                              "WHERE H.ID_Hospedagem = @P0", ID_Hosp).Rows(0)
        MSK_Entrada.Text = CDate(H("DT_Entrada")).ToString("dd/MM/yyyy HH:mm")
        TXT_VL_Diaria.Text = Mod_BD.Moeda(H("VL_Diaria"))
        ' A stay with a client id is an agreement stay, and this also switches AcharItem to
        ' special prices.
        Conveniada = (Mod_BD.Nulo(H("ID_Cliente")) IsNot Nothing)
        RB_Convenio.Checked = Conveniada
        RB_Particular.Checked = Not Conveniada
        ' -1 clears the combo selection when the stay is private.
        CB_Convenio.SelectedValue = If(Mod_BD.Nulo(H("ID_Cliente")), -1)
        CB_Convenio.Enabled = False

        GB_Conta.Text = "Conta:" & If(Conveniada, " " & H("NM_Fantasia").ToString, "")

        'ITENS JÁ LANÇADOS (ID_Lancamento = o que estorna)
        Mod_BD.Grade(DGV_Consumo, Mod_BD.Tabela("SELECT I.ID_Lancamento, " &
                                                "I.DT_Lancamento AS Data, " &
                                                "G.DS_Item AS Item, " &
                                                "I.QT_Item AS Qtd, " &
                                                "I.VL_Unitario AS [Unit.], " &
                                                "I.VL_Total AS Total, " &
                                                "U.NM_Usuario AS [Usuário], " &
                                                "CASE WHEN I.IN_Estornado = 1 " &
                                                "THEN 'ESTORNADO: ' + ISNULL(I.DS_MotivoEstorno, '') " &
                                                "ELSE '' END AS [Situação] " &
                                                "FROM GH_HospedagemItem I " &
                                                "INNER JOIN GS_Item G ON G.ID_Item = I.ID_Item " &
                                                "INNER JOIN GC_Usuarios U ON U.ID_Usuario = I.ID_Usuario " &
                                                "WHERE I.ID_Hospedagem = @P0 " &
                                                "ORDER BY I.ID_Lancamento", ID_Hosp))

        'RESUMO CALCULADO PELA FUNÇÃO...
        Dim T = Mod_BD.Tabela("SELECT * FROM GH_FN_ResumoHospedagem(@P0)", ID_Hosp).Rows(0)
        Saldo = T("VL_Saldo")

        LBL_Diarias.Text = "Diárias: " & T("QT_Diarias").ToString & " x " &
                           Mod_BD.Moeda(T("VL_Diaria")) & " = " & Mod_BD.Moeda(T("VL_Diarias"))
        LBL_Consumo.Text = "Consumo: " & Mod_BD.Moeda(T("VL_Consumo"))
        LBL_Total.Text = "Total (Diárias + Consumo): " & Mod_BD.Moeda(T("VL_Total"))
        LBL_Recebido.Text = "Recebido: " & Mod_BD.Moeda(T("VL_Recebido"))
        LBL_Saldo.Text = "Saldo: " & Mod_BD.Moeda(Saldo)
        ' A positive balance (still owed) shows red; zero or a credit shows dark green.
        LBL_Saldo.ForeColor = If(Saldo > 0, Color.Red, Color.DarkGreen)
    End Sub

    ''' <summary>
    ''' Called with 0 to clear the selection; Sel? then passes Nothing, so both text boxes end up
    ''' empty.
    ''' </summary>
    Private Sub Achar(id)
        Dim T = Mod_BD.Tabela(SQL_HOSP & "WHERE H.ID_Hospede = @P0", id)
        Sel = If(T.Rows.Count = 0, Nothing, T.Rows(0))

        TXT_NM_Hospede.Text = Sel?("Nome")
        TXT_Convenio.Text = Sel?("Convênio")
    End Sub

    Private Sub TXT_CPF_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_CPF.KeyDown
        If e.KeyCode <> Keys.Enter OrElse TXT_CPF.Text.Trim = "" Then Exit Sub
        e.SuppressKeyPress = True

        ' Strips the punctuation so a typed "111.222.333-44" is searched as "11122233344" against
        ' either CPF or the other document.
        Dim CPF As String = TXT_CPF.Text.Replace(".", "").Replace("-", "").Trim.ToUpper
        ' An unknown document gives 0, which leaves Sel as Nothing and leads to the offer to
        ' register the guest.
        Achar(If(Mod_BD.Valor("SELECT ID_Hospede FROM GH_Hospede " &
                              "WHERE IN_Inativo = 0 AND " &
                              "(NR_CPF = @P0 OR NR_Documento = @P0)", CPF), 0))
        If Sel IsNot Nothing Then
            Btn_IncluirHospede.Focus()
            Exit Sub
        End If

        If MsgBox("HÓSPEDE NÃO CADASTRADO. CADASTRAR AGORA?", vbQuestion + vbYesNo + vbDefaultButton1, "ATENÇÃO") = vbNo Then Exit Sub

        'HÓSPEDE NOVO SERÁ O MESMO CADASTRO USADO EM OUTROS LUGARES MAS COM VISUAL RÁPIDO
        Using F As New Frm_CadHosp With {.Rapido = True,
                                         .CPF = If(IsNumeric(CPF), CPF, "")}
            F.ShowDialog()
            If F.ID_Hospede > 0 Then
                ' A saved guest is searched and added at once, going through the same checks as a
                ' manual add.
                Achar(F.ID_Hospede)
                Btn_IncluirHospede.PerformClick()
            End If
        End Using
    End Sub

    Private Sub Btn_BuscarHospede_Click() Handles Btn_BuscarHospede.Click
        If Mod_BD.Pesquisar("Frm_Hospd") Then
            Achar(VR_ID_Hospede_Pesquisa)
            Btn_IncluirHospede.Focus()
        End If
    End Sub

    Private Sub RB_Convenio_CheckedChanged() Handles RB_Convenio.CheckedChanged
        'SÓ PODE FAZER ISSO SE ESTIVER INICIANDO A HOSPEDAGEM...
        If ID_Hosp > 0 Then Exit Sub

        CB_Convenio.Enabled = RB_Convenio.Checked
        If Not RB_Convenio.Checked Then
            CB_Convenio.SelectedIndex = -1
            Exit Sub
        End If

        'PRIMEIRO CONVÊNIO QUE JÁ ESTIVER NA LISTA DE HÓSPEDES...
        Dim ID = Hosp?.AsEnumerable.Select(Function(r) Mod_BD.Nulo(r("ID_Cliente"))).FirstOrDefault(Function(c) c IsNot Nothing)
        If ID IsNot Nothing Then CB_Convenio.SelectedValue = ID
        CB_Convenio.Focus()
    End Sub

    Private Sub Btn_IncluirHospede_Click() Handles Btn_IncluirHospede.Click
        If Sel Is Nothing Then
            Mod_BD.Avisa(TXT_Status, "ERRO: DIGITE O CPF/DOCUMENTO OU USE A LUPA...")
            Exit Sub
        End If

        ' In occupied mode the procedure saves the guest immediately, and Carregar reloads the
        ' list and totals.
        If ID_Hosp > 0 Then
            'HOSPEDAGEM OCUPADA: INCLUSÃO IMEDIATA DO ADICIONAL
            If Not Mod_BD.Avisa(TXT_Status, Mod_BD.Proc("PGH_HospedagemHospede",
                                                        "@VR_ID_Hospedagem", ID_Hosp,
                                                        "@VR_ID_Hospede", Sel("ID_Hospede"),
                                                        "@VR_IN_Responsavel", False,
                                                        "@VR_IN_Remover", False)) Then Exit Sub
            Carregar()

        Else
            'INICIO: DEIXA SÓ NA LISTA - SÓ GRAVA NO CHECK-IN (COM TRANSAÇÃO)
            If Hosp.Select("ID_Hospede = " & Sel("ID_Hospede")).Length > 0 Then
                Mod_BD.Avisa(TXT_Status, "ERRO: HÓSPEDE JÁ ESTÁ NA LISTA...")
                Exit Sub
            End If
            ' With Capacidade 2 and two guests listed, a third add is refused.
            If Hosp.Rows.Count >= Capacidade Then
                Mod_BD.Avisa(TXT_Status, "ERRO: LIMITE DE HÓSPEDES DO QUARTO (" & Capacidade & ")...")
                Exit Sub
            End If

            ' ImportRow copies the row, because Sel belongs to Achar's own table; this works only
            ' because both tables come from SQL_HOSP.
            Hosp.ImportRow(Sel)
            Mod_BD.Avisa(TXT_Status, "HÓSPEDE INCLUÍDO...")
        End If

        TXT_CPF.Clear()
        ' Clears Sel so the same guest can't be added twice by pressing F2 again.
        Achar(0)
        TXT_CPF.Focus()
    End Sub

    Private Sub Btn_RetirarHospede_Click() Handles Btn_RetirarHospede.Click
        If DGV_Hospedes.CurrentRow Is Nothing Then Exit Sub

        Dim ID = DGV_Hospedes.CurrentRow.Cells(0).Value

        If ID_Hosp = 0 Then
            'INICIO: REMOVE SÓ DA LISTA
            Hosp.Rows.Remove(Hosp.Select("ID_Hospede = " & ID)(0))
        Else
            'OCUPADO: REMOÇÃO IMEDIATA
            If Mod_BD.Avisa(TXT_Status, Mod_BD.Proc("PGH_HospedagemHospede",
                                                    "@VR_ID_Hospedagem", ID_Hosp,
                                                    "@VR_ID_Hospede", ID,
                                                    "@VR_IN_Responsavel", False,
                                                    "@VR_IN_Remover", True)) Then Carregar()
        End If
    End Sub

    Private Sub AcharItem(id)
        'AVISO SE O CÓDIGO FOR INVÁLIDO
        Dim T = Mod_BD.Tabela("SELECT DS_Item, CASE WHEN @P1 = 1 AND ISNULL(VL_VendaEsp, 0) > 0 " &
                              "THEN VL_VendaEsp ELSE VL_Venda END AS VL " &
                              "FROM GS_Item WHERE ID_Item = @P0 AND IN_Ativo = 1 " &
                              "AND IN_Venda = 1", id, Conveniada)
        ' On failure the previous item fields stay as they were, so TXT_DS_Item keeps whatever it
        ' already held.
        If T.Rows.Count = 0 Then
            Mod_BD.Avisa(TXT_Status, "ERRO: PRODUTO NÃO ENCONTRADO OU NÃO É DE VENDA...")
            Exit Sub
        End If

        TXT_ID_Item.Text = id.ToString
        TXT_DS_Item.Text = T.Rows(0)("DS_Item").ToString
        TXT_VL_Unitario.Text = Mod_BD.Moeda(T.Rows(0)("VL"))
        TXT_Qtd.Text = "1"
        ' Called directly because setting Text to "1" when it is already "1" raises no
        ' TextChanged, yet the unit price may have changed.
        TXT_Qtd_TextChanged()
        TXT_Qtd.Focus()
        TXT_Qtd.SelectAll()
    End Sub

    Private Sub TXT_ID_Item_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_ID_Item.KeyDown
        ' Val gives 0 for non-numeric text, so Enter on such input is ignored.
        If e.KeyCode <> Keys.Enter OrElse Val(TXT_ID_Item.Text) <= 0 Then Exit Sub
        e.SuppressKeyPress = True

        AcharItem(Val(TXT_ID_Item.Text))
    End Sub

    Private Sub Btn_BuscarItem_Click() Handles Btn_BuscarItem.Click
        If Mod_BD.Pesquisar("Frm_HospdItem") Then AcharItem(VR_ID_Item_Pesquisa)
    End Sub

    Private Sub TXT_Qtd_TextChanged() Handles TXT_Qtd.TextChanged
        'RECALCULA O TOTAL A CADA ALTERAÇÃO DA QUANTIDADE
        TXT_VL_Total.Text = Mod_BD.Moeda(Mod_BD.Num(TXT_Qtd.Text) * Mod_BD.Num(TXT_VL_Unitario.Text))
    End Sub

    Private Sub TXT_Qtd_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_Qtd.KeyDown
        'ESSE ENTER INCLUI DIRETO (COMPORTAMENTO DE PDV)
        If e.KeyCode <> Keys.Enter Then Exit Sub
        e.SuppressKeyPress = True

        Btn_IncluirItem.PerformClick()
    End Sub

    Private Sub TXT_ID_Item_Leave() Handles TXT_ID_Item.Leave
        'SE NÃO TECLOU ENTER ANTES DE SAIR DO CAMPO
        If Val(TXT_ID_Item.Text) > 0 AndAlso TXT_DS_Item.Text = "" Then AcharItem(Val(TXT_ID_Item.Text))
    End Sub

    Private Sub Btn_IncluirItem_Click() Handles Btn_IncluirItem.Click
        ' Covers clicking or pressing F2 without having pressed Enter on the code.
        If TXT_DS_Item.Text = "" AndAlso Val(TXT_ID_Item.Text) > 0 Then AcharItem(Val(TXT_ID_Item.Text))

        If TXT_DS_Item.Text = "" Then
            Mod_BD.Avisa(TXT_Status, "ERRO: DIGITE O CÓDIGO DO PRODUTO (ENTER) OU USE A LUPA...")
            TXT_ID_Item.Focus()
            Exit Sub
        End If

        If Mod_BD.Num(TXT_Qtd.Text) <= 0 Then
            Mod_BD.Avisa(TXT_Status, "ERRO: INFORME A QUANTIDADE...")
            TXT_Qtd.Focus()
            Exit Sub
        End If

        'GRAVA NA HOSPEDAGEM JÁ ABERTA
        Try
            If Not Mod_BD.Avisa(TXT_Status, Mod_BD.Proc("PGH_HospedagemItem",
                                                        "@VR_ID_Hospedagem", ID_Hosp,
                                                        "@VR_ID_Item", Val(TXT_ID_Item.Text),
                                                        "@VR_QT_Item", Mod_BD.Num(TXT_Qtd.Text),
                                                        "@VR_ID_Estoque", Mod_PDV.VR_GB_ID_Estoque,
                                                        "@VR_ID_Usuario", Mod_PDV.VR_GB_ID_UserSis)) Then Exit Sub

            ' Keeps the procedure's message so it can be shown again after the fields are cleared
            ' and the screen is reloaded.
            Dim S = TXT_Status.Text
            For Each O In {TXT_ID_Item, TXT_DS_Item, TXT_Qtd, TXT_VL_Unitario, TXT_VL_Total}
                O.Clear()
            Next
            Carregar()

            Mod_BD.Avisa(TXT_Status, S)
            TXT_ID_Item.Focus()

        Catch ex As Exception
            Mod_BD.Avisa(TXT_Status, "ERRO: " & ex.Message)
        End Try
    End Sub

    Private Sub Btn_RetirarItem_Click() Handles Btn_RetirarItem.Click
        If DGV_Consumo.CurrentRow Is Nothing Then Exit Sub

        ' Reversal requires the ESTORNO permission from Mod_PDV.Pode.
        If Not Mod_PDV.Pode("ESTORNO") Then Exit Sub

        Dim Motivo As String = Mod_PDV.Perguntar("Motivo do estorno do item", False)
        ' An empty reason cancels the reversal.
        If Motivo = "" Then Exit Sub

        If Mod_BD.Avisa(TXT_Status, Mod_BD.Proc("PGH_HospedagemItemEstorno",
                                                "@VR_ID_Lancamento", DGV_Consumo.CurrentRow.Cells(0).Value,
                                                "@VR_DS_Motivo", Motivo,
                                                "@VR_ID_Usuario", Mod_PDV.VR_GB_ID_UserSis)) Then Carregar()
    End Sub

    Private Sub Btn_Confirmar_Click() Handles Btn_Confirmar.Click
        If ID_Hosp = 0 Then
            Checkin()
            Exit Sub
        End If

        Checkout()
    End Sub

    Private Sub Checkin()
        If Hosp.Rows.Count = 0 Then
            Mod_BD.Avisa(TXT_Status, "ERRO: INCLUA PELO MENOS UM HÓSPEDE...")
            Exit Sub
        End If

        ' Cli stays Nothing for a private stay, and the procedure receives it as the client id.
        Dim Cli As Object = If(RB_Convenio.Checked, CB_Convenio.SelectedValue, Nothing)
        If RB_Convenio.Checked AndAlso Cli Is Nothing Then
            Mod_BD.Avisa(TXT_Status, "ERRO: SELECIONE A EMPRESA DO CONVÊNIO...")
            CB_Convenio.Focus()
            Exit Sub
        End If

        'CHECKIN INTEIRO EM TRANSAÇÃO - DEPOIS INCLUI OS HÓSPEDES E CONFERE
        Mod_BD.IniciaTran()
        Dim Erro = Mod_BD.Proc("PGH_Checkin",
                               "@VR_ID_Quarto", ID_Quarto,
                               "@VR_VL_Diaria", Mod_BD.Num(TXT_VL_Diaria.Text),
                               "@VR_ID_Cliente", Cli,
                               "@VR_ID_Usuario", Mod_PDV.VR_GB_ID_UserSis)
        ' The new stay id comes back as an output parameter of PGH_Checkin and is used for every
        ' later step.
        Dim NovaID = Mod_BD.Saida("@VR_ID_Hospedagem")
        ' Guests are saved in list order; once any step returns a message starting with "ERRO",
        ' the remaining steps are skipped.
        For Each H As DataRow In Hosp.Rows
            If Not Erro.StartsWith("ERRO") Then Erro = Mod_BD.Proc("PGH_HospedagemHospede",
                                                                   "@VR_ID_Hospedagem", NovaID,
                                                                   "@VR_ID_Hospede", H("ID_Hospede"),
                                                                   "@VR_IN_Responsavel", False,
                                                                   "@VR_IN_Remover", False)
        Next
        If Not Erro.StartsWith("ERRO") Then Erro = Mod_BD.Proc("PGH_HospedagemConferir",
                                                               "@VR_ID_Hospedagem", NovaID)
        ' The argument is True only when no step returned a message starting with "ERRO". The
        ' first failure decides it for the whole check-in, including guests already added in the
        ' loop. A commit that fails gives its own error.
        Erro = If(Mod_BD.FimTran(Not Erro.StartsWith("ERRO")), Erro)

        If Mod_BD.Avisa(TXT_Status, If(Erro.StartsWith("ERRO"), Erro, "CHECK-IN REALIZADO. JÁ PODE RECEBER (F5)...")) Then
            ' ID_Hosp changes only after a successful commit, and Carregar then switches the
            ' screen to occupied mode.
            ID_Hosp = NovaID
            Carregar()
        End If
    End Sub

    Private Sub Checkout()
        If MsgBox("CONFIRMA O CHECK-OUT DO " & LBL_Quarto.Text & "?", vbQuestion + vbYesNo + vbDefaultButton1, "ATENÇÃO") = vbNo Then Exit Sub

        If Not Mod_BD.Avisa(TXT_Status, Mod_BD.Proc("PGH_Checkout",
                                                    "@VR_ID_Hospedagem", ID_Hosp,
                                                    "@VR_ID_Usuario", Mod_PDV.VR_GB_ID_UserSis)) Then Exit Sub

        ' Repeats the procedure's message in a dialog before closing, because the status box
        ' disappears with the form.
        MsgBox(TXT_Status.Text, vbInformation, "CHECK-OUT")
        Me.Close()
    End Sub

    Private Sub Btn_Receber_Click() Handles Btn_Receber.Click
        Using F As New Frm_Recb With {.ID_Hospedagem = ID_Hosp,
                                      .Saldo = Saldo}
            F.ShowDialog()
        End Using
        ' Reloads whether or not anything was received, so the balance shown matches the database.
        Carregar()
    End Sub

    Private Sub Btn_Imprimir_Click() Handles Btn_Imprimir.Click
        Dim R As String = "CONTA - " & LBL_Quarto.Text & vbLf &
                          "ENTRADA: " & MSK_Entrada.Text & vbLf &
                          GB_Conta.Text & vbLf & vbLf
        For Each H As DataRow In Hosp.Rows
            R += H("Nome").ToString & vbLf
        Next
        'NÃO IMPRIME OS ESTORNADOS
        R += vbLf
        For Each C As DataRow In DirectCast(DGV_Consumo.DataSource, DataTable).Rows
            ' A quantity of 3 prints as "3" and 2,5 as "2,5", since the "0.###" format drops zero
            ' decimals.
            If C("Situação").ToString = "" Then R += Mod_PDV.LinhaCupom(CDec(C("Qtd")).ToString("0.###") & " " & C("Item").ToString,
                                                                         C("Total"))
        Next
        ' The summary lines reuse the label texts, so the printout matches what the screen shows.
        For Each L As Label In {LBL_Diarias, LBL_Consumo, LBL_Total, LBL_Recebido, LBL_Saldo}
            R += vbLf & L.Text
        Next
        Mod_PDV.Imprimir(R)
    End Sub

    Private Sub Btn_Voltar_Click() Handles Btn_Voltar.Click
        Me.Close()
    End Sub

    Private Sub Frm_Hospd_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F2 and F3 act on items when the consumption tab is selected, and on guests otherwise.
        Dim Item As Boolean = (TAB_Hosp.SelectedTab Is TAB_Consumo)
        Select Case e.KeyCode
            Case Keys.F2 : If Item Then Btn_IncluirItem.PerformClick() Else Btn_IncluirHospede.PerformClick()
            Case Keys.F3 : If Item Then Btn_RetirarItem.PerformClick() Else Btn_RetirarHospede.PerformClick()
            Case Keys.F4 : Btn_Confirmar.PerformClick()
            Case Keys.F5 : Btn_Receber.PerformClick()
            Case Keys.F8 : Btn_Imprimir.PerformClick()
            Case Keys.Escape : Me.Close()
        End Select
    End Sub

    Private Sub Label9_Click(sender As Object, e As EventArgs) Handles Label9.Click

    End Sub
End Class
