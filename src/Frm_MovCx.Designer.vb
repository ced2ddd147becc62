<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_MovCx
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_MovCx))
        Menu_Titulo = New MenuStrip()
        QuadroDeAvisosToolStripMenuItem = New ToolStripMenuItem()
        GB_Caixa = New GroupBox()
        L_Terminal = New Label()
        LBL_Terminal = New TextBox()
        L_Abertura = New Label()
        LBL_Abertura = New TextBox()
        L_Usuario = New Label()
        LBL_Usuario = New TextBox()
        DGV_Mov = New DataGridView()
        LBL_Totais = New Label()
        Btn_Voltar = New Button()
        Btn_Imprimir = New Button()
        Btn_Estornar = New Button()
        StatusStrip1 = New StatusStrip()
        TXT_Status = New ToolStripStatusLabel()
        Menu_Titulo.SuspendLayout()
        GB_Caixa.SuspendLayout()
        CType(DGV_Mov, ComponentModel.ISupportInitialize).BeginInit()
        StatusStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Menu_Titulo
        ' 
        Menu_Titulo.AutoSize = False
        Menu_Titulo.BackColor = Color.FromArgb(CByte(37), CByte(22), CByte(171))
        Menu_Titulo.Dock = DockStyle.None
        Menu_Titulo.Items.AddRange(New ToolStripItem() {QuadroDeAvisosToolStripMenuItem})
        Menu_Titulo.Location = New Point(0, 0)
        Menu_Titulo.Name = "Menu_Titulo"
        Menu_Titulo.Padding = New Padding(7, 2, 0, 2)
        Menu_Titulo.Size = New Size(1167, 38)
        Menu_Titulo.TabIndex = 9
        ' 
        ' QuadroDeAvisosToolStripMenuItem
        ' 
        QuadroDeAvisosToolStripMenuItem.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold)
        QuadroDeAvisosToolStripMenuItem.ForeColor = Color.White
        QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), Image)
        QuadroDeAvisosToolStripMenuItem.ImageScaling = ToolStripItemImageScaling.None
        QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        QuadroDeAvisosToolStripMenuItem.Size = New Size(188, 34)
        QuadroDeAvisosToolStripMenuItem.Text = " Movimento do Caixa"
        ' 
        ' GB_Caixa
        ' 
        GB_Caixa.Controls.Add(L_Terminal)
        GB_Caixa.Controls.Add(LBL_Terminal)
        GB_Caixa.Controls.Add(L_Abertura)
        GB_Caixa.Controls.Add(LBL_Abertura)
        GB_Caixa.Controls.Add(L_Usuario)
        GB_Caixa.Controls.Add(LBL_Usuario)
        GB_Caixa.Font = New Font("Microsoft Sans Serif", 10F)
        GB_Caixa.Location = New Point(7, 48)
        GB_Caixa.Margin = New Padding(4, 3, 4, 3)
        GB_Caixa.Name = "GB_Caixa"
        GB_Caixa.Padding = New Padding(4, 3, 4, 3)
        GB_Caixa.Size = New Size(1153, 72)
        GB_Caixa.TabIndex = 8
        GB_Caixa.TabStop = False
        GB_Caixa.Text = "Caixa"
        ' 
        ' L_Terminal
        ' 
        L_Terminal.AutoSize = True
        L_Terminal.Font = New Font("Microsoft Sans Serif", 10F)
        L_Terminal.Location = New Point(14, 31)
        L_Terminal.Margin = New Padding(4, 0, 4, 0)
        L_Terminal.Name = "L_Terminal"
        L_Terminal.Size = New Size(63, 17)
        L_Terminal.TabIndex = 0
        L_Terminal.Text = "Terminal"
        ' 
        ' LBL_Terminal
        ' 
        LBL_Terminal.Font = New Font("Microsoft Sans Serif", 10F)
        LBL_Terminal.Location = New Point(85, 28)
        LBL_Terminal.Margin = New Padding(4, 3, 4, 3)
        LBL_Terminal.Name = "LBL_Terminal"
        LBL_Terminal.ReadOnly = True
        LBL_Terminal.Size = New Size(256, 23)
        LBL_Terminal.TabIndex = 0
        ' 
        ' L_Abertura
        ' 
        L_Abertura.AutoSize = True
        L_Abertura.Font = New Font("Microsoft Sans Serif", 10F)
        L_Abertura.Location = New Point(349, 31)
        L_Abertura.Margin = New Padding(4, 0, 4, 0)
        L_Abertura.Name = "L_Abertura"
        L_Abertura.Size = New Size(73, 17)
        L_Abertura.TabIndex = 1
        L_Abertura.Text = "Aberto em"
        ' 
        ' LBL_Abertura
        ' 
        LBL_Abertura.Font = New Font("Microsoft Sans Serif", 10F)
        LBL_Abertura.Location = New Point(430, 28)
        LBL_Abertura.Margin = New Padding(4, 3, 4, 3)
        LBL_Abertura.Name = "LBL_Abertura"
        LBL_Abertura.ReadOnly = True
        LBL_Abertura.Size = New Size(163, 23)
        LBL_Abertura.TabIndex = 1
        ' 
        ' L_Usuario
        ' 
        L_Usuario.AutoSize = True
        L_Usuario.Font = New Font("Microsoft Sans Serif", 10F)
        L_Usuario.Location = New Point(601, 31)
        L_Usuario.Margin = New Padding(4, 0, 4, 0)
        L_Usuario.Name = "L_Usuario"
        L_Usuario.Size = New Size(75, 17)
        L_Usuario.TabIndex = 2
        L_Usuario.Text = "Aberto por"
        ' 
        ' LBL_Usuario
        ' 
        LBL_Usuario.Font = New Font("Microsoft Sans Serif", 10F)
        LBL_Usuario.Location = New Point(684, 28)
        LBL_Usuario.Margin = New Padding(4, 3, 4, 3)
        LBL_Usuario.Name = "LBL_Usuario"
        LBL_Usuario.ReadOnly = True
        LBL_Usuario.Size = New Size(461, 23)
        LBL_Usuario.TabIndex = 2
        ' 
        ' DGV_Mov
        ' 
        DGV_Mov.AllowUserToAddRows = False
        DGV_Mov.AllowUserToDeleteRows = False
        DGV_Mov.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DGV_Mov.Font = New Font("Microsoft Sans Serif", 10F)
        DGV_Mov.Location = New Point(7, 129)
        DGV_Mov.Margin = New Padding(4, 3, 4, 3)
        DGV_Mov.MultiSelect = False
        DGV_Mov.Name = "DGV_Mov"
        DGV_Mov.ReadOnly = True
        DGV_Mov.RowHeadersVisible = False
        DGV_Mov.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DGV_Mov.Size = New Size(1153, 346)
        DGV_Mov.TabIndex = 3
        ' 
        ' LBL_Totais
        ' 
        LBL_Totais.Font = New Font("Microsoft Sans Serif", 10F, FontStyle.Bold)
        LBL_Totais.ForeColor = Color.DarkGreen
        LBL_Totais.Location = New Point(7, 480)
        LBL_Totais.Margin = New Padding(4, 0, 4, 0)
        LBL_Totais.Name = "LBL_Totais"
        LBL_Totais.Size = New Size(1153, 28)
        LBL_Totais.TabIndex = 7
        LBL_Totais.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Btn_Voltar
        ' 
        Btn_Voltar.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_Voltar.Cursor = Cursors.Hand
        Btn_Voltar.DialogResult = DialogResult.Cancel
        Btn_Voltar.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_Voltar.Image = CType(resources.GetObject("Btn_Voltar.Image"), Image)
        Btn_Voltar.ImageAlign = ContentAlignment.TopCenter
        Btn_Voltar.Location = New Point(1026, 515)
        Btn_Voltar.Margin = New Padding(4, 3, 4, 3)
        Btn_Voltar.Name = "Btn_Voltar"
        Btn_Voltar.Size = New Size(134, 72)
        Btn_Voltar.TabIndex = 4
        Btn_Voltar.Text = "Sair (ESC)"
        Btn_Voltar.TextAlign = ContentAlignment.BottomCenter
        Btn_Voltar.UseVisualStyleBackColor = False
        ' 
        ' Btn_Imprimir
        ' 
        Btn_Imprimir.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_Imprimir.Cursor = Cursors.Hand
        Btn_Imprimir.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_Imprimir.Image = CType(resources.GetObject("Btn_Imprimir.Image"), Image)
        Btn_Imprimir.ImageAlign = ContentAlignment.TopCenter
        Btn_Imprimir.Location = New Point(878, 515)
        Btn_Imprimir.Margin = New Padding(4, 3, 4, 3)
        Btn_Imprimir.Name = "Btn_Imprimir"
        Btn_Imprimir.Size = New Size(140, 72)
        Btn_Imprimir.TabIndex = 5
        Btn_Imprimir.Text = "Imprimir (F8)"
        Btn_Imprimir.TextAlign = ContentAlignment.BottomCenter
        Btn_Imprimir.UseVisualStyleBackColor = False
        ' 
        ' Btn_Estornar
        ' 
        Btn_Estornar.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_Estornar.Cursor = Cursors.Hand
        Btn_Estornar.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_Estornar.Image = CType(resources.GetObject("Btn_Estornar.Image"), Image)
        Btn_Estornar.ImageAlign = ContentAlignment.TopCenter
        Btn_Estornar.Location = New Point(732, 515)
        Btn_Estornar.Margin = New Padding(4, 3, 4, 3)
        Btn_Estornar.Name = "Btn_Estornar"
        Btn_Estornar.Size = New Size(140, 72)
        Btn_Estornar.TabIndex = 6
        Btn_Estornar.Text = "Estornar (F4)"
        Btn_Estornar.TextAlign = ContentAlignment.BottomCenter
        Btn_Estornar.UseVisualStyleBackColor = False
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Items.AddRange(New ToolStripItem() {TXT_Status})
        StatusStrip1.Location = New Point(0, 596)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Padding = New Padding(1, 0, 16, 0)
        StatusStrip1.Size = New Size(1167, 22)
        StatusStrip1.SizingGrip = False
        StatusStrip1.TabIndex = 0
        ' 
        ' TXT_Status
        ' 
        TXT_Status.Font = New Font("Microsoft Sans Serif", 10F)
        TXT_Status.Name = "TXT_Status"
        TXT_Status.Size = New Size(1150, 17)
        TXT_Status.Spring = True
        TXT_Status.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Frm_MovCx
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = Btn_Voltar
        ClientSize = New Size(1167, 618)
        Controls.Add(StatusStrip1)
        Controls.Add(Btn_Estornar)
        Controls.Add(Btn_Imprimir)
        Controls.Add(Btn_Voltar)
        Controls.Add(LBL_Totais)
        Controls.Add(DGV_Mov)
        Controls.Add(GB_Caixa)
        Controls.Add(Menu_Titulo)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        KeyPreview = True
        MainMenuStrip = Menu_Titulo
        Margin = New Padding(4, 3, 4, 3)
        MaximizeBox = False
        Name = "Frm_MovCx"
        StartPosition = FormStartPosition.CenterScreen
        Text = "CYTERIA"
        Menu_Titulo.ResumeLayout(False)
        Menu_Titulo.PerformLayout()
        GB_Caixa.ResumeLayout(False)
        GB_Caixa.PerformLayout()
        CType(DGV_Mov, ComponentModel.ISupportInitialize).EndInit()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents Menu_Titulo As MenuStrip
    Friend WithEvents QuadroDeAvisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GB_Caixa As GroupBox
    Friend WithEvents L_Terminal As Label
    Friend WithEvents LBL_Terminal As TextBox
    Friend WithEvents L_Abertura As Label
    Friend WithEvents LBL_Abertura As TextBox
    Friend WithEvents L_Usuario As Label
    Friend WithEvents LBL_Usuario As TextBox
    Friend WithEvents DGV_Mov As DataGridView
    Friend WithEvents LBL_Totais As Label
    Friend WithEvents Btn_Voltar As Button
    Friend WithEvents Btn_Imprimir As Button
    Friend WithEvents Btn_Estornar As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
End Class
