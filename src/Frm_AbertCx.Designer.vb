<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_AbertCx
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_AbertCx))
        Me.Menu_Titulo = New System.Windows.Forms.MenuStrip()
        Me.QuadroDeAvisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TXT_Terminal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TXT_Usuario = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MSK_DataHora = New System.Windows.Forms.MaskedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TXT_VL_Abertura = New System.Windows.Forms.TextBox()
        Me.Btn_Voltar = New System.Windows.Forms.Button()
        Me.Btn_Abrir = New System.Windows.Forms.Button()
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
        Me.Menu_Titulo.Size = New System.Drawing.Size(653, 38)
        Me.Menu_Titulo.TabIndex = 7
        '
        'QuadroDeAvisosToolStripMenuItem
        '
        Me.QuadroDeAvisosToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.QuadroDeAvisosToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.QuadroDeAvisosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        Me.QuadroDeAvisosToolStripMenuItem.Size = New System.Drawing.Size(167, 34)
        Me.QuadroDeAvisosToolStripMenuItem.Text = " Abertura de Caixa"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(11, 53)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Terminal"
        '
        'TXT_Terminal
        '
        Me.TXT_Terminal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Terminal.Location = New System.Drawing.Point(115, 51)
        Me.TXT_Terminal.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_Terminal.Name = "TXT_Terminal"
        Me.TXT_Terminal.ReadOnly = True
        Me.TXT_Terminal.Size = New System.Drawing.Size(489, 23)
        Me.TXT_Terminal.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label2.Location = New System.Drawing.Point(11, 96)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Operador(a)"
        '
        'TXT_Usuario
        '
        Me.TXT_Usuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Usuario.Location = New System.Drawing.Point(115, 93)
        Me.TXT_Usuario.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_Usuario.Name = "TXT_Usuario"
        Me.TXT_Usuario.ReadOnly = True
        Me.TXT_Usuario.Size = New System.Drawing.Size(489, 23)
        Me.TXT_Usuario.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label3.Location = New System.Drawing.Point(11, 139)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Data/Hora"
        '
        'MSK_DataHora
        '
        Me.MSK_DataHora.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.MSK_DataHora.Location = New System.Drawing.Point(115, 136)
        Me.MSK_DataHora.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MSK_DataHora.Mask = "00/00/0000 90:00"
        Me.MSK_DataHora.Name = "MSK_DataHora"
        Me.MSK_DataHora.Size = New System.Drawing.Size(151, 23)
        Me.MSK_DataHora.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label4.Location = New System.Drawing.Point(11, 181)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Troco inicial"
        '
        'TXT_VL_Abertura
        '
        Me.TXT_VL_Abertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_VL_Abertura.Location = New System.Drawing.Point(115, 179)
        Me.TXT_VL_Abertura.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_VL_Abertura.Name = "TXT_VL_Abertura"
        Me.TXT_VL_Abertura.Size = New System.Drawing.Size(151, 23)
        Me.TXT_VL_Abertura.TabIndex = 3
        '
        'Btn_Voltar
        '
        Me.Btn_Voltar.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Voltar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Voltar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Voltar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Voltar.Image = CType(resources.GetObject("Btn_Voltar.Image"), System.Drawing.Image)
        Me.Btn_Voltar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Voltar.Location = New System.Drawing.Point(470, 213)
        Me.Btn_Voltar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Voltar.Name = "Btn_Voltar"
        Me.Btn_Voltar.Size = New System.Drawing.Size(134, 72)
        Me.Btn_Voltar.TabIndex = 4
        Me.Btn_Voltar.Text = "Sair (ESC)"
        Me.Btn_Voltar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Voltar.UseVisualStyleBackColor = False
        '
        'Btn_Abrir
        '
        Me.Btn_Abrir.BackColor = System.Drawing.SystemColors.Info
        Me.Btn_Abrir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Abrir.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Abrir.Image = CType(resources.GetObject("Btn_Abrir.Image"), System.Drawing.Image)
        Me.Btn_Abrir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Abrir.Location = New System.Drawing.Point(288, 213)
        Me.Btn_Abrir.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Abrir.Name = "Btn_Abrir"
        Me.Btn_Abrir.Size = New System.Drawing.Size(175, 72)
        Me.Btn_Abrir.TabIndex = 5
        Me.Btn_Abrir.Text = "Abrir Caixa (F2)"
        Me.Btn_Abrir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Abrir.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TXT_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 293)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(613, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 0
        '
        'TXT_Status
        '
        Me.TXT_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Status.Name = "TXT_Status"
        Me.TXT_Status.Size = New System.Drawing.Size(596, 17)
        Me.TXT_Status.Spring = True
        Me.TXT_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_AbertCx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btn_Voltar
        Me.ClientSize = New System.Drawing.Size(613, 315)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TXT_Terminal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Btn_Abrir)
        Me.Controls.Add(Me.TXT_Usuario)
        Me.Controls.Add(Me.Btn_Voltar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MSK_DataHora)
        Me.Controls.Add(Me.Menu_Titulo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TXT_VL_Abertura)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.Menu_Titulo
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "Frm_AbertCx"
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
    Friend WithEvents Label1 As Label
    Friend WithEvents TXT_Terminal As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TXT_Usuario As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents MSK_DataHora As MaskedTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TXT_VL_Abertura As TextBox
    Friend WithEvents Btn_Voltar As Button
    Friend WithEvents Btn_Abrir As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
End Class
