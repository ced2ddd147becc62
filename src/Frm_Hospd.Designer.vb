<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Hospd
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Hospd))
        Me.Menu_Titulo = New System.Windows.Forms.MenuStrip()
        Me.QuadroDeAvisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GB_Quarto = New System.Windows.Forms.GroupBox()
        Me.LBL_Quarto = New System.Windows.Forms.Label()
        Me.CHK_Banheiro = New System.Windows.Forms.CheckBox()
        Me.CHK_ArCondicionado = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MSK_Entrada = New System.Windows.Forms.MaskedTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TXT_VL_Diaria = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.RB_Particular = New System.Windows.Forms.RadioButton()
        Me.RB_Convenio = New System.Windows.Forms.RadioButton()
        Me.CB_Convenio = New System.Windows.Forms.ComboBox()
        Me.TAB_Hosp = New System.Windows.Forms.TabControl()
        Me.TAB_Hospedes = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TXT_CPF = New System.Windows.Forms.TextBox()
        Me.Btn_BuscarHospede = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TXT_NM_Hospede = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TXT_Convenio = New System.Windows.Forms.TextBox()
        Me.Btn_IncluirHospede = New System.Windows.Forms.Button()
        Me.Btn_RetirarHospede = New System.Windows.Forms.Button()
        Me.DGV_Hospedes = New System.Windows.Forms.DataGridView()
        Me.TAB_Consumo = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TXT_ID_Item = New System.Windows.Forms.TextBox()
        Me.Btn_BuscarItem = New System.Windows.Forms.Button()
        Me.TXT_DS_Item = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TXT_Qtd = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TXT_VL_Unitario = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TXT_VL_Total = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Btn_IncluirItem = New System.Windows.Forms.Button()
        Me.Btn_RetirarItem = New System.Windows.Forms.Button()
        Me.DGV_Consumo = New System.Windows.Forms.DataGridView()
        Me.GB_Conta = New System.Windows.Forms.GroupBox()
        Me.LBL_Diarias = New System.Windows.Forms.Label()
        Me.LBL_Consumo = New System.Windows.Forms.Label()
        Me.LBL_Total = New System.Windows.Forms.Label()
        Me.LBL_Recebido = New System.Windows.Forms.Label()
        Me.LBL_Saldo = New System.Windows.Forms.Label()
        Me.Btn_Receber = New System.Windows.Forms.Button()
        Me.Btn_Imprimir = New System.Windows.Forms.Button()
        Me.Btn_Voltar = New System.Windows.Forms.Button()
        Me.Btn_Confirmar = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TXT_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Menu_Titulo.SuspendLayout()
        Me.GB_Quarto.SuspendLayout()
        Me.TAB_Hosp.SuspendLayout()
        Me.TAB_Hospedes.SuspendLayout()
        CType(Me.DGV_Hospedes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Consumo.SuspendLayout()
        CType(Me.DGV_Consumo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Conta.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menu_Titulo
        '
        Me.Menu_Titulo.AutoSize = False
        Me.Menu_Titulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(22, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Menu_Titulo.Dock = System.Windows.Forms.DockStyle.None
        Me.Menu_Titulo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuadroDeAvisosToolStripMenuItem})
        Me.Menu_Titulo.Location = New System.Drawing.Point(0, 0)
        Me.Menu_Titulo.Name = "Menu_Titulo"
        Me.Menu_Titulo.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.Menu_Titulo.Size = New System.Drawing.Size(1377, 38)
        Me.Menu_Titulo.TabIndex = 28
        '
        'QuadroDeAvisosToolStripMenuItem
        '
        Me.QuadroDeAvisosToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.QuadroDeAvisosToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.QuadroDeAvisosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        Me.QuadroDeAvisosToolStripMenuItem.Size = New System.Drawing.Size(142, 34)
        Me.QuadroDeAvisosToolStripMenuItem.Text = " Hospedagem"
        '
        'GB_Quarto
        '
        Me.GB_Quarto.Controls.Add(Me.LBL_Quarto)
        Me.GB_Quarto.Controls.Add(Me.CHK_Banheiro)
        Me.GB_Quarto.Controls.Add(Me.CHK_ArCondicionado)
        Me.GB_Quarto.Controls.Add(Me.Label2)
        Me.GB_Quarto.Controls.Add(Me.MSK_Entrada)
        Me.GB_Quarto.Controls.Add(Me.Label12)
        Me.GB_Quarto.Controls.Add(Me.TXT_VL_Diaria)
        Me.GB_Quarto.Controls.Add(Me.Label11)
        Me.GB_Quarto.Controls.Add(Me.RB_Particular)
        Me.GB_Quarto.Controls.Add(Me.RB_Convenio)
        Me.GB_Quarto.Controls.Add(Me.CB_Convenio)
        Me.GB_Quarto.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.GB_Quarto.Location = New System.Drawing.Point(7, 48)
        Me.GB_Quarto.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Quarto.Name = "GB_Quarto"
        Me.GB_Quarto.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Quarto.Size = New System.Drawing.Size(1363, 115)
        Me.GB_Quarto.TabIndex = 27
        Me.GB_Quarto.TabStop = False
        Me.GB_Quarto.Text = "Quarto"
        '
        'LBL_Quarto
        '
        Me.LBL_Quarto.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LBL_Quarto.Location = New System.Drawing.Point(14, 28)
        Me.LBL_Quarto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Quarto.Name = "LBL_Quarto"
        Me.LBL_Quarto.Size = New System.Drawing.Size(222, 27)
        Me.LBL_Quarto.TabIndex = 0
        Me.LBL_Quarto.Text = "QUARTO:"
        Me.LBL_Quarto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CHK_Banheiro
        '
        Me.CHK_Banheiro.AutoSize = True
        Me.CHK_Banheiro.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CHK_Banheiro.Location = New System.Drawing.Point(257, 31)
        Me.CHK_Banheiro.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CHK_Banheiro.Name = "CHK_Banheiro"
        Me.CHK_Banheiro.Size = New System.Drawing.Size(115, 21)
        Me.CHK_Banheiro.TabIndex = 0
        Me.CHK_Banheiro.Text = "Tem banheiro"
        Me.CHK_Banheiro.UseVisualStyleBackColor = True
        '
        'CHK_ArCondicionado
        '
        Me.CHK_ArCondicionado.AutoSize = True
        Me.CHK_ArCondicionado.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CHK_ArCondicionado.Location = New System.Drawing.Point(380, 31)
        Me.CHK_ArCondicionado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CHK_ArCondicionado.Name = "CHK_ArCondicionado"
        Me.CHK_ArCondicionado.Size = New System.Drawing.Size(161, 21)
        Me.CHK_ArCondicionado.TabIndex = 1
        Me.CHK_ArCondicionado.Text = "Tem ar-condicionado"
        Me.CHK_ArCondicionado.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label2.Location = New System.Drawing.Point(643, 32)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Entrada"
        '
        'MSK_Entrada
        '
        Me.MSK_Entrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.MSK_Entrada.Location = New System.Drawing.Point(709, 28)
        Me.MSK_Entrada.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MSK_Entrada.Mask = "00/00/0000 90:00"
        Me.MSK_Entrada.Name = "MSK_Entrada"
        Me.MSK_Entrada.Size = New System.Drawing.Size(149, 23)
        Me.MSK_Entrada.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label12.Location = New System.Drawing.Point(14, 74)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 17)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Valor da diária"
        '
        'TXT_VL_Diaria
        '
        Me.TXT_VL_Diaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_VL_Diaria.Location = New System.Drawing.Point(140, 70)
        Me.TXT_VL_Diaria.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_VL_Diaria.Name = "TXT_VL_Diaria"
        Me.TXT_VL_Diaria.Size = New System.Drawing.Size(93, 23)
        Me.TXT_VL_Diaria.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label11.Location = New System.Drawing.Point(257, 73)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 17)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Quem paga?"
        '
        'RB_Particular
        '
        Me.RB_Particular.AutoSize = True
        Me.RB_Particular.Checked = True
        Me.RB_Particular.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RB_Particular.Location = New System.Drawing.Point(350, 73)
        Me.RB_Particular.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RB_Particular.Name = "RB_Particular"
        Me.RB_Particular.Size = New System.Drawing.Size(83, 21)
        Me.RB_Particular.TabIndex = 4
        Me.RB_Particular.TabStop = True
        Me.RB_Particular.Text = "Hóspede"
        Me.RB_Particular.UseVisualStyleBackColor = True
        '
        'RB_Convenio
        '
        Me.RB_Convenio.AutoSize = True
        Me.RB_Convenio.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RB_Convenio.Location = New System.Drawing.Point(441, 72)
        Me.RB_Convenio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RB_Convenio.Name = "RB_Convenio"
        Me.RB_Convenio.Size = New System.Drawing.Size(85, 21)
        Me.RB_Convenio.TabIndex = 5
        Me.RB_Convenio.Text = "Convênio"
        Me.RB_Convenio.UseVisualStyleBackColor = True
        '
        'CB_Convenio
        '
        Me.CB_Convenio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Convenio.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CB_Convenio.FormattingEnabled = True
        Me.CB_Convenio.Location = New System.Drawing.Point(534, 70)
        Me.CB_Convenio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CB_Convenio.Name = "CB_Convenio"
        Me.CB_Convenio.Size = New System.Drawing.Size(324, 24)
        Me.CB_Convenio.TabIndex = 6
        '
        'TAB_Hosp
        '
        Me.TAB_Hosp.Controls.Add(Me.TAB_Hospedes)
        Me.TAB_Hosp.Controls.Add(Me.TAB_Consumo)
        Me.TAB_Hosp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TAB_Hosp.Location = New System.Drawing.Point(7, 173)
        Me.TAB_Hosp.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TAB_Hosp.Name = "TAB_Hosp"
        Me.TAB_Hosp.SelectedIndex = 0
        Me.TAB_Hosp.Size = New System.Drawing.Size(1069, 378)
        Me.TAB_Hosp.TabIndex = 7
        '
        'TAB_Hospedes
        '
        Me.TAB_Hospedes.Controls.Add(Me.Label3)
        Me.TAB_Hospedes.Controls.Add(Me.TXT_CPF)
        Me.TAB_Hospedes.Controls.Add(Me.Btn_BuscarHospede)
        Me.TAB_Hospedes.Controls.Add(Me.Label4)
        Me.TAB_Hospedes.Controls.Add(Me.TXT_NM_Hospede)
        Me.TAB_Hospedes.Controls.Add(Me.Label5)
        Me.TAB_Hospedes.Controls.Add(Me.TXT_Convenio)
        Me.TAB_Hospedes.Controls.Add(Me.Btn_IncluirHospede)
        Me.TAB_Hospedes.Controls.Add(Me.Btn_RetirarHospede)
        Me.TAB_Hospedes.Controls.Add(Me.DGV_Hospedes)
        Me.TAB_Hospedes.Location = New System.Drawing.Point(4, 25)
        Me.TAB_Hospedes.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TAB_Hospedes.Name = "TAB_Hospedes"
        Me.TAB_Hospedes.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TAB_Hospedes.Size = New System.Drawing.Size(1061, 349)
        Me.TAB_Hospedes.TabIndex = 0
        Me.TAB_Hospedes.Text = "Hóspedes"
        Me.TAB_Hospedes.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label3.Location = New System.Drawing.Point(9, 14)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "CPF"
        '
        'TXT_CPF
        '
        Me.TXT_CPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_CPF.Location = New System.Drawing.Point(88, 11)
        Me.TXT_CPF.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_CPF.Name = "TXT_CPF"
        Me.TXT_CPF.Size = New System.Drawing.Size(163, 23)
        Me.TXT_CPF.TabIndex = 8
        '
        'Btn_BuscarHospede
        '
        Me.Btn_BuscarHospede.BackColor = System.Drawing.Color.Transparent
        Me.Btn_BuscarHospede.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_BuscarHospede.FlatAppearance.BorderSize = 0
        Me.Btn_BuscarHospede.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_BuscarHospede.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_BuscarHospede.Image = CType(resources.GetObject("Btn_BuscarHospede.Image"), System.Drawing.Image)
        Me.Btn_BuscarHospede.Location = New System.Drawing.Point(256, 7)
        Me.Btn_BuscarHospede.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_BuscarHospede.Name = "Btn_BuscarHospede"
        Me.Btn_BuscarHospede.Size = New System.Drawing.Size(40, 36)
        Me.Btn_BuscarHospede.TabIndex = 9
        Me.Btn_BuscarHospede.TabStop = False
        Me.Btn_BuscarHospede.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label4.Location = New System.Drawing.Point(321, 15)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 17)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Nome"
        '
        'TXT_NM_Hospede
        '
        Me.TXT_NM_Hospede.BackColor = System.Drawing.SystemColors.Info
        Me.TXT_NM_Hospede.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_NM_Hospede.Location = New System.Drawing.Point(380, 11)
        Me.TXT_NM_Hospede.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_NM_Hospede.Name = "TXT_NM_Hospede"
        Me.TXT_NM_Hospede.ReadOnly = True
        Me.TXT_NM_Hospede.Size = New System.Drawing.Size(349, 23)
        Me.TXT_NM_Hospede.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label5.Location = New System.Drawing.Point(9, 53)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 17)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Convênio"
        '
        'TXT_Convenio
        '
        Me.TXT_Convenio.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Convenio.Location = New System.Drawing.Point(88, 51)
        Me.TXT_Convenio.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_Convenio.Name = "TXT_Convenio"
        Me.TXT_Convenio.ReadOnly = True
        Me.TXT_Convenio.Size = New System.Drawing.Size(641, 23)
        Me.TXT_Convenio.TabIndex = 10
        '
        'Btn_IncluirHospede
        '
        Me.Btn_IncluirHospede.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_IncluirHospede.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_IncluirHospede.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_IncluirHospede.Image = CType(resources.GetObject("Btn_IncluirHospede.Image"), System.Drawing.Image)
        Me.Btn_IncluirHospede.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_IncluirHospede.Location = New System.Drawing.Point(770, 5)
        Me.Btn_IncluirHospede.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_IncluirHospede.Name = "Btn_IncluirHospede"
        Me.Btn_IncluirHospede.Size = New System.Drawing.Size(140, 37)
        Me.Btn_IncluirHospede.TabIndex = 11
        Me.Btn_IncluirHospede.Text = "Incluir (F2)"
        Me.Btn_IncluirHospede.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_IncluirHospede.UseVisualStyleBackColor = False
        '
        'Btn_RetirarHospede
        '
        Me.Btn_RetirarHospede.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_RetirarHospede.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_RetirarHospede.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_RetirarHospede.Image = CType(resources.GetObject("Btn_RetirarHospede.Image"), System.Drawing.Image)
        Me.Btn_RetirarHospede.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_RetirarHospede.Location = New System.Drawing.Point(917, 5)
        Me.Btn_RetirarHospede.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_RetirarHospede.Name = "Btn_RetirarHospede"
        Me.Btn_RetirarHospede.Size = New System.Drawing.Size(140, 37)
        Me.Btn_RetirarHospede.TabIndex = 12
        Me.Btn_RetirarHospede.Text = "Retirar (F3)"
        Me.Btn_RetirarHospede.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_RetirarHospede.UseVisualStyleBackColor = False
        '
        'DGV_Hospedes
        '
        Me.DGV_Hospedes.AllowUserToAddRows = False
        Me.DGV_Hospedes.AllowUserToDeleteRows = False
        Me.DGV_Hospedes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Hospedes.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.DGV_Hospedes.Location = New System.Drawing.Point(7, 88)
        Me.DGV_Hospedes.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DGV_Hospedes.MultiSelect = False
        Me.DGV_Hospedes.Name = "DGV_Hospedes"
        Me.DGV_Hospedes.ReadOnly = True
        Me.DGV_Hospedes.RowHeadersVisible = False
        Me.DGV_Hospedes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Hospedes.Size = New System.Drawing.Size(1050, 252)
        Me.DGV_Hospedes.TabIndex = 13
        '
        'TAB_Consumo
        '
        Me.TAB_Consumo.Controls.Add(Me.Label6)
        Me.TAB_Consumo.Controls.Add(Me.TXT_ID_Item)
        Me.TAB_Consumo.Controls.Add(Me.Btn_BuscarItem)
        Me.TAB_Consumo.Controls.Add(Me.TXT_DS_Item)
        Me.TAB_Consumo.Controls.Add(Me.Label8)
        Me.TAB_Consumo.Controls.Add(Me.TXT_Qtd)
        Me.TAB_Consumo.Controls.Add(Me.Label9)
        Me.TAB_Consumo.Controls.Add(Me.TXT_VL_Unitario)
        Me.TAB_Consumo.Controls.Add(Me.Label10)
        Me.TAB_Consumo.Controls.Add(Me.TXT_VL_Total)
        Me.TAB_Consumo.Controls.Add(Me.Label7)
        Me.TAB_Consumo.Controls.Add(Me.Btn_IncluirItem)
        Me.TAB_Consumo.Controls.Add(Me.Btn_RetirarItem)
        Me.TAB_Consumo.Controls.Add(Me.DGV_Consumo)
        Me.TAB_Consumo.Location = New System.Drawing.Point(4, 25)
        Me.TAB_Consumo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TAB_Consumo.Name = "TAB_Consumo"
        Me.TAB_Consumo.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TAB_Consumo.Size = New System.Drawing.Size(1061, 349)
        Me.TAB_Consumo.TabIndex = 1
        Me.TAB_Consumo.Text = "Consumo"
        Me.TAB_Consumo.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label6.Location = New System.Drawing.Point(9, 14)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 17)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Produto"
        '
        'TXT_ID_Item
        '
        Me.TXT_ID_Item.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_ID_Item.Location = New System.Drawing.Point(105, 10)
        Me.TXT_ID_Item.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_ID_Item.Name = "TXT_ID_Item"
        Me.TXT_ID_Item.Size = New System.Drawing.Size(93, 23)
        Me.TXT_ID_Item.TabIndex = 14
        '
        'Btn_BuscarItem
        '
        Me.Btn_BuscarItem.BackColor = System.Drawing.Color.Transparent
        Me.Btn_BuscarItem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_BuscarItem.FlatAppearance.BorderSize = 0
        Me.Btn_BuscarItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_BuscarItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_BuscarItem.Image = CType(resources.GetObject("Btn_BuscarItem.Image"), System.Drawing.Image)
        Me.Btn_BuscarItem.Location = New System.Drawing.Point(203, 6)
        Me.Btn_BuscarItem.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_BuscarItem.Name = "Btn_BuscarItem"
        Me.Btn_BuscarItem.Size = New System.Drawing.Size(40, 36)
        Me.Btn_BuscarItem.TabIndex = 15
        Me.Btn_BuscarItem.TabStop = False
        Me.Btn_BuscarItem.UseVisualStyleBackColor = False
        '
        'TXT_DS_Item
        '
        Me.TXT_DS_Item.BackColor = System.Drawing.SystemColors.Info
        Me.TXT_DS_Item.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_DS_Item.Location = New System.Drawing.Point(275, 10)
        Me.TXT_DS_Item.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_DS_Item.Name = "TXT_DS_Item"
        Me.TXT_DS_Item.ReadOnly = True
        Me.TXT_DS_Item.Size = New System.Drawing.Size(487, 23)
        Me.TXT_DS_Item.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label8.Location = New System.Drawing.Point(9, 53)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 17)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Qtd"
        '
        'TXT_Qtd
        '
        Me.TXT_Qtd.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Qtd.Location = New System.Drawing.Point(105, 50)
        Me.TXT_Qtd.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_Qtd.Name = "TXT_Qtd"
        Me.TXT_Qtd.Size = New System.Drawing.Size(93, 23)
        Me.TXT_Qtd.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label9.Location = New System.Drawing.Point(210, 53)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 17)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Unitário"
        '
        'TXT_VL_Unitario
        '
        Me.TXT_VL_Unitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_VL_Unitario.Location = New System.Drawing.Point(275, 50)
        Me.TXT_VL_Unitario.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_VL_Unitario.Name = "TXT_VL_Unitario"
        Me.TXT_VL_Unitario.ReadOnly = True
        Me.TXT_VL_Unitario.Size = New System.Drawing.Size(104, 23)
        Me.TXT_VL_Unitario.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label10.Location = New System.Drawing.Point(389, 53)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 17)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Total"
        '
        'TXT_VL_Total
        '
        Me.TXT_VL_Total.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_VL_Total.Location = New System.Drawing.Point(437, 50)
        Me.TXT_VL_Total.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_VL_Total.Name = "TXT_VL_Total"
        Me.TXT_VL_Total.ReadOnly = True
        Me.TXT_VL_Total.Size = New System.Drawing.Size(116, 23)
        Me.TXT_VL_Total.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 17)
        Me.Label7.TabIndex = 19
        Me.Label7.Visible = False
        '
        'Btn_IncluirItem
        '
        Me.Btn_IncluirItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_IncluirItem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_IncluirItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_IncluirItem.Image = CType(resources.GetObject("Btn_IncluirItem.Image"), System.Drawing.Image)
        Me.Btn_IncluirItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_IncluirItem.Location = New System.Drawing.Point(770, 5)
        Me.Btn_IncluirItem.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_IncluirItem.Name = "Btn_IncluirItem"
        Me.Btn_IncluirItem.Size = New System.Drawing.Size(140, 37)
        Me.Btn_IncluirItem.TabIndex = 19
        Me.Btn_IncluirItem.Text = "Incluir (F2)"
        Me.Btn_IncluirItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_IncluirItem.UseVisualStyleBackColor = False
        '
        'Btn_RetirarItem
        '
        Me.Btn_RetirarItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_RetirarItem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_RetirarItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_RetirarItem.Image = CType(resources.GetObject("Btn_RetirarItem.Image"), System.Drawing.Image)
        Me.Btn_RetirarItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_RetirarItem.Location = New System.Drawing.Point(917, 5)
        Me.Btn_RetirarItem.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_RetirarItem.Name = "Btn_RetirarItem"
        Me.Btn_RetirarItem.Size = New System.Drawing.Size(140, 37)
        Me.Btn_RetirarItem.TabIndex = 20
        Me.Btn_RetirarItem.Text = "Retirar (F3)"
        Me.Btn_RetirarItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_RetirarItem.UseVisualStyleBackColor = False
        '
        'DGV_Consumo
        '
        Me.DGV_Consumo.AllowUserToAddRows = False
        Me.DGV_Consumo.AllowUserToDeleteRows = False
        Me.DGV_Consumo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Consumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.DGV_Consumo.Location = New System.Drawing.Point(7, 88)
        Me.DGV_Consumo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DGV_Consumo.MultiSelect = False
        Me.DGV_Consumo.Name = "DGV_Consumo"
        Me.DGV_Consumo.ReadOnly = True
        Me.DGV_Consumo.RowHeadersVisible = False
        Me.DGV_Consumo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Consumo.Size = New System.Drawing.Size(1050, 252)
        Me.DGV_Consumo.TabIndex = 21
        '
        'GB_Conta
        '
        Me.GB_Conta.Controls.Add(Me.LBL_Diarias)
        Me.GB_Conta.Controls.Add(Me.LBL_Consumo)
        Me.GB_Conta.Controls.Add(Me.LBL_Total)
        Me.GB_Conta.Controls.Add(Me.LBL_Recebido)
        Me.GB_Conta.Controls.Add(Me.LBL_Saldo)
        Me.GB_Conta.Controls.Add(Me.Btn_Receber)
        Me.GB_Conta.Controls.Add(Me.Btn_Imprimir)
        Me.GB_Conta.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.GB_Conta.Location = New System.Drawing.Point(1083, 173)
        Me.GB_Conta.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Conta.Name = "GB_Conta"
        Me.GB_Conta.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Conta.Size = New System.Drawing.Size(287, 378)
        Me.GB_Conta.TabIndex = 26
        Me.GB_Conta.TabStop = False
        Me.GB_Conta.Text = "Conta"
        '
        'LBL_Diarias
        '
        Me.LBL_Diarias.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_Diarias.Location = New System.Drawing.Point(14, 28)
        Me.LBL_Diarias.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Diarias.Name = "LBL_Diarias"
        Me.LBL_Diarias.Size = New System.Drawing.Size(264, 25)
        Me.LBL_Diarias.TabIndex = 0
        Me.LBL_Diarias.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_Consumo
        '
        Me.LBL_Consumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_Consumo.Location = New System.Drawing.Point(14, 62)
        Me.LBL_Consumo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Consumo.Name = "LBL_Consumo"
        Me.LBL_Consumo.Size = New System.Drawing.Size(264, 25)
        Me.LBL_Consumo.TabIndex = 1
        Me.LBL_Consumo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_Total
        '
        Me.LBL_Total.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_Total.Location = New System.Drawing.Point(14, 97)
        Me.LBL_Total.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Total.Name = "LBL_Total"
        Me.LBL_Total.Size = New System.Drawing.Size(264, 25)
        Me.LBL_Total.TabIndex = 2
        Me.LBL_Total.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_Recebido
        '
        Me.LBL_Recebido.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_Recebido.Location = New System.Drawing.Point(14, 132)
        Me.LBL_Recebido.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Recebido.Name = "LBL_Recebido"
        Me.LBL_Recebido.Size = New System.Drawing.Size(264, 25)
        Me.LBL_Recebido.TabIndex = 3
        Me.LBL_Recebido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_Saldo
        '
        Me.LBL_Saldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LBL_Saldo.Location = New System.Drawing.Point(14, 168)
        Me.LBL_Saldo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Saldo.Name = "LBL_Saldo"
        Me.LBL_Saldo.Size = New System.Drawing.Size(264, 30)
        Me.LBL_Saldo.TabIndex = 4
        Me.LBL_Saldo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_Receber
        '
        Me.Btn_Receber.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Receber.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Receber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Receber.Image = CType(resources.GetObject("Btn_Receber.Image"), System.Drawing.Image)
        Me.Btn_Receber.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Receber.Location = New System.Drawing.Point(14, 219)
        Me.Btn_Receber.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Receber.Name = "Btn_Receber"
        Me.Btn_Receber.Size = New System.Drawing.Size(128, 72)
        Me.Btn_Receber.TabIndex = 22
        Me.Btn_Receber.Text = "Receber (F5)"
        Me.Btn_Receber.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Receber.UseVisualStyleBackColor = False
        '
        'Btn_Imprimir
        '
        Me.Btn_Imprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Imprimir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Imprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Imprimir.Image = CType(resources.GetObject("Btn_Imprimir.Image"), System.Drawing.Image)
        Me.Btn_Imprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Imprimir.Location = New System.Drawing.Point(149, 219)
        Me.Btn_Imprimir.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Imprimir.Name = "Btn_Imprimir"
        Me.Btn_Imprimir.Size = New System.Drawing.Size(128, 72)
        Me.Btn_Imprimir.TabIndex = 23
        Me.Btn_Imprimir.Text = "Imprimir (F8)"
        Me.Btn_Imprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Imprimir.UseVisualStyleBackColor = False
        '
        'Btn_Voltar
        '
        Me.Btn_Voltar.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Voltar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Voltar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Voltar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Voltar.Image = CType(resources.GetObject("Btn_Voltar.Image"), System.Drawing.Image)
        Me.Btn_Voltar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Voltar.Location = New System.Drawing.Point(1236, 561)
        Me.Btn_Voltar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Voltar.Name = "Btn_Voltar"
        Me.Btn_Voltar.Size = New System.Drawing.Size(134, 72)
        Me.Btn_Voltar.TabIndex = 24
        Me.Btn_Voltar.Text = "Sair (ESC)"
        Me.Btn_Voltar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Voltar.UseVisualStyleBackColor = False
        '
        'Btn_Confirmar
        '
        Me.Btn_Confirmar.BackColor = System.Drawing.SystemColors.Info
        Me.Btn_Confirmar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Confirmar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Confirmar.Image = CType(resources.GetObject("Btn_Confirmar.Image"), System.Drawing.Image)
        Me.Btn_Confirmar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Confirmar.Location = New System.Drawing.Point(1054, 561)
        Me.Btn_Confirmar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Confirmar.Name = "Btn_Confirmar"
        Me.Btn_Confirmar.Size = New System.Drawing.Size(175, 72)
        Me.Btn_Confirmar.TabIndex = 25
        Me.Btn_Confirmar.Text = "Check-in (F4)"
        Me.Btn_Confirmar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Confirmar.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TXT_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 643)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1377, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 0
        '
        'TXT_Status
        '
        Me.TXT_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Status.Name = "TXT_Status"
        Me.TXT_Status.Size = New System.Drawing.Size(1360, 17)
        Me.TXT_Status.Spring = True
        Me.TXT_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_Hospd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btn_Voltar
        Me.ClientSize = New System.Drawing.Size(1377, 665)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Btn_Confirmar)
        Me.Controls.Add(Me.Btn_Voltar)
        Me.Controls.Add(Me.GB_Conta)
        Me.Controls.Add(Me.TAB_Hosp)
        Me.Controls.Add(Me.GB_Quarto)
        Me.Controls.Add(Me.Menu_Titulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.Menu_Titulo
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "Frm_Hospd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CYTERIA"
        Me.Menu_Titulo.ResumeLayout(False)
        Me.Menu_Titulo.PerformLayout()
        Me.GB_Quarto.ResumeLayout(False)
        Me.GB_Quarto.PerformLayout()
        Me.TAB_Hosp.ResumeLayout(False)
        Me.TAB_Hospedes.ResumeLayout(False)
        Me.TAB_Hospedes.PerformLayout()
        CType(Me.DGV_Hospedes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Consumo.ResumeLayout(False)
        Me.TAB_Consumo.PerformLayout()
        CType(Me.DGV_Consumo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Conta.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menu_Titulo As MenuStrip
    Friend WithEvents QuadroDeAvisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GB_Quarto As GroupBox
    Friend WithEvents LBL_Quarto As Label
    Friend WithEvents CHK_Banheiro As CheckBox
    Friend WithEvents CHK_ArCondicionado As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents MSK_Entrada As MaskedTextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents TXT_VL_Diaria As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents RB_Particular As RadioButton
    Friend WithEvents RB_Convenio As RadioButton
    Friend WithEvents CB_Convenio As ComboBox
    Friend WithEvents TAB_Hosp As TabControl
    Friend WithEvents TAB_Hospedes As TabPage
    Friend WithEvents Label3 As Label
    Friend WithEvents TXT_CPF As TextBox
    Friend WithEvents Btn_BuscarHospede As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents TXT_NM_Hospede As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TXT_Convenio As TextBox
    Friend WithEvents Btn_IncluirHospede As Button
    Friend WithEvents Btn_RetirarHospede As Button
    Friend WithEvents DGV_Hospedes As DataGridView
    Friend WithEvents TAB_Consumo As TabPage
    Friend WithEvents Label6 As Label
    Friend WithEvents TXT_ID_Item As TextBox
    Friend WithEvents Btn_BuscarItem As Button
    Friend WithEvents TXT_DS_Item As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents TXT_Qtd As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TXT_VL_Unitario As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TXT_VL_Total As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Btn_IncluirItem As Button
    Friend WithEvents Btn_RetirarItem As Button
    Friend WithEvents DGV_Consumo As DataGridView
    Friend WithEvents GB_Conta As GroupBox
    Friend WithEvents LBL_Diarias As Label
    Friend WithEvents LBL_Consumo As Label
    Friend WithEvents LBL_Total As Label
    Friend WithEvents LBL_Recebido As Label
    Friend WithEvents LBL_Saldo As Label
    Friend WithEvents Btn_Receber As Button
    Friend WithEvents Btn_Imprimir As Button
    Friend WithEvents Btn_Voltar As Button
    Friend WithEvents Btn_Confirmar As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
End Class
