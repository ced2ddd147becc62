<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Frm_ConfServer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ConfServer))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TXT_IP_Server1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TXT_NM_Server1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TXT_NM_BD1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TXT_DS_Login1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TXT_DS_Senha1 = New System.Windows.Forms.TextBox()
        Me.Lbl_Sit1 = New System.Windows.Forms.Label()
        Me.GB_Registro = New System.Windows.Forms.GroupBox()
        Me.TXT_Status_Conf = New System.Windows.Forms.TextBox()
        Me.Btn_Voltar = New System.Windows.Forms.Button()
        Me.Btn_Gravar = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GB_Registro.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TXT_IP_Server1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TXT_NM_Server1)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.TXT_NM_BD1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TXT_DS_Login1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TXT_DS_Senha1)
        Me.GroupBox1.Controls.Add(Me.Lbl_Sit1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 12)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(639, 261)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Banco do CYTERIA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label2.Location = New System.Drawing.Point(14, 31)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "IP"
        '
        'TXT_IP_Server1
        '
        Me.TXT_IP_Server1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_IP_Server1.Location = New System.Drawing.Point(128, 28)
        Me.TXT_IP_Server1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_IP_Server1.Name = "TXT_IP_Server1"
        Me.TXT_IP_Server1.Size = New System.Drawing.Size(489, 23)
        Me.TXT_IP_Server1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label3.Location = New System.Drawing.Point(14, 74)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 17)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Nome"
        '
        'TXT_NM_Server1
        '
        Me.TXT_NM_Server1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_NM_Server1.Location = New System.Drawing.Point(128, 70)
        Me.TXT_NM_Server1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_NM_Server1.Name = "TXT_NM_Server1"
        Me.TXT_NM_Server1.Size = New System.Drawing.Size(489, 23)
        Me.TXT_NM_Server1.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label10.Location = New System.Drawing.Point(14, 117)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 17)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Banco"
        '
        'TXT_NM_BD1
        '
        Me.TXT_NM_BD1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_NM_BD1.Location = New System.Drawing.Point(128, 113)
        Me.TXT_NM_BD1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_NM_BD1.Name = "TXT_NM_BD1"
        Me.TXT_NM_BD1.Size = New System.Drawing.Size(489, 23)
        Me.TXT_NM_BD1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(14, 159)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Login"
        '
        'TXT_DS_Login1
        '
        Me.TXT_DS_Login1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_DS_Login1.Location = New System.Drawing.Point(128, 156)
        Me.TXT_DS_Login1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_DS_Login1.Name = "TXT_DS_Login1"
        Me.TXT_DS_Login1.Size = New System.Drawing.Size(489, 23)
        Me.TXT_DS_Login1.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Label5.Location = New System.Drawing.Point(14, 202)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 17)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Senha"
        '
        'TXT_DS_Senha1
        '
        Me.TXT_DS_Senha1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TXT_DS_Senha1.Location = New System.Drawing.Point(128, 198)
        Me.TXT_DS_Senha1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_DS_Senha1.Name = "TXT_DS_Senha1"
        Me.TXT_DS_Senha1.Size = New System.Drawing.Size(489, 23)
        Me.TXT_DS_Senha1.TabIndex = 4
        '
        'Lbl_Sit1
        '
        Me.Lbl_Sit1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Lbl_Sit1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Lbl_Sit1.Location = New System.Drawing.Point(14, 231)
        Me.Lbl_Sit1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Lbl_Sit1.Name = "Lbl_Sit1"
        Me.Lbl_Sit1.Size = New System.Drawing.Size(607, 23)
        Me.Lbl_Sit1.TabIndex = 5
        Me.Lbl_Sit1.Text = "Não configurado"
        Me.Lbl_Sit1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_Registro
        '
        Me.GB_Registro.Controls.Add(Me.TXT_Status_Conf)
        Me.GB_Registro.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.GB_Registro.Location = New System.Drawing.Point(13, 282)
        Me.GB_Registro.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Registro.Name = "GB_Registro"
        Me.GB_Registro.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GB_Registro.Size = New System.Drawing.Size(639, 127)
        Me.GB_Registro.TabIndex = 8
        Me.GB_Registro.TabStop = False
        Me.GB_Registro.Text = "Registro da configuração"
        '
        'TXT_Status_Conf
        '
        Me.TXT_Status_Conf.BackColor = System.Drawing.Color.White
        Me.TXT_Status_Conf.Font = New System.Drawing.Font("Consolas", 9.75!)
        Me.TXT_Status_Conf.Location = New System.Drawing.Point(9, 23)
        Me.TXT_Status_Conf.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TXT_Status_Conf.Multiline = True
        Me.TXT_Status_Conf.Name = "TXT_Status_Conf"
        Me.TXT_Status_Conf.ReadOnly = True
        Me.TXT_Status_Conf.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXT_Status_Conf.Size = New System.Drawing.Size(620, 92)
        Me.TXT_Status_Conf.TabIndex = 5
        '
        'Btn_Voltar
        '
        Me.Btn_Voltar.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Btn_Voltar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Voltar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Btn_Voltar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Voltar.Image = CType(resources.GetObject("Btn_Voltar.Image"), System.Drawing.Image)
        Me.Btn_Voltar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Voltar.Location = New System.Drawing.Point(518, 419)
        Me.Btn_Voltar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Voltar.Name = "Btn_Voltar"
        Me.Btn_Voltar.Size = New System.Drawing.Size(134, 72)
        Me.Btn_Voltar.TabIndex = 6
        Me.Btn_Voltar.Text = "Sair (ESC)"
        Me.Btn_Voltar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Voltar.UseVisualStyleBackColor = False
        '
        'Btn_Gravar
        '
        Me.Btn_Gravar.BackColor = System.Drawing.SystemColors.Info
        Me.Btn_Gravar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Gravar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.Btn_Gravar.Image = CType(resources.GetObject("Btn_Gravar.Image"), System.Drawing.Image)
        Me.Btn_Gravar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btn_Gravar.Location = New System.Drawing.Point(324, 419)
        Me.Btn_Gravar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Btn_Gravar.Name = "Btn_Gravar"
        Me.Btn_Gravar.Size = New System.Drawing.Size(187, 72)
        Me.Btn_Gravar.TabIndex = 7
        Me.Btn_Gravar.Text = "Gravar e testar (F2)"
        Me.Btn_Gravar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Gravar.UseVisualStyleBackColor = False
        '
        'Frm_ConfServer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Btn_Voltar
        Me.ClientSize = New System.Drawing.Size(667, 505)
        Me.Controls.Add(Me.Btn_Gravar)
        Me.Controls.Add(Me.Btn_Voltar)
        Me.Controls.Add(Me.GB_Registro)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_ConfServer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CYTERIA"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GB_Registro.ResumeLayout(False)
        Me.GB_Registro.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TXT_IP_Server1 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TXT_NM_Server1 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TXT_NM_BD1 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TXT_DS_Login1 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TXT_DS_Senha1 As TextBox
    Friend WithEvents Lbl_Sit1 As Label
    Friend WithEvents GB_Registro As GroupBox
    Friend WithEvents TXT_Status_Conf As TextBox
    Friend WithEvents Btn_Voltar As Button
    Friend WithEvents Btn_Gravar As Button
End Class
