<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_Pesquisa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Pesquisa))
        Me.Menu_Titulo = New System.Windows.Forms.MenuStrip()
        Me.QuadroDeAvisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GB_Filtro = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TXT_DS_Texto = New System.Windows.Forms.TextBox()
        Me.Btn_Localizar = New System.Windows.Forms.Button()
        Me.Btn_Limpar = New System.Windows.Forms.Button()
        Me.DGV_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.Btn_Sair = New System.Windows.Forms.Button()
        Me.Btn_Ok = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TXT_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Menu_Titulo.SuspendLayout()
        Me.GB_Filtro.SuspendLayout()
        CType(Me.DGV_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menu_Titulo
        '
        Me.Menu_Titulo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuadroDeAvisosToolStripMenuItem})
        Me.Menu_Titulo.Location = New System.Drawing.Point(0, 0)
        Me.Menu_Titulo.Size = New System.Drawing.Size(860, 33)
        Me.Menu_Titulo.Name = "Menu_Titulo"
        Me.Menu_Titulo.AutoSize = False
        Me.Menu_Titulo.Dock = DockStyle.None
        Me.Menu_Titulo.BackColor = Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(22, Byte), Integer), CType(CType(171, Byte), Integer))
        '
        'QuadroDeAvisosToolStripMenuItem
        '
        Me.QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        Me.QuadroDeAvisosToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.QuadroDeAvisosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.QuadroDeAvisosToolStripMenuItem.ForeColor = Color.White
        Me.QuadroDeAvisosToolStripMenuItem.Text = " Pesquisa"
        '
        'GB_Filtro
        '
        Me.GB_Filtro.Controls.Add(Me.Label2)
        Me.GB_Filtro.Controls.Add(Me.TXT_DS_Texto)
        Me.GB_Filtro.Controls.Add(Me.Btn_Localizar)
        Me.GB_Filtro.Location = New System.Drawing.Point(6, 42)
        Me.GB_Filtro.Name = "GB_Filtro"
        Me.GB_Filtro.Size = New System.Drawing.Size(744, 84)
        Me.GB_Filtro.Text = "Filtrar por"
        Me.GB_Filtro.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label2.Text = "Texto para pesquisa"
        '
        'TXT_DS_Texto
        '
        Me.TXT_DS_Texto.Location = New System.Drawing.Point(150, 27)
        Me.TXT_DS_Texto.Name = "TXT_DS_Texto"
        Me.TXT_DS_Texto.Size = New System.Drawing.Size(450, 23)
        Me.TXT_DS_Texto.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_DS_Texto.CharacterCasing = CharacterCasing.Upper
        Me.TXT_DS_Texto.TabIndex = 0
        '
        'Btn_Localizar
        '
        Me.Btn_Localizar.Location = New System.Drawing.Point(638, 12)
        Me.Btn_Localizar.Name = "Btn_Localizar"
        Me.Btn_Localizar.Size = New System.Drawing.Size(98, 64)
        Me.Btn_Localizar.TabIndex = 1
        Me.Btn_Localizar.Text = "Localizar (F4)"
        Me.Btn_Localizar.UseVisualStyleBackColor = False
        Me.Btn_Localizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Localizar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Localizar.Image = CType(resources.GetObject("Btn_Localizar.Image"), System.Drawing.Image)
        Me.Btn_Localizar.BackColor = System.Drawing.SystemColors.Info
        Me.Btn_Localizar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Localizar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Btn_Limpar
        '
        Me.Btn_Limpar.Location = New System.Drawing.Point(756, 52)
        Me.Btn_Limpar.Name = "Btn_Limpar"
        Me.Btn_Limpar.Size = New System.Drawing.Size(98, 64)
        Me.Btn_Limpar.TabIndex = 2
        Me.Btn_Limpar.Text = "Limpar (F5)"
        Me.Btn_Limpar.UseVisualStyleBackColor = False
        Me.Btn_Limpar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Limpar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Limpar.Image = CType(resources.GetObject("Btn_Limpar.Image"), System.Drawing.Image)
        Me.Btn_Limpar.BackColor = Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Limpar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Limpar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'DGV_Pesquisa
        '
        Me.DGV_Pesquisa.Location = New System.Drawing.Point(6, 134)
        Me.DGV_Pesquisa.Name = "DGV_Pesquisa"
        Me.DGV_Pesquisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.DGV_Pesquisa.AllowUserToAddRows = False
        Me.DGV_Pesquisa.AllowUserToDeleteRows = False
        Me.DGV_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Pesquisa.MultiSelect = False
        Me.DGV_Pesquisa.ReadOnly = True
        Me.DGV_Pesquisa.RowHeadersVisible = False
        Me.DGV_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Pesquisa.Size = New System.Drawing.Size(848, 300)
        Me.DGV_Pesquisa.TabIndex = 3
        '
        'Btn_Sair
        '
        Me.Btn_Sair.Location = New System.Drawing.Point(739, 442)
        Me.Btn_Sair.Name = "Btn_Sair"
        Me.Btn_Sair.Size = New System.Drawing.Size(115, 62)
        Me.Btn_Sair.TabIndex = 4
        Me.Btn_Sair.Text = "Sair (ESC)"
        Me.Btn_Sair.UseVisualStyleBackColor = False
        Me.Btn_Sair.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Sair.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Sair.Image = CType(resources.GetObject("Btn_Sair.Image"), System.Drawing.Image)
        Me.Btn_Sair.BackColor = Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Sair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Sair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Btn_Ok
        '
        Me.Btn_Ok.Location = New System.Drawing.Point(618, 442)
        Me.Btn_Ok.Name = "Btn_Ok"
        Me.Btn_Ok.Size = New System.Drawing.Size(115, 62)
        Me.Btn_Ok.TabIndex = 5
        Me.Btn_Ok.Text = "OK (F2)"
        Me.Btn_Ok.UseVisualStyleBackColor = False
        Me.Btn_Ok.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Ok.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Ok.Image = CType(resources.GetObject("Btn_Ok.Image"), System.Drawing.Image)
        Me.Btn_Ok.BackColor = System.Drawing.SystemColors.Info
        Me.Btn_Ok.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Ok.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TXT_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 512)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(860, 22)
        Me.StatusStrip1.SizingGrip = False
        '
        'TXT_Status
        '
        Me.TXT_Status.Name = "TXT_Status"
        Me.TXT_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Status.Spring = True
        Me.TXT_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_Pesquisa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 534)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Btn_Ok)
        Me.Controls.Add(Me.Btn_Sair)
        Me.Controls.Add(Me.DGV_Pesquisa)
        Me.Controls.Add(Me.Btn_Limpar)
        Me.Controls.Add(Me.GB_Filtro)
        Me.Controls.Add(Me.Menu_Titulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.Menu_Titulo
        Me.MaximizeBox = False
        Me.Name = "Frm_Pesquisa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CYTERIA - Ponto de Venda"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DGV_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Filtro.ResumeLayout(False)
        Me.GB_Filtro.PerformLayout()
        Me.Menu_Titulo.ResumeLayout(False)
        Me.Menu_Titulo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menu_Titulo As MenuStrip
    Friend WithEvents QuadroDeAvisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GB_Filtro As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TXT_DS_Texto As TextBox
    Friend WithEvents Btn_Localizar As Button
    Friend WithEvents Btn_Limpar As Button
    Friend WithEvents DGV_Pesquisa As DataGridView
    Friend WithEvents Btn_Sair As Button
    Friend WithEvents Btn_Ok As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
End Class
