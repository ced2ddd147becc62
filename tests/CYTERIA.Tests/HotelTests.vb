Imports System.Reflection

Public Class HotelTests
    ''' <summary>
    ''' Shared because the screen parts (Cadastrar, Quartos, Hospedar, Loja) are Shared subs and can
    ''' reach only Shared fields. Visto carries text read inside a screen out to the test's asserts.
    ''' Antes holds how many floating keyboards were open before the shop test. Imprimiu marks the
    ''' moment just before the bill is printed and is then passed to Impressora.Impresso with the
    ''' bill's title.
    ''' </summary>
    Private Shared Imprimiu As Date, Visto As String, Antes As Integer

    ' Opens a screen as the program does, with the test's part queued for it.
    Private Shared Sub Abrir(Of T As Form)(parte As Action(Of T), abrir As Action)
        Ui.Rodar(
            Sub()
                Ui.Quando(parte)
                abrir()
            End Sub)
    End Sub

    ''' <summary>
    ''' Clicks the menu item the caller picks on a fresh main window, then closes that window.
    ''' DialogResult.Yes is set up before Close, and the tests that use this expect DESEJA SAIR DO
    ''' CYTERIA? among their messages.
    ''' </summary>
    Private Shared Sub PeloMenu(item As Func(Of Frm_Principal, ToolStripMenuItem))
        Dim p As New Frm_Principal
        p.Show()
        item(p).PerformClick()
        Ui.Msg(DialogResult.Yes)
        p.Close()
    End Sub

    ' A control's protected On* method, as the mouse or the keyboard raise it.
    Private Shared Sub Evento(c As Object, nome As String, e As EventArgs)
        ' The method is looked up by name with the exact runtime type of e as its only parameter,
        ' so e must be the declared type: KeyEventArgs for OnKeyDown, DataGridViewCellEventArgs
        ' for OnCellClick. If nothing matches, GetMethod returns Nothing and Invoke throws
        ' NullReferenceException.
        c.GetType.GetMethod(nome, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    ' A key typed in a field (after its text, if given): the form sees it first (KeyPreview), then the field.
    Private Shared Sub Tecla(c As Control, k As Keys, Optional texto As String = Nothing)
        ' Focus is given before the text is set, in the order a user's typing would have them.
        If texto IsNot Nothing Then c.Focus() : c.Text = texto
        Dim e As New KeyEventArgs(k)
        ' Both calls get the same KeyEventArgs, so a form handler that sets Handled keeps the key
        ' from the field; without KeyPreview the form is skipped.
        If c.FindForm.KeyPreview Then Evento(c.FindForm, "OnKeyDown", e)
        If Not e.Handled Then Evento(c, "OnKeyDown", e)
    End Sub

    ' Touches the keys of an on-screen keyboard.
    Private Shared Sub Teclar(pai As Control, ParamArray ks() As String)
        For Each k In ks
            ' Each label picks the first child whose Text equals it, such as ESPAÇO or APAGAR; a
            ' label with no key makes First throw InvalidOperationException. DoEvents after every
            ' tap lets the messages it posted run before the next tap.
            Evento(pai.Controls.Cast(Of Control).First(Function(b) b.Text = k), "OnClick", EventArgs.Empty)
            Application.DoEvents()
        Next
    End Sub

    ' No window manager runs under Xvfb, so no window becomes active; this tells it as one does.
    Private Declare Function XDefaultRootWindow Lib "libX11" (d As IntPtr) As IntPtr
    Private Declare Function XInternAtom Lib "libX11" (d As IntPtr, n As String, s As Boolean) As IntPtr
    Private Declare Function XChangeProperty Lib "libX11" (d As IntPtr, w As IntPtr, p As IntPtr, t As IntPtr, f As Integer, m As Integer, ByRef v As IntPtr, n As Integer) As Integer
    Private Shared Sub Ativar(f As Form)
        ' Reading f.Handle creates the window if it has none yet, so a real id is written below.
        Dim d = XOpenDisplay(IntPtr.Zero), id = f.Handle
        ' Writes the form's id as the root window's _NET_ACTIVE_WINDOW, one item long; the
        ' condition afterwards is Form.ActiveForm Is f.
        XChangeProperty(d, XDefaultRootWindow(d), XInternAtom(d, "_NET_ACTIVE_WINDOW", False), New IntPtr(33), 32, 0, id, 1)
        XCloseDisplay(d)
        Ui.Esperar(Function() Form.ActiveForm Is f, 5)
    End Sub

    ' Frm_Pesquisa: the rows found (2nd and 3rd columns), or the status when the grid is hidden.
    Private Shared Function Localizar(p As Frm_Pesquisa, texto As String, Optional escolher As Boolean = False) As String
        ' The search runs on the button click. When nothing is found the grid is hidden and the
        ' status, e.g. NENHUM REGISTRO LOCALIZADO..., is returned instead of rows.
        p.TXT_DS_Texto.Text = texto : p.Btn_Localizar.PerformClick()
        If Not p.DGV_Pesquisa.Visible Then Return p.TXT_Status.Text
        ' Each row gives its second and third cells joined by a space, and rows are joined by |,
        ' e.g. MARIA SILVA 11122233344; the list is read before the optional click below.
        Dim achados = Juntar(p.DGV_Pesquisa.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells(1).Value & " " & r.Cells(2).Value)
        ' Column 1 of row 0, so choosing always takes the first row found.
        If escolher Then Evento(p.DGV_Pesquisa, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
        Return achados
    End Function

    Private Shared Function Juntar(Of T)(itens As IEnumerable(Of T), f As Func(Of T, Object)) As String
        ' An empty sequence gives an empty string.
        Return String.Join("|", itens.Select(f))
    End Function

    Private Shared Function Linhas(sql As String) As String
        ' Flattens every column of every row, in row order, into one |-list. A NULL becomes an
        ' empty field, so two rows of four columns each with one NULL read 1|MARIA
        ' SILVA|1985-03-07||3|PEDRO ALVES||1.
        Return Juntar(Banco.Executar(sql).AsEnumerable.SelectMany(Function(r) r.ItemArray), Function(o) o)
    End Function

    ' The rooms board: counts, occupancy and cards (room, situation, guest).
    Private Shared Function Quadro(m As Frm_Menu) As String
        ' Six filter and summary texts, then ": ", then one entry per card shown. Trim drops the
        ' space left by a room with no guest, giving 101 LIVRE. A filter with no card leaves
        ' nothing after the colon.
        Return Juntar({m.RB_Todos, m.RB_Livre, m.RB_Ocupado, m.RB_Limpeza, m.RB_Manutencao, m.TSS_Resumo}, Function(r) r.Text) & ": " &
            Juntar(m.flpQuartos.Controls.OfType(Of CartaoQuarto), Function(c) Trim(c.Quarto("NR_Quarto") & " " & c.Quarto("DS_Situacao") & " " & c.Quarto("NM_Hospede")))
    End Function

    <Fact>
    Public Sub CadHosp_NovoCarregaBuscaPelaLupaEExclui()
        Banco.Preparar()
        Banco.Entrar()
        Abrir(Of Frm_CadHosp)(AddressOf Cadastrar, AddressOf Mod_PDV.Hospede)
        ' Only one question is expected: the delete tried under a typed code asks nothing, and
        ' only the later delete asks.
        Assert.Equal({"EXCLUIR ESTE HÓSPEDE?"}, Ui.Mensagens)
        ' Guests 1 and 3 remain and 2 (JOAO SOUZA) is gone. The empty fields are guest 1's
        ' ID_Cliente and guest 3's birth date; guest 3 keeps ID_Cliente 1 from CB_Conveniada.
        Assert.Equal("1|MARIA SILVA|1985-03-07||3|PEDRO ALVES||1", Linhas("SELECT ID_Hospede, NM_Hospede, to_char(DT_Nascimento, 'YYYY-MM-DD'), ID_Cliente FROM GH_Hospede ORDER BY 1"))
    End Sub

    Private Shared Sub Cadastrar(f As Frm_CadHosp)
        ' Fills name and document, saves and returns the status, so each call shows how one save
        ' was judged.
        Dim gravar = Function(nome As String, doc As String)
                         f.TXT_NM_Hospede.Text = nome : f.TXT_Documento.Text = doc : f.Btn_Salvar.PerformClick()
                         Return f.TXT_Status.Text
                     End Function
        f.Btn_Novo.PerformClick()
        ' A name without any document, and a document without a name, are each refused with their
        ' own message.
        Assert.Equal("ERRO: INFORME O CPF OU O RG/PASSAPORTE...", gravar("PEDRO ALVES", ""))
        Assert.Equal("ERRO: INFORME O NOME DO HÓSPEDE...", gravar("", "PASS99"))
        f.CB_Conveniada.SelectedValue = 1
        ' The new guest gets code 3, shown in TXT_ID_Hospede after the save.
        Assert.Equal("HÓSPEDE GRAVADO...3", gravar("PEDRO ALVES", "PASS99") & f.TXT_ID_Hospede.Text)
        ' A code typed without Enter is not the guest on screen: nothing is saved over it.
        f.TXT_ID_Hospede.Text = "1"
        Assert.Equal("ERRO: CLIQUE EM NOVO OU BUSQUE UM HÓSPEDE...", gravar("PEDRO ALVES", "PASS99"))
        ' Enter loads by the typed code, and 99 has no guest.
        Tecla(f.TXT_ID_Hospede, Keys.Enter, "99")
        Assert.Equal("ERRO: HÓSPEDE NÃO ENCONTRADO...", f.TXT_Status.Text)
        Tecla(f.TXT_ID_Hospede, Keys.Enter, "1")
        Assert.Equal("MARIA SILVA 11122233344 HÓSPEDE CARREGADO...", f.TXT_NM_Hospede.Text & " " & f.TXT_CPF.Text & " " & f.TXT_Status.Text)
        f.MSK_DT_Nascimento.Text = "07/03/1985"
        ' Passes with TXT_Documento empty, since TXT_CPF still holds 11122233344 for this guest.
        Assert.Equal("HÓSPEDE GRAVADO...", gravar("MARIA SILVA", ""))
        Ui.Quando(Of Frm_Pesquisa)(
            Sub(p)
                ' Searches match by name, CPF or document part: 111222 finds the CPF, PASS the
                ' passport, SOUZA the name. The last search also picks its first row.
                Assert.Equal("NENHUM REGISTRO LOCALIZADO...", Localizar(p, "ZZZ"))
                Assert.Equal("MARIA SILVA 11122233344", Localizar(p, "111222"))
                Assert.Equal("PEDRO ALVES PASS99", Localizar(p, "PASS"))
                Assert.Equal("JOAO SOUZA RG123", Localizar(p, "SOUZA", True))
            End Sub)
        ' Opens Frm_Pesquisa; the JOAO SOUZA chosen there is loaded with his agreement company 1.
        f.Btn_buscar.PerformClick()
        Assert.Equal("JOAO SOUZA RG123 1", f.TXT_NM_Hospede.Text & " " & f.TXT_Documento.Text & " " & f.CB_Conveniada.SelectedValue)
        ' Nor is the loaded guest deleted under a code typed over it.
        f.TXT_ID_Hospede.Text = "1" : f.Btn_excluir.PerformClick() : f.TXT_ID_Hospede.Text = "2"
        Ui.Msg(DialogResult.Yes)
        f.Btn_excluir.PerformClick()
        ' Status, code and name are concatenated, so the assert also proves both fields were
        ' cleared after the delete.
        Assert.Equal("HÓSPEDE EXCLUÍDO...", f.TXT_Status.Text & f.TXT_ID_Hospede.Text & f.TXT_NM_Hospede.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Quartos_PrecoCartoesContagensFiltrosSelecaoEAcoes()
        Banco.Preparar()
        ' An active item with IN_Venda 0. The price check for A leaves it out, showing only AGUA
        ' MINERAL and REFRIGERANTE.
        Banco.Executar("INSERT INTO GS_Item (DS_Item, VL_Venda, IN_Ativo, IN_Venda) VALUES ('AGUA DE COCO', 6, 1, 0)")
        ' Room 4 (202) is occupied, with an ATIVA stay begun three hours ago and guest 1 as its
        ' responsible one, so its card shows MARIA SILVA.
        Banco.Executar("UPDATE GH_Quarto SET DS_Situacao = 'OCUPADO' WHERE ID_Quarto = 4")
        Banco.Executar("INSERT INTO GH_Hospedagem (ID_Quarto, DT_Entrada, DS_Situacao, VL_Diaria) VALUES (4, @P0, 'ATIVA', 200)", Now.AddHours(-3))
        Banco.Executar("INSERT INTO GH_HospedagemHospede (ID_Hospedagem, ID_Hospede, IN_Responsavel) VALUES (1, 1, 1)")
        Banco.Entrar()
        Abrir(Of Frm_ConsPreco)(
            Sub(c)
                ' Visto carries the title and the rows found out of the screen to the assert after
                ' Abrir.
                Visto = c.Text & ": " & Localizar(c, "A")
                c.Close()
            End Sub, Sub() PeloMenu(Function(p) p.MI_ConsPreco))
        Assert.Equal("Consulta de Preço: AGUA MINERAL 5,00|REFRIGERANTE 7,50", Visto)
        Abrir(Of Frm_Menu)(AddressOf Quartos, Sub() PeloMenu(Function(p) p.MI_Tela))
        ' 999 is unknown. 101 is free but the cash register is closed, so its check-in is refused.
        ' The exit question comes last, from PeloMenu closing the main window.
        Assert.Equal({"QUARTO 999 NÃO ENCONTRADO...", "ABRA O CAIXA ANTES DO CHECK-IN...", "DESEJA SAIR DO CYTERIA?"}, Ui.Mensagens)
        ' Ordered by ID_Quarto, i.e. 101, 102, 201, 202. During Quartos, 102 went into maintenance
        ' and 201 came out of it, while 202 stays occupied.
        Assert.Equal("LIVRE|MANUTENCAO|LIVRE|OCUPADO", Linhas("SELECT DS_Situacao FROM GH_Quarto ORDER BY ID_Quarto"))
    End Sub

    Private Shared Sub Quartos(m As Frm_Menu)
        ' Counts cover all four rooms whatever the filter; 25% is 1 occupied room of 4.
        Const Contas = "Todos (4)|Livres (1)|Ocupados (1)|Limpeza (1)|Manutenção (1)|4 quartos · ocupação 25%: "
        Assert.Equal(Contas & "101 LIVRE|102 LIMPEZA|201 MANUTENCAO|202 OCUPADO MARIA SILVA", Quadro(m))
        Ui.Quando(Of Frm_ConsPreco)(Sub(c) c.Close())
        ' F10 opens the price check, which is closed at once.
        Tecla(m.TXT_Numero, Keys.F10)
        m.RB_Limpeza.Checked = True
        ' Under the Limpeza filter only 102's card shows, while the counts stay the same.
        Assert.Equal(Contas & "102 LIMPEZA", Quadro(m))
        ' The first card under this filter is 102.
        Evento(m.flpQuartos.Controls(0), "OnClick", EventArgs.Empty)
        Assert.Equal("QUARTO 102: LIMPEZA · COM BANHEIRO · SEM AR-CONDICIONADO", m.TSS_Ajuda.Text)
        ' A room in cleaning allows cleaning done and start of maintenance, but not check-in or
        ' end of maintenance.
        Assert.Equal({False, True, True, False}, {m.Btn_Checkin.Enabled, m.Btn_Limp.Enabled, m.Btn_InManut.Enabled, m.Btn_FManut.Enabled})
        m.Btn_Limp.PerformClick()
        ' 102 leaves cleaning: Livres goes from 1 to 2 and Limpeza from 1 to 0. The Limpeza filter
        ' now shows no card, so nothing follows the colon.
        Assert.Equal(Contas.Replace("Livres (1)", "Livres (2)").Replace("Limpeza (1)", "Limpeza (0)"), Quadro(m))
        m.RB_Todos.Checked = True
        For Each k In {Keys.Right, Keys.Right, Keys.Right}
            Tecla(m.TXT_Numero, k)
        Next
        Assert.StartsWith("QUARTO 201: MANUTENÇÃO", m.TSS_Ajuda.Text)
        ' 201 leaves maintenance. Left then moves back to 102, now free, which goes into
        ' maintenance.
        m.Btn_FManut.PerformClick()
        Tecla(m.TXT_Numero, Keys.Left)
        Assert.StartsWith("QUARTO 102: LIVRE", m.TSS_Ajuda.Text)
        m.Btn_InManut.PerformClick()
        ' Enter on a typed code: 999 has no room. 101 is found and selected, but with the cash
        ' register closed its check-in is refused and Btn_Checkin stays off.
        Ui.Msg() : Tecla(m.TXT_Numero, Keys.Enter, "999")
        Ui.Msg() : Tecla(m.TXT_Numero, Keys.Enter, "101")
        Assert.Equal("QUARTO 101: LIVRE · COM BANHEIRO · COM AR-CONDICIONADO False", m.TSS_Ajuda.Text & " " & m.Btn_Checkin.Enabled)
        Assert.EndsWith("101 LIVRE|102 MANUTENCAO|201 LIVRE|202 OCUPADO MARIA SILVA", Quadro(m))
        ' In this station mode the on-screen keypad is hidden; the shop test expects it shown.
        Assert.False(m.Teclado1.Visible)
        m.Close()
    End Sub

    <Fact>
    Public Sub Hospedagem_CheckinConsumoEstornoRecebimentoContaECheckout()
        Banco.Preparar()
        Banco.Entrar()
        Abrir(Of Frm_Menu)(
            Sub(m)
                Ui.Quando(Of Frm_AbertCx)(Sub(a) a.Btn_Abrir.PerformClick())
                ' F7 opens the cash register, which the check-in on Enter needs.
                Tecla(m.TXT_Numero, Keys.F7)
                Ui.Quando(Of Frm_Hospd)(AddressOf Hospedar)
                ' Enter on 101, a free room, opens Frm_Hospd, where Hospedar runs the whole stay.
                Tecla(m.TXT_Numero, Keys.Enter, "101")
                ' After the check-out, 101 is in cleaning.
                Assert.EndsWith("101 LIMPEZA|102 LIMPEZA|201 MANUTENCAO|202 LIVRE", Quadro(m))
                m.Close()
            End Sub, Sub() Mod_PDV.Tela(New Frm_Menu))
        ' The check-out question comes twice because the first try is refused while 158,00 is
        ' still owed.
        Assert.Equal({"HÓSPEDE NÃO CADASTRADO. CADASTRAR AGORA?", "CONFIRMA O CHECK-OUT DO QUARTO: 101?", "CONFIRMA O CHECK-OUT DO QUARTO: 101?",
                      "CHECK-OUT REALIZADO. QUARTO 101 EM LIMPEZA..."}, Ui.Mensagens)
        ' One receipt of 158,00 in payment type 1. That is the balance, not the 200,00 handed
        ' over, and it is tied to a stay now ENCERRADA.
        Assert.Equal("RECEBIMENTO|1|158,00|ENCERRADA", Linhas("SELECT TP_Mov, ID_TpPagto, VL_Mov, H.DS_Situacao FROM GC_PDVCaixaMov M " &
                                                           "INNER JOIN GH_Hospedagem H ON H.ID_Hospedagem = M.ID_Origem WHERE M.DS_Origem = 'GH_HOSPEDAGEM'"))
        ' The bill printed by F8 at the end of Hospedar, after Imprimiu was set.
        Dim conta = Impressora.Impresso(Imprimiu, "CONTA - QUARTO: 101")
        ' 8,00 is 2 x 4,00 for the water at the agreement price; the reversed REFRIGERANTE must
        ' not appear.
        For Each t In {"Conta: CONVENIADA", "MARIA SILVA", "CARLOS LIMA", "2 AGUA MINERAL", "8,00", "Saldo: 0,00"}
            Assert.Contains(t, conta)
        Next
        Assert.DoesNotContain("REFRIGERANTE", conta)
    End Sub

    ' A key in the stay screen (in the CPF field unless told), and the status it leaves.
    Private Shared Function Status(h As Frm_Hospd, k As Keys, Optional texto As String = Nothing, Optional c As Control = Nothing) As String
        ' If(c, h.TXT_CPF) falls back to the CPF field when no control is given.
        Tecla(If(c, h.TXT_CPF), k, texto)
        Return h.TXT_Status.Text
    End Function

    ' The bill's figures: daily rates, consumption, total, received, balance.
    Private Shared Function Conta(h As Frm_Hospd) As String
        ' Only the text after the last colon of each label is kept, so a label ending in ":
        ' 165,50" gives 165,50.
        Return Juntar({h.LBL_Diarias, h.LBL_Consumo, h.LBL_Total, h.LBL_Recebido, h.LBL_Saldo}, Function(l) l.Text.Split(":"c).Last.Trim)
    End Function

    ' The stay of room 101, from the list of guests to the check-out.
    Private Shared Sub Hospedar(h As Frm_Hospd)
        ' Counts of stays and of stay guests, plus room 1's situation, show what a check-in kept:
        ' 0|0|LIVRE before it, 1|2|OCUPADO after.
        Dim gravado = Function() Linhas("SELECT (SELECT COUNT(*) FROM GH_Hospedagem), (SELECT COUNT(*) FROM GH_HospedagemHospede), DS_Situacao FROM GH_Quarto WHERE ID_Quarto = 1")
        ' Before check-in the daily rate is 150,00 and the consumption tab is disabled.
        Assert.Equal("Hospedagem: QUARTO: 101  (CHECK-IN) 150,00 False", h.Text & " " & h.TXT_VL_Diaria.Text & " " & h.TAB_Consumo.Enabled)
        Assert.Equal("ERRO: INCLUA PELO MENOS UM HÓSPEDE...", Status(h, Keys.F4))
        Status(h, Keys.Enter, "111.222.333-44")
        Assert.Equal("HÓSPEDE INCLUÍDO...", Status(h, Keys.F2))
        ' The same digits without punctuation are taken as the guest already listed, so a CPF is
        ' matched with or without its formatting.
        Status(h, Keys.Enter, "11122233344")
        Assert.Equal("ERRO: HÓSPEDE JÁ ESTÁ NA LISTA...", Status(h, Keys.F2))
        Ui.Msg(DialogResult.Yes)
        Ui.Quando(Of Frm_CadHosp)(
            Sub(c)
                ' The unknown CPF opens Frm_CadHosp as NOVO with the CPF digits filled in. Saving
                ' it with a name adds that guest to the stay's list.
                Assert.Equal("NOVO 55566677788", c.TXT_ID_Hospede.Text & " " & c.TXT_CPF.Text)
                c.TXT_NM_Hospede.Text = "CARLOS LIMA"
                c.Btn_Salvar.PerformClick()
            End Sub)
        Assert.Equal("HÓSPEDE INCLUÍDO...", Status(h, Keys.Enter, "555.666.777-88"))
        Status(h, Keys.Enter, "RG123")
        ' A third guest would pass the room's limit of 2 and is refused.
        Assert.Equal("ERRO: LIMITE DE HÓSPEDES DO QUARTO (2)...", Status(h, Keys.F2))
        Assert.Equal("MARIA SILVA|CARLOS LIMA", Juntar(h.DGV_Hospedes.Rows.Cast(Of DataGridViewRow), Function(r) r.Cells("Nome").Value))
        h.RB_Convenio.Checked = True
        ' The agreement kind without a company blocks the check-in.
        Assert.Equal("ERRO: SELECIONE A EMPRESA DO CONVÊNIO...", Status(h, Keys.F4))
        h.CB_Convenio.SelectedValue = 1
        ' A step of the check-in fails (the second guest was made inactive meanwhile): nothing is kept.
        Banco.Executar("UPDATE GH_Hospede SET IN_Inativo = 1 WHERE ID_Hospede = 3")
        ' Guest 3 is CARLOS LIMA. With him inactive the check-in fails, and no stay, guest link or
        ' room change is kept.
        Assert.Equal("ERRO: HÓSPEDE NÃO ENCONTRADO OU INATIVO...0|0|LIVRE", Status(h, Keys.F4) & gravado())
        Banco.Executar("UPDATE GH_Hospede SET IN_Inativo = 0 WHERE ID_Hospede = 3")
        ' The commit itself fails (a deferred check of the database): the check-in is not shown as done.
        Banco.Executar("ALTER TABLE GH_HospedagemHospede ADD CONSTRAINT FK_Teste FOREIGN KEY (ID_Hospede) REFERENCES GC_Usuarios DEFERRABLE INITIALLY DEFERRED NOT VALID")
        Assert.StartsWith("ERRO: insert or update on table ""gh_hospedagemhospede"" violates foreign key constraint ""fk_teste""", Status(h, Keys.F4))
        ' Still nothing written after the failed commit.
        Assert.Equal("0|0|LIVRE", gravado())
        Banco.Executar("ALTER TABLE GH_HospedagemHospede DROP CONSTRAINT FK_Teste")
        ' With the constraint dropped the check-in succeeds: one stay, two guests, room OCUPADO.
        Assert.Equal("CHECK-IN REALIZADO. JÁ PODE RECEBER (F5)...1|2|OCUPADO", Status(h, Keys.F4) & gravado())
        ' The first guest added, MARIA SILVA (1), is the responsible one.
        Assert.Equal("1", Linhas("SELECT ID_Hospede FROM GH_HospedagemHospede WHERE IN_Responsavel = 1"))
        Assert.Equal("Hospedagem: QUARTO: 101  (OCUPADO) Conta: CONVENIADA", h.Text & " " & h.GB_Conta.Text)
        ' Items: an inactive one refused, one by code at the agreement price, one by search without one.
        h.TAB_Hosp.SelectedTab = h.TAB_Consumo
        Assert.Equal("ERRO: PRODUTO NÃO ENCONTRADO OU NÃO É DE VENDA...", Status(h, Keys.Enter, "3", h.TXT_ID_Item))
        Status(h, Keys.Enter, "1", h.TXT_ID_Item)
        ' Item 1 comes at 4,00 under the agreement, not the 5,00 of the price check.
        Assert.Equal("AGUA MINERAL 4,00", h.TXT_DS_Item.Text & " " & h.TXT_VL_Unitario.Text)
        ' Enter in the quantity field with 2 posts the item.
        Assert.Equal("ITEM LANÇADO: AGUA MINERAL...", Status(h, Keys.Enter, "2", h.TXT_Qtd))
        Ui.Quando(Of Frm_Pesquisa)(Sub(p) Assert.Equal("REFRIGERANTE 7,50", Localizar(p, "REFRI", True)))
        h.Btn_BuscarItem.PerformClick()
        Status(h, Keys.F2)
        ' REFRIGERANTE, chosen by search at its own 7,50, is posted with F2. Consumption is 2 x
        ' 4,00 + 7,50 = 15,50, and the total is 150,00 + 15,50 = 165,50.
        Assert.Equal("1 x 150,00 = 150,00|15,50|165,50|0,00|165,50", Conta(h))
        ' The reversal takes the supervisor's password and a reason.
        h.DGV_Consumo.CurrentCell = h.DGV_Consumo.Rows(1).Cells("Item")
        Ui.Quando(Of Frm_Supervisor)(
            Sub(s)
                s.TXT_Senha.Text = "9999"
                s.Btn_OK.PerformClick()
            End Sub)
        Ui.Quando(Of Form)(
            Sub(q)
                q.Controls.OfType(Of TextBox).First.Text = "LANCADO ERRADO"
                q.AcceptButton.PerformClick()
            End Sub, Function(q) q.GetType Is GetType(Form))
        Status(h, Keys.F3)
        Assert.Equal("ESTORNADO: LANCADO ERRADO", h.DGV_Consumo.Rows(1).Cells("Situação").Value)
        ' Consumption drops by 7,50 to 8,00 and the total to 158,00.
        Assert.Equal("1 x 150,00 = 150,00|8,00|158,00|0,00|158,00", Conta(h))
        Ui.Msg(DialogResult.Yes)
        ' Check-out is refused while 158,00 is owed.
        Assert.Equal("ERRO: HÁ SALDO A RECEBER DE R$ 158,00. RECEBA ANTES DO CHECK-OUT...", Status(h, Keys.F4))
        ' Payment: no amount is refused, a card cannot pass the balance; cash gives change and records the balance.
        Ui.Quando(Of Frm_Recb)(
            Sub(r)
                Assert.Equal("Saldo à Receber: R$ 158,00 158,00", r.LBL_Saldo.Text & " " & r.TXT_Valor.Text)
                r.CB_TpPagto.SelectedValue = 2 : r.TXT_Valor.Text = "" : r.Btn_Confirmar.PerformClick()
                Assert.Equal("ERRO: INFORME UM VALOR MAIOR QUE ZERO...", r.TXT_Status.Text)
                ' A card payment of 200,00 would exceed 158,00 and is refused, with no change.
                r.CB_TpPagto.SelectedValue = 2 : r.TXT_Valor.Text = "200,00" : r.Btn_Confirmar.PerformClick()
                Assert.Equal("ERRO: VALOR MAIOR QUE O SALDO. TROCO SÓ EM DINHEIRO... Troco: 0,00", r.TXT_Status.Text & " " & r.LBL_Troco.Text)
                r.CB_TpPagto.SelectedValue = 1
                ' Switching to cash with 200,00 still typed gives change of 200,00 - 158,00 =
                ' 42,00.
                Assert.Equal("Troco: 42,00", r.LBL_Troco.Text)
                r.Btn_Confirmar.PerformClick()
            End Sub)
        Status(h, Keys.F5)
        ' 158,00 received, balance 0,00.
        Assert.Equal("1 x 150,00 = 150,00|8,00|158,00|158,00|0,00", Conta(h))
        Imprimiu = Now
        Status(h, Keys.F8)
        Ui.Msg(DialogResult.Yes)
        Ui.Msg()
        ' The second F4: the check-out now goes through and the room goes to cleaning.
        Status(h, Keys.F4)
    End Sub

    ' Station modes: the touch keyboards (floating one, keypad of the rooms screen) and the shop.
    <Fact>
    Public Sub TouchELoja_TecladosEBotoesEmDesenvolvimento()
        Banco.Preparar("LOJA", 1)
        Banco.Entrar()
        ' The first visible floating keyboard, or Nothing when none is up.
        Dim teclado = Function() Application.OpenForms.OfType(Of Frm_Teclado).FirstOrDefault(Function(t) t.Visible)
        ' Counts keyboards already open, visible or not, so Loja can tell how many this test left
        ' behind.
        Antes = Application.OpenForms.OfType(Of Frm_Teclado).Count
        Abrir(Of Frm_CadHosp)(
            Sub(f)
                Ativar(f)
                f.Btn_Novo.PerformClick()
                Ui.Esperar(Function() teclado() IsNot Nothing, 5)
                ' A tap activates the keyboard's window, as a window manager does: it stays up and types.
                Dim k = teclado(), ate = Now.AddSeconds(1)
                Ativar(k)
                Ui.Esperar(Function() Now > ate)
                ' k.Controls(0) holds the keys. ESPAÇO types a space, so the name becomes ANA L.
                Teclar(k.Controls(0), "A", "N", "A", "ESPAÇO", "L")
                Assert.Equal("True ANA L", k.Visible & " " & f.TXT_NM_Hospede.Text)
                ' Focus leaves the text field for a button; the condition then is that no keyboard
                ' stays visible.
                f.Btn_Salvar.Focus()
                Ui.Esperar(Function() teclado() Is Nothing, 5)
                f.Close()
            End Sub, AddressOf Mod_PDV.Hospede)
        Abrir(Of Frm_Menu)(AddressOf Loja, Sub() PeloMenu(Function(p) p.MI_Tela))
        ' Mod_PDV's fields are shared and outlive this test, so the station type is set back to
        ' HOTEL once the shop screens are done.
        Mod_PDV.VR_GB_TP_PDV = "HOTEL"
        Assert.Equal({"RECEBER: EM DESENVOLVIMENTO...", "DELIVERY: EM DESENVOLVIMENTO...", "COMANDA / MESA 12: EM DESENVOLVIMENTO...", "DESEJA SAIR DO CYTERIA?"}, Ui.Mensagens)
        ' None of the keyboards counted in Loja were new ones.
        Assert.Equal("0 teclado(s) flutuante(s) deixado(s)", Visto)
    End Sub

    Private Shared Sub Loja(m As Frm_Menu)
        ' The floating keyboard should have gone with its screen.
        Dim sobra = Application.OpenForms.OfType(Of Frm_Teclado).ToList
        ' Leftovers are the keyboards open now less those counted before. Every open one is then
        ' disposed, older ones included.
        Visto = sobra.Count - Antes & " teclado(s) flutuante(s) deixado(s)"
        sobra.ForEach(Sub(t) t.Dispose())
        ' In LOJA mode the keypad and the shop panel show, the room board is hidden, and the
        ' number field takes an order number.
        Assert.Equal("True True False Nº da comanda", m.Teclado1.Visible & " " & m.Pnl_Loja.Visible & " " & m.flpQuartos.Visible & " " & m.L_Numero.Text)
        Ui.Msg() : m.Btn_LojaReceber.PerformClick()
        Ui.Msg() : Tecla(m.TXT_Numero, Keys.F6)
        ' Every key of the keypad shows its label: pixels unlike the key's colour around its centre.
        For Each b As Control In m.Teclado1.Controls
            Using bmp As New Drawing.Bitmap(b.Width, b.Height)
                b.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, b.Width, b.Height))
                ' Scans the middle half of the centre row. For a 40-pixel-wide key, x runs 0 to
                ' 19, so pixels 10 to 29 at half height are read. Any pixel unlike BackColor
                ' counts as ink.
                Dim tinta = Enumerable.Range(0, b.Width \ 2).Count(Function(x) bmp.GetPixel(b.Width \ 4 + x, b.Height \ 2).ToArgb <> b.BackColor.ToArgb)
                Assert.True(tinta > 0, "tecla sem rótulo: " & b.Text)
            End Using
        Next
        Ativar(m)
        ' APAGAR removes the last digit, so the field goes 1, 13, 1, 12.
        Teclar(m.Teclado1, "1", "3", "APAGAR", "2")
        Assert.Equal("12", m.TXT_Numero.Text)
        Ui.Msg()
        ' ENTER on order 12 gives the COMANDA / MESA 12 message.
        Teclar(m.Teclado1, "ENTER")
        m.Close()
    End Sub

End Class
