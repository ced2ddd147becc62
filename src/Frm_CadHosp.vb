''' <summary>
''' Guest registration form that loads a guest row by typed code or search, edits its fields, and
''' saves or deletes through the PGH_Hospede procedure. Atual holds the loaded row, and Save and
''' Delete compare the on-screen code with it; Limpar clears it. When Rapido is set, Load opens a
''' new entry prefilled with CPF, and Save then closes the form, leaving the saved code in
''' ID_Hospede for the caller.
''' </summary>
Public Class Frm_CadHosp

    Public Rapido As Boolean
    Public CPF As String = ""
    Public ID_Hospede As Integer

    ''' <summary>
    ''' Row read by Carregar, or Nothing when no guest is loaded. Its nationality, email and
    ''' inactive columns have no fields here, so Save passes them back unchanged.
    ''' </summary>
    Dim Atual As DataRow

    ''' <summary>
    ''' Untyped shared value that Btn_buscar reads as the chosen code once Pesquisar(Name) returns
    ''' True.
    ''' </summary>
    Public Shared VR_ID_Hospede_Pesquisa

    Private Sub Frm_CadHosp_Load(sender As Object, e As EventArgs) Handles Me.Load

        Teclado.Anexar(Me)

        Combo(CB_Conveniada, SQL_CONVENIADAS)

        TXT_NM_Hospede.CharacterCasing = CharacterCasing.Upper
        TXT_Documento.CharacterCasing = CharacterCasing.Upper

        If Rapido Then

            ' Quick mode starts a new entry at once, so TXT_CPF is filled from the caller's CPF.
            Btn_Novo.PerformClick()

        Else
            Avisa(TXT_Status, "CLIQUE EM NOVO OU BUSQUE PELA LUPA...")

        End If

    End Sub

    Private Sub Limpar()

        For Each Controle As TextBox In {TXT_ID_Hospede, TXT_NM_Hospede, TXT_CPF, TXT_Documento}
            Controle.Clear()
        Next
        MSK_DT_Nascimento.Clear()
        MSK_Telefone.Clear()
        CB_Conveniada.SelectedIndex = -1

        Atual = Nothing

    End Sub

    Private Sub Carregar(id)

        Dim Tab = Tabela("SELECT * FROM GH_Hospede WHERE ID_Hospede = @P0", id)
        ' An unknown code returns before Limpar, so whatever was on screen stays as it was.
        If Tab.Rows.Count = 0 Then
            Avisa(TXT_Status, "ERRO: HÓSPEDE NÃO ENCONTRADO...")
            Return
        End If

        Limpar()
        Atual = Tab.Rows(0)

        TXT_ID_Hospede.Text = Atual("ID_Hospede").ToString
        TXT_NM_Hospede.Text = Atual("NM_Hospede").ToString
        TXT_CPF.Text = Atual("NR_CPF").ToString
        TXT_Documento.Text = Atual("NR_Documento").ToString
        MSK_DT_Nascimento.Text = Data(Atual("DT_Nascimento"))
        MSK_Telefone.Text = Atual("NR_Telefone").ToString
        ' The value -1 is used when Nulo yields Nothing for the client column.
        CB_Conveniada.SelectedValue = If(Nulo(Atual("ID_Cliente")), -1)

        Avisa(TXT_Status, "HÓSPEDE CARREGADO...")

    End Sub

    Private Sub Btn_Novo_Click() Handles Btn_Novo.Click
        Limpar()
        TXT_ID_Hospede.Text = "NOVO"
        TXT_CPF.Text = CPF

        TXT_NM_Hospede.Focus()

        Avisa(TXT_Status, "NOME E (CPF OU RG/PASSAPORTE) SÃO OBRIGATÓRIOS...")
    End Sub

    Private Sub Btn_Salvar_Click() Handles Btn_Salvar.Click

        ' An empty code, or one typed without Enter, is neither New nor the guest on screen (the
        ' loaded one, or the one just saved). The text "NOVO" marks an insert and sends a null ID.
        If TXT_ID_Hospede.Text <> "NOVO" AndAlso TXT_ID_Hospede.Text <> If(Atual?("ID_Hospede"), ID_Hospede).ToString Then
            Avisa(TXT_Status, "ERRO: CLIQUE EM NOVO OU BUSQUE UM HÓSPEDE...")
            Return
        End If

        ' Avisa's result decides success. The phone is sent only when the mask is complete, so a
        ' partly typed number is stored as null.
        If Avisa(TXT_Status,
            Proc("PGH_Hospede",
                "@VR_ID_Hospede", If(TXT_ID_Hospede.Text = "NOVO", Nothing, TXT_ID_Hospede.Text),
                "@VR_NM_Hospede", TXT_NM_Hospede.Text,
                "@VR_NR_CPF", TXT_CPF.Text,
                "@VR_NR_Documento", TXT_Documento.Text,
                "@VR_DT_Nascimento", DataDe(MSK_DT_Nascimento),
                "@VR_NR_Telefone", If(MSK_Telefone.MaskCompleted, MSK_Telefone.Text, Nothing),
                "@VR_ID_Cliente", CB_Conveniada.SelectedValue,
                "@VR_ID_Usuario", VR_GB_ID_UserSis,
                "@VR_IN_Excluir", False,
                "@VR_DS_Nacionalidade", Atual?("DS_Nacionalidade"),
                "@VR_DS_Email", Atual?("DS_Email"),
                "@VR_IN_Inativo", If(Atual?("IN_Inativo"), False)
            )
        ) Then

            ' After an insert Atual stays Nothing, so this output code is what the next save
            ' compares with. A second save of the same new guest therefore updates it instead of
            ' being refused.
            ID_Hospede = Saida("@VR_ID_Hospede")

            If Rapido Then
                Close()
            Else
                TXT_ID_Hospede.Text = ID_Hospede.ToString
            End If

        End If

    End Sub

    Private Sub Btn_excluir_Click() Handles Btn_excluir.Click

        ' Delete needs a loaded row whose code is on screen. A new entry, or a code typed without
        ' pressing Enter, is not it.
        If Atual Is Nothing OrElse TXT_ID_Hospede.Text <> Atual("ID_Hospede").ToString Then Return

        If MsgBox("EXCLUIR ESTE HÓSPEDE?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ATENÇÃO") = MsgBoxResult.No Then Return

        If Avisa(TXT_Status,
            Proc("PGH_Hospede",
                "@VR_ID_Hospede", Atual("ID_Hospede"),
                "@VR_IN_Excluir", True
            )
        ) Then

            ' Clearing also drops Atual, so the deleted row can't be saved or deleted again.
            Limpar()

        End If

    End Sub

    Private Sub Btn_buscar_Click() Handles Btn_buscar.Click

        If Pesquisar(Name) Then Carregar(VR_ID_Hospede_Pesquisa)

    End Sub

    Private Sub TXT_ID_Hospede_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_ID_Hospede.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val returns 0 for text such as "NOVO", so no load happens. Text like "12abc" loads
            ' guest 12.
            If Val(TXT_ID_Hospede.Text) > 0 Then
                Carregar(Val(TXT_ID_Hospede.Text))
            End If
        End If
    End Sub

    Private Sub Btn_Limpar_Click() Handles Btn_Limpar.Click
        Limpar()
    End Sub

    Private Sub Btn_Voltar_Click() Handles Btn_Voltar.Click
        Close()
    End Sub

    Private Sub Frm_CadHosp_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Shortcuts use PerformClick, so they pass through the same checks as the buttons. F4 does
        ' nothing.
        Select Case e.KeyCode
            Case Keys.F3 : Btn_Novo.PerformClick()
            Case Keys.F2 : Btn_Salvar.PerformClick()
            Case Keys.F5 : Btn_Limpar.PerformClick()
            Case Keys.F9 : Btn_excluir.PerformClick()
            Case Keys.Escape : Close()
            Case Keys.F4
        End Select
    End Sub
End Class
