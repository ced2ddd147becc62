<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_FechCx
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_FechCx))
        Me.Menu_Titulo = New System.Windows.Forms.MenuStrip()
        Me.QuadroDeAvisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.L_Terminal = New System.Windows.Forms.Label()
        Me.LBL_Terminal = New System.Windows.Forms.TextBox()
        Me.L_Abertura = New System.Windows.Forms.Label()
        Me.LBL_Abertura = New System.Windows.Forms.TextBox()
        Me.L_Usuario = New System.Windows.Forms.Label()
        Me.LBL_Usuario = New System.Windows.Forms.TextBox()
        Me.GB_Valores = New System.Windows.Forms.GroupBox()
        Me.DGV_Valores = New System.Windows.Forms.DataGridView()
        Me.Btn_Voltar = New System.Windows.Forms.Button()
        Me.Btn_Fechar = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TXT_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Menu_Titulo.SuspendLayout()
        Me.GB_Valores.SuspendLayout()
        CType(Me.DGV_Valores, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Menu_Titulo.Size = New System.Drawing.Size(887, 38)
        Me.Menu_Titulo.TabIndex = 8
        '
        'QuadroDeAvisosToolStripMenuItem
        '
        Me.QuadroDeAvisosToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.QuadroDeAvisosToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.QuadroDeAvisosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        Me.QuadroDeAvisosToolStripMenuItem.Size = New System.Drawing.Size(193, 34)
        Me.QuadroDeAvisosToolStripMenuItem.Text = " Fechamento de Caixa"
        '
        'L_Terminal
        '
        Me.L_Terminal.AutoSize = True
        Me.L_Terminal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.L_Terminal.Location = New System.Drawing.Point(13, 49)
        Me.L_Terminal.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_Terminal.Name = "L_Terminal"
        Me.L_Terminal.Size = New System.Drawing.Size(63, 17)
        Me.L_Terminal.TabIndex = 0
        Me.L_Terminal.Text = "Terminal"
        '
        'LBL_Terminal
        '
        Me.LBL_Terminal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_Terminal.Location = New System.Drawing.Point(98, 49)
        Me.LBL_Terminal.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.LBL_Terminal.Name = "LBL_Terminal"
        Me.LBL_Terminal.ReadOnly = True
        Me.LBL_Terminal.Size = New System.Drawing.Size(349, 23)
        Me.LBL_Terminal.TabIndex = 0
        '
        'L_Abertura
        '
        Me.L_Abertura.AutoSize = True
        Me.L_Abertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.L_Abertura.Location = New System.Drawing.Point(13, 92)
        Me.L_Abertura.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_Abertura.Name = "L_Abertura"
        Me.L_Abertura.Size = New System.Drawing.Size(73, 17)
        Me.L_Abertura.TabIndex = 1
        Me.L_Abertura.Text = "Aberto em"
        '
        'LBL_Abertura
        '
        Me.LBL_Abertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_Abertura.Location = New System.Drawing.Point(98, 91)
        Me.LBL_Abertura.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.LBL_Abertura.Name = "LBL_Abertura"
        Me.LBL_Abertura.ReadOnly = True
        Me.LBL_Abertura.Size = New System.Drawing.Size(163, 23)
        Me.LBL_Abertura.TabIndex = 1
        '
        'L_Usuario
        '
        Me.L_Usuario.AutoSize = True
        Me.L_Usuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.L_Usuario.Location = New System.Drawing.Point(13, 135)
        Me.L_Usuario.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_Usuario.Name = "L_Usuario"
        Me.L_Usuario.Size = New System.Drawing.Size(75, 17)
        Me.L_Usuario.TabIndex = 2
        Me.L_Usuario.Text = "Aberto por"
        '
        'LBL_Usuario
        '
        Me.LBL_Usuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_Usuario.Location = New System.Drawing.Point(98, 134)
        Me.LBL_Usuario.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.LBL_Usuario.Name = "LBL_Usuario"
        Me.LBL_Usuario.ReadOnly = True
        Me.LBL_Usuario.Size = New System.Drawing.Size(349, 23)
        Me.LBL_Usuario.TabIndex = 2
        '
        'GB_Valores
        '
        Me.GB_Valores.Controls.Add(Me.DGV_Valores)
        Me.GB_Valores.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.GB_Valores.Location = New System.Drawing.Point(7, 172)
        Me.GB_Valores.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Valores.Name = "GB_Valores"
        Me.GB_Valores.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Valores.Size = New System.Drawing.Size(873, 265)
        Me.GB_Valores.TabIndex = 6
        Me.GB_Valores.TabStop = False
        Me.GB_Valores.Text = "Informe o valor contado de cada forma de pagamento"
        '
        'DGV_Valores
        '
        Me.DGV_Valores.AllowUserToAddRows = False
        Me.DGV_Valores.AllowUserToDeleteRows = False
        Me.DGV_Valores.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Valores.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.DGV_Valores.Location = New System.Drawing.Point(9, 25)
        Me.DGV_Valores.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DGV_Valores.MultiSelect = False
        Me.DGV_Valores.Name = "DGV_Valores"
        Me.DGV_Valores.RowHeadersVisible = False
        Me.DGV_Valores.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Valores.Size = New System.Drawing.Size(854, 226)
        Me.DGV_Valores.TabIndex = 3
        '
        'Btn_Voltar
        '
        Me.Btn_Voltar.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Voltar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Voltar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Voltar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Voltar.Image = CType(resources.GetObject("Btn_Voltar.Image"), System.Drawing.Image)
        Me.Btn_Voltar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Voltar.Location = New System.Drawing.Point(746, 443)
        Me.Btn_Voltar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Voltar.Name = "Btn_Voltar"
        Me.Btn_Voltar.Size = New System.Drawing.Size(134, 72)
        Me.Btn_Voltar.TabIndex = 4
        Me.Btn_Voltar.Text = "Sair (ESC)"
        Me.Btn_Voltar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Voltar.UseVisualStyleBackColor = False
        '
        'Btn_Fechar
        '
        Me.Btn_Fechar.BackColor = System.Drawing.SystemColors.Info
        Me.Btn_Fechar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Fechar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Fechar.Image = CType(resources.GetObject("Btn_Fechar.Image"), System.Drawing.Image)
        Me.Btn_Fechar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Fechar.Location = New System.Drawing.Point(564, 443)
        Me.Btn_Fechar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Fechar.Name = "Btn_Fechar"
        Me.Btn_Fechar.Size = New System.Drawing.Size(175, 72)
        Me.Btn_Fechar.TabIndex = 5
        Me.Btn_Fechar.Text = "Fechar Caixa (F2)"
        Me.Btn_Fechar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Fechar.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TXT_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 525)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(890, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 0
        '
        'TXT_Status
        '
        Me.TXT_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Status.Name = "TXT_Status"
        Me.TXT_Status.Size = New System.Drawing.Size(1693, 17)
        Me.TXT_Status.Spring = True
        Me.TXT_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_FechCx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btn_Voltar
        Me.ClientSize = New System.Drawing.Size(890, 547)
        Me.Controls.Add(Me.L_Terminal)
        Me.Controls.Add(Me.LBL_Terminal)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.L_Abertura)
        Me.Controls.Add(Me.Btn_Fechar)
        Me.Controls.Add(Me.LBL_Abertura)
        Me.Controls.Add(Me.Btn_Voltar)
        Me.Controls.Add(Me.L_Usuario)
        Me.Controls.Add(Me.GB_Valores)
        Me.Controls.Add(Me.LBL_Usuario)
        Me.Controls.Add(Me.Menu_Titulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.Menu_Titulo
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "Frm_FechCx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CYTERIA"
        Me.Menu_Titulo.ResumeLayout(False)
        Me.Menu_Titulo.PerformLayout()
        Me.GB_Valores.ResumeLayout(False)
        CType(Me.DGV_Valores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menu_Titulo As MenuStrip
    Friend WithEvents QuadroDeAvisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents L_Terminal As Label
    Friend WithEvents LBL_Terminal As TextBox
    Friend WithEvents L_Abertura As Label
    Friend WithEvents LBL_Abertura As TextBox
    Friend WithEvents L_Usuario As Label
    Friend WithEvents LBL_Usuario As TextBox
    Friend WithEvents GB_Valores As GroupBox
    Friend WithEvents DGV_Valores As DataGridView
    Friend WithEvents Btn_Voltar As Button
    Friend WithEvents Btn_Fechar As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
End Class
