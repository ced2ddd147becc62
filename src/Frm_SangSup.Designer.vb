<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_SangSup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_SangSup))
        Menu_Titulo = New MenuStrip()
        QuadroDeAvisosToolStripMenuItem = New ToolStripMenuItem()
        GB_Mov = New GroupBox()
        RB_Sangria = New RadioButton()
        RB_Suprimento = New RadioButton()
        Label1 = New Label()
        TXT_Valor = New TextBox()
        Label2 = New Label()
        TXT_Motivo = New TextBox()
        Btn_Voltar = New Button()
        Btn_Confirmar = New Button()
        StatusStrip1 = New StatusStrip()
        TXT_Status = New ToolStripStatusLabel()
        Menu_Titulo.SuspendLayout()
        GB_Mov.SuspendLayout()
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
        Menu_Titulo.Size = New Size(700, 38)
        Menu_Titulo.TabIndex = 7
        ' 
        ' QuadroDeAvisosToolStripMenuItem
        ' 
        QuadroDeAvisosToolStripMenuItem.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold)
        QuadroDeAvisosToolStripMenuItem.ForeColor = Color.White
        QuadroDeAvisosToolStripMenuItem.Image = CType(resources.GetObject("QuadroDeAvisosToolStripMenuItem.Image"), Image)
        QuadroDeAvisosToolStripMenuItem.ImageScaling = ToolStripItemImageScaling.None
        QuadroDeAvisosToolStripMenuItem.Name = "QuadroDeAvisosToolStripMenuItem"
        QuadroDeAvisosToolStripMenuItem.Size = New Size(193, 34)
        QuadroDeAvisosToolStripMenuItem.Text = " Sangria / Suprimento"
        ' 
        ' GB_Mov
        ' 
        GB_Mov.Controls.Add(RB_Sangria)
        GB_Mov.Controls.Add(RB_Suprimento)
        GB_Mov.Controls.Add(Label1)
        GB_Mov.Controls.Add(TXT_Valor)
        GB_Mov.Controls.Add(Label2)
        GB_Mov.Controls.Add(TXT_Motivo)
        GB_Mov.Font = New Font("Microsoft Sans Serif", 10F)
        GB_Mov.Location = New Point(7, 48)
        GB_Mov.Margin = New Padding(4, 3, 4, 3)
        GB_Mov.Name = "GB_Mov"
        GB_Mov.Padding = New Padding(4, 3, 4, 3)
        GB_Mov.Size = New Size(686, 231)
        GB_Mov.TabIndex = 6
        GB_Mov.TabStop = False
        GB_Mov.Text = "Movimento (sempre em dinheiro)"
        ' 
        ' RB_Sangria
        ' 
        RB_Sangria.AutoSize = True
        RB_Sangria.Checked = True
        RB_Sangria.Font = New Font("Microsoft Sans Serif", 10F)
        RB_Sangria.Location = New Point(14, 30)
        RB_Sangria.Margin = New Padding(4, 3, 4, 3)
        RB_Sangria.Name = "RB_Sangria"
        RB_Sangria.Size = New Size(138, 21)
        RB_Sangria.TabIndex = 0
        RB_Sangria.TabStop = True
        RB_Sangria.Text = "Sangria (retirada)"
        RB_Sangria.UseVisualStyleBackColor = True
        ' 
        ' RB_Suprimento
        ' 
        RB_Suprimento.AutoSize = True
        RB_Suprimento.Font = New Font("Microsoft Sans Serif", 10F)
        RB_Suprimento.Location = New Point(233, 30)
        RB_Suprimento.Margin = New Padding(4, 3, 4, 3)
        RB_Suprimento.Name = "RB_Suprimento"
        RB_Suprimento.Size = New Size(161, 21)
        RB_Suprimento.TabIndex = 1
        RB_Suprimento.Text = "Suprimento (entrada)"
        RB_Suprimento.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Microsoft Sans Serif", 10F)
        Label1.Location = New Point(14, 74)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(41, 17)
        Label1.TabIndex = 2
        Label1.Text = "Valor"
        ' 
        ' TXT_Valor
        ' 
        TXT_Valor.Font = New Font("Microsoft Sans Serif", 10F)
        TXT_Valor.Location = New Point(117, 70)
        TXT_Valor.Margin = New Padding(4, 3, 4, 3)
        TXT_Valor.Name = "TXT_Valor"
        TXT_Valor.Size = New Size(139, 23)
        TXT_Valor.TabIndex = 2
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Font("Microsoft Sans Serif", 10F)
        Label2.Location = New Point(14, 117)
        Label2.Margin = New Padding(4, 0, 4, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(49, 17)
        Label2.TabIndex = 3
        Label2.Text = "Motivo"
        ' 
        ' TXT_Motivo
        ' 
        TXT_Motivo.CharacterCasing = CharacterCasing.Upper
        TXT_Motivo.Font = New Font("Microsoft Sans Serif", 10F)
        TXT_Motivo.Location = New Point(117, 113)
        TXT_Motivo.Margin = New Padding(4, 3, 4, 3)
        TXT_Motivo.Multiline = True
        TXT_Motivo.Name = "TXT_Motivo"
        TXT_Motivo.ScrollBars = ScrollBars.Vertical
        TXT_Motivo.Size = New Size(548, 92)
        TXT_Motivo.TabIndex = 3
        ' 
        ' Btn_Voltar
        ' 
        Btn_Voltar.BackColor = Color.FromArgb(CByte(246), CByte(246), CByte(246))
        Btn_Voltar.Cursor = Cursors.Hand
        Btn_Voltar.DialogResult = DialogResult.Cancel
        Btn_Voltar.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_Voltar.Image = CType(resources.GetObject("Btn_Voltar.Image"), Image)
        Btn_Voltar.ImageAlign = ContentAlignment.TopCenter
        Btn_Voltar.Location = New Point(559, 288)
        Btn_Voltar.Margin = New Padding(4, 3, 4, 3)
        Btn_Voltar.Name = "Btn_Voltar"
        Btn_Voltar.Size = New Size(134, 72)
        Btn_Voltar.TabIndex = 4
        Btn_Voltar.Text = "Sair (ESC)"
        Btn_Voltar.TextAlign = ContentAlignment.BottomCenter
        Btn_Voltar.UseVisualStyleBackColor = False
        ' 
        ' Btn_Confirmar
        ' 
        Btn_Confirmar.BackColor = SystemColors.Info
        Btn_Confirmar.Cursor = Cursors.Hand
        Btn_Confirmar.Font = New Font("Microsoft Sans Serif", 10F)
        Btn_Confirmar.Image = CType(resources.GetObject("Btn_Confirmar.Image"), Image)
        Btn_Confirmar.ImageAlign = ContentAlignment.TopCenter
        Btn_Confirmar.Location = New Point(377, 288)
        Btn_Confirmar.Margin = New Padding(4, 3, 4, 3)
        Btn_Confirmar.Name = "Btn_Confirmar"
        Btn_Confirmar.Size = New Size(175, 72)
        Btn_Confirmar.TabIndex = 5
        Btn_Confirmar.Text = "Confirmar (F2)"
        Btn_Confirmar.TextAlign = ContentAlignment.BottomCenter
        Btn_Confirmar.UseVisualStyleBackColor = False
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Items.AddRange(New ToolStripItem() {TXT_Status})
        StatusStrip1.Location = New Point(0, 370)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Padding = New Padding(1, 0, 16, 0)
        StatusStrip1.Size = New Size(700, 22)
        StatusStrip1.SizingGrip = False
        StatusStrip1.TabIndex = 0
        ' 
        ' TXT_Status
        ' 
        TXT_Status.Font = New Font("Microsoft Sans Serif", 10F)
        TXT_Status.Name = "TXT_Status"
        TXT_Status.Size = New Size(683, 17)
        TXT_Status.Spring = True
        TXT_Status.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Frm_SangSup
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = Btn_Voltar
        ClientSize = New Size(700, 392)
        Controls.Add(StatusStrip1)
        Controls.Add(Btn_Confirmar)
        Controls.Add(Btn_Voltar)
        Controls.Add(GB_Mov)
        Controls.Add(Menu_Titulo)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        KeyPreview = True
        MainMenuStrip = Menu_Titulo
        Margin = New Padding(4, 3, 4, 3)
        MaximizeBox = False
        Name = "Frm_SangSup"
        StartPosition = FormStartPosition.CenterScreen
        Text = "CYTERIA"
        Menu_Titulo.ResumeLayout(False)
        Menu_Titulo.PerformLayout()
        GB_Mov.ResumeLayout(False)
        GB_Mov.PerformLayout()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents Menu_Titulo As MenuStrip
    Friend WithEvents QuadroDeAvisosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GB_Mov As GroupBox
    Friend WithEvents RB_Sangria As RadioButton
    Friend WithEvents RB_Suprimento As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents TXT_Valor As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TXT_Motivo As TextBox
    Friend WithEvents Btn_Voltar As Button
    Friend WithEvents Btn_Confirmar As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents TXT_Status As ToolStripStatusLabel
End Class
