<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_Principal
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Principal))
        MS_Menu = New MenuStrip()
        MI_Opcoes = New ToolStripMenuItem()
        MI_Caixa = New ToolStripMenuItem()
        MI_MovCx = New ToolStripMenuItem()
        MI_Sangria = New ToolStripMenuItem()
        MI_ConsPreco = New ToolStripMenuItem()
        TS_Sep1 = New ToolStripSeparator()
        MI_Entrada = New ToolStripMenuItem()
        MI_Saida = New ToolStripMenuItem()
        MI_Cadastro = New ToolStripMenuItem()
        MI_Hospede = New ToolStripMenuItem()
        MI_Touch = New ToolStripMenuItem()
        MI_Tela = New ToolStripMenuItem()
        MI_Sair = New ToolStripMenuItem()
        MI_Encerrar = New ToolStripMenuItem()
        LBL_Caixa = New Label()
        LBL_Operador = New Label()
        LBL_Info = New Label()
        TSS_Status = New StatusStrip()
        TSS_Empresa = New ToolStripStatusLabel()
        TSS_Term = New ToolStripStatusLabel()
        TSS_User = New ToolStripStatusLabel()
        MS_Menu.SuspendLayout()
        TSS_Status.SuspendLayout()
        SuspendLayout()
        ' 
        ' MS_Menu
        ' 
        MS_Menu.AutoSize = False
        MS_Menu.Items.AddRange(New ToolStripItem() {MI_Opcoes, MI_Cadastro, MI_Touch, MI_Sair})
        MS_Menu.Location = New Point(0, 0)
        MS_Menu.Name = "MS_Menu"
        MS_Menu.Padding = New Padding(7, 2, 0, 2)
        MS_Menu.Size = New Size(1050, 28)
        MS_Menu.TabIndex = 3
        ' 
        ' MI_Opcoes
        ' 
        MI_Opcoes.DropDownItems.AddRange(New ToolStripItem() {MI_Caixa, MI_MovCx, MI_Sangria, MI_ConsPreco, TS_Sep1, MI_Entrada, MI_Saida})
        MI_Opcoes.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Opcoes.Name = "MI_Opcoes"
        MI_Opcoes.Size = New Size(69, 24)
        MI_Opcoes.Text = "&Opções"
        ' 
        ' MI_Caixa
        ' 
        MI_Caixa.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Caixa.Name = "MI_Caixa"
        MI_Caixa.Size = New Size(229, 22)
        MI_Caixa.Text = "Abrir / Fechar Caixa"
        ' 
        ' MI_MovCx
        ' 
        MI_MovCx.Font = New Font("Microsoft Sans Serif", 10F)
        MI_MovCx.Name = "MI_MovCx"
        MI_MovCx.Size = New Size(229, 22)
        MI_MovCx.Text = "Movimento de Caixa"
        ' 
        ' MI_Sangria
        ' 
        MI_Sangria.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Sangria.Name = "MI_Sangria"
        MI_Sangria.Size = New Size(229, 22)
        MI_Sangria.Text = "Sangria / Suprimento"
        ' 
        ' MI_ConsPreco
        ' 
        MI_ConsPreco.Font = New Font("Microsoft Sans Serif", 10F)
        MI_ConsPreco.Name = "MI_ConsPreco"
        MI_ConsPreco.Size = New Size(229, 22)
        MI_ConsPreco.Text = "Consulta de Preço"
        ' 
        ' TS_Sep1
        ' 
        TS_Sep1.Name = "TS_Sep1"
        TS_Sep1.Size = New Size(226, 6)
        ' 
        ' MI_Entrada
        ' 
        MI_Entrada.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Entrada.Name = "MI_Entrada"
        MI_Entrada.Size = New Size(229, 22)
        MI_Entrada.Text = "Entrada de Operador(a)"
        ' 
        ' MI_Saida
        ' 
        MI_Saida.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Saida.Name = "MI_Saida"
        MI_Saida.Size = New Size(229, 22)
        MI_Saida.Text = "Saída de Operador(a)"
        ' 
        ' MI_Cadastro
        ' 
        MI_Cadastro.DropDownItems.AddRange(New ToolStripItem() {MI_Hospede})
        MI_Cadastro.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Cadastro.Name = "MI_Cadastro"
        MI_Cadastro.Size = New Size(77, 24)
        MI_Cadastro.Text = "&Cadastro"
        ' 
        ' MI_Hospede
        ' 
        MI_Hospede.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Hospede.Name = "MI_Hospede"
        MI_Hospede.Size = New Size(180, 22)
        MI_Hospede.Text = "Hóspedes"
        ' 
        ' MI_Touch
        ' 
        MI_Touch.DropDownItems.AddRange(New ToolStripItem() {MI_Tela})
        MI_Touch.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Touch.Image = CType(resources.GetObject("MI_Touch.Image"), Image)
        MI_Touch.ImageScaling = ToolStripItemImageScaling.None
        MI_Touch.Name = "MI_Touch"
        MI_Touch.Size = New Size(124, 24)
        MI_Touch.Text = "&Atendimento"
        ' 
        ' MI_Tela
        ' 
        MI_Tela.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Tela.Name = "MI_Tela"
        MI_Tela.Size = New Size(206, 22)
        MI_Tela.Text = "Quartos / Comandas"
        ' 
        ' MI_Sair
        ' 
        MI_Sair.DropDownItems.AddRange(New ToolStripItem() {MI_Encerrar})
        MI_Sair.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Sair.Name = "MI_Sair"
        MI_Sair.Size = New Size(56, 24)
        MI_Sair.Text = "&Saída"
        ' 
        ' MI_Encerrar
        ' 
        MI_Encerrar.Font = New Font("Microsoft Sans Serif", 10F)
        MI_Encerrar.Name = "MI_Encerrar"
        MI_Encerrar.Size = New Size(131, 22)
        MI_Encerrar.Text = "Encerrar"
        ' 
        ' LBL_Caixa
        ' 
        LBL_Caixa.Font = New Font("Microsoft Sans Serif", 36F, FontStyle.Bold)
        LBL_Caixa.ForeColor = Color.DarkGreen
        LBL_Caixa.Location = New Point(2, 57)
        LBL_Caixa.Margin = New Padding(4, 0, 4, 0)
        LBL_Caixa.Name = "LBL_Caixa"
        LBL_Caixa.Size = New Size(1016, 81)
        LBL_Caixa.TabIndex = 0
        LBL_Caixa.Text = "CAIXA FECHADO"
        LBL_Caixa.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' LBL_Operador
        ' 
        LBL_Operador.Font = New Font("Microsoft Sans Serif", 15.75F, FontStyle.Bold)
        LBL_Operador.Location = New Point(11, 124)
        LBL_Operador.Margin = New Padding(4, 0, 4, 0)
        LBL_Operador.Name = "LBL_Operador"
        LBL_Operador.Size = New Size(1003, 37)
        LBL_Operador.TabIndex = 1
        LBL_Operador.Text = "OPERADOR(A):"
        LBL_Operador.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' LBL_Info
        ' 
        LBL_Info.Font = New Font("Microsoft Sans Serif", 10F)
        LBL_Info.ForeColor = Color.FromArgb(CByte(240), CByte(122), CByte(26))
        LBL_Info.Location = New Point(13, 217)
        LBL_Info.Margin = New Padding(4, 0, 4, 0)
        LBL_Info.Name = "LBL_Info"
        LBL_Info.Size = New Size(1003, 28)
        LBL_Info.TabIndex = 2
        LBL_Info.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' TSS_Status
        ' 
        TSS_Status.Items.AddRange(New ToolStripItem() {TSS_Empresa, TSS_Term, TSS_User})
        TSS_Status.Location = New Point(0, 416)
        TSS_Status.Name = "TSS_Status"
        TSS_Status.Padding = New Padding(1, 0, 16, 0)
        TSS_Status.Size = New Size(1050, 22)
        TSS_Status.SizingGrip = False
        TSS_Status.TabIndex = 0
        ' 
        ' TSS_Empresa
        ' 
        TSS_Empresa.Font = New Font("Microsoft Sans Serif", 10F)
        TSS_Empresa.Name = "TSS_Empresa"
        TSS_Empresa.Size = New Size(78, 17)
        TSS_Empresa.Text = "EMPRESA:"
        TSS_Empresa.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' TSS_Term
        ' 
        TSS_Term.Font = New Font("Microsoft Sans Serif", 10F)
        TSS_Term.Name = "TSS_Term"
        TSS_Term.Size = New Size(81, 17)
        TSS_Term.Text = "TERMINAL:"
        TSS_Term.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' TSS_User
        ' 
        TSS_User.Font = New Font("Microsoft Sans Serif", 10F)
        TSS_User.Name = "TSS_User"
        TSS_User.Size = New Size(74, 17)
        TSS_User.Text = "USUÁRIO:"
        TSS_User.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Frm_Principal
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1050, 438)
        Controls.Add(LBL_Info)
        Controls.Add(LBL_Operador)
        Controls.Add(LBL_Caixa)
        Controls.Add(TSS_Status)
        Controls.Add(MS_Menu)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        KeyPreview = True
        MainMenuStrip = MS_Menu
        Margin = New Padding(4, 3, 4, 3)
        MaximizeBox = False
        Name = "Frm_Principal"
        StartPosition = FormStartPosition.CenterScreen
        Text = "CYTERIA"
        MS_Menu.ResumeLayout(False)
        MS_Menu.PerformLayout()
        TSS_Status.ResumeLayout(False)
        TSS_Status.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents MS_Menu As MenuStrip
    Friend WithEvents MI_Opcoes As ToolStripMenuItem
    Friend WithEvents MI_Cadastro As ToolStripMenuItem
    Friend WithEvents MI_Touch As ToolStripMenuItem
    Friend WithEvents MI_Sair As ToolStripMenuItem
    Friend WithEvents MI_Caixa As ToolStripMenuItem
    Friend WithEvents MI_MovCx As ToolStripMenuItem
    Friend WithEvents MI_Sangria As ToolStripMenuItem
    Friend WithEvents MI_ConsPreco As ToolStripMenuItem
    Friend WithEvents TS_Sep1 As ToolStripSeparator
    Friend WithEvents MI_Entrada As ToolStripMenuItem
    Friend WithEvents MI_Saida As ToolStripMenuItem
    Friend WithEvents MI_Hospede As ToolStripMenuItem
    Friend WithEvents MI_Tela As ToolStripMenuItem
    Friend WithEvents MI_Encerrar As ToolStripMenuItem
    Friend WithEvents LBL_Caixa As Label
    Friend WithEvents LBL_Operador As Label
    Friend WithEvents LBL_Info As Label
    Friend WithEvents TSS_Status As StatusStrip
    Friend WithEvents TSS_Empresa As ToolStripStatusLabel
    Friend WithEvents TSS_Term As ToolStripStatusLabel
    Friend WithEvents TSS_User As ToolStripStatusLabel
End Class
