<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Recb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Recb))
        Me.Menu_Titulo = New System.Windows.Forms.MenuStrip()
        Me.QuadroDeAvisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LBL_Saldo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CB_TpPagto = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TXT_Valor = New System.Windows.Forms.TextBox()
        Me.LBL_Troco = New System.Windows.Forms.Label()
        Me.Btn_Voltar = New System.Windows.Forms.Button()
        Me.Btn_Confirmar = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TXT_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Menu_Titulo.SuspendLayout()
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
        Me.Menu_Titulo.Size = New System.Drawing.Size(700, 38)
        Me.Menu_Titulo.TabIndex = 6
        '
        'QuadroDeAvisosToolStripMenuItem
        '
        Me.QuadroDeAvisosToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.QuadroDeAvisosToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.QuadroDeAvisosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        Me.QuadroDeAvisosToolStripMenuItem.Size = New System.Drawing.Size(140, 34)
        Me.QuadroDeAvisosToolStripMenuItem.Text = " Recebimento"
        '
        'LBL_Saldo
        '
        Me.LBL_Saldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LBL_Saldo.ForeColor = System.Drawing.Color.Red
        Me.LBL_Saldo.Location = New System.Drawing.Point(7, 52)
        Me.LBL_Saldo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Saldo.Name = "LBL_Saldo"
        Me.LBL_Saldo.Size = New System.Drawing.Size(653, 32)
        Me.LBL_Saldo.TabIndex = 0
        Me.LBL_Saldo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(7, 100)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Forma de Pagamento"
        '
        'CB_TpPagto
        '
        Me.CB_TpPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_TpPagto.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.CB_TpPagto.FormattingEnabled = True
        Me.CB_TpPagto.Location = New System.Drawing.Point(159, 97)
        Me.CB_TpPagto.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CB_TpPagto.Name = "CB_TpPagto"
        Me.CB_TpPagto.Size = New System.Drawing.Size(349, 24)
        Me.CB_TpPagto.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label12.Location = New System.Drawing.Point(7, 143)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(105, 17)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Valor Recebido"
        '
        'TXT_Valor
        '
        Me.TXT_Valor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Valor.Location = New System.Drawing.Point(159, 139)
        Me.TXT_Valor.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_Valor.Name = "TXT_Valor"
        Me.TXT_Valor.Size = New System.Drawing.Size(139, 23)
        Me.TXT_Valor.TabIndex = 1
        '
        'LBL_Troco
        '
        Me.LBL_Troco.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LBL_Troco.ForeColor = System.Drawing.Color.DarkGreen
        Me.LBL_Troco.Location = New System.Drawing.Point(7, 187)
        Me.LBL_Troco.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Troco.Name = "LBL_Troco"
        Me.LBL_Troco.Size = New System.Drawing.Size(653, 28)
        Me.LBL_Troco.TabIndex = 2
        Me.LBL_Troco.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_Voltar
        '
        Me.Btn_Voltar.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Voltar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Voltar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Voltar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Voltar.Image = CType(resources.GetObject("Btn_Voltar.Image"), System.Drawing.Image)
        Me.Btn_Voltar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Voltar.Location = New System.Drawing.Point(526, 218)
        Me.Btn_Voltar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Voltar.Name = "Btn_Voltar"
        Me.Btn_Voltar.Size = New System.Drawing.Size(134, 72)
        Me.Btn_Voltar.TabIndex = 2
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
        Me.Btn_Confirmar.Location = New System.Drawing.Point(344, 218)
        Me.Btn_Confirmar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Confirmar.Name = "Btn_Confirmar"
        Me.Btn_Confirmar.Size = New System.Drawing.Size(175, 72)
        Me.Btn_Confirmar.TabIndex = 3
        Me.Btn_Confirmar.Text = "Confirmar (F2)"
        Me.Btn_Confirmar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Confirmar.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TXT_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 297)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(672, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 0
        '
        'TXT_Status
        '
        Me.TXT_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Status.Name = "TXT_Status"
        Me.TXT_Status.Size = New System.Drawing.Size(683, 17)
        Me.TXT_Status.Spring = True
        Me.TXT_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_Recb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btn_Voltar
        Me.ClientSize = New System.Drawing.Size(672, 319)
        Me.Controls.Add(Me.LBL_Troco)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CB_TpPagto)
        Me.Controls.Add(Me.LBL_Saldo)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TXT_Valor)
        Me.Controls.Add(Me.Btn_Confirmar)
        Me.Controls.Add(Me.Btn_Voltar)
        Me.Controls.Add(Me.Menu_Titulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.Menu_Titulo
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "Frm_Recb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CYTERIA"
        Me.Menu_Titulo.ResumeLayout(False)
        Me.Menu_Titulo.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Menu_Titulo As MenuStrip
    Friend WithEvents QuadroDeAvisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LBL_Saldo As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents CB_TpPagto As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents TXT_Valor As TextBox
    Friend WithEvents LBL_Troco As Label
    Friend WithEvents Btn_Voltar As Button
    Friend WithEvents Btn_Confirmar As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
End Class
