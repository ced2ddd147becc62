<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_Menu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Menu))
        Me.Menu_Titulo = New System.Windows.Forms.MenuStrip()
        Me.QuadroDeAvisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LBL_TopoInfo = New System.Windows.Forms.ToolStripLabel()
        Me.GB_Quarto = New System.Windows.Forms.GroupBox()
        Me.L_Numero = New System.Windows.Forms.Label()
        Me.TXT_Numero = New System.Windows.Forms.TextBox()
        Me.Teclado1 = New CYTERIA.Ctl_Teclado()
        Me.GB_Filtros = New System.Windows.Forms.GroupBox()
        Me.RB_Todos = New System.Windows.Forms.RadioButton()
        Me.RB_Livre = New System.Windows.Forms.RadioButton()
        Me.RB_Ocupado = New System.Windows.Forms.RadioButton()
        Me.RB_Limpeza = New System.Windows.Forms.RadioButton()
        Me.RB_Manutencao = New System.Windows.Forms.RadioButton()
        Me.flpQuartos = New System.Windows.Forms.FlowLayoutPanel()
        Me.Pnl_Loja = New System.Windows.Forms.Panel()
        Me.LBL_Loja = New System.Windows.Forms.Label()
        Me.flpComandas = New System.Windows.Forms.FlowLayoutPanel()
        Me.Btn_LojaAbrir = New System.Windows.Forms.Button()
        Me.Btn_LojaReceber = New System.Windows.Forms.Button()
        Me.Btn_LojaCancela = New System.Windows.Forms.Button()
        Me.Btn_LojaTroca = New System.Windows.Forms.Button()
        Me.Btn_LojaFichas = New System.Windows.Forms.Button()
        Me.Btn_LojaDelivery = New System.Windows.Forms.Button()
        Me.Btn_Sair = New System.Windows.Forms.Button()
        Me.Btn_ConsPreco = New System.Windows.Forms.Button()
        Me.Btn_Sangria = New System.Windows.Forms.Button()
        Me.Btn_MovCx = New System.Windows.Forms.Button()
        Me.Btn_Caixa = New System.Windows.Forms.Button()
        Me.Btn_Hospede = New System.Windows.Forms.Button()
        Me.Btn_FManut = New System.Windows.Forms.Button()
        Me.Btn_InManut = New System.Windows.Forms.Button()
        Me.Btn_Limp = New System.Windows.Forms.Button()
        Me.Btn_Checkin = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSS_Ajuda = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSS_Resumo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Menu_Titulo.SuspendLayout()
        Me.GB_Quarto.SuspendLayout()
        Me.GB_Filtros.SuspendLayout()
        Me.Pnl_Loja.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menu_Titulo
        '
        Me.Menu_Titulo.AutoSize = False
        Me.Menu_Titulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(22, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Menu_Titulo.Dock = System.Windows.Forms.DockStyle.None
        Me.Menu_Titulo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuadroDeAvisosToolStripMenuItem, Me.LBL_TopoInfo})
        Me.Menu_Titulo.Location = New System.Drawing.Point(0, 0)
        Me.Menu_Titulo.Name = "Menu_Titulo"
        Me.Menu_Titulo.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.Menu_Titulo.Size = New System.Drawing.Size(1540, 38)
        Me.Menu_Titulo.TabIndex = 26
        '
        'QuadroDeAvisosToolStripMenuItem
        '
        Me.QuadroDeAvisosToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.QuadroDeAvisosToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.QuadroDeAvisosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        Me.QuadroDeAvisosToolStripMenuItem.Size = New System.Drawing.Size(134, 34)
        Me.QuadroDeAvisosToolStripMenuItem.Text = " Atendimento"
        '
        'LBL_TopoInfo
        '
        Me.LBL_TopoInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LBL_TopoInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_TopoInfo.ForeColor = System.Drawing.Color.White
        Me.LBL_TopoInfo.Name = "LBL_TopoInfo"
        Me.LBL_TopoInfo.Size = New System.Drawing.Size(0, 31)
        '
        'GB_Quarto
        '
        Me.GB_Quarto.Controls.Add(Me.L_Numero)
        Me.GB_Quarto.Controls.Add(Me.TXT_Numero)
        Me.GB_Quarto.Controls.Add(Me.Teclado1)
        Me.GB_Quarto.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.GB_Quarto.Location = New System.Drawing.Point(7, 48)
        Me.GB_Quarto.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Quarto.Name = "GB_Quarto"
        Me.GB_Quarto.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Quarto.Size = New System.Drawing.Size(247, 74)
        Me.GB_Quarto.TabIndex = 25
        Me.GB_Quarto.TabStop = False
        Me.GB_Quarto.Text = "Quarto"
        '
        'L_Numero
        '
        Me.L_Numero.AutoSize = True
        Me.L_Numero.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.L_Numero.Location = New System.Drawing.Point(12, 31)
        Me.L_Numero.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_Numero.Name = "L_Numero"
        Me.L_Numero.Size = New System.Drawing.Size(88, 17)
        Me.L_Numero.TabIndex = 0
        Me.L_Numero.Text = "Nº do quarto"
        '
        'TXT_Numero
        '
        Me.TXT_Numero.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Numero.Location = New System.Drawing.Point(117, 28)
        Me.TXT_Numero.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_Numero.Name = "TXT_Numero"
        Me.TXT_Numero.Size = New System.Drawing.Size(116, 23)
        Me.TXT_Numero.TabIndex = 0
        '
        'Teclado1
        '
        Me.Teclado1.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.Teclado1.Location = New System.Drawing.Point(12, 65)
        Me.Teclado1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Teclado1.Name = "Teclado1"
        Me.Teclado1.Size = New System.Drawing.Size(224, 231)
        Me.Teclado1.TabIndex = 1
        Me.Teclado1.Visible = False
        '
        'GB_Filtros
        '
        Me.GB_Filtros.Controls.Add(Me.RB_Todos)
        Me.GB_Filtros.Controls.Add(Me.RB_Livre)
        Me.GB_Filtros.Controls.Add(Me.RB_Ocupado)
        Me.GB_Filtros.Controls.Add(Me.RB_Limpeza)
        Me.GB_Filtros.Controls.Add(Me.RB_Manutencao)
        Me.GB_Filtros.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.GB_Filtros.Location = New System.Drawing.Point(7, 132)
        Me.GB_Filtros.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Filtros.Name = "GB_Filtros"
        Me.GB_Filtros.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Filtros.Size = New System.Drawing.Size(247, 194)
        Me.GB_Filtros.TabIndex = 24
        Me.GB_Filtros.TabStop = False
        Me.GB_Filtros.Text = "Filtrar por"
        '
        'RB_Todos
        '
        Me.RB_Todos.AutoSize = True
        Me.RB_Todos.Checked = True
        Me.RB_Todos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RB_Todos.Location = New System.Drawing.Point(14, 28)
        Me.RB_Todos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RB_Todos.Name = "RB_Todos"
        Me.RB_Todos.Size = New System.Drawing.Size(66, 21)
        Me.RB_Todos.TabIndex = 1
        Me.RB_Todos.TabStop = True
        Me.RB_Todos.Text = "Todos"
        Me.RB_Todos.UseVisualStyleBackColor = True
        '
        'RB_Livre
        '
        Me.RB_Livre.AutoSize = True
        Me.RB_Livre.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RB_Livre.Location = New System.Drawing.Point(14, 60)
        Me.RB_Livre.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RB_Livre.Name = "RB_Livre"
        Me.RB_Livre.Size = New System.Drawing.Size(64, 21)
        Me.RB_Livre.TabIndex = 2
        Me.RB_Livre.Text = "Livres"
        Me.RB_Livre.UseVisualStyleBackColor = True
        '
        'RB_Ocupado
        '
        Me.RB_Ocupado.AutoSize = True
        Me.RB_Ocupado.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RB_Ocupado.Location = New System.Drawing.Point(14, 92)
        Me.RB_Ocupado.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RB_Ocupado.Name = "RB_Ocupado"
        Me.RB_Ocupado.Size = New System.Drawing.Size(91, 21)
        Me.RB_Ocupado.TabIndex = 3
        Me.RB_Ocupado.Text = "Ocupados"
        Me.RB_Ocupado.UseVisualStyleBackColor = True
        '
        'RB_Limpeza
        '
        Me.RB_Limpeza.AutoSize = True
        Me.RB_Limpeza.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RB_Limpeza.Location = New System.Drawing.Point(14, 125)
        Me.RB_Limpeza.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RB_Limpeza.Name = "RB_Limpeza"
        Me.RB_Limpeza.Size = New System.Drawing.Size(79, 21)
        Me.RB_Limpeza.TabIndex = 4
        Me.RB_Limpeza.Text = "Limpeza"
        Me.RB_Limpeza.UseVisualStyleBackColor = True
        '
        'RB_Manutencao
        '
        Me.RB_Manutencao.AutoSize = True
        Me.RB_Manutencao.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.RB_Manutencao.Location = New System.Drawing.Point(14, 157)
        Me.RB_Manutencao.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RB_Manutencao.Name = "RB_Manutencao"
        Me.RB_Manutencao.Size = New System.Drawing.Size(104, 21)
        Me.RB_Manutencao.TabIndex = 5
        Me.RB_Manutencao.Text = "Manutenção"
        Me.RB_Manutencao.UseVisualStyleBackColor = True
        '
        'flpQuartos
        '
        Me.flpQuartos.AutoScroll = True
        Me.flpQuartos.BackColor = System.Drawing.Color.White
        Me.flpQuartos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flpQuartos.Location = New System.Drawing.Point(264, 55)
        Me.flpQuartos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.flpQuartos.Name = "flpQuartos"
        Me.flpQuartos.Size = New System.Drawing.Size(1269, 524)
        Me.flpQuartos.TabIndex = 23
        '
        'Pnl_Loja
        '
        Me.Pnl_Loja.BackColor = System.Drawing.Color.White
        Me.Pnl_Loja.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pnl_Loja.Controls.Add(Me.LBL_Loja)
        Me.Pnl_Loja.Controls.Add(Me.flpComandas)
        Me.Pnl_Loja.Controls.Add(Me.Btn_LojaAbrir)
        Me.Pnl_Loja.Controls.Add(Me.Btn_LojaReceber)
        Me.Pnl_Loja.Controls.Add(Me.Btn_LojaCancela)
        Me.Pnl_Loja.Controls.Add(Me.Btn_LojaTroca)
        Me.Pnl_Loja.Controls.Add(Me.Btn_LojaFichas)
        Me.Pnl_Loja.Controls.Add(Me.Btn_LojaDelivery)
        Me.Pnl_Loja.Location = New System.Drawing.Point(264, 55)
        Me.Pnl_Loja.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Pnl_Loja.Name = "Pnl_Loja"
        Me.Pnl_Loja.Size = New System.Drawing.Size(1269, 524)
        Me.Pnl_Loja.TabIndex = 22
        Me.Pnl_Loja.Visible = False
        '
        'LBL_Loja
        '
        Me.LBL_Loja.AutoSize = True
        Me.LBL_Loja.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LBL_Loja.ForeColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.LBL_Loja.Location = New System.Drawing.Point(12, 12)
        Me.LBL_Loja.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Loja.Name = "LBL_Loja"
        Me.LBL_Loja.Size = New System.Drawing.Size(356, 17)
        Me.LBL_Loja.TabIndex = 0
        Me.LBL_Loja.Text = "COMANDAS / MESAS - EM DESENVOLVIMENTO"
        '
        'flpComandas
        '
        Me.flpComandas.AutoScroll = True
        Me.flpComandas.Location = New System.Drawing.Point(7, 42)
        Me.flpComandas.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.flpComandas.Name = "flpComandas"
        Me.flpComandas.Size = New System.Drawing.Size(1253, 381)
        Me.flpComandas.TabIndex = 1
        '
        'Btn_LojaAbrir
        '
        Me.Btn_LojaAbrir.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_LojaAbrir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_LojaAbrir.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_LojaAbrir.Image = CType(resources.GetObject("Btn_LojaAbrir.Image"), System.Drawing.Image)
        Me.Btn_LojaAbrir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_LojaAbrir.Location = New System.Drawing.Point(7, 438)
        Me.Btn_LojaAbrir.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_LojaAbrir.Name = "Btn_LojaAbrir"
        Me.Btn_LojaAbrir.Size = New System.Drawing.Size(134, 72)
        Me.Btn_LojaAbrir.TabIndex = 6
        Me.Btn_LojaAbrir.Text = "Abrir (F1)"
        Me.Btn_LojaAbrir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_LojaAbrir.UseVisualStyleBackColor = False
        '
        'Btn_LojaReceber
        '
        Me.Btn_LojaReceber.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_LojaReceber.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_LojaReceber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_LojaReceber.Image = CType(resources.GetObject("Btn_LojaReceber.Image"), System.Drawing.Image)
        Me.Btn_LojaReceber.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_LojaReceber.Location = New System.Drawing.Point(148, 438)
        Me.Btn_LojaReceber.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_LojaReceber.Name = "Btn_LojaReceber"
        Me.Btn_LojaReceber.Size = New System.Drawing.Size(134, 72)
        Me.Btn_LojaReceber.TabIndex = 7
        Me.Btn_LojaReceber.Text = "Receber (F2)"
        Me.Btn_LojaReceber.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_LojaReceber.UseVisualStyleBackColor = False
        '
        'Btn_LojaCancela
        '
        Me.Btn_LojaCancela.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_LojaCancela.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_LojaCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_LojaCancela.Image = CType(resources.GetObject("Btn_LojaCancela.Image"), System.Drawing.Image)
        Me.Btn_LojaCancela.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_LojaCancela.Location = New System.Drawing.Point(289, 438)
        Me.Btn_LojaCancela.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_LojaCancela.Name = "Btn_LojaCancela"
        Me.Btn_LojaCancela.Size = New System.Drawing.Size(134, 72)
        Me.Btn_LojaCancela.TabIndex = 8
        Me.Btn_LojaCancela.Text = "Cancelar (F3)"
        Me.Btn_LojaCancela.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_LojaCancela.UseVisualStyleBackColor = False
        '
        'Btn_LojaTroca
        '
        Me.Btn_LojaTroca.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_LojaTroca.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_LojaTroca.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_LojaTroca.Image = CType(resources.GetObject("Btn_LojaTroca.Image"), System.Drawing.Image)
        Me.Btn_LojaTroca.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_LojaTroca.Location = New System.Drawing.Point(430, 438)
        Me.Btn_LojaTroca.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_LojaTroca.Name = "Btn_LojaTroca"
        Me.Btn_LojaTroca.Size = New System.Drawing.Size(134, 72)
        Me.Btn_LojaTroca.TabIndex = 9
        Me.Btn_LojaTroca.Text = "Troca (F4)"
        Me.Btn_LojaTroca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_LojaTroca.UseVisualStyleBackColor = False
        '
        'Btn_LojaFichas
        '
        Me.Btn_LojaFichas.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_LojaFichas.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_LojaFichas.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_LojaFichas.Image = CType(resources.GetObject("Btn_LojaFichas.Image"), System.Drawing.Image)
        Me.Btn_LojaFichas.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_LojaFichas.Location = New System.Drawing.Point(572, 438)
        Me.Btn_LojaFichas.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_LojaFichas.Name = "Btn_LojaFichas"
        Me.Btn_LojaFichas.Size = New System.Drawing.Size(134, 72)
        Me.Btn_LojaFichas.TabIndex = 10
        Me.Btn_LojaFichas.Text = "Fichas (F5)"
        Me.Btn_LojaFichas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_LojaFichas.UseVisualStyleBackColor = False
        '
        'Btn_LojaDelivery
        '
        Me.Btn_LojaDelivery.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_LojaDelivery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_LojaDelivery.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_LojaDelivery.Image = CType(resources.GetObject("Btn_LojaDelivery.Image"), System.Drawing.Image)
        Me.Btn_LojaDelivery.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_LojaDelivery.Location = New System.Drawing.Point(713, 438)
        Me.Btn_LojaDelivery.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_LojaDelivery.Name = "Btn_LojaDelivery"
        Me.Btn_LojaDelivery.Size = New System.Drawing.Size(134, 72)
        Me.Btn_LojaDelivery.TabIndex = 11
        Me.Btn_LojaDelivery.Text = "Delivery (F6)"
        Me.Btn_LojaDelivery.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_LojaDelivery.UseVisualStyleBackColor = False
        '
        'Btn_Sair
        '
        Me.Btn_Sair.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Sair.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Sair.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Sair.Image = CType(resources.GetObject("Btn_Sair.Image"), System.Drawing.Image)
        Me.Btn_Sair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Sair.Location = New System.Drawing.Point(1405, 588)
        Me.Btn_Sair.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Sair.Name = "Btn_Sair"
        Me.Btn_Sair.Size = New System.Drawing.Size(128, 72)
        Me.Btn_Sair.TabIndex = 12
        Me.Btn_Sair.Text = "Sair (ESC)"
        Me.Btn_Sair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Sair.UseVisualStyleBackColor = False
        '
        'Btn_ConsPreco
        '
        Me.Btn_ConsPreco.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_ConsPreco.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_ConsPreco.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_ConsPreco.Image = CType(resources.GetObject("Btn_ConsPreco.Image"), System.Drawing.Image)
        Me.Btn_ConsPreco.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_ConsPreco.Location = New System.Drawing.Point(1264, 588)
        Me.Btn_ConsPreco.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_ConsPreco.Name = "Btn_ConsPreco"
        Me.Btn_ConsPreco.Size = New System.Drawing.Size(134, 72)
        Me.Btn_ConsPreco.TabIndex = 13
        Me.Btn_ConsPreco.Text = "Preço (F10)"
        Me.Btn_ConsPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_ConsPreco.UseVisualStyleBackColor = False
        '
        'Btn_Sangria
        '
        Me.Btn_Sangria.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Sangria.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Sangria.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Sangria.Image = CType(resources.GetObject("Btn_Sangria.Image"), System.Drawing.Image)
        Me.Btn_Sangria.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Sangria.Location = New System.Drawing.Point(1122, 588)
        Me.Btn_Sangria.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Sangria.Name = "Btn_Sangria"
        Me.Btn_Sangria.Size = New System.Drawing.Size(134, 72)
        Me.Btn_Sangria.TabIndex = 14
        Me.Btn_Sangria.Text = "Sangria (F9)"
        Me.Btn_Sangria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Sangria.UseVisualStyleBackColor = False
        '
        'Btn_MovCx
        '
        Me.Btn_MovCx.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_MovCx.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_MovCx.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_MovCx.Image = CType(resources.GetObject("Btn_MovCx.Image"), System.Drawing.Image)
        Me.Btn_MovCx.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_MovCx.Location = New System.Drawing.Point(975, 588)
        Me.Btn_MovCx.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_MovCx.Name = "Btn_MovCx"
        Me.Btn_MovCx.Size = New System.Drawing.Size(140, 72)
        Me.Btn_MovCx.TabIndex = 15
        Me.Btn_MovCx.Text = "Movimento (F8)"
        Me.Btn_MovCx.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_MovCx.UseVisualStyleBackColor = False
        '
        'Btn_Caixa
        '
        Me.Btn_Caixa.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Caixa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Caixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Caixa.Image = CType(resources.GetObject("Btn_Caixa.Image"), System.Drawing.Image)
        Me.Btn_Caixa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Caixa.Location = New System.Drawing.Point(817, 588)
        Me.Btn_Caixa.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Caixa.Name = "Btn_Caixa"
        Me.Btn_Caixa.Size = New System.Drawing.Size(152, 72)
        Me.Btn_Caixa.TabIndex = 16
        Me.Btn_Caixa.Text = "Fechar Caixa (F7)"
        Me.Btn_Caixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Caixa.UseVisualStyleBackColor = False
        '
        'Btn_Hospede
        '
        Me.Btn_Hospede.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Hospede.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Hospede.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Hospede.Image = CType(resources.GetObject("Btn_Hospede.Image"), System.Drawing.Image)
        Me.Btn_Hospede.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Hospede.Location = New System.Drawing.Point(676, 588)
        Me.Btn_Hospede.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Hospede.Name = "Btn_Hospede"
        Me.Btn_Hospede.Size = New System.Drawing.Size(134, 72)
        Me.Btn_Hospede.TabIndex = 17
        Me.Btn_Hospede.Text = "Hóspedes (F6)"
        Me.Btn_Hospede.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Hospede.UseVisualStyleBackColor = False
        '
        'Btn_FManut
        '
        Me.Btn_FManut.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_FManut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_FManut.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_FManut.Image = CType(resources.GetObject("Btn_FManut.Image"), System.Drawing.Image)
        Me.Btn_FManut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_FManut.Location = New System.Drawing.Point(523, 588)
        Me.Btn_FManut.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_FManut.Name = "Btn_FManut"
        Me.Btn_FManut.Size = New System.Drawing.Size(146, 72)
        Me.Btn_FManut.TabIndex = 18
        Me.Btn_FManut.Text = "Fim Manut. (F4)"
        Me.Btn_FManut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_FManut.UseVisualStyleBackColor = False
        '
        'Btn_InManut
        '
        Me.Btn_InManut.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_InManut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_InManut.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_InManut.Image = CType(resources.GetObject("Btn_InManut.Image"), System.Drawing.Image)
        Me.Btn_InManut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_InManut.Location = New System.Drawing.Point(370, 588)
        Me.Btn_InManut.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_InManut.Name = "Btn_InManut"
        Me.Btn_InManut.Size = New System.Drawing.Size(146, 72)
        Me.Btn_InManut.TabIndex = 19
        Me.Btn_InManut.Text = "Manutenção (F3)"
        Me.Btn_InManut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_InManut.UseVisualStyleBackColor = False
        '
        'Btn_Limp
        '
        Me.Btn_Limp.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Limp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Limp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Limp.Image = CType(resources.GetObject("Btn_Limp.Image"), System.Drawing.Image)
        Me.Btn_Limp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Limp.Location = New System.Drawing.Point(229, 588)
        Me.Btn_Limp.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Limp.Name = "Btn_Limp"
        Me.Btn_Limp.Size = New System.Drawing.Size(134, 72)
        Me.Btn_Limp.TabIndex = 20
        Me.Btn_Limp.Text = "Limpeza (F2)"
        Me.Btn_Limp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Limp.UseVisualStyleBackColor = False
        '
        'Btn_Checkin
        '
        Me.Btn_Checkin.BackColor = System.Drawing.SystemColors.Info
        Me.Btn_Checkin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Checkin.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Checkin.Image = CType(resources.GetObject("Btn_Checkin.Image"), System.Drawing.Image)
        Me.Btn_Checkin.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Checkin.Location = New System.Drawing.Point(12, 588)
        Me.Btn_Checkin.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Checkin.Name = "Btn_Checkin"
        Me.Btn_Checkin.Size = New System.Drawing.Size(210, 72)
        Me.Btn_Checkin.TabIndex = 21
        Me.Btn_Checkin.Text = "Ver Conta / Check-out (F1)"
        Me.Btn_Checkin.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Checkin.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSS_Ajuda, Me.TSS_Resumo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 689)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1540, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 0
        '
        'TSS_Ajuda
        '
        Me.TSS_Ajuda.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TSS_Ajuda.Name = "TSS_Ajuda"
        Me.TSS_Ajuda.Size = New System.Drawing.Size(1523, 17)
        Me.TSS_Ajuda.Spring = True
        Me.TSS_Ajuda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TSS_Resumo
        '
        Me.TSS_Resumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TSS_Resumo.Name = "TSS_Resumo"
        Me.TSS_Resumo.Size = New System.Drawing.Size(0, 17)
        Me.TSS_Resumo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_Menu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1540, 711)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Btn_Checkin)
        Me.Controls.Add(Me.Btn_Limp)
        Me.Controls.Add(Me.Btn_InManut)
        Me.Controls.Add(Me.Btn_FManut)
        Me.Controls.Add(Me.Btn_Hospede)
        Me.Controls.Add(Me.Btn_Caixa)
        Me.Controls.Add(Me.Btn_MovCx)
        Me.Controls.Add(Me.Btn_Sangria)
        Me.Controls.Add(Me.Btn_ConsPreco)
        Me.Controls.Add(Me.Btn_Sair)
        Me.Controls.Add(Me.Pnl_Loja)
        Me.Controls.Add(Me.flpQuartos)
        Me.Controls.Add(Me.GB_Filtros)
        Me.Controls.Add(Me.GB_Quarto)
        Me.Controls.Add(Me.Menu_Titulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.Menu_Titulo
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "Frm_Menu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CYTERIA"
        Me.Menu_Titulo.ResumeLayout(False)
        Me.Menu_Titulo.PerformLayout()
        Me.GB_Quarto.ResumeLayout(False)
        Me.GB_Quarto.PerformLayout()
        Me.GB_Filtros.ResumeLayout(False)
        Me.GB_Filtros.PerformLayout()
        Me.Pnl_Loja.ResumeLayout(False)
        Me.Pnl_Loja.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menu_Titulo As MenuStrip
    Friend WithEvents QuadroDeAvisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LBL_TopoInfo As ToolStripLabel
    Friend WithEvents GB_Quarto As GroupBox
    Friend WithEvents L_Numero As Label
    Friend WithEvents TXT_Numero As TextBox
    Friend WithEvents Teclado1 As Ctl_Teclado
    Friend WithEvents GB_Filtros As GroupBox
    Friend WithEvents RB_Todos As RadioButton
    Friend WithEvents RB_Livre As RadioButton
    Friend WithEvents RB_Ocupado As RadioButton
    Friend WithEvents RB_Limpeza As RadioButton
    Friend WithEvents RB_Manutencao As RadioButton
    Friend WithEvents flpQuartos As FlowLayoutPanel
    Friend WithEvents Pnl_Loja As Panel
    Friend WithEvents LBL_Loja As Label
    Friend WithEvents flpComandas As FlowLayoutPanel
    Friend WithEvents Btn_LojaAbrir As Button
    Friend WithEvents Btn_LojaReceber As Button
    Friend WithEvents Btn_LojaCancela As Button
    Friend WithEvents Btn_LojaTroca As Button
    Friend WithEvents Btn_LojaFichas As Button
    Friend WithEvents Btn_LojaDelivery As Button
    Friend WithEvents Btn_Sair As Button
    Friend WithEvents Btn_ConsPreco As Button
    Friend WithEvents Btn_Sangria As Button
    Friend WithEvents Btn_MovCx As Button
    Friend WithEvents Btn_Caixa As Button
    Friend WithEvents Btn_Hospede As Button
    Friend WithEvents Btn_FManut As Button
    Friend WithEvents Btn_InManut As Button
    Friend WithEvents Btn_Limp As Button
    Friend WithEvents Btn_Checkin As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TSS_Ajuda As ToolStripStatusLabel
    Friend WithEvents TSS_Resumo As ToolStripStatusLabel
End Class
