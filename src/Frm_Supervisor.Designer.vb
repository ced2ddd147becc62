<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Supervisor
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Supervisor))
        Me.Menu_Titulo = New System.Windows.Forms.MenuStrip()
        Me.QuadroDeAvisosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LBL_Titulo = New System.Windows.Forms.Label()
        Me.LBL_Item = New System.Windows.Forms.Label()
        Me.L_Senha = New System.Windows.Forms.Label()
        Me.TXT_Senha = New System.Windows.Forms.TextBox()
        Me.Btn_Cancelar = New System.Windows.Forms.Button()
        Me.Btn_OK = New System.Windows.Forms.Button()
        Me.TSS_Status = New System.Windows.Forms.StatusStrip()
        Me.TXT_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Menu_Titulo.SuspendLayout()
        Me.TSS_Status.SuspendLayout()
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
        Me.Menu_Titulo.Size = New System.Drawing.Size(607, 38)
        Me.Menu_Titulo.TabIndex = 4
        '
        'QuadroDeAvisosToolStripMenuItem
        '
        Me.QuadroDeAvisosToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.QuadroDeAvisosToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.QuadroDeAvisosToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        Me.QuadroDeAvisosToolStripMenuItem.Size = New System.Drawing.Size(238, 34)
        Me.QuadroDeAvisosToolStripMenuItem.Text = " Liberação do Supervisor(a)"
        '
        'LBL_Titulo
        '
        Me.LBL_Titulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_Titulo.Location = New System.Drawing.Point(13, 56)
        Me.LBL_Titulo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Titulo.Name = "LBL_Titulo"
        Me.LBL_Titulo.Size = New System.Drawing.Size(560, 23)
        Me.LBL_Titulo.TabIndex = 0
        Me.LBL_Titulo.Text = "LIBERAÇÃO DO SUPERVISOR(A)"
        Me.LBL_Titulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LBL_Titulo.Visible = False
        '
        'LBL_Item
        '
        Me.LBL_Item.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LBL_Item.ForeColor = System.Drawing.Color.DimGray
        Me.LBL_Item.Location = New System.Drawing.Point(13, 58)
        Me.LBL_Item.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LBL_Item.Name = "LBL_Item"
        Me.LBL_Item.Size = New System.Drawing.Size(560, 25)
        Me.LBL_Item.TabIndex = 1
        Me.LBL_Item.Text = "LIBERAR:"
        Me.LBL_Item.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Senha
        '
        Me.L_Senha.AutoSize = True
        Me.L_Senha.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.L_Senha.Location = New System.Drawing.Point(13, 107)
        Me.L_Senha.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_Senha.Name = "L_Senha"
        Me.L_Senha.Size = New System.Drawing.Size(49, 17)
        Me.L_Senha.TabIndex = 2
        Me.L_Senha.Text = "Senha"
        '
        'TXT_Senha
        '
        Me.TXT_Senha.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Senha.Location = New System.Drawing.Point(92, 103)
        Me.TXT_Senha.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_Senha.Name = "TXT_Senha"
        Me.TXT_Senha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TXT_Senha.Size = New System.Drawing.Size(233, 23)
        Me.TXT_Senha.TabIndex = 0
        '
        'Btn_Cancelar
        '
        Me.Btn_Cancelar.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Cancelar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Cancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Cancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Cancelar.Image = CType(resources.GetObject("Btn_Cancelar.Image"), System.Drawing.Image)
        Me.Btn_Cancelar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Cancelar.Location = New System.Drawing.Point(399, 137)
        Me.Btn_Cancelar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Cancelar.Name = "Btn_Cancelar"
        Me.Btn_Cancelar.Size = New System.Drawing.Size(134, 72)
        Me.Btn_Cancelar.TabIndex = 1
        Me.Btn_Cancelar.Text = "Sair (ESC)"
        Me.Btn_Cancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Cancelar.UseVisualStyleBackColor = False
        '
        'Btn_OK
        '
        Me.Btn_OK.BackColor = System.Drawing.SystemColors.Info
        Me.Btn_OK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_OK.Image = CType(resources.GetObject("Btn_OK.Image"), System.Drawing.Image)
        Me.Btn_OK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_OK.Location = New System.Drawing.Point(229, 137)
        Me.Btn_OK.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_OK.Name = "Btn_OK"
        Me.Btn_OK.Size = New System.Drawing.Size(163, 72)
        Me.Btn_OK.TabIndex = 2
        Me.Btn_OK.Text = "Liberar (Enter)"
        Me.Btn_OK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_OK.UseVisualStyleBackColor = False
        '
        'TSS_Status
        '
        Me.TSS_Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TXT_Status})
        Me.TSS_Status.Location = New System.Drawing.Point(0, 217)
        Me.TSS_Status.Name = "TSS_Status"
        Me.TSS_Status.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.TSS_Status.Size = New System.Drawing.Size(542, 22)
        Me.TSS_Status.SizingGrip = False
        Me.TSS_Status.TabIndex = 0
        '
        'TXT_Status
        '
        Me.TXT_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_Status.Name = "TXT_Status"
        Me.TXT_Status.Size = New System.Drawing.Size(1275, 17)
        Me.TXT_Status.Spring = True
        Me.TXT_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm_Supervisor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btn_Cancelar
        Me.ClientSize = New System.Drawing.Size(542, 239)
        Me.Controls.Add(Me.LBL_Titulo)
        Me.Controls.Add(Me.LBL_Item)
        Me.Controls.Add(Me.TSS_Status)
        Me.Controls.Add(Me.L_Senha)
        Me.Controls.Add(Me.Btn_OK)
        Me.Controls.Add(Me.TXT_Senha)
        Me.Controls.Add(Me.Btn_Cancelar)
        Me.Controls.Add(Me.Menu_Titulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.Menu_Titulo
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "Frm_Supervisor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CYTERIA"
        Me.Menu_Titulo.ResumeLayout(False)
        Me.Menu_Titulo.PerformLayout()
        Me.TSS_Status.ResumeLayout(False)
        Me.TSS_Status.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menu_Titulo As MenuStrip
    Friend WithEvents QuadroDeAvisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LBL_Titulo As Label
    Friend WithEvents LBL_Item As Label
    Friend WithEvents L_Senha As Label
    Friend WithEvents TXT_Senha As TextBox
    Friend WithEvents Btn_Cancelar As Button
    Friend WithEvents Btn_OK As Button
    Friend WithEvents TSS_Status As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
End Class
